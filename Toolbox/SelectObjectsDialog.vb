''' <summary>
''' A dialog that picks one item of a list: DialogResult OK and SelectItem when the user picked one.
''' </summary>
Public Class SelectObjectsDialog
    Inherits Form

    Public ReadOnly MyListView As New ListView With {.View = View.Details, .FullRowSelect = True, .MultiSelect = False, .HideSelection = False, .Dock = DockStyle.Fill}

    Public Sub New()
        Controls.Add(MyListView)
        Commons2.LayOutDialog(Me, New Button, New Size(320, 300))
        AddHandler MyListView.ItemActivate, Sub() DialogResult = DialogResult.OK
    End Sub

    Public Property Title As String
        Get
            Return Text
        End Get
        Set(ByVal value As String)
            Text = value
        End Set
    End Property

    ''' <summary>
    ''' Lists the items, each shown as its property displayMember (as itself when that is empty),
    ''' in one column headed header (no header when empty) that takes widthFactor of the list's width.
    ''' </summary>
    Public Sub PopulateItems(ByVal items As IEnumerable, ByVal displayMember As String, ByVal header As String, ByVal widthFactor As Double)
        MyListView.Items.Clear()
        MyListView.Columns.Clear()
        MyListView.HeaderStyle = If(String.IsNullOrEmpty(header), ColumnHeaderStyle.None, ColumnHeaderStyle.Nonclickable)
        MyListView.Columns.Add(header, CInt(MyListView.ClientSize.Width * widthFactor))
        For Each item As Object In items
            Dim shown As Object = If(String.IsNullOrEmpty(displayMember), item, CallByName(item, displayMember, CallType.Get))
            MyListView.Items.Add(New ListViewItem(Convert.ToString(shown)) With {.Tag = item})
        Next
    End Sub

    ''' <summary>The item selected, or Nothing.</summary>
    Public ReadOnly Property SelectItem As Object
        Get
            Return If(MyListView.SelectedItems.Count = 0, Nothing, MyListView.SelectedItems(0).Tag)
        End Get
    End Property
End Class
