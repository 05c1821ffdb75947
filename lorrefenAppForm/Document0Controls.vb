''' <summary>
''' Gives a plain-text document type and a WinForms helper that connects Open, New, Save, Save As
''' and Close buttons and menu items to a typed document collection. TextDocuments builds
''' TextDocument instances, and each TextDocument reads and writes its whole text either through the
''' file stream its base class holds or straight through the file path. Document0Controls routes
''' every click to one dispatcher, which runs the open, new, save and close flows. Before each save
''' and on each switch of the active document it asks its subclass to copy the editor into a
''' document, and it loads the editor back from the document afterwards. Commons1 builds the file
''' dialog filter from the collection's extensions.
''' </summary>
Public Class TextDocuments
    Inherits Document0s(Of TextDocument)
    Sub New(SDI As Boolean, Extensions As String(), Optional lock As Boolean = False)
        MyBase.New(SDI, Extensions, lock)
    End Sub
    ''' <summary>
    ''' Document factory override, so documents this collection creates are TextDocuments whose
    ''' parent is this collection.
    ''' </summary>
    Protected Overrides Function NewDoc0(filepath As String, parent As Document0s(Of TextDocument), Optional Lock As Boolean = False) As TextDocument
        Return New TextDocument(filepath, Me, Lock)
    End Function
End Class
Public Class TextDocument
    Inherits Document0
    Protected Friend Sub New(filepath As String, parent As TextDocuments, Optional lock As Boolean = False)
        MyBase.New(filepath, parent, lock)
    End Sub

    ''' <summary>
    ''' TryCast yields Nothing when the base parent is not a TextDocuments, rather than throwing.
    ''' </summary>
    Public Shadows ReadOnly Property Parent As TextDocuments
        Get
            Return TryCast(MyBase.Parent, TextDocuments)
        End Get
    End Property
    ''' <summary>
    ''' With a held stream, it closes that stream, recreates it at the new location and writes
    ''' Content into it, then calls OpenFile(Nothing). Without one, it writes the file in a single
    ''' call. It returns True in both branches, so I/O failures reach callers only as exceptions.
    ''' </summary>
    Protected Overrides Function Write(newfilelocation As String) As Boolean
        If mFilestr IsNot Nothing Then
            mFilestr.Close()
            ' FileMode.Create truncates an existing file, so shorter content leaves no stale tail.
            ' FileShare.Read lets other readers open the file while it is being written.
            mFilestr = New IO.FileStream(newfilelocation, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.Read)
            ' Disposing the StreamWriter also closes mFilestr, which is why OpenFile(Nothing)
            ' follows.
            Using sw = New IO.StreamWriter(mFilestr)
                sw.Write(Content)
            End Using
            OpenFile(Nothing)
        Else
            IO.File.WriteAllText(newfilelocation, Content)
        End If
        Return True
    End Function
    ''' <summary>
    ''' The stream branch reads the held stream and does not use filepath. Disposing the reader
    ''' closes that stream before OpenFile(Nothing) runs.
    ''' </summary>
    Protected Overrides Function Read(filepath As String) As Boolean
        If mFilestr IsNot Nothing Then
            ' Rewinds first, so a stream already read or written from does not yield partial text.
            mFilestr.Position = 0
            Using reader = New IO.StreamReader(mFilestr)
                mContent = reader.ReadToEnd
            End Using
            OpenFile(Nothing)
        Else
            ' Assigns the field rather than Content, so loading a file does not set Modified.
            mContent = IO.File.ReadAllText(filepath)
        End If
        Return True
    End Function
    Dim mContent As String
    Public Overridable Property Content As String
        Get
            Return mContent
        End Get
        Set(value As String)
            mContent = value
            ' Every assignment marks the document modified, even one that stores the same text
            ' again.
            Modified = True
        End Set
    End Property
End Class

'''<Summary>T must be Document0</Summary>
Public MustInherit Class Document0Controls(Of T As Document0)
    Implements IDisposable

    ''' <summary>
    ''' Each button, menu item and the label is optional. AddHandlers and RemoveHandlers skip any
    ''' that are Nothing, and all the click handlers route to btnClick.
    ''' </summary>
    Public ReadOnly Property btnOpen As Control
    Public ReadOnly Property btnNew As Control
    Public ReadOnly Property btnSave As Control
    Public ReadOnly Property btnSaveAs As Control
    Public ReadOnly Property btnClose As Control
    Public ReadOnly Property fileNameLabel As Control
    ''' <summary>
    ''' When True, the label shows its original text followed by " | " and the path; when False, it
    ''' shows only the path, or "" when no document is active.
    ''' </summary>
    Public Property fileNameLabelAppend As Boolean = True
    ''' <summary>
    ''' Captured from the label's Text in the constructor, so later changes to the label never feed
    ''' back into it.
    ''' </summary>
    Dim fileNameLabelDefaultText As String
    Public ReadOnly Property tsmiOpen As ToolStripMenuItem
    Public ReadOnly Property tsmiNew As ToolStripMenuItem
    Public ReadOnly Property tsmiSave As ToolStripMenuItem
    Public ReadOnly Property tsmiSaveAs As ToolStripMenuItem
    Public ReadOnly Property tsmiClose As ToolStripMenuItem
    Public ReadOnly Property mDocument0s As Document0s(Of T)

    Public Property MessageboxTitle As String

    Public ReadOnly Property Extensions As String()
        Get
            Return mDocument0s.Extensions
        End Get
    End Property

    ''' <summary>
    ''' Must stay the mirror image of RemoveHandlers. Any handler attached here but not removed
    ''' there would keep firing after Dispose.
    ''' </summary>
    Private Sub AddHandlers()
        AddHandler mDocument0s.ActiveDocumentChanged, AddressOf ActiveDocumentChanged
        If btnOpen IsNot Nothing Then
            AddHandler btnOpen.Click, AddressOf btnClick
        End If
        If btnNew IsNot Nothing Then
            AddHandler btnNew.Click, AddressOf btnClick
        End If
        If btnSave IsNot Nothing Then
            AddHandler btnSave.Click, AddressOf btnClick
        End If
        If btnSaveAs IsNot Nothing Then
            AddHandler btnSaveAs.Click, AddressOf btnClick
        End If
        If btnClose IsNot Nothing Then
            AddHandler btnClose.Click, AddressOf btnClick
        End If

        If tsmiOpen IsNot Nothing Then
            AddHandler tsmiOpen.Click, AddressOf btnClick
        End If
        If tsmiNew IsNot Nothing Then
            AddHandler tsmiNew.Click, AddressOf btnClick
        End If
        If tsmiSave IsNot Nothing Then
            AddHandler tsmiSave.Click, AddressOf btnClick
        End If
        If tsmiSaveAs IsNot Nothing Then
            AddHandler tsmiSaveAs.Click, AddressOf btnClick
        End If
        If tsmiClose IsNot Nothing Then
            AddHandler tsmiClose.Click, AddressOf btnClick
        End If
    End Sub
    ''' <summary>
    ''' The previous document is refreshed from the editor first, so its edits are kept before the
    ''' editor shows another document. Example: with label text "Editor", append on and active path
    ''' "a.txt", the label reads "Editor | a.txt".
    ''' </summary>
    Private Sub ActiveDocumentChanged(NoContentChange As Boolean, previousActiveDoc As T)
        If previousActiveDoc IsNot Nothing Then
            LoadEditorToDocument(previousActiveDoc)
        End If
        If fileNameLabel IsNot Nothing Then
            If mDocument0s.ActiveDocument IsNot Nothing Then
                If fileNameLabelAppend Then
                    fileNameLabel.Text = fileNameLabelDefaultText & " | " & mDocument0s.ActiveDocument.FilePath
                Else
                    fileNameLabel.Text = mDocument0s.ActiveDocument.FilePath
                End If
            Else
                If fileNameLabelAppend Then
                    fileNameLabel.Text = fileNameLabelDefaultText
                Else
                    fileNameLabel.Text = ""
                End If
            End If
        End If

        ' With no active document the editor is always reloaded, even when NoContentChange is
        ' True, so it never keeps showing a document that has gone.
        If mDocument0s.ActiveDocument Is Nothing Then
            LoadDocumentToEditor0()
        Else
            If NoContentChange = False Then
                LoadDocumentToEditor0()
            End If
        End If
    End Sub

    Public Property IsLoading As Boolean
    'Prevent to trigger events. Avoid infinite loop
    Private Sub LoadDocumentToEditor0()
        ' Finally clears IsLoading even when loading throws. The rethrow then skips
        ' LoadDocumentToEditorDone, so that hook runs only after a successful load.
        Try
            IsLoading = True
            LoadDocumentToEditor()
        Catch ex As Exception
            Throw ex
        Finally
            IsLoading = False
        End Try
        LoadDocumentToEditorDone()
    End Sub
    ''' <summary>
    ''' Runs after IsLoading is back to False, so editor changes made here are not treated as
    ''' loading.
    ''' </summary>
    Public Overridable Sub LoadDocumentToEditorDone()
    End Sub
    ''' <summary>
    ''' Subclasses copy editor state into a document. The flows here pass the previous document on a
    ''' switch, and pass nothing before saving or auto-closing.
    ''' </summary>
    Public MustOverride Sub LoadEditorToDocument(Optional ByVal doc As T = Nothing)
    Public MustOverride Sub LoadDocumentToEditor(Optional ByVal doc As T = Nothing)

    Private Sub RemoveHandlers()
        RemoveHandler mDocument0s.ActiveDocumentChanged, AddressOf ActiveDocumentChanged
        If btnOpen IsNot Nothing Then
            RemoveHandler btnOpen.Click, AddressOf btnClick
        End If
        If btnNew IsNot Nothing Then
            RemoveHandler btnNew.Click, AddressOf btnClick
        End If
        If btnSave IsNot Nothing Then
            RemoveHandler btnSave.Click, AddressOf btnClick
        End If
        If btnSaveAs IsNot Nothing Then
            RemoveHandler btnSaveAs.Click, AddressOf btnClick
        End If
        If btnClose IsNot Nothing Then
            RemoveHandler btnClose.Click, AddressOf btnClick
        End If
        If tsmiOpen IsNot Nothing Then
            RemoveHandler tsmiOpen.Click, AddressOf btnClick
        End If
        If tsmiNew IsNot Nothing Then
            RemoveHandler tsmiNew.Click, AddressOf btnClick
        End If
        If tsmiSave IsNot Nothing Then
            RemoveHandler tsmiSave.Click, AddressOf btnClick
        End If
        If tsmiSaveAs IsNot Nothing Then
            RemoveHandler tsmiSaveAs.Click, AddressOf btnClick
        End If
        If tsmiClose IsNot Nothing Then
            RemoveHandler tsmiClose.Click, AddressOf btnClick
        End If
    End Sub

    ''' <summary>
    ''' When Commons1.Activated is False the constructor does nothing, leaving every field Nothing
    ''' and no handler attached. MessageboxTitle defaults to the application's product name.
    ''' </summary>
    Public Sub New(Document0s As Document0s(Of T), Optional btnOpen As Control = Nothing, Optional btnNew As Control = Nothing, Optional btnSave As Control = Nothing, Optional btnSaveAs As Control = Nothing, Optional btnClose As Control = Nothing, Optional tsmiOpen As ToolStripMenuItem = Nothing, Optional tsmiNew As ToolStripMenuItem = Nothing, Optional tsmiSave As ToolStripMenuItem = Nothing, Optional tsmiSaveAs As ToolStripMenuItem = Nothing, Optional tsmiClose As ToolStripMenuItem = Nothing, Optional fileNameLabel As Control = Nothing)
        If Commons1.Activated Then
            Me._mDocument0s = Document0s
            Me.MessageboxTitle = My.Application.Info.ProductName
            Me._btnOpen = btnOpen
            Me._btnNew = btnNew
            Me._btnSave = btnSave
            Me._btnSaveAs = btnSaveAs
            Me._tsmiOpen = tsmiOpen
            Me._tsmiNew = tsmiNew
            Me._tsmiSave = tsmiSave
            Me._tsmiSaveAs = tsmiSaveAs
            Me._btnClose = btnClose
            Me._tsmiClose = tsmiClose
            Me._fileNameLabel = fileNameLabel
            If fileNameLabel IsNot Nothing Then
                fileNameLabelDefaultText = fileNameLabel.Text
            End If
            AddHandlers()
            'Address a form that the button is child of
            Dim ControlChild As Control = Nothing
            ' The owning form is taken from the first present control in the order Open, New,
            ' Save, Save As; the Close controls and menu items are not considered.
            If btnOpen IsNot Nothing Then
                ControlChild = btnOpen
            ElseIf btnNew IsNot Nothing Then
                ControlChild = btnNew
            ElseIf btnSave IsNot Nothing Then
                ControlChild = btnSave
            ElseIf btnSaveAs IsNot Nothing Then
                ControlChild = btnSaveAs
            End If
            If ControlChild IsNot Nothing Then
                mForm = ControlChild.FindForm()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Read only by AskSaveBeforeClose, where it replaces the save prompt with an automatic save.
    ''' </summary>
    Public Property AutoSave As Boolean

    Public ReadOnly Property ActiveDocument As T
        Get
            Return mDocument0s.ActiveDocument
        End Get
    End Property

    ''' <summary>
    ''' Dispatch is by reference identity, so a button and its menu twin run the same action. Any
    ''' exception from the actions, including the disposed check, is shown in a message box instead
    ''' of propagating.
    ''' </summary>
    Private Sub btnClick(sender As Object, arg As EventArgs)
        Try
            Select Case True
                Case sender Is btnOpen, sender Is tsmiOpen
                    ClickOpen()
                Case sender Is btnNew, sender Is tsmiNew
                    ClickNew()
                Case sender Is btnSave, sender Is tsmiSave
                    ClickSave()
                Case sender Is btnSaveAs, sender Is tsmiSaveAs
                    ClickSaveAs()
                Case sender Is btnClose, sender Is tsmiClose
                    ClickClose()
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message, MessageboxTitle)
        End Try
    End Sub
    ''' <summary>
    ''' Each pass closes the active document. The first Cancel, from a prompt or a failed save,
    ''' stops the loop and leaves the remaining documents open.
    ''' </summary>
    Public Overridable Function CloseAll() As DialogResult
        While mDocument0s.Count <> 0
            If ClickClose() = DialogResult.OK Then
            Else
                Return DialogResult.Cancel
            End If
        End While
        Return DialogResult.OK
    End Function

    ''' <summary>
    ''' Return OK if doc is nothing or othewise. Return Cancel if user clicks cancel on the promt
    ''' </summary>
    Public Overridable Function AskSaveBeforeClose(doc As Document0) As DialogResult
        If doc Is Nothing Then Return DialogResult.OK
        ' With AutoSave, the document is forced to Modified so the save below writes it even when
        ' unchanged. A named document is saved without a prompt, and a failed save aborts the
        ' close. An unnamed one only gets the editor content copied into it, with no dialog.
        If AutoSave Then
            doc.Modified = True
        End If
        If AutoSave Then
            If doc.IsNamed Then
                If ClickSave() = DialogResult.Cancel Then Return DialogResult.Cancel
            Else
                Try
                    ' Failures here are swallowed so the close still goes ahead.
                    LoadEditorToDocument()
                Catch
                End Try
            End If
        Else
            ' Without AutoSave, only modified documents prompt. Yes saves, No closes without
            ' saving, and Cancel aborts the close. A save that fails or whose dialog is dismissed
            ' also aborts it.
            If doc.Modified Then
                Dim answer = MessageBox.Show("""" & doc.FilePath & """ is modified. Do you want to save the change?", MessageboxTitle, MessageBoxButtons.YesNoCancel)
                If answer = DialogResult.Cancel Then Return answer
                If answer = DialogResult.Yes Then
                    If Me.ClickSave = DialogResult.Cancel Then Return DialogResult.Cancel
                End If
            End If
        End If
        Return DialogResult.OK
    End Function


    ''' <summary>Return Ok if the file close successfuly or it is Nothing. Return Cancel if user clicks cancel on the promt</summary>
    Public Overridable Function ClickClose() As DialogResult
        ' Having no active document counts as a successful close.
        If mDocument0s.ActiveDocument Is Nothing Then Return DialogResult.OK
        ' The prompt or auto-save runs before removal, so a Cancel leaves the document in the
        ' collection.
        If AskSaveBeforeClose(mDocument0s.ActiveDocument) = DialogResult.Cancel Then Return DialogResult.Cancel
        mDocument0s.Close(mDocument0s.ActiveDocument, False, False)
        Return DialogResult.OK
    End Function

    ''' <summary>
    ''' In SDI mode the current document is settled before a new one is made, and a Cancel there
    ''' aborts. The new document is made active only if it is not disposed and not already active.
    ''' </summary>
    Public Overridable Sub ClickNew()
        If disposedValue Then Throw New Exception("The Documents0Controls is disposed")
        If mDocument0s.SDI Then
            If AskSaveBeforeClose(mDocument0s.ActiveDocument) = DialogResult.Cancel Then Exit Sub
        End If
        Dim newdoc As T
        Try
            newdoc = mDocument0s.NewDoc()
            If Not newdoc.Disposed AndAlso mDocument0s.ActiveDocument IsNot newdoc Then mDocument0s.ActiveDocument = newdoc
        Catch ex As Exception
            ' This error uses the assembly name as its title rather than MessageboxTitle.
            MessageBox.Show("Initialization Unknown Error: " & ex.Message, My.Application.Info.AssemblyName)
        End Try
    End Sub

    Public Property CustomSettingPropNamePrefix As String
    ''' <summary>
    ''' Backed by application settings rather than an instance field, so every instance shares one
    ''' last-browsed folder.
    ''' </summary>
    Public Property PreviousBrowsingFolderPath As String
        Set(value As String)
            My.Settings.BrowseFolderPath = value
        End Set
        Get
            Return My.Settings.BrowseFolderPath
        End Get
    End Property

    ''' <summary>
    ''' An empty or Nothing filter leaves the dialog's own filter in place. The starting folder is
    ''' set inside Try so a bad stored path does not stop the dialog. Only an OK result updates the
    ''' remembered folder, from the chosen file's directory.
    ''' </summary>
    Private Function setupAndShowFileDialog(dialog As FileDialog) As DialogResult
        Dim filter = Commons1.GetFilter(mDocument0s.Extensions)
        If filter <> "" Then dialog.Filter = filter

        Try
            dialog.InitialDirectory = PreviousBrowsingFolderPath
        Catch
        End Try
        dialog.RestoreDirectory = False
        Dim Result As DialogResult = dialog.ShowDialog
        If Result = DialogResult.OK Then
            PreviousBrowsingFolderPath = IO.Path.GetDirectoryName(dialog.FileName)
        End If
        Return Result
    End Function

    Dim mForm As Form

    ''' <summary>
    ''' In SDI mode the current document is settled first, and a Cancel aborts before any dialog
    ''' opens. A dismissed dialog changes nothing. A failed open is reported and leaves the active
    ''' document unchanged.
    ''' </summary>
    Public Overridable Sub ClickOpen()
        If disposedValue Then Throw New Exception("The Documents0Controls is disposed")
        If mDocument0s.SDI Then
            If AskSaveBeforeClose(mDocument0s.ActiveDocument) = DialogResult.Cancel Then Exit Sub
        End If
        Dim filename As String = Nothing
        Dim dialog As New OpenFileDialog
        If setupAndShowFileDialog(dialog) = Windows.Forms.DialogResult.OK Then
            filename = dialog.FileName
            Try
                mDocument0s.ActiveDocument = mDocument0s.Open(filename)
            Catch ex As Exception
                MessageBox.Show("Can't load the document: " & filename & vbCrLf & "Error: " & ex.Message, MessageboxTitle)
            End Try
        End If
    End Sub

    ''' <summary>Return Ok if saving sucessful. Return Cancel if users click Cancel in the dialog</summary>
    Public Overridable Function ClickSave() As DialogResult
        If disposedValue Then Throw New Exception("The Documents0Controls is disposed")
        ' With no active document it returns OK, so close flows can continue.
        If mDocument0s.ActiveDocument IsNot Nothing Then
            If mDocument0s.ActiveDocument.IsNamed Then
                Try
                    ' The editor is copied into the document before Save, so the file gets what is
                    ' on screen.
                    LoadEditorToDocument()
                    mDocument0s.ActiveDocument.Save()
                    Return DialogResult.OK
                Catch ex As Exception
                    MessageBox.Show("Can't save to file: " & mDocument0s.ActiveDocument.FilePath & vbCrLf & "Error: " & ex.Message, MessageboxTitle)
                    ' A failed save returns Cancel, so AskSaveBeforeClose and CloseAll abort
                    ' instead of dropping unsaved content.
                    Return DialogResult.Cancel
                End Try
            Else
                ' Unnamed documents go through the Save As dialog, so dismissing it makes this
                ' return Cancel.
                Return ClickSaveAs()
            End If
        End If
        Return DialogResult.OK 'Saving successful if no doc is selected to save
    End Function

    ''' <summary>Return Ok if saving sucessful. Return Cancel if users click Cancel in the dialog</summary>
    Public Overridable Function ClickSaveAs() As DialogResult
        ' Cancel is the default result, returned when the dialog is dismissed.
        ClickSaveAs = DialogResult.Cancel
        If mDocument0s.ActiveDocument IsNot Nothing Then
            Dim filename As String = Nothing
            Dim dialog As New SaveFileDialog
            If setupAndShowFileDialog(dialog) = Windows.Forms.DialogResult.OK Then
                filename = dialog.FileName
                PreviousBrowsingFolderPath = IO.Path.GetDirectoryName(filename)
                Try
                    LoadEditorToDocument()
                    mDocument0s.ActiveDocument.SaveAs(filename)
                    Return DialogResult.OK
                Catch ex As Exception
                    MessageBox.Show("Can't save to file: " & filename & vbCrLf & "Error: " & ex.Message, MessageboxTitle)
                    Return DialogResult.Cancel
                End Try
            End If
        Else
            Return DialogResult.OK 'Saving successful if no doc is selected to save
        End If
    End Function

    Private disposedValue As Boolean
    ''' <summary>
    ''' Handlers are removed only on the first call made with disposing True. The flag is set on
    ''' every call, and from then on ClickNew, ClickOpen and ClickSave throw.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                RemoveHandlers()
            End If
        End If
        Me.disposedValue = True
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
    End Sub
End Class
Public Class Commons0
    Public Shared Property Activated As Boolean = True
End Class
Public Class Commons1
    ''' <summary>
    ''' Checked by the Document0Controls constructor; when False, new instances stay unwired.
    ''' </summary>
    Public Shared Property Activated As Boolean = True

    Private Sub New()
    End Sub


    ''' <summary>
    ''' Nothing in gives Nothing out, and empty entries are skipped. Example: {"txt", "", "log"}
    ''' becomes "*.txt;*.log;", then loses the trailing semicolon and gains the prefix to give
    ''' "Files|*.txt;*.log". If every entry is empty the result is "", which the dialog setup
    ''' ignores.
    ''' </summary>
    Public Shared Function GetFilter(Extentions As String()) As String
        Dim filter As String = Nothing
        If Extentions IsNot Nothing Then
            filter = ""
            For Each ext In Extentions
                If ext <> "" Then filter &= "*." & ext & ";"
            Next
            If filter <> "" AndAlso filter.EndsWith(";") Then
                filter = filter.Substring(0, filter.Length - 1)
                filter = "Files|" & filter
            End If
        End If
        Return filter
    End Function

    Public Shared Function GetFilter(Extensions As String) As String
        ' Example: "txt;;md" splits into "txt", "" and "md", giving "Files|*.txt;*.md". A Nothing
        ' string throws on Split, unlike the array overload.
        Return GetFilter(Extensions.Split(";"c))
    End Function
    Public Const BrowsingPathVarname As String = "BrowsingPath"
End Class
