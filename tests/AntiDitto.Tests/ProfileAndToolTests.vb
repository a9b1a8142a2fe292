''' <summary>
''' Jobs 14 to 20: the profile editors and imports, the Test Evaluator, About and Exit.
''' </summary>
Public Class ProfileAndToolTests
  Inherits TestSupport

  Private Shared Function Names(items As IEnumerable) As String()
    ' Name is read late-bound, so lists of test profiles and of auto-select profiles both work
    ' here.
    Return items.Cast(Of Object).Select(Function(p) CStr(CallByName(p, "Name", CallType.Get))).ToArray()
  End Function

  <Fact>
  Public Sub TestProfileEditorAddsEditsDeletesAndSaves()
    Dim old = MakeProfile("Old", "Exact Compare")
    ' With SortOrder 1, Old is listed after the new profile.
    old.SortOrder = 1
    Dim profiles As New TestProfileCollection From {old}
    profiles.Save()
    Dim main = ShowMain()

    Dim answered = WhenDialogOpens(Sub(f)
                                     Dim editor = CType(f, frmTestProfileEdit)
                                     editor.txtName.Text = "Mine"
                                     editor.txtDescription.Text = "Visual, then rotated"
                                     editor.dgTests.Rows.Add("Visual Compare", "0.01")
                                     ' A row with no test type is dropped on save.
                                     editor.dgTests.Rows.Add("", "5")
                                     ' The parameter cell is split at the semicolon into 0.02 and
                                     ' x.
                                     editor.dgTests.Rows.Add("Rotated Compare", "0.02;x")
                                     ' The cell in edit mode shows what was picked in it, as after a user's pick.
                                     editor.dgTests.RefreshEdit()
                                     ' Commits the rows typed above before the new row is edited.
                                     editor.ValidateChildren()
                                     ' A type picked in the new row, its cell still in edit mode, is kept.
                                     editor.dgTests.CurrentCell = editor.dgTests.Rows(3).Cells(0)
                                     editor.dgTests.BeginEdit(False)
                                     CType(editor.dgTests.EditingControl, ComboBox).SelectedItem = "Exact Compare"
                                     ' Closing the editor saves the profiles and refreshes the
                                     ' main list.
                                     editor.cmdClose.PerformClick()
                                   End Sub)
    main.mnuAddNew.PerformClick()

    ' Only the editor opened; the save raised no message.
    Assert.Equal({"frmTestProfileEdit"}, answered)
    Dim mine = TestProfileCollection.GetInstance().Single(Function(p) p.Name = "Mine")
    Assert.Equal("Visual, then rotated", mine.Description)
    Assert.Equal({"Visual Compare", "Rotated Compare", "Exact Compare"}, mine.Tests.Select(Function(t) t.TestType))
    Assert.Equal({"0.02", "x"}, mine.Tests(1).TestParameters)
    Assert.Equal({"Mine", "Old"}, Names(main.lstTestProfile.Items))

    Dim shownType As String = Nothing
    ' Saved right after a delete, with no profile selected.
    WhenDialogOpens(Sub(f)
                      Dim editor = CType(f, frmTestProfileEdit)
                      editor.lstProfiles.SelectedIndex = 1
                      ' The profile at index 1 is Mine, whose first test type shows in the cell
                      ' being edited.
                      shownType = editor.dgTests.EditingControl.Text
                      editor.txtSortOrder.Value = 5
                      editor.lstProfiles.SelectedIndex = 0
                      ' Old at index 0 is deleted with the Delete key; the dialog then closes with
                      ' nothing selected.
                      CallPrivate(editor.lstProfiles, "OnKeyUp", New KeyEventArgs(Keys.Delete))
                      editor.cmdClose.PerformClick()
                    End Sub)
    main.mnuManageExisting.PerformClick()

    Assert.Equal("Visual Compare", shownType)
    ' Only Mine remains, holding the sort order typed before the delete.
    Assert.Equal({5}, TestProfileCollection.GetInstance().Select(Function(p) p.SortOrder))
    Assert.Equal({"Mine"}, Names(main.lstTestProfile.Items))
  End Sub

  <Fact>
  Public Sub TestProfileImportAppendsValidJsonAndRefusesOther()
    Dim profiles As New TestProfileCollection From {MakeProfile("Old", "Exact Compare")}
    profiles.Save()
    Dim before = File.ReadAllText("testprofiles.json")
    Dim main = ShowMain()
    Dim savedAfterRefusal As String = Nothing
    Dim openAfterRefusal As Boolean

    Dim messages As List(Of String) = Nothing
    WhenDialogOpens(Sub(f)
                      Dim import = CType(f, frmProfileImport)
                      ' not json fails to parse; [1, 2] parses but holds no profile object. Each
                      ' must be refused.
                      For Each refusedJson In {"not json", "[1, 2]"}
                        import.txtImport.Text = refusedJson
                        messages = WhenDialogOpens()
                        import.cmdImport.PerformClick()
                      Next
                      savedAfterRefusal = File.ReadAllText("testprofiles.json")
                      openAfterRefusal = import.Visible
                      ' A valid profile in the same dialog is appended after Old.
                      import.txtImport.Text = "{""Name"":""Imported"",""SortOrder"":2,""Tests"":[{""TestType"":""Threshold Compare"",""TestParameters"":[""40""]}]}"
                      import.cmdImport.PerformClick()
                    End Sub)
    main.mnuImportFromJSON.PerformClick()

    Assert.Equal({"MessageBoxForm"}, messages)
    Assert.Equal(before, savedAfterRefusal)
    Assert.True(openAfterRefusal)
    Assert.Equal({"Old", "Imported"}, Names(TestProfileCollection.GetInstance()))
    Assert.Equal({"Old", "Imported"}, Names(main.lstTestProfile.Items))
  End Sub

  <Fact>
  Public Sub AutoSelectProfileEditorAddsEditsDeletesAndSaves()
    Dim main = ShowMain()

    WhenDialogOpens(Sub(f)
                      Dim editor = CType(f, frmAutoSelectProfileEdit)
                      editor.txtName.Text = "Biggest"
                      editor.txtSortOrder.Value = 3
                      editor.dgSorts.Rows.Add("File size", True)
                      ' The row with no field name is dropped on save.
                      editor.dgSorts.Rows.Add("", True)
                      editor.dgSorts.Rows.Add("File date", False)
                      editor.dgSorts.RefreshEdit()
                      editor.ValidateChildren()
                      ' A field picked in the new row, its cell still in edit mode, is kept.
                      editor.dgSorts.CurrentCell = editor.dgSorts.Rows(3).Cells(0)
                      editor.dgSorts.BeginEdit(False)
                      ' The new row's checkbox is never set, so Image width is stored as
                      ' ascending.
                      CType(editor.dgSorts.EditingControl, ComboBox).SelectedItem = "Image width"
                      editor.cmdClose.PerformClick()
                    End Sub)
    main.mnuAddNewAutoSelectProfile.PerformClick()

    Dim saved = AutoSelectProfileCollection.GetInstance().Single()
    Assert.Equal("Biggest", saved.Name)
    Assert.Equal(3, saved.SortOrder)
    Assert.Equal({"File size", "File date", "Image width"}, saved.Sorts.Select(Function(s) s.FieldName))
    Assert.Equal({True, False, False}, saved.Sorts.Select(Function(s) s.Descending))
    Assert.Equal({"Biggest"}, Names(main.lstKeepCriteria.Items))

    WhenDialogOpens(Sub(f)
                      Dim editor = CType(f, frmAutoSelectProfileEdit)
                      editor.lstProfiles.SelectedIndex = 0
                      ' Changing only the sort order keeps the three sort fields.
                      editor.txtSortOrder.Value = 4
                      editor.cmdClose.PerformClick()
                    End Sub)
    main.mnuManageExistingAutoSelectProfiles.PerformClick()
    Assert.Equal(4, AutoSelectProfileCollection.GetInstance().Single().SortOrder)
    Assert.Equal({"File size", "File date", "Image width"}, AutoSelectProfileCollection.GetInstance().Single().Sorts.Select(Function(s) s.FieldName))

    WhenDialogOpens(Sub(f)
                      Dim editor = CType(f, frmAutoSelectProfileEdit)
                      editor.lstProfiles.SelectedIndex = 0
                      ' The delete is saved when the editor closes, emptying the file and the main
                      ' list.
                      editor.mnuDelete.PerformClick()
                      editor.cmdClose.PerformClick()
                    End Sub)
    main.mnuManageExistingAutoSelectProfiles.PerformClick()

    Assert.Empty(AutoSelectProfileCollection.GetInstance())
    Assert.Empty(main.lstKeepCriteria.Items)
  End Sub

  <Fact>
  Public Sub AutoSelectProfileImportAppendsValidJsonAndRefusesOther()
    Dim main = ShowMain()
    Dim messages As List(Of String) = Nothing

    WhenDialogOpens(Sub(f)
                      Dim import = CType(f, frmProfileImport)
                      ' Truncated JSON makes Import return Nothing, which is refused with a
                      ' message.
                      import.txtImport.Text = "{""Name"":"
                      messages = WhenDialogOpens()
                      import.cmdImport.PerformClick()
                      ' A valid profile in the same dialog is then imported.
                      import.txtImport.Text = "{""Name"":""Newest"",""Sorts"":[{""FieldName"":""File date"",""Descending"":true}]}"
                      import.cmdImport.PerformClick()
                    End Sub)
    main.mnuImportFromJSONAutoSelect.PerformClick()

    Assert.Equal({"MessageBoxForm"}, messages)
    Assert.Equal("File date", AutoSelectProfileCollection.GetInstance().Single().Sorts.Single().FieldName)
    Assert.Equal({"Newest"}, Names(main.lstKeepCriteria.Items))
  End Sub

  <Fact>
  Public Sub TestEvaluatorComparesTwoImagesWithTheProfilesFirstTest()
    Dim a = MakeImage("a.png", "red-blue")
    Dim samePixels = MakeImage("a.bmp", "red-blue")
    Dim gray = MakeImage("gray.png", "red-blue", Sub(img) img.Grayscale())
    ' Visual has two tests, Colorless one and Empty none; compares use only a profile's first
    ' test.
    Dim profiles As New TestProfileCollection From {MakeProfile("Visual", "Visual Compare:0.002", "Colorless Compare:0.005"), MakeProfile("Colorless", "Colorless Compare:0.005"), MakeProfile("Empty")}
    profiles.Save()
    Dim tester As New frmTestTester()
    tester.Show()

    For Each pair In {(tester.cmdLoadImage1, a), (tester.cmdLoadImage2, samePixels)}
      tester.dlgOpenImage.FileName = pair.Item2
      WhenDialogOpens()
      pair.Item1.PerformClick()
    Next
    tester.cmdCompareImages.PerformClick()
    ' Same pixels in another format give a difference of 0 under Visual Compare.
    Assert.Equal("Pass - 0", tester.lblDifference.Text)
    Assert.NotNull(tester.pbImageComparison.Image)

    tester.dlgOpenImage.FileName = gray
    WhenDialogOpens()
    tester.cmdLoadImage2.PerformClick()
    tester.cmdCompareImages.PerformClick()
    ' The grey copy fails Visual Compare with a difference below 1.
    Assert.StartsWith("Fail - 0.", tester.lblDifference.Text)
    tester.lstTestProfiles.SelectedIndex = 1
    tester.cmdCompareImages.PerformClick()
    ' Colorless Compare passes the same pair.
    Assert.StartsWith("Pass - ", tester.lblDifference.Text)
    ' A profile with no test has nothing to compare with.
    tester.lstTestProfiles.SelectedIndex = 2
    ' Empty has no test, so the compare is refused with a message.
    Dim refused = WhenDialogOpens()
    tester.cmdCompareImages.PerformClick()
    Assert.Equal({"MessageBoxForm"}, refused)

    WhenDialogOpens(Sub(f)
                      Dim editor = CType(f, frmTestProfileEdit)
                      editor.lstProfiles.SelectedIndex = 0
                      editor.mnuDelete.PerformClick()
                      editor.cmdClose.PerformClick()
                    End Sub)
    tester.cmdEditTestProfiles.PerformClick()
    ' Deleting Visual in the editor reloads the evaluator's profile list.
    Assert.Equal({"Colorless", "Empty"}, Names(tester.lstTestProfiles.Items))
  End Sub

  <Fact>
  Public Sub TestEvaluatorRefusesAFileThatIsNoImageAndComparingWithNoProfile()
    File.WriteAllText("notimage.png", "no image")
    Dim tester As New frmTestTester()
    tester.Show()

    tester.dlgOpenImage.FileName = Path.Combine(WorkFolder, "notimage.png")
    Dim message As List(Of String) = Nothing
    WhenDialogOpens(Sub(f)
                      ' Armed before the dialog is accepted, so the message about the file is
                      ' caught.
                      message = WhenDialogOpens()
                      f.AcceptButton.PerformClick()
                    End Sub)
    tester.cmdLoadImage1.PerformClick()
    Assert.Equal({"MessageBoxForm"}, message)
    ' A file that is no image is not loaded.
    Assert.Null(tester.pbImage1.Image)

    Dim refused = WhenDialogOpens()
    tester.cmdCompareImages.PerformClick()
    ' With no image loaded, Compare is refused.
    Assert.Equal({"MessageBoxForm"}, refused)

    ' Two images, but no test profile to compare them with.
    tester.dlgOpenImage.FileName = MakeImage("a.png", "red-blue")
    For Each load In {tester.cmdLoadImage1, tester.cmdLoadImage2}
      WhenDialogOpens()
      load.PerformClick()
    Next
    ' This test saved no profiles, so two images still cannot be compared.
    refused = WhenDialogOpens()
    tester.cmdCompareImages.PerformClick()
    Assert.Equal({"MessageBoxForm"}, refused)
  End Sub

  <Fact>
  Public Sub ToImageTestsSkipsAnUnknownTestType()
    Dim tests = MakeProfile("Mixed", "Exact Compare", "Fuzzy Compare:1", "Threshold Compare:40").Tests.ToImageTests()

    ' Fuzzy Compare is no known type and is skipped; the known tests keep their order.
    Assert.Equal({GetType(TestExact), GetType(TestThreshold)}, tests.Select(Function(t) t.GetType()))
  End Sub

  <Fact>
  Public Sub AboutShowsTheProgramsNameAndVersion()
    Dim main = ShowMain()
    Dim title As String = Nothing
    WhenDialogOpens(Sub(f)
                      title = CType(f, frmAbout).lblTitle.Text
                      f.AcceptButton.PerformClick()
                    End Sub)
    main.mnuAbout.PerformClick()
    ' The title shows the product name and the assembly's version.
    Assert.Equal($"AntiDitto {GetType(frmMain).Assembly.GetName().Version}", title)
  End Sub

  <Fact>
  Public Sub ExitClosesTheMainWindow()
    Dim main = ShowMain()
    main.mnuExit.PerformClick()
    ' Exit closes the main window, which disposes it.
    Assert.True(main.IsDisposed)
  End Sub
End Class
