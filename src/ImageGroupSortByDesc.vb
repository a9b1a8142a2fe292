''' <summary>
''' These are the same selectors as in ImageGroupSortBy, but FindKeeper's IsDesc spots lambdas
''' defined in this class and then sorts by them in descending order, so FileSize picks the largest
''' file and FileDate the newest creation time. The direction comes from the class that holds the
''' lambda, not from its key. A selector from ImageGroupSortBy assigned to one of these properties
''' would still sort ascending.
''' </summary>
Public Class ImageGroupSortByDesc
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
