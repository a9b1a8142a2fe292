Imports System.Reflection
Imports System.Threading

''' <summary>
''' Set-up shared by all tests: System.Drawing (libgdiplus) is loaded first, then the program's own
''' Magick.Native preload runs, before any Magick call. Each test gets a fresh working folder, which
''' is where the program reads and writes its profiles.
''' </summary>
Public MustInherit Class TestSupport
  Implements IDisposable

  Shared Sub New()
    Using b As New Bitmap(1, 1)
    End Using
    Global.AntiDitto.My.MyApplication.PreloadMagickNative()
  End Sub

  Protected ReadOnly WorkFolder As String

  Protected Sub New()
    WorkFolder = Path.Combine(Path.GetTempPath(), "antiditto-" & Guid.NewGuid().ToString("N"))
    Directory.CreateDirectory(WorkFolder)
    Environment.CurrentDirectory = WorkFolder
    SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
  End Sub

  Public Overridable Sub Dispose() Implements IDisposable.Dispose
    For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
      f.Dispose()
    Next
    Environment.CurrentDirectory = Path.GetTempPath()
    Directory.Delete(WorkFolder, True)
  End Sub

  ''' <summary>Pumps the message loop until the condition holds, failing after 30 seconds.</summary>
  Protected Shared Sub WaitFor(condition As Func(Of Boolean))
    Dim watch = Stopwatch.StartNew()
    While Not condition() AndAlso watch.Elapsed.TotalSeconds < 30
      Application.DoEvents()
      Thread.Sleep(10)
    End While
    Assert.True(condition(), "timed out")
  End Sub

  Protected Shared Function CallPrivate(target As Object, name As String, ParamArray args As Object()) As Object
    Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
  End Function

  Protected Shared Function GetPrivate(target As Object, name As String) As Object
    Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
  End Function

  ''' <summary>Writes testprofiles.json in the working folder.</summary>
  Protected Sub WriteTestProfiles(json As String)
    File.WriteAllText(Path.Combine(WorkFolder, "testprofiles.json"), json)
  End Sub
End Class
