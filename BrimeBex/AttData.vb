Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Toolbox


''' <summary>
''' Holds one grid cell's value for a block reference. mValue is the value stored in the drawing and
''' editedvalue is the pending edit; the edit is cleared back to Nothing once it is applied or
''' undone.
''' </summary>
Public Class AttData
    Public parent As BrefData
    Public tag As String
    Public prompt As String
    Public tagsuffix As String
    Public layer As String
    Protected mValue As String
    Protected mtextCode As String
    Protected editedvalue As String
    ''' <summary>
    ''' When value is modified, if the new value is keeping the fields then hold here a copy of the field
    ''' so when applied into drawing the field is keeped by updating the text string
    ''' </summary>
    Public editedmtextcode As String
    Protected Friend mCell As DataGridViewCell
    Public isMultilines As Boolean

    Public handle As Handle

    ''' <summary>
    ''' true if value is propulated of fields codes (evaluatable data)
    ''' </summary>
    Public hasFields As Boolean
    ''' <summary>
    ''' true if TextString includes any formating code for the tag (like a ratio for double, etc...)
    ''' </summary>
    Public hasformat As Boolean

    ''' <summary>
    ''' List of values allowed. List to use to update Dyn Props in DynamicBlocks. Used for Lists showing
    ''' </summary>
    ''' <remarks></remarks>
    Public AllowedValues As List(Of Object)

    ''' <summary>
    ''' Copies the pending edit along with the stored value. AllowedValues gets a new list, so the
    ''' clone and the source never share it.
    ''' </summary>
    Protected Sub New(clonefrom As AttData, newparent As BrefData)
        parent = newparent
        tag = clonefrom.tag
        tagsuffix = clonefrom.tagsuffix
        prompt = clonefrom.prompt
        mValue = clonefrom.mValue
        mtextCode = clonefrom.mtextCode
        editedvalue = clonefrom.editedvalue
        editedmtextcode = clonefrom.editedmtextcode
        handle = clonefrom.handle
        layer = clonefrom.layer
        isMultilines = clonefrom.isMultilines
        hasformat = clonefrom.hasformat
        hasFields = clonefrom.hasFields
        If Not clonefrom.AllowedValues Is Nothing Then
            AllowedValues = New List(Of Object)
            AllowedValues.AddRange(clonefrom.AllowedValues.ToArray)
        End If
    End Sub

    Friend Overridable Function CloneWithParent(newparent As BrefData) As AttData
        Return New AttData(Me, newparent)
    End Function

    ''' <summary>
    ''' The base class has no units, so the setter does nothing. Only AttData_Ex_Double keeps this
    ''' flag.
    ''' </summary>
    Public Overridable Property Imperial As Boolean?
        Get
            Return Nothing
        End Get
        Set(value As Boolean?)

        End Set
    End Property

    ''' <summary>
    ''' Check if att is one from dynprop and position x,y,z
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsPositionOrDynProp As Boolean
        Get
            ' Position and dynamic-property entries are built without a handle, so their handle
            ' value stays 0.
            Return handle.Value = 0
        End Get
    End Property

    Public Function TagFull() As String
        ' For example, tag "Name" with suffix " [2]" gives "NAME [2]". This is the key used to
        ' match entries between attDatas and attDatasSynced.
        Return (tag & tagsuffix).ToUpper
    End Function

    ''' <summary>
    ''' Value if not empty is the modified value
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Value As String
        Get
            If IsModified Then Return editedvalue
            Return mValue

        End Get
    End Property
    Friend Sub SetStoredValue(v As String)
        mValue = v
    End Sub

    ''' <summary>
    ''' get string into value or/and editmtextcode property if there is some change when editing in list
    ''' </summary>
    ''' <param name="cell"></param>
    ''' <remarks></remarks>
    Overridable Sub LoadFromCell(cell As DataGridViewCell)

        Dim value As String
        ' An empty cell is passed on as vbNullString. If no field code is pending either, SetValue
        ' treats this as undoing the edit.
        If cell.Value Is Nothing Then value = vbNullString Else value = cell.Value.ToString
        ' The pending field code is passed back in, so editing the text does not drop a field or
        ' format code.
        SetValue(value, editedmtextcode)

    End Sub

    ''' <summary>
    ''' get string into listcell
    ''' </summary>
    ''' <param name="cell">cell is a listcell of a datagridview</param>
    ''' <remarks></remarks>
    Overridable Sub LoadToCell(cell As DataGridViewCell, style_cellhasformatorfield As DataGridViewCellStyle)

        cell.Value = Value

        ' The cell points back to this object, and mCell lets later edits and Apply refresh the
        ' cell.
        cell.Tag = Me
        mCell = cell 'keep cell reference
        ' The style and tooltip are set only when a field or format code will be written with the
        ' value.
        If Not editedmtextcode Is Nothing Then
            cell.Style = style_cellhasformatorfield
            cell.ToolTipText = My.Resources.FieldsOrFormatTooltip
        End If

    End Sub

    ''' <summary>
    ''' change edited values for the original ones
    ''' </summary>
    ''' <remarks></remarks>
    Overridable Sub SetValue(value As String, textcode As String)

        ' Nothing for both arguments means undo: the edit is cleared and the pending code goes
        ' back to the stored one.
        If value Is Nothing AndAlso textcode Is Nothing Then
            editedvalue = Nothing
            editedmtextcode = mtextCode
            Exit Sub
        Else
            If value Is Nothing Then value = vbNullString
            ' With no separate code, the typed value itself is checked for field or format codes.
            If String.IsNullOrEmpty(textcode) Then textcode = value
        End If

        Dim hasFields = AcadAttributeCommons.TextStringHasFields(textcode)
        Dim hasformat = AcadAttributeCommons.TextStringHasFormat(textcode)

        ' A code is kept only if it carries fields or formatting. Otherwise Apply writes the plain
        ' value.
        If hasFields Or hasformat Then
            'ok
        Else
            textcode = Nothing
        End If
        editedmtextcode = textcode


        ' An entry that matches the stored value and code again is no longer counted as modified.
        If mValue = value AndAlso textcode = mtextCode Then
            editedvalue = Nothing
            Exit Sub
        End If

        If editedmtextcode Is Nothing Then
            editedvalue = AcadAttributeCommons.FixThousandsString(value)
        Else
            editedvalue = AcadAttributeCommons.FixThousandsString(value)
        End If


    End Sub

    ''' <summary>
    ''' Get current evaluation of a Formated field or TextString with field codes
    ''' </summary>
    ''' <param name="textcode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function Evaluate(textcode As String) As String
        ' If the code is unchanged, the stored value is returned without evaluating it again.
        If textcode = mtextCode Then Return mValue


        Try

            ' Any failure, whether an exception or a status other than Success, returns the
            ' "#Error evaluating" text.
            Dim f As New Field(textcode)
            f.Evaluate()

            If f.EvaluationStatus.Status.Equals(FieldEvaluationStatus.Success) Then
                Return If(f.Value?.ToString, "#Error evaluating")
            End If
        Catch
        End Try
        Return "#Error evaluating"

    End Function

    Function LoadDatabaseFromFile(filePath As String) As Database

        ' No default drawing is built and the database is not tied to an open document.
        Dim newfileDatabase As New Database(False, True)

        ' se lee el fichero compatible:
        Try
            newfileDatabase.ReadDwgFile(filePath, FileOpenMode.OpenForReadAndAllShare, False, String.Empty)
        Catch
            newfileDatabase.Dispose()
            Throw
        End Try
        ' Every object is read in before the file input is closed, so the returned database does
        ' not hold the file.
        newfileDatabase.CloseInput(True)
        Return newfileDatabase
    End Function

    Overridable Sub Apply(att2 As AttData, mDwg As AcadDrawing, unlockL As UnlockLayer, Optional abref2 As AcadBlockReference = Nothing)

        Dim trans = mDwg.Transaction
        ' The attribute is found by att2's handle, not by this entry's handle.
        Dim attref As AttributeReference = Commons2.Handent(att2.handle.ToString, mDwg)
        ' The layer is unlocked before UpgradeOpen, because an object on a locked layer cannot be
        ' opened for write.
        unlockL.Unlock(attref, trans)
        attref.UpgradeOpen()

        Dim val = Value

        ' When a code is pending, the code is written instead of its evaluated text, so the fields
        ' survive.
        If Not editedmtextcode Is Nothing Then
            val = editedmtextcode
        End If

        ' Only the first of the two markers found is replaced.
        If isMultilines Then
            '' update attribute value from aci file loaded into dgv)
            If val.Contains(vbCrLf) Then
                val = val.Replace(vbCrLf, My.Resources.ParagraphCode)
            ElseIf val.Contains(vbLf) Then
                val = val.Replace(vbLf, My.Resources.ParagraphCode)
            End If
        End If

        AcadAttributeCommons.SetTextForAttribute(attref, val, trans, False)

        ' The value and code are read back as the drawing holds them and the edit is cleared, so
        ' ChangeApplied leaves them as read.
        Updatevalue(attref, mDwg)
        ChangeApplied()
        If Not mCell Is Nothing Then
            mCell.Value = Value
        End If


    End Sub

    ''' <summary>
    ''' Value must be read before editedvalue is cleared, otherwise the edit would be lost.
    ''' </summary>
    Overridable Sub ChangeApplied()
        mValue = Value
        mtextCode = editedmtextcode
        editedvalue = Nothing
    End Sub

    ''' <summary>
    ''' An entry counts as modified exactly when editedvalue is not Nothing.
    ''' </summary>
    Overridable ReadOnly Property IsModified As Boolean
        Get
            Return Not editedvalue Is Nothing
        End Get

    End Property

    Friend Sub New(brefD As BrefData)
        parent = brefD
    End Sub
    Private Sub Updatevalue(attref As AttributeReference, mDwg As AcadDrawing)

        ' Multiline attributes take their code from the MText. Formatting is detected on the raw
        ' Contents.
        If attref.IsMTextAttribute Then
            isMultilines = True
            mtextCode = attref.MTextAttribute.getMTextWithFieldCodes
            mValue = attref.MTextAttribute.Text
            hasformat = AcadAttributeCommons.TextStringHasFormat(attref.MTextAttribute.Contents)
            hasFields = AcadAttributeCommons.TextStringHasFields(mtextCode)
        Else
            mtextCode = attref.getTextWithFieldCodes
            hasFields = AcadAttributeCommons.TextStringHasFields(mtextCode)
            mValue = attref.TextString
            '' read texts with text fields as numbers are read as strings
            '' if the text field is a measure, pressure, mass etc may not have been updated even when regen is made
            '' to force update every time... convert text to field text and get the string back
            If mValue = vbNullString Then
                Try
                    attref.UpgradeOpen()
                    attref.ConvertFieldToText()
                    mValue = attref.TextString
                Catch ex As Exception

                End Try

            End If
        End If

        If Not hasFields AndAlso Not hasformat Then
            mtextCode = Nothing
        End If
        handle = attref.Handle
        ' The stored state becomes the baseline: the pending code equals the stored code and there
        ' is no edit.
        editedmtextcode = mtextCode
        editedvalue = Nothing
    End Sub

    Public Sub New(attref As AttributeReference, brefD As BrefData, counttags As Integer, attdefprompt As String, mDwg As AcadDrawing)
        parent = brefD
        prompt = attdefprompt
        layer = attref.Layer
        tag = attref.Tag

        Updatevalue(attref, mDwg)

        ' counttags is the occurrence number of this tag in the reference. The first occurrence
        ' has no suffix, and the third one gets " [3]".
        If counttags > 1 Then
            tagsuffix = " [" & counttags.ToString & "]"
        End If

    End Sub

    Public Sub New(attdef As AttributeDefinition, brefD As BrefData, counttags As Integer, textstring As String, textcodestring As String)
        parent = brefD
        tag = attdef.Tag
        prompt = attdef.Prompt
        mValue = textstring
        mtextCode = textcodestring
        hasFields = AcadAttributeCommons.TextStringHasFields(mtextCode)
        layer = attdef.Layer
        If hasFields Then
        Else
            mtextCode = Nothing
        End If
        editedmtextcode = mtextCode
        handle = attdef.Handle
        If counttags > 1 Then

            tagsuffix = " [" & counttags.ToString & "]"
        End If
    End Sub

    Private Function IsLeader() As Boolean
        Return parent.isLeader
    End Function
End Class

''' <summary>
''' Numeric column for position X, Y or Z or for a dynamic property. mDoubleValue is the number and
''' mValue is its text in the current units.
''' </summary>
Public Class AttData_Ex_Double
    Inherits AttData
    Public mDoubleValue As Double

    Public Overrides Property Imperial As Boolean?
        Get
            Return mImperial
        End Get
        Set(value As Boolean?)
            ' Changing units rewrites both the stored text and any pending edit.
            mImperial = value

            'converted value from Double to String depending on imperial units
            mValue = dgvAttributesSpreadsheet.ValueToString(mDoubleValue, Imperial)
            UpdateEditedValue()

        End Set
    End Property
    Private mImperial As Boolean?
    Public Property IsAngular As Boolean
    ''' <summary>
    ''' A pending edit is parsed and rewritten in the current units. If parsing throws, the edit
    ''' stays as typed.
    ''' </summary>
    Private Sub UpdateEditedValue()
        Try
            '               if property has been edited again, then convert it to double if there is to be changed to imperial/metric
            If Not editedvalue Is Nothing Then

                'convert new string format to Double format
                '' this is not needed, but do it. It sets imperial units.
                Try
                    editedvalue = dgvAttributesSpreadsheet.ValueToString(Commons4.ValX(editedvalue, False), Imperial)
                Catch
                End Try

            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub New(clonefrom As AttData_Ex_Double, newparent As BrefData)
        MyBase.New(clonefrom, newparent)
        mDoubleValue = clonefrom.mDoubleValue
        mImperial = clonefrom.mImperial
        IsAngular = clonefrom.IsAngular
    End Sub

    Friend Overrides Function CloneWithParent(newparent As BrefData) As AttData
        Return New AttData_Ex_Double(Me, newparent)
    End Function

    ''' <summary>
    ''' The handle is left at its default value 0, so IsPositionOrDynProp is True. The caller fills
    ''' AllowedValues.
    ''' </summary>
    Public Sub New(brefD As BrefData, Value As Double, ColumnHeaderAsTag As String, Optional Imperial As Boolean? = Nothing)
        MyBase.New(brefD)
        mDoubleValue = Value
        Me.Imperial = Imperial
        mValue = dgvAttributesSpreadsheet.ValueToString(mDoubleValue, Imperial)
        layer = brefD.layer
        tag = ColumnHeaderAsTag
        tagsuffix = vbNullString
        AllowedValues = New List(Of Object)
    End Sub

    ''' <summary>
    ''' The number is parsed back from Value before the edit is cleared.
    ''' </summary>
    Public Overrides Sub ChangeApplied()
        mDoubleValue = Commons4.ValX(Value, False)
        mValue = dgvAttributesSpreadsheet.ValueToString(mDoubleValue, Imperial)
        editedvalue = Nothing
    End Sub

    ''' <summary>
    ''' textcode is ignored because numeric columns carry no field codes.
    ''' </summary>
    Public Overrides Sub SetValue(value As String, textcode As String)

        If value Is Nothing Then
            editedvalue = Nothing
            Exit Sub
        End If

        If mValue = value Then
            editedvalue = Nothing
            Exit Sub
        End If

        'if not changed everything alse, no actions are done
        If editedvalue = value Then Exit Sub


        editedvalue = value
        UpdateEditedValue()

        If Not mCell Is Nothing Then
            ' The cell shows the edit reformatted in the current units.
            mCell.Value = editedvalue
        End If

    End Sub

    ''' <summary>
    ''' abref2 must be given here. mDoubleValue takes the edited number first; ChangeApplied runs
    ''' once it is written, so a failed write leaves the edit pending and reaches the caller.
    ''' </summary>
    Public Overrides Sub Apply(att2 As AttData, mDwg As AcadDrawing, unlockL As UnlockLayer, Optional abref2 As AcadBlockReference = Nothing)
        Try
            mDoubleValue = Commons4.ValX(Value, False)
            abref2.BlockReference.UpgradeOpen()
            Dim bbasept As Point3d = abref2.BlockReference.Position
            ' The three position tags move the block. Any other tag is written as a dynamic
            ' property named by the tag without its prefix.
            Select Case att2.tag
                Case BrefData.positionXTag
                    bbasept = New Point3d(mDoubleValue, bbasept.Y, bbasept.Z)
                    ApplyTranslation(abref2, bbasept)
                Case BrefData.positionYTag
                    bbasept = New Point3d(bbasept.X, mDoubleValue, bbasept.Z)
                    ApplyTranslation(abref2, bbasept)
                Case BrefData.positionZTag
                    bbasept = New Point3d(bbasept.X, bbasept.Y, mDoubleValue)
                    ApplyTranslation(abref2, bbasept)
                Case Else
                    abref2.GetDynProp(BrefData.TagFromDynamicProp(tag), mDoubleValue)
            End Select
            ChangeApplied()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' This moves the block by a displacement rather than setting Position, so its attributes move
    ''' with it. For example, going from (10,5,0) to (12,5,0) applies (2,0,0).
    ''' </summary>
    Private Sub ApplyTranslation(blockRef As AcadBlockReference, newPosition As Point3d)
        Dim translationMatrix As Matrix3d = Matrix3d.Displacement(blockRef.BlockReference.Position.GetVectorTo(newPosition))
        blockRef.BlockReference.TransformBy(translationMatrix)
    End Sub
End Class

''' <summary>
''' Text-valued dynamic property. Its handle value stays 0 in the same way.
''' </summary>
Public Class AttData_Ex_String
    Inherits AttData


    Private Sub New(clonefrom As AttData_Ex_String, newparent As BrefData)
        MyBase.New(clonefrom, newparent)
    End Sub

    Friend Overrides Function CloneWithParent(newparent As BrefData) As AttData
        Return New AttData_Ex_String(Me, newparent)
    End Function

    Public Sub New(brefD As BrefData, Value As String, ColumnHeaderAsTag As String)
        MyBase.New(brefD)
        mValue = Value
        tag = ColumnHeaderAsTag
        layer = brefD.layer
        tagsuffix = vbNullString
        AllowedValues = New List(Of Object)
    End Sub

    Public Overrides Sub SetValue(value As String, textcode As String)

        If value Is Nothing Then
            editedvalue = Nothing
            Exit Sub
        End If


        'if not changed everything alse, no actions are done
        If editedvalue = value Then Exit Sub


        If mValue = value Then
            editedvalue = Nothing
            Exit Sub
        End If
        editedvalue = value


    End Sub

    ''' <summary>
    ''' Value is written before ChangeApplied clears the edit.
    ''' </summary>
    Public Overrides Sub Apply(att2 As AttData, mDwg As AcadDrawing, unlockL As UnlockLayer, Optional abref2 As AcadBlockReference = Nothing)
        abref2.BlockReference.UpgradeOpen()

        abref2.GetDynProp(BrefData.TagFromDynamicProp(tag), Value)
        ChangeApplied()
        If Not mCell Is Nothing Then
            mCell.Value = Value
        End If

    End Sub

End Class
