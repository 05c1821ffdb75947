''' <summary>
''' Dialogs and wildcard matching shared by the sheet and the application.
''' </summary>
Public Class Commons2

    ''' <summary>The caption of the application's message boxes.</summary>
    Public Shared MessageBoxTitle As String = My.Application.Info.Title

    ' Separates the filters in the recent list; block names may hold "|" (xref blocks).
    Private Const recentSeparator As Char = ChrW(10)
    Private Const recentMax As Integer = 10

    ''' <summary>
    ''' Shows the block-name wildcard dialog: the filter can be edited, or picked from the block
    ''' names found (added to it as one more pattern when addPicked, else in its place) and from
    ''' the recent filters. Returns the filter, or "" when cancelled; on OK a non-empty filter goes
    ''' to the top of recentFilters (one filter a line, the newest first).
    ''' </summary>
    Public Shared Function ShowFilterDialog(ByVal filter As String, ByVal names As List(Of String), ByRef recentFilters As String, ByVal title As String, ByVal addPicked As Boolean) As String
        Dim recent As List(Of String) = If(recentFilters, "").Split(recentSeparator).Where(Function(f) f <> "").ToList()
        Using dlg As New FilterDialog(filter, names, recent, addPicked) With {.Text = title}
            If dlg.ShowDialog() <> DialogResult.OK Then Return ""
            Dim result As String = dlg.txFilter.Text.Trim()
            If result <> "" Then
                recent.RemoveAll(Function(f) String.Equals(f, result, StringComparison.OrdinalIgnoreCase))
                recent.Insert(0, result)
                recentFilters = String.Join(recentSeparator, recent.Take(recentMax))
            End If
            Return result
        End Using
    End Function

    ''' <summary>
    ''' Puts OK and Cancel buttons at the bottom of a dialog, below the controls it holds, and sizes it.
    ''' </summary>
    Friend Shared Sub LayOutDialog(ByVal dialog As Form, ByVal cmdOK As Button, ByVal size As Size)
        cmdOK.Text = "OK"
        cmdOK.DialogResult = DialogResult.OK
        Dim cmdCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .AutoSize = True}
        buttons.Controls.AddRange({cmdCancel, cmdOK})
        dialog.Controls.Add(buttons)
        dialog.AcceptButton = cmdOK
        dialog.CancelButton = cmdCancel
        dialog.ClientSize = size
        dialog.StartPosition = FormStartPosition.CenterParent
        dialog.MinimizeBox = False
        dialog.MaximizeBox = False
        dialog.ShowInTaskbar = False
    End Sub

    ''' <summary>
    ''' Whether text matches the wildcard pattern, without regard to case, as block names are
    ''' matched: "," separates patterns of which one must match; in a pattern "~" at the start
    ''' negates it, "*" matches any characters, "?" one, "#" a digit, "@" a letter, "." a character
    ''' that is neither, [...] one of those listed ([~...] one not listed), and "`" takes the next
    ''' character as it is.
    ''' </summary>
    Public Shared Function WildcardMatch(ByVal text As String, ByVal pattern As String) As Boolean
        For Each p As String In pattern.Split(","c)
            Dim negate As Boolean = p.StartsWith("~")
            Dim rx As New Text.StringBuilder("^")
            Dim i As Integer = If(negate, 1, 0)
            Do While i < p.Length
                Select Case p(i)
                    Case "*"c : rx.Append(".*")
                    Case "?"c : rx.Append(".")
                    Case "#"c : rx.Append("[0-9]")
                    Case "@"c : rx.Append("[A-Za-z]")
                    Case "."c : rx.Append("[^A-Za-z0-9]")
                    Case "`"c
                        i += 1
                        If i < p.Length Then rx.Append(Regex.Escape(p(i)))
                    Case "["c
                        Dim close As Integer = p.IndexOf("]"c, i + 1)
                        If close < 0 Then
                            rx.Append("\[")
                        Else
                            Dim chars As String = p.Substring(i + 1, close - i - 1)
                            rx.Append(If(chars.StartsWith("~"), "[^" & Regex.Escape(chars.Substring(1)), "[" & Regex.Escape(chars)) & "]")
                            i = close
                        End If
                    Case Else : rx.Append(Regex.Escape(p(i)))
                End Select
                i += 1
            Loop
            If Regex.IsMatch(text, rx.Append("$").ToString(), RegexOptions.IgnoreCase Or RegexOptions.Singleline) Xor negate Then Return True
        Next
        Return False
    End Function
End Class

''' <summary>
''' The form of Commons2.ShowFilterDialog: the filter on top, the block names found on the left,
''' the recent filters on the right. Picking in a list fills the filter.
''' </summary>
Friend Class FilterDialog
    Inherits Form

    Friend ReadOnly txFilter As New TextBox With {.Dock = DockStyle.Top}
    Friend ReadOnly lbNames As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}
    Friend ReadOnly lbRecent As New ListBox With {.Dock = DockStyle.Right, .Width = 200, .IntegralHeight = False}
    Friend ReadOnly cmdOK As New Button

    Friend Sub New(ByVal filter As String, ByVal names As List(Of String), ByVal recent As List(Of String), ByVal addPicked As Boolean)
        txFilter.Text = filter
        If names IsNot Nothing Then lbNames.Items.AddRange(names.ToArray())
        lbRecent.Items.AddRange(recent.ToArray())
        AddHandler lbNames.SelectedIndexChanged,
            Sub()
                If lbNames.SelectedItem Is Nothing Then Exit Sub
                Dim kept As String = txFilter.Text.Trim()
                txFilter.Text = If(addPicked AndAlso kept <> "", kept & ",", "") & lbNames.SelectedItem.ToString()
            End Sub
        AddHandler lbRecent.SelectedIndexChanged,
            Sub()
                If lbRecent.SelectedItem IsNot Nothing Then txFilter.Text = lbRecent.SelectedItem.ToString()
            End Sub

        Controls.AddRange({lbNames, lbRecent, txFilter})
        Commons2.LayOutDialog(Me, cmdOK, New Size(460, 320))
    End Sub
End Class
