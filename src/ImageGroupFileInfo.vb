' Holds the file facts that duplicate grouping and keeper choice compare: name and folder, byte
' length, timestamps, pixel size, quality and a content hash. The second constructor copies them
' from a FileInfo and a MagickImageInfo, but it leaves FileHash for the caller to set. ImageSize,
' FullName and FolderName are worked out on each read.
Imports System.IO
Imports ImageMagick

Public Class ImageGroupFileInfo
  Property FileHash As String

  Property Name As String
  Property DirectoryName As String

  Property Length As Long

  Property CreationTime As DateTime
  Property LastWriteTime As DateTime

  Property ImageHeight As Integer
  Property ImageWidth As Integer
  Property ImageQuality As Integer

  ReadOnly Property ImageSize As Integer
    Get
      ' Pixel count as an Integer product, e.g. 4000 by 3000 gives 12000000.
      Return Me.ImageHeight * Me.ImageWidth
    End Get
  End Property

  ReadOnly Property FullName As String
    Get
      Return Path.Combine(Me.DirectoryName, Me.Name)
    End Get
  End Property
  ReadOnly Property FolderName As String
    Get
      ' The last segment of the folder path, e.g. C:\pics\cats gives cats.
      Return Path.GetFileName(Me.DirectoryName)
    End Get
  End Property

  Public Sub New()

  End Sub
  Public Sub New(ByVal fileInfo As FileInfo, ByVal imageInfo As MagickImageInfo)
    Me.Name = fileInfo.Name
    Me.DirectoryName = fileInfo.DirectoryName

    Me.Length = fileInfo.Length

    Me.CreationTime = fileInfo.CreationTime
    Me.LastWriteTime = fileInfo.LastWriteTime

    Me.ImageHeight = imageInfo.Height
    Me.ImageWidth = imageInfo.Width

    Me.ImageQuality = imageInfo.Quality
  End Sub
End Class
