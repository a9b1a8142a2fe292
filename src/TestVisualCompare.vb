' Compares the two groups' images directly, without copying or changing them. It passes when their
' normalized mean error is at most the precision. Because TestOutput returns the groups' own
' images, Test has nothing to dispose.
Imports ImageMagick

Public Class TestVisualCompare
  Implements IImageTest
  Private _precision As Double = 0.002

  Public Sub New(precision As Double)
    Me._precision = precision
  End Sub

  Public Function Test(img1 As ImageGroup, img2 As ImageGroup) As Boolean Implements IImageTest.Test
    If TestOutput(img1, img2).Item3 <= _precision Then
      Return True
    Else
      Return False
    End If
  End Function

  Public Function TestOutput(img1 As ImageGroup, img2 As ImageGroup) As Tuple(Of ImageMagick.MagickImage, ImageMagick.MagickImage, Double) Implements IImageTest.TestOutput
    ' This needs images of comparable size, because no resizing or turning happens first.
    Dim errors As IMagickErrorInfo = img1.ImageData.Compare(img2.ImageData)

    Return New Tuple(Of ImageMagick.MagickImage, ImageMagick.MagickImage, Double)(img1.ImageData, img2.ImageData, errors.NormalizedMeanError)
  End Function

End Class
