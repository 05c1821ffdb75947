' Persists batch attribute-edit settings as JSON documents. Each BatchAttEditDocument holds one
' DocBAE_Data, which Read loads, Write saves, ToString renders and SetDataFromJson replaces.
' BatchAttEditDocuments is the collection: it creates these documents through NewDoc0 and exposes
' the active one.
Imports ObroTix

Namespace BatchAttEditDocs
Friend Class BatchAttEditDocument
    Inherits _lorrefenAppForm.Document0

    Public Data As DocBAE_Data

    Friend Sub New(ByVal filepath As String, ByVal parent As BatchAttEditDocuments)
        MyBase.New(filepath, parent, False)
        ' If the base constructor left Data unassigned, a default instance is created so callers
        ' can read settings without a null check.
        If Data Is Nothing Then
            Data = New DocBAE_Data()
        End If
    End Sub

    Protected Overrides Function Read(filepath As String) As Boolean
        Data = _lorrefenAppForm.Json.JsonSerialize_New(GetType(DocBAE_Data), filepath, Nothing)
        Return True
    End Function

    Protected Overrides Function Write(newfilelocation As String) As Boolean
        _lorrefenAppForm.Json.JsonSerialize_ToFile(Data, GetType(DocBAE_Data), newfilelocation, False)
        Return True
    End Function

    Public Overrides Function ToString() As String
        Return _lorrefenAppForm.Json.JsonSerialize_ToString(Data, GetType(DocBAE_Data))
    End Function

    ''' <summary>
    ''' A null result or any parse exception falls back to a default DocBAE_Data, so Data is never
    ''' left Nothing by this method.
    ''' </summary>
    Public Sub SetDataFromJson(json As String)
        Try
            Data = _lorrefenAppForm.Json.JsonSerialize_New(GetType(DocBAE_Data), Nothing, json)
            If Data Is Nothing Then
                Data = New DocBAE_Data()
            End If
        Catch
            Data = New DocBAE_Data()
        End Try
    End Sub

End Class

Friend Class BatchAttEditDocuments
    Inherits _lorrefenAppForm.Document0s(Of BatchAttEditDocument)

    Public Sub New()
        MyBase.New(True, {Localization.StringTable.CachedText266()}, False)
    End Sub

    Protected Overrides Function NewDoc0(filepath As String, parent As _lorrefenAppForm.Document0s(Of BatchAttEditDocument), Optional lock As Boolean = False) As BatchAttEditDocument
        ' The collection passes itself as parent, and the lock argument is not forwarded.
        Return New BatchAttEditDocument(filepath, Me)
    End Function

    Private Property CurrentDocument As BatchAttEditDocument
        Get
            Return MyBase.ActiveDocument
        End Get
        Set(value As BatchAttEditDocument)
            MyBase.ActiveDocument = value
        End Set
    End Property

End Class
End Namespace
