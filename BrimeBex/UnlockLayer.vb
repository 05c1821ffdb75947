Imports Autodesk.AutoCAD.DatabaseServices

''' <summary>
''' Unlocks the layers of the objects to be written, so that they can be opened for write, and
''' locks them again.
''' </summary>
Public Class UnlockLayer
    Private ReadOnly unlocked As New List(Of LayerTableRecord)

    ''' <summary>Unlocks the layer of the entity (of a block reference, also of its attributes).</summary>
    Public Sub Unlock(ByVal ent As Entity, ByVal tr As Transaction)
        Dim layer As LayerTableRecord = DirectCast(tr.GetObject(ent.LayerId, OpenMode.ForRead), LayerTableRecord)
        If layer.IsLocked Then
            layer.UpgradeOpen()
            layer.IsLocked = False
            unlocked.Add(layer)
        End If
        Dim bref As BlockReference = TryCast(ent, BlockReference)
        If bref Is Nothing Then Exit Sub
        For Each id As ObjectId In bref.AttributeCollection
            Unlock(DirectCast(tr.GetObject(id, OpenMode.ForRead), Entity), tr)
        Next
    End Sub

    ''' <summary>Locks again the layers that Unlock unlocked.</summary>
    Public Sub Relock()
        For Each layer As LayerTableRecord In unlocked
            layer.IsLocked = True
        Next
        unlocked.Clear()
    End Sub
End Class
