Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput

''' <summary>
''' The active document of the host and transactions on drawings.
''' </summary>
Public Class Commons1
    ''' <summary>The active document, Nothing when none is open.</summary>
    Public Shared Function ThisDocument() As Document
        Return Application.DocumentManager.MdiActiveDocument
    End Function

    Public Shared Function ThisEditor() As Editor
        Return ThisDocument().Editor
    End Function

    Public Shared Function ThisDatabase() As Database
        Return ThisDocument().Database
    End Function

    ''' <summary>The file of the database, of the active document's when Nothing.</summary>
    Public Shared Function ThisFileName(ByVal data As Database) As String
        If data Is Nothing Then Return ThisDocument().Name
        Return data.Filename
    End Function

    ''' <summary>A new transaction on the database, on the active document's when Nothing.</summary>
    Public Shared Function NewTrans(ByVal data As Database) As Transaction
        If data Is Nothing Then data = ThisDatabase()
        Return data.TransactionManager.StartTransaction()
    End Function
End Class
