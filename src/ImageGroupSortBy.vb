''' <summary>
''' Each shared property is a key selector that ImageGroup.FindKeeper feeds to OrderBy or ThenBy in
''' ascending order, so the keeper is the file with the smallest key, e.g. FileSize picks the
''' shortest file. Nothing gives every file the same empty string, so it leaves the order set by
''' earlier selectors unchanged. FileDate compares creation times as ticks, and all keys are boxed
''' as Object.
''' </summary>
Public Class ImageGroupSortBy
  Public Shared Property [Nothing] As Func(Of ImageGroupFileInfo, Object) = Function(x As ImageGroupFileInfo) ""
  Public Shared Property FileName As Func(Of ImageGroupFileInfo, Object) = Function(x As ImageGroupFileInfo) x.Name
  Public Shared Property FolderName As Func(Of ImageGroupFileInfo, Object) = Function(x As ImageGroupFileInfo) x.FolderName
  Public Shared Property Path As Func(Of ImageGroupFileInfo, Object) = Function(x As ImageGroupFileInfo) x.FullName
  Public Shared Property FileDate As Func(Of ImageGroupFileInfo, Object) = Function(x As ImageGroupFileInfo) x.CreationTime.Ticks
  Public Shared Property FileSize As Func(Of ImageGroupFileInfo, Object) = Function(x As ImageGroupFileInfo) x.Length

  Public Shared Property ImageWidth As Func(Of ImageGroupFileInfo, Object) = Function(x As ImageGroupFileInfo) x.ImageWidth
  Public Shared Property ImageHeight As Func(Of ImageGroupFileInfo, Object) = Function(x As ImageGroupFileInfo) x.ImageHeight
  Public Shared Property ImageSize As Func(Of ImageGroupFileInfo, Object) = Function(x As ImageGroupFileInfo) x.ImageSize

  Public Shared Property Quality As Func(Of ImageGroupFileInfo, Object) = Function(x As ImageGroupFileInfo) x.ImageQuality
End Class
