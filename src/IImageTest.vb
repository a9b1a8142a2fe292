' Comparison contract over two ImageGroups: a Boolean verdict, or two MagickImages plus a Double.
Imports ImageMagick

Public Interface IImageTest
    Function Test(img1 As ImageGroup,
                  img2 As ImageGroup) As Boolean

    Function TestOutput(img1 As ImageGroup,
                              img2 As ImageGroup) As Tuple(Of MagickImage, MagickImage, Double)
End Interface
