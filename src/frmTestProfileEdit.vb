''' <summary>
''' Edits the shared collection of test profiles as a list plus a detail panel. Changing the
''' selection first writes the grid rows back into the profile being left, then makes the new
''' selection current and loads its fields and test rows. The name and description are written back
''' on validation, and the sort order on each value change. Deleting removes the profile from both
''' the collection and the list, and closing flushes the grid once more before saving the whole
''' collection.
''' </summary>
Public Class frmTestProfileEdit
    Private profiles As TestProfileCollection
    Private currentProfile As TestProfile
    Private types As List(Of String)

    Public Sub New()
        InitializeComponent()

        profiles = TestProfileCollection.GetInstance()
        types = New List(Of String)

        ' The blank first entry lets a row have no test type, and PopulateTestDefs skips such
        ' rows.
        types.Add("")
        types.Add("Exact Compare")
        types.Add("Visual Compare")
        types.Add("Colorless Compare")
        types.Add("Threshold Compare")
        types.Add("Rotated Compare")
        ' Mono's combo cells show and edit only Items, not a DataSource.
        colTestType.Items.AddRange(types.ToArray())
    End Sub

    Private Sub frmTestProfileEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        For Each p In profiles
            lstProfiles.Items.Add(p)
        Next

        ' AddNew may have set this before the form loads; selecting it raises
        ' SelectedIndexChanged, which fills the fields.
        If (currentProfile IsNot Nothing) Then
            lstProfiles.SelectedItem = currentProfile
        End If
    End Sub

    Private Sub lstProfiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstProfiles.SelectedIndexChanged
        ' This must run before currentProfile changes, because it copies the grid into the profile
        ' being left. If the order were swapped, the old rows would overwrite the newly selected
        ' profile's tests.
        PopulateTestDefs()
        currentProfile = CType(lstProfiles.SelectedItem, TestProfile)
        FillFields()
    End Sub

    Private Sub lstProfiles_KeyUp(sender As Object, e As KeyEventArgs) Handles lstProfiles.KeyUp
        If (e.KeyCode = Keys.Delete AndAlso lstProfiles.SelectedItem IsNot Nothing) Then
            profiles.Remove(CType(lstProfiles.SelectedItem, TestProfile))
            lstProfiles.Items.Remove(lstProfiles.SelectedItem)
        End If
    End Sub

    Private Sub txtName_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtName.Validating
        ' Cancelling keeps focus in the box, so an empty name never reaches Validated and the
        ' profile keeps its previous name.
        If String.IsNullOrEmpty(txtName.Text) Then e.Cancel = True
    End Sub

    Private Sub txtName_Validated(sender As Object, e As EventArgs) Handles txtName.Validated
        If currentProfile IsNot Nothing Then currentProfile.Name = txtName.Text
    End Sub

    Private Sub txtDescription_Validated(sender As Object, e As EventArgs) Handles txtDescription.Validated
        If currentProfile IsNot Nothing Then currentProfile.Description = txtDescription.Text
    End Sub

    Private Sub txtSortOrder_ValueChanged(sender As Object, e As EventArgs) Handles txtSortOrder.ValueChanged
        If currentProfile IsNot Nothing Then currentProfile.SortOrder = CInt(txtSortOrder.Value)
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        ' Grid edits reach a profile only on a selection change or here, so this captures the last
        ' profile's rows before saving.
        PopulateTestDefs()

        profiles.Save()

        Me.Close()
    End Sub

    Private Sub mnuProfiles_Opening(sender As Object, e As ComponentModel.CancelEventArgs) Handles mnuProfiles.Opening
        mnuDelete.Enabled = (Not lstProfiles.SelectedItem Is Nothing)
    End Sub

    Private Sub mnuDelete_Click(sender As Object, e As EventArgs) Handles mnuDelete.Click
        If (lstProfiles.SelectedItem IsNot Nothing) Then
            profiles.Remove(CType(lstProfiles.SelectedItem, TestProfile))
            lstProfiles.Items.Remove(lstProfiles.SelectedItem)
        End If
    End Sub

    Public Sub AddNew()
        currentProfile = New TestProfile()
        currentProfile.Name = "New Profile"

        profiles.Add(currentProfile)

        ' With the list disabled, no selection change can replace the new current profile.
        lstProfiles.Enabled = False

    End Sub

    Private Sub FillFields()
        If (currentProfile Is Nothing) Then
            txtName.Enabled = False
            txtDescription.Enabled = False
            txtSortOrder.Enabled = False
            dgTests.Enabled = False
        Else
            txtName.Enabled = True
            txtDescription.Enabled = True
            txtSortOrder.Enabled = True
            dgTests.Enabled = True

            txtName.Text = currentProfile.Name
            txtDescription.Text = currentProfile.Description
            txtSortOrder.Value = currentProfile.SortOrder
            dgTests.Rows.Clear()

            If (currentProfile.Tests IsNot Nothing) Then
                For Each t In currentProfile.Tests
                    ' The parameters are joined into one cell, so {"10","20"} shows as "10;20",
                    ' and PopulateTestDefs splits it on the same character.
                    dgTests.Rows.Add(t.TestType, Join(t.TestParameters, ";"))
                Next
            End If
            ' Under Mono the cell already in edit mode would otherwise keep showing no type.
            dgTests.RefreshEdit()
        End If

    End Sub

    Private Sub PopulateTestDefs()
        Dim tests As New TestProfileTestDefinitionCollection()
        Dim td As TestProfileTestDefinition

        If (currentProfile IsNot Nothing) Then
            For Each d As DataGridViewRow In dgTests.Rows
                ' EditedFormattedValue includes an edit not yet committed, so text still being
                ' typed is captured. Rows with no type are dropped, including the grid's blank new
                ' row.
                If Not String.IsNullOrEmpty(CStr(d.Cells(0).EditedFormattedValue)) Then
                    td = New TestProfileTestDefinition()
                    td.TestType = CStr(d.Cells(0).EditedFormattedValue)
                    td.TestParameters = CStr(d.Cells(1).EditedFormattedValue).Split(";"c)
                    tests.Add(td)
                End If
            Next
            ' The profile's test list is replaced, not merged.
            currentProfile.Tests = tests
        End If
    End Sub
End Class
