Imports Autodesk.AutoCAD.DatabaseServices

''' <summary>
''' The texts of attributes: field and format codes, writing a value, and the attribute set of a
''' block reference against its definition.
''' </summary>
Public Class AcadAttributeCommons

    ' MText formatting codes; a paragraph break (\P) alone is no format, a cell shows it as a line break.
    Private Shared ReadOnly formatCodes As New Regex("(?<!\\)\\(?:[LlOoKk]|[ACcFfHhQqTtWwp][^;]*;|S[^;]*;)|(?<!\\)[{}]")

    ''' <summary>True when the text holds field codes (%&lt;\...&gt;%).</summary>
    Public Shared Function TextStringHasFields(ByVal text As String) As Boolean
        Return Not String.IsNullOrEmpty(text) AndAlso text.Contains("%<\") AndAlso text.Contains(">%")
    End Function

    ''' <summary>True when the text holds MText formatting codes (font, height, colour, stacking ...).</summary>
    Public Shared Function TextStringHasFormat(ByVal text As String) As Boolean
        Return Not String.IsNullOrEmpty(text) AndAlso formatCodes.IsMatch(text)
    End Function

    ''' <summary>
    ''' A number typed with thousands separators loses them, e.g. "1,234.5" becomes "1234.5" (with
    ''' the current culture's separators); any other text stays as it is.
    ''' </summary>
    Public Shared Function FixThousandsString(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Dim nf As Globalization.NumberFormatInfo = Globalization.CultureInfo.CurrentCulture.NumberFormat
        Dim grouped As String = "^-?\d{1,3}(" & Regex.Escape(nf.NumberGroupSeparator) & "\d{3})+(" & Regex.Escape(nf.NumberDecimalSeparator) & "\d+)?$"
        If Regex.IsMatch(value, grouped) Then Return value.Replace(nf.NumberGroupSeparator, "")
        Return value
    End Function

    ''' <summary>
    ''' Writes the text into the attribute: an MText attribute takes it as its contents; in a
    ''' single-line one field codes become a field unless asPlainText.
    ''' </summary>
    Public Shared Sub SetTextForAttribute(ByVal attref As AttributeReference, ByVal text As String, ByVal tr As Transaction, ByVal asPlainText As Boolean)
        If attref.IsMTextAttribute Then
            Dim mt As MText = attref.MTextAttribute
            mt.Contents = text
            attref.MTextAttribute = mt
            attref.UpdateMTextAttribute()
        ElseIf TextStringHasFields(text) AndAlso Not asPlainText Then
            Dim fld As New Field(text)
            attref.SetField(fld)
            tr.AddNewlyCreatedDBObject(fld, True)
        Else
            attref.TextString = text
        End If
    End Sub

    ''' <summary>
    ''' The attribute definition of the reference's block for the attribute: of its tag, the n-th
    ''' for the n-th attribute of that tag; Nothing when the block has none of that tag.
    ''' </summary>
    Public Shared Function FindAttributeDef(ByVal attref As AttributeReference, ByVal bref As BlockReference, ByVal mDwg As AcadDrawing) As AttributeDefinition
        Dim tr As Transaction = mDwg.Transaction
        Dim defs As List(Of AttributeDefinition) = AttributeDefinitions(DirectCast(tr.GetObject(bref.BlockTableRecord, OpenMode.ForRead), BlockTableRecord), tr).
            FindAll(Function(d) String.Equals(d.Tag, attref.Tag, StringComparison.OrdinalIgnoreCase))
        If defs.Count = 0 Then Return Nothing
        Dim n As Integer = 0
        For Each id As ObjectId In bref.AttributeCollection
            If id = attref.ObjectId Then Exit For
            If String.Equals(DirectCast(tr.GetObject(id, OpenMode.ForRead), AttributeReference).Tag, attref.Tag, StringComparison.OrdinalIgnoreCase) Then n += 1
        Next
        Return defs(Math.Min(n, defs.Count - 1))
    End Function

    ''' <summary>The attribute definitions of a block that its references hold (constant ones aside), in order.</summary>
    Public Shared Function AttributeDefinitions(ByVal bdef As BlockTableRecord, ByVal tr As Transaction) As List(Of AttributeDefinition)
        Dim defs As New List(Of AttributeDefinition)
        For Each id As ObjectId In bdef
            Dim def As AttributeDefinition = TryCast(tr.GetObject(id, OpenMode.ForRead), AttributeDefinition)
            If def IsNot Nothing AndAlso Not def.Constant Then defs.Add(def)
        Next
        Return defs
    End Function

    ''' <summary>
    ''' Makes the attributes of the reference match its definition: the definitions' attributes in
    ''' their order and kind, each keeping the value (fields and formats too) of the reference's
    ''' attribute of that tag; attributes of tags the definition lacks are erased. A reference that
    ''' matches already is left as it is. The places come from the definition unless keepPositions.
    ''' </summary>
    Public Shared Sub AttributesSYNC(ByVal bdef As BlockTableRecord, ByVal bref As BlockReference, ByVal tr As Transaction, ByVal keepPositions As Boolean)
        Dim defs As List(Of AttributeDefinition) = AttributeDefinitions(bdef, tr)
        Dim olds As New List(Of AttributeReference)
        For Each id As ObjectId In bref.AttributeCollection
            If Not id.IsErased Then olds.Add(DirectCast(tr.GetObject(id, OpenMode.ForRead), AttributeReference))
        Next
        If olds.Count = defs.Count AndAlso Enumerable.Range(0, defs.Count).All(Function(i) String.Equals(olds(i).Tag, defs(i).Tag, StringComparison.OrdinalIgnoreCase) AndAlso olds(i).IsMTextAttribute = defs(i).IsMTextAttributeDefinition) Then Exit Sub

        bref.UpgradeOpen()
        For Each old As AttributeReference In olds
            old.UpgradeOpen()
            old.Erase()
        Next
        For Each def As AttributeDefinition In defs
            Dim attref As New AttributeReference()
            attref.SetAttributeFromBlock(def, bref.BlockTransform)
            bref.AttributeCollection.AppendAttribute(attref)
            tr.AddNewlyCreatedDBObject(attref, True)
            Dim old As AttributeReference = olds.FirstOrDefault(Function(a) String.Equals(a.Tag, def.Tag, StringComparison.OrdinalIgnoreCase))
            If old Is Nothing Then Continue For
            olds.Remove(old)
            SetTextForAttribute(attref, If(old.IsMTextAttribute, old.MTextAttribute.getMTextWithFieldCodes, old.getTextWithFieldCodes), tr, False)
            If keepPositions Then attref.Position = old.Position
        Next
    End Sub
End Class
