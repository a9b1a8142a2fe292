<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTestTester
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTestTester))
    Me.pbImage1 = New System.Windows.Forms.PictureBox()
    Me.pbImage2 = New System.Windows.Forms.PictureBox()
    Me.pbImageComparison = New System.Windows.Forms.PictureBox()
    Me.dlgOpenImage = New System.Windows.Forms.OpenFileDialog()
    Me.cmdLoadImage1 = New System.Windows.Forms.Button()
    Me.cmdLoadImage2 = New System.Windows.Forms.Button()
    Me.lstTestProfiles = New System.Windows.Forms.ComboBox()
    Me.cmdCompareImages = New System.Windows.Forms.Button()
    Me.lblDifference = New System.Windows.Forms.Label()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.cmdEditTestProfiles = New System.Windows.Forms.Button()
    CType(Me.pbImage1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pbImage2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pbImageComparison, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'pbImage1
    '
    Me.pbImage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.pbImage1.Location = New System.Drawing.Point(12, 38)
    Me.pbImage1.Name = "pbImage1"
    Me.pbImage1.Size = New System.Drawing.Size(100, 100)
    Me.pbImage1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
    Me.pbImage1.TabIndex = 0
    Me.pbImage1.TabStop = False
    '
    'pbImage2
    '
    Me.pbImage2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.pbImage2.Location = New System.Drawing.Point(118, 38)
    Me.pbImage2.Name = "pbImage2"
    Me.pbImage2.Size = New System.Drawing.Size(100, 100)
    Me.pbImage2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
    Me.pbImage2.TabIndex = 1
    Me.pbImage2.TabStop = False
    '
    'pbImageComparison
    '
    Me.pbImageComparison.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.pbImageComparison.Location = New System.Drawing.Point(397, 38)
    Me.pbImageComparison.Name = "pbImageComparison"
    Me.pbImageComparison.Size = New System.Drawing.Size(100, 100)
    Me.pbImageComparison.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
    Me.pbImageComparison.TabIndex = 2
    Me.pbImageComparison.TabStop = False
    '
    'dlgOpenImage
    '
    Me.dlgOpenImage.Filter = "All Files|*.*"
    '
    'cmdLoadImage1
    '
    Me.cmdLoadImage1.Location = New System.Drawing.Point(12, 144)
    Me.cmdLoadImage1.Name = "cmdLoadImage1"
    Me.cmdLoadImage1.Size = New System.Drawing.Size(100, 23)
    Me.cmdLoadImage1.TabIndex = 1
    Me.cmdLoadImage1.Text = "Load image"
    Me.cmdLoadImage1.UseVisualStyleBackColor = True
    '
    'cmdLoadImage2
    '
    Me.cmdLoadImage2.Location = New System.Drawing.Point(118, 144)
    Me.cmdLoadImage2.Name = "cmdLoadImage2"
    Me.cmdLoadImage2.Size = New System.Drawing.Size(100, 23)
    Me.cmdLoadImage2.TabIndex = 3
    Me.cmdLoadImage2.Text = "Load image"
    Me.cmdLoadImage2.UseVisualStyleBackColor = True
    '
    'lstTestProfiles
    '
    Me.lstTestProfiles.DisplayMember = "Name"
    Me.lstTestProfiles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.lstTestProfiles.FormattingEnabled = True
    Me.lstTestProfiles.Location = New System.Drawing.Point(224, 38)
    Me.lstTestProfiles.Name = "lstTestProfiles"
    Me.lstTestProfiles.Size = New System.Drawing.Size(167, 21)
    Me.lstTestProfiles.TabIndex = 5
    '
    'cmdCompareImages
    '
    Me.cmdCompareImages.Location = New System.Drawing.Point(224, 65)
    Me.cmdCompareImages.Name = "cmdCompareImages"
    Me.cmdCompareImages.Size = New System.Drawing.Size(167, 23)
    Me.cmdCompareImages.TabIndex = 6
    Me.cmdCompareImages.Text = "Compare images"
    Me.cmdCompareImages.UseVisualStyleBackColor = True
    '
    'lblDifference
    '
    Me.lblDifference.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblDifference.Location = New System.Drawing.Point(377, 141)
    Me.lblDifference.Name = "lblDifference"
    Me.lblDifference.Size = New System.Drawing.Size(138, 37)
    Me.lblDifference.TabIndex = 9
    '
    'Label1
    '
    Me.Label1.Location = New System.Drawing.Point(12, 9)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(100, 23)
    Me.Label1.TabIndex = 0
    Me.Label1.Text = "Compare this"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    '
    'Label2
    '
    Me.Label2.Location = New System.Drawing.Point(118, 9)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(100, 23)
    Me.Label2.TabIndex = 2
    Me.Label2.Text = "to this"
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    '
    'Label3
    '
    Me.Label3.Location = New System.Drawing.Point(224, 9)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(167, 23)
    Me.Label3.TabIndex = 4
    Me.Label3.Text = "using this"
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    '
    'Label4
    '
    Me.Label4.Location = New System.Drawing.Point(394, 9)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(100, 23)
    Me.Label4.TabIndex = 8
    Me.Label4.Text = "results in this"
    Me.Label4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    '
    'cmdEditTestProfiles
    '
    Me.cmdEditTestProfiles.Location = New System.Drawing.Point(250, 144)
    Me.cmdEditTestProfiles.Name = "cmdEditTestProfiles"
    Me.cmdEditTestProfiles.Size = New System.Drawing.Size(103, 23)
    Me.cmdEditTestProfiles.TabIndex = 7
    Me.cmdEditTestProfiles.Text = "Edit Test Profiles"
    Me.cmdEditTestProfiles.UseVisualStyleBackColor = True
    '
    'frmTestTester
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(527, 190)
    Me.Controls.Add(Me.cmdEditTestProfiles)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.lblDifference)
    Me.Controls.Add(Me.cmdCompareImages)
    Me.Controls.Add(Me.lstTestProfiles)
    Me.Controls.Add(Me.cmdLoadImage2)
    Me.Controls.Add(Me.cmdLoadImage1)
    Me.Controls.Add(Me.pbImageComparison)
    Me.Controls.Add(Me.pbImage2)
    Me.Controls.Add(Me.pbImage1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmTestTester"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Test Evaluator"
    CType(Me.pbImage1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pbImage2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pbImageComparison, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents pbImage1 As System.Windows.Forms.PictureBox
  Friend WithEvents pbImage2 As System.Windows.Forms.PictureBox
  Friend WithEvents pbImageComparison As System.Windows.Forms.PictureBox
  Friend WithEvents dlgOpenImage As System.Windows.Forms.OpenFileDialog
  Friend WithEvents cmdLoadImage1 As System.Windows.Forms.Button
  Friend WithEvents cmdLoadImage2 As System.Windows.Forms.Button
  Friend WithEvents lstTestProfiles As System.Windows.Forms.ComboBox
  Friend WithEvents cmdCompareImages As System.Windows.Forms.Button
  Friend WithEvents lblDifference As System.Windows.Forms.Label
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents cmdEditTestProfiles As System.Windows.Forms.Button
End Class
