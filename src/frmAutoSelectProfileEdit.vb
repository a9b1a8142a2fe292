''' <summary>
''' Edits the shared profile collection. The list shows every profile; on each selection change, the
''' grid's rows are first written back into the profile being left, and then the chosen profile is
''' loaded into the name box, sort-order control and sort grid. Name and sort-order edits go
''' straight to the current profile. Sort rows are copied back only on a selection change and on
''' close, which also saves the collection. The Load handler lists and selects a profile from AddNew
''' only if AddNew runs before the form is shown.
''' </summary>
Public Class frmAutoSelectProfileEdit

#Region "Member Vars"
    Private profiles As AutoSelectProfileCollection
    Private currentProfile As AutoSelectProfile
    Private fieldNames As List(Of String)
#End Region

#Region "Constructors"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        profiles = AutoSelectProfileCollection.GetInstance()
        fieldNames = New List(Of String)
        With fieldNames
            ' The blank first entry lets a row have no field, and PopulateSorts drops such rows.
            .Add("")
            .Add("File name")
            .Add("Folder name")
            .Add("Full path")
            .Add("File date")
            .Add("File size")
            .Add("Image width")
            .Add("Image height")
            .Add("Image size")
            .Add("Image quality")
        End With
        ' Mono's combo cells show and edit only Items, not a DataSource.
        colFieldName.Items.AddRange(fieldNames.ToArray())
    End Sub
#End Region

#Region "Form Events"
    Private Sub frmAutoSelectProfileEdit_Load(sender As Object, e As EventArgs) Handles Me.Load
        For Each profile As AutoSelectProfile In profiles
            lstProfiles.Items.Add(profile)
        Next
        If currentProfile IsNot Nothing Then
            lstProfiles.SelectedItem = currentProfile
        End If
    End Sub

    Private Sub lstProfiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstProfiles.SelectedIndexChanged
        ' PopulateSorts runs before currentProfile is reassigned, so the grid's rows are stored in
        ' the profile being left rather than in the newly selected one.
        PopulateSorts()
        currentProfile = lstProfiles.SelectedItem
        FillFields()
    End Sub

    Private Sub lstProfiles_KeyUp(sender As Object, e As KeyEventArgs) Handles lstProfiles.KeyUp
        If e.KeyCode = Keys.Delete AndAlso lstProfiles.SelectedItem IsNot Nothing Then
            profiles.Remove(lstProfiles.SelectedItem)
            ' The collection is updated before the list, because removing the list item changes
            ' SelectedItem and the collection would then get the wrong object.
            lstProfiles.Items.Remove(lstProfiles.SelectedItem)
        End If
    End Sub

    Private Sub txtName_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtName.Validating
        If String.IsNullOrEmpty(txtName.Text) Then
            ' Cancelling keeps focus in the box, so an empty name never reaches Validated and is
            ' never written to the profile.
            e.Cancel = True
        End If
    End Sub

    Private Sub txtName_Validated(sender As Object, e As EventArgs) Handles txtName.Validated
        If currentProfile IsNot Nothing Then currentProfile.Name = txtName.Text
    End Sub

    Private Sub txtSortOrder_ValueChanged(sender As Object, e As EventArgs) Handles txtSortOrder.ValueChanged
        If currentProfile IsNot Nothing Then currentProfile.SortOrder = txtSortOrder.Value
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        ' Sort rows edited since the last selection change exist only in the grid, so they are
        ' copied back before saving.
        PopulateSorts()
        profiles.Save()
        Me.Close()
    End Sub

    Private Sub mnuProfiles_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles mnuProfiles.Opening
        mnuDelete.Enabled = lstProfiles.SelectedItem IsNot Nothing
    End Sub

    Private Sub mnuDelete_Click(sender As Object, e As EventArgs) Handles mnuDelete.Click
        If lstProfiles.SelectedItem IsNot Nothing Then
            profiles.Remove(lstProfiles.SelectedItem)
            lstProfiles.Items.Remove(lstProfiles.SelectedItem)
        End If
    End Sub
#End Region

#Region "Methods"
    Public Sub AddNew()
        currentProfile = New AutoSelectProfile
        currentProfile.Name = "New Profile"
        profiles.Add(currentProfile)
        ' The list stays disabled so that a selection change cannot move the editor off the new,
        ' unsaved profile.
        lstProfiles.Enabled = False
    End Sub

    Private Sub FillFields()
        ' With no profile, the inputs are only disabled; their previous contents stay visible.
        If currentProfile Is Nothing Then
            txtName.Enabled = False
            txtSortOrder.Enabled = False
            dgSorts.Enabled = False
            Return
        End If
        txtName.Enabled = True
        txtSortOrder.Enabled = True
        dgSorts.Enabled = True

        txtName.Text = currentProfile.Name
        txtSortOrder.Value = currentProfile.SortOrder

        ' Each row holds a field name and a descending flag, matching cells 0 and 1 as read by
        ' PopulateSorts.
        dgSorts.Rows.Clear()
        If currentProfile.Sorts IsNot Nothing Then
            For Each sort As AutoSelectSortField In currentProfile.Sorts
                dgSorts.Rows.Add(New Object() {sort.FieldName, sort.Descending})
            Next
        End If
        ' Under Mono the cell already in edit mode would otherwise keep showing, and save, no field.
        dgSorts.RefreshEdit()
    End Sub

    Private Sub PopulateSorts()
        Dim sortFields As New AutoSelectSortFieldCollection()
        Dim sort As AutoSelectSortField
        If currentProfile IsNot Nothing Then
            For Each row As DataGridViewRow In dgSorts.Rows
                ' EditedFormattedValue includes a value still being edited. For example, rows
                ' ("File size", True) and ("", False) yield one sort field.
                If Not String.IsNullOrEmpty(row.Cells(0).EditedFormattedValue) Then
                    sort = New AutoSelectSortField()
                    sort.FieldName = row.Cells(0).EditedFormattedValue
                    sort.Descending = row.Cells(1).EditedFormattedValue
                    sortFields.Add(sort)
                End If
            Next
            ' The collection is replaced as a whole and keeps the grid's row order; with no
            ' current profile, nothing is written.
            currentProfile.Sorts = sortFields
        End If
    End Sub
#End Region

End Class
