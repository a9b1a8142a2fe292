<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPreviewProcess
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPreviewProcess))
        Me.pnlProcessImages = New System.Windows.Forms.FlowLayoutPanel()
        Me.pbPreview = New System.Windows.Forms.PictureBox()
        Me.grpCommands = New System.Windows.Forms.GroupBox()
        Me.pbProcess = New System.Windows.Forms.ProgressBar()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdProcess = New System.Windows.Forms.Button()
        Me.cmdBrowseDestinationPath = New System.Windows.Forms.Button()
        Me.chkSkipRecycleBin = New System.Windows.Forms.CheckBox()
        Me.rdoDeleteFiles = New System.Windows.Forms.RadioButton()
        Me.txtDestinationPath = New System.Windows.Forms.TextBox()
        Me.rdoMoveFiles = New System.Windows.Forms.RadioButton()
        Me.dlgMoveDestination = New System.Windows.Forms.FolderBrowserDialog()
        Me.lstPageNumber = New System.Windows.Forms.ComboBox()
        CType(Me.pbPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCommands.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlProcessImages
        '
        Me.pnlProcessImages.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlProcessImages.AutoScroll = True
        Me.pnlProcessImages.Location = New System.Drawing.Point(12, 12)
        Me.pnlProcessImages.Name = "pnlProcessImages"
        Me.pnlProcessImages.Size = New System.Drawing.Size(284, 356)
        Me.pnlProcessImages.TabIndex = 0
        '
        'pbPreview
        '
        Me.pbPreview.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbPreview.Location = New System.Drawing.Point(302, 12)
        Me.pbPreview.Name = "pbPreview"
        Me.pbPreview.Size = New System.Drawing.Size(340, 213)
        Me.pbPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbPreview.TabIndex = 1
        Me.pbPreview.TabStop = False
        '
        'grpCommands
        '
        Me.grpCommands.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpCommands.Controls.Add(Me.pbProcess)
        Me.grpCommands.Controls.Add(Me.cmdCancel)
        Me.grpCommands.Controls.Add(Me.cmdProcess)
        Me.grpCommands.Controls.Add(Me.cmdBrowseDestinationPath)
        Me.grpCommands.Controls.Add(Me.chkSkipRecycleBin)
        Me.grpCommands.Controls.Add(Me.rdoDeleteFiles)
        Me.grpCommands.Controls.Add(Me.txtDestinationPath)
        Me.grpCommands.Controls.Add(Me.rdoMoveFiles)
        Me.grpCommands.Location = New System.Drawing.Point(302, 231)
        Me.grpCommands.Name = "grpCommands"
        Me.grpCommands.Size = New System.Drawing.Size(340, 153)
        Me.grpCommands.TabIndex = 2
        Me.grpCommands.TabStop = False
        '
        'pbProcess
        '
        Me.pbProcess.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbProcess.Location = New System.Drawing.Point(6, 115)
        Me.pbProcess.Name = "pbProcess"
        Me.pbProcess.Size = New System.Drawing.Size(166, 22)
        Me.pbProcess.TabIndex = 7
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(259, 115)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdProcess
        '
        Me.cmdProcess.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdProcess.Enabled = False
        Me.cmdProcess.Location = New System.Drawing.Point(178, 115)
        Me.cmdProcess.Name = "cmdProcess"
        Me.cmdProcess.Size = New System.Drawing.Size(75, 23)
        Me.cmdProcess.TabIndex = 5
        Me.cmdProcess.Text = "Process"
        Me.cmdProcess.UseVisualStyleBackColor = True
        '
        'cmdBrowseDestinationPath
        '
        Me.cmdBrowseDestinationPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBrowseDestinationPath.Location = New System.Drawing.Point(309, 39)
        Me.cmdBrowseDestinationPath.Name = "cmdBrowseDestinationPath"
        Me.cmdBrowseDestinationPath.Size = New System.Drawing.Size(25, 23)
        Me.cmdBrowseDestinationPath.TabIndex = 4
        Me.cmdBrowseDestinationPath.Text = "..."
        Me.cmdBrowseDestinationPath.UseVisualStyleBackColor = True
        '
        'chkSkipRecycleBin
        '
        Me.chkSkipRecycleBin.AutoSize = True
        Me.chkSkipRecycleBin.Location = New System.Drawing.Point(26, 91)
        Me.chkSkipRecycleBin.Name = "chkSkipRecycleBin"
        Me.chkSkipRecycleBin.Size = New System.Drawing.Size(107, 17)
        Me.chkSkipRecycleBin.TabIndex = 3
        Me.chkSkipRecycleBin.Text = "Skip Recycle Bin"
        Me.chkSkipRecycleBin.UseVisualStyleBackColor = True
        '
        'rdoDeleteFiles
        '
        Me.rdoDeleteFiles.AutoSize = True
        Me.rdoDeleteFiles.Location = New System.Drawing.Point(6, 68)
        Me.rdoDeleteFiles.Name = "rdoDeleteFiles"
        Me.rdoDeleteFiles.Size = New System.Drawing.Size(97, 17)
        Me.rdoDeleteFiles.TabIndex = 2
        Me.rdoDeleteFiles.Text = "Delete {0} Files"
        Me.rdoDeleteFiles.UseVisualStyleBackColor = True
        '
        'txtDestinationPath
        '
        Me.txtDestinationPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDestinationPath.Location = New System.Drawing.Point(26, 42)
        Me.txtDestinationPath.Name = "txtDestinationPath"
        Me.txtDestinationPath.ReadOnly = True
        Me.txtDestinationPath.Size = New System.Drawing.Size(277, 20)
        Me.txtDestinationPath.TabIndex = 1
        '
        'rdoMoveFiles
        '
        Me.rdoMoveFiles.AutoSize = True
        Me.rdoMoveFiles.Location = New System.Drawing.Point(6, 19)
        Me.rdoMoveFiles.Name = "rdoMoveFiles"
        Me.rdoMoveFiles.Size = New System.Drawing.Size(93, 17)
        Me.rdoMoveFiles.TabIndex = 0
        Me.rdoMoveFiles.Text = "Move {0} Files"
        Me.rdoMoveFiles.UseVisualStyleBackColor = True
        '
        'lstPageNumber
        '
        Me.lstPageNumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstPageNumber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstPageNumber.FormattingEnabled = True
        Me.lstPageNumber.Location = New System.Drawing.Point(12, 374)
        Me.lstPageNumber.Name = "lstPageNumber"
        Me.lstPageNumber.Size = New System.Drawing.Size(284, 21)
        Me.lstPageNumber.TabIndex = 1
        '
        'frmPreviewProcess
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(654, 396)
        Me.Controls.Add(Me.lstPageNumber)
        Me.Controls.Add(Me.grpCommands)
        Me.Controls.Add(Me.pbPreview)
        Me.Controls.Add(Me.pnlProcessImages)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(670, 435)
        Me.Name = "frmPreviewProcess"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Preview Process"
        CType(Me.pbPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCommands.ResumeLayout(False)
        Me.grpCommands.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlProcessImages As FlowLayoutPanel
    Friend WithEvents pbPreview As PictureBox
    Friend WithEvents grpCommands As GroupBox
    Friend WithEvents cmdBrowseDestinationPath As Button
    Friend WithEvents chkSkipRecycleBin As CheckBox
    Friend WithEvents rdoDeleteFiles As RadioButton
    Friend WithEvents txtDestinationPath As TextBox
    Friend WithEvents rdoMoveFiles As RadioButton
    Friend WithEvents dlgMoveDestination As FolderBrowserDialog
    Friend WithEvents cmdCancel As Button
    Friend WithEvents cmdProcess As Button
    Friend WithEvents pbProcess As ProgressBar
    Friend WithEvents lstPageNumber As ComboBox
End Class
