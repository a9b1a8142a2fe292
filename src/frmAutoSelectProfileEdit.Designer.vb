<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutoSelectProfileEdit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAutoSelectProfileEdit))
        Me.lstProfiles = New System.Windows.Forms.ListBox()
        Me.mnuProfiles = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.dgSorts = New System.Windows.Forms.DataGridView()
        Me.colFieldName = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colDescending = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.txtSortOrder = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.mnuProfiles.SuspendLayout()
        CType(Me.dgSorts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSortOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstProfiles
        '
        Me.lstProfiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstProfiles.ContextMenuStrip = Me.mnuProfiles
        Me.lstProfiles.DisplayMember = "Name"
        Me.lstProfiles.FormattingEnabled = True
        Me.lstProfiles.Location = New System.Drawing.Point(73, 9)
        Me.lstProfiles.Name = "lstProfiles"
        Me.lstProfiles.Size = New System.Drawing.Size(245, 95)
        Me.lstProfiles.TabIndex = 11
        '
        'mnuProfiles
        '
        Me.mnuProfiles.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDelete})
        Me.mnuProfiles.Name = "mnuProfiles"
        Me.mnuProfiles.Size = New System.Drawing.Size(181, 48)
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(180, 22)
        Me.mnuDelete.Text = "&Delete"
        '
        'dgSorts
        '
        Me.dgSorts.AllowUserToResizeRows = False
        Me.dgSorts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgSorts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgSorts.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFieldName, Me.colDescending})
        Me.dgSorts.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgSorts.Enabled = False
        Me.dgSorts.Location = New System.Drawing.Point(15, 166)
        Me.dgSorts.Name = "dgSorts"
        Me.dgSorts.RowHeadersWidth = 25
        Me.dgSorts.Size = New System.Drawing.Size(303, 166)
        Me.dgSorts.TabIndex = 18
        '
        'colFieldName
        '
        Me.colFieldName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFieldName.HeaderText = "Type"
        Me.colFieldName.Name = "colFieldName"
        '
        'colDescending
        '
        Me.colDescending.HeaderText = "Desc"
        Me.colDescending.Name = "colDescending"
        Me.colDescending.Width = 50
        '
        'txtSortOrder
        '
        Me.txtSortOrder.Enabled = False
        Me.txtSortOrder.Location = New System.Drawing.Point(73, 140)
        Me.txtSortOrder.Name = "txtSortOrder"
        Me.txtSortOrder.Size = New System.Drawing.Size(59, 20)
        Me.txtSortOrder.TabIndex = 17
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 142)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Sort Order"
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.Enabled = False
        Me.txtName.Location = New System.Drawing.Point(73, 114)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(245, 20)
        Me.txtName.TabIndex = 13
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 119)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Name"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Profiles"
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdClose.Location = New System.Drawing.Point(243, 338)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 19
        Me.cmdClose.Text = "Save"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'frmAutoSelectProfileEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(330, 373)
        Me.Controls.Add(Me.lstProfiles)
        Me.Controls.Add(Me.dgSorts)
        Me.Controls.Add(Me.txtSortOrder)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdClose)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(346, 412)
        Me.Name = "frmAutoSelectProfileEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Auto-Select Profile Edit"
        Me.mnuProfiles.ResumeLayout(False)
        CType(Me.dgSorts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSortOrder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lstProfiles As ListBox
    Friend WithEvents mnuProfiles As ContextMenuStrip
    Friend WithEvents mnuDelete As ToolStripMenuItem
    Friend WithEvents dgSorts As DataGridView
    Friend WithEvents txtSortOrder As NumericUpDown
    Friend WithEvents Label3 As Label
    Friend WithEvents txtName As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents cmdClose As Button
    Friend WithEvents colFieldName As DataGridViewComboBoxColumn
    Friend WithEvents colDescending As DataGridViewCheckBoxColumn
End Class
