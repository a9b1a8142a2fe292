' Checks whether the second image is a turned or mirrored copy of the first. TestOutput clones the
' second image and turns it 90, 180 and 270 degrees, then turns it back to upright and mirrors it
' left to right. After each step it compares the result with the first group's ImageData and stops
' at the first normalized mean error within the precision. It returns the first image itself, the
' turned clone and the last error measured. Test disposes only the clone and passes on the same
' precision.
Imports ImageMagick

Public Class TestRotated
  Implements IImageTest
  Private _precision As Double = 0.005

  Public Sub New(precision As Double)
    Me._precision = precision
  End Sub

  Public Function Test(img1 As ImageGroup, img2 As ImageGroup) As Boolean Implements IImageTest.Test
    Dim output = TestOutput(img1, img2)
    ' Only the turned copy is this call's own; the first image is img1's shared ImageData.
    output.Item2.Dispose()
    If output.Item3 <= _precision Then
      Return True
    Else
      Return False
    End If
  End Function

  Public Function TestOutput(img1 As ImageGroup, img2 As ImageGroup) As Tuple(Of ImageMagick.MagickImage, ImageMagick.MagickImage, Double) Implements IImageTest.TestOutput
    ' The clone keeps the rotations away from img2's own ImageData.
    Dim rot = CType(img2.ImageData.Clone(), MagickImage)
    Dim result As IMagickErrorInfo

    ' Each Rotate adds to the clone's earlier turns, so the trials are at 90, 180 and 270 degrees
    ' in total.
    rot.Rotate(90)
    result = img1.ImageData.Compare(rot)
    If result.NormalizedMeanError <= _precision Then
      Return New Tuple(Of ImageMagick.MagickImage, ImageMagick.MagickImage, Double)(img1.ImageData, rot, result.NormalizedMeanError)
    Else
      rot.Rotate(90)
      result = img1.ImageData.Compare(rot)
      If result.NormalizedMeanError <= _precision Then
        Return New Tuple(Of ImageMagick.MagickImage, ImageMagick.MagickImage, Double)(img1.ImageData, rot, result.NormalizedMeanError)
      Else
        rot.Rotate(90)
        result = img1.ImageData.Compare(rot)
        If result.NormalizedMeanError <= _precision Then
          Return New Tuple(Of ImageMagick.MagickImage, ImageMagick.MagickImage, Double)(img1.ImageData, rot, result.NormalizedMeanError)
        Else
          ' This fourth turn brings the total to 360 degrees, so this trial is the upright image
          ' mirrored by Flop.
          rot.Rotate(90)
          rot.Flop()
          result = img1.ImageData.Compare(rot)
          If result.NormalizedMeanError <= _precision Then
            Return New Tuple(Of ImageMagick.MagickImage, ImageMagick.MagickImage, Double)(img1.ImageData, rot, result.NormalizedMeanError)
          End If

          ' When no trial matched, the error from the mirrored trial is returned, and that error
          ' makes Test fail.
          Return New Tuple(Of ImageMagick.MagickImage, ImageMagick.MagickImage, Double)(img1.ImageData, rot, result.NormalizedMeanError)
        End If
      End If
    End If
  End Function

End Class
