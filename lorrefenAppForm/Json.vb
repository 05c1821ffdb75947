Imports Newtonsoft.Json

''' <summary>
''' JSON reading and writing of the documents' data, through Newtonsoft.Json.
''' </summary>
Public Class Json
    Private Sub New()
    End Sub

    ''' <summary>
    ''' A new object of type t from the file at filepath, or from JsonString when filepath is
    ''' Nothing or empty.
    ''' </summary>
    Public Shared Function JsonSerialize_New(t As Type, filepath As String, JsonString As String) As Object
        If filepath <> "" Then JsonString = IO.File.ReadAllText(filepath)
        Return JsonConvert.DeserializeObject(JsonString, t)
    End Function

    Public Shared Sub JsonSerialize_ToFile(obj As Object, t As Type, filepath As String, Indented As Boolean)
        IO.File.WriteAllText(filepath, JsonSerialize_ToString(obj, t, Indented))
    End Sub

    Public Shared Function JsonSerialize_ToString(obj As Object, t As Type, Optional Indented As Boolean = False) As String
        Return JsonConvert.SerializeObject(obj, t, If(Indented, Formatting.Indented, Formatting.None), Nothing)
    End Function
End Class
