' Groups the image files of the chosen folders under the tests of a selected profile, and lets the
' user resolve the groups that turn out to have duplicates. A background file reader builds one
' ImageGroup per file in parallel and queues it. A second background worker drains that queue into
' an ImageGroupCollection built from the profile's tests. Groups that gain duplicates appear as
' small thumbnails; clicking one fills a second panel with its primary and duplicate images, where
' a keeper is picked by hand or by an auto-select profile's sort fields. Keepers or their discards
' then go to a preview/process dialog, and context menus remove, move or recycle single files or
' whole groups. The collection is shared between the loader thread and the UI only under
' imagesLock, while selectedimage ties the menus and the duplicate panel to one group.
Imports System.ComponentModel
Imports System.IO
Imports System.Threading
Imports ImageMagick

Public Class frmMain

  ''' <summary>
  ''' Collection for the current run, rebuilt from the selected profile's tests on each start; the
  ''' loader thread adds to it while the UI thread reads and removes from it, so each access is
  ''' wrapped in SyncLock on imagesLock.
  ''' </summary>
  Private images As ImageGroupCollection
  Private imagesLock As Object = New Object()
  ''' <summary>
  ''' The group whose thumbnail was last clicked; it feeds the duplicate panel, the group menu items
  ''' and the keeper actions, and is reset to Nothing whenever its thumbnail is removed or the panel
  ''' is cleared.
  ''' </summary>
  Private selectedimage As ImageGroup
  ''' <summary>
  ''' Set by the file reader once the file list is known, then read by both workers to size their
  ''' progress steps.
  ''' </summary>
  Private fileCount As Integer
  Private startTime As DateTime
  ''' <summary>
  ''' Set by a /start or -start argument; frmMain_Load only acts on it when a test profile is
  ''' selected.
  ''' </summary>
  Private autostart As Boolean

  Private WithEvents bwFileReader As BackgroundWorker
  Private WithEvents bwImageLoader As BackgroundWorker
  ''' <summary>
  ''' Hand-off between the two workers: the reader enqueues each ImageGroup it could build and the
  ''' loader dequeues them; it is recreated at the start of every read, before the loader is
  ''' launched.
  ''' </summary>
  Private incomingFiles As Concurrent.ConcurrentQueue(Of ImageGroup)

  Private Const FILES_LOADED_FORMAT As String = "Files loaded: {0}/{1}"
  Private Const IMAGES_PROCESSED_FORMAT As String = "Images processed: {0}/{1}"
  Private Const DUPLICATE_GROUPS_FORMAT As String = "Duplicate groups: {0}"

  ''' <summary>
  ''' Both workers must exist before the profiles are loaded, because selecting the first profile
  ''' fires SelectedIndexChanged, which calls SetControlPanelControlStatus and reads IsBusy on each
  ''' worker.
  ''' </summary>
  Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    bwImageLoader = New BackgroundWorker
    bwImageLoader.WorkerReportsProgress = True
    bwImageLoader.WorkerSupportsCancellation = True

    bwFileReader = New BackgroundWorker
    bwFileReader.WorkerSupportsCancellation = True
    bwFileReader.WorkerReportsProgress = True

    LoadTestProfiles()
    LoadAutoSelectProfiles()
    SetControlPanelControlStatus()

    ' GetCommandLineArgs puts the program path first; ProcessCommandArgs lets it pass because it
    ' has no switch marker and is not a folder.
    Dim cmdlineargs As String() = Environment.GetCommandLineArgs
    If cmdlineargs.Length > 0 Then
      ProcessCommandArgs(cmdlineargs)
    End If

    ' Pressing cmdStart sends autostart through the same setup as a click.
    If autostart AndAlso lstTestProfile.SelectedItem IsNot Nothing Then
      cmdStart.PerformClick()
    End If
  End Sub

  Private Sub frmMain_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
    If e.KeyData = Keys.F12 Then
      TestFunction()
    End If
  End Sub

  ''' <summary>
  ''' Only file drops get the Copy effect; any other data leaves the effect at None, so the drop is
  ''' refused and lstFolders_DragDrop never runs for it.
  ''' </summary>
  Private Sub lstFolders_DragEnter(sender As Object, e As DragEventArgs) Handles lstFolders.DragEnter
    'sets the drop for the listbox
    If e.Data.GetDataPresent(DataFormats.FileDrop) Then
      e.Effect = DragDropEffects.Copy
    End If
  End Sub

  Private Sub lstFolders_DragDrop(sender As Object, e As DragEventArgs) Handles lstFolders.DragDrop
    If e.Data.GetDataPresent(DataFormats.FileDrop) Then
      For Each s As String In CType(e.Data.GetData(DataFormats.FileDrop), String())
        ' Dropped plain files and paths already in the list are skipped, so the list holds each
        ' existing folder once by exact string.
        If Directory.Exists(s) AndAlso Not lstFolders.Items.Contains(s) Then
          lstFolders.Items.Add(s)
        End If

      Next
    End If
  End Sub

  Private Sub lstFolders_KeyUp(sender As Object, e As KeyEventArgs) Handles lstFolders.KeyUp
    If e.KeyCode = Keys.Delete Then
      If lstFolders.SelectedItem IsNot Nothing Then
        lstFolders.Items.Remove(lstFolders.SelectedItem)
      End If
    End If
  End Sub

  Private Sub cmdAddFolder_Click(sender As Object, e As EventArgs) Handles cmdAddFolder.Click
    If dlgFolders.ShowDialog = DialogResult.OK Then
      ' The duplicate check is an exact string compare against the listed paths.
      If Not lstFolders.Items.Cast(Of String).Any(Function(x) x = dlgFolders.SelectedPath) Then
        lstFolders.Items.Add(dlgFolders.SelectedPath)
      End If
    End If
  End Sub

  Private Sub cmdRemoveFolder_Click(sender As Object, e As EventArgs) Handles cmdRemoveFolder.Click
    If lstFolders.SelectedItem IsNot Nothing Then
      lstFolders.Items.Remove(lstFolders.SelectedItem)
    End If
  End Sub

  Private Sub lstTestProfile_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstTestProfile.SelectedIndexChanged
    Try
      Cursor = Cursors.WaitCursor

      ' SelectedItem is Nothing when the list is empty or an unknown /profile: name set the index
      ' to -1.
      If lstTestProfile.SelectedItem Is Nothing Then
        ToolTip1.SetToolTip(lstTestProfile, "Choose a profile")
      Else
        ToolTip1.SetToolTip(lstTestProfile, CType(lstTestProfile.SelectedItem, TestProfile).Description)
      End If

      ' Refreshed here because cmdStart is enabled only while a profile is selected.
      SetControlPanelControlStatus()
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub cmdStart_Click(sender As Object, e As EventArgs) Handles cmdStart.Click
    ' Relies on a profile being selected; SetControlPanelControlStatus keeps cmdStart disabled
    ' otherwise.
    Dim selectedProfile As TestProfile = lstTestProfile.SelectedItem
    ' Clearing first drops the last run's thumbnails and selection before images is replaced, so
    ' no thumbnail points at a group outside the new collection.
    ClearImageGroupPanel()
    images = New ImageGroupCollection(selectedProfile.Tests.ToImageTests)
    startTime = Now
    tmrRuntime.Enabled = True
    tmrRuntime.Start()

    lblFilesLoadedComplete.Image = Nothing
    lblImagesProcessedComplete.Image = Nothing

    ' Only the reader is started here; it launches bwImageLoader itself once it knows there is at
    ' least one file.
    bwFileReader.RunWorkerAsync()
    ' RunWorkerAsync has already made the reader busy, so this call locks the folder and profile
    ' controls for the run.
    SetControlPanelControlStatus()
  End Sub

  Private Sub cmdStop_Click(sender As Object, e As EventArgs) Handles cmdStop.Click
    ' Cancellation is cooperative: each worker polls CancellationPending inside its own loop and
    ' sets e.Cancel itself.
    If bwFileReader.IsBusy Then
      bwFileReader.CancelAsync()
    End If

    If bwImageLoader.IsBusy Then
      bwImageLoader.CancelAsync()
    End If
  End Sub

  Private Sub lstKeepCriteria_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstKeepCriteria.SelectedIndexChanged
    Try
      ' The profile's sort fields become a list of key selectors, in the profile's order, which
      ' FindKeeper receives as an array.
      Dim newSort As New List(Of Func(Of ImageGroupFileInfo, Object))
      Cursor = Cursors.WaitCursor
      If lstKeepCriteria.SelectedItem IsNot Nothing Then
        Dim profile As AutoSelectProfile = lstKeepCriteria.SelectedItem
        For Each sort As AutoSelectSortField In profile.Sorts
          ' Field names must match these strings exactly; a name not listed here adds no selector
          ' and is dropped.
          Select Case sort.FieldName
            Case "File name"
              If sort.Descending Then
                newSort.Add(ImageGroupSortByDesc.FileName)
              Else
                newSort.Add(ImageGroupSortBy.FileName)
              End If
            Case "Folder name"
              If sort.Descending Then
                newSort.Add(ImageGroupSortByDesc.FolderName)
              Else
                newSort.Add(ImageGroupSortBy.FolderName)
              End If
            Case "Full path"
              If sort.Descending Then
                newSort.Add(ImageGroupSortByDesc.Path)
              Else
                newSort.Add(ImageGroupSortBy.Path)
              End If
            Case "File date"
              If sort.Descending Then
                newSort.Add(ImageGroupSortByDesc.FileDate)
              Else
                newSort.Add(ImageGroupSortBy.FileDate)
              End If
            Case "File size"
              If sort.Descending Then
                newSort.Add(ImageGroupSortByDesc.FileSize)
              Else
                newSort.Add(ImageGroupSortBy.FileSize)
              End If
            Case "Image width"
              If sort.Descending Then
                newSort.Add(ImageGroupSortByDesc.ImageWidth)
              Else
                newSort.Add(ImageGroupSortBy.ImageWidth)
              End If
            Case "Image height"
              If sort.Descending Then
                newSort.Add(ImageGroupSortByDesc.ImageHeight)
              Else
                newSort.Add(ImageGroupSortBy.ImageHeight)
              End If
            Case "Image size"
              If sort.Descending Then
                newSort.Add(ImageGroupSortByDesc.ImageSize)
              Else
                newSort.Add(ImageGroupSortBy.ImageSize)
              End If
            Case "Image quality"
              If sort.Descending Then
                newSort.Add(ImageGroupSortByDesc.Quality)
              Else
                newSort.Add(ImageGroupSortBy.Quality)
              End If
          End Select
        Next

        Dim group As ImageGroup
        ' Only groups with a thumbnail are revisited, and FillImageGroupPanel creates thumbnails
        ' only for groups with at least one duplicate.
        For Each thumb As ImageGroupPictureBox In pnlImageGroupThumbs.Controls
          group = thumb.ImageGroup
          ' A keeper picked by hand survives a change of profile, while a missing or automatic
          ' keeper is recalculated; a group with manual keeper B keeps B, a group with automatic
          ' keeper A gets whatever FindKeeper returns for the new sorts.
          If group.Keeper Is Nothing OrElse (group.Keeper IsNot Nothing AndAlso Not group.IsManualKeeper) Then
            group.Keeper = group.FindKeeper(newSort.ToArray)
          End If
        Next

        ' Rebuilding the duplicate panel moves the border to the selected group's new keeper.
        FillDuplicatePanel()
        SetControlPanelControlStatus()

      End If
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub cmdProcessKeeps_Click(sender As Object, e As EventArgs) Handles cmdProcessKeeps.Click
    Dim selectedFiles As New List(Of ImageGroupFileInfo)
    Dim processWindow As frmPreviewProcess
    Try
      Cursor = Cursors.WaitCursor

      'Build list of files to process
      For Each thumb As ImageGroupPictureBox In pnlImageGroupThumbs.Controls
        ' Each group contributes at most its keeper; groups with no keeper are left out entirely.
        If thumb.ImageGroup.Keeper IsNot Nothing Then
          selectedFiles.Add(thumb.ImageGroup.Keeper)
        End If
      Next

      If selectedFiles.Count = 0 Then
        MsgBox("Nothing selected for processing.")

      Else
        processWindow = New frmPreviewProcess(selectedFiles.ToArray)
        If processWindow.ShowDialog(Me) = DialogResult.OK Then
          ' After OK the thumbnails and duplicate panel are cleared, while images is left in
          ' place.
          ClearImageGroupPanel()
          ClearDuplicatePanel()
        End If
      End If
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub cmdProcessDiscards_Click(sender As Object, e As EventArgs) Handles cmdProcessDiscards.Click
    Dim selectedFiles As New List(Of ImageGroupFileInfo)
    Dim processWindow As frmPreviewProcess
    Try
      Cursor = Cursors.WaitCursor

      'Build list of files to process
      For Each thumb As ImageGroupPictureBox In pnlImageGroupThumbs.Controls
        If thumb.ImageGroup.Keeper IsNot Nothing Then
          ' Discards(Keeper) supplies the group's other files; again only groups with a keeper
          ' take part, so a group without one contributes nothing.
          selectedFiles.AddRange(thumb.ImageGroup.Discards(thumb.ImageGroup.Keeper))
        End If
      Next

      If selectedFiles.Count = 0 Then
        MsgBox("Nothing selected for processing.")

      Else
        processWindow = New frmPreviewProcess(selectedFiles.ToArray)
        If processWindow.ShowDialog(Me) = DialogResult.OK Then
          ClearImageGroupPanel()
          ClearDuplicatePanel()
          ' images is dropped here as well, so nothing from this run remains until the next start
          ' builds a new collection.
          images = Nothing
        End If
      End If
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub tmrRuntime_Tick(sender As Object, e As EventArgs) Handles tmrRuntime.Tick
    ' Elapsed time since cmdStart; 3 hours, 5 minutes and 9 seconds show as "3:05:09", with hours
    ' unpadded.
    Dim span As TimeSpan = Now.Subtract(startTime)
    lblTimeElapsed.Text = $"{span.Hours}:{span.Minutes:00}:{span.Seconds:00}"
  End Sub

  Private Sub mnuExit_Click(sender As Object, e As EventArgs) Handles mnuExit.Click
    Me.Close()
  End Sub

  Private Sub mnuClearSelected_Click(sender As Object, e As EventArgs) Handles mnuClearSelected.Click
    Try
      Cursor = Cursors.WaitCursor
      Dim group As ImageGroupPictureBox
      ' Resets every group, not just the selected one, and clears IsManualKeeper so a later
      ' keep-criteria change is free to choose again.
      For n As Integer = pnlImageGroupThumbs.Controls.Count - 1 To 0 Step -1
        group = pnlImageGroupThumbs.Controls.Item(n)
        group.ImageGroup.Keeper = Nothing
        group.ImageGroup.IsManualKeeper = False
      Next
      ClearDuplicatePanel()
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub mnuRemoveSelectedImageGroup_Click(sender As Object, e As EventArgs) Handles mnuRemoveSelectedImageGroup.Click
    Try
      Cursor = Cursors.WaitCursor
      ' selectedimage is Nothing until a group thumbnail is clicked, and these menu items are
      ' disabled in that state.
      If selectedimage IsNot Nothing Then
        RemoveImageGroup(selectedimage)
      End If
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub mnuMoveSelectedTo_Click(sender As Object, e As EventArgs) Handles mnuMoveSelectedTo.Click
    Try
      Cursor = Cursors.WaitCursor
      If selectedimage IsNot Nothing Then
        MoveImageGroupTo(selectedimage)
      End If
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub mnuDeleteSelected_Click(sender As Object, e As EventArgs) Handles mnuDeleteSelected.Click
    Try
      Cursor = Cursors.WaitCursor
      If selectedimage IsNot Nothing Then
        DeleteImageGroup(selectedimage)
      End If
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub mnuCommandPanel_Click(sender As Object, e As EventArgs) Handles mnuCommandPanel.Click
    Try
      Cursor = Cursors.WaitCursor
      ' The checked state drives the layout: unchecked collapses Panel2 of SplitContainer1.
      mnuCommandPanel.Checked = Not mnuCommandPanel.Checked
      SplitContainer1.Panel2Collapsed = Not mnuCommandPanel.Checked
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub mnuAddNew_Click(sender As Object, e As EventArgs) Handles mnuAddNew.Click
    Try
      Cursor = Cursors.WaitCursor
      Dim newprofile As New frmTestProfileEdit()
      newprofile.AddNew()
      If newprofile.ShowDialog(Me) = DialogResult.OK Then
        ' Reloading selects the first profile again, not the one that was selected before.
        LoadTestProfiles()
      End If
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub mnuManageExisting_Click(sender As Object, e As EventArgs) Handles mnuManageExisting.Click
    Try
      Cursor = Cursors.WaitCursor
      Dim mgr As New frmTestProfileEdit()
      If mgr.ShowDialog(Me) = DialogResult.OK Then
        LoadTestProfiles()
      End If
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub mnuImportFromJSON_Click(sender As Object, e As EventArgs) Handles mnuImportFromJSON.Click
    Try
      Cursor = Cursors.WaitCursor
      ' The ProfileType argument tells the import window which kind of profile it handles; this
      ' handler then reloads only the test profiles.
      Dim win As New frmProfileImport(frmProfileImport.ProfileType.Test)
      If win.ShowDialog(Me) = DialogResult.OK Then
        LoadTestProfiles()
      End If
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub mnuAddNewAutoSelectProfile_Click(sender As Object, e As EventArgs) Handles mnuAddNewAutoSelectProfile.Click
    Try
      Cursor = Cursors.WaitCursor
      Dim win As New frmAutoSelectProfileEdit
      win.AddNew()
      If win.ShowDialog(Me) = DialogResult.OK Then
        LoadAutoSelectProfiles()
      End If
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub mnuManageExistingAutoSelectProfiles_Click(sender As Object, e As EventArgs) Handles mnuManageExistingAutoSelectProfiles.Click
    Try
      Cursor = Cursors.WaitCursor
      Dim win As New frmAutoSelectProfileEdit
      If win.ShowDialog(Me) = DialogResult.OK Then
        LoadAutoSelectProfiles()
      End If
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub mnuImportFromJSONAutoSelect_Click(sender As Object, e As EventArgs) Handles mnuImportFromJSONAutoSelect.Click
    Try
      Cursor = Cursors.WaitCursor
      Dim win As New frmProfileImport(frmProfileImport.ProfileType.AutoSelect)
      If win.ShowDialog(Me) = DialogResult.OK Then
        LoadAutoSelectProfiles()
      End If
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub mnuTestEvaluator_Click(sender As Object, e As EventArgs) Handles mnuTestEvaluator.Click
    Try
      Cursor = Cursors.WaitCursor
      Dim win As New frmTestTester
      win.ShowDialog(Me)
      ' The list is reloaded whatever the dialog returns.
      LoadTestProfiles()
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub mnuAbout_Click(sender As Object, e As EventArgs) Handles mnuAbout.Click
    Try
      Cursor = Cursors.WaitCursor
      Dim win As New frmAbout()
      win.ShowDialog(Me)
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub mnuOpenContext_Click(sender As Object, e As EventArgs) Handles mnuOpenContext.Click
    Try
      Cursor = Cursors.WaitCursor
      ' Context menu handlers find their thumbnail through the menu item's owning
      ' ContextMenuStrip, whose SourceControl is the control that was right-clicked.
      Dim menuitem As ToolStripMenuItem = sender
      Dim owningmenu As ContextMenuStrip = menuitem.Owner
      Dim thumb As ImageGroupPictureBox = owningmenu.SourceControl
      OpenImage(thumb.FileData.FullName)
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub mnuOpenWithContext_Click(sender As Object, e As EventArgs) Handles mnuOpenWithContext.Click
    Try
      Cursor = Cursors.WaitCursor
      Dim menuitem As ToolStripMenuItem = sender
      Dim owningmenu As ContextMenuStrip = menuitem.Owner
      Dim thumb As ImageGroupPictureBox = owningmenu.SourceControl
      OpenImageWith(thumb.FileData.FullName)
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub mnuRemoveImageGroupContext_Click(sender As Object, e As EventArgs) Handles mnuRemoveImageGroupContext.Click
    Try
      Cursor = Cursors.WaitCursor
      Dim menuitem As ToolStripMenuItem = sender
      Dim owningmenu As ContextMenuStrip = menuitem.Owner
      Dim thumb As ImageGroupPictureBox = owningmenu.SourceControl
      ' Acts on the right-clicked thumbnail's group, which need not be selectedimage;
      ' RemoveImageGroup still clears the selection.
      RemoveImageGroup(thumb.ImageGroup)
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub mnuMoveAllToContext_Click(sender As Object, e As EventArgs) Handles mnuMoveAllToContext.Click
    Try
      Cursor = Cursors.WaitCursor
      Dim menuitem As ToolStripMenuItem = sender
      Dim owningmenu As ContextMenuStrip = menuitem.Owner
      Dim thumb As ImageGroupPictureBox = owningmenu.SourceControl
      MoveImageGroupTo(thumb.ImageGroup)
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub mnuDeleteAllContext_Click(sender As Object, e As EventArgs) Handles mnuDeleteAllContext.Click
    Try
      Cursor = Cursors.WaitCursor
      Dim menuitem As ToolStripMenuItem = sender
      Dim owningmenu As ContextMenuStrip = menuitem.Owner
      Dim thumb As ImageGroupPictureBox = owningmenu.SourceControl
      DeleteImageGroup(thumb.ImageGroup)
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub mnuDuplicate_Opening(sender As Object, e As CancelEventArgs) Handles mnuDuplicate.Opening
    Try
      Cursor = Cursors.WaitCursor
      Dim thumb As ImageGroupPictureBox = CType(sender, ContextMenuStrip).SourceControl
      ' Unselect is offered only when the right-clicked thumbnail is the group's current keeper,
      ' compared by full path.
      mnuUnselect.Enabled = selectedimage.Keeper IsNot Nothing AndAlso selectedimage.Keeper.FullName = thumb.FileData.FullName
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub mnuOpenDuplicateContext_Click(sender As Object, e As EventArgs) Handles mnuOpenDuplicateContext.Click
    Try
      Cursor = Cursors.WaitCursor
      Dim menuitem As ToolStripMenuItem = sender
      Dim owningmenu As ContextMenuStrip = menuitem.Owner
      Dim thumb As ImageGroupPictureBox = owningmenu.SourceControl
      OpenImage(thumb.FileData.FullName)
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub mnuOpenWithDuplicateContext_Click(sender As Object, e As EventArgs) Handles mnuOpenWithDuplicateContext.Click
    Try
      Cursor = Cursors.WaitCursor
      Dim menuitem As ToolStripMenuItem = sender
      Dim owningmenu As ContextMenuStrip = menuitem.Owner
      Dim thumb As ImageGroupPictureBox = owningmenu.SourceControl
      OpenImageWith(thumb.FileData.FullName)
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub mnuUnselect_Click(sender As Object, e As EventArgs) Handles mnuUnselect.Click
    Try
      Cursor = Cursors.WaitCursor
      ' Only the keeper is cleared, so the next keep-criteria change will choose a keeper for this
      ' group again.
      selectedimage.Keeper = Nothing
      For Each thumb As ImageGroupPictureBox In pnlDuplicateThumbs.Controls
        thumb.BorderStyle = Windows.Forms.BorderStyle.None
      Next
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub mnuRemoveDuplicateContext_Click(sender As Object, e As EventArgs) Handles mnuRemoveDuplicateContext.Click
    Try
      Cursor = Cursors.WaitCursor
      Dim menuitem As ToolStripMenuItem = sender
      Dim owningmenu As ContextMenuStrip = menuitem.Owner
      Dim thumb As ImageGroupPictureBox = owningmenu.SourceControl

      ' Removing the primary first promotes the first duplicate: primary A with duplicates [B, C]
      ' becomes primary B with [C, A], and RemoveFromDuplicates below then takes A out, leaving
      ' [C].
      If selectedimage.FileData.FullName = thumb.FileData.FullName Then
        SwapPrimaryImageGroupData(selectedimage, selectedimage.Duplicates.First)
      End If

      ' RemoveFromDuplicates also refreshes the group's thumbnail and removes it when no
      ' duplicates remain.
      RemoveFromDuplicates(selectedimage, thumb.FileData)
      pnlDuplicateThumbs.Controls.Remove(thumb)

    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub mnuMoveToDuplicateContext_Click(sender As Object, e As EventArgs) Handles mnuMoveToDuplicateContext.Click
    Try
      Cursor = Cursors.WaitCursor
      If dlgMoveTo.ShowDialog = DialogResult.OK Then
        Dim menuitem As ToolStripMenuItem = sender
        Dim owningmenu As ContextMenuStrip = menuitem.Owner
        Dim thumb As ImageGroupPictureBox = owningmenu.SourceControl

        Try
          ' The destination path in the chosen folder comes from
          ' frmPreviewProcess.GetSafeFileName.
          File.Move(thumb.FileData.FullName, frmPreviewProcess.GetSafeFileName(Path.Combine(dlgMoveTo.SelectedPath, thumb.FileData.Name), 0))
        Catch ex As Exception
          ' A failed move is reported, and the file is still taken out of the group below.
          MsgBox($"Failed to move file {thumb.FileData.Name} with error: {ex.Message}")
        End Try

        If selectedimage.FileData.FullName = thumb.FileData.FullName Then
          SwapPrimaryImageGroupData(selectedimage, selectedimage.Duplicates.First)
        End If

        RemoveFromDuplicates(selectedimage, thumb.FileData)
        pnlDuplicateThumbs.Controls.Remove(thumb)
      End If
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub mnuDeleteDuplicateContext_Click(sender As Object, e As EventArgs) Handles mnuDeleteDuplicateContext.Click
    Try
      Cursor = Cursors.WaitCursor
      Dim menuitem As ToolStripMenuItem = sender
      Dim owningmenu As ContextMenuStrip = menuitem.Owner
      Dim thumb As ImageGroupPictureBox = owningmenu.SourceControl

      Try
        ' DeleteFile with SendToRecycleBin moves the file to the Recycle Bin, showing the shell's
        ' own dialog only if an error occurs.
        FileIO.FileSystem.DeleteFile(thumb.FileData.FullName, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
      Catch ex As Exception
        MsgBox($"Failed to delete file {thumb.FileData.Name} with error: {ex.Message}")
      End Try

      If selectedimage.FileData.FullName = thumb.FileData.FullName Then
        SwapPrimaryImageGroupData(selectedimage, selectedimage.Duplicates.First)
      End If

      RemoveFromDuplicates(selectedimage, thumb.FileData)
      pnlDuplicateThumbs.Controls.Remove(thumb)
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub bwFileReader_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwFileReader.DoWork
    ' Created here, before the loader starts, because bwImageLoader_DoWork reads the queue from
    ' its first pass.
    incomingFiles = New Concurrent.ConcurrentQueue(Of ImageGroup)

    'Get files included
    Dim files As New List(Of String)
    For Each folder As String In lstFolders.Items.Cast(Of String)
      ' Each listed folder is read in turn; with chkRecursive checked, GetDirectoryFiles also
      ' walks every subfolder.
      files.AddRange(GetDirectoryFiles(folder, chkRecursive.Checked))
    Next

    'get file qty
    Dim fileinfos As New List(Of FileInfo)
    ' Distinct drops paths found twice, such as a folder and one of its subfolders both listed
    ' with recursion on; the comparison is exact string equality.
    For Each File As String In files.Distinct()
      fileinfos.Add(New FileInfo(File))
    Next
    ' fileCount counts every distinct path, including files that later fail to form an ImageGroup.
    fileCount = fileinfos.Count

    'if files > 0 then start image processor thread
    If fileCount > 0 Then
      ' The loader starts before reading so groups are consumed while the parallel loop is still
      ' producing them; with zero files neither runs.
      bwImageLoader.RunWorkerAsync()

      Dim readCount As Integer
      Parallel.ForEach(fileinfos,
                             Sub(file As FileInfo, state As ParallelLoopState, index As Long)
                               ' A group whose FileData comes back Nothing is not queued but is
                               ' still counted in readCount, so file progress reaches fileCount
                               ' even when files are skipped.
                               Dim group As New ImageGroup(file, True)
                               If group.FileData IsNot Nothing Then
                                 incomingFiles.Enqueue(group)
                               End If
                               ' Interlocked.Increment gives each parallel iteration its own count
                               ' value, so each number from 1 to fileCount is seen by exactly one
                               ' iteration.
                               Dim val = Interlocked.Increment(readCount)
                               ' The step is fileCount \ 100 from 100 files up, otherwise
                               ' fileCount itself; 250 files give a step of 2, so counts 2, 4, 6
                               ' report and count 38 reports 38/250*100 = 15.2, passed as 15
                               ' percent, while 40 files give a step of 40 and only the last file
                               ' reports.
                               If val Mod (fileCount \ If(fileCount >= 100, 100, 1)) = 0 Then
                                 bwFileReader.ReportProgress((val / fileCount) * 100, New Tuple(Of Integer, Integer)(val, fileCount))
                               End If

                               ' Each iteration checks for cancellation after its own file; Stop
                               ' prevents new iterations, while iterations already running still
                               ' finish.
                               If bwFileReader.CancellationPending Then
                                 e.Cancel = True
                                 state.Stop()
                               End If
                             End Sub)

    End If


    ' The result carries fileCount twice so the completion label reads n/n; RunWorkerCompleted
    ' reads it only when the run was not cancelled.
    e.Result = New Tuple(Of Integer, Integer)(fileCount, fileCount)
  End Sub

  Private Sub bwFileReader_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bwFileReader.ProgressChanged
    ' UserState is the (done, total) tuple built in DoWork.
    Dim result As Tuple(Of Integer, Integer) = e.UserState
    Invoke(Sub()
             pbFilesLoaded.Value = e.ProgressPercentage
             lblFilesLoaded.Text = String.Format(FILES_LOADED_FORMAT, result.Item1, result.Item2)
           End Sub)


  End Sub

  Private Sub bwFileReader_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwFileReader.RunWorkerCompleted
    If e.Error IsNot Nothing Then
      ' GetBaseException unwraps the AggregateException that Parallel.ForEach raises when an
      ' iteration throws, so the innermost message is shown.
      MsgBox($"Failed to read the files with error: {e.Error.GetBaseException().Message}")
    ElseIf Not e.Cancelled Then
      Dim result As Tuple(Of Integer, Integer) = e.Result
      Invoke(Sub()
               ' The bar is forced to 100 because the last progress report can fall short of the
               ' total; with 310 files the step is 3 and the last report is at 309.
               pbFilesLoaded.Value = 100
               lblFilesLoadedComplete.Image = My.Resources.checkmark
               lblFilesLoaded.Text = String.Format(FILES_LOADED_FORMAT, result.Item1, result.Item2)
             End Sub)
    End If

    Invoke(Sub()
             ' With no files the loader never ran, so its completion cannot stop the clock.
             If Not bwImageLoader.IsBusy Then tmrRuntime.Stop()
             SetControlPanelControlStatus()
           End Sub)

  End Sub

  Private Sub bwImageLoader_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwImageLoader.DoWork
    Dim item As ImageGroup
    Dim imagecount As Integer

    ' Keeps polling while the reader is running or items remain, so groups queued just before the
    ' reader finishes are still drained.
    While (bwFileReader.IsBusy OrElse Not incomingFiles.IsEmpty)
      item = Nothing
      ' TryDequeue leaves item as Nothing when the queue is empty, and the check below treats that
      ' as no work on this pass.
      incomingFiles.TryDequeue(item)

      If item IsNot Nothing Then
        SyncLock imagesLock
          ' AddImage runs under imagesLock because the UI thread reads and removes groups in the
          ' same collection; when it returns False the group is disposed here instead of kept.
          If Not images.AddImage(item) Then
            item.Dispose()
          End If
        End SyncLock

        imagecount = Interlocked.Increment(imagecount)
        ' Same step rule as the reader, counted over dequeued groups only, so with skipped files
        ' the count may stop short of fileCount and completion sets the bar to 100.
        If imagecount Mod (fileCount \ If(fileCount >= 100, 100, 1)) = 0 Then
          bwImageLoader.ReportProgress((imagecount / fileCount) * 100, New Tuple(Of Integer, Integer)(imagecount, fileCount))
        End If
      End If

      If bwImageLoader.CancellationPending Then
        e.Cancel = True
        Exit While
      End If
    End While

    e.Result = New Tuple(Of Integer, Integer)(fileCount, fileCount)
  End Sub

  Private Sub bwImageLoader_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bwImageLoader.ProgressChanged
    Dim result As Tuple(Of Integer, Integer) = e.UserState
    Invoke(Sub()
             pbImagesProcessed.Value = e.ProgressPercentage
             lblImagesProcessed.Text = String.Format(IMAGES_PROCESSED_FORMAT, result.Item1, result.Item2)

             ' Filling on each report shows new groups while the run continues; only missing
             ' thumbnails are created.
             FillImageGroupPanel()
           End Sub)

  End Sub

  Private Sub bwImageLoader_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwImageLoader.RunWorkerCompleted
    ' A cancelled run keeps its partial bar and label.
    If Not e.Cancelled Then
      Dim result As Tuple(Of Integer, Integer) = e.Result
      Invoke(Sub()
               pbImagesProcessed.Value = 100
               lblImagesProcessedComplete.Image = My.Resources.checkmark
               lblImagesProcessed.Text = String.Format(IMAGES_PROCESSED_FORMAT, result.Item1, result.Item2)
             End Sub)
    End If

    Invoke(Sub()
             tmrRuntime.Stop()
             ' Clearing the keep criteria makes the user pick an auto-select profile for the new
             ' groups, and through SetControlPanelControlStatus keeps both process buttons
             ' disabled until one is chosen.
             lstKeepCriteria.SelectedIndex = -1
             SetControlPanelControlStatus()
             ' A final fill picks up groups added after the last progress report.
             FillImageGroupPanel()
           End Sub)

  End Sub

#Region "Methods"

  ''' <summary>
  ''' Files of a folder come first, then each subfolder's files depth-first; a root holding a.jpg
  ''' and sub\b.jpg gives root\a.jpg then root\sub\b.jpg when recursive, and only root\a.jpg
  ''' otherwise.
  ''' </summary>
  Private Function GetDirectoryFiles(path As String, recursive As Boolean) As String()
    Dim retval As New List(Of String)

    retval.AddRange(Directory.GetFiles(path))

    If recursive Then

      For Each subDir As String In Directory.GetDirectories(path)
        retval.AddRange(GetDirectoryFiles(subDir, recursive))
      Next
    End If

    Return retval.ToArray
  End Function

  Private Sub LoadTestProfiles()
    Dim existingProfiles As TestProfileCollection = TestProfileCollection.GetInstance()

    'Load data
    lstTestProfile.Items.Clear()

    ' Profiles are listed by SortOrder; setting SelectedIndex to 0 fires SelectedIndexChanged,
    ' which sets the tooltip and control status.
    For Each p As TestProfile In existingProfiles.OrderBy(Function(x) x.SortOrder)
      lstTestProfile.Items.Add(p)

    Next

    If lstTestProfile.Items.Count > 0 Then
      lstTestProfile.SelectedIndex = 0
    End If

  End Sub

  Private Sub LoadAutoSelectProfiles()
    Dim existingprofiles As AutoSelectProfileCollection = AutoSelectProfileCollection.GetInstance

    ' Unlike the test list, nothing is preselected here, so the process buttons start disabled.
    lstKeepCriteria.Items.Clear()
    For Each p As AutoSelectProfile In existingprofiles.OrderBy(Function(x) x.SortOrder)
      lstKeepCriteria.Items.Add(p)
    Next

  End Sub

  Private Sub ProcessCommandArgs(args As String())
    For Each a As String In args
      ' Switches may start with "/" or "-"; anything else is treated as a folder path.
      If a.StartsWith("/") Or a.StartsWith("-") Then
        Select Case True
          Case a.Substring(1).StartsWith("profile:", StringComparison.CurrentCultureIgnoreCase)
            ' Substring(9) skips the marker plus "profile:", so "-profile:Exact" gives "Exact";
            ' FindString picks the first item whose text starts with that, ignoring case, and
            ' returns -1 when none does, leaving no profile selected.
            lstTestProfile.SelectedIndex = lstTestProfile.FindString(a.Substring(9))

          Case a.Substring(1).Equals("recursive", StringComparison.CurrentCultureIgnoreCase)
            chkRecursive.Checked = True

          Case a.Substring(1).Equals("start", StringComparison.CurrentCultureIgnoreCase)
            autostart = True

        End Select
      Else
        ' Arguments that are not existing directories are ignored, as is any exception from the
        ' check.
        Try
          If IO.Directory.Exists(a) Then
            If Not lstFolders.Items.Contains(a) Then
              lstFolders.Items.Add(a)
            End If
          End If

        Catch ex As Exception

        End Try
      End If
    Next

  End Sub

  Private Sub FillImageGroupPanel()
    Dim thumb As ImageGroupPictureBox

    ' The loader adds groups and duplicates under this lock.
    SyncLock imagesLock
      ' The whole collection is walked on every fill, but only groups with duplicates get a
      ' thumbnail.
      For n As Integer = 0 To images.Count - 1
        'only add new thumbs...do not update existing
        Dim group As ImageGroup = images.Item(n)
        If group.Duplicates.Count > 0 Then
          'Does the group have a thumb yet?
          thumb = pnlImageGroupThumbs.Controls.Cast(Of ImageGroupPictureBox).FirstOrDefault(Function(x) x.ImageGroup Is group)

          If thumb Is Nothing Then
            ' If building the thumbnail throws, the group gets none now and is tried again on the
            ' next fill, since no thumbnail will be found for it.
            Try
              'Create new thumbnail
              thumb = New ImageGroupPictureBox()
              ' Built from the group's cached ImageData converted to JPEG bytes, not reread from
              ' disk.
              thumb.Image = New Bitmap(New MemoryStream(group.ImageData.ToByteArray(MagickFormat.Jpeg)))
              thumb.Width = 50
              thumb.Height = 50
              thumb.SizeMode = PictureBoxSizeMode.Zoom
              thumb.ImageGroup = group
              thumb.FileData = group.FileData
              thumb.ContextMenuStrip = mnuImageGroup
              thumb.DupeCount = group.Duplicates.Count
              AddHandler thumb.MouseEnter, AddressOf ShowPreview
              AddHandler thumb.Click, AddressOf SelectImageGroup

              'add to panel
              pnlImageGroupThumbs.Controls.Add(thumb)

              ToolTip1.SetToolTip(thumb, "")
            Catch ex As Exception
            End Try
          Else
            ' Existing thumbnails only refresh their duplicate count.
            thumb.DupeCount = thumb.ImageGroup.Duplicates.Count
          End If
        End If
      Next
    End SyncLock

    ' The count shown is the number of thumbnails, that is, groups with duplicates.
    UpdateGroupsCount()
  End Sub

  Private Sub ClearImageGroupPanel()
    'Reset statuses
    lblFilesLoaded.Text = String.Format(FILES_LOADED_FORMAT, 0, 0)
    lblImagesProcessed.Text = String.Format(IMAGES_PROCESSED_FORMAT, 0, 0)
    pbFilesLoaded.Value = 0
    pbImagesProcessed.Value = 0
    lblFilesLoadedComplete.Image = Nothing
    lblImagesProcessedComplete.Image = Nothing
    lblTimeElapsed.Text = "0:00:00"

    'Delete stuff
    pbPreview.Image = Nothing
    ClearDuplicatePanel()
    pnlImageGroupThumbs.Controls.Clear()
    ' The selected group went with its thumbnail, so the group operations have nothing to act on.
    selectedimage = Nothing
    mnuRemoveSelectedImageGroup.Enabled = False
    mnuMoveSelectedTo.Enabled = False
    mnuDeleteSelected.Enabled = False

    UpdateGroupsCount()
  End Sub

  Private Sub SelectImageGroup(s As Object, e As EventArgs)
    'Clear border from all other thumbs
    Dim thumb As ImageGroupPictureBox
    ' Every thumbnail loses its border first, so only the clicked one ends up framed.
    For n As Integer = pnlImageGroupThumbs.Controls.Count - 1 To 0 Step -1
      thumb = pnlImageGroupThumbs.Controls.Item(n)
      thumb.BorderStyle = Windows.Forms.BorderStyle.None
    Next

    'Add border to selected thumb
    thumb = s
    thumb.BorderStyle = Windows.Forms.BorderStyle.FixedSingle

    'Refresh duplicate list
    selectedimage = thumb.ImageGroup

    'Enable tools
    mnuRemoveSelectedImageGroup.Enabled = True
    mnuMoveSelectedTo.Enabled = True
    mnuDeleteSelected.Enabled = True

    ' The duplicate panel is rebuilt for the newly selected group.
    FillDuplicatePanel()
  End Sub

  Private Sub ShowPreview(s As Object, e As EventArgs)
    Dim thumb As ImageGroupPictureBox = s
    Try
      ' The preview rereads the full file from disk each time the mouse enters a thumbnail and
      ' converts it to JPEG for display.
      Using img As New MagickImage(thumb.FileData.FullName)
        Dim shown = pbPreview.Image
        pbPreview.Image = Image.FromStream(New MemoryStream(img.ToByteArray(ImageMagick.MagickFormat.Jpeg)))
        ' The old image is disposed only after the new one is assigned, so the PictureBox never
        ' holds a disposed bitmap.
        shown?.Dispose()
      End Using
    Catch ex As Exception
      ' An unreadable file leaves the preview empty.
      pbPreview.Image = Nothing
    End Try
  End Sub

  Private Sub FillDuplicatePanel()
    Dim thumb As ImageGroupPictureBox

    ClearDuplicatePanel()

    'Add additional entries from dupe list
    If selectedimage IsNot Nothing Then
      'Add the primary image
      thumb = New ImageGroupPictureBox()
      thumb.Width = 80
      thumb.Height = 80
      thumb.SizeMode = PictureBoxSizeMode.Zoom
      ' The primary comes from the group's cached ImageData; duplicates are read from disk below
      ' with ImageGroup.ReadSettings.
      thumb.Image = Image.FromStream(New MemoryStream(selectedimage.ImageData.ToByteArray(ImageMagick.MagickFormat.Jpeg)))
      thumb.FileData = selectedimage.FileData
      thumb.ContextMenuStrip = mnuDuplicate
      ' A border marks the keeper, matched by full path.
      If selectedimage.Keeper IsNot Nothing AndAlso selectedimage.Keeper.FullName = selectedimage.FileData.FullName Then
        thumb.BorderStyle = BorderStyle.FixedSingle
      End If
      AddHandler thumb.MouseEnter, AddressOf ShowPreview
      AddHandler thumb.Click, AddressOf ChooseKeeper
      pnlDuplicateThumbs.Controls.Add(thumb)

      'Now add the dupes
      Dim dupe As ImageGroupFileInfo
      Dim dupeimg As MagickImage
      ' Duplicates follow the primary in reverse list order; one that cannot be read is left out
      ' of the panel without a message.
      For n As Integer = selectedimage.Duplicates.Count - 1 To 0 Step -1
        dupe = selectedimage.Duplicates.Item(n)
        Try
          dupeimg = New MagickImage(dupe.FullName, ImageGroup.ReadSettings)

          thumb = New ImageGroupPictureBox()
          thumb.Width = 80
          thumb.Height = 80
          thumb.SizeMode = PictureBoxSizeMode.Zoom
          thumb.Image = Image.FromStream(New MemoryStream(dupeimg.ToByteArray(ImageMagick.MagickFormat.Jpeg)))
          thumb.FileData = dupe
          thumb.ContextMenuStrip = mnuDuplicate
          If selectedimage.Keeper IsNot Nothing AndAlso selectedimage.Keeper.FullName = dupe.FullName Then
            thumb.BorderStyle = BorderStyle.FixedSingle
          End If
          AddHandler thumb.MouseEnter, AddressOf ShowPreview
          AddHandler thumb.Click, AddressOf ChooseKeeper
          pnlDuplicateThumbs.Controls.Add(thumb)

          dupeimg.Dispose()
        Catch ex As Exception
        End Try
      Next

    End If
  End Sub

  Private Sub ClearDuplicatePanel()
    ' ToArray takes a snapshot first, because disposing a control removes it from its parent's
    ' collection and would shift a live enumeration.
    For Each thumb As Control In pnlDuplicateThumbs.Controls.Cast(Of Control).ToArray()
      thumb.Dispose()
    Next
    pnlDuplicateThumbs.Controls.Clear()
  End Sub

  Private Sub SetControlPanelControlStatus()
    ' Every input control is locked while either worker runs; each worker's completion calls this
    ' again.
    lstFolders.Enabled = Not bwFileReader.IsBusy And Not bwImageLoader.IsBusy
    chkRecursive.Enabled = lstFolders.Enabled
    cmdAddFolder.Enabled = lstFolders.Enabled
    cmdRemoveFolder.Enabled = lstFolders.Enabled
    cmdStart.Enabled = Not bwFileReader.IsBusy And Not bwImageLoader.IsBusy And lstTestProfile.SelectedItem IsNot Nothing
    ' cmdStop is always the inverse of cmdStart.
    cmdStop.Enabled = Not cmdStart.Enabled
    lstTestProfile.Enabled = Not bwFileReader.IsBusy And Not bwImageLoader.IsBusy
    lstKeepCriteria.Enabled = Not bwFileReader.IsBusy And Not bwImageLoader.IsBusy
    ' The process buttons need an idle state and a chosen auto-select profile.
    cmdProcessKeeps.Enabled = lstKeepCriteria.Enabled And lstKeepCriteria.SelectedItem IsNot Nothing
    cmdProcessDiscards.Enabled = cmdProcessKeeps.Enabled
  End Sub

  Private Sub UpdateGroupsCount()
    lblDuplicateGroups.Text = String.Format(DUPLICATE_GROUPS_FORMAT, pnlImageGroupThumbs.Controls.Count)
  End Sub

  ''' <summary>
  ''' Promotes newFile to be the group's primary: with primary A, duplicates [B, C] and newFile B,
  ''' FileData and ImageData become B's, A is appended giving [B, C, A], a keeper equal to A is
  ''' cleared, and RemoveFromDuplicates drops B, leaving [C, A].
  ''' </summary>
  Private Sub SwapPrimaryImageGroupData(item As ImageGroup, newFile As ImageGroupFileInfo)
    ' A fresh ImageGroup for newFile supplies file data and image in the same form the reader
    ' produced.
    Dim temp As New ImageGroup(newFile, True)
    Dim backupfileinfo As ImageGroupFileInfo = item.FileData

    With item
      .FileData = temp.FileData
      .ImageData = temp.ImageData
      .Duplicates.Add(backupfileinfo)

      If .Keeper IsNot Nothing AndAlso .Keeper.FullName = backupfileinfo.FullName Then
        .Keeper = Nothing
      End If

    End With

    RemoveFromDuplicates(item, newFile)
  End Sub

  ''' <summary>
  ''' Works only on selectedimage's thumbnail; nothing happens when that group has no thumbnail.
  ''' </summary>
  Private Sub RefreshSelectedImage()
    'get image group
    Dim thumbitem As ImageGroupPictureBox = pnlImageGroupThumbs.Controls.Cast(Of ImageGroupPictureBox).FirstOrDefault(Function(x) x.ImageGroup Is selectedimage)
    If thumbitem IsNot Nothing Then
      'Refresh
      thumbitem.DupeCount = thumbitem.ImageGroup.Duplicates.Count
      ' A promoted primary brings its own file and picture.
      If thumbitem.FileData IsNot thumbitem.ImageGroup.FileData Then
        thumbitem.FileData = thumbitem.ImageGroup.FileData
        Dim shown = thumbitem.Image
        thumbitem.Image = New Bitmap(New MemoryStream(thumbitem.ImageGroup.ImageData.ToByteArray(MagickFormat.Jpeg)))
        shown?.Dispose()
      End If
      thumbitem.Invalidate()

      ' With no duplicates left the group no longer belongs in the panel, so its thumbnail goes
      ' and, if it was the selection, the selection and duplicate panel are cleared.
      If thumbitem.DupeCount = 0 Then
        pnlImageGroupThumbs.Controls.Remove(thumbitem)

        If thumbitem.ImageGroup Is selectedimage Then
          selectedimage = Nothing
          ClearDuplicatePanel()
        End If
        UpdateGroupsCount()

      End If
    End If

  End Sub

  Private Sub RemoveFromDuplicates(item As ImageGroup, file As ImageGroupFileInfo)
    ' Matching is by full path; a path not in the list changes nothing, but the refresh still
    ' runs.
    If item.Duplicates.Any(Function(x) x.FullName = file.FullName) Then
      'remove from original collection
      item.Duplicates.Remove(item.Duplicates.First(Function(x) x.FullName = file.FullName))

      'null out flags
      item.HasDupes = item.Duplicates.Count > 0

      'set keeper to null if needed
      If item.Keeper IsNot Nothing AndAlso item.Keeper.FullName = file.FullName Then
        item.Keeper = Nothing
      End If

    End If

    'self-termination handled by following method
    RefreshSelectedImage()

  End Sub

  ''' <summary>
  ''' Drops the group from images, its thumbnail from the panel and the duplicate panel contents,
  ''' without touching any file; the selection is cleared even when item was not the selected group.
  ''' </summary>
  Private Sub RemoveImageGroup(item As ImageGroup)
    SyncLock imagesLock
      images.Remove(item)
    End SyncLock

    selectedimage = Nothing
    mnuRemoveSelectedImageGroup.Enabled = False
    mnuMoveSelectedTo.Enabled = False
    mnuDeleteSelected.Enabled = False

    ' Thumbnails match by reference, and the loop stops at the first match since a group has one
    ' thumbnail.
    For n As Integer = pnlImageGroupThumbs.Controls.Count - 1 To 0 Step -1
      Dim thumb As ImageGroupPictureBox = pnlImageGroupThumbs.Controls.Item(n)
      If thumb.ImageGroup Is item Then
        pnlImageGroupThumbs.Controls.Remove(thumb)
        Exit For
      End If
    Next
    ClearDuplicatePanel()

    UpdateGroupsCount()
  End Sub

  Private Sub MoveImageGroupTo(item As ImageGroup)
    ' Nothing moves if the folder dialog is cancelled.
    If dlgMoveTo.ShowDialog = DialogResult.OK Then
      'Move primary image
      Dim dupe As ImageGroupFileInfo
      Try
        ' Each failed move is reported on its own and the remaining moves still run; the group
        ' leaves the window either way.
        File.Move(item.FileData.FullName, frmPreviewProcess.GetSafeFileName(Path.Combine(dlgMoveTo.SelectedPath, item.FileData.Name), 0))
      Catch ex As Exception
        MsgBox($"Failed to move file {item.FileData.Name} with error: {ex.Message}")
      End Try

      'Move any dupes
      For n As Integer = item.Duplicates.Count - 1 To 0 Step -1
        dupe = item.Duplicates.Item(n)
        Try
          File.Move(dupe.FullName, frmPreviewProcess.GetSafeFileName(Path.Combine(dlgMoveTo.SelectedPath, dupe.Name), 0))
        Catch ex As Exception
          MsgBox($"Failed to move file {dupe.Name} with error: {ex.Message}")
        End Try
      Next

      'Remove item
      SyncLock imagesLock
        images.Remove(item)
      End SyncLock

      RemoveImageGroup(item)
    End If

  End Sub

  ''' <summary>
  ''' Sends the primary and every duplicate to the Recycle Bin, reporting each failure separately,
  ''' then removes the group from the window.
  ''' </summary>
  Private Sub DeleteImageGroup(item As ImageGroup)
    'Delete primary image
    Dim dupe As ImageGroupFileInfo
    Try
      FileIO.FileSystem.DeleteFile(item.FileData.FullName, FileIO.UIOption.OnlyErrorDialogs,
                               FileIO.RecycleOption.SendToRecycleBin)
    Catch ex As Exception
      MsgBox($"Failed to delete file {item.FileData.Name} with error: {ex.Message}")
    End Try

    'Delete any dupes
    For n As Integer = item.Duplicates.Count - 1 To 0 Step -1
      dupe = item.Duplicates.Item(n)
      Try
        FileIO.FileSystem.DeleteFile(dupe.FullName, FileIO.UIOption.OnlyErrorDialogs,
                                 FileIO.RecycleOption.SendToRecycleBin)
      Catch ex As Exception
        MsgBox($"Failed to delete file {dupe.Name} with error: {ex.Message}")
      End Try
    Next

    'Remove item
    SyncLock imagesLock
      images.Remove(item)
    End SyncLock

    RemoveImageGroup(item)
  End Sub

  Private Sub ChooseKeeper(s As Object, e As EventArgs)
    Dim thumb As ImageGroupPictureBox = s
    ' A hand-picked keeper is flagged IsManualKeeper so later keep-criteria changes leave it
    ' alone.
    selectedimage.Keeper = thumb.FileData
    selectedimage.IsManualKeeper = True

    For Each thing As ImageGroupPictureBox In pnlDuplicateThumbs.Controls
      ' Borders follow the full path, so the thumbnail whose file is the keeper gets the frame and
      ' the rest lose theirs.
      If selectedimage.Keeper.FullName = thing.FileData.FullName Then
        thing.BorderStyle = BorderStyle.FixedSingle
      Else
        thing.BorderStyle = BorderStyle.None
      End If
    Next
  End Sub

  Private Sub OpenImage(path As String)
    ' Process.Start with a file path opens it in the program associated with its type.
    System.Diagnostics.Process.Start(path)
  End Sub

  Private Sub OpenImageWith(path As String)
    ' The OPENASINFO flags ask the shell's Open With dialog to run the chosen program and hide the
    ' option to register it as the default; IntPtr.Zero gives the dialog no owner window.
    Dim struct As New PInvoke.tagOPENASINFO
    With struct
      .cszFile = path
      .oaifInFlags = PInvoke.tagOPEN_AS_INFO_FLAGS.OAIF_EXEC Or PInvoke.tagOPEN_AS_INFO_FLAGS.OAIF_HIDE_REGISTRATION
    End With
    PInvoke.SHOpenWithDialog(IntPtr.Zero, struct)

  End Sub

  Private Sub TestFunction()


  End Sub

#End Region

End Class
