Imports Toolbox

Public Class ToolboxTests

    ''' <summary>A sheet of its own kind on datagridSpreadsheet, as the application's sheet builds on it.</summary>
    Class Sheet
        Inherits datagridSpreadsheet
        Sub New(ParamArray rows As String()())
            MyBase.New(New DataGridView With {.AllowUserToAddRows = False})
            DataGridView.Columns.Add("Name", "Name")
            DataGridView.Columns.Add("Size", "Size")
            For Each row As String() In rows
                DataGridView.Rows.Add(row)
            Next
            InsertFilterRow()
        End Sub

        Function Shown() As String
            Return String.Join(" ", From row As DataGridViewRow In DataGridView.Rows Where row IsNot filterrow AndAlso row.Visible Select row.Cells(0).Value)
        End Function
    End Class

    <Fact>
    Sub FilterRowHidesRowsThatDoNotMatchAndCountsThem()
        Dim sheet As New Sheet({"Door1", "12"}, {"Door2", "5"}, {"Window", "12"})
        Dim status As New Label
        sheet.lbFilterStatus = status
        Dim filtered, progressing, modified As Integer
        AddHandler sheet.Filtered, Sub() filtered += 1
        AddHandler sheet.RunFilterProgressing, Sub() progressing += 1
        AddHandler sheet.Modified, Sub() modified += 1

        sheet.filterrow.Cells(0).Value = "door*"
        Assert.Equal("Door1 Door2", sheet.Shown())
        Assert.Equal((1, 3), (filtered, progressing))
        Assert.Equal("2 / 3", status.Text)

        sheet.filterrow.Cells(1).Value = "12"
        Assert.Equal("Door1", sheet.Shown())
        sheet.filterrow.Cells(0).Value = "x*"
        Assert.Equal("", sheet.Shown())
        Dim shown, all As Integer
        Assert.Equal("0 / 3", sheet.FilterStatus(shown, all))
        Assert.Equal((0, 3), (shown, all))

        sheet.filterrow.Cells(0).Value = ""
        sheet.filterrow.Cells(1).Value = ""
        Assert.Equal("Door1 Door2 Window", sheet.Shown())
        Assert.Equal(0, modified)
        sheet.DataGridView.Rows(2).Cells(1).Value = "6"
        Assert.Equal((1, 5), (modified, filtered))
    End Sub

    <Fact>
    Sub WildcardsMatchAsBlockNamesAre()
        Assert.True(Commons2.WildcardMatch("DOOR-12", "win*,d?or-##"))
        Assert.False(Commons2.WildcardMatch("door-1a", "door-##"))
        Assert.True(Commons2.WildcardMatch("Door", "~win*"))
        Assert.False(Commons2.WildcardMatch("Window", "~win*"))
        Assert.True(Commons2.WildcardMatch("A1", "@[0-3]"))
        Assert.False(Commons2.WildcardMatch("A4", "@[~4]"))
        Assert.True(Commons2.WildcardMatch("a*b", "a`*b"))
        Assert.False(Commons2.WildcardMatch("axb", "a`*b"))
        Assert.True(Commons2.WildcardMatch("a b", "a.b"))
    End Sub

    <Fact>
    Sub HeaderSortKeepsFilterRowOnTopAndComparesNumbersByValue()
        Dim sheet As New Sheet({"A10", "1"}, {"a2", "1"}, {"A1.5", "1"}, {"A1.25", "1"})
        sheet.NaturalSort = True
        sheet.SortColumn(sheet.DataGridView.Columns(0))
        Assert.Same(sheet.filterrow, sheet.DataGridView.Rows(0))
        Assert.Equal("A1.25 A1.5 a2 A10", sheet.Shown())
        sheet.SortColumn(sheet.DataGridView.Columns(0))
        Assert.Same(sheet.filterrow, sheet.DataGridView.Rows(0))
        Assert.Equal("A10 a2 A1.5 A1.25", sheet.Shown())
        sheet.NaturalSort = False
        sheet.SortColumn(sheet.DataGridView.Columns(1))
        sheet.SortColumn(sheet.DataGridView.Columns(0))
        Assert.Equal("A1.25 A1.5 A10 a2", sheet.Shown())
    End Sub

    ''' <summary>A form with the drawing list, its menu (items tagged with their actions) and buttons.</summary>
    Class ListForm
        Inherits Form
        Public ReadOnly List As New ListView With {.View = View.Details}
        Public ReadOnly FileMenu As New ContextMenuStrip
        Public ReadOnly cmdOpen As New Button
        Public ReadOnly cmdRemove As New Button
        Public ReadOnly Files As AutoFileListView
        Public ReadOnly Changes As New List(Of String)

        Sub New()
            For Each action As AutoFileListView.FileListAction In [Enum].GetValues(GetType(AutoFileListView.FileListAction))
                FileMenu.Items.Add(New ToolStripMenuItem(action.ToString()) With {.Tag = action.ToString()})
            Next
            Controls.AddRange({List, cmdOpen, cmdRemove})
            Files = New AutoFileListView(List, FileMenu, Nothing, cmdRemove, Nothing, cmdOpen, Nothing, Nothing) With {.fileExtensionFilter = "dwg;dwt"}
            AddHandler Files.FileChanged, Sub(paths As List(Of String), removed As Boolean, reload As Boolean, newList As Boolean) Changes.Add(String.Format("{0} {1}{2}{3}", String.Join(",", paths.Select(AddressOf IO.Path.GetFileName)), -removed, -reload, -newList))
            Show()
        End Sub

        Sub ClickItem(action As AutoFileListView.FileListAction, ParamArray selected As Integer())
            SelectItems(selected)
            FileMenu.Items(action).PerformClick()
        End Sub

        Sub SelectItems(ParamArray selected As Integer())
            For Each item As ListViewItem In List.Items
                item.Selected = selected.Contains(item.Index)
            Next
        End Sub
    End Class

    Shared Function FolderTree() As String
        Dim root As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        For Each file As String In {"a.dwg", "b.dwt", "e.txt", "sub/c.dwg", "sub/deeper/d.dwg"}
            Dim path As String = IO.Path.Combine(root, file)
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
            IO.File.WriteAllText(path, "")
        Next
        Return root
    End Function

    <Fact>
    Sub FileListAddsRemovesReloadsAndClears()
        Using form As New ListForm
            Dim opened As Integer
            AddHandler form.cmdOpen.Click, Sub() opened += 1
            form.Files.Add({"/d/a.dwg", "/d/b.dwg", "/d/a.dwg", "/d/c.dwg"})
            form.Files.Add("/d/b.dwg")
            form.ClickItem(AutoFileListView.FileListAction.Reload, 1)
            form.SelectItems(0, 2)
            form.cmdRemove.PerformClick()
            Assert.Equal({"/d/b.dwg"}, form.Files.AllFiles(False))
            form.ClickItem(AutoFileListView.FileListAction.Open, 0)
            Assert.Equal((1, "b.dwg"), (opened, form.Files.SelectedFile(True)))
            form.Files.Remove("/d/x.dwg")
            form.Files.Add("/d/e.dwg")
            form.List.Items.RemoveAt(1)
            Assert.Equal({"/d/b.dwg"}, form.Files.AllFiles(False))
            form.ClickItem(AutoFileListView.FileListAction.Clear)
            Assert.Empty(form.Files.AllFiles(False))
            Assert.Equal({"a.dwg,b.dwg,c.dwg 000", "b.dwg 010", "a.dwg,c.dwg 100", "b.dwg,e.dwg 000", "b.dwg 001"}, form.Changes)
        End Using
    End Sub

    <Fact>
    Sub FolderScanAddsTheTreeAndStopsAtMinusOne()
        Dim root As String = FolderTree()
        Using form As New ListForm
            Dim found As New List(Of Integer)
            Dim done As Integer
            AddHandler form.Files.Progressing, Sub() found.Add(form.Files.ProgressingFolderFound)
            AddHandler form.Files.ProgressingDone, Sub() done += 1
            form.Files.AddFolder(root)
            Assert.Equal({2, 3, 3}, found)
            Assert.Equal((1, -1), (done, form.Files.ProgressingFolderFound))
            Assert.Equal({"a.dwg,b.dwt,c.dwg,d.dwg 000"}, form.Changes)

            form.Files.ClearClick()
            form.Changes.Clear()
            AddHandler form.Files.Progressing, Sub() form.Files.ProgressingFolderFound = -1
            form.Files.AddFolder(root)
            Assert.Equal((4, 2), (found.Count, done))
            Assert.Empty(form.Changes)
            Assert.Empty(form.Files.AllFiles(False))
        End Using
        IO.Directory.Delete(root, True)
    End Sub

    <Fact>
    Sub ValXReadsMetricAndImperialLengths()
        Dim failed As Boolean
        For Each c In {("12.5", 12.5), ("-3,25", -3.25), ("1'-2 1/2""", 14.5), ("3/4""", 0.75), ("2'", 24.0), ("-1' 2.5""", -14.5), ("14 1/2", 14.5)}
            Assert.Equal(c.Item2, Commons4.ValX(c.Item1, failed))
            Assert.False(failed, c.Item1)
        Next
        For Each text As String In {"abc", "", "1/0""", "12 m"}
            Assert.Equal(0.0, Commons4.ValX(text, failed))
            Assert.True(failed, text)
        Next
    End Sub

    <Fact>
    Sub FilterDialogReturnsTheFilterAndPutsItOnTopOfTheRecent()
        Dim recent As String = "A*" & vbLf & "W*,Door"
        DocumentTests.WhenDialogOpens(Of FilterDialog)(Sub(d)
                                       d.lbRecent.SelectedIndex = 1
                                       d.lbNames.SelectedIndex = 0
                                       d.cmdOK.PerformClick()
                                   End Sub)
        Assert.Equal("W*,Door,Door", Commons2.ShowFilterDialog("D*", New List(Of String) From {"Door", "Window"}, recent, "", True))
        Assert.Equal("W*,Door,Door" & vbLf & "A*" & vbLf & "W*,Door", recent)

        DocumentTests.WhenDialogOpens(Of FilterDialog)(Sub(d)
                                       d.lbNames.SelectedIndex = 1
                                       d.cmdOK.PerformClick()
                                   End Sub)
        Assert.Equal("Window", Commons2.ShowFilterDialog("D*", New List(Of String) From {"Door", "Window"}, recent, "", False))
        Assert.StartsWith("Window" & vbLf & "W*,Door,Door", recent)

        DocumentTests.WhenDialogOpens(Of FilterDialog)(Sub(d) d.DialogResult = DialogResult.Cancel)
        Assert.Equal("", Commons2.ShowFilterDialog("D*", Nothing, recent, "", False))
        Assert.StartsWith("Window" & vbLf, recent)
    End Sub
End Class
