''' <summary>
''' Dialog that takes pasted JSON and appends it as either a test profile or an auto-select profile,
''' chosen by the ProfileType passed to the constructor. The constructor uses the designed caption
''' as a format string and fills it with that type's name. On Import, the matching routine parses
''' the text box. If parsing yields Nothing, it shows a message and the dialog stays open for
''' correction. Otherwise it loads the stored collection, adds the profile, saves, and the dialog
''' closes with DialogResult OK. For test profiles nothing checks duplicates, so importing the same
''' JSON twice stores two entries. Cancel just closes.
''' </summary>
Public Class frmProfileImport

    Public Enum ProfileType
        Test
        AutoSelect
    End Enum

    Private _importType As ProfileType

    Public Sub New(importType As ProfileType)
        InitializeComponent()
        _importType = importType
        Text = String.Format(Text, _importType)
    End Sub


    Private Sub frmProfileImport_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub cmdImport_Click(sender As Object, e As EventArgs) Handles cmdImport.Click
        Dim success As Boolean
        Select Case _importType
            Case ProfileType.Test
                success = ImportTestProfile()
            Case ProfileType.AutoSelect
                success = ImportAutoSelectProfile()
        End Select

        If success Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Function ImportTestProfile() As Boolean
        Dim tp As TestProfile = TestProfile.Import(txtImport.Text)
        If tp Is Nothing Then
            MsgBox("The JSON was not in a valid structure for import.  Verify the text for correctness.")
            Return False
        Else
            Dim tpc As TestProfileCollection = TestProfileCollection.GetInstance()
            tpc.Add(tp)
            tpc.Save()
            Return True
        End If
    End Function

    Private Function ImportAutoSelectProfile() As Boolean
        Dim asp As AutoSelectProfile = AutoSelectProfile.Import(txtImport.Text)
        If asp Is Nothing Then
            MsgBox("The JSON was not in a valid structure for import.  Verify the text for correctness.")
            Return False
        Else
            Dim aspc As AutoSelectProfileCollection = AutoSelectProfileCollection.GetInstance()
            aspc.Add(asp)
            aspc.Save()
            Return True
        End If
    End Function
End Class
