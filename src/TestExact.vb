''' <summary>
''' Decides whether two images are the same from their file hashes, without looking at pixels.
''' TestOutput returns both groups' own images with a number that is non-zero when the hashes match
''' and zero when they differ, and Test passes on non-zero.
''' </summary>
Public Class TestExact
  Implements IImageTest

  Public Function Test(img1 As ImageGroup, img2 As ImageGroup) As Boolean Implements IImageTest.Test
    Return Not TestOutput(img1, img2).Item3 = 0
  End Function

  Public Function TestOutput(img1 As ImageGroup, img2 As ImageGroup) As Tuple(Of ImageMagick.MagickImage, ImageMagick.MagickImage, Double) Implements IImageTest.TestOutput
    ' In Visual Basic, CType(True, Integer) gives -1, so matching hashes give -1 and differing
    ' hashes give 0.
    Return New Tuple(Of ImageMagick.MagickImage, ImageMagick.MagickImage, Double)(img1.ImageData, img2.ImageData,
                                                                                  CType(img1.FileData.FileHash.Equals(img2.FileData.FileHash), Integer))
  End Function

End Class
