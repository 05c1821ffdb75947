' Holds the attribute rows of one block reference or multileader for the attributes spreadsheet.
' The block reference constructor reads the attributes into attDatas, syncs the reference with its
' definition, and reads them again into attDatasSynced. It then adds position X/Y/Z rows and
' dynamic property rows to both lists. The multileader constructor builds rows from attribute
' definitions and parallel text lists. CreateCopy makes a row set with a zero handle that points
' back to the first original, until AssignHandle gives it a real handle.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Public Class BrefData
    Implements IEnumerable

    Public ReadOnly Property parent As BdefData
    Private mOriginal As BrefData
    ''' <summary>
    ''' Returns Nothing for an instance read from the drawing, or for a copy that has since been
    ''' given a handle.
    ''' </summary>
    Friend Function GetOriginal() As BrefData
        Return mOriginal
    End Function
    Private Sub SetOriginal(value As BrefData)
        mOriginal = value
    End Sub
    Private mHandle As Handle
    Public Property handle As Handle
        Get
            Return mHandle
        End Get
        Private Set(value As Handle)
            mHandle = value
        End Set
    End Property
    ''' <summary>
    ''' A copy stops counting as one once it has a real handle, so HasOriginal becomes false here.
    ''' </summary>
    Friend Sub AssignHandle(handle As Handle)
        SetOriginal(Nothing)
        Me.handle = handle
    End Sub
    Public ReadOnly Property isLeader As Boolean
    Public Property layer As String
    Public attDatas As List(Of AttData)
    ''' <summary>
    ''' Same list as attDatas but when synchronized with drawing it may has any of the atts in previous list the modified values for the change.
    ''' It includes new or removed atts
    ''' </summary>
    ''' <remarks></remarks>
    Public attDatasSynced As List(Of AttData)

    ''' <summary>
    ''' Marks a tag as a dynamic property, so "Width" becomes "~*Width"; TagFromDynamicProp reverses
    ''' it.
    ''' </summary>
    Public Shared Function DynamicPropTag(propname As String) As String
        Return "~*" & propname
    End Function

    ''' <summary>
    ''' Drops the first two characters with no check, so "~*Width" gives "Width"; a tag shorter than
    ''' two characters throws.
    ''' </summary>
    Public Shared Function TagFromDynamicProp(tag As String) As String
        Return tag.Substring(2)
    End Function

    Public Shared Function IsDynPropTag(tag As String) As Boolean
        Return tag.StartsWith("~*")
    End Function
    Public ReadOnly Property BlockName As String
        Get
            If parent Is Nothing Then Return vbNullString
            Return parent.BlockName
        End Get

    End Property
    Public ReadOnly Property EffectiveName As String
        Get
            If parent Is Nothing Then Return vbNullString
            Return parent.EffectiveName
        End Get

    End Property

    Friend Function HasOriginal() As Boolean
        Return Not GetOriginal() Is Nothing
    End Function

    Public layout As String = vbNullString
    Public layoutTab As Integer = -1
    Public Position As Point3d

    ''' <summary>
    ''' The copy shares parent, layer, layout and position, but gets a zero handle and cloned rows
    ''' that point to this copy.
    ''' </summary>
    Private Sub New(clonefrom As BrefData)
        If Not dgvAttributesSpreadsheet.DRS_AllowMultilines Then Exit Sub
        parent = clonefrom.parent
        handle = New Handle(0)
        attDatas = New List(Of AttData)
        ' For a copy both fields refer to the same list, so anything added through either shows in
        ' both.
        attDatasSynced = attDatas
        layer = clonefrom.layer
        ' A copy of a copy points to the first original, so the chain never grows past one step.
        If clonefrom.HasOriginal() Then
            SetOriginal(clonefrom.GetOriginal())
        Else
            SetOriginal(clonefrom)
        End If
        layout = clonefrom.layout
        layoutTab = clonefrom.layoutTab
        Position = clonefrom.Position
        isLeader = GetOriginal().isLeader
        For Each attdata As AttData In clonefrom.attDatas
            attDatas.Add(attdata.CloneWithParent(Me))
        Next
    End Sub

    Friend Function CreateCopy() As BrefData
        ' The clone is registered with the parent definition before it is returned.
        Dim clone As New BrefData(Me)
        parent.AddBrefData(clone)
        Return clone
    End Function

    Public Sub New(iParent As BdefData, abref As AcadBlockReference, Optional noneedAttSync As Boolean = False)
        If Not dgvAttributesSpreadsheet.DRS_AllowMultilines Then Exit Sub
        parent = iParent
        handle = abref.BlockReference.Handle
        attDatas = New List(Of AttData)
        attDatasSynced = New List(Of AttData)
        Load(abref, noneedAttSync)
    End Sub

    ''' <summary>
    ''' textstrings and textcodestrings are read by the same index as attdefs, so each needs at
    ''' least as many entries; each id must open as an AttributeDefinition. Unlike block references,
    ''' no position or dynamic property rows are added.
    ''' </summary>
    Public Sub New(iParent As BdefData, leader As MLeader, attdefs As List(Of ObjectId), textstrings As List(Of String), tran As Autodesk.AutoCAD.DatabaseServices.Transaction, textcodestrings As List(Of String))
        parent = iParent
        handle = leader.Handle
        isLeader = True
        layer = leader.Layer
        attDatas = New List(Of AttData)
        attDatasSynced = New List(Of AttData)
        Dim index = 0
        Dim taglistForPromptCounters As New List(Of String)
        For Each attid In attdefs
            Dim textstring = textstrings(index)
            Dim textcodestring = textcodestrings(index)
            Dim attdef As AttributeDefinition = TryCast(tran.GetObject(attid, OpenMode.ForRead), AttributeDefinition)
            Dim tag = attdef.Tag.ToUpper
            ' Counts how many times this tag has appeared so far. Tags A, B, A give 1, 1, 2, and
            ' AttData turns a count above 1 into a suffix such as " [2]".
            Dim tagCounter = 0
            taglistForPromptCounters.Add(tag)
            For Each t As String In taglistForPromptCounters
                If t = tag Then tagCounter += 1
            Next

            Dim attd As New AttData(attdef, Me, tagCounter, textstring, textcodestring)
            attDatas.Add(attd)
            attDatasSynced.Add(attd)
            index = index + 1
        Next
        Me.LoadLayout(leader, tran)

    End Sub

    Private Sub Load(abref As AcadBlockReference, Optional noneedAttSync As Boolean = False)

        Dim mDwg = abref.Drawing
        Dim mTrans = mDwg.Transaction

        Dim bdNewDefinition As BlockTableRecord = Nothing

        bdNewDefinition = mTrans.GetObject(mDwg.Blocks(OpenMode.ForRead)(BlockName), OpenMode.ForRead)


        For pass = 1 To 2

            ' With noneedAttSync set, the definition is never synced, and attDatasSynced receives
            ' only the position and dynamic property rows added below.
            If noneedAttSync AndAlso pass = 2 Then Exit For

            If pass = 2 Then

                ''' sync attributes block to update the graphics, and the reference attributes values
                AcadAttributeCommons.AttributesSYNC(bdNewDefinition, abref.BlockReference, mTrans, False)
            End If


            Dim taglistForPromptCounters As New List(Of String)
            For Each attrefId As ObjectId In abref.BlockReference.AttributeCollection
                ' Erased attribute ids in the collection are skipped.
                If attrefId.IsErased Then Continue For
                Dim attref As AttributeReference = CType(mTrans.GetObject(attrefId, OpenMode.ForRead), AttributeReference)
                Dim attdef = AcadAttributeCommons.FindAttributeDef(attref, abref.BlockReference, mDwg)
                Dim tag = attref.Tag.ToUpper
                Dim tagCounter = 0
                taglistForPromptCounters.Add(tag)
                For Each t As String In taglistForPromptCounters
                    If t = tag Then tagCounter += 1
                Next

                Dim attd As AttData
                ' With no matching definition the row's prompt is empty.
                If attdef Is Nothing Then
                    attd = New AttData(attref, Me, tagCounter, vbNullString, mDwg)
                Else
                    attd = New AttData(attref, Me, tagCounter, attdef.Prompt, mDwg)
                End If

                If pass = 1 Then
                    attDatas.Add(attd)
                Else
                    attDatasSynced.Add(attd)
                End If
            Next
        Next

        Position = abref.BlockReference.Position
        layer = abref.BlockReference.Layer


        Me.LoadLayout(abref.BlockReference, mTrans)
        ' A synced row whose tag matches a field-bearing row read before the sync takes back that
        ' row's evaluated value and layer, so the grid shows the pre-sync field result.
        If attDatas.Count > 0 OrElse attDatasSynced.Count > 0 Then
            For Each adCurr In attDatasSynced
                For Each ad In attDatas
                    If adCurr.TagFull = ad.TagFull Then
                        If ad.hasFields Then
                            adCurr.SetStoredValue(ad.Value)
                            adCurr.layer = ad.layer
                        End If
                    End If
                Next
            Next
        End If

        ' Each row is inserted at index 0, so adding Z, then Y, then X leaves the lists in X, Y, Z
        ' order. These tags already carry "~*" and are not prefixed again.
        Dim numberAtt As AttData_Ex_Double = New AttData_Ex_Double(Me, Position.Z, positionZTag, dgvAttributesSpreadsheet.Imperial)
        Add(numberAtt, True)
        numberAtt = New AttData_Ex_Double(Me, Position.Y, positionYTag, dgvAttributesSpreadsheet.Imperial)
        Add(numberAtt, True)
        numberAtt = New AttData_Ex_Double(Me, Position.X, positionXTag, dgvAttributesSpreadsheet.Imperial)
        Add(numberAtt, True)


        If abref.BlockReference.IsDynamicBlock Then
            '' save Dynamic  properties
            For Each dp As DynamicBlockReferenceProperty In abref.BlockReference.DynamicBlockReferencePropertyCollection
                ' The property named by OriginProperty is not listed.
                If dp.PropertyName = My.Resources.OriginProperty Then Continue For

                ' Distance values get a unit mode from the spreadsheet's Imperial setting. Angles
                ' are stored as rounded degrees without it, so 1.5708 radians becomes 90.
                If dp.UnitsType = DynamicBlockReferencePropertyUnitsType.Distance Then
                    numberAtt = New AttData_Ex_Double(Me, DirectCast(dp.Value, Double), dp.PropertyName, dgvAttributesSpreadsheet.Imperial)
                    Dim allowedValues = dp.GetAllowedValues()
                    ' Any allowed values are copied into the row so the grid can offer them as a
                    ' list.
                    If Not allowedValues Is Nothing AndAlso Not allowedValues.Count = 0 Then numberAtt.AllowedValues.AddRange(dp.GetAllowedValues)
                    Add(numberAtt, False)
                ElseIf dp.UnitsType = DynamicBlockReferencePropertyUnitsType.Angular Then
                    numberAtt = New AttData_Ex_Double(Me, Math.Round(DirectCast(dp.Value, Double) * 180 / Math.PI), dp.PropertyName)
                    numberAtt.IsAngular = True
                    Add(numberAtt, False)
                ElseIf dp.UnitsType = DynamicBlockReferencePropertyUnitsType.NoUnits Then
                    ' Properties with no units are kept as text rows, using the value's ToString.
                    Dim textAtt = New AttData_Ex_String(Me, dp.Value.ToString, dp.PropertyName)
                    Dim allowedValues = dp.GetAllowedValues()
                    If Not allowedValues Is Nothing AndAlso Not allowedValues.Count = 0 Then textAtt.AllowedValues.AddRange(dp.GetAllowedValues)
                    Add(textAtt, False)

                End If

            Next
        End If


    End Sub

    Private Sub Add(att As AttData, Optional insertatfirst As Boolean = False) 'this insert is to set position data at the beginning to show it as first column
        ' Dynamic property rows get the "~*" prefix and the shared dynamic property prompt, and
        ' are appended after the attribute rows.
        If Not insertatfirst Then 'if adding elements orig attributes
            att.tag = DynamicPropTag(att.tag)
            att.prompt = My.Resources.DynamicPropertyPrompt
            attDatas.Add(att)
            attDatasSynced.Add(att)
        Else
            attDatas.Insert(0, att)
            attDatasSynced.Insert(0, att)
        End If
    End Sub

    ''' <summary>
    ''' For an entity in paper or model space, layout is the prefixed layout name and layoutTab its
    ''' tab order. For an entity inside a block definition, layout is that block's name and
    ''' layoutTab stays -1.
    ''' </summary>
    Private Sub LoadLayout(ent As Entity, tran As Autodesk.AutoCAD.DatabaseServices.Transaction)
        Dim owner As BlockTableRecord = CType(tran.GetObject(ent.BlockId, OpenMode.ForRead), BlockTableRecord)

        If owner.IsLayout Then
            Dim lay As Layout = CType(tran.GetObject(owner.LayoutId, OpenMode.ForRead), Layout)
            layout = My.Resources.LayoutPrefix & lay.LayoutName & "]"
            layoutTab = lay.TabOrder
        Else
            layout = ent.BlockName
        End If
    End Sub

    ''' <summary>
    ''' Only attDatas is enumerated; attDatasSynced is reached through its field.
    ''' </summary>
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return attDatas.GetEnumerator
    End Function

    ''' <summary>
    ''' These tags start with "~*", so IsDynPropTag is true for them too; AttData_Ex_Double.Apply
    ''' matches them to move the block instead of setting a dynamic property.
    ''' </summary>
    Public Const positionXTag As String = "~*Position X"
    Public Const positionYTag As String = "~*Position Y"
    Public Const positionZTag As String = "~*Position Z"

End Class
