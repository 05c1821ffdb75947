' Pairs a block's object id with a dictionary of string attribute values keyed by string.
Imports Autodesk.AutoCAD.DatabaseServices

Public Class BlockInfo
    Public Property BlockId As ObjectId
    Public Property Attributes As New Dictionary(Of String, String)
End Class
