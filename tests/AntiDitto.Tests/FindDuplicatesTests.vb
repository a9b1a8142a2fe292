''' <summary>
''' Jobs 2 to 5 and 13: the command line, the folder list, Start and Stop, reviewing a group and the
''' command panel, on a folder of real images.
''' </summary>
Public Class FindDuplicatesTests
  Inherits TestSupport

  ''' <summary>
  ''' imgs holds a, its byte copy, a turned 90 degrees, a different image b with a copy in a subfolder,
  ''' and a file that is no image. The profile has all five test types.
  ''' </summary>
  Private Sub MakeFolderAndProfiles()
    ' a and a_copy are byte-identical, so Exact Compare alone groups them; a_rot only joins
    ' through Rotated Compare.
    Dim a = MakeImage("imgs/a.png", "red-blue")
    File.Copy(a, "imgs/a_copy.png")
    MakeImage("imgs/a_rot.png", "red-blue", Sub(img) img.Rotate(90))
    Dim b = MakeImage("imgs/b.png", "green-black", Sub(img) img.Flip())
    Directory.CreateDirectory("imgs/sub")
    File.Copy(b, "imgs/sub/b_copy.png")
    ' Counted among files loaded, which makes 5 images plus this file give 6/6, yet it joins no
    ' group.
    File.WriteAllText("imgs/notimage.txt", "no image")
    ' The second profile is the one a partial /PROFILE: name selects later.
    Dim profiles As New TestProfileCollection From {
      MakeProfile("All", "Exact Compare", "Visual Compare:0.002", "Threshold Compare:50", "Colorless Compare:0.005", "Rotated Compare:0.01"),
      MakeProfile("Visual only", "Visual Compare:0.002")}
    profiles.Save()
  End Sub

  ''' <summary>
  ''' Both marks are awaited, the processed image and Start enabled again, so the search has fully
  ''' ended before asserting.
  ''' </summary>
  Private Shared Sub WaitForSearch(main As frmMain)
    WaitFor(Function() main.lblImagesProcessedComplete.Image IsNot Nothing AndAlso main.cmdStart.Enabled)
  End Sub

  <Fact>
  Public Sub CommandLineAddsFolderOnceTicksRecursiveStartsAndSelectsProfile()
    MakeFolderAndProfiles()
    Dim main = Global.AntiDitto.My.MyProject.Forms.frmMain
    ' AntiDitto.exe and missing are not listed, and the repeated imgs is added once; the switches
    ' are mixed case and use both / and -.
    CallPrivate(main, "ProcessCommandArgs", New Object() {New String() {"AntiDitto.exe", "imgs", "imgs", "missing", "/recursive", "-START"}})
    main.Show()
    WaitForSearch(main)

    Assert.Equal({"imgs"}, main.lstFolders.Items.Cast(Of String))
    Assert.True(main.chkRecursive.Checked)
    ' Group a holds a, a_copy and a_rot; group b holds b and sub/b_copy, found only because
    ' recursive is ticked.
    Assert.Equal("Duplicate groups: 2", main.lblDuplicateGroups.Text)

    ' A partial, lower-case name after PROFILE: selects Visual only.
    CallPrivate(main, "ProcessCommandArgs", New Object() {New String() {"/PROFILE:vis"}})
    Assert.Equal("Visual only", CType(main.lstTestProfile.SelectedItem, TestProfile).Name)
    ' none clears the selection, and with no profile Start is disabled.
    CallPrivate(main, "ProcessCommandArgs", New Object() {New String() {"-profile:none"}})
    Assert.Null(main.lstTestProfile.SelectedItem)
    Assert.False(main.cmdStart.Enabled)
  End Sub

  <Fact>
  Public Sub FolderListAddsByDialogAndDropWithoutRepeatsAndRemoves()
    MakeFolderAndProfiles()
    Dim imgs = Path.Combine(WorkFolder, "imgs")
    Dim main = ShowMain()

    ' The dialog is pointed at imgs before each click, so both clicks pick the same folder and it
    ' is listed once.
    main.dlgFolders.SelectedPath = imgs
    WhenDialogOpens()
    main.cmdAddFolder.PerformClick()
    WhenDialogOpens()
    main.cmdAddFolder.PerformClick()
    Assert.Equal({imgs}, main.lstFolders.Items.Cast(Of String))

    ' The drop repeats imgs, adds its subfolder and a file; only the subfolder is new, and a.png
    ' is not a folder.
    Dim drop As New DataObject(DataFormats.FileDrop, New String() {imgs, Path.Combine(imgs, "sub"), Path.Combine(imgs, "a.png")})
    ' OnDragDrop is called directly, since no real drag can run in a test.
    CallPrivate(main.lstFolders, "OnDragDrop", New DragEventArgs(drop, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
    Assert.Equal({imgs, Path.Combine(imgs, "sub")}, main.lstFolders.Items.Cast(Of String))

    main.lstFolders.SelectedIndex = 0
    ' The first folder goes by the button, the second below by the Delete key on the list.
    main.cmdRemoveFolder.PerformClick()
    main.lstFolders.SelectedIndex = 0
    CallPrivate(main.lstFolders, "OnKeyUp", New KeyEventArgs(Keys.Delete))
    Assert.Empty(main.lstFolders.Items)
  End Sub

  <Fact>
  Public Sub StartShowsOneThumbnailPerDuplicateGroupWithCountsAndStatus()
    MakeFolderAndProfiles()
    Dim main = ShowMain()
    main.lstFolders.Items.Add("imgs")
    main.chkRecursive.Checked = True
    main.cmdStart.PerformClick()
    ' Stop is enabled at once, before the search ends.
    Assert.True(main.cmdStop.Enabled)
    WaitForSearch(main)

    ' Ordered by DupeCount, thumbs(0) is group b with one duplicate and thumbs(1) group a with
    ' two.
    Dim thumbs = main.pnlImageGroupThumbs.Controls.Cast(Of ImageGroupPictureBox).OrderBy(Function(t) t.DupeCount).ToArray()
    Assert.Equal({1, 2}, thumbs.Select(Function(t) t.DupeCount))
    Dim group = thumbs(1).ImageGroup
    ' The primary file sits in FileData and the rest in Duplicates, so both are joined before
    ' comparing names.
    Assert.Equal({"a.png", "a_copy.png", "a_rot.png"}, group.Duplicates.Append(group.FileData).Select(Function(f) f.Name).OrderBy(Function(n) n))
    Assert.Equal({"b.png", "b_copy.png"}, thumbs(0).ImageGroup.Duplicates.Append(thumbs(0).ImageGroup.FileData).Select(Function(f) f.Name).OrderBy(Function(n) n))
    Assert.Equal("Files loaded: 6/6", main.lblFilesLoaded.Text)
    Assert.Equal("Images processed: 6/6", main.lblImagesProcessed.Text)
    Assert.NotNull(main.lblFilesLoadedComplete.Image)
    Assert.Equal("Duplicate groups: 2", main.lblDuplicateGroups.Text)

    ' A file that cannot be read, here a link to nothing, ends the reading with a message.
    Process.Start("ln", "-s missing imgs/broken.png").WaitForExit()
    ' Armed before Start, so the message box raised during the search is caught; the result names
    ' the forms that opened.
    Dim message = WhenDialogOpens()
    main.cmdStart.PerformClick()
    WaitForSearch(main)
    Assert.Equal({"MessageBoxForm"}, message)
    ' After the failed read the files-loaded mark stays clear.
    Assert.Null(main.lblFilesLoadedComplete.Image)
  End Sub

  <Fact>
  Public Sub StopCancelsTheSearch()
    MakeFolderAndProfiles()
    ' Enlarged tenfold and copied 200 times so the search is still busy when Stop is clicked right
    ' after Start.
    Dim big = MakeImage("big/0.png", "red-blue", Sub(img) img.Resize(New Percentage(1000)))
    For n = 1 To 200
      File.Copy(big, $"big/{n}.png")
    Next
    Dim main = ShowMain()
    main.lstFolders.Items.Add("big")
    main.cmdStart.PerformClick()
    main.cmdStop.PerformClick()
    WaitFor(Function() main.cmdStart.Enabled)

    ' A stopped search never marks the file loading complete.
    Assert.Null(main.lblFilesLoadedComplete.Image)
  End Sub

  <Fact>
  Public Sub ClickedGroupFillsDuplicatePanelWithPreviewAndTooltips()
    MakeFolderAndProfiles()
    Dim main = ShowMain()
    main.lstFolders.Items.Add("imgs")
    main.cmdStart.PerformClick()
    WaitForSearch(main)

    Dim thumb = main.pnlImageGroupThumbs.Controls.Cast(Of ImageGroupPictureBox).Single(Function(t) t.DupeCount = 2)
    CallPrivate(thumb, "OnClick", EventArgs.Empty)
    ' The clicked group is bordered as selected and Delete Selected becomes usable.
    Assert.Equal(BorderStyle.FixedSingle, thumb.BorderStyle)
    Assert.True(main.mnuDeleteSelected.Enabled)
    Dim shown = main.pnlDuplicateThumbs.Controls.Cast(Of ImageGroupPictureBox).ToArray()
    Assert.Equal({"a.png", "a_copy.png", "a_rot.png"}, shown.Select(Function(t) t.FileData.Name).OrderBy(Function(n) n))
    Assert.All(shown, Sub(t) Assert.NotNull(t.Image))

    Dim rotated = shown.Single(Function(t) t.FileData.Name = "a_rot.png")
    Assert.Contains($"a_rot.png{vbNewLine}{Path.Combine(WorkFolder, "imgs")}", main.ToolTip1.GetToolTip(rotated))
    ' Turned 90 degrees the image reads 50x100, so MakeImage drew it 100 wide and 50 high.
    Assert.EndsWith("50x100", main.ToolTip1.GetToolTip(rotated))
    CallPrivate(rotated, "OnMouseEnter", EventArgs.Empty)
    ' Hovering puts the image into the preview at its own size.
    Assert.Equal(New Size(50, 100), main.pbPreview.Image.Size)

    ' Selecting a group again drops the thumbnails shown before, pictures and all.
    Dim picture = rotated.Image
    CallPrivate(thumb, "OnClick", EventArgs.Empty)
    Assert.All(shown, Sub(t) Assert.True(t.IsDisposed))
    ' A disposed GDI+ image throws ArgumentException on Width, showing the picture was disposed
    ' and not only dropped.
    Assert.Throws(Of ArgumentException)(Function() picture.Width)
  End Sub

  <Fact>
  Public Sub CommandPanelMenuHidesAndShowsThePanel()
    Dim main = ShowMain()
    ' Each click toggles whether Panel2 is collapsed.
    main.mnuCommandPanel.PerformClick()
    Assert.True(main.SplitContainer1.Panel2Collapsed)
    main.mnuCommandPanel.PerformClick()
    Assert.False(main.SplitContainer1.Panel2Collapsed)
  End Sub
End Class
