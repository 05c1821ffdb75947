Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports BrimeBex
Imports Localization
Imports AcApp = Autodesk.AutoCAD.ApplicationServices.Core.Application

''' <summary>
''' The attribute sheet on two copies (A.dwg, B.dwg) of Drawings/Blocks.dwg (see BrimeBexTests).
''' </summary>
Public Class SheetTests
    Implements IDisposable

    ReadOnly folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    ReadOnly form As New Form
    ReadOnly grid As New DataGridView With {.AllowUserToAddRows = False, .Dock = DockStyle.Fill}
    ReadOnly cancel As New Button
    ReadOnly sheet As dgvAttributesSpreadsheet
    ReadOnly status As New Dictionary(Of String, String)
    ReadOnly a, b As String

    Sub New()
        form.Controls.AddRange({grid, cancel})
        form.Show()
        sheet = New dgvAttributesSpreadsheet(grid, New ProgressBar, cancel)
        AddHandler sheet.LogSumOnDrawing, Sub(path As String, text As String) status(IO.Path.GetFileName(path)) = text
        dgvAttributesSpreadsheet.EditPositions = True
        dgvAttributesSpreadsheet.EditDynProps = True
        Dim copies = BrimeBexTests.CopiesIn(folder)
        a = copies(0)
        b = copies(1)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        BrimeBexTests.CloseDocuments()
        dgvAttributesSpreadsheet.Canceled = False
        form.Close()
        IO.Directory.Delete(folder, True)
    End Sub

    Sub Load(Optional wildcards As String = "*", Optional quickScan As Boolean = False, Optional mleader As Boolean = False, Optional reload As Boolean = False)
        sheet.Load(wildcards, New List(Of String) From {a, b}, True, False, quickScan, mleader, False, reload)
    End Sub

    ''' <summary>The rows shown as "drawing handle".</summary>
    Function Rows() As String()
        Return grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) r IsNot sheet.filterrow AndAlso r.Visible).
            Select(Function(r) CStr(r.Cells(1).Value) & " " & CStr(r.Cells(0).Value)).ToArray()
    End Function

    Function Cell(path As String, handle As String, column As String) As DataGridViewCell
        Return grid.Rows.Cast(Of DataGridViewRow).First(Function(r) r IsNot sheet.filterrow AndAlso
            DirectCast(r.Tag, BrefData).parent.DwgPath = path AndAlso CStr(r.Cells(0).Value) = handle).Cells(column)
    End Function

    Function Columns() As String()
        Return grid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Select(Function(c) c.Name).ToArray()
    End Function

    <Fact>
    Sub LoadReadsTheBlocksOfEachDrawingByWildcardsAndOptions()
        Load()
        Assert.Equal({"A.dwg 40", "A.dwg 50", "A.dwg 53", "A.dwg 60", "B.dwg 40", "B.dwg 50", "B.dwg 53", "B.dwg 60"}, Rows())
        Assert.Equal({StringTable.CachedText113, StringTable.CachedText114, StringTable.CachedText137, StringTable.CachedText115}, grid.Columns.Cast(Of DataGridViewColumn).Take(4).Select(Function(c) c.HeaderText))
        Assert.Equal({"~*POSITION X", "~*POSITION Y", "~*POSITION Z", "NUMBER", "NAME", "NAME [2]", "NOTE", "FILE", "TAG", "~*WIDTH", "~*ANGLE", "~*VISIBILITY"}, Columns().Skip(4))
        Assert.Equal({"40", "A.dwg", "Layout[Model]", "Title", "10", "20", "0", "A-101", "Ann", "Bob", "Line one" & vbCrLf & "Line two", "A.dwg", ""},
                     Cell(a, "40", "TAG").OwningRow.Cells.Cast(Of DataGridViewCell).Take(13).Select(Function(c) CStr(c.Value)))
        Assert.True(Cell(a, "40", "TAG").ReadOnly AndAlso Cell(a, "40", "NUMBER").OwningColumn.HeaderText = "NUMBER" & Environment.NewLine & "Drawing number")
        Assert.Equal(("Layout[Sheet]", "4 block(s)"), (CStr(Cell(b, "60", "NAME").OwningRow.Cells(2).Value), status("B.dwg")))

        dgvAttributesSpreadsheet.EditPositions = False
        dgvAttributesSpreadsheet.EditDynProps = False
        Load("D*")
        Assert.Equal({"A.dwg 50", "B.dwg 50"}, Rows())
        Assert.Equal({"TAG"}, Columns().Skip(4))
        Load(quickScan:=True, mleader:=True, reload:=True)
        Assert.Equal({"A.dwg 40", "A.dwg 50", "A.dwg 52", "A.dwg 60", "B.dwg 40", "B.dwg 50", "B.dwg 52", "B.dwg 60"}, Rows())
        Assert.Equal("R-7", CStr(Cell(a, "52", "REF").Value))
        Assert.Equal({"Desk", "Label", "Title"}, sheet.BlockNames(False))
        Assert.Equal({"Desk", "Label", "Plain", "Title"}, sheet.BlockNames(True))
    End Sub

    <Fact>
    Sub AttSyncShowsTheSyncedAttributesAndCancelStopsTheLoad()
        Dim before = IO.File.ReadAllText(a)
        sheet.ATTSYNC = True
        Load()
        Assert.Equal(("ACME", ""), (CStr(Cell(a, "60", "NUMBER").Value), CStr(Cell(a, "60", "NAME [2]").Value)))
        Assert.False(Cell(a, "60", "NAME [2]").ReadOnly)
        Assert.Equal(before, IO.File.ReadAllText(a))
        sheet.ATTSYNC = False
        Assert.True(Cell(a, "60", "NAME [2]").ReadOnly)

        AddHandler sheet.Log, Sub() dgvAttributesSpreadsheet.Canceled = True
        IO.File.WriteAllText(b, "")
        Load(reload:=True)
        Assert.Equal(8, Rows().Length)
        Assert.Equal(("4 block(s)", "Canceled."), (status("A.dwg"), status("B.dwg")))
    End Sub

    <Fact>
    Sub AnAttSyncLoadLeavesAnOpenDrawingAsItIs()
        DocumentCollectionExtension.Open(AcApp.DocumentManager, a, False)
        sheet.ATTSYNC = True
        Load()
        sheet.ATTSYNC = False
        Dim name = Cell(a, "60", "NAME")
        Assert.Equal(("Cy", "ACME", "Layout[Sheet]"), (CStr(name.Value), CStr(Cell(a, "60", "NUMBER").Value), CStr(name.OwningRow.Cells(2).Value)))
    End Sub

    <Fact>
    Sub EditedCellsAreAppliedToTheDrawingsAndAFailureStaysPending()
        Load()
        Dim modified As Integer
        AddHandler DirectCast(sheet, Toolbox.datagridSpreadsheet).Modified, Sub() modified += 1
        Cell(a, "40", "NUMBER").Value = "A-9"
        Assert.Equal((1, True), (modified, sheet.IsModified_Primary()))
        Cell(a, "40", "NOTE").Value = "x" & vbCrLf & "y"
        Cell(a, "40", "~*POSITION X").Value = "12"
        Cell(a, "50", "~*WIDTH").Value = "1200"
        Cell(b, "50", "~*VISIBILITY").Value = "Bogus"
        sheet.HighlightModifiedCells()
        Assert.Equal(Drawing.Color.Khaki, Cell(a, "40", "NUMBER").Style.BackColor)
        sheet.ShowLockedLayersWarning = True
        DocumentTests.AnswerMessageBox(DialogResult.Yes)
        Assert.False(sheet.Apply(False))
        Assert.Equal((True, "Bogus"), (sheet.IsModified(), CStr(Cell(b, "50", "~*VISIBILITY").Value)))
        Assert.Equal(("2 block(s) written", "0 block(s) written"), (status("A.dwg"), status("B.dwg")))
        Load(reload:=True)
        Assert.Equal({"A-9", "x" & vbCrLf & "y", "12", "1200"}, {"NUMBER", "NOTE", "~*POSITION X"}.Select(Function(c) CStr(Cell(a, "40", c).Value)).Append(CStr(Cell(a, "50", "~*WIDTH").Value)))
        Assert.Contains("""IsLocked"": true", IO.File.ReadAllText(a))
        Assert.False(sheet.IsModified())
    End Sub

    <Fact>
    Sub ClonedRowsBecomeNewBlocksOnApply()
        Load()
        Cell(a, "40", "NUMBER").Selected = True
        sheet.CloneSelectedRows()
        Assert.Equal({"A.dwg 40", "A.dwg new:40", "A.dwg 50"}, Rows().Take(3))
        Cell(a, "new:40", "NUMBER").Value = "A-2"
        Cell(a, "new:40", "~*POSITION X").Value = "50"
        Assert.True(sheet.Apply(False))
        Dim added = Rows()(1).Split(" "c)(1)
        Assert.DoesNotContain("new:", added)
        Load(reload:=True)
        Assert.Equal({"A-2", "50", "20", "Ann"}, {"NUMBER", "~*POSITION X", "~*POSITION Y", "NAME"}.Select(Function(c) CStr(Cell(a, added, c).Value)))
        Assert.Equal("A-101", CStr(Cell(a, "40", "NUMBER").Value))
    End Sub

    <Fact>
    Sub ExportWritesCsvAndImportedRowsAreApplied()
        Load()
        Dim csv = IO.Path.Combine(folder, "out.csv")
        Assert.True(sheet.Export2CSV(csv, ",", True, "-", "", Nothing))
        Dim lines = IO.File.ReadAllLines(csv)
        Assert.Equal(11, lines.Length) ' a header and 8 rows, two with a note on two lines
        Assert.StartsWith(String.Join(",", StringTable.CachedText113, StringTable.CachedText114, StringTable.CachedText137, StringTable.CachedText115, "Position X"), lines(0))
        Assert.StartsWith("40,A.dwg,Layout[Model],Title,10,20,0,A-101,Ann,Bob,""Line one", lines(1))
        Assert.EndsWith(",-,-,D-1,1600,90,Closed", lines(3))

        Dim headers As New List(Of String) From {"Handle", "Drawing", "Full Path", "Path", "Block Name", "*Position X", "NUMBER", "#Visibility"}
        Dim data As New List(Of List(Of String)) From {
            New List(Of String) From {"40", "A.dwg", a, "", "", "11", "A-5", ""},
            New List(Of String) From {"new:50", "A.dwg", a, "", "", "30", "", "Open"}}
        sheet.Clear(False)
        sheet.ImportData(New List(Of String) From {a}, data, headers)
        Assert.Equal({"A.dwg 40", "A.dwg 50", "A.dwg new:50"}, Rows())
        Assert.True(sheet.IsModified_Primary())
        DocumentTests.AnswerMessageBox(DialogResult.Yes)
        Assert.True(sheet.Apply(False))
        Load(reload:=True)
        Assert.Equal(("11", "A-5"), (CStr(Cell(a, "40", "~*POSITION X").Value), CStr(Cell(a, "40", "NUMBER").Value)))
        Assert.Equal(2, grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) CStr(r.Cells(3).Value) = "Desk" AndAlso CStr(r.Cells(1).Value) = "A.dwg").Count())
        Assert.Contains({"30", "Open"}, grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) CStr(r.Cells(3).Value) = "Desk").Select(Function(r) {CStr(r.Cells("~*POSITION X").Value), CStr(r.Cells("~*VISIBILITY").Value)}))
    End Sub

    <Fact>
    Sub SelectionRemoveAndSavedColumnWidths()
        dgvAttributesSpreadsheet.LoadSavedColWidths("123 NUMBER" & vbLf & "bad")
        Load()
        Assert.Equal(123, grid.Columns("NUMBER").Width)
        grid.Columns("NAME").Width = 77
        Dim widths As List(Of String) = Nothing
        Assert.Contains("77 NAME", sheet.CurrentColWidths(widths).Split(CChar(vbLf)))
        sheet.Remove(New List(Of String) From {b}, False)
        Assert.Equal(4, Rows().Length)

        Dim doc = DocumentCollectionExtension.Open(AcApp.DocumentManager, b, False)
        Console.SetIn(New IO.StringReader("60 52" & vbLf & vbLf))
        Dim res = doc.Editor.GetSelection(New PromptSelectionOptions(), New SelectionFilter({New TypedValue(0, "INSERT,MULTILEADER")}))
        sheet.LoadSelection(res.Value)
        Assert.Equal({"A.dwg 40", "A.dwg 50", "A.dwg 53", "A.dwg 60", "B.dwg 60", "B.dwg 52"}, Rows())
        Assert.Equal("2 block(s)", status("B.dwg"))
    End Sub
End Class
