Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.DatabaseServices

''' <summary>
''' A drawing's database as seen through one transaction: its open document, its blocks, layouts
''' and layers.
''' </summary>
Public Class AcadDrawing
    Public ReadOnly Property Database As Database
    Public ReadOnly Property Transaction As Transaction

    Public Sub New(ByVal data As Database, ByVal tran As Transaction)
        Database = data
        Transaction = tran
    End Sub

    ''' <summary>The open document whose database this is; Nothing when the drawing is not open in the editor.</summary>
    Public ReadOnly Property Document As Document
        Get
            For Each doc As Document In Application.DocumentManager
                If doc.Database Is Database Then Return doc
            Next
            Return Nothing
        End Get
    End Property

    Public Function Blocks(ByVal mode As OpenMode) As BlockTable
        Return DirectCast(Transaction.GetObject(Database.BlockTableId, mode), BlockTable)
    End Function

    Public Function Layouts(ByVal mode As OpenMode) As DBDictionary
        Return DirectCast(Transaction.GetObject(Database.LayoutDictionaryId, mode), DBDictionary)
    End Function

    Public Function Layers(ByVal mode As OpenMode) As LayerTable
        Return DirectCast(Transaction.GetObject(Database.LayerTableId, mode), LayerTable)
    End Function
End Class

''' <summary>
''' A block reference in its drawing.
''' </summary>
Public Class AcadBlockReference
    Public ReadOnly Property BlockReference As BlockReference
    Public ReadOnly Property Drawing As AcadDrawing

    Public Sub New(ByVal bref As BlockReference, ByVal dwg As AcadDrawing)
        BlockReference = bref
        Drawing = dwg
    End Sub

    ''' <summary>The name of its block, or of the dynamic block behind an anonymous one.</summary>
    Public Function EffectiveName() As String
        Return DirectCast(Drawing.Transaction.GetObject(BlockReference.DynamicBlockTableRecord, OpenMode.ForRead), BlockTableRecord).Name
    End Function

    ''' <summary>
    ''' The dynamic property of that name, Nothing when it has none. Given a value, the property is
    ''' set to it first; an angle is given in degrees.
    ''' </summary>
    Public Function GetDynProp(ByVal name As String, Optional ByVal value As Object = Nothing) As DynamicBlockReferenceProperty
        For Each dp As DynamicBlockReferenceProperty In BlockReference.DynamicBlockReferencePropertyCollection
            If dp.PropertyName <> name Then Continue For
            If value IsNot Nothing Then
                If dp.UnitsType = DynamicBlockReferencePropertyUnitsType.Angular Then value = CDbl(value) * Math.PI / 180
                dp.Value = value
            End If
            Return dp
        Next
        Return Nothing
    End Function
End Class
