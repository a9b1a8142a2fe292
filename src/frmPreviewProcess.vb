Imports ImageMagick
Imports System.IO
Imports System.ComponentModel
Imports System.Threading

Public Class frmPreviewProcess
    ''' <summary>
    ''' The full item list passed in by the caller. Thumbnail pages, the counts shown in the radio
    ''' button captions and the files that are moved or deleted all come from this same array.
    ''' </summary>
    Private _items As ImageGroupFileInfo()
    Private pageNumber As Integer
    ''' <summary>
    ''' A new worker is created on each Process click. Being WithEvents, it is wired to the handlers
    ''' below as soon as it is assigned.
    ''' </summary>
    Private WithEvents bwProcessor As BackgroundWorker
    ''' <summary>
    ''' Created once in Load and reused for every page change. The page list stays disabled while it
    ''' runs, so it is never started again while busy.
    ''' </summary>
    Private WithEvents bwFileReader As BackgroundWorker

    ''' <summary>
    ''' Thumbnails per page. For example, 1201 items give Ceiling(1201/500) = 3 pages.
    ''' </summary>
    Private Const PAGE_SIZE As Integer = 500

    ''' <summary>
    ''' A snapshot of the user's choices, taken on the UI thread, so the processing worker never
    ''' reads controls.
    ''' </summary>
    Private Class WorkerArgs
        Public Property Delete As Boolean
        Public Property Permanently As Boolean
        Public Property Files As List(Of String)
        Public Property Destination As String
        Public Sub New()
            Me.Files = New List(Of String)
        End Sub
    End Class

    Public Sub New(items As ImageGroupFileInfo())

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _items = items

    End Sub

    ''' <summary>
    ''' The radio captions are format strings whose {0} becomes the item count. Commands stay
    ''' disabled until the first page of thumbnails has finished loading.
    ''' </summary>
    Private Sub frmPreviewProcess_Load(sender As Object, e As EventArgs) Handles Me.Load
        rdoMoveFiles.Text = String.Format(rdoMoveFiles.Text, _items.Count)
        rdoDeleteFiles.Text = String.Format(rdoDeleteFiles.Text, _items.Count)
        grpCommands.Enabled = False
        bwFileReader = New BackgroundWorker

        bwFileReader.WorkerReportsProgress = True
        ' Fewer than PAGE_SIZE items, including none, give a single page. Exactly 500 takes the
        ' loop but still yields Ceiling(500/500) = 1 page.
        If _items.Length < PAGE_SIZE Then
            lstPageNumber.Items.Add("Images page 1")
        Else
            For i As Integer = 0 To CInt(Math.Ceiling(_items.Length / PAGE_SIZE)) - 1
                lstPageNumber.Items.Add(String.Format("Images page {0}", (i + 1)))
            Next
        End If
        ' Setting the index raises SelectedIndexChanged, which starts the first page read. That is
        ' why bwFileReader must already exist here.
        lstPageNumber.SelectedIndex = 0

    End Sub


    ''' <summary>
    ''' The thumbnails are disposed before Clear, because Clear only detaches them. The selected
    ''' index is passed to the reader as the page number.
    ''' </summary>
    Private Sub lstPageNumber_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstPageNumber.SelectedIndexChanged
        For Each thumb As Control In pnlProcessImages.Controls.Cast(Of Control).ToArray()
            thumb.Dispose()
        Next
        pnlProcessImages.Controls.Clear()
        lstPageNumber.Enabled = False
        bwFileReader.RunWorkerAsync(lstPageNumber.SelectedIndex)
    End Sub

    ''' <summary>
    ''' One handler serves both radio buttons. Delete can always proceed, but Move needs a
    ''' destination to have been chosen first.
    ''' </summary>
    Private Sub rdo_CheckedChanged(sender As Object, e As EventArgs) Handles rdoMoveFiles.CheckedChanged, rdoDeleteFiles.CheckedChanged
        cmdBrowseDestinationPath.Enabled = rdoMoveFiles.Checked
        chkSkipRecycleBin.Enabled = rdoDeleteFiles.Checked
        cmdProcess.Enabled = rdoDeleteFiles.Checked OrElse (rdoMoveFiles.Checked AndAlso Not String.IsNullOrEmpty(txtDestinationPath.Text))
    End Sub

    Private Sub cmdBrowseDestinationPath_Click(sender As Object, e As EventArgs) Handles cmdBrowseDestinationPath.Click
        If Me.dlgMoveDestination.ShowDialog() = DialogResult.OK Then
            Me.txtDestinationPath.Text = dlgMoveDestination.SelectedPath
            cmdProcess.Enabled = rdoDeleteFiles.Checked OrElse (rdoMoveFiles.Checked AndAlso Not String.IsNullOrEmpty(txtDestinationPath.Text))
        End If
    End Sub

    ''' <summary>
    ''' All items are processed, not just the page on screen. Only Cancel stays usable while the
    ''' worker runs.
    ''' </summary>
    Private Sub cmdProcess_Click(sender As Object, e As EventArgs) Handles cmdProcess.Click
        Dim args As New WorkerArgs
        args.Delete = rdoDeleteFiles.Checked
        args.Permanently = chkSkipRecycleBin.Checked
        args.Destination = txtDestinationPath.Text
        args.Files.AddRange(_items.Select(Function(x) x.FullName))
        cmdProcess.Enabled = False
        pnlProcessImages.Enabled = False
        bwProcessor = New BackgroundWorker
        With bwProcessor
            .WorkerReportsProgress = True
            .WorkerSupportsCancellation = True
            .RunWorkerAsync(args)
        End With

    End Sub

    ''' <summary>
    ''' Cancel has two roles: it asks a running process to stop, and otherwise it closes the dialog.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        If bwProcessor IsNot Nothing AndAlso bwProcessor.IsBusy Then
            bwProcessor.CancelAsync()
        Else
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub bwFileReader_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwFileReader.DoWork
        Dim page As Integer = CInt(e.Argument)
        ' Page numbers are zero-based, so page index 2 covers items 1000 to 1499.
        Dim items = _items.Skip(PAGE_SIZE * page).Take(PAGE_SIZE).ToArray()
        If items.Count > 0 Then
            ' Files are decoded in parallel, so thumbnails arrive in no fixed order. A file that
            ' fails to load is skipped silently and gets no thumbnail.
            Parallel.ForEach(items, Sub(file As ImageGroupFileInfo, state As ParallelLoopState, index As Long)
                                        Try

                                            Using image As New MagickImage(file.FullName, ImageGroup.ReadSettings)

                                                ' The image is re-encoded as JPEG into a Bitmap. The
                                                ' control is built on a worker thread and handed to
                                                ' the form through ReportProgress.
                                                Dim control As New ImageGroupPictureBox With {.FileData = file, .Width = 50, .Height = 50, .SizeMode = PictureBoxSizeMode.Zoom, .Image = New Bitmap(New IO.MemoryStream(image.ToByteArray(MagickFormat.Jpeg)))}

                                                bwFileReader.ReportProgress(0, control)
                                            End Using

                                        Catch ex As Exception
                                        End Try
                                    End Sub)
        End If
    End Sub

    ''' <summary>
    ''' Each thumbnail gets a MouseEnter hook, so hovering over it shows the full image in the
    ''' preview box.
    ''' </summary>
    Private Sub bwFileReader_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bwFileReader.ProgressChanged
        ' Once the dialog has closed there is no window left to show the thumbnail in.
        If Not IsHandleCreated Then
            CType(e.UserState, IDisposable).Dispose()
            Return
        End If
        With CType(e.UserState, ImageGroupPictureBox)
            AddHandler .MouseEnter, AddressOf ShowPreview
            Invoke(New Action(Sub()
                                  pnlProcessImages.Controls.Add(CType(e.UserState, ImageGroupPictureBox))
                              End Sub))
        End With
    End Sub

    ''' <summary>
    ''' The commands and the page list are re-enabled once the page has finished, even when no
    ''' thumbnail loaded.
    ''' </summary>
    Private Sub bwFileReader_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwFileReader.RunWorkerCompleted
        If Not IsHandleCreated Then Return
        Invoke(New Action(Sub()
                              grpCommands.Enabled = True
                              lstPageNumber.Enabled = True
                          End Sub))
    End Sub

    ''' <summary>
    ''' Files are moved or deleted in parallel. Per-file errors are collected in a thread-safe queue
    ''' rather than stopping the run, and the queue is returned as the result.
    ''' </summary>
    Private Sub bwProcessor_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwProcessor.DoWork
        Dim args = CType(e.Argument, WorkerArgs)
        Dim globalIndex As Integer = 0
        Dim totalResults = args.Files.Count
        Dim failures As New Concurrent.ConcurrentQueue(Of String)

        Parallel.ForEach(args.Files, Sub(path As String, state As ParallelLoopState, index As Long)
                                         Try
                                             If args.Delete Then
                                                 ' With OnlyErrorDialogs, the system may still show
                                                 ' its own error dialog for a file.
                                                 FileIO.FileSystem.DeleteFile(path, FileIO.UIOption.OnlyErrorDialogs, If(args.Permanently, FileIO.RecycleOption.DeletePermanently, FileIO.RecycleOption.SendToRecycleBin))
                                             Else
                                                 ' One move at a time, so no two files take the same free name.
                                                 SyncLock args
                                                     IO.File.Move(path, GetSafeFileName(IO.Path.Combine(args.Destination, IO.Path.GetFileName(path))))
                                                 End SyncLock
                                             End If

                                         Catch ex As Exception
                                             failures.Enqueue($"{path}: {ex.Message}")
                                         End Try
                                         ' Interlocked gives each finished file a unique count.
                                         ' With 100 or more files, progress is reported about
                                         ' every hundredth of the total. For example, 250 files
                                         ' give CInt(2.5) = 2, so every second file reports, and
                                         ' file 125 reports 50%. With fewer than 100 files, every
                                         ' file reports.
                                         Dim value As Integer = Interlocked.Increment(globalIndex)
                                         If value Mod CInt((totalResults / If(totalResults >= 100, 100, 1))) = 0 Then
                                             bwProcessor.ReportProgress(CInt((value / totalResults) * 100))
                                         End If
                                         ' Cancellation is checked after each file. Stop prevents
                                         ' new iterations, but files already in progress still
                                         ' finish.
                                         If bwProcessor.CancellationPending Then
                                             e.Cancel = True
                                             state.Stop()
                                         End If
                                     End Sub)
        e.Result = failures
    End Sub

    Private Sub bwProcessor_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bwProcessor.ProgressChanged
        pbProcess.Value = e.ProgressPercentage
    End Sub

    ''' <summary>
    ''' On a normal finish, any failures are listed and the dialog closes with OK. After a cancel,
    ''' the result is not read and the controls are re-enabled so the user can retry or close.
    ''' </summary>
    Private Sub bwProcessor_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwProcessor.RunWorkerCompleted
        If Not e.Cancelled Then
            Dim failures As Concurrent.ConcurrentQueue(Of String) = e.Result
            If failures.Count > 0 Then MsgBox($"Failed to process these files:{vbNewLine}{String.Join(vbNewLine, failures)}")
            DialogResult = DialogResult.OK
            Me.Close()
        End If
        cmdProcess.Enabled = True
        pnlProcessImages.Enabled = True
    End Sub

    ''' <summary>
    ''' The hovered file is loaded in full, without the thumbnail read settings. The old image is
    ''' disposed only after the new one is shown. If loading fails, the preview is cleared.
    ''' </summary>
    Private Sub ShowPreview(s As Object, e As EventArgs)
        Dim pb As ImageGroupPictureBox = CType(s, ImageGroupPictureBox)
        Try
            Using img = New MagickImage(pb.FileData.FullName)
                Dim shown = pbPreview.Image
                pbPreview.Image = Image.FromStream(New IO.MemoryStream(img.ToByteArray(MagickFormat.Jpeg)))
                shown?.Dispose()
            End Using
        Catch ex As Exception
            pbPreview.Image = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The counter is applied to the original name, so suffixes never stack. If "a.jpg" exists, the
    ''' next try is "a (1).jpg", then "a (2).jpg", until a name is free. Moves call this inside a
    ''' lock, so finding a free name and moving into it happen without another move in between.
    ''' </summary>
    Public Shared Function GetSafeFileName(filename As String, Optional counter As Integer = 0) As String
        Dim modifiedName As String
        If counter > 0 Then
            modifiedName = Path.Combine(IO.Path.GetDirectoryName(filename), String.Format("{0} ({1}){2}", IO.Path.GetFileNameWithoutExtension(filename), counter, IO.Path.GetExtension(filename)))
        Else
            modifiedName = filename
        End If
        If IO.File.Exists(modifiedName) Then
            Return GetSafeFileName(filename, counter + 1)
        Else
            Return modifiedName
        End If
    End Function

End Class
