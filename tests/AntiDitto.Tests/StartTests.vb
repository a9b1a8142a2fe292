Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices

Public Class StartTests
  Inherits TestSupport

  <Fact>
  Public Sub StartShowsMainFormWithTestProfilesOfWorkingFolder()
    ' A first run, with no test profile yet, leaves Start and processing off.
    Dim firstRun = ShowMain()
    ' Or on Booleans evaluates all three, so the check fails if any one of the buttons is enabled.
    Assert.False(firstRun.cmdStart.Enabled Or firstRun.cmdProcessKeeps.Enabled Or firstRun.cmdProcessDiscards.Enabled)
    firstRun.Dispose()

    ' The profiles are written out of order, Second before First, so the expected order below can
    ' only come from SortOrder.
    File.WriteAllText("testprofiles.json", "[{""Name"":""Second"",""SortOrder"":2,""Tests"":[]},{""Name"":""First"",""SortOrder"":1,""Tests"":[]}]")
    File.WriteAllText("autoselectprofiles.json", "[{""Name"":""Newest"",""Sorts"":[]}]")

    Dim app As New Global.AntiDitto.My.MyApplication()
    ' OnCreateMainForm is protected, so reflection calls it, as start-up would, to set MainForm
    ' without running a message loop.
    GetType(Global.AntiDitto.My.MyApplication).GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, Nothing)
    Dim main As frmMain = GetType(WindowsFormsApplicationBase).GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(app)
    main.Show()

    Assert.Equal({"First", "Second"}, main.lstTestProfile.Items.Cast(Of TestProfile).Select(Function(p) p.Name))
    ' The profile with the lowest SortOrder is selected, and that selection is what enables Start.
    Assert.Equal("First", CType(main.lstTestProfile.SelectedItem, TestProfile).Name)
    Assert.True(main.cmdStart.Enabled)
    Assert.Equal("Newest", main.lstKeepCriteria.Items.Cast(Of AutoSelectProfile).Single().Name)
    ' The auto-select profile is listed, but none is chosen.
    Assert.Null(main.lstKeepCriteria.SelectedItem)
  End Sub
End Class
