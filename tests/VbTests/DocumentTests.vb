Imports _lorrefenAppForm

' Windows Forms under Mono keeps one set of open forms, so the test classes run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class DocumentTests
    ''' <summary>An editor (a TextBox) for text documents, as an application joins one to the controls.</summary>
    Class TextHost
        Inherits Document0Controls(Of TextDocument)
        Public ReadOnly Editor As New TextBox
        Sub New(docs As TextDocuments, Optional btnOpen As Control = Nothing, Optional btnNew As Control = Nothing, Optional btnSave As Control = Nothing, Optional tsmiNew As ToolStripMenuItem = Nothing, Optional tsmiSave As ToolStripMenuItem = Nothing, Optional tsmiSaveAs As ToolStripMenuItem = Nothing, Optional tsmiClose As ToolStripMenuItem = Nothing, Optional label As Control = Nothing)
            MyBase.New(docs, btnOpen, btnNew, btnSave, Nothing, Nothing, Nothing, tsmiNew, tsmiSave, tsmiSaveAs, tsmiClose, label)
        End Sub
        Public Overrides Sub LoadEditorToDocument(Optional doc As TextDocument = Nothing)
            If doc Is Nothing Then doc = ActiveDocument
            If doc IsNot Nothing AndAlso doc.Content <> Editor.Text Then doc.Content = Editor.Text
        End Sub
        Public Overrides Sub LoadDocumentToEditor(Optional doc As TextDocument = Nothing)
            Editor.Text = If(ActiveDocument Is Nothing, "", ActiveDocument.Content)
        End Sub
    End Class

    Shared Function TempFile(text As String) As String
        Dim p = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName() & ".txt")
        IO.File.WriteAllText(p, text)
        Return p
    End Function

    Shared Function OpenToWrite(path As String) As IO.FileStream
        Return New IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.Write)
    End Function

    ''' <summary>Does what a user does in the next modal dialog once it shows.</summary>
    Shared Sub WhenDialogOpens(Of T As Form)(answer As Action(Of T))
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim dialog = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                   If dialog IsNot Nothing Then timer.Stop() : answer(dialog)
                               End Sub
        timer.Start()
    End Sub

    Shared Sub AnswerMessageBox(answer As DialogResult)
        WhenDialogOpens(Of Form)(Sub(box) box.DialogResult = answer)
    End Sub

    ''' <summary>Types the path into the file dialog and clicks its Open or Save button.</summary>
    Shared Sub AnswerFileDialog(path As String)
        WhenDialogOpens(Of Form)(Sub(dialog)
                            dialog.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                            CType(dialog.AcceptButton, Button).PerformClick()
                        End Sub)
    End Sub

    <Fact>
    Public Sub SdiNewOpenSaveAutoSaveCloseThroughButtonsAndMenus()
        Dim path = TempFile("alpha")
        Dim form As New Form, btnOpen As New Button, btnNew As New Button, btnSave As New Button, label As New Label With {.Text = "Doc"}
        Dim tsmiSave As New ToolStripMenuItem, tsmiClose As New ToolStripMenuItem
        form.Controls.AddRange({btnOpen, btnNew, btnSave, label})
        form.Show()
        Dim docs As New TextDocuments(True, {"txt", "log"})
        Dim host As New TextHost(docs, btnOpen, btnNew, btnSave, Nothing, tsmiSave, Nothing, tsmiClose, label)
        btnNew.PerformClick()
        Assert.Equal(1, docs.Count)
        Assert.Equal("Doc | Untitled", label.Text)
        ' In SDI the opened file replaces the new document.
        AnswerFileDialog(path)
        btnOpen.PerformClick()
        Assert.Equal(1, docs.Count)
        Assert.Equal(IO.Path.GetDirectoryName(path), host.PreviousBrowsingFolderPath)
        Assert.Equal("alpha", host.Editor.Text)
        Assert.Equal("Doc | " & path, label.Text)
        host.Editor.Text = "beta"
        btnSave.PerformClick()
        Assert.Equal("beta", IO.File.ReadAllText(path))
        Assert.False(docs.ActiveDocument.Modified)
        host.Editor.Text = "gamma"
        tsmiSave.PerformClick()
        Assert.Equal("gamma", IO.File.ReadAllText(path))
        host.AutoSave = True
        host.Editor.Text = "delta"
        ' A save that fails keeps the document open with its changes.
        IO.File.Delete(path)
        IO.Directory.CreateDirectory(path)
        AnswerMessageBox(DialogResult.OK)
        tsmiClose.PerformClick()
        Assert.Equal(("delta", 1), (host.Editor.Text, docs.Count))
        IO.Directory.Delete(path)
        tsmiClose.PerformClick()
        Assert.Equal("delta", IO.File.ReadAllText(path))
        Assert.Equal(0, docs.Count)
        Assert.Equal("Doc", label.Text)
        Assert.Equal("", host.Editor.Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub MultiDocumentCloseActivatesTheOtherAndPromptsForChanges()
        Dim tsmiNew As New ToolStripMenuItem, tsmiSaveAs As New ToolStripMenuItem, tsmiClose As New ToolStripMenuItem
        Dim docs As New TextDocuments(False, {"txt"})
        Dim host As New TextHost(docs, Nothing, Nothing, Nothing, tsmiNew, Nothing, tsmiSaveAs, tsmiClose)
        Dim first = docs.Open(TempFile("one"))
        docs.ActiveDocument = first
        tsmiNew.PerformClick()
        Assert.Equal(2, docs.Count)
        Dim second = docs.ActiveDocument
        Assert.NotSame(first, second)
        host.Editor.Text = "new text"
        Dim newpath = TempFile("") & ".txt"
        AnswerFileDialog(newpath)
        tsmiSaveAs.PerformClick()
        Assert.Equal(newpath, second.FilePath)
        Assert.Equal("new text", IO.File.ReadAllText(newpath))
        tsmiClose.PerformClick()
        Assert.Same(first, docs.ActiveDocument)
        Assert.Equal("one", host.Editor.Text)
        ' A modified document asks before it closes: Cancel keeps it, No closes it unsaved.
        first.Content = "two"
        AnswerMessageBox(DialogResult.Cancel)
        Assert.Equal(DialogResult.Cancel, host.CloseAll())
        Assert.Equal(1, docs.Count)
        AnswerMessageBox(DialogResult.No)
        Assert.Equal(DialogResult.OK, host.CloseAll())
        Assert.Equal(0, docs.Count)
        Assert.Equal("one", IO.File.ReadAllText(first.FilePath))
    End Sub

    <Fact>
    Public Sub LockedTextDocumentReadsWritesAndMovesItsLock()
        Dim path = TempFile("held")
        Dim docs As New TextDocuments(False, {"txt"}, True)
        Dim doc = docs.Open(path)
        Assert.Equal("held", doc.Content)
        Assert.Throws(Of IO.IOException)(Sub() OpenToWrite(path))
        doc.Content = "written"
        doc.Save()
        Using r As New IO.StreamReader(New IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite))
            Assert.Equal("written", r.ReadToEnd)
        End Using
        Dim newpath = path & ".txt"
        doc.SaveAs(newpath)
        OpenToWrite(path).Close()
        Assert.Throws(Of IO.IOException)(Sub() OpenToWrite(newpath))
        docs.Close(doc)
        Assert.True(doc.Disposed)
        Assert.Equal("written", IO.File.ReadAllText(newpath))
    End Sub

    <Fact>
    Public Sub TextDocumentWithoutLockLeavesTheFileFree()
        Dim path = TempFile("free")
        Dim docs As New TextDocuments(True, {"txt"})
        Dim doc = docs.Open(path)
        Assert.Same(doc, docs.Open(path))
        Assert.False(doc.Modified)
        IO.File.WriteAllText(path, "changed outside")
        doc.Content = "mine"
        Assert.True(doc.Modified)
        doc.Save()
        Assert.Equal("mine", IO.File.ReadAllText(path))
    End Sub

    <Fact>
    Public Sub GetFilterSkipsEmptyEntries()
        Assert.Equal("Files|*.txt;*.log", Commons1.GetFilter({"txt", "", "log"}))
        Assert.Equal("Files|*.txt;*.log", Commons1.GetFilter("txt;log"))
        Assert.Equal("", Commons1.GetFilter({""}))
        Assert.Null(Commons1.GetFilter(CType(Nothing, String())))
    End Sub
End Class
