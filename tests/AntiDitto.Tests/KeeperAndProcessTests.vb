''' <summary>
''' Jobs 6 to 11: keepers chosen by an auto-select profile and by hand, Process Keeps and Process
''' Discards, and the group and duplicate operations, on real files.
''' </summary>
Public Class KeeperAndProcessTests
  Inherits TestSupport

  ''' <summary>
  ''' Group a holds a.png and two byte copies, group b b.png and one; the search runs with an Exact
  ''' profile. The auto-select profiles keep the last or the first file name.
  ''' </summary>
  Private Function SearchGroups() As frmMain
    Dim a = MakeImage("imgs/a.png", "red-blue")
    File.Copy(a, "imgs/a_copy.png")
    ' Group a gets a.png, a_copy.png and a_copy2.png, all byte copies, so Exact Compare groups
    ' them.
    File.Copy(a, "imgs/a_copy2.png")
    File.Copy(MakeImage("imgs/b.png", "green-black"), "imgs/b_copy.png")
    Dim tests As New TestProfileCollection From {MakeProfile("Exact", "Exact Compare")}
    tests.Save()
    ' Last name keeps the highest name, a_copy2.png and b_copy.png; First name keeps a.png and
    ' b.png. The tests pick them by index 0 and 1.
    Dim autoSelect As New AutoSelectProfileCollection From {
      New AutoSelectProfile With {.Name = "Last name", .Sorts = New AutoSelectSortFieldCollection From {New AutoSelectSortField With {.FieldName = "File name", .Descending = True}}},
      New AutoSelectProfile With {.Name = "First name", .SortOrder = 1, .Sorts = New AutoSelectSortFieldCollection From {New AutoSelectSortField With {.FieldName = "File name"}}}}
    autoSelect.Save()

    Dim main = ShowMain()
    main.lstFolders.Items.Add("imgs")
    main.cmdStart.PerformClick()
    ' Waits as the search tests do, for the processed mark and Start enabled again.
    WaitFor(Function() main.lblImagesProcessedComplete.Image IsNot Nothing AndAlso main.cmdStart.Enabled)
    Return main
  End Function

  Private Shared Function GroupThumb(main As frmMain, primaryStart As String) As ImageGroupPictureBox
    ' Every file in group a starts with a and every file in group b with b, so the group is found
    ' whichever file is primary.
    Return main.pnlImageGroupThumbs.Controls.Cast(Of ImageGroupPictureBox).Single(Function(t) t.ImageGroup.FileData.Name.StartsWith(primaryStart))
  End Function

  Private Shared Function ShownThumb(main As frmMain, name As String) As ImageGroupPictureBox
    Return main.pnlDuplicateThumbs.Controls.Cast(Of ImageGroupPictureBox).Single(Function(t) t.FileData.Name = name)
  End Function

  Private Shared Function Bordered(main As frmMain) As String()
    ' A bordered thumbnail in the duplicate panel marks the file chosen as keeper.
    Return main.pnlDuplicateThumbs.Controls.Cast(Of ImageGroupPictureBox).Where(Function(t) t.BorderStyle = BorderStyle.FixedSingle).Select(Function(t) t.FileData.Name).ToArray()
  End Function

  ''' <summary>
  ''' Opens the thumbnail's context menu as a right click does, through WM_CONTEXTMENU, which sets
  ''' the menu's SourceControl, and clicks the item.
  ''' </summary>
  Private Shared Sub ClickMenu(menu As ContextMenuStrip, item As ToolStripMenuItem, thumb As Control)
    ' &H7B is WM_CONTEXTMENU; an lParam of -1 marks it as from the keyboard, so no mouse position
    ' is needed.
    CallPrivate(thumb, "WndProc", Message.Create(thumb.Handle, &H7B, thumb.Handle, New IntPtr(-1)))
    item.PerformClick()
    ' Closed so it does not stay open over later steps.
    menu.Close()
  End Sub

  <Fact>
  Public Sub AutoSelectPicksKeepersByProfileAndKeepsManualOnes()
    Dim main = SearchGroups()
    ' With no keeper chosen yet, Process Keeps stays disabled.
    Assert.False(main.cmdProcessKeeps.Enabled)

    ' Choosing a profile sets keepers in every group at once: descending names put a_copy2.png
    ' before a_copy.png and a.png, and b_copy.png before b.png.
    main.lstKeepCriteria.SelectedIndex = 0
    Assert.Equal("a_copy2.png", GroupThumb(main, "a").ImageGroup.Keeper.Name)
    Assert.Equal("b_copy.png", GroupThumb(main, "b").ImageGroup.Keeper.Name)
    Assert.True(main.cmdProcessKeeps.Enabled)
    Assert.True(main.cmdProcessDiscards.Enabled)

    CallPrivate(GroupThumb(main, "a"), "OnClick", EventArgs.Empty)
    Assert.Equal({"a_copy2.png"}, Bordered(main))
    ' a.png is chosen by hand before the profile changes; afterwards both groups hold their first
    ' name and only a.png is bordered.
    CallPrivate(ShownThumb(main, "a.png"), "OnClick", EventArgs.Empty)
    main.lstKeepCriteria.SelectedIndex = 1
    Assert.Equal("a.png", GroupThumb(main, "a").ImageGroup.Keeper.Name)
    Assert.Equal("b.png", GroupThumb(main, "b").ImageGroup.Keeper.Name)
    Assert.Equal({"a.png"}, Bordered(main))
  End Sub

  <Fact>
  Public Sub KeeperByHandIsBorderedUnselectedAndCleared()
    Dim main = SearchGroups()
    CallPrivate(GroupThumb(main, "a"), "OnClick", EventArgs.Empty)

    ' Clicking a shown duplicate makes it the keeper and flags it as chosen by hand.
    CallPrivate(ShownThumb(main, "a_copy.png"), "OnClick", EventArgs.Empty)
    Assert.Equal({"a_copy.png"}, Bordered(main))
    Assert.True(GroupThumb(main, "a").ImageGroup.IsManualKeeper)

    ' Unselect from the thumbnail's menu clears both the keeper and its border.
    ClickMenu(main.mnuDuplicate, main.mnuUnselect, ShownThumb(main, "a_copy.png"))
    Assert.Null(GroupThumb(main, "a").ImageGroup.Keeper)
    Assert.Empty(Bordered(main))

    CallPrivate(ShownThumb(main, "a.png"), "OnClick", EventArgs.Empty)
    ' Clear Selected drops the keeper, the hand-chosen flag and the duplicate panel's thumbnails.
    main.mnuClearSelected.PerformClick()
    Assert.Null(GroupThumb(main, "a").ImageGroup.Keeper)
    Assert.False(GroupThumb(main, "a").ImageGroup.IsManualKeeper)
    Assert.Empty(main.pnlDuplicateThumbs.Controls)
  End Sub

  <Fact>
  Public Sub ProcessKeepsMovesKeepersWithSafeNamesAndCancelLeavesThem()
    Dim main = SearchGroups()
    main.lstKeepCriteria.SelectedIndex = 0
    Directory.CreateDirectory("kept")
    ' A file already named a_copy2.png in kept forces the moved keeper to take the name a_copy2
    ' (1).png.
    File.WriteAllText("kept/a_copy2.png", "taken")

    ' Cancelling the preview moves nothing and leaves both groups listed.
    WhenDialogOpens(Sub(f) CType(f, frmPreviewProcess).cmdCancel.PerformClick())
    main.cmdProcessKeeps.PerformClick()
    Assert.Equal(2, main.pnlImageGroupThumbs.Controls.Count)

    Dim shown As String() = Nothing
    WhenDialogOpens(Sub(f)
                      Dim preview = CType(f, frmPreviewProcess)
                      ' The preview loads thumbnails in the background, so the handler waits for
                      ' its commands and both keepers before reading them.
                      WaitFor(Function() preview.grpCommands.Enabled AndAlso preview.pnlProcessImages.Controls.Count = 2)
                      shown = preview.pnlProcessImages.Controls.Cast(Of ImageGroupPictureBox).Select(Function(t) t.FileData.Name).OrderBy(Function(n) n).ToArray()
                      preview.rdoMoveFiles.Checked = True
                      preview.dlgMoveDestination.SelectedPath = Path.Combine(WorkFolder, "kept")
                      ' Answers the folder dialog that Browse opens, which takes the path set just
                      ' above.
                      WhenDialogOpens()
                      preview.cmdBrowseDestinationPath.PerformClick()
                      preview.cmdProcess.PerformClick()
                    End Sub)
    main.cmdProcessKeeps.PerformClick()

    Assert.Equal({"a_copy2.png", "b_copy.png"}, shown)
    ' kept now holds the earlier file, the renamed a_copy2 and b_copy.png.
    Assert.Equal({"a_copy2 (1).png", "a_copy2.png", "b_copy.png"}, Directory.GetFiles("kept").Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n))
    ' Only files that were not keepers remain in imgs.
    Assert.Equal({"a.png", "a_copy.png", "b.png"}, Directory.GetFiles("imgs").Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n))
    ' Processed groups leave the list.
    Assert.Empty(main.pnlImageGroupThumbs.Controls)
  End Sub

  <Fact>
  Public Sub ProcessDiscardsDeletesEveryFileButTheKeepers()
    Dim main = SearchGroups()
    ' The primary's name is read rather than assumed.
    Dim removed = GroupThumb(main, "a").ImageGroup.FileData.Name
    CallPrivate(GroupThumb(main, "a"), "OnClick", EventArgs.Empty)
    ' Removing the primary from its group takes it out of the discards, and its file stays on
    ' disk.
    ClickMenu(main.mnuDuplicate, main.mnuRemoveDuplicateContext, ShownThumb(main, removed))
    ' Of the two files left in the group, Last name keeps the higher name, so the other one is
    ' discarded.
    Dim keeper = {"a.png", "a_copy.png", "a_copy2.png"}.Where(Function(n) n <> removed).Max()
    main.lstKeepCriteria.SelectedIndex = 0
    Dim message As List(Of String) = Nothing

    WhenDialogOpens(Sub(f)
                      Dim preview = CType(f, frmPreviewProcess)
                      WaitFor(Function() preview.grpCommands.Enabled)
                      preview.rdoDeleteFiles.Checked = True
                      ' Deletes at once instead of going through the recycle bin.
                      preview.chkSkipRecycleBin.Checked = True
                      ' A file gone since the search cannot be deleted, and the user is told.
                      File.Delete("imgs/b.png")
                      ' Armed before Process so the message about b.png is caught.
                      message = WhenDialogOpens()
                      preview.cmdProcess.PerformClick()
                    End Sub)
    main.cmdProcessDiscards.PerformClick()

    Assert.Equal({"MessageBoxForm"}, message)
    ' Left: the removed file, which was out of the group, group a's keeper, and b_copy.png, b's
    ' keeper; b.png was already gone.
    Assert.Equal({removed, keeper, "b_copy.png"}.OrderBy(Function(n) n), Directory.GetFiles("imgs").Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n))
    Assert.Empty(main.pnlImageGroupThumbs.Controls)
    ' With no groups left, the group commands are all disabled.
    Assert.False(main.mnuRemoveSelectedImageGroup.Enabled Or main.mnuMoveSelectedTo.Enabled Or main.mnuDeleteSelected.Enabled)
  End Sub

  <Fact>
  Public Sub GroupOperationsRemoveMoveAndDeleteTheWholeGroup()
    Dim main = SearchGroups()
    ' Made after the search, c.png belongs to no group; once a.png and its copies are moved it has
    ' nothing to match and stays.
    File.Copy("imgs/a.png", "imgs/c.png")

    ' Removing a group drops it from the list only; its files stay.
    ClickMenu(main.mnuImageGroup, main.mnuRemoveImageGroupContext, GroupThumb(main, "b"))
    Assert.Single(main.pnlImageGroupThumbs.Controls)
    Assert.True(File.Exists("imgs/b_copy.png"))

    CallPrivate(GroupThumb(main, "a"), "OnClick", EventArgs.Empty)
    Directory.CreateDirectory("moved")
    main.dlgMoveTo.SelectedPath = Path.Combine(WorkFolder, "moved")
    WhenDialogOpens()
    main.mnuMoveSelectedTo.PerformClick()
    ' The whole group moves: the primary and both duplicates.
    Assert.Equal(3, Directory.GetFiles("moved").Length)
    Assert.Empty(main.pnlImageGroupThumbs.Controls)
    Assert.Empty(main.pnlDuplicateThumbs.Controls)
    Assert.False(main.mnuMoveSelectedTo.Enabled)

    ' The new search finds group b again, since removing it touched no file.
    main.cmdStart.PerformClick()
    WaitFor(Function() main.lblImagesProcessedComplete.Image IsNot Nothing AndAlso main.cmdStart.Enabled)
    ClickMenu(main.mnuImageGroup, main.mnuDeleteAllContext, GroupThumb(main, "b"))
    ' Delete All removes b.png and b_copy.png, leaving only c.png.
    Assert.Equal({"c.png"}, Directory.GetFiles("imgs").Select(Function(f) Path.GetFileName(f)))
    Assert.Empty(main.pnlImageGroupThumbs.Controls)
  End Sub

  <Fact>
  Public Sub DuplicateOperationsPromoteTheFirstDuplicateAndDropAnEmptyGroup()
    Dim main = SearchGroups()
    Dim group = GroupThumb(main, "a").ImageGroup
    Dim primary = group.FileData.Name
    Dim first = group.Duplicates(0).Name
    Dim last = group.Duplicates(1).Name
    Dim groupThumbA = GroupThumb(main, "a")
    Dim oldPicture = groupThumbA.Image
    CallPrivate(groupThumbA, "OnClick", EventArgs.Empty)

    ' Removing the primary promotes the first duplicate, and the removed file stays on disk.
    ClickMenu(main.mnuDuplicate, main.mnuRemoveDuplicateContext, ShownThumb(main, primary))
    Assert.Equal(first, group.FileData.Name)
    ' The group thumbnail takes the promoted file's data and a new picture.
    Assert.Same(group.FileData, groupThumbA.FileData)
    Assert.NotSame(oldPicture, groupThumbA.Image)
    Assert.Equal({last}, group.Duplicates.Select(Function(f) f.Name))
    Assert.True(File.Exists(Path.Combine("imgs", primary)))
    ' Two files are still shown: the promoted primary and the last duplicate.
    Assert.Equal(2, main.pnlDuplicateThumbs.Controls.Count)

    Directory.CreateDirectory("moved")
    main.dlgMoveTo.SelectedPath = Path.Combine(WorkFolder, "moved")
    WhenDialogOpens()
    ' Moving the last duplicate leaves the group with none, so it is dropped and the count falls
    ' from 2 to 1.
    ClickMenu(main.mnuDuplicate, main.mnuMoveToDuplicateContext, ShownThumb(main, last))
    Assert.True(File.Exists(Path.Combine("moved", last)))
    Assert.Empty(group.Duplicates)
    Assert.Single(main.pnlImageGroupThumbs.Controls)
    Assert.Equal("Duplicate groups: 1", main.lblDuplicateGroups.Text)
    Assert.Empty(main.pnlDuplicateThumbs.Controls)

    CallPrivate(GroupThumb(main, "b"), "OnClick", EventArgs.Empty)
    ' Deleting b's only duplicate empties the group, which is then dropped.
    ClickMenu(main.mnuDuplicate, main.mnuDeleteDuplicateContext, ShownThumb(main, "b_copy.png"))
    Assert.False(File.Exists("imgs/b_copy.png"))
    Assert.Empty(main.pnlImageGroupThumbs.Controls)
  End Sub

  Private Shared Function FileInfo(name As String, length As Long) As ImageGroupFileInfo
    ' Only name and length are set, enough for the sort and discard tests below.
    Return New ImageGroupFileInfo With {.Name = name, .DirectoryName = "imgs", .Length = length}
  End Function

  Private Shared Function MakeGroup(ParamArray files As ImageGroupFileInfo()) As ImageGroup
    ' The first file is the primary and the rest are its Duplicates.
    Dim group As New ImageGroup(files(0), False)
    group.Duplicates.AddRange(files.Skip(1))
    Return group
  End Function

  <Fact>
  Public Sub FindKeeperSortsByTheFirstRuleAndBreaksTiesWithTheNext()
    Dim group = MakeGroup(FileInfo("b", 10), FileInfo("c", 30), FileInfo("a", 30), FileInfo("d", 20))

    ' Sizes are b 10, c 30, a 30 and d 20. Smallest first gives b; largest gives c, listed before
    ' a. A name tie-break gives a ascending and c descending; sorting by name descending gives d.
    Assert.Equal("b", group.FindKeeper({ImageGroupSortBy.FileSize}).Name)
    Assert.Equal("c", group.FindKeeper({ImageGroupSortByDesc.FileSize}).Name)
    Assert.Equal("a", group.FindKeeper({ImageGroupSortByDesc.FileSize, ImageGroupSortBy.FileName}).Name)
    Assert.Equal("c", group.FindKeeper({ImageGroupSortByDesc.FileSize, ImageGroupSortByDesc.FileName}).Name)
    Assert.Equal("d", group.FindKeeper({ImageGroupSortByDesc.FileName, ImageGroupSortBy.FileSize}).Name)
  End Sub

  <Fact>
  Public Sub DiscardsAreAllFilesOfTheGroupButTheKeeper()
    Dim group = MakeGroup(FileInfo("a", 1), FileInfo("b", 1), FileInfo("c", 1))

    ' The keeper passed in is a new object, so it is matched by value, not reference; an unknown x
    ' leaves all three as discards.
    Assert.Equal({"a", "c"}, group.Discards(FileInfo("b", 1)).Select(Function(f) f.Name))
    Assert.Equal({"b", "c"}, group.Discards(FileInfo("a", 1)).Select(Function(f) f.Name))
    Assert.Equal({"a", "b", "c"}, group.Discards(FileInfo("x", 1)).Select(Function(f) f.Name))
  End Sub

  <Fact>
  Public Sub SafeFileNameAddsTheFirstFreeNumber()
    File.WriteAllText("a.png", "")
    File.WriteAllText("a (1).png", "")

    ' a.png and a (1).png exist, so the first free name is a (2).png; a free name comes back
    ' unchanged.
    Assert.Equal(Path.Combine(WorkFolder, "a (2).png"), frmPreviewProcess.GetSafeFileName(Path.Combine(WorkFolder, "a.png")))
    Assert.Equal(Path.Combine(WorkFolder, "b.png"), frmPreviewProcess.GetSafeFileName(Path.Combine(WorkFolder, "b.png")))

    ' Files of one name, moved at once, each get a free name.
    Dim sameName = Enumerable.Range(0, 300).Select(Function(n) New ImageGroupFileInfo With {.Name = "x.png", .DirectoryName = Directory.CreateDirectory($"d{n}").FullName}).ToArray()
    ' Each of the 300 folders gets its own x.png, all sharing one name.
    Array.ForEach(sameName, Sub(f) File.WriteAllText(f.FullName, ""))
    Dim preview As New frmPreviewProcess(sameName)
    preview.Show()
    WaitFor(Function() preview.grpCommands.Enabled)
    preview.txtDestinationPath.Text = WorkFolder
    preview.rdoMoveFiles.Checked = True
    preview.cmdProcess.PerformClick()
    WaitFor(Function() preview.DialogResult = DialogResult.OK)
    ' 300 moved files plus a.png and a (1).png written at the start make 302.
    Assert.Equal(302, Directory.GetFiles(WorkFolder).Length)
  End Sub

  <Fact>
  Public Sub PreviewListsPagesOf500()
    MakeImage("a.png", "red-blue")
    ' 1001 entries of the same file, enough for three pages.
    Dim preview As New frmPreviewProcess(Enumerable.Range(0, 1001).Select(Function(n) New ImageGroupFileInfo With {.Name = "a.png", .DirectoryName = WorkFolder}).ToArray())
    preview.Show()
    WaitFor(Function() preview.grpCommands.Enabled)

    ' At 500 per page, 1001 files make three pages, the last holding one.
    Assert.Equal({"Images page 1", "Images page 2", "Images page 3"}, preview.lstPageNumber.Items.Cast(Of String))
    ' The move command counts all 1001 files, not just the page shown.
    Assert.Equal("Move 1001 Files", preview.rdoMoveFiles.Text)

    ' Another page drops the thumbnails of the page left, pictures and all.
    Dim firstPage = preview.pnlProcessImages.Controls.Cast(Of ImageGroupPictureBox).ToArray()
    Dim picture = firstPage(0).Image
    ' Page 3 holds the single 1001st file.
    preview.lstPageNumber.SelectedIndex = 2
    WaitFor(Function() preview.lstPageNumber.Enabled)
    Assert.Equal(500, firstPage.Length)
    Assert.Single(preview.pnlProcessImages.Controls)
    Assert.All(firstPage, Sub(t) Assert.True(t.IsDisposed))
    Assert.Throws(Of ArgumentException)(Function() picture.Width)

    ' Closed while a page still loads, the dialog takes no more thumbnails.
    preview.lstPageNumber.SelectedIndex = 0
    preview.Close()
    ' get_bwFileReader is the property getter of the page loader; waiting until it is idle shows
    ' the load ends after the close.
    WaitFor(Function() Not CType(CallPrivate(preview, "get_bwFileReader"), ComponentModel.BackgroundWorker).IsBusy)
  End Sub
End Class
