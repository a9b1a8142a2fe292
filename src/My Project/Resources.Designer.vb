Namespace My.Resources
  ''' <summary>
  ''' The resources of My Project\Resources.resx.
  ''' </summary>
  <Global.Microsoft.VisualBasic.HideModuleName()>
  Friend Module Resources
    Private resourceMan As Global.System.Resources.ResourceManager

    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
      Get
        If resourceMan Is Nothing Then
          resourceMan = New Global.System.Resources.ResourceManager("AntiDitto.Resources", GetType(Resources).Assembly)
        End If
        Return resourceMan
      End Get
    End Property

    Friend ReadOnly Property checkmark() As Global.System.Drawing.Bitmap
      Get
        Return CType(ResourceManager.GetObject("checkmark"), Global.System.Drawing.Bitmap)
      End Get
    End Property
  End Module
End Namespace
