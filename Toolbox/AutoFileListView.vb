''' <summary>
''' Drives a ListView of files (columns: file name, status, path; each item keyed by its path) with
''' its context menu and buttons. A menu item names its action in its Tag, as the name of a
''' FileListAction; the open action is the application's, so it clicks the open button.
''' FileChanged tells of every change of the list.
''' </summary>
Public Class AutoFileListView

    Public Enum FileListAction
        AddFiles
        AddFolder
        Remove
        Reload
        Open
        Clear
    End Enum

    ''' <summary>
    ''' paths: the files removed (removed) or to be read again (reload); after files were added all
    ''' files of the list, which the sheet then shows; after the list was cleared (newList) the
    ''' files it held.
    ''' </summary>
    Public Event FileChanged(ByVal paths As List(Of String), ByVal removed As Boolean, ByVal reload As Boolean, ByVal newList As Boolean)
    ''' <summary>Raised for each folder that a folder scan has read.</summary>
    Public Event Progressing As EventHandler
    ''' <summary>Raised when a folder scan ends, stopped or not.</summary>
    Public Event ProgressingDone As EventHandler

    ''' <summary>
    ''' The folders that the running scan has found so far, -1 when none runs. Setting it to -1
    ''' stops the scan, which then adds nothing.
    ''' </summary>
    Public ProgressingFolderFound As Integer = -1
    Public fileBrowserTitle As String
    Public folderBrowserTitle As String
    ''' <summary>The extensions of the files to add, without dots, separated by ";", e.g. "txt;csv".</summary>
    Public fileExtensionFilter As String = ""

    Private ReadOnly lv As ListView
    Private ReadOnly cmdOpen As Button

    ''' <summary>Any button may be Nothing. cmdOpen is the application's; the list only clicks it.</summary>
    Public Sub New(ByVal lv As ListView, ByVal menu As ContextMenuStrip, ByVal cmdAdd As Button, ByVal cmdRemove As Button, ByVal cmdReload As Button, ByVal cmdOpen As Button, ByVal cmdAddFolder As Button, ByVal cmdClear As Button)
        Me.lv = lv
        Me.cmdOpen = cmdOpen
        If menu IsNot Nothing Then
            For Each item As ToolStripItem In menu.Items
                Dim action As FileListAction
                If [Enum].TryParse(Convert.ToString(item.Tag), action) Then AddHandler item.Click, Sub() DoAction(action)
            Next
        End If
        HookButton(cmdAdd, FileListAction.AddFiles)
        HookButton(cmdAddFolder, FileListAction.AddFolder)
        HookButton(cmdRemove, FileListAction.Remove)
        HookButton(cmdReload, FileListAction.Reload)
        HookButton(cmdClear, FileListAction.Clear)
    End Sub

    Private Sub HookButton(ByVal button As Button, ByVal action As FileListAction)
        If button IsNot Nothing Then AddHandler button.Click, Sub() DoAction(action)
    End Sub

    Private Sub DoAction(ByVal action As FileListAction)
        Select Case action
            Case FileListAction.AddFiles
                Dim patterns As String = String.Join(";", Extensions().Select(Function(x) "*." & x))
                Using ofd As New OpenFileDialog With {.Title = fileBrowserTitle, .Multiselect = True, .Filter = patterns & "|" & patterns}
                    If ofd.ShowDialog() = DialogResult.OK Then Add(ofd.FileNames)
                End Using
            Case FileListAction.AddFolder
                Using fbd As New FolderBrowserDialog With {.Description = folderBrowserTitle}
                    If fbd.ShowDialog() = DialogResult.OK Then AddFolder(fbd.SelectedPath)
                End Using
            Case FileListAction.Remove
                RemovePaths(SelectedPaths())
            Case FileListAction.Reload
                Dim paths As List(Of String) = SelectedPaths()
                If paths.Count > 0 Then RaiseEvent FileChanged(paths, False, True, False)
            Case FileListAction.Open
                If cmdOpen IsNot Nothing Then cmdOpen.PerformClick()
            Case FileListAction.Clear
                ClearClick()
        End Select
    End Sub

    Private Function Extensions() As IEnumerable(Of String)
        Return fileExtensionFilter.Split(";"c).Select(Function(x) x.Trim()).Where(Function(x) x <> "")
    End Function

    ''' <summary>
    ''' Adds the files of the folder and of all folders below it, breadth first. Progressing is
    ''' raised after each folder, with ProgressingFolderFound counting the folders found.
    ''' </summary>
    Friend Sub AddFolder(ByVal folder As String)
        Dim files As New List(Of String)
        Dim queue As New Queue(Of String)
        queue.Enqueue(folder)
        ProgressingFolderFound = 1
        Do While queue.Count > 0
            Dim dir As String = queue.Dequeue()
            Try
                Dim subFolders As String() = IO.Directory.GetDirectories(dir)
                Array.Sort(subFolders)
                For Each subFolder As String In subFolders
                    queue.Enqueue(subFolder)
                Next
                ProgressingFolderFound += subFolders.Length
                files.AddRange(Extensions().SelectMany(Function(x) IO.Directory.GetFiles(dir, "*." & x)).OrderBy(Function(f) f))
            Catch ex As UnauthorizedAccessException
            End Try
            RaiseEvent Progressing(Me, EventArgs.Empty)
            If ProgressingFolderFound < 0 Then Exit Do
        Loop
        Dim stopped As Boolean = ProgressingFolderFound < 0
        ProgressingFolderFound = -1
        RaiseEvent ProgressingDone(Me, EventArgs.Empty)
        If Not stopped Then Add(files)
    End Sub

    Public Sub Add(ByVal path As String)
        Add({path})
    End Sub

    ''' <summary>Adds the files that the list does not hold yet; FileChanged then hands on all files.</summary>
    Public Sub Add(ByVal paths As IEnumerable(Of String))
        Dim count As Integer = lv.Items.Count
        For Each path As String In paths
            If Not lv.Items.ContainsKey(path) Then lv.Items.Add(path, IO.Path.GetFileName(path), -1).SubItems.AddRange({"", path})
        Next
        If lv.Items.Count > count Then RaiseEvent FileChanged(AllFiles(False), False, False, False)
    End Sub

    Public Sub Remove(ByVal path As String)
        RemovePaths(New List(Of String) From {path})
    End Sub

    Private Sub RemovePaths(ByVal paths As List(Of String))
        paths = paths.Where(Function(p) lv.Items.ContainsKey(p)).ToList()
        For Each path As String In paths
            lv.Items.RemoveByKey(path)
        Next
        If paths.Count > 0 Then RaiseEvent FileChanged(paths, True, False, False)
    End Sub

    ''' <summary>Empties the list; FileChanged tells of it as a new list.</summary>
    Public Sub ClearClick()
        Dim paths As List(Of String) = AllFiles(False)
        lv.Items.Clear()
        RaiseEvent FileChanged(paths, False, False, True)
    End Sub

    Private Function SelectedPaths() As List(Of String)
        Return lv.SelectedItems.Cast(Of Windows.Forms.ListViewItem)().Select(Function(item) item.Name).ToList()
    End Function

    ''' <summary>The paths of the list in its order, or only the file names when nameOnly.</summary>
    Public Function AllFiles(ByVal nameOnly As Boolean) As List(Of String)
        Return lv.Items.Cast(Of Windows.Forms.ListViewItem)().Select(Function(item) FileOf(item, nameOnly)).ToList()
    End Function

    Public Function GetFile(ByVal index As Integer, ByVal nameOnly As Boolean) As String
        Return FileOf(lv.Items(index), nameOnly)
    End Function

    ''' <summary>The first selected file, or "" when none is selected.</summary>
    Public Function SelectedFile(ByVal nameOnly As Boolean) As String
        Return If(lv.SelectedItems.Count = 0, "", FileOf(lv.SelectedItems(0), nameOnly))
    End Function

    ''' <summary>The item of the path, or Nothing.</summary>
    Public Function ListViewItem(ByVal path As String) As Windows.Forms.ListViewItem
        Return lv.Items(path)
    End Function

    Private Shared Function FileOf(ByVal item As Windows.Forms.ListViewItem, ByVal nameOnly As Boolean) As String
        Return If(nameOnly, IO.Path.GetFileName(item.Name), item.Name)
    End Function
End Class
