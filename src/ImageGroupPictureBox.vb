''' <summary>
''' Shows one picture in a PictureBox that also carries its file details, its duplicate count and
''' its image group. Setting FileData puts the file's name, folder, creation time, size in kilobytes
''' and pixel size into frmMain's shared ToolTip1. Setting DupeCount repaints the box only when the
''' value changes. When painting, a green frame is drawn if BorderStyle is FixedSingle, and a
''' numbered badge showing DupeCount + 1 is drawn in the bottom right corner whenever an ImageGroup
''' is set. Disposing the box also disposes its Image.
''' </summary>
Public Class ImageGroupPictureBox
  Inherits PictureBox
  Private _FileData As ImageGroupFileInfo
  Private _DupeCount As Integer
  Private _ImageGroup As ImageGroup

  Public Sub New()
    MyBase.New()
  End Sub

  Public Property FileData As ImageGroupFileInfo
    Get
      Return Me._FileData
    End Get
    Set(value As ImageGroupFileInfo)
      Me._FileData = value

      frmMain.ToolTip1.SetToolTip(Me, $"{Me._FileData.Name}{vbNewLine}{Me._FileData.DirectoryName}{vbNewLine}" &
                                  $"{Me._FileData.CreationTime}{vbNewLine}{Me._FileData.Length \ 1024}kb{vbTab}" &
                                  $"{Me._FileData.ImageWidth}x{Me._FileData.ImageHeight}")
    End Set
  End Property

  Public Property DupeCount As Integer
    Get
      Return Me._DupeCount
    End Get
    Set(value As Integer)
      If Not value = Me._DupeCount Then
        Me._DupeCount = value

        Me.Invalidate()
      End If
    End Set
  End Property

  Public Property ImageGroup As ImageGroup
    Get
      Return Me._ImageGroup
    End Get
    Set(value As ImageGroup)
      Me._ImageGroup = value
    End Set
  End Property

  Protected Overrides Sub OnPaint(ByVal pe As PaintEventArgs)
    MyBase.OnPaint(pe)

    If Me.BorderStyle = BorderStyle.FixedSingle Then
      Using framePen As New Pen(Brushes.Green, 2)
        pe.Graphics.DrawRectangle(framePen, New Rectangle(0, 0, Me.Width - 2, Me.Height - 2))
      End Using
    End If

    If Not Me.ImageGroup Is Nothing Then
      DrawBadge(pe.Graphics, _DupeCount + 1)
    End If
  End Sub

  Private Sub DrawBadge(gr As Graphics, number As Integer)
    Dim pt As Point
    Dim font As Font = New Font(SystemFonts.CaptionFont.Name, 8)
    Dim size As SizeF

    gr.FillRectangle(SystemBrushes.Highlight, New RectangleF(Me.Width - 15, Me.Height - 15, 15, 15))

    pt = New Point(Me.Width - 16, Me.Height - 15)

    size = gr.MeasureString(number.ToString(), font)
    pt.X += (15 - size.Width) / 2

    gr.DrawString(number.ToString(), font, SystemBrushes.HighlightText, pt)

    font.Dispose()
  End Sub

  Protected Overrides Sub Dispose(disposing As Boolean)
    ' Every box is given a picture made for it alone, so the picture goes with the box.
    If disposing Then Me.Image?.Dispose()
    MyBase.Dispose(disposing)
  End Sub

End Class
