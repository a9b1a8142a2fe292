' A window for trying one image test on two chosen files. Each load button reads a file into an
' ImageGroup and shows a preview of it. The compare button takes the selected profile's first test
' and shows pass or fail with the error value. It also previews the difference image of the two
' images that the test returned. Profiles are listed from TestProfileCollection when the form
' loads, and listed again after the edit dialog closes.
Imports ImageMagick
Imports System.IO

Public Class frmTestTester
  Private img1 As ImageGroup
  Private img2 As ImageGroup
  Private img3 As MagickImage

  Private Sub frmTestTester_Load(sender As Object, e As EventArgs) Handles Me.Load
    LoadProfiles()
  End Sub

  Private Sub cmdLoadImage1_Click(sender As Object, e As EventArgs) Handles cmdLoadImage1.Click
    If dlgOpenImage.ShowDialog() = DialogResult.OK Then
      img1 = New ImageGroup(New FileInfo(dlgOpenImage.FileName), True)

      ' A Nothing FileData marks a failed load, so the field is cleared and the compare button
      ' keeps refusing until a valid image is chosen.
      If img1.FileData Is Nothing Then
        img1 = Nothing
        MsgBox("Image is not valid for loading.", MsgBoxStyle.Exclamation)
        Return
      End If

      ' The image is encoded to Icon bytes, which Bitmap then decodes for the PictureBox preview.
      pbImage1.Image = New Bitmap(New MemoryStream(img1.ImageData.ToByteArray(MagickFormat.Icon)))
    End If
  End Sub

  Private Sub cmdLoadImage2_Click(sender As Object, e As EventArgs) Handles cmdLoadImage2.Click
    If dlgOpenImage.ShowDialog() = DialogResult.OK Then
      img2 = New ImageGroup(New FileInfo(dlgOpenImage.FileName), True)

      If img2.FileData Is Nothing Then
        img2 = Nothing
        MsgBox("Image is not valid for loading.", MsgBoxStyle.Exclamation)
        Return
      End If

      pbImage2.Image = New Bitmap(New MemoryStream(img2.ImageData.ToByteArray(MagickFormat.Icon)))
    End If
  End Sub

  Private Sub cmdCompareImages_Click(sender As Object, e As EventArgs) Handles cmdCompareImages.Click
    If img1 Is Nothing Or img2 Is Nothing Then
      MsgBox("Select two images to compare first.", MsgBoxStyle.Exclamation)
      Return
    End If

    If lstTestProfiles.SelectedItem Is Nothing Then
      MsgBox("Select a test profile first.", MsgBoxStyle.Exclamation)
      Return
    End If

    ' A profile can hold several tests, but only the first one is run here.
    Dim tests As IImageTest() = CType(lstTestProfiles.SelectedItem, TestProfile).Tests.ToImageTests()
    If tests.Length = 0 Then
      MsgBox("The test profile holds no test to compare with.", MsgBoxStyle.Exclamation)
      Return
    End If
    Dim result As Tuple(Of MagickImage, MagickImage, Double)

    ' Test and TestOutput are called separately, so the comparison runs twice. For tests that
    ' clone, TestOutput makes fresh copies, apart from the ones Test already disposed.
    Dim outcome As Boolean = tests(0).Test(img1, img2)
    result = tests(0).TestOutput(img1, img2)
    lblDifference.Text = $"{If(outcome, "Pass", "Fail")} - {result.Item3}"

    ' Compare returns the Absolute-metric difference image of the two images the test returned,
    ' not of the originals.
    Dim distortion As Double
    img3 = result.Item1.Compare(result.Item2, ErrorMetric.Absolute, distortion)

    pbImageComparison.Image = New Bitmap(New MemoryStream(img3.ToByteArray(MagickFormat.Icon)))
  End Sub

  Private Sub cmdEditTestProfiles_Click(sender As Object, e As EventArgs) Handles cmdEditTestProfiles.Click
    Try
      Cursor = Cursors.WaitCursor
      Dim dlgTestProfileEdit As New frmTestProfileEdit()
      dlgTestProfileEdit.ShowDialog(Me)
      ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
      dlgTestProfileEdit.Dispose()

      ' The list is rebuilt so that profiles added, changed or removed in the dialog show up.
      LoadProfiles()
    Finally
      ' Finally puts the cursor back even if the dialog or the reload throws.
      Cursor = Cursors.Default
    End Try
  End Sub

  Private Sub LoadProfiles()
    lstTestProfiles.Items.Clear()
    For Each pf As TestProfile In TestProfileCollection.GetInstance()
      lstTestProfiles.Items.Add(pf)
    Next
    If lstTestProfiles.Items.Count > 0 Then
      ' Selecting the first profile lets a comparison run without the user first picking one.
      lstTestProfiles.SelectedIndex = 0
    End If
  End Sub

End Class
