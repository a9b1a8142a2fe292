<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
    Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
    Me.pnlImageGroupThumbs = New System.Windows.Forms.FlowLayoutPanel()
    Me.pbPreview = New System.Windows.Forms.PictureBox()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.chkRecursive = New System.Windows.Forms.CheckBox()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.cmdProcessDiscards = New System.Windows.Forms.Button()
    Me.cmdProcessKeeps = New System.Windows.Forms.Button()
    Me.cmdRemoveFolder = New System.Windows.Forms.Button()
    Me.cmdAddFolder = New System.Windows.Forms.Button()
    Me.cmdStop = New System.Windows.Forms.Button()
    Me.cmdStart = New System.Windows.Forms.Button()
    Me.lstTestProfile = New System.Windows.Forms.ComboBox()
    Me.lstKeepCriteria = New System.Windows.Forms.ComboBox()
    Me.lstFolders = New System.Windows.Forms.ListBox()
    Me.pnlDuplicateThumbs = New System.Windows.Forms.FlowLayoutPanel()
    Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
    Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
    Me.lblFilesLoaded = New System.Windows.Forms.ToolStripStatusLabel()
    Me.pbFilesLoaded = New System.Windows.Forms.ToolStripProgressBar()
    Me.lblFilesLoadedComplete = New System.Windows.Forms.ToolStripStatusLabel()
    Me.lblImagesProcessed = New System.Windows.Forms.ToolStripStatusLabel()
    Me.pbImagesProcessed = New System.Windows.Forms.ToolStripProgressBar()
    Me.lblImagesProcessedComplete = New System.Windows.Forms.ToolStripStatusLabel()
    Me.lblDuplicateGroups = New System.Windows.Forms.ToolStripStatusLabel()
    Me.lblTimeElapsed = New System.Windows.Forms.ToolStripStatusLabel()
    Me.mnuMain = New System.Windows.Forms.MenuStrip()
    Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuClearSelected = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuRemoveSelectedImageGroup = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuMoveSelectedTo = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuDeleteSelected = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuCommandPanel = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuTestProfiles = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuAddNew = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuManageExisting = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuImportFromJSON = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuAutoSelectProfiles = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuAddNewAutoSelectProfile = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuManageExistingAutoSelectProfiles = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuImportFromJSONAutoSelect = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
    Me.mnuTestEvaluator = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
    Me.dlgFolders = New System.Windows.Forms.FolderBrowserDialog()
    Me.tmrRuntime = New System.Windows.Forms.Timer(Me.components)
    Me.mnuImageGroup = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.mnuOpenContext = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuOpenWithContext = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
    Me.mnuRemoveImageGroupContext = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuMoveAllToContext = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuDeleteAllContext = New System.Windows.Forms.ToolStripMenuItem()
    Me.dlgMoveTo = New System.Windows.Forms.FolderBrowserDialog()
    Me.mnuDuplicate = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.mnuOpenDuplicateContext = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuOpenWithDuplicateContext = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
    Me.mnuUnselect = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuRemoveDuplicateContext = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuMoveToDuplicateContext = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuDeleteDuplicateContext = New System.Windows.Forms.ToolStripMenuItem()
    CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SplitContainer1.Panel1.SuspendLayout()
    Me.SplitContainer1.Panel2.SuspendLayout()
    Me.SplitContainer1.SuspendLayout()
    CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SplitContainer2.Panel1.SuspendLayout()
    Me.SplitContainer2.Panel2.SuspendLayout()
    Me.SplitContainer2.SuspendLayout()
    CType(Me.pbPreview, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox1.SuspendLayout()
    Me.ToolStripContainer1.BottomToolStripPanel.SuspendLayout()
    Me.ToolStripContainer1.ContentPanel.SuspendLayout()
    Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
    Me.ToolStripContainer1.SuspendLayout()
    Me.StatusStrip1.SuspendLayout()
    Me.mnuMain.SuspendLayout()
    Me.mnuImageGroup.SuspendLayout()
    Me.mnuDuplicate.SuspendLayout()
    Me.SuspendLayout()
    '
    'SplitContainer1
    '
    Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.SplitContainer1.IsSplitterFixed = True
    Me.SplitContainer1.Location = New System.Drawing.Point(12, 3)
    Me.SplitContainer1.Name = "SplitContainer1"
    '
    'SplitContainer1.Panel1
    '
    Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
    '
    'SplitContainer1.Panel2
    '
    Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox1)
    Me.SplitContainer1.Size = New System.Drawing.Size(759, 255)
    Me.SplitContainer1.SplitterDistance = 455
    Me.SplitContainer1.TabIndex = 0
    '
    'SplitContainer2
    '
    Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
    Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
    Me.SplitContainer2.Name = "SplitContainer2"
    '
    'SplitContainer2.Panel1
    '
    Me.SplitContainer2.Panel1.Controls.Add(Me.pnlImageGroupThumbs)
    '
    'SplitContainer2.Panel2
    '
    Me.SplitContainer2.Panel2.Controls.Add(Me.pbPreview)
    Me.SplitContainer2.Size = New System.Drawing.Size(455, 255)
    Me.SplitContainer2.SplitterDistance = 301
    Me.SplitContainer2.TabIndex = 5
    '
    'pnlImageGroupThumbs
    '
    Me.pnlImageGroupThumbs.AutoScroll = True
    Me.pnlImageGroupThumbs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.pnlImageGroupThumbs.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnlImageGroupThumbs.Location = New System.Drawing.Point(0, 0)
    Me.pnlImageGroupThumbs.Name = "pnlImageGroupThumbs"
    Me.pnlImageGroupThumbs.Size = New System.Drawing.Size(301, 255)
    Me.pnlImageGroupThumbs.TabIndex = 1
    '
    'pbPreview
    '
    Me.pbPreview.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pbPreview.Location = New System.Drawing.Point(0, 0)
    Me.pbPreview.Name = "pbPreview"
    Me.pbPreview.Size = New System.Drawing.Size(150, 255)
    Me.pbPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
    Me.pbPreview.TabIndex = 5
    Me.pbPreview.TabStop = False
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.chkRecursive)
    Me.GroupBox1.Controls.Add(Me.Label4)
    Me.GroupBox1.Controls.Add(Me.Label3)
    Me.GroupBox1.Controls.Add(Me.Label2)
    Me.GroupBox1.Controls.Add(Me.cmdProcessDiscards)
    Me.GroupBox1.Controls.Add(Me.cmdProcessKeeps)
    Me.GroupBox1.Controls.Add(Me.cmdRemoveFolder)
    Me.GroupBox1.Controls.Add(Me.cmdAddFolder)
    Me.GroupBox1.Controls.Add(Me.cmdStop)
    Me.GroupBox1.Controls.Add(Me.cmdStart)
    Me.GroupBox1.Controls.Add(Me.lstTestProfile)
    Me.GroupBox1.Controls.Add(Me.lstKeepCriteria)
    Me.GroupBox1.Controls.Add(Me.lstFolders)
    Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(300, 255)
    Me.GroupBox1.TabIndex = 0
    Me.GroupBox1.TabStop = False
    '
    'chkRecursive
    '
    Me.chkRecursive.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.chkRecursive.AutoSize = True
    Me.chkRecursive.Location = New System.Drawing.Point(56, 98)
    Me.chkRecursive.Name = "chkRecursive"
    Me.chkRecursive.Size = New System.Drawing.Size(74, 17)
    Me.chkRecursive.TabIndex = 2
    Me.chkRecursive.Text = "Re&cursive"
    Me.chkRecursive.UseVisualStyleBackColor = True
    '
    'Label4
    '
    Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(6, 195)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(60, 13)
    Me.Label4.TabIndex = 9
    Me.Label4.Text = "Auto-select"
    '
    'Label3
    '
    Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(6, 132)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(59, 13)
    Me.Label3.TabIndex = 5
    Me.Label3.Text = "Test profile"
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(6, 19)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(41, 13)
    Me.Label2.TabIndex = 0
    Me.Label2.Text = "Folders"
    '
    'cmdProcessDiscards
    '
    Me.cmdProcessDiscards.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdProcessDiscards.Location = New System.Drawing.Point(193, 219)
    Me.cmdProcessDiscards.Name = "cmdProcessDiscards"
    Me.cmdProcessDiscards.Size = New System.Drawing.Size(101, 23)
    Me.cmdProcessDiscards.TabIndex = 12
    Me.cmdProcessDiscards.Text = "Process &Discards"
    Me.cmdProcessDiscards.UseVisualStyleBackColor = True
    '
    'cmdProcessKeeps
    '
    Me.cmdProcessKeeps.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdProcessKeeps.Location = New System.Drawing.Point(86, 219)
    Me.cmdProcessKeeps.Name = "cmdProcessKeeps"
    Me.cmdProcessKeeps.Size = New System.Drawing.Size(101, 23)
    Me.cmdProcessKeeps.TabIndex = 11
    Me.cmdProcessKeeps.Text = "Process &Keeps"
    Me.cmdProcessKeeps.UseVisualStyleBackColor = True
    '
    'cmdRemoveFolder
    '
    Me.cmdRemoveFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdRemoveFolder.Location = New System.Drawing.Point(222, 94)
    Me.cmdRemoveFolder.Name = "cmdRemoveFolder"
    Me.cmdRemoveFolder.Size = New System.Drawing.Size(75, 23)
    Me.cmdRemoveFolder.TabIndex = 4
    Me.cmdRemoveFolder.Text = "&Remove"
    Me.cmdRemoveFolder.UseVisualStyleBackColor = True
    '
    'cmdAddFolder
    '
    Me.cmdAddFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdAddFolder.Location = New System.Drawing.Point(141, 94)
    Me.cmdAddFolder.Name = "cmdAddFolder"
    Me.cmdAddFolder.Size = New System.Drawing.Size(75, 23)
    Me.cmdAddFolder.TabIndex = 3
    Me.cmdAddFolder.Text = "&Add Folder"
    Me.cmdAddFolder.UseVisualStyleBackColor = True
    '
    'cmdStop
    '
    Me.cmdStop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdStop.Enabled = False
    Me.cmdStop.Location = New System.Drawing.Point(219, 156)
    Me.cmdStop.Name = "cmdStop"
    Me.cmdStop.Size = New System.Drawing.Size(75, 23)
    Me.cmdStop.TabIndex = 8
    Me.cmdStop.Text = "Sto&p"
    Me.cmdStop.UseVisualStyleBackColor = True
    '
    'cmdStart
    '
    Me.cmdStart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdStart.Location = New System.Drawing.Point(138, 156)
    Me.cmdStart.Name = "cmdStart"
    Me.cmdStart.Size = New System.Drawing.Size(75, 23)
    Me.cmdStart.TabIndex = 7
    Me.cmdStart.Text = "&Start"
    Me.cmdStart.UseVisualStyleBackColor = True
    '
    'lstTestProfile
    '
    Me.lstTestProfile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lstTestProfile.DisplayMember = "Name"
    Me.lstTestProfile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.lstTestProfile.FormattingEnabled = True
    Me.lstTestProfile.Location = New System.Drawing.Point(72, 129)
    Me.lstTestProfile.Name = "lstTestProfile"
    Me.lstTestProfile.Size = New System.Drawing.Size(222, 21)
    Me.lstTestProfile.TabIndex = 6
    '
    'lstKeepCriteria
    '
    Me.lstKeepCriteria.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lstKeepCriteria.DisplayMember = "Name"
    Me.lstKeepCriteria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.lstKeepCriteria.FormattingEnabled = True
    Me.lstKeepCriteria.Location = New System.Drawing.Point(72, 192)
    Me.lstKeepCriteria.Name = "lstKeepCriteria"
    Me.lstKeepCriteria.Size = New System.Drawing.Size(222, 21)
    Me.lstKeepCriteria.TabIndex = 10
    '
    'lstFolders
    '
    Me.lstFolders.AllowDrop = True
    Me.lstFolders.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lstFolders.FormattingEnabled = True
    Me.lstFolders.Location = New System.Drawing.Point(56, 19)
    Me.lstFolders.Name = "lstFolders"
    Me.lstFolders.Size = New System.Drawing.Size(241, 69)
    Me.lstFolders.TabIndex = 1
    '
    'pnlDuplicateThumbs
    '
    Me.pnlDuplicateThumbs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.pnlDuplicateThumbs.AutoScroll = True
    Me.pnlDuplicateThumbs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.pnlDuplicateThumbs.Location = New System.Drawing.Point(12, 264)
    Me.pnlDuplicateThumbs.Name = "pnlDuplicateThumbs"
    Me.pnlDuplicateThumbs.Size = New System.Drawing.Size(759, 85)
    Me.pnlDuplicateThumbs.TabIndex = 1
    '
    'ToolStripContainer1
    '
    '
    'ToolStripContainer1.BottomToolStripPanel
    '
    Me.ToolStripContainer1.BottomToolStripPanel.Controls.Add(Me.StatusStrip1)
    '
    'ToolStripContainer1.ContentPanel
    '
    Me.ToolStripContainer1.ContentPanel.AutoScroll = True
    Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.pnlDuplicateThumbs)
    Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.SplitContainer1)
    Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(783, 352)
    Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
    Me.ToolStripContainer1.Name = "ToolStripContainer1"
    Me.ToolStripContainer1.Size = New System.Drawing.Size(783, 398)
    Me.ToolStripContainer1.TabIndex = 9
    Me.ToolStripContainer1.Text = "ToolStripContainer1"
    '
    'ToolStripContainer1.TopToolStripPanel
    '
    Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.mnuMain)
    '
    'StatusStrip1
    '
    Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.None
    Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblFilesLoaded, Me.pbFilesLoaded, Me.lblFilesLoadedComplete, Me.lblImagesProcessed, Me.pbImagesProcessed, Me.lblImagesProcessedComplete, Me.lblDuplicateGroups, Me.lblTimeElapsed})
    Me.StatusStrip1.Location = New System.Drawing.Point(0, 0)
    Me.StatusStrip1.Name = "StatusStrip1"
    Me.StatusStrip1.Size = New System.Drawing.Size(783, 22)
    Me.StatusStrip1.TabIndex = 0
    '
    'lblFilesLoaded
    '
    Me.lblFilesLoaded.Name = "lblFilesLoaded"
    Me.lblFilesLoaded.Size = New System.Drawing.Size(92, 17)
    Me.lblFilesLoaded.Text = "Files loaded: 0/0"
    '
    'pbFilesLoaded
    '
    Me.pbFilesLoaded.ForeColor = System.Drawing.SystemColors.GradientActiveCaption
    Me.pbFilesLoaded.Name = "pbFilesLoaded"
    Me.pbFilesLoaded.Size = New System.Drawing.Size(100, 16)
    '
    'lblFilesLoadedComplete
    '
    Me.lblFilesLoadedComplete.AutoSize = False
    Me.lblFilesLoadedComplete.Name = "lblFilesLoadedComplete"
    Me.lblFilesLoadedComplete.Size = New System.Drawing.Size(18, 17)
    '
    'lblImagesProcessed
    '
    Me.lblImagesProcessed.Margin = New System.Windows.Forms.Padding(10, 3, 0, 2)
    Me.lblImagesProcessed.Name = "lblImagesProcessed"
    Me.lblImagesProcessed.Size = New System.Drawing.Size(124, 17)
    Me.lblImagesProcessed.Text = "Images processed: 0/0"
    '
    'pbImagesProcessed
    '
    Me.pbImagesProcessed.Name = "pbImagesProcessed"
    Me.pbImagesProcessed.Size = New System.Drawing.Size(100, 16)
    '
    'lblImagesProcessedComplete
    '
    Me.lblImagesProcessedComplete.AutoSize = False
    Me.lblImagesProcessedComplete.Name = "lblImagesProcessedComplete"
    Me.lblImagesProcessedComplete.Size = New System.Drawing.Size(18, 17)
    '
    'lblDuplicateGroups
    '
    Me.lblDuplicateGroups.Margin = New System.Windows.Forms.Padding(10, 3, 0, 2)
    Me.lblDuplicateGroups.Name = "lblDuplicateGroups"
    Me.lblDuplicateGroups.Size = New System.Drawing.Size(109, 17)
    Me.lblDuplicateGroups.Text = "Duplicate groups: 0"
    '
    'lblTimeElapsed
    '
    Me.lblTimeElapsed.Margin = New System.Windows.Forms.Padding(10, 3, 0, 2)
    Me.lblTimeElapsed.Name = "lblTimeElapsed"
    Me.lblTimeElapsed.Size = New System.Drawing.Size(43, 17)
    Me.lblTimeElapsed.Text = "0:00:00"
    '
    'mnuMain
    '
    Me.mnuMain.Dock = System.Windows.Forms.DockStyle.None
    Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuView, Me.mnuTools, Me.mnuHelp})
    Me.mnuMain.Location = New System.Drawing.Point(0, 0)
    Me.mnuMain.Name = "mnuMain"
    Me.mnuMain.Size = New System.Drawing.Size(783, 24)
    Me.mnuMain.TabIndex = 0
    Me.mnuMain.Text = "MenuStrip1"
    '
    'mnuFile
    '
    Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExit})
    Me.mnuFile.Name = "mnuFile"
    Me.mnuFile.Size = New System.Drawing.Size(37, 20)
    Me.mnuFile.Text = "&File"
    '
    'mnuExit
    '
    Me.mnuExit.Name = "mnuExit"
    Me.mnuExit.Size = New System.Drawing.Size(180, 22)
    Me.mnuExit.Text = "E&xit"
    '
    'mnuEdit
    '
    Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuClearSelected, Me.mnuRemoveSelectedImageGroup, Me.mnuMoveSelectedTo, Me.mnuDeleteSelected})
    Me.mnuEdit.Name = "mnuEdit"
    Me.mnuEdit.Size = New System.Drawing.Size(39, 20)
    Me.mnuEdit.Text = "&Edit"
    '
    'mnuClearSelected
    '
    Me.mnuClearSelected.Name = "mnuClearSelected"
    Me.mnuClearSelected.Size = New System.Drawing.Size(180, 22)
    Me.mnuClearSelected.Text = "&Clear Selected"
    '
    'mnuRemoveSelectedImageGroup
    '
    Me.mnuRemoveSelectedImageGroup.Enabled = False
    Me.mnuRemoveSelectedImageGroup.Name = "mnuRemoveSelectedImageGroup"
    Me.mnuRemoveSelectedImageGroup.Size = New System.Drawing.Size(180, 22)
    Me.mnuRemoveSelectedImageGroup.Text = "&Remove Selected"
    '
    'mnuMoveSelectedTo
    '
    Me.mnuMoveSelectedTo.Enabled = False
    Me.mnuMoveSelectedTo.Name = "mnuMoveSelectedTo"
    Me.mnuMoveSelectedTo.Size = New System.Drawing.Size(180, 22)
    Me.mnuMoveSelectedTo.Text = "&Move Selected To..."
    '
    'mnuDeleteSelected
    '
    Me.mnuDeleteSelected.Enabled = False
    Me.mnuDeleteSelected.Name = "mnuDeleteSelected"
    Me.mnuDeleteSelected.Size = New System.Drawing.Size(180, 22)
    Me.mnuDeleteSelected.Text = "&Delete Selected"
    '
    'mnuView
    '
    Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCommandPanel})
    Me.mnuView.Name = "mnuView"
    Me.mnuView.Size = New System.Drawing.Size(44, 20)
    Me.mnuView.Text = "&View"
    '
    'mnuCommandPanel
    '
    Me.mnuCommandPanel.Checked = True
    Me.mnuCommandPanel.CheckState = System.Windows.Forms.CheckState.Checked
    Me.mnuCommandPanel.Name = "mnuCommandPanel"
    Me.mnuCommandPanel.Size = New System.Drawing.Size(180, 22)
    Me.mnuCommandPanel.Text = "Command Panel"
    '
    'mnuTools
    '
    Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTestProfiles, Me.mnuAutoSelectProfiles, Me.ToolStripMenuItem3, Me.mnuTestEvaluator})
    Me.mnuTools.Name = "mnuTools"
    Me.mnuTools.Size = New System.Drawing.Size(46, 20)
    Me.mnuTools.Text = "&Tools"
    '
    'mnuTestProfiles
    '
    Me.mnuTestProfiles.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddNew, Me.mnuManageExisting, Me.mnuImportFromJSON})
    Me.mnuTestProfiles.Name = "mnuTestProfiles"
    Me.mnuTestProfiles.Size = New System.Drawing.Size(180, 22)
    Me.mnuTestProfiles.Text = "Test &Profiles"
    '
    'mnuAddNew
    '
    Me.mnuAddNew.Name = "mnuAddNew"
    Me.mnuAddNew.Size = New System.Drawing.Size(172, 22)
    Me.mnuAddNew.Text = "&Add New"
    '
    'mnuManageExisting
    '
    Me.mnuManageExisting.Name = "mnuManageExisting"
    Me.mnuManageExisting.Size = New System.Drawing.Size(172, 22)
    Me.mnuManageExisting.Text = "&Manage Existing"
    '
    'mnuImportFromJSON
    '
    Me.mnuImportFromJSON.Name = "mnuImportFromJSON"
    Me.mnuImportFromJSON.Size = New System.Drawing.Size(172, 22)
    Me.mnuImportFromJSON.Text = "Import From JSON"
    '
    'mnuAutoSelectProfiles
    '
    Me.mnuAutoSelectProfiles.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddNewAutoSelectProfile, Me.mnuManageExistingAutoSelectProfiles, Me.mnuImportFromJSONAutoSelect})
    Me.mnuAutoSelectProfiles.Name = "mnuAutoSelectProfiles"
    Me.mnuAutoSelectProfiles.Size = New System.Drawing.Size(180, 22)
    Me.mnuAutoSelectProfiles.Text = "Auto-Select Profiles"
    '
    'mnuAddNewAutoSelectProfile
    '
    Me.mnuAddNewAutoSelectProfile.Name = "mnuAddNewAutoSelectProfile"
    Me.mnuAddNewAutoSelectProfile.Size = New System.Drawing.Size(170, 22)
    Me.mnuAddNewAutoSelectProfile.Text = "&Add New"
    '
    'mnuManageExistingAutoSelectProfiles
    '
    Me.mnuManageExistingAutoSelectProfiles.Name = "mnuManageExistingAutoSelectProfiles"
    Me.mnuManageExistingAutoSelectProfiles.Size = New System.Drawing.Size(170, 22)
    Me.mnuManageExistingAutoSelectProfiles.Text = "&Manage Existing"
    '
    'mnuImportFromJSONAutoSelect
    '
    Me.mnuImportFromJSONAutoSelect.Name = "mnuImportFromJSONAutoSelect"
    Me.mnuImportFromJSONAutoSelect.Size = New System.Drawing.Size(170, 22)
    Me.mnuImportFromJSONAutoSelect.Text = "&Import from JSON"
    '
    'ToolStripMenuItem3
    '
    Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
    Me.ToolStripMenuItem3.Size = New System.Drawing.Size(177, 6)
    '
    'mnuTestEvaluator
    '
    Me.mnuTestEvaluator.Name = "mnuTestEvaluator"
    Me.mnuTestEvaluator.Size = New System.Drawing.Size(180, 22)
    Me.mnuTestEvaluator.Text = "Test Evaluator"
    '
    'mnuHelp
    '
    Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAbout})
    Me.mnuHelp.Name = "mnuHelp"
    Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
    Me.mnuHelp.Text = "&Help"
    '
    'mnuAbout
    '
    Me.mnuAbout.Name = "mnuAbout"
    Me.mnuAbout.Size = New System.Drawing.Size(180, 22)
    Me.mnuAbout.Text = "&About AntiDitto"
    '
    'tmrRuntime
    '
    Me.tmrRuntime.Interval = 1000
    '
    'mnuImageGroup
    '
    Me.mnuImageGroup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenContext, Me.mnuOpenWithContext, Me.ToolStripMenuItem2, Me.mnuRemoveImageGroupContext, Me.mnuMoveAllToContext, Me.mnuDeleteAllContext})
    Me.mnuImageGroup.Name = "mnuImageGroup"
    Me.mnuImageGroup.Size = New System.Drawing.Size(146, 120)
    '
    'mnuOpenContext
    '
    Me.mnuOpenContext.Name = "mnuOpenContext"
    Me.mnuOpenContext.Size = New System.Drawing.Size(145, 22)
    Me.mnuOpenContext.Text = "&Open"
    '
    'mnuOpenWithContext
    '
    Me.mnuOpenWithContext.Name = "mnuOpenWithContext"
    Me.mnuOpenWithContext.Size = New System.Drawing.Size(145, 22)
    Me.mnuOpenWithContext.Text = "Open &With"
    '
    'ToolStripMenuItem2
    '
    Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
    Me.ToolStripMenuItem2.Size = New System.Drawing.Size(142, 6)
    '
    'mnuRemoveImageGroupContext
    '
    Me.mnuRemoveImageGroupContext.Name = "mnuRemoveImageGroupContext"
    Me.mnuRemoveImageGroupContext.Size = New System.Drawing.Size(145, 22)
    Me.mnuRemoveImageGroupContext.Text = "&Remove"
    '
    'mnuMoveAllToContext
    '
    Me.mnuMoveAllToContext.Name = "mnuMoveAllToContext"
    Me.mnuMoveAllToContext.Size = New System.Drawing.Size(145, 22)
    Me.mnuMoveAllToContext.Text = "&Move All To..."
    '
    'mnuDeleteAllContext
    '
    Me.mnuDeleteAllContext.Name = "mnuDeleteAllContext"
    Me.mnuDeleteAllContext.Size = New System.Drawing.Size(145, 22)
    Me.mnuDeleteAllContext.Text = "&Delete All"
    '
    'mnuDuplicate
    '
    Me.mnuDuplicate.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenDuplicateContext, Me.mnuOpenWithDuplicateContext, Me.ToolStripMenuItem1, Me.mnuUnselect, Me.mnuRemoveDuplicateContext, Me.mnuMoveToDuplicateContext, Me.mnuDeleteDuplicateContext})
    Me.mnuDuplicate.Name = "mnuDuplicate"
    Me.mnuDuplicate.Size = New System.Drawing.Size(132, 142)
    '
    'mnuOpenDuplicateContext
    '
    Me.mnuOpenDuplicateContext.Name = "mnuOpenDuplicateContext"
    Me.mnuOpenDuplicateContext.Size = New System.Drawing.Size(131, 22)
    Me.mnuOpenDuplicateContext.Text = "&Open"
    '
    'mnuOpenWithDuplicateContext
    '
    Me.mnuOpenWithDuplicateContext.Name = "mnuOpenWithDuplicateContext"
    Me.mnuOpenWithDuplicateContext.Size = New System.Drawing.Size(131, 22)
    Me.mnuOpenWithDuplicateContext.Text = "Open &With"
    '
    'ToolStripMenuItem1
    '
    Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
    Me.ToolStripMenuItem1.Size = New System.Drawing.Size(128, 6)
    '
    'mnuUnselect
    '
    Me.mnuUnselect.Name = "mnuUnselect"
    Me.mnuUnselect.Size = New System.Drawing.Size(131, 22)
    Me.mnuUnselect.Text = "Unselect"
    '
    'mnuRemoveDuplicateContext
    '
    Me.mnuRemoveDuplicateContext.Name = "mnuRemoveDuplicateContext"
    Me.mnuRemoveDuplicateContext.Size = New System.Drawing.Size(131, 22)
    Me.mnuRemoveDuplicateContext.Text = "&Remove"
    '
    'mnuMoveToDuplicateContext
    '
    Me.mnuMoveToDuplicateContext.Name = "mnuMoveToDuplicateContext"
    Me.mnuMoveToDuplicateContext.Size = New System.Drawing.Size(131, 22)
    Me.mnuMoveToDuplicateContext.Text = "&Move To..."
    '
    'mnuDeleteDuplicateContext
    '
    Me.mnuDeleteDuplicateContext.Name = "mnuDeleteDuplicateContext"
    Me.mnuDeleteDuplicateContext.Size = New System.Drawing.Size(131, 22)
    Me.mnuDeleteDuplicateContext.Text = "&Delete"
    '
    'frmMain
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(783, 398)
    Me.Controls.Add(Me.ToolStripContainer1)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.MainMenuStrip = Me.mnuMain
    Me.MinimumSize = New System.Drawing.Size(799, 437)
    Me.Name = "frmMain"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "AntiDitto"
    Me.SplitContainer1.Panel1.ResumeLayout(False)
    Me.SplitContainer1.Panel2.ResumeLayout(False)
    CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.SplitContainer1.ResumeLayout(False)
    Me.SplitContainer2.Panel1.ResumeLayout(False)
    Me.SplitContainer2.Panel2.ResumeLayout(False)
    CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
    Me.SplitContainer2.ResumeLayout(False)
    CType(Me.pbPreview, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.ToolStripContainer1.BottomToolStripPanel.ResumeLayout(False)
    Me.ToolStripContainer1.BottomToolStripPanel.PerformLayout()
    Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
    Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
    Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
    Me.ToolStripContainer1.ResumeLayout(False)
    Me.ToolStripContainer1.PerformLayout()
    Me.StatusStrip1.ResumeLayout(False)
    Me.StatusStrip1.PerformLayout()
    Me.mnuMain.ResumeLayout(False)
    Me.mnuMain.PerformLayout()
    Me.mnuImageGroup.ResumeLayout(False)
    Me.mnuDuplicate.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

  Friend WithEvents ToolTip1 As ToolTip
  Friend WithEvents SplitContainer1 As SplitContainer
  Friend WithEvents pnlDuplicateThumbs As FlowLayoutPanel
  Friend WithEvents ToolStripContainer1 As ToolStripContainer
  Friend WithEvents StatusStrip1 As StatusStrip
  Friend WithEvents lblFilesLoaded As ToolStripStatusLabel
  Friend WithEvents pbFilesLoaded As ToolStripProgressBar
  Friend WithEvents lblImagesProcessed As ToolStripStatusLabel
  Friend WithEvents pbImagesProcessed As ToolStripProgressBar
  Friend WithEvents lblDuplicateGroups As ToolStripStatusLabel
  Friend WithEvents mnuMain As MenuStrip
  Friend WithEvents mnuFile As ToolStripMenuItem
  Friend WithEvents mnuExit As ToolStripMenuItem
  Friend WithEvents dlgFolders As FolderBrowserDialog
  Friend WithEvents mnuEdit As ToolStripMenuItem
  Friend WithEvents mnuView As ToolStripMenuItem
  Friend WithEvents mnuTools As ToolStripMenuItem
  Friend WithEvents mnuTestProfiles As ToolStripMenuItem
  Friend WithEvents mnuAddNew As ToolStripMenuItem
  Friend WithEvents mnuManageExisting As ToolStripMenuItem
  Friend WithEvents mnuHelp As ToolStripMenuItem
  Friend WithEvents SplitContainer2 As SplitContainer
  Friend WithEvents pnlImageGroupThumbs As FlowLayoutPanel
  Friend WithEvents pbPreview As PictureBox
  Friend WithEvents lblTimeElapsed As ToolStripStatusLabel
  Friend WithEvents tmrRuntime As Timer
  Friend WithEvents GroupBox1 As GroupBox
  Friend WithEvents Label4 As Label
  Friend WithEvents Label3 As Label
  Friend WithEvents Label2 As Label
  Friend WithEvents cmdProcessDiscards As Button
  Friend WithEvents cmdProcessKeeps As Button
  Friend WithEvents cmdRemoveFolder As Button
  Friend WithEvents cmdAddFolder As Button
  Friend WithEvents cmdStop As Button
  Friend WithEvents cmdStart As Button
  Friend WithEvents lstTestProfile As ComboBox
  Friend WithEvents lstKeepCriteria As ComboBox
  Friend WithEvents lstFolders As ListBox
  Friend WithEvents mnuCommandPanel As ToolStripMenuItem
  Friend WithEvents mnuClearSelected As ToolStripMenuItem
  Friend WithEvents mnuRemoveSelectedImageGroup As ToolStripMenuItem
  Friend WithEvents mnuImageGroup As ContextMenuStrip
  Friend WithEvents mnuRemoveImageGroupContext As ToolStripMenuItem
  Friend WithEvents mnuAbout As ToolStripMenuItem
  Friend WithEvents mnuMoveSelectedTo As ToolStripMenuItem
  Friend WithEvents mnuDeleteSelected As ToolStripMenuItem
  Friend WithEvents mnuMoveAllToContext As ToolStripMenuItem
  Friend WithEvents mnuDeleteAllContext As ToolStripMenuItem
  Friend WithEvents dlgMoveTo As FolderBrowserDialog
  Friend WithEvents chkRecursive As CheckBox
  Friend WithEvents mnuImportFromJSON As ToolStripMenuItem
  Friend WithEvents mnuDuplicate As ContextMenuStrip
  Friend WithEvents mnuRemoveDuplicateContext As ToolStripMenuItem
  Friend WithEvents mnuMoveToDuplicateContext As ToolStripMenuItem
  Friend WithEvents mnuDeleteDuplicateContext As ToolStripMenuItem
  Friend WithEvents mnuUnselect As ToolStripMenuItem
  Friend WithEvents mnuOpenDuplicateContext As ToolStripMenuItem
  Friend WithEvents mnuOpenWithDuplicateContext As ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
  Friend WithEvents mnuOpenContext As ToolStripMenuItem
  Friend WithEvents mnuOpenWithContext As ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
  Friend WithEvents mnuAutoSelectProfiles As ToolStripMenuItem
  Friend WithEvents mnuAddNewAutoSelectProfile As ToolStripMenuItem
  Friend WithEvents mnuManageExistingAutoSelectProfiles As ToolStripMenuItem
  Friend WithEvents mnuImportFromJSONAutoSelect As ToolStripMenuItem
  Friend WithEvents mnuTestEvaluator As ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem3 As ToolStripSeparator
  Friend WithEvents lblFilesLoadedComplete As ToolStripStatusLabel
  Friend WithEvents lblImagesProcessedComplete As ToolStripStatusLabel
End Class
