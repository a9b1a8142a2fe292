Imports Newtonsoft.Json
Imports System.IO

''' <summary>
''' JSON is what carries profiles: GetInstance and Save in the collection below, and Import, all go
''' through Json.NET.
''' </summary>
<Serializable()>
Public Class AutoSelectProfile
    Public Property Name As String
    ''' <summary>
    ''' Stored and round-tripped as given; the editor test sets it to 3 and later 4 and reads the
    ''' same value back from the file.
    ''' </summary>
    Public Property SortOrder As Integer
    Public Property Sorts As AutoSelectSortFieldCollection

    ''' <summary>
    ''' Any parse exception is turned into Nothing, which callers treat as invalid input.
    ''' </summary>
    Public Shared Function Import(data As String) As AutoSelectProfile
        Try
            ' Truncated input such as {"Name": throws inside Json.NET and lands in the Catch
            ' below.
            Return JsonConvert.DeserializeObject(Of AutoSelectProfile)(data)
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

End Class

Public Class AutoSelectProfileCollection
    Inherits List(Of AutoSelectProfile)

    ''' <summary>
    ''' Each call reads the file again, so callers get a new list each time; with no file the list
    ''' is simply empty.
    ''' </summary>
    Public Shared Function GetInstance() As AutoSelectProfileCollection
        ' Read from and saved to the working folder, beside testprofiles.json.
        If IO.File.Exists("autoselectprofiles.json") Then
            Dim json As String = File.ReadAllText("autoselectprofiles.json")
            Return JsonConvert.DeserializeObject(Of AutoSelectProfileCollection)(json)
        Else
            Return New AutoSelectProfileCollection()
        End If
    End Function

    Public Sub Save()
        ' The whole collection is written at once and replaces any earlier file.
        Dim json As String = JsonConvert.SerializeObject(Me, Formatting.Indented)
        File.WriteAllText("autoselectprofiles.json", json)
    End Sub

End Class

<Serializable()>
Public Class AutoSelectSortField
    Public Property FieldName As String
    Public Property Descending As Boolean
End Class

<Serializable()>
Public Class AutoSelectSortFieldCollection
    Inherits List(Of AutoSelectSortField)
End Class
