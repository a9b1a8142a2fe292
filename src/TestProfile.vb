' Stores named test profiles as JSON and turns their saved definitions into runnable comparisons.
' A profile holds definitions, each a test type name plus string parameters, and ToImageTests maps
' them to IImageTest objects. The collection reads and rewrites the whole testprofiles.json, a
' path relative to the working directory, so changes go load, modify, Save.
Imports Newtonsoft.Json
Imports System.IO

<Serializable()>
Public Class TestProfile
    Public Property Name As String
    Public Property Description As String
    Public Property Tests As TestProfileTestDefinitionCollection
    Public Property SortOrder As Integer

    ''' <summary>
    ''' Any deserialization failure is swallowed and yields Nothing, which callers treat as invalid
    ''' input.
    ''' </summary>
    Public Shared Function Import(data As String) As TestProfile
        Try
            Return JsonConvert.DeserializeObject(Of TestProfile)(data)
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

End Class

Public Class TestProfileCollection
    Inherits List(Of TestProfile)

    ''' <summary>
    ''' A missing file gives an empty list, but unreadable or malformed JSON is not caught here and
    ''' throws.
    ''' </summary>
    Public Shared Function GetInstance() As TestProfileCollection
        If IO.File.Exists("testprofiles.json") Then
            Dim json As String = File.ReadAllText("testprofiles.json")
            Return JsonConvert.DeserializeObject(Of TestProfileCollection)(json)
        Else
            Return New TestProfileCollection()
        End If
    End Function

    ''' <summary>
    ''' Overwrites the whole file with this list, so entries not loaded into this instance are lost.
    ''' </summary>
    Public Sub Save()
        Dim json As String = JsonConvert.SerializeObject(Me, Formatting.Indented)
        File.WriteAllText("testprofiles.json", json)
    End Sub

End Class


<Serializable()>
Public Class TestProfileTestDefinition
    Public Property TestType As String
    Public Property TestParameters As String()
End Class

<Serializable()>
Public Class TestProfileTestDefinitionCollection
    Inherits List(Of TestProfileTestDefinition)

    Public Function ToImageTests() As IImageTest()
        Dim tests As New List(Of IImageTest)()
        For Each def As TestProfileTestDefinition In Me
            ' Unrecognized type names add nothing. Parameterized types read only the first
            ' parameter, so Threshold Compare with ["10"] becomes TestThreshold(10), while a
            ' missing or non-numeric value throws.
            Select Case def.TestType
                Case "Exact Compare"
                    tests.Add(New TestExact)
                Case "Visual Compare"
                    tests.Add(New TestVisualCompare(CDbl(def.TestParameters(0))))
                Case "Colorless Compare"
                    tests.Add(New TestColorlessCompare(CDbl(def.TestParameters(0))))
                Case "Threshold Compare"
                    tests.Add(New TestThreshold(CInt(def.TestParameters(0))))
                Case "Rotated Compare"
                    tests.Add(New TestRotated(CDbl(def.TestParameters(0))))
            End Select
        Next

        Return tests.ToArray()
    End Function

End Class
