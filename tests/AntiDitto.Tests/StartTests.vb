Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices

Public Class StartTests
  Inherits TestSupport

  <Fact>
  Public Sub StartShowsMainFormWithTestProfilesOfWorkingFolder()
    WriteTestProfiles("[{""Name"":""Second"",""SortOrder"":2,""Tests"":[]},{""Name"":""First"",""SortOrder"":1,""Tests"":[]}]")

    Dim app As New Global.AntiDitto.My.MyApplication()
    GetType(Global.AntiDitto.My.MyApplication).GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, Nothing)
    Dim main As frmMain = GetType(WindowsFormsApplicationBase).GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(app)
    main.Show()

    Assert.Equal({"First", "Second"}, main.lstTestProfile.Items.Cast(Of TestProfile).Select(Function(p) p.Name))
    Assert.Equal("First", CType(main.lstTestProfile.SelectedItem, TestProfile).Name)
    Assert.True(main.cmdStart.Enabled)
  End Sub
End Class
