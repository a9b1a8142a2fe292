' Turns copies of both images into pure black and white at a percentage cut, then compares them.
' The test passes only when the normalized mean error is zero or less. A single pixel that falls
' on opposite sides of the cut in the two images therefore fails it. TestOutput returns both
' copies and the error, and Test disposes those copies.
Imports ImageMagick

Public Class TestThreshold
  Implements IImageTest
  Private _threshold As Integer = 50

  Public Sub New(threshold As Integer)
    Me._threshold = threshold
  End Sub

  Public Function Test(img1 As ImageGroup, img2 As ImageGroup) As Boolean Implements IImageTest.Test
    Dim output = TestOutput(img1, img2)
    ' The black and white copies are made for this call alone.
    output.Item1.Dispose()
    output.Item2.Dispose()
    ' There is no tolerance here. The threshold field sets where the cut falls, not how much
    ' difference is allowed.
    If output.Item3 <= 0 Then
      Return True
    Else
      Return False
    End If
  End Function

  Public Function TestOutput(img1 As ImageGroup, img2 As ImageGroup) As Tuple(Of MagickImage, MagickImage, Double) Implements IImageTest.TestOutput
    Dim firstImage = CType(img1.ImageData.Clone(), MagickImage)
    Dim secondImage = CType(img2.ImageData.Clone(), MagickImage)

    ' With a threshold of 50, each pixel becomes black or white depending on which side of half
    ' intensity it falls.
    firstImage.Threshold(New Percentage(_threshold))
    secondImage.Threshold(New Percentage(_threshold))

    Dim errors As IMagickErrorInfo = firstImage.Compare(secondImage)

    Return New Tuple(Of MagickImage, MagickImage, Double)(firstImage, secondImage, errors.NormalizedMeanError)
  End Function

End Class
