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
  ''' <summary>What an event handler threw; the program ends on such an error, so a test fails.</summary>
  Private ReadOnly handlerErrors As New List(Of String)
  Private ReadOnly onHandlerError As ThreadExceptionEventHandler = Sub(s, e) handlerErrors.Add(e.Exception.ToString())

  Protected Sub New()
    WorkFolder = Path.Combine(Path.GetTempPath(), "antiditto-" & Guid.NewGuid().ToString("N"))
    Directory.CreateDirectory(WorkFolder)
    Environment.CurrentDirectory = WorkFolder
    WindowsFormsSynchronizationContext.AutoInstall = False
    SynchronizationContext.SetSynchronizationContext(New RecordingContext With {.Errors = handlerErrors})
    AddHandler Application.ThreadException, onHandlerError
  End Sub

  ''' <summary>
  ''' Records what a posted callback, such as a worker's event handler, throws: Windows hands it to
  ''' ThreadException, where Mono drops it.
  ''' </summary>
  Private Class RecordingContext
    Inherits SynchronizationContext
    Public Errors As List(Of String)
    Private ReadOnly forms As New WindowsFormsSynchronizationContext()
    Public Overrides Sub Send(d As SendOrPostCallback, state As Object)
      forms.Send(d, state)
    End Sub
    Public Overrides Sub Post(d As SendOrPostCallback, state As Object)
      forms.Post(Sub(s)
                    Try
                      d(s)
                    Catch ex As Exception
                      Errors.Add(ex.ToString())
                    End Try
                  End Sub, state)
    End Sub
  End Class

  Public Sub Dispose() Implements IDisposable.Dispose
    For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
      f.Dispose()
    Next
    Environment.CurrentDirectory = Path.GetTempPath()
    Directory.Delete(WorkFolder, True)
    RemoveHandler Application.ThreadException, onHandlerError
    Assert.Empty(handlerErrors)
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

  ''' <summary>A test profile; each test is its type, then its parameters after a colon.</summary>
  Protected Shared Function MakeProfile(name As String, ParamArray tests As String()) As TestProfile
    Dim profile As New TestProfile With {.Name = name, .Tests = New TestProfileTestDefinitionCollection()}
    For Each t In tests
      Dim parts = t.Split(":"c)
      profile.Tests.Add(New TestProfileTestDefinition With {.TestType = parts(0), .TestParameters = parts.Skip(1).ToArray()})
    Next
    Return profile
  End Function

  ''' <summary>The main form as the program makes it: the default instance, shown, so Load runs.</summary>
  Protected Shared Function ShowMain() As frmMain
    Dim main = Global.AntiDitto.My.MyProject.Forms.frmMain
    main.Show()
    Return main
  End Function

  ''' <summary>
  ''' When the next modal dialog opens (a folder dialog, a message box, a window of the program), runs
  ''' answer on it, as a user would; by default its accept button is pressed. The list gets the
  ''' dialog's type name, and what answer threw, if it threw.
  ''' </summary>
  Protected Shared Function WhenDialogOpens(Optional answer As Action(Of Form) = Nothing) As List(Of String)
    Dim answered As New List(Of String)
    Dim t As New System.Windows.Forms.Timer With {.Interval = 100}
    AddHandler t.Tick, Sub()
                         Dim top = Application.OpenForms(Application.OpenForms.Count - 1)
                         If top.Modal AndAlso top.Visible Then
                           t.Stop()
                           answered.Add(top.GetType().Name)
                           Try
                             If answer Is Nothing Then top.AcceptButton.PerformClick() Else answer(top)
                           Catch ex As Exception
                             answered.Add(ex.ToString())
                             top.Close()
                           End Try
                         End If
                       End Sub
    t.Start()
    Return answered
  End Function

  ''' <summary>
  ''' Draws a 100x50 image in the working folder: a gradient with a bar near its top-left corner, so
  ''' every turn and mirror of it differs. change, when given, alters it before it is written.
  ''' </summary>
  Protected Function MakeImage(name As String, gradient As String, Optional change As Action(Of MagickImage) = Nothing) As String
    Dim file = Path.Combine(WorkFolder, name)
    Directory.CreateDirectory(Path.GetDirectoryName(file))
    Using img As New MagickImage($"gradient:{gradient}", New MagickReadSettings With {.Width = 100UI, .Height = 50UI})
      Dim bar As New ImageMagick.Drawing.Drawables()
      bar.FillColor(MagickColors.Yellow).Rectangle(5, 5, 40, 15).Draw(img)
      If change IsNot Nothing Then change(img)
      img.Write(file)
    End Using
    Return file
  End Function
End Class
