Imports System.Runtime.InteropServices

Namespace My
  Partial Friend Class MyApplication
    ''' <summary>
    ''' On Unix, Magick.Native carries its own GLib and fontconfig, and Mono loads native libraries
    ''' into the global symbol scope. Opened here with RTLD_NOW Or RTLD_DEEPBIND (2 Or 8), after
    ''' libgdiplus and before any Magick call, it binds to its own copies and not to libgdiplus's.
    ''' </summary>
    Friend Shared Sub PreloadMagickNative()
      If Environment.OSVersion.Platform <> PlatformID.Unix Then Return
      Dim arch As String = If(RuntimeInformation.ProcessArchitecture = Architecture.Arm64, "arm64", "x64")
      Dim folder As String = IO.Path.GetDirectoryName(GetType(MyApplication).Assembly.Location)
      PInvoke.dlopen(IO.Path.Combine(folder, $"libMagick.Native-Q8-{arch}.dll.so"), 2 Or 8)
    End Sub
  End Class
End Namespace
