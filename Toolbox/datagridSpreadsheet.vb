''' <summary>
''' A spreadsheet on a DataGridView whose row 0 is the filter row: a text in a column's filter cell
''' (wildcards as Commons2.WildcardMatch reads them) hides the rows whose cell in that column does
''' not match; the filters of several columns all apply. A click on a column header sorts by the
''' column, with numbers inside texts compared by value when NaturalSort is on; the filter row
''' stays on top. A sheet of its own kind inherits this class, builds its columns and rows, and
''' puts the filter row on top with InsertFilterRow.
''' </summary>
Public Class datagridSpreadsheet
    Implements IDisposable

    ''' <summary>Raised when a cell outside the filter row changes.</summary>
    Public Event Modified As EventHandler
    ''' <summary>Raised when the filter has run.</summary>
    Public Event Filtered As EventHandler
    ''' <summary>Raised once for each row while the filter runs.</summary>
    Public Event RunFilterProgressing As EventHandler

    Public ReadOnly Property DataGridView As DataGridView
    ''' <summary>The filter row, row 0; Nothing until InsertFilterRow.</summary>
    Public filterrow As DataGridViewRow
    ''' <summary>The label that the filter writes its status text into, when set.</summary>
    Public lbFilterStatus As Label
    Public Property NaturalSort As Boolean

    Private Shared ReadOnly zebraColor As Color = Color.FromArgb(238, 243, 250)
    Private Shared ReadOnly filterColor As Color = Color.LightYellow
    Private sortedColumn As DataGridViewColumn
    Private sortDescending As Boolean

    Public Sub New(ByVal dgv As DataGridView)
        DataGridView = dgv
        AddHandler dgv.CellValueChanged, AddressOf Grid_CellValueChanged
        AddHandler dgv.ColumnAdded, AddressOf Grid_ColumnAdded
        AddHandler dgv.ColumnHeaderMouseClick, AddressOf Grid_ColumnHeaderMouseClick
    End Sub

    ''' <summary>Puts an empty filter row on top of the grid, whose columns must exist.</summary>
    Protected Sub InsertFilterRow()
        DataGridView.Rows.Insert(0, 1)
        filterrow = DataGridView.Rows(0)
        filterrow.Frozen = True
        filterrow.DefaultCellStyle.BackColor = filterColor
    End Sub

    Protected Sub OnModified()
        RaiseEvent Modified(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Shows the rows whose cells match the filter cell of every column that has one and hides
    ''' the others, stripes them, writes the status into lbFilterStatus and raises Filtered.
    ''' </summary>
    Public Sub RunFilter()
        Dim filters = (From cell As DataGridViewCell In filterrow.Cells
                       Where Convert.ToString(cell.Value) <> ""
                       Select cell.ColumnIndex, Pattern = Convert.ToString(cell.Value)).ToList()
        For Each row As DataGridViewRow In DataGridView.Rows
            If row Is filterrow Then Continue For
            RaiseEvent RunFilterProgressing(Me, EventArgs.Empty)
            row.Visible = filters.All(Function(f) Commons2.WildcardMatch(Convert.ToString(row.Cells(f.ColumnIndex).Value), f.Pattern))
        Next
        ZebraThis(True)
        Dim shown, all As Integer
        Dim status As String = FilterStatus(shown, all)
        If lbFilterStatus IsNot Nothing Then lbFilterStatus.Text = status
        RaiseEvent Filtered(Me, EventArgs.Empty)
    End Sub

    ''' <summary>Counts the rows shown and all rows, the filter row aside; returns "shown / all".</summary>
    Public Function FilterStatus(ByRef shown As Integer, ByRef all As Integer) As String
        shown = 0
        all = 0
        For Each row As DataGridViewRow In DataGridView.Rows
            If row Is filterrow Then Continue For
            all += 1
            If row.Visible Then shown += 1
        Next
        Return String.Format("{0} / {1}", shown, all)
    End Function

    ''' <summary>Stripes the rows shown, every second one, when zebra; else takes the stripes off.</summary>
    Public Sub ZebraThis(ByVal zebra As Boolean)
        Dim n As Integer = 0
        For Each row As DataGridViewRow In DataGridView.Rows
            If row Is filterrow OrElse Not row.Visible Then Continue For
            row.DefaultCellStyle.BackColor = If(zebra AndAlso n Mod 2 = 1, zebraColor, Color.Empty)
            n += 1
        Next
    End Sub

    ''' <summary>Sorts by the column: ascending, then descending when it is sorted by it already.</summary>
    Friend Sub SortColumn(ByVal column As DataGridViewColumn)
        sortDescending = column Is sortedColumn AndAlso Not sortDescending
        If sortedColumn IsNot Nothing Then sortedColumn.HeaderCell.SortGlyphDirection = SortOrder.None
        sortedColumn = column
        DataGridView.Sort(New RowComparer(Me, column.Index, sortDescending))
        column.HeaderCell.SortGlyphDirection = If(sortDescending, SortOrder.Descending, SortOrder.Ascending)
        ZebraThis(True)
    End Sub

    ''' <summary>
    ''' Compares texts with their numbers (digits, with decimals) compared by value and the rest
    ''' without regard to case: "A2" comes before "a10".
    ''' </summary>
    Friend Shared Function NaturalCompare(ByVal a As String, ByVal b As String) As Integer
        Dim partsA As String() = Regex.Split(a, "(\d+(?:\.\d+)?)")
        Dim partsB As String() = Regex.Split(b, "(\d+(?:\.\d+)?)")
        For i As Integer = 0 To Math.Min(partsA.Length, partsB.Length) - 1
            ' Split puts the numbers at the odd places.
            Dim r As Integer = If(i Mod 2 = 1,
                Double.Parse(partsA(i), Globalization.CultureInfo.InvariantCulture).CompareTo(Double.Parse(partsB(i), Globalization.CultureInfo.InvariantCulture)),
                String.Compare(partsA(i), partsB(i), StringComparison.CurrentCultureIgnoreCase))
            If r <> 0 Then Return r
        Next
        Return partsA.Length.CompareTo(partsB.Length)
    End Function

    ''' <summary>Orders rows by one column, the filter row first whatever the direction.</summary>
    Private Class RowComparer
        Implements IComparer
        Private ReadOnly sheet As datagridSpreadsheet
        Private ReadOnly column As Integer
        Private ReadOnly descending As Boolean

        Sub New(ByVal sheet As datagridSpreadsheet, ByVal column As Integer, ByVal descending As Boolean)
            Me.sheet = sheet
            Me.column = column
            Me.descending = descending
        End Sub

        Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            If x Is sheet.filterrow Then Return -1
            If y Is sheet.filterrow Then Return 1
            Dim a As String = Convert.ToString(DirectCast(x, DataGridViewRow).Cells(column).Value)
            Dim b As String = Convert.ToString(DirectCast(y, DataGridViewRow).Cells(column).Value)
            Dim r As Integer = If(sheet.NaturalSort, NaturalCompare(a, b), String.Compare(a, b, StringComparison.CurrentCultureIgnoreCase))
            Return If(descending, -r, r)
        End Function
    End Class

    Private Sub Grid_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        If e.RowIndex < 0 Then Exit Sub
        If filterrow IsNot Nothing AndAlso e.RowIndex = filterrow.Index Then
            RunFilter()
        Else
            CellEdited(DataGridView.Rows(e.RowIndex).Cells(e.ColumnIndex))
            OnModified()
        End If
    End Sub

    ''' <summary>A cell outside the filter row has a new value; Modified is raised next.</summary>
    Protected Overridable Sub CellEdited(ByVal cell As DataGridViewCell)
    End Sub

    ' The sheet sorts itself, so that the filter row stays on top.
    Private Sub Grid_ColumnAdded(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs)
        e.Column.SortMode = DataGridViewColumnSortMode.Programmatic
    End Sub

    Private Sub Grid_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
        If e.Button = MouseButtons.Left Then SortColumn(DataGridView.Columns(e.ColumnIndex))
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        RemoveHandler DataGridView.CellValueChanged, AddressOf Grid_CellValueChanged
        RemoveHandler DataGridView.ColumnAdded, AddressOf Grid_ColumnAdded
        RemoveHandler DataGridView.ColumnHeaderMouseClick, AddressOf Grid_ColumnHeaderMouseClick
    End Sub
End Class
