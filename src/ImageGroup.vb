Imports System.IO
Imports System.Security.Cryptography
Imports ImageMagick
Imports System.Text

''' <summary>
''' Holds one file as the head of a group, with a small decoded copy for comparison tests and the
''' metadata of every file found to match it.
''' </summary>
Public Class ImageGroup
  Implements IDisposable

  Public Property FileData As ImageGroupFileInfo
  Public Property ImageData As MagickImage
  Public Property Duplicates As New List(Of ImageGroupFileInfo)

  Public Property HasDupes As Boolean
  Public Property Keeper As ImageGroupFileInfo
  Public Property IsManualKeeper As Boolean

  Shared geo As New MagickGeometry(50UI)
  Public Shared ReadSettings As IMagickReadSettings(Of Byte) = New MagickReadSettings()

  Shared Sub New()
    ' Lets the JPEG decoder read at a reduced scale near 50x50, so large photos are never decoded
    ' at full size before the resize to fit within 50x50.
    ReadSettings.SetDefine(MagickFormat.Jpeg, "size", "50x50")
  End Sub

  ''' <summary>
  ''' ReadAllBytes is outside the Try, so file access errors reach the caller. Only metadata or
  ''' decode failures are caught, and they can leave FileData or ImageData as Nothing.
  ''' </summary>
  Public Sub New(ByVal file As FileInfo, Optional ByVal loadImage As Boolean = True)
    Dim imageBytes As Byte()
    imageBytes = IO.File.ReadAllBytes(file.FullName)

    Try
      Dim magickInfo = New MagickImageInfo(imageBytes)
      Me.FileData = New ImageGroupFileInfo(file, magickInfo)
      ' Hashes the same bytes already read, so the file is read from disk only once.
      Me.FileData.FileHash = GetFileHash(imageBytes)
      If loadImage Then
        Me.ImageData = New MagickImage(imageBytes, ReadSettings)
        Me.ImageData.Resize(geo)
      End If
    Catch ex As Exception
      'swallow unreadable image data
    End Try
  End Sub

  ''' <summary>
  ''' Unlike the FileInfo overload, decode errors here are not caught.
  ''' </summary>
  Public Sub New(ByVal file As ImageGroupFileInfo, Optional ByVal loadImage As Boolean = True)
    Me.FileData = file
    If loadImage Then
      Dim imageBytes = IO.File.ReadAllBytes(file.FullName)
      Me.ImageData = New MagickImage(imageBytes, ReadSettings)
      Me.ImageData.Resize(geo)
    End If
  End Sub

  ''' <summary>
  ''' args must hold at least one selector, and only the first four are used: the first decides and
  ''' each next one breaks the ties left by those before it. Missing positions get
  ''' the constant Nothing key, which leaves the order unchanged. The list always holds FileData, so
  ''' First has an element.
  ''' </summary>
  Public Function FindKeeper(ByVal args As Func(Of ImageGroupFileInfo, Object)()) As ImageGroupFileInfo
    Dim files As New List(Of ImageGroupFileInfo) From {FileData}
    files.AddRange(Duplicates)
    Return files _
      .IfThenElse(IsDesc(args(0)), Function(x) x.OrderByDescending(args(0)), Function(x) x.OrderBy(args(0))) _
      .IfThenElse(IsDesc(DefaultSort(args, 1)), Function(x) x.ThenByDescending(DefaultSort(args, 1)), Function(x) x.ThenBy(DefaultSort(args, 1))) _
      .IfThenElse(IsDesc(DefaultSort(args, 2)), Function(x) x.ThenByDescending(DefaultSort(args, 2)), Function(x) x.ThenBy(DefaultSort(args, 2))) _
      .IfThenElse(IsDesc(DefaultSort(args, 3)), Function(x) x.ThenByDescending(DefaultSort(args, 3)), Function(x) x.ThenBy(DefaultSort(args, 3))) _
      .First
  End Function

  Public Function Discards(ByVal keeper As ImageGroupFileInfo) As ImageGroupFileInfo()
    Dim files As New List(Of ImageGroupFileInfo)
    files.Add(Me.FileData)
    files.AddRange(Me.Duplicates)

    ' Removes only one entry matched by FullName. If the keeper is not in this group, every file
    ' is returned.
    For index = files.Count - 1 To 0 Step -1
      If files(index).FullName = keeper.FullName Then
        files.RemoveAt(index)
        Exit For
      End If
    Next

    Return files.ToArray()
  End Function

  Private Shared Function GetFileHash(bytes() As Byte) As String
    Dim sBuilder As New StringBuilder()
    Dim ms As New MemoryStream(bytes)
    Dim md5Hash As MD5 = MD5.Create()
    Dim hash As Byte() = md5Hash.ComputeHash(ms)
    ms.Dispose()
    md5Hash.Dispose()
    For Each hb As Byte In hash
      ' Pads each byte to two lowercase hex digits, e.g. 0x0A gives "0a", so an MD5 always gives
      ' 32 characters.
      sBuilder.Append(hb.ToString("x").PadLeft(2, "0"c))
    Next

    Return sBuilder.ToString()
  End Function

  Private Shared Function IsDesc(ByVal arg As Func(Of ImageGroupFileInfo, Object)) As Boolean
    ' Direction comes only from the name of the type that declares the selector: it must match
    ' ImageGroupSortByDesc.
    Return arg.Method.DeclaringType.ReflectedType.Name.Equals(GetType(ImageGroupSortByDesc).Name)
  End Function
  Private Shared Function DefaultSort(ByVal args As Func(Of ImageGroupFileInfo, Object)(), index As Integer) As Func(Of ImageGroupFileInfo, Object)
    If args.Length <= index Then
      Return ImageGroupSortBy.[Nothing]
    End If
    Return args(index)
  End Function

  Private disposedValue As Boolean ' To detect redundant calls

  ' IDisposable
  Protected Overridable Sub Dispose(disposing As Boolean)
    If Not Me.disposedValue Then
      If disposing Then
        If Me.ImageData IsNot Nothing Then
          Me.ImageData.Dispose()
        End If
      End If
      Me.disposedValue = True
    End If
  End Sub


  ' This code added by Visual Basic to correctly implement the disposable pattern.
  Public Sub Dispose() Implements IDisposable.Dispose
    ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub

End Class
