Imports System.Reflection
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports BrimeBex
Imports Localization
Imports ObroTix
Imports AcApp = Autodesk.AutoCAD.ApplicationServices.Core.Application

''' <summary>
''' The main window as the host's command opens it, driven through its own controls and
''' handlers, on copies (A.dwg, B.dwg) of Drawings/Blocks.dwg (see BrimeBexTests).
''' </summary>
Public Class AppTests
    Implements IDisposable

    ReadOnly folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    ReadOnly a, b As String
    ReadOnly form As FrmMain

    Sub New()
        BrimeBex.Properties.Settings.Default.DefaultDocBAE = ""
        BrimeBex.Properties.Settings.Default.ExportDefault = False
        Dim copies = BrimeBexTests.CopiesIn(folder)
        a = copies(0)
        b = copies(1)
        ' Mono's file dialog opens on the desktop folder and, where there is none, never takes a typed path.
        IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        ' The Excel export shows its file through the stand-in for the Windows file browser.
        Dim explorer = IO.Path.GetFullPath(IO.Path.Combine(IO.Path.GetDirectoryName(BrimeBexTests.TestDrawing("Blocks.dwg")), "../../../stubs/Explorer"))
        If Not Environment.GetEnvironmentVariable("PATH").Contains(explorer) Then Environment.SetEnvironmentVariable("PATH", explorer & IO.Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        Call New Commands().ShowAttributeSheet()
        form = Application.OpenForms.OfType(Of FrmMain).Last()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If form.dgvAttSheet IsNot Nothing AndAlso form.dgvAttSheet.IsModified() Then DocumentTests.AnswerMessageBox(DialogResult.OK)
        form.Close()
        BrimeBexTests.CloseDocuments()
        IO.Directory.Delete(folder, True)
    End Sub

    ''' <summary>A control, menu item or other member of the window, by its field name.</summary>
    Function Field(Of T)(name As String) As T
        Return DirectCast(GetType(FrmMain).GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(form), T)
    End Function

    Sub Click(name As String)
        Dim item = Field(Of Object)(name)
        If TypeOf item Is ToolStripItem Then DirectCast(item, ToolStripItem).PerformClick() Else DirectCast(item, Button).PerformClick()
    End Sub

    ''' <summary>Clicks an item of the export and import menu: the menu tells its handler which.</summary>
    Sub ImportExport(index As Integer)
        GetType(FrmMain).GetMethod("cmd_ImportExport_ItemClicked", BindingFlags.Instance Or BindingFlags.NonPublic).
            Invoke(form, {Nothing, New ToolStripItemClickedEventArgs(Field(Of ContextMenuStrip)("cmsImportExport").Items(index))})
    End Sub

    ''' <summary>Imports the first worksheet of the workbook; answers OK to the message box that follows, where one does.</summary>
    Sub ImportWorkbook(xlsx As String, Optional message As Boolean = False)
        DocumentTests.AnswerFileDialog(xlsx)
        DocumentTests.WhenDialogOpens(Of Toolbox.SelectObjectsDialog)(Sub(d)
                                                                        d.DialogResult = DialogResult.OK
                                                                        If message Then DocumentTests.AnswerMessageBox(DialogResult.OK)
                                                                    End Sub)
        ImportExport(2)
    End Sub

    Function Files() As Toolbox.AutoFileListView
        Return Field(Of Toolbox.AutoFileListView)("fileList")
    End Function

    Function LogText() As String
        Return Field(Of TextBox)("tbLog").Text
    End Function

    <Fact>
    Sub StartOpensTheWindowInTrialModeWithTheSessionsDefaults()
        Assert.True(form.Visible)
        Assert.True(form.cmdActivate.Visible)
        form.cmdActivate.PerformClick()
        Assert.True(form.cmdActivate.Visible)
        Assert.Equal("", Field(Of Button)("cmdBlockNameFilter").Text)
        Field(Of CheckBox)("chQuickScan").Checked = True
        form.Close()
        Call New Commands().ShowAttributeSheet()
        Dim second = Application.OpenForms.OfType(Of FrmMain).Last()
        Assert.NotSame(form, second)
        Assert.True(DirectCast(GetType(FrmMain).GetField("chQuickScan", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(second), CheckBox).Checked)
        second.Close()
    End Sub

    <Fact>
    Sub OptionsDialogShowsTheOptionsAndHandsBackTheChanges()
        Dim export = IO.Path.Combine(folder, "sheet.xlsx")
        Files().Add(a)
        Dim shown As Boolean = True
        DocumentTests.WhenDialogOpens(Of frmScanOptions)(Sub(d)
                                                           shown = d.chPosition.Checked
                                                           d.chPosition.Checked = True
                                                           d.chShowLengthImperials.Checked = True
                                                           d.chDynProps.Checked = True
                                                           d.chNaturalSorting.Checked = True
                                                           d.cbLengthPrec.Text = "0.1"
                                                           d.chExportDefault.Checked = True
                                                           d.txExportDefault.Text = export
                                                           d.cmdOK.PerformClick()
                                                       End Sub)
        Click("cmdOptions")
        Assert.False(shown)
        Assert.True(dgvAttributesSpreadsheet.EditPositions)
        Assert.Equal("10""", CStr(form.dgvSpreadsheet.Rows(1).Cells("~*POSITION X").Value))
        Assert.True(form.dgvSpreadsheet.Columns("~*POSITION X").Visible AndAlso form.dgvSpreadsheet.Columns("~*WIDTH").Visible)
        Assert.Equal(("0.1", True), (dgvAttributesSpreadsheet.Precision, form.dgvAttSheet.NaturalSort))
        ImportExport(0)
        Assert.True(IO.File.Exists(export))
    End Sub

    <Fact>
    Sub TheColourMenuChangesThePanelsColours()
        Dim panel = Field(Of Control)("pnlRight")
        Dim before = panel.BackColor
        Click("mnuStyleDark")
        Assert.NotEqual(before, panel.BackColor)
        Click("mnuStyleDefault")
        Assert.Equal(before, panel.BackColor)
    End Sub
    Function Cell(handle As String, column As String) As DataGridViewCell
        Return form.dgvSpreadsheet.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Index > 0 AndAlso CStr(r.Cells(0).Value) = handle).Cells(column)
    End Function

    Function RowsShown() As String()
        Return form.dgvSpreadsheet.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Index > 0 AndAlso r.Visible).Select(Function(r) CStr(r.Cells(1).Value) & " " & CStr(r.Cells(0).Value)).ToArray()
    End Function

    Sub SelectFile(ParamArray indexes As Integer())
        For Each item As ListViewItem In Field(Of ListView)("lvDrawing").Items
            item.Selected = indexes.Contains(item.Index)
        Next
    End Sub

    ''' <summary>The value of an attribute of the block (handle) in the drawing on disk.</summary>
    Shared Function OnDisk(path As String, handle As String, tag As String) As String
        Dim db = BrimeBexTests.Read(path)
        Using tr = db.TransactionManager.StartTransaction()
            Return BrimeBexTests.Values(BrimeBexTests.Row(New AcadDrawing(db, tr), handle).attDatas).FirstOrDefault(Function(v) v.StartsWith(tag & "="))
        End Using
    End Function

    <Fact>
    Sub WorkingSessionsAreSavedOpenedStartedAnewAndClosed()
        Files().Add(New List(Of String) From {a, b})
        Field(Of CheckBox)("chQuickScan").Checked = True
        Dim bae = IO.Path.Combine(folder, "work.bae")
        DocumentTests.AnswerFileDialog(bae)
        Click("mnuSaveAs")
        Assert.Contains(IO.Path.GetFileName(a), IO.File.ReadAllText(bae))
        Click("mnuNew")
        Assert.Empty(Files().AllFiles(False))
        Assert.True(Field(Of CheckBox)("chQuickScan").Checked)
        Field(Of CheckBox)("chQuickScan").Checked = False
        DocumentTests.AnswerFileDialog(bae)
        Click("mnuOpen")
        Assert.Equal({a, b}, Files().AllFiles(False))
        Assert.True(Field(Of CheckBox)("chQuickScan").Checked)
        Assert.Equal(6, RowsShown().Length)
        Field(Of CheckBox)("chAttSync").Checked = True
        Click("mnuSave")
        Assert.Contains("""ATTSYNC"":true", IO.File.ReadAllText(bae).Replace(" ", ""))
        ' A session that cannot be saved stays open when a new one is asked for.
        IO.File.Delete(bae)
        IO.Directory.CreateDirectory(bae)
        DocumentTests.AnswerMessageBox(DialogResult.OK)
        Click("mnuNew")
        Dim kept = Files().AllFiles(False)
        IO.Directory.Delete(bae)
        Assert.Equal({a, b}, kept)
        Assert.True(Field(Of ToolStripMenuItem)("mnuClose").Enabled)
        Click("mnuClose")
        Assert.Empty(Files().AllFiles(False))
        Assert.Empty(RowsShown())
    End Sub

    <Fact>
    Sub TheDrawingListAddsRemovesReloadsOpensAndClears()
        DocumentTests.AnswerFileDialog(a)
        Click("mnuAddFiles")
        Assert.Equal({a}, Files().AllFiles(False))
        Assert.Equal("4 block(s)", Field(Of ListView)("lvDrawing").Items(0).SubItems(1).Text)
        DocumentCollectionExtension.Open(AcApp.DocumentManager, b, False)
        Click("mnuAddOpenDrawings")
        Assert.Equal(8, RowsShown().Length)
        SelectFile(1)
        Click("cmdRemove")
        Assert.Equal({"A.dwg 40", "A.dwg 50", "A.dwg 53", "A.dwg 60"}, RowsShown())
        IO.File.Copy(b, a, True)
        SelectFile(0)
        Click("cmdReload")
        Assert.Equal("4 block(s)", Field(Of ListView)("lvDrawing").Items(0).SubItems(1).Text)
        Click("cmdOpen")
        Assert.Equal(a, AcApp.DocumentManager.MdiActiveDocument.Name)
        Click("mnuClearList")
        Assert.Empty(RowsShown())

        Dim tree = IO.Path.Combine(folder, "tree")
        For i = 1 To 11
            tree = IO.Path.Combine(tree, "f" & i)
            IO.Directory.CreateDirectory(tree)
            IO.File.Copy(a, IO.Path.Combine(tree, i & ".dwg"))
        Next
        Dim cancel As EventHandler = Sub() If form.progBar.Visible Then Field(Of Button)("cmdCancel").PerformClick()
        AddHandler Files().Progressing, cancel
        Files().AddFolder(IO.Path.Combine(folder, "tree"))
        Assert.Empty(Files().AllFiles(False))
        RemoveHandler Files().Progressing, cancel
        DocumentTests.AnswerMessageBox(DialogResult.OK)
        Files().AddFolder(IO.Path.Combine(folder, "tree"))
        Assert.Equal(10, Files().AllFiles(False).Count)
    End Sub

    <Fact>
    Sub LoadingFollowsTheFilterAndTheScanOptions()
        Files().Add(a)
        Assert.Contains("A.dwg: 4 block(s) read.", LogText())
        Field(Of CheckBox)("chQuickScan").Checked = True
        Field(Of CheckBox)("chMLeader").Checked = True
        Assert.Equal({"A.dwg 40", "A.dwg 50", "A.dwg 52", "A.dwg 60"}, RowsShown())
        Field(Of CheckBox)("chAttSync").Checked = True
        Assert.False(Cell("60", "NAME [2]").ReadOnly)
        DocumentTests.WhenDialogOpens(Of Toolbox.FilterDialog)(Sub(d)
                                                                 d.txFilter.Text = "T*"
                                                                 d.cmdOK.PerformClick()
                                                             End Sub)
        Click("cmdBlockNameFilter")
        Assert.Equal({"A.dwg 40", "A.dwg 60"}, RowsShown())
        Assert.EndsWith(StringTable.CachedText87 & Environment.NewLine & "Title" & Environment.NewLine, LogText())
        form.dgvSpreadsheet.Rows(0).Cells("NUMBER").Value = "A-*"
        Assert.Equal({"A.dwg 40"}, RowsShown())
        Assert.Equal("1 / 2", Field(Of Label)("lbFilterStatus").Text)
    End Sub

    <Fact>
    Sub EditsAreAppliedAfterTheLockedLayerWarning()
        Files().Add(a)
        Assert.False(form.btnApply.Enabled)
        Cell("40", "NUMBER").Value = "Z-1"
        Cell("50", "TAG").Value = "D-9"
        Assert.True(form.btnApply.Enabled)
        DocumentTests.AnswerMessageBox(DialogResult.Yes)
        Click("btnApply")
        Assert.False(form.btnApply.Enabled)
        Assert.Equal(("NUMBER=Z-1", "TAG=D-9"), (OnDisk(a, "40", "NUMBER"), OnDisk(a, "50", "TAG")))
        Assert.Contains("A.dwg: 2 block(s) written.", LogText())
    End Sub

    <Fact>
    Sub ClonedRowsAreAddedAsBlocks()
        Files().Add(a)
        Cell("40", "NUMBER").Selected = True
        Click("cmdCloneRows")
        Cell("new:40", "NUMBER").Value = "A-7"
        Click("btnApply")
        Dim added = RowsShown()(1).Split(" "c)(1)
        Assert.Equal("NUMBER=A-7", OnDisk(a, added, "NUMBER"))
    End Sub

    <Fact>
    Sub ExportToExcelAndCsvThenImportIntoANewSession()
        Files().Add(a)
        Dim xlsx = IO.Path.Combine(folder, "A.xlsx"), csv = IO.Path.Combine(folder, "A.csv")
        DocumentTests.AnswerFileDialog(xlsx)
        ImportExport(0)
        DocumentTests.AnswerFileDialog(csv)
        ImportExport(1)
        Assert.StartsWith(StringTable.CachedText113 & "," & StringTable.CachedText114, IO.File.ReadAllText(csv))
        Using pck As New OfficeOpenXml.ExcelPackage(New IO.FileInfo(xlsx))
            Dim ws = pck.Workbook.Worksheets(1)
            Assert.Equal({StringTable.CachedText113, StringTable.CachedText114, StringTable.CachedText103, StringTable.CachedText137, StringTable.CachedText115},
                         Enumerable.Range(1, 5).Select(Function(c) CStr(ws.Cells(1, c).Value)))
            Assert.Equal(({"40", a, "A-101"}), {CStr(ws.Cells(2, 1).Value), CStr(ws.Cells(2, 3).Value), CStr(ws.Cells(2, 6).Value)})
            Assert.Equal(("FF0000FF", "FFF0F8FF"), (ws.Cells(1, 1).Style.Fill.BackgroundColor.Rgb, ws.Cells(2, 6).Style.Fill.BackgroundColor.Rgb))
            ws.Cells(2, 6).Value = "A-200"
            pck.Save()
        End Using
        ImportWorkbook(xlsx)
        Assert.Equal({a}, Files().AllFiles(False))
        Assert.Equal(("A-200", True), (CStr(Cell("40", "NUMBER").Value), form.btnApply.Enabled))
        Click("btnApply")
        Assert.Equal("NUMBER=A-200", OnDisk(a, "40", "NUMBER"))

        ' A workbook of another layout leaves the session as it is.
        Using pck As New OfficeOpenXml.ExcelPackage(New IO.FileInfo(xlsx))
            pck.Workbook.Worksheets(1).Cells(1, 1).Value = "Other"
            pck.Save()
        End Using
        ImportWorkbook(xlsx, True)
        Assert.Equal({a}, Files().AllFiles(False))
        Assert.EndsWith(StringTable.CachedText116, LogText())
        ' An empty row under the header is passed over.
        Using pck As New OfficeOpenXml.ExcelPackage(New IO.FileInfo(xlsx))
            Dim ws = pck.Workbook.Worksheets(1)
            ws.Cells(1, 1).Value = StringTable.CachedText113
            ws.InsertRow(2, 1)
            ws.Cells(3, 6).Value = "A-300"
            pck.Save()
        End Using
        ImportWorkbook(xlsx)
        Assert.Equal("A-300", CStr(Cell("40", "NUMBER").Value))
    End Sub

    <Fact>
    Sub PicksOnScreenFindTheRowAndLoadTheSelection()
        Files().Add(a)
        DocumentCollectionExtension.Open(AcApp.DocumentManager, a, False)
        Console.SetIn(New IO.StringReader("50" & vbLf))
        Click("cmdSelectOnScreen")
        Assert.True(Cell("50", "TAG").OwningRow.Selected)
        Assert.Contains(StringTable.CachedText257 & "2", LogText())
        Field(Of CheckBox)("chMLeader").Checked = True
        Console.SetIn(New IO.StringReader("40 52" & vbLf & vbLf))
        Click("mnuSelectInDrawing")
        Assert.Equal({"A.dwg 40", "A.dwg 52"}, RowsShown())
    End Sub

    <Fact>
    Sub ZoomToTheSelectedBlockThawsItsLayer()
        Commons3.s = True
        Files().Add(a)
        form.dgvSpreadsheet.ClearSelection()
        Cell("60", "NUMBER").Selected = True
        Click("cmdZoomTo")
        Dim doc = AcApp.DocumentManager.MdiActiveDocument
        Assert.Equal((a, "Sheet"), (doc.Name, Autodesk.AutoCAD.DatabaseServices.LayoutManager.Current.CurrentLayout))
        Using tr = doc.Database.TransactionManager.StartTransaction()
            Assert.False(DirectCast(tr.GetObject(New AcadDrawing(doc.Database, tr).Layers(OpenMode.ForRead)("Hidden"), OpenMode.ForRead), LayerTableRecord).IsFrozen)
        End Using
    End Sub

    <Fact>
    Sub FitColumnsNothingToExportAndClosingWithPendingChanges()
        Files().Add(a)
        form.dgvSpreadsheet.Columns("NUMBER").Width = 5
        Click("cmdFitColumns")
        Assert.True(form.dgvSpreadsheet.Columns("NUMBER").Width > 5)
        form.dgvSpreadsheet.Rows(0).Cells("NUMBER").Value = "nothing"
        DocumentTests.AnswerMessageBox(DialogResult.OK)
        ImportExport(0)
        Assert.EndsWith(StringTable.CachedText91, LogText())
        Cell("40", "NUMBER").Value = "A-3"
        DocumentTests.AnswerMessageBox(DialogResult.Cancel)
        form.Close()
        Assert.True(form.Visible)
    End Sub
End Class
