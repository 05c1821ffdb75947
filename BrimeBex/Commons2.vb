Imports Autodesk.AutoCAD.DatabaseServices

''' <summary>
''' Objects of a drawing found by their handles.
''' </summary>
Public Class Commons2
    ''' <summary>The object of a handle (hex) in the drawing, Nothing when there is none.</summary>
    Public Shared Function Handent(ByVal handle As String, ByVal dwg As AcadDrawing) As DBObject
        Try
            Dim id As ObjectId = dwg.Database.GetObjectId(False, New Handle(Convert.ToInt64(handle, 16)), 0)
            If id.IsErased Then Return Nothing
            Return dwg.Transaction.GetObject(id, OpenMode.ForRead)
        Catch
            Return Nothing
        End Try
    End Function
End Class
