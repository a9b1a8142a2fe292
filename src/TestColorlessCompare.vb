' Compares two images by their shapes and shading alone: it makes grayscale copies of both and
' measures the normalized mean error between them. TestOutput returns both gray copies and the
' error, and Test disposes those copies and passes when the error is at most the precision.
Imports ImageMagick

Public Class TestColorlessCompare
  Implements IImageTest
  Private _precision As Double = 0.005

  Public Sub New(precision As Double)
    Me._precision = precision
  End Sub

  Public Function Test(img1 As ImageGroup, img2 As ImageGroup) As Boolean Implements IImageTest.Test
    Dim output = TestOutput(img1, img2)
    ' The gray copies are made for this call alone.
    output.Item1.Dispose()
    output.Item2.Dispose()
    ' An error of 0.004 passes against a precision of 0.005, and an error of 0.006 fails.
    Return output.Item3 <= _precision
  End Function

  Public Function TestOutput(img1 As ImageGroup, img2 As ImageGroup) As Tuple(Of MagickImage, MagickImage, Double) Implements IImageTest.TestOutput
    ' Clones are made so that Grayscale does not change the groups' own ImageData.
    Dim firstImage = CType(img1.ImageData.Clone(), MagickImage)
    Dim secondImage = CType(img2.ImageData.Clone(), MagickImage)

    firstImage.Grayscale()
    secondImage.Grayscale()

    Dim errors As IMagickErrorInfo = firstImage.Compare(secondImage)

    Return New Tuple(Of MagickImage, MagickImage, Double)(firstImage, secondImage, errors.NormalizedMeanError)
  End Function

End Class
