Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Localization
Imports Toolbox

''' <summary>
''' The attribute sheet: one row per block reference (or multileader) of the drawings loaded. The
''' four key columns come first (handle, drawing, the layout or block that holds it, block name),
''' then a column per attribute tag (TagFull), position and dynamic property, in the order of the
''' rows' AttData. A cell holds its AttData in Tag; a row its BrefData.
''' </summary>
Public Class dgvAttributesSpreadsheet
    Inherits datagridSpreadsheet

    ''' <summary>Multiline cells are allowed; rows (BrefData) are read only while it is on.</summary>
    Public Shared DRS_AllowMultilines As Boolean = True
    ''' <summary>Lengths are shown in feet and inches.</summary>
    Public Shared Property Imperial As Boolean
    ''' <summary>The step lengths are rounded to, as text: "0.01" gives two decimals; 0 the finest (nine).</summary>
    Public Shared Property Precision As String = "0.01"
    ''' <summary>The position columns (X, Y, Z) are shown.</summary>
    Public Shared Property EditPositions As Boolean
    ''' <summary>The dynamic-property columns are shown.</summary>
    Public Shared Property EditDynProps As Boolean
    ''' <summary>Set by the cancel button: the running load stops after the drawing it reads.</summary>
    Public Shared Property Canceled As Boolean
    ''' <summary>Stands before the source's handle in the handle cell of a cloned row until Apply inserts it.</summary>
    Public Const prefix_for_clonedBrefData As String = "new:"

    ''' <summary>Ask before writing blocks on locked layers; else they are unlocked without asking.</summary>
    Public Property ShowLockedLayersWarning As Boolean = True

    Public Event Log(ByVal text As String, ByVal as_error As Boolean)
    ''' <summary>The status of a drawing (its path as it was given) for the drawing list.</summary>
    Public Event LogSumOnDrawing(ByVal path As String, ByVal status As String)

    Private Const keyColumns As Integer = 4
    Private Shared ReadOnly keyColor As Color = Color.Gainsboro
    Private Shared ReadOnly extraColor As Color = Color.Honeydew
    Private Shared ReadOnly naColor As Color = Color.LightGray
    Private Shared ReadOnly modifiedColor As Color = Color.Khaki
    Private Shared ReadOnly savedWidths As New Dictionary(Of String, Integer)

    Private ReadOnly progBar As ProgressBar
    Private ReadOnly cmdCancel As Button
    ''' <summary>The rows in their order, and the block names of each drawing loaded.</summary>
    Private ReadOnly rows As New List(Of BrefData)
    Private ReadOnly names As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
    Private mWildCards As String = ""
    Private mATTSYNC As Boolean
    Private lastOptions As Boolean() = {True, False, False, False, False}
    Private updating As Boolean

    Public Sub New(ByVal dgv As DataGridView, ByVal progress As ProgressBar, ByVal cancel As Button)
        MyBase.New(dgv)
        progBar = progress
        cmdCancel = cancel
        AddHandler cmdCancel.Click, AddressOf Cancel_Click
        AddHandler Filtered, Sub() FilterNAColumns()
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Canceled = True
    End Sub

    ''' <summary>
    ''' A length as the sheet shows it, rounded to Precision: metric (12.35), or with imperial in
    ''' feet and decimal inches (1'-2.5"); Commons4.ValX reads both back. Nothing for imperial
    ''' (angles) shows the number.
    ''' </summary>
    Public Shared Function ValueToString(ByVal value As Double, ByVal imperial As Boolean?) As String
        Dim p As Double
        If Not Double.TryParse(Precision, p) Then Double.TryParse(Precision, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, p)
        Dim decimals As Integer = If(p <= 0, 9, Math.Max(0, CInt(Math.Round(-Math.Log10(p)))))
        Dim format As String = If(decimals = 0, "0", "0." & New String("#"c, decimals))
        If Not imperial.GetValueOrDefault() Then Return Math.Round(value, decimals).ToString(format, Globalization.CultureInfo.InvariantCulture)
        Dim feet As Double = Math.Floor(Math.Abs(value) / 12)
        Dim inches As Double = Math.Round(Math.Abs(value) - 12 * feet, decimals)
        If inches >= 12 Then
            feet += 1
            inches -= 12
        End If
        Dim text As String = inches.ToString(format, Globalization.CultureInfo.InvariantCulture) & """"
        If feet > 0 Then text = feet.ToString(Globalization.CultureInfo.InvariantCulture) & "'-" & text
        Return If(value < 0 AndAlso (feet > 0 OrElse inches > 0), "-", "") & text
    End Function

    Public Shared Function ColIsPosition(ByVal name As String) As Boolean
        Return {BrefData.positionXTag, BrefData.positionYTag, BrefData.positionZTag}.Contains(name, StringComparer.OrdinalIgnoreCase)
    End Function

    Public Shared Function ColIsDynProp(ByVal name As String) As Boolean
        Return BrefData.IsDynPropTag(name) AndAlso Not ColIsPosition(name)
    End Function

    Public Shared Function ColIsDynPropOrPosition(ByVal name As String) As Boolean
        Return BrefData.IsDynPropTag(name)
    End Function

    ''' <summary>The widths that a working session saved ("width name" a line); columns made from now on take them.</summary>
    Public Shared Sub LoadSavedColWidths(ByVal widths As String)
        savedWidths.Clear()
        For Each line As String In If(widths, "").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim parts As String() = line.Split({" "c}, 2)
            Dim w As Integer
            If parts.Length = 2 AndAlso Integer.TryParse(parts(0), w) Then savedWidths(parts(1)) = w
        Next
    End Sub

    ''' <summary>The saved widths with those of the columns now, as LoadSavedColWidths reads them; list gets its lines.</summary>
    Public Function CurrentColWidths(ByRef list As List(Of String)) As String
        For Each col As DataGridViewColumn In DataGridView.Columns
            savedWidths(col.Name) = col.Width
        Next
        list = savedWidths.Select(Function(w) w.Value & " " & w.Key).ToList()
        Return String.Join(vbLf, list)
    End Function

    Public ReadOnly Property WildCards As String
        Get
            Return mWildCards
        End Get
    End Property

    ''' <summary>Run AttSync on each block before its attributes are read and written; a change reads the drawings again.</summary>
    Public Property ATTSYNC As Boolean
        Get
            Return mATTSYNC
        End Get
        Set(ByVal value As Boolean)
            If value = mATTSYNC Then Exit Property
            mATTSYNC = value
            If rows.Count > 0 Then Reload(lastOptions(2), lastOptions(3), lastOptions(4))
        End Set
    End Property

    ''' <summary>The attributes that the sheet shows and writes: after AttSync when ATTSYNC.</summary>
    Private Function Shown(ByVal b As BrefData) As List(Of AttData)
        Return If(mATTSYNC, b.attDatasSynced, b.attDatas)
    End Function

    Private Shared Function IsClone(ByVal b As BrefData) As Boolean
        Return b.handle.Value = 0
    End Function

    Private Shared Function HandleText(ByVal b As BrefData) As String
        Return If(IsClone(b), prefix_for_clonedBrefData & b.GetOriginal().handle.ToString(), b.handle.ToString())
    End Function

    ''' <summary>The document of the drawing when it is open in the host.</summary>
    Private Shared Function OpenDocument(ByVal path As String) As Document
        For Each doc As Document In Application.DocumentManager
            If String.Equals(doc.Name, path, StringComparison.OrdinalIgnoreCase) Then Return doc
        Next
        Return Nothing
    End Function

    ''' <summary>The database of the drawing: the open document's, else read from its file.</summary>
    Private Shared Function OpenDatabase(ByVal path As String) As Database
        Dim doc As Document = OpenDocument(path)
        If doc IsNot Nothing Then Return doc.Database
        Dim db As New Database(False, True)
        db.ReadDwgFile(path, FileOpenMode.OpenForReadAndAllShare, False, String.Empty)
        db.CloseInput(True)
        Return db
    End Function

    Private Function LoadedPaths() As List(Of String)
        Return names.Keys.ToList()
    End Function

    ''' <summary>
    ''' Reads the block references whose name or effective name matches the wildcards, in model
    ''' space and, with allLayouts, every layout, and with nestedBlocks in every block definition;
    ''' multileaders with block content when mleader, in the block definitions too when
    ''' mleaderAll. Quick Scan leaves out a block without attribute definitions whose first ten
    ''' references hold no attribute. Drawings loaded already are kept unless reload; other
    ''' wildcards read all again.
    ''' </summary>
    Public Sub Load(ByVal wildcards As String, ByVal paths As List(Of String), ByVal allLayouts As Boolean, ByVal nestedBlocks As Boolean,
                              ByVal quickScan As Boolean, ByVal mleader As Boolean, ByVal mleaderAll As Boolean, ByVal reload As Boolean)
        If wildcards <> mWildCards AndAlso mWildCards <> "" Then
            paths = paths.Union(LoadedPaths(), StringComparer.OrdinalIgnoreCase).ToList()
            RemoveData(LoadedPaths())
        End If
        mWildCards = wildcards
        lastOptions = {allLayouts, nestedBlocks, quickScan, mleader, mleaderAll}
        Dim todo As List(Of String) = paths.Where(Function(p) reload OrElse Not names.ContainsKey(p)).ToList()
        progBar.Maximum = Math.Max(1, todo.Count)
        progBar.Value = 0
        progBar.Show()
        cmdCancel.Show()
        For Each path As String In todo
            System.Windows.Forms.Application.DoEvents()
            If Canceled Then
                RaiseEvent LogSumOnDrawing(path, My.Resources.msgCanceled)
                Continue For
            End If
            ReadDrawing(path, Nothing, allLayouts, nestedBlocks, quickScan, mleader, mleaderAll)
            progBar.Value = Math.Min(progBar.Maximum, progBar.Value + 1)
        Next
        If Canceled Then RaiseEvent Log(My.Resources.msgCanceled, False)
        cmdCancel.Hide()
        Rebuild(True)
        progBar.Hide()
    End Sub

    ''' <summary>Reads all drawings loaded again, with the wildcards and places of the last load.</summary>
    Public Sub Reload(ByVal quickScan As Boolean, ByVal mleader As Boolean, ByVal mleaderAll As Boolean)
        Load(mWildCards, LoadedPaths(), lastOptions(0), lastOptions(1), quickScan, mleader, mleaderAll, True)
    End Sub

    ''' <summary>Rows of only the objects of the selection set, of the active document.</summary>
    Public Sub LoadSelection(ByVal ss As SelectionSet)
        Dim path As String = Commons1.ThisDocument().Name
        mWildCards = ""
        ReadDrawing(path, ss.GetObjectIds(), lastOptions(0), lastOptions(1), False, True, True)
        Rebuild(True)
    End Sub

    ''' <summary>
    ''' Reads the rows of one drawing (only of the objects ids when given) in place of those it had,
    ''' and tells its status.
    ''' </summary>
    Private Sub ReadDrawing(ByVal path As String, ByVal ids As ObjectId(), ByVal allLayouts As Boolean, ByVal nestedBlocks As Boolean,
                            ByVal quickScan As Boolean, ByVal mleader As Boolean, ByVal mleaderAll As Boolean)
        Dim found As New List(Of BrefData)
        Try
            Dim db As Database = OpenDatabase(path)
            ' Reading changes nothing: the transaction (AttSync, unlocked layers) is not committed.
            Using tr As Transaction = db.TransactionManager.StartTransaction()
                Dim dwg As New AcadDrawing(db, tr)
                Dim bdefs As New Dictionary(Of String, BdefData)
                Dim skip As New HashSet(Of String)
                Dim blockNames As New List(Of String)
                Dim owners As New List(Of Tuple(Of BlockTableRecord, Boolean))
                For Each id As ObjectId In dwg.Blocks(OpenMode.ForRead)
                    Dim btr As BlockTableRecord = DirectCast(tr.GetObject(id, OpenMode.ForRead), BlockTableRecord)
                    Dim isSpace As Boolean = btr.IsLayout AndAlso (allLayouts OrElse btr.Name = BlockTableRecord.ModelSpace)
                    If Not btr.IsLayout AndAlso Not btr.IsAnonymous Then blockNames.Add(btr.Name)
                    If isSpace OrElse (Not btr.IsLayout AndAlso (nestedBlocks OrElse (mleader AndAlso mleaderAll))) Then owners.Add(Tuple.Create(btr, isSpace))
                Next
                names(path) = blockNames
                Dim entities As IEnumerable(Of Tuple(Of ObjectId, Boolean)) =
                    If(ids Is Nothing, owners.SelectMany(Function(o) o.Item1.Cast(Of ObjectId).Select(Function(i) Tuple.Create(i, o.Item2))), ids.Select(Function(i) Tuple.Create(i, True)))
                For Each item As Tuple(Of ObjectId, Boolean) In entities
                    Dim ent As DBObject = tr.GetObject(item.Item1, OpenMode.ForRead)
                    Dim bref As BlockReference = TryCast(ent, BlockReference)
                    Dim leader As MLeader = TryCast(ent, MLeader)
                    Dim b As BrefData = Nothing
                    If bref IsNot Nothing AndAlso (item.Item2 OrElse nestedBlocks) Then
                        b = ReadBref(path, New AcadBlockReference(bref, dwg), bdefs, skip, quickScan, ids Is Nothing)
                    ElseIf leader IsNot Nothing AndAlso mleader AndAlso (item.Item2 OrElse mleaderAll) Then
                        b = ReadLeader(path, leader, dwg, bdefs, quickScan, ids Is Nothing)
                    End If
                    If b IsNot Nothing Then found.Add(b)
                Next
                If quickScan Then found.RemoveAll(Function(b) Not b.isLeader AndAlso QuickScanSkips(b.parent, dwg))
            End Using
            Dim at As Integer = rows.FindIndex(Function(r) String.Equals(r.parent.DwgPath, path, StringComparison.OrdinalIgnoreCase))
            rows.RemoveAll(Function(r) String.Equals(r.parent.DwgPath, path, StringComparison.OrdinalIgnoreCase))
            rows.InsertRange(If(at < 0, rows.Count, at), found)
            RaiseEvent Log(String.Format(My.Resources.msgRead, path, found.Count), False)
            RaiseEvent LogSumOnDrawing(path, String.Format(My.Resources.msgBlocks, found.Count))
        Catch ex As Exception
            names(path) = New List(Of String)
            RaiseEvent Log(String.Format(My.Resources.msgError, path, ex.Message), True)
            RaiseEvent LogSumOnDrawing(path, String.Format(My.Resources.msgError, "", ex.Message).Trim())
        End Try
    End Sub

    ''' <summary>Quick Scan leaves the block out: it has no attribute definitions and its first (up to ten) references hold no attribute.</summary>
    Private Shared Function QuickScanSkips(ByVal def As BdefData, ByVal dwg As AcadDrawing) As Boolean
        Return Not DirectCast(dwg.Transaction.GetObject(dwg.Blocks(OpenMode.ForRead)(def.BlockName), OpenMode.ForRead), BlockTableRecord).HasAttributeDefinitions AndAlso
            def.brefDatas.Take(10).All(Function(r) r.attDatas.All(Function(a) a.IsPositionOrDynProp))
    End Function

    Private Shared Function Bdef(ByVal bdefs As Dictionary(Of String, BdefData), ByVal path As String, ByVal name As String, ByVal effective As String) As BdefData
        If Not bdefs.ContainsKey(name) Then bdefs(name) = New BdefData(path, name, effective)
        Return bdefs(name)
    End Function

    Private Function Matches(ByVal name As String, ByVal effective As String, ByVal filter As Boolean) As Boolean
        Return Not filter OrElse mWildCards = "" OrElse Toolbox.Commons2.WildcardMatch(name, mWildCards) OrElse Toolbox.Commons2.WildcardMatch(effective, mWildCards)
    End Function

    Private Function ReadBref(ByVal path As String, ByVal abref As AcadBlockReference, ByVal bdefs As Dictionary(Of String, BdefData), ByVal skip As HashSet(Of String),
                              ByVal quickScan As Boolean, ByVal filter As Boolean) As BrefData
        Dim name As String = abref.BlockReference.Name
        If Not Matches(name, abref.EffectiveName(), filter) OrElse skip.Contains(name) Then Return Nothing
        Dim def As BdefData = Bdef(bdefs, path, name, abref.EffectiveName())
        If quickScan AndAlso def.brefDatas.Count >= 10 AndAlso QuickScanSkips(def, abref.Drawing) Then
            skip.Add(name)
            Return Nothing
        End If
        If mATTSYNC Then Call New UnlockLayer().Unlock(abref.BlockReference, abref.Drawing.Transaction)
        Dim b As New BrefData(def, abref, Not mATTSYNC)
        def.AddBrefData(b)
        Return b
    End Function

    Private Function ReadLeader(ByVal path As String, ByVal leader As MLeader, ByVal dwg As AcadDrawing, ByVal bdefs As Dictionary(Of String, BdefData),
                                ByVal quickScan As Boolean, ByVal filter As Boolean) As BrefData
        If leader.ContentType <> ContentType.BlockContent OrElse leader.BlockContentId.IsNull Then Return Nothing
        Dim btr As BlockTableRecord = DirectCast(dwg.Transaction.GetObject(leader.BlockContentId, OpenMode.ForRead), BlockTableRecord)
        Dim defs As List(Of AttributeDefinition) = AcadAttributeCommons.AttributeDefinitions(btr, dwg.Transaction)
        If Not Matches(btr.Name, btr.Name, filter) OrElse (quickScan AndAlso defs.Count = 0) Then Return Nothing
        Dim atts As List(Of AttributeReference) = defs.Select(Function(d) leader.GetBlockAttribute(d.ObjectId)).ToList()
        Dim def As BdefData = Bdef(bdefs, path, btr.Name, btr.Name)
        Dim b As New BrefData(def, leader, defs.Select(Function(d) d.ObjectId).ToList(), atts.Select(Function(a) a.TextString).ToList(),
                              dwg.Transaction, atts.Select(Function(a) a.getTextWithFieldCodes()).ToList())
        def.AddBrefData(b)
        Return b
    End Function

    ''' <summary>
    ''' Rows from a worksheet that the Excel export wrote: each row names its drawing (column 3)
    ''' and block (handle, or a clone's), and the columns from the sixth on hold values by header
    ''' ("*" marks a position, "#" a dynamic property). A value other than the block's is an edit.
    ''' </summary>
    Public Sub ImportData(ByVal drawings As List(Of String), ByVal data As List(Of List(Of String)), ByVal headers As List(Of String))
        mWildCards = ""
        RemoveData(drawings)
        Dim keys As List(Of String) = headers.Select(Function(h) If(h.StartsWith(StringTable.CachedText83) OrElse h.StartsWith(StringTable.CachedText101), BrefData.DynamicPropTag(h.Substring(1)), h).ToUpper()).ToList()
        For Each path As String In drawings
            Dim found As New List(Of BrefData)
            Try
                Dim db As Database = OpenDatabase(path)
                Using tr As Transaction = db.TransactionManager.StartTransaction()
                    Dim dwg As New AcadDrawing(db, tr)
                    Dim bdefs As New Dictionary(Of String, BdefData)
                    Dim read As New Dictionary(Of String, BrefData)
                    For Each values As List(Of String) In data.Where(Function(v) String.Equals(v(2), path, StringComparison.OrdinalIgnoreCase))
                        Dim handle As String = values(0)
                        If handle.StartsWith(prefix_for_clonedBrefData) Then handle = handle.Substring(prefix_for_clonedBrefData.Length)
                        If Not read.ContainsKey(handle) Then
                            Dim obj As DBObject = Commons2.Handent(handle, dwg)
                            read(handle) = If(TypeOf obj Is MLeader, ReadLeader(path, DirectCast(obj, MLeader), dwg, bdefs, False, False),
                                              If(TypeOf obj Is BlockReference, ReadBref(path, New AcadBlockReference(DirectCast(obj, BlockReference), dwg), bdefs, New HashSet(Of String), False, False), Nothing))
                            If read(handle) Is Nothing Then
                                RaiseEvent Log(String.Format(My.Resources.msgError, path, String.Format(My.Resources.msgNotFound, handle)), True)
                                Continue For
                            End If
                            found.Add(read(handle))
                        End If
                        Dim b As BrefData = read(handle)
                        If values(0) <> handle Then
                            b = b.CreateCopy()
                            found.Add(b)
                        End If
                        For i As Integer = keyColumns + 1 To Math.Min(values.Count, keys.Count) - 1
                            Dim att As AttData = Shown(b).FirstOrDefault(Function(a) a.TagFull() = keys(i))
                            If att IsNot Nothing AndAlso att.Value <> values(i) Then att.SetValue(values(i), Nothing)
                        Next
                    Next
                End Using
                rows.AddRange(found)
                names(path) = found.Select(Function(b) b.EffectiveName).Distinct().ToList()
                RaiseEvent LogSumOnDrawing(path, String.Format(My.Resources.msgBlocks, found.Count))
            Catch ex As Exception
                RaiseEvent Log(String.Format(My.Resources.msgError, path, ex.Message), True)
                RaiseEvent LogSumOnDrawing(path, ex.Message)
            End Try
        Next
        Rebuild(False)
    End Sub

    ''' <summary>
    ''' Writes every edit of the attributes shown, and inserts the cloned rows as new blocks, into
    ''' their drawings: layers are unlocked for it (asking first when ShowLockedLayersWarning) and
    ''' locked again; with ATTSYNC each block is synced first, with fixBlocks its attributes are
    ''' made to match its definition afterwards, so that the host's own attribute editing takes
    ''' them. A drawing open in the host is left modified there, any other is saved. False when
    ''' something was not written: it stays pending, to try again.
    ''' </summary>
    Public Function Apply(ByVal fixBlocks As Boolean) As Boolean
        Dim done As Boolean = True
        Dim answer As DialogResult = DialogResult.None
        updating = True
        For Each group As IGrouping(Of String, BrefData) In rows.Where(Function(b) IsClone(b) OrElse Shown(b).Any(Function(a) a.IsModified)).
                GroupBy(Function(b) b.parent.DwgPath, StringComparer.OrdinalIgnoreCase).ToList()
            Dim written As Integer = 0
            Try
                Dim doc As Document = OpenDocument(group.Key)
                Dim db As Database = OpenDatabase(group.Key)
                Using docLock As IDisposable = If(doc Is Nothing, Nothing, doc.LockDocument()), tr As Transaction = db.TransactionManager.StartTransaction()
                    Dim dwg As New AcadDrawing(db, tr)
                    Dim unlockL As New UnlockLayer()
                    For Each b As BrefData In group
                        Try
                            Dim ent As Entity = DirectCast(Commons2.Handent(If(IsClone(b), b.GetOriginal(), b).handle.ToString(), dwg), Entity)
                            If ent Is Nothing Then Throw New Exception(String.Format(My.Resources.msgNotFound, HandleText(b)))
                            Dim atts As List(Of AttData) = Shown(b).Where(Function(a) a.IsModified).ToList()
                            Dim layers As LayerTable = dwg.Layers(OpenMode.ForRead)
                            Dim locked As List(Of String) = atts.Select(Function(a) a.layer).Append(ent.Layer).Distinct().
                                Where(Function(n) Not String.IsNullOrEmpty(n) AndAlso layers.Has(n) AndAlso DirectCast(tr.GetObject(layers(n), OpenMode.ForRead), LayerTableRecord).IsLocked).ToList()
                            If locked.Count > 0 AndAlso ShowLockedLayersWarning Then
                                If answer = DialogResult.None Then answer = MessageBox.Show(String.Format(My.Resources.msgLockedLayers, String.Join(", ", locked)), Toolbox.Commons2.MessageBoxTitle, MessageBoxButtons.YesNo)
                                If answer <> DialogResult.Yes Then
                                    done = False
                                    Continue For
                                End If
                            End If
                            If IsClone(b) Then
                                Dim map As New IdMapping()
                                db.DeepCloneObjects(New ObjectIdCollection From {ent.ObjectId}, ent.OwnerId, map, False)
                                ent = DirectCast(tr.GetObject(map(ent.ObjectId).Value, OpenMode.ForRead), Entity)
                                b.AssignHandle(ent.Handle)
                            End If
                            unlockL.Unlock(ent, tr)
                            If TypeOf ent Is MLeader Then
                                ApplyLeader(DirectCast(ent, MLeader), atts, dwg)
                            Else
                                ApplyBref(New AcadBlockReference(DirectCast(ent, BlockReference), dwg), atts, unlockL, fixBlocks)
                            End If
                            written += 1
                        Catch ex As Exception
                            done = False
                            RaiseEvent Log(String.Format(My.Resources.msgError, HandleText(b), ex.Message), True)
                        End Try
                    Next
                    unlockL.Relock()
                    tr.Commit()
                End Using
                If doc Is Nothing Then db.SaveAs(group.Key, DwgVersion.Current)
                RaiseEvent Log(String.Format(My.Resources.msgApplied, group.Key, written), False)
                RaiseEvent LogSumOnDrawing(group.Key, String.Format(My.Resources.msgWrittenBlocks, written))
            Catch ex As Exception
                done = False
                RaiseEvent Log(String.Format(My.Resources.msgError, group.Key, ex.Message), True)
                RaiseEvent LogSumOnDrawing(group.Key, ex.Message)
            End Try
        Next
        updating = False
        Rebuild(True)
        Return done
    End Function

    ''' <summary>Writes the edits of a block reference, each attribute found by its tag (after the sync, when ATTSYNC).</summary>
    Private Sub ApplyBref(ByVal abref As AcadBlockReference, ByVal atts As List(Of AttData), ByVal unlockL As UnlockLayer, ByVal fixBlocks As Boolean)
        Dim tr As Transaction = abref.Drawing.Transaction
        Dim bref As BlockReference = abref.BlockReference
        Dim btr As BlockTableRecord = DirectCast(tr.GetObject(bref.BlockTableRecord, OpenMode.ForRead), BlockTableRecord)
        If mATTSYNC Then AcadAttributeCommons.AttributesSYNC(btr, bref, tr, False)
        Dim tagHandles As New Dictionary(Of String, Handle)
        Dim tags As New List(Of String)
        For Each id As ObjectId In bref.AttributeCollection
            Dim tag As String = DirectCast(tr.GetObject(id, OpenMode.ForRead), AttributeReference).Tag.ToUpper()
            tags.Add(tag)
            Dim n As Integer = tags.Where(Function(t) t = tag).Count()
            tagHandles(tag & If(n > 1, " [" & n & "]", "")) = id.Handle
        Next
        For Each att As AttData In atts
            If Not att.IsPositionOrDynProp Then
                If Not tagHandles.ContainsKey(att.TagFull()) Then Throw New Exception(String.Format(My.Resources.msgNotFound, att.TagFull()))
                att.handle = tagHandles(att.TagFull())
            End If
            att.Apply(att, abref.Drawing, unlockL, abref)
        Next
        If fixBlocks Then AcadAttributeCommons.AttributesSYNC(btr, bref, tr, True)
    End Sub

    ''' <summary>Writes the edits of a multileader's block attributes (their AttData hold the definitions' handles).</summary>
    Private Shared Sub ApplyLeader(ByVal leader As MLeader, ByVal atts As List(Of AttData), ByVal dwg As AcadDrawing)
        leader.UpgradeOpen()
        For Each att As AttData In atts
            Dim defId As ObjectId = dwg.Database.GetObjectId(False, att.handle, 0)
            Dim attref As AttributeReference = leader.GetBlockAttribute(defId)
            AcadAttributeCommons.SetTextForAttribute(attref, If(att.editedmtextcode, att.Value), dwg.Transaction, False)
            leader.SetBlockAttribute(defId, attref)
            att.ChangeApplied()
            att.SetStoredValue(leader.GetBlockAttribute(defId).TextString)
        Next
    End Sub

    ''' <summary>Drops the rows of the drawings; keepColumns keeps the columns that no row uses any more.</summary>
    Public Sub Remove(ByVal paths As List(Of String), ByVal keepColumns As Boolean)
        RemoveData(paths)
        Rebuild(keepColumns)
    End Sub

    Public Sub Clear(ByVal keepColumns As Boolean)
        Remove(LoadedPaths(), keepColumns)
    End Sub

    Private Sub RemoveData(ByVal paths As IEnumerable(Of String))
        For Each path As String In paths.ToList()
            rows.RemoveAll(Function(b) String.Equals(b.parent.DwgPath, path, StringComparison.OrdinalIgnoreCase))
            names.Remove(path)
        Next
    End Sub

    ''' <summary>Drops all rows and columns.</summary>
    Public Sub ClearMemory()
        Clear(False)
    End Sub

    ''' <summary>The block names of the drawings loaded (all), or of the blocks that have rows.</summary>
    Public Function BlockNames(ByVal all As Boolean) As List(Of String)
        Dim found As IEnumerable(Of String) = If(all, names.Values.SelectMany(Function(n) n), rows.Select(Function(b) b.EffectiveName))
        Return found.Distinct(StringComparer.OrdinalIgnoreCase).OrderBy(Function(n) n, StringComparer.OrdinalIgnoreCase).ToList()
    End Function

    ''' <summary>
    ''' Builds the grid from the rows: key columns, a column per attribute, position and dynamic
    ''' property (keepColumns keeps those no row has), the filter row on top with its filters.
    ''' </summary>
    Private Sub Rebuild(ByVal keepColumns As Boolean)
        Dim grid As DataGridView = DataGridView
        Dim filters As New Dictionary(Of String, Object)
        If filterrow IsNot Nothing AndAlso filterrow.Index >= 0 Then
            For Each cell As DataGridViewCell In filterrow.Cells
                filters(grid.Columns(cell.ColumnIndex).Name) = cell.Value
            Next
        End If
        updating = True
        grid.Rows.Clear()
        If grid.Columns.Count = 0 Then
            For Each header As String In {StringTable.CachedText113, StringTable.CachedText114, StringTable.CachedText137, StringTable.CachedText115}
                AddColumn(header, header).ReadOnly = True
            Next
        End If
        If Not keepColumns Then
            Do While grid.Columns.Count > keyColumns
                grid.Columns.RemoveAt(keyColumns)
            Loop
        End If
        For Each b As BrefData In rows
            For Each att As AttData In Shown(b)
                If Not grid.Columns.Contains(att.TagFull()) Then AddColumn(att.TagFull(), Header(att))
            Next
        Next
        For Each b As BrefData In rows
            Dim row As New DataGridViewRow With {.Tag = b}
            row.CreateCells(grid)
            Dim keys As String() = {HandleText(b), IO.Path.GetFileName(b.parent.DwgPath), If(b.layout, ""), b.EffectiveName}
            For i As Integer = 0 To grid.Columns.Count - 1
                Dim cell As DataGridViewCell = row.Cells(i)
                Dim att As AttData = If(i < keyColumns, Nothing, Shown(b).FirstOrDefault(Function(a) a.TagFull() = grid.Columns(i).Name))
                If att IsNot Nothing Then
                    att.LoadToCell(cell, New DataGridViewCellStyle With {.ForeColor = Color.Red})
                    If att.AllowedValues IsNot Nothing AndAlso att.AllowedValues.Count > 0 Then cell.ToolTipText = String.Join(", ", att.AllowedValues)
                Else
                    cell.Value = If(i < keyColumns, keys(i), "")
                    cell.Style.BackColor = If(i < keyColumns, keyColor, naColor)
                End If
            Next
            grid.Rows.Add(row)
            For i As Integer = keyColumns To grid.Columns.Count - 1
                row.Cells(i).ReadOnly = row.Cells(i).Tag Is Nothing
            Next
        Next
        InsertFilterRow()
        For Each cell As DataGridViewCell In filterrow.Cells
            If filters.ContainsKey(grid.Columns(cell.ColumnIndex).Name) Then cell.Value = filters(grid.Columns(cell.ColumnIndex).Name)
        Next
        HighlightModifiedCells()
        updating = False
        RunFilter()
    End Sub

    Private Function AddColumn(ByVal name As String, ByVal header As String) As DataGridViewColumn
        Dim col As New DataGridViewTextBoxColumn With {.Name = name, .HeaderText = header}
        If savedWidths.ContainsKey(name) Then col.Width = savedWidths(name)
        DataGridView.Columns.Add(col)
        Return col
    End Function

    ''' <summary>The header of an attribute's column: its tag, the prompt on a second line.</summary>
    Private Shared Function Header(ByVal att As AttData) As String
        Dim text As String = If(BrefData.IsDynPropTag(att.tag), BrefData.TagFromDynamicProp(att.tag), att.tag & att.tagsuffix)
        Return If(String.IsNullOrEmpty(att.prompt), text, text & Environment.NewLine & att.prompt)
    End Function

    ''' <summary>
    ''' Shows the columns that a row shown has a value in, of the kinds shown (positions and
    ''' dynamic properties as EditPositions and EditDynProps say); hides the others.
    ''' </summary>
    Public Sub FilterNAColumns()
        For Each col As DataGridViewColumn In DataGridView.Columns
            If col.Index < keyColumns Then Continue For
            Dim kindShown As Boolean = If(ColIsPosition(col.Name), EditPositions, If(ColIsDynProp(col.Name), EditDynProps, True))
            col.Visible = kindShown AndAlso DataGridView.Rows.Cast(Of DataGridViewRow).Any(Function(r) r IsNot filterrow AndAlso r.Visible AndAlso r.Cells(col.Index).Tag IsNot Nothing)
        Next
    End Sub

    ''' <summary>Positions and dynamic properties shown or not; the lengths written again in the units and precision now.</summary>
    Public Sub UpdateEditOptions(ByVal positions As Boolean, ByVal dynProps As Boolean, ByVal reload As Boolean)
        EditPositions = positions
        EditDynProps = dynProps
        If reload Then
            Me.Reload(lastOptions(2), lastOptions(3), lastOptions(4))
            Exit Sub
        End If
        For Each att As AttData_Ex_Double In rows.SelectMany(Function(b) b.attDatas).OfType(Of AttData_Ex_Double)()
            If Not att.IsAngular Then att.Imperial = Imperial
        Next
        Rebuild(True)
    End Sub

    ''' <summary>A value typed into a cell goes into its AttData; typed text takes the place of a field or format.</summary>
    Protected Overrides Sub CellEdited(ByVal cell As DataGridViewCell)
        Dim att As AttData = TryCast(cell.Tag, AttData)
        If updating OrElse att Is Nothing Then Exit Sub
        updating = True
        If att.editedmtextcode IsNot Nothing AndAlso Convert.ToString(cell.Value) <> att.Value Then att.editedmtextcode = Nothing
        att.LoadFromCell(cell)
        cell.Value = att.Value
        updating = False
    End Sub

    ''' <summary>A value edited among the attributes shown, or a row cloned: what Apply writes.</summary>
    Public Function IsModified_Primary() As Boolean
        Return rows.Any(Function(b) IsClone(b) OrElse Shown(b).Any(Function(a) a.IsModified))
    End Function

    ''' <summary>Any edit pending, also among the attributes not shown (before or after AttSync).</summary>
    Public Function IsModified() As Boolean
        Return IsModified_Primary() OrElse rows.Any(Function(b) b.attDatas.Concat(b.attDatasSynced).Any(Function(a) a.IsModified))
    End Function

    ''' <summary>Colours the cells of edited values and the handles of cloned rows.</summary>
    Public Sub HighlightModifiedCells()
        For Each row As DataGridViewRow In DataGridView.Rows
            Dim b As BrefData = TryCast(row.Tag, BrefData)
            If b Is Nothing Then Continue For
            row.Cells(0).Style.BackColor = If(IsClone(b), modifiedColor, keyColor)
            For Each cell As DataGridViewCell In row.Cells
                Dim att As AttData = TryCast(cell.Tag, AttData)
                If att IsNot Nothing Then cell.Style.BackColor = If(att.IsModified, modifiedColor, If(att.IsPositionOrDynProp, extraColor, Color.Empty))
            Next
        Next
    End Sub

    ''' <summary>True when the cell's value carries field or format codes, given in fstring.</summary>
    Public Function cellIsFieldedOrFormat(ByVal cell As DataGridViewCell, ByRef fstring As String) As Boolean
        Dim att As AttData = TryCast(cell.Tag, AttData)
        If att Is Nothing OrElse att.editedmtextcode Is Nothing Then Return False
        fstring = att.editedmtextcode
        Return True
    End Function

    ''' <summary>A copy of each selected row below it; Apply inserts it as a new block.</summary>
    Public Sub CloneSelectedRows()
        Dim selected As List(Of BrefData) = DataGridView.SelectedCells.Cast(Of DataGridViewCell).
            Where(Function(c) c.OwningRow IsNot filterrow).Select(Function(c) TryCast(c.OwningRow.Tag, BrefData)).Where(Function(b) b IsNot Nothing).Distinct().ToList()
        If selected.Count = 0 Then Exit Sub
        For Each b As BrefData In selected
            rows.Insert(rows.IndexOf(b) + 1, b.CreateCopy())
        Next
        Rebuild(True)
        OnModified()
    End Sub

    Public Sub GetBrefOnRow(ByVal row As DataGridViewRow, ByRef drawing As String, ByRef handle As String)
        Dim b As BrefData = TryCast(row.Tag, BrefData)
        If b Is Nothing Then Exit Sub
        drawing = b.parent.DwgPath
        handle = HandleText(b)
    End Sub

    ''' <summary>The row's drawing: its name without extension and its path.</summary>
    Public Sub GetRowProperties(ByVal row As DataGridViewRow, ByRef fileName As String, ByRef path As String)
        Dim b As BrefData = TryCast(row.Tag, BrefData)
        If b Is Nothing Then Exit Sub
        path = b.parent.DwgPath
        fileName = IO.Path.GetFileNameWithoutExtension(path)
    End Sub

    ''' <summary>The drawings of the rows of the cells selected.</summary>
    Public Function SelectedDwgPaths() As List(Of String)
        Return DataGridView.SelectedCells.Cast(Of DataGridViewCell).Select(Function(c) TryCast(c.OwningRow.Tag, BrefData)).
            Where(Function(b) b IsNot Nothing).Select(Function(b) b.parent.DwgPath).Distinct().ToList()
    End Function

    ''' <summary>
    ''' Writes the rows (only those shown when visibleOnly) as CSV: the key columns and the columns
    ''' shown, header texts first; a not-available cell as naText. With no file given, the save
    ''' dialog (titled title when given) asks for it. False when nothing was written.
    ''' </summary>
    Public Function Export2CSV(ByVal csvFile As String, ByVal separator As String, ByVal visibleOnly As Boolean, ByVal naText As String, ByVal title As String, ByVal sfd As SaveFileDialog) As Boolean
        If String.IsNullOrEmpty(csvFile) Then
            If Not String.IsNullOrEmpty(title) Then sfd.Title = title
            If sfd.ShowDialog() <> DialogResult.OK Then Return False
            csvFile = sfd.FileName
        End If
        Dim cols As List(Of DataGridViewColumn) = DataGridView.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Index < keyColumns OrElse c.Visible OrElse Not visibleOnly).ToList()
        Dim quote As Func(Of String, String) = Function(v) If(v.Contains(separator) OrElse v.Contains("""") OrElse v.Contains(vbLf) OrElse v.Contains(vbCr), """" & v.Replace("""", """""") & """", v)
        Dim lines As New List(Of String) From {String.Join(separator, cols.Select(Function(c) quote(c.HeaderText.Split({Environment.NewLine}, StringSplitOptions.None)(0))))}
        For Each row As DataGridViewRow In DataGridView.Rows
            If row Is filterrow OrElse (visibleOnly AndAlso Not row.Visible) Then Continue For
            lines.Add(String.Join(separator, cols.Select(Function(c) quote(If(c.Index >= keyColumns AndAlso row.Cells(c.Index).Tag Is Nothing, naText, Convert.ToString(row.Cells(c.Index).Value))))))
        Next
        IO.File.WriteAllLines(csvFile, lines, Text.Encoding.UTF8)
        RaiseEvent Log(String.Format(My.Resources.msgWritten, csvFile), False)
        Return True
    End Function

    Public Overrides Sub Dispose()
        RemoveHandler cmdCancel.Click, AddressOf Cancel_Click
        MyBase.Dispose()
    End Sub
End Class
