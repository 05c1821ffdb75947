' Hosts the main window for the batch attribute editor: drawings listed in a file list are scanned
' into a spreadsheet grid, edited there, and written back to the drawings with Apply. A nested
' DocumentHost ties the form to a collection of saved sessions, so each session's scan options,
' column widths and drawing paths move between the form and the active document through
' LoadDocumentSettings and SaveDocumentSettings. The grid wrapper and the file list raise events
' (Modified, Filtered, FileChanged, progress) that this form turns into button states, log lines
' and progress-bar updates. Grid rows can also be exported to or imported from Excel workbooks,
' and the form can select, zoom to or open the drawings that rows refer to.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports BatchAttEditDocs
Imports BrimeBex
Imports Localization
Imports OfficeOpenXml
Imports OfficeOpenXml.Style
Imports Toolbox
Imports AcApp = Autodesk.AutoCAD.ApplicationServices.Core.Application
Imports ApplicationServices = Autodesk.AutoCAD.ApplicationServices

Namespace ObroTix
Public Class FrmMain

    ''' <summary>
    ''' Adapter that lets the generic document-controls base class drive this form: the base class
    ''' asks to load or save the editor, and each request is forwarded to the owning form for the
    ''' collection's ActiveDocument, not for the doc argument it receives.
    ''' </summary>
    Friend Class DocumentHost
        Inherits _lorrefenAppForm.Document0Controls(Of BatchAttEditDocument)
        ''' <summary>
        ''' Form that receives the load and save requests; set once in the constructor.
        ''' </summary>
        Public ReadOnly Owner As FrmMain
        Sub New(ByVal mDocument0s As BatchAttEditDocuments, ByVal form As FrmMain)
            ' Only the document collection is passed to the base class; the remaining slots are
            ' left as Nothing.
            MyBase.New(mDocument0s, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            Me.Owner = form
        End Sub
        ''' <summary>
        ''' Ignores the doc argument and always loads the active document into the form's controls.
        ''' </summary>
        Public Overrides Sub LoadDocumentToEditor(Optional doc As BatchAttEditDocument = Nothing)
            Me.Owner.LoadDocumentSettings(mDocument0s.ActiveDocument)
        End Sub
        ''' <summary>
        ''' Ignores the doc argument and always copies the form's controls into the active document.
        ''' </summary>
        Public Overrides Sub LoadEditorToDocument(Optional doc As BatchAttEditDocument = Nothing)
            Me.Owner.SaveDocumentSettings(mDocument0s.ActiveDocument)
        End Sub
    End Class

    ''' <summary>
    ''' Session host created in WireMenuEvents; every File-menu action and every options edit goes
    ''' through its ActiveDocument.
    ''' </summary>
    Dim docHost As DocumentHost
    ''' <summary>
    ''' Wrapper around lvDrawing that holds the drawing paths to scan; it is created in Form1_Load
    ''' before WireMenuEvents, which needs it.
    ''' </summary>
    Dim fileList As AutoFileListView
    ''' <summary>
    ''' Window title without the activation suffix, shared so message boxes can use it as their
    ''' caption.
    ''' </summary>
    Public Shared defTitle As String
    Dim _fixBlocks As Boolean
    Public dgvAttSheet As dgvAttributesSpreadsheet
    ''' <summary>
    ''' progressActive marks that the progress bar was opened by one of the progress handlers and
    ''' must be closed by the matching done handler; suppressLoad stops fileList_FileChanged from
    ''' scanning while files are added by code; isActivated mirrors whether cmdActivate is hidden.
    ''' </summary>
    Dim progressActive, suppressLoad, isActivated As Boolean

    ''' <summary>
    ''' Creates the session host and hooks the File menu, then starts a fresh session. It must run
    ''' after dgvAttSheet and fileList exist, because the New click goes through
    ''' LoadDocumentSettings, which uses both.
    ''' </summary>
    Friend Sub WireMenuEvents()

        docHost = New DocumentHost(New BatchAttEditDocuments(), Me)
        ' With AutoSave on, the host is allowed to save the current session itself when switching;
        ' mnuClose_Click turns it off briefly to throw a session away.
        docHost.AutoSave = True
        AddHandler mnuNew.Click, AddressOf mnuNew_Click
        AddHandler mnuOpen.Click, AddressOf mnuOpen_Click
        AddHandler mnuSave.Click, AddressOf mnuSave_Click
        AddHandler mnuSaveAs.Click, AddressOf mnuSaveAs_Click
        AddHandler mnuClose.Click, AddressOf mnuClose_Click
        ' Runs mnuNew_Click so the form starts with a session seeded from the saved default
        ' settings.
        mnuNew.PerformClick()

    End Sub


    ''' <summary>
    ''' Title is CachedText75 followed by the active session's file path, so it must be refreshed
    ''' after Save and Save As change that path.
    ''' </summary>
    Friend Sub UpdateTitle()
        Me.Text = StringTable.CachedText75 & docHost.mDocument0s.ActiveDocument.FilePath

    End Sub


    ''' <summary>
    ''' Copies every stored setting of a session into the form's controls and the spreadsheet's
    ''' shared options. A Nothing doc does nothing. The file list is cleared before the stored paths
    ''' are added, so paths from the previous session do not remain; adding them raises FileChanged,
    ''' which rescans the drawings.
    ''' </summary>
    Friend Sub LoadDocumentSettings(Optional ByVal doc As BatchAttEditDocument = Nothing)

        If Not doc Is Nothing Then
            UpdateTitle()
            If Not fileList Is Nothing Then
                fileList.ClearClick()
            End If

            cmdBlockNameFilter.Text = doc.Data.BnameWildCard

            dgvAttributesSpreadsheet.LoadSavedColWidths(doc.Data.ColumnWidths)
            chQuickScan.Checked = doc.Data.QuickScan
            chMLeader.Checked = doc.Data.MLeader
            chAttSync.Checked = doc.Data.ATTSYNC
            FixBlocks = doc.Data.FixBlocks
            ' The MLeader checkbox text doubles as the mode flag: CachedText76 marks the
            ' all-multileaders mode and CachedText77 the normal mode, and other methods test the
            ' text to read the mode back.
            If doc.Data.MLeaderAll Then
                chMLeader.Text = StringTable.CachedText76
            Else
                chMLeader.Text = StringTable.CachedText77
            End If
            dgvAttSheet.NaturalSort = doc.Data.NaturalSorting
            dgvAttributesSpreadsheet.EditDynProps = doc.Data.EditDynProps
            dgvAttributesSpreadsheet.EditPositions = doc.Data.EditPositions
            dgvAttributesSpreadsheet.Imperial = doc.Data.LengthInImperial
            ' Precision is kept as text on the spreadsheet, so the stored Double is converted here
            ' and parsed back in SaveDocumentSettings.
            dgvAttributesSpreadsheet.Precision = doc.Data.LengthPrecision.ToString

            If doc.Data.DrawingPaths.Count > 0 Then
                fileList.Add(doc.Data.DrawingPaths)
            End If

            ' Recomputes the export, zoom and clone button states for the grid as it now stands.
            dgvAttSheet_Filtered(Nothing, Nothing)

            ' Close is only offered for a session that has a file name.
            mnuClose.Enabled = doc.IsNamed
            btnApply.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Reverse of LoadDocumentSettings: copies the controls back into the session's data. The
    ''' caller must pass a document, because doc is used without a Nothing check.
    ''' </summary>
    Friend Sub SaveDocumentSettings(Optional ByVal doc As BatchAttEditDocument = Nothing)

        doc.Data.DrawingPaths = fileList.AllFiles(False)

        doc.Data.ColumnWidths = dgvAttSheet.CurrentColWidths(Nothing)
        doc.Data.QuickScan = chQuickScan.Checked
        doc.Data.MLeader = chMLeader.Checked
        doc.Data.ATTSYNC = chAttSync.Checked
        doc.Data.FixBlocks = FixBlocks
        ' The mode is not stored in a separate control, so it is rebuilt from the checkbox text,
        ' the same test loadDWG2Sheet uses.
        doc.Data.MLeaderAll = chMLeader.Text = StringTable.CachedText76
        doc.Data.NaturalSorting = dgvAttSheet.NaturalSort
        doc.Data.EditDynProps = dgvAttributesSpreadsheet.EditDynProps
        doc.Data.EditPositions = dgvAttributesSpreadsheet.EditPositions
        doc.Data.LengthInImperial = dgvAttributesSpreadsheet.Imperial
        doc.Data.LengthPrecision = Double.Parse(dgvAttributesSpreadsheet.Precision)

        doc.Data.BnameWildCard = cmdBlockNameFilter.Text

        ' The string form of the session is kept as the default, which mnuNew_Click later passes
        ' to SetDataFromJson to seed each new session with these settings.
        BrimeBex.Properties.Settings.Default.DefaultDocBAE = doc.ToString

    End Sub

    ''' <summary>
    ''' Whether Apply also repairs blocks; the value is passed to dgvAttSheet.Apply and stored in
    ''' each session as FixBlocks.
    ''' </summary>
    Public Property FixBlocks() As Boolean
        Get
            Return _fixBlocks
        End Get
        Set(ByVal value As Boolean)
            _fixBlocks = value
        End Set
    End Property

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Builds the form in a fixed order: layout is suspended, icons and title are set, the
    ''' spreadsheet wrapper and the file list are created and hooked, the File menu is wired (which
    ''' opens a first session and may load drawings), and only then are the progress handlers added.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.SuspendLayout()

        If BrimeBex.Properties.Settings.Default.Maximize Then
            WindowState = FormWindowState.Maximized
        End If

        ' Columns are created by the spreadsheet wrapper when drawings are loaded, so any designer
        ' columns are dropped.
        dgvSpreadsheet.Columns.Clear()

        mnuNew.Image = Toolbox.Icons.GetIcon(Toolbox.Icons.IconName.folder_page)
        mnuOpen.Image = Toolbox.Icons.GetIcon(Toolbox.Icons.IconName.folder_page_white)
        mnuSave.Image = Toolbox.Icons.GetIcon(Toolbox.Icons.IconName.disk)
        mnuSaveAs.Image = Toolbox.Icons.GetIcon(Toolbox.Icons.IconName.disk)

        AddHandler dgvSpreadsheet.SelectionChanged, AddressOf dgvSpreadsheet_SelectionChanged

        Me.Text = System.Reflection.Assembly.GetExecutingAssembly.GetName.Name

        defTitle = Me.Text
        ' cmdActivate is shown when the result of ch.Licensed does not equal ci; isActivated then
        ' holds the opposite, and several methods use either value to apply the limit of 10
        ' drawings.
        cmdActivate.Visible = Not (JTBW_Commands.ch.Licensed(False, False, True) = JTBW_Commands.ci)
        isActivated = Not cmdActivate.Visible
        If cmdActivate.Visible Then
            Me.Text &= StringTable.CachedText78
        End If

        UpdateFilterStatusPosition()
        splitLog.ExpandableControl = pnlLog

        FilterControlProperties()
        ' The progress bar stays hidden until a progress handler shows it, and is kept above the
        ' bottom buttons that SetBusy hides.
        progBar.Hide()
        progBar.BringToFront()

        dgvAttSheet = New dgvAttributesSpreadsheet(dgvSpreadsheet, progBar, cmdCancel)

        ' Filtered gets two handlers: dgvAttSheet_Filtered here and dgvAttSheet_FilteredApplied in
        ' WireSheetProgressEvents, which closes the progress bar.
        AddHandler dgvAttSheet.Modified, AddressOf dgvAttSheet_Modified
        AddHandler dgvAttSheet.Filtered, AddressOf dgvAttSheet_Filtered
        AddHandler dgvAttSheet.Log, AddressOf dgvAttSheet_Log
        AddHandler dgvAttSheet.LogSumOnDrawing, AddressOf listViewItem_Log

        dgvAttSheet.lbFilterStatus = lbFilterStatus

        fileList = New AutoFileListView(lvDrawing, cmsFileList, cmdAdd, cmdRemove, cmdReload, cmdOpen, Nothing, Nothing)

        AddHandler fileList.FileChanged, AddressOf fileList_FileChanged

        fileList.fileBrowserTitle = StringTable.CachedText79
        fileList.fileExtensionFilter = StringTable.CachedText80
        fileList.folderBrowserTitle = StringTable.CachedText81

        ' Grid-dependent commands start disabled; dgvAttSheet_Filtered turns them on once rows
        ' pass the filter.
        cmdCloneRows.Enabled = False
        cmdFitColumns.Enabled = False
        mnuExportExcel.Enabled = False
        mnuExportCsv.Enabled = False
        btnApply.Enabled = False
        lbFilterStatus.Text = StringTable.CachedText2

        ' A saved size smaller than the minimum is replaced by the minimum size in the normal
        ' window state.
        If Me.Size.Height < Me.MinimumSize.Height OrElse Me.Size.Width < Me.MinimumSize.Width Then
            Me.WindowState = FormWindowState.Normal
            Me.Size = Me.MinimumSize
        End If

        WireMenuEvents()
        Me.ResumeLayout()
        ' Lays out the bottom buttons for the current width once layout is resumed.
        Form1_Resize(Me, Nothing)

        WireSheetProgressEvents()
        WireFileListProgressEvents()

    End Sub

    ''' <summary>
    ''' Sheet progress: each RunFilterProgressing step advances the bar and Filtered closes it.
    ''' </summary>
    Private Sub WireSheetProgressEvents()
        AddHandler dgvAttSheet.RunFilterProgressing, AddressOf dgvAttSheet_ProgressDatagridSpreadsheet
        AddHandler dgvAttSheet.Filtered, AddressOf dgvAttSheet_FilteredApplied
    End Sub

    ''' <summary>
    ''' Folder-scan progress from the file list, opened by Progressing and closed by
    ''' ProgressingDone.
    ''' </summary>
    Private Sub WireFileListProgressEvents()
        AddHandler fileList.Progressing, AddressOf auFileBrowser_Progressing
        AddHandler fileList.ProgressingDone, AddressOf auFileBrowser_ProgressingDone
    End Sub


    ''' <summary>
    ''' Cancel only writes -1 into fileList.ProgressingFolderFound, and only while that count is
    ''' zero or more; nothing else is stopped here.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs)
        If fileList.ProgressingFolderFound >= 0 Then
            fileList.ProgressingFolderFound = -1
        End If
    End Sub

    Private Sub FilterControlProperties()

    End Sub

    Private Sub dgvSpreadsheet_SearchFilterChanged(sender As Object, e As DataGridViewCellCancelEventArgs)


    End Sub


    ''' <summary>
    ''' Enables commands from the filter counts: FilterStatus fills selected and all, and export,
    ''' zoom, fit and clone need at least one selected row. Select-on-screen needs a listed drawing
    ''' and more than one grid row, because row 0 is never a data row in the loops of this form.
    ''' </summary>
    Private Sub dgvAttSheet_Filtered(ByVal sender As Object, ByVal e As EventArgs)

        Dim selected, all As Integer

        dgvAttSheet.FilterStatus(selected, all)

        mnuExportExcel.Enabled = selected > 0
        mnuExportCsv.Enabled = selected > 0
        cmdZoomTo.Enabled = selected > 0
        cmdFitColumns.Enabled = selected > 0
        cmdCloneRows.Enabled = cmdZoomTo.Enabled

        cmdSelectOnScreen.Enabled = (lvDrawing.Items.Count > 0 AndAlso dgvAttSheet.DataGridView.Rows.Count > 1)

    End Sub

    ''' <summary>
    ''' Apply is enabled from IsModified_Primary, and modified cells are recoloured on each change.
    ''' </summary>
    Private Sub dgvAttSheet_Modified(ByVal sender As Object, ByVal e As EventArgs)
        btnApply.Enabled = dgvAttSheet.IsModified_Primary()
        dgvAttSheet.HighlightModifiedCells()
    End Sub

    ''' <summary>
    ''' Releases the spreadsheet and saves whether the window was maximized; the Nothing check keeps
    ''' a second call from touching a released sheet.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        If dgvAttSheet Is Nothing Then
        Else
            dgvAttSheet.ClearMemory()
            dgvAttSheet.Dispose()
            dgvAttSheet = Nothing
            BrimeBex.Properties.Settings.Default.Maximize = (WindowState = FormWindowState.Maximized)
            BrimeBex.Properties.Settings.Default.Save()
        End If
    End Sub


    ''' <summary>
    ''' Each message starts on a new line of the log; as_error does not change the output.
    ''' </summary>
    Private Sub dgvAttSheet_Log(ByVal s As String, Optional ByVal as_error As Boolean = False)
        tbLog.AppendText(Environment.NewLine & s)
    End Sub

    ''' <summary>
    ''' Writes a drawing's summary into the second column of its file-list row, adding that sub-item
    ''' first when the row has only one column.
    ''' </summary>
    Private Sub listViewItem_Log(path As String, log As String)
        With fileList.ListViewItem(path)

            If .SubItems.Count < 2 Then
                .SubItems.Add(StringTable.CachedText2)
            End If
            .SubItems(1).Text = log
        End With
    End Sub


    ''' <summary>
    ''' Reacts to file-list changes. A new list clears the grid and a removal drops only those
    ''' drawings' rows, both without rescanning; any other change scans doc_paths, optionally
    ''' keeping the selected cell on reload. Code that adds files without wanting a scan sets
    ''' suppressLoad first.
    ''' </summary>
    Private Sub fileList_FileChanged(ByVal doc_paths As List(Of String), ByVal removed As Boolean, Optional ByVal reload As Boolean = False, Optional ByVal NewDoc As Boolean = False)

        If suppressLoad Then Exit Sub

        If NewDoc Or removed Then

            If NewDoc Then
                dgvAttSheet.Clear(False)
            Else
                dgvAttSheet.Remove(doc_paths, False)
            End If

            dgvAttSheet_Filtered(Nothing, Nothing)
            dgvAttSheet_Modified(Nothing, Nothing)
            Exit Sub

        End If

        ' Without activation and when IsPurchaseTrial is False, more than 10 listed drawings are
        ' cut back by removing items from the end, e.g. 13 become the first 10, and doc_paths is
        ' re-read so the removed ones are not scanned.
        If Not JTBW_Commands.ch.IsPurchaseTrial Then

            If cmdActivate.Visible Then
                If lvDrawing.Items.Count > 10 Then
                    MessageBox.Show(StringTable.CachedText82, defTitle)

                    Do
                        lvDrawing.Items.RemoveAt(lvDrawing.Items.Count - 1)
                    Loop Until lvDrawing.Items.Count <= 10

                    doc_paths = fileList.AllFiles(False)
                End If
            End If

        End If


        Dim selectedRow As Integer = -1
        Dim selectedCol As Integer = -1

        ' The Try covers a grid with no selected cell, where SelectedCells(0) throws; the row and
        ' column then stay -1.
        If reload Then
            Try
                selectedRow = dgvSpreadsheet.SelectedCells(0).RowIndex
                selectedCol = dgvSpreadsheet.SelectedCells(0).ColumnIndex
            Catch
            End Try
        End If

        ' Scanning may rebuild the rows, so the saved cell is reselected afterwards by index and
        ' the Try covers indexes that no longer exist.
        loadDWG2Sheet(doc_paths, reload)


        If reload AndAlso selectedRow > 0 AndAlso selectedCol > 0 Then
            dgvSpreadsheet.ClearSelection()
            Try
                dgvSpreadsheet.Rows(selectedRow).Cells(selectedCol).Selected = True
            Catch
            End Try
        End If

    End Sub


    ''' <summary>
    ''' Scans the given drawings into the grid with the block-name filter, keeping the bottom
    ''' buttons hidden during the load. When the filter box holds CachedText2, CachedText83 is used
    ''' as the wildcard.
    ''' </summary>
    Private Sub loadDWG2Sheet(ByVal doc_paths As List(Of String), Optional ByVal reload As Boolean = False)

        tbLog.Text = StringTable.CachedText2

        Dim wildcards As String = cmdBlockNameFilter.Text

        If wildcards = StringTable.CachedText2 Then wildcards = StringTable.CachedText83

        SetBusy(True)

        dgvAttSheet.Load(wildcards, doc_paths, True, False, chQuickScan.Checked, chMLeader.Checked, chMLeader.Text = StringTable.CachedText76, reload)

        SetBusy(False)

        ' The block names found are logged only for a scan that was not cancelled and used a
        ' wildcard other than the two defaults; Canceled is then reset so the next scan starts
        ' clear.
        If Not dgvAttributesSpreadsheet.Canceled AndAlso dgvAttSheet.WildCards <> StringTable.CachedText2 AndAlso dgvAttSheet.WildCards <> StringTable.CachedText83 Then
            LogBlockNames()
        End If
        dgvAttributesSpreadsheet.Canceled = False
    End Sub

    ''' <summary>
    ''' True hides the bottom buttons and suspends layout for a long operation; False restores
    ''' them and recomputes Apply and the filter-dependent states. Calls must be paired.
    ''' </summary>
    Private Sub SetBusy(ByVal busy As Boolean)

        ' Buttons that are hidden for the duration of a long operation.
        Dim bottomControls As List(Of Control) = New List(Of Control) From {cmdZoomTo, cmdSelectOnScreen, cmdFitColumns, btnApply, lbFilterStatus, cmdClose, cmdCloneRows}

        ' The activation button joins the list only while activation is missing.
        If Not isActivated Then bottomControls.Add(cmdActivate)

        For Each c As Control In bottomControls
            c.Visible = Not busy
        Next

        If busy Then
            dgvSpreadsheet.SuspendLayout()
            cmdClose.SuspendLayout()
        Else
            dgvSpreadsheet.ResumeLayout()
            cmdClose.ResumeLayout()
            ' Leaving busy refreshes Apply and the filter-dependent buttons, since the operation
            ' may have changed rows or edits.
            dgvAttSheet_Modified(Nothing, Nothing)
            dgvAttSheet_Filtered(Nothing, Nothing)
        End If
        Me.Refresh()
    End Sub


    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the grid edits back to the drawings. Without activation, when IsPurchaseTrial is
    ''' False and ch.Licensed does not match ci, more than 10 listed drawings block Apply with a
    ''' message.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Not JTBW_Commands.ch.IsPurchaseTrial AndAlso Not JTBW_Commands.ch.Licensed(False, False, True) = JTBW_Commands.ci AndAlso lvDrawing.Items.Count > 10 Then

            MessageBox.Show(StringTable.CachedText84 & Environment.NewLine & StringTable.CachedText85, defTitle)
            Exit Sub
        End If

        SetBusy(True)

        ' Locked-layer warnings are shown only when the session does not allow editing on locked
        ' layers.
        dgvAttSheet.ShowLockedLayersWarning = Not docHost.ActiveDocument.Data.EditLockedLayers

        Dim done As Boolean = dgvAttSheet.Apply(FixBlocks)

        SetBusy(False)

        ' Apply stays enabled when Apply reports it did not finish, so the user can try again.
        btnApply.Enabled = Not done
    End Sub

    ''' <summary>
    ''' Appends the block names found by the last scan to the log under two heading lines; with no
    ''' names nothing is written.
    ''' </summary>
    Private Sub LogBlockNames()

        Dim names As List(Of String) = dgvAttSheet.BlockNames(False)

        If names.Count = 0 Then Exit Sub

        tbLog.AppendText(Environment.NewLine)

        tbLog.AppendText(Environment.NewLine & StringTable.CachedText86)

        tbLog.AppendText(Environment.NewLine & StringTable.CachedText87)

        For Each bname As String In names
            tbLog.AppendText(Environment.NewLine & bname)
        Next

        tbLog.AppendText(Environment.NewLine)

    End Sub

    ''' <summary>
    ''' Opens the filter dialog with the block names the sheet offers and the recent wildcards from
    ''' settings. The drawings are rescanned when the dialog returns CachedText83, or returns
    ''' something other than CachedText2 that differs from the current filter.
    ''' </summary>
    Private Sub cmdBlockNameFilter_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim namefilter, oldFilter As String

        Dim possiblenames As List(Of String) = dgvAttSheet.BlockNames(True)

        namefilter = cmdBlockNameFilter.Text
        oldFilter = BrimeBex.Properties.Settings.Default.RecentBlockNameWildcards
        namefilter = Toolbox.Commons2.ShowFilterDialog(namefilter, possiblenames, oldFilter, StringTable.CachedText88, False)

        If namefilter = StringTable.CachedText83 OrElse (namefilter <> StringTable.CachedText2 AndAlso cmdBlockNameFilter.Text <> namefilter) Then

            ' oldFilter, as it stands after the dialog call, is written back as the
            ' recent-wildcards setting.
            BrimeBex.Properties.Settings.Default.RecentBlockNameWildcards = oldFilter

            cmdBlockNameFilter.Text = namefilter

            Dim df As List(Of String) = fileList.AllFiles(False)

            ' The rescan goes through fileList_FileChanged as a plain change, so the trial cap and
            ' the selection restore apply to it as well.
            If df.Count > 0 Then
                fileList_FileChanged(df, False)
            End If
        End If
    End Sub



    ''' <summary>
    ''' The button hides itself when EnterActivationKey returns ci; the title then loses its suffix
    ''' and the filter label moves to the left edge.
    ''' </summary>
    Private Sub cmdActivate_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        cmdActivate.Visible = Not JTBW_Commands.ch.EnterActivationKey(StringTable.CachedText2, 0L) = JTBW_Commands.ci

        If cmdActivate.Visible = False Then
            isActivated = True
            FilterControlProperties()

            Me.Text = defTitle
            UpdateFilterStatusPosition()

        End If
    End Sub

    Private Sub cmdAddMenu_Click(ByVal sender As Object, ByVal e As EventArgs)
        cmsFileList.Show(cmdAddMenu, New Point(2, cmdAddMenu.Height))
    End Sub

    ''' <summary>
    ''' Asks before closing with unsaved grid edits; Cancel keeps the form open. Otherwise the
    ''' active session's string form becomes the default for new sessions, and the host closes and
    ''' is disposed, with any error from that ignored.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)

        If dgvAttSheet Is Nothing Then Exit Sub
        If dgvAttSheet.IsModified() Then
            If MessageBox.Show(StringTable.CachedText89, defTitle, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        Try
            If Not docHost.ActiveDocument Is Nothing Then
                BrimeBex.Properties.Settings.Default.DefaultDocBAE = docHost.ActiveDocument.ToString
            End If
            docHost.CloseAll()
            docHost.Dispose()
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors grid selection into the drawing list: a list item is selected when its path is among
    ''' the drawings of the selected rows.
    ''' </summary>
    Private Sub dgvSpreadsheet_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim paths As List(Of String) = dgvAttSheet.SelectedDwgPaths()
        For Each lvi As ListViewItem In lvDrawing.Items
            lvi.Selected = paths.Contains(fileList.GetFile(lvi.Index, False))
        Next
    End Sub

    Private Sub btnImportExport_Click(sender As Object, e As EventArgs)
        cmsImportExport.Show(cmdImportExport, New Point(2, cmdImportExport.Height))
    End Sub

    ''' <summary>
    ''' Menu item at index 2 starts the import; both exports need at least one row passing the
    ''' filter, otherwise a message is shown and logged.
    ''' </summary>
    Private Sub cmd_ImportExport_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

        If e.ClickedItem Is cmsImportExport.Items(2) Then
            ImportExcel()
            Exit Sub
        End If

        Dim selected, all As Integer

        dgvAttSheet.FilterStatus(selected, all)
        If selected = 0 Then
            MessageBox.Show(StringTable.CachedText90, defTitle)
            tbLog.AppendText(Environment.NewLine & StringTable.CachedText91)
            Exit Sub
        End If

        If e.ClickedItem Is mnuExportExcel Then
            SaveAttributesToExcel()

        ElseIf e.ClickedItem Is mnuExportCsv Then
            ExportAttributes2Csv()

        End If
    End Sub

    ''' <summary>
    ''' CSV export; the dialog is prepared with the default path or the first visible drawing's
    ''' folder and name, and the wrapper does the writing.
    ''' </summary>
    Private Sub ExportAttributes2Csv()

        Dim sfd As New SaveFileDialog()
        SetSaveDialogPath(sfd, StringTable.CachedText92)

        dgvAttSheet.Export2CSV(StringTable.CachedText2, StringTable.CachedText93, True, StringTable.CachedText2, StringTable.CachedText2, sfd)

    End Sub

    ''' <summary>
    ''' Prepares a save dialog. When default export is on and a default name is set: a folder sets
    ''' only the start folder, while a file sets the folder and the base name plus ext, e.g.
    ''' C:\Out\report.old with ext .xlsx gives folder C:\Out and name C:\Out\report.xlsx. Otherwise
    ''' the folder and name come from the first visible data row's drawing, and then from the last
    ''' saved folder or Documents.
    ''' </summary>
    Private Sub SetSaveDialogPath(ByVal sfd As SaveFileDialog, ByVal ext As String)

        If BrimeBex.Properties.Settings.Default.ExportDefault Then
            Try
                Dim default_file As String = BrimeBex.Properties.Settings.Default.ExportDefaultFilename
                If Not String.IsNullOrEmpty(default_file) Then
                    Dim pth As String = IO.Path.GetDirectoryName(default_file)
                    If IO.Directory.Exists(default_file) Then
                        pth = default_file
                        sfd.InitialDirectory = pth
                    Else
                        pth = IO.Path.GetDirectoryName(default_file)
                        sfd.InitialDirectory = pth
                        default_file = IO.Path.GetFileNameWithoutExtension(default_file)
                        sfd.FileName = IO.Path.Combine(pth, default_file & ext)
                    End If
                    ' A usable default ends the method; any exception in this block falls through
                    ' to the row-based choice.
                    Exit Sub
                End If
            Catch
            End Try
        End If

        Dim filen As String = Nothing
        Dim pt As String = Nothing

        ' Only the first visible row other than the filter row is used; the code reads filen and
        ' pt after the call, so it relies on GetRowProperties to fill them.
        For Each drow As DataGridViewRow In dgvAttSheet.DataGridView.Rows
            If drow Is dgvAttSheet.filterrow Then Continue For
            If Not drow.Visible Then Continue For
            dgvAttSheet.GetRowProperties(drow, filen, pt)
            If String.IsNullOrEmpty(pt) Then
                Exit For
            End If
            pt = IO.Path.GetDirectoryName(pt)
            Exit For
        Next
        If Not String.IsNullOrEmpty(pt) Then
            sfd.InitialDirectory = pt
        Else
            ' The Try falls back to Documents when the saved folder cannot be set as the start
            ' folder.
            Try
                sfd.InitialDirectory = BrimeBex.Properties.Settings.Default.SaveFolderPath
            Catch
                sfd.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            End Try
        End If

        If filen IsNot Nothing Then
            sfd.FileName = filen & ext
        End If

    End Sub


    ''' <summary>
    ''' Excel export. With default export on and a default file (not a folder) set, the workbook is
    ''' written there without a dialog; otherwise a save dialog picks the file and its folder is
    ''' remembered for later dialogs.
    ''' </summary>
    Private Sub SaveAttributesToExcel()

        Dim path As String

        If BrimeBex.Properties.Settings.Default.ExportDefault Then
            path = BrimeBex.Properties.Settings.Default.ExportDefaultFilename
            If Not String.IsNullOrEmpty(path) Then
                If IO.Directory.Exists(path) Then
                Else
                    Try
                        Exportattributes2Excel(path)
                    Catch ex As Exception
                        MessageBox.Show(StringTable.CachedText94 & ex.Message & Environment.NewLine & StringTable.CachedText95 & path, defTitle)
                    End Try
                    Exit Sub
                End If
            End If
        End If

        Dim sfd As New SaveFileDialog With {
            .Filter = StringTable.CachedText12,
            .FilterIndex = 0,
            .Title = StringTable.CachedText96}

        SetSaveDialogPath(sfd, StringTable.CachedText97)

        sfd.RestoreDirectory = False
        sfd.CheckFileExists = False

        If sfd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try
                BrimeBex.Properties.Settings.Default.SaveFolderPath = IO.Path.GetDirectoryName(sfd.FileName)
                Exportattributes2Excel(sfd.FileName)
            Catch ex As Exception
                MessageBox.Show(StringTable.CachedText94 & ex.Message, defTitle)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Builds a single worksheet from the grid and writes it to outputfile, then starts a process
    ''' with the file. The layout is what importWorksheet2Spreadsheet checks for on import.
    ''' </summary>
    Private Function Exportattributes2Excel(ByVal outputfile As String) As Boolean

        Dim folder As String = IO.Path.GetDirectoryName(outputfile)
        If Not IO.Directory.Exists(folder) Then
            ' Writing would fail without the folder, so it is checked first and reported with its
            ' path.
            Throw New Exception(StringTable.CachedText98 & Environment.NewLine & folder)
        End If

        Dim pck As New ExcelPackage

        Dim ws As ExcelWorksheet = pck.Workbook.Worksheets.Add(StringTable.CachedText99)
        ws.Cells.Style.Font.Size = 11
        ws.Cells.Style.Font.Name = StringTable.CachedText100

        Dim colCount As Integer = 1
        Dim colspreadsheet As Integer = 1
        Dim lastcol As Integer = 0
        Dim lastRow As Integer = 0

        ' The first four grid columns are always exported, hidden or not, and later ones only when
        ' visible. After grid column 2 an extra column headed CachedText103 is inserted for the
        ' drawing name: with grid columns A, B, C, D and visible E, the sheet gets A, B, extra, C,
        ' D, E. Widths are pixels divided by 8, e.g. 160 becomes 20.
        For Each col As DataGridViewColumn In dgvSpreadsheet.Columns

            If colCount <= 4 OrElse col.Visible Then
                ws.Column(colspreadsheet).Width = col.Width \ 8

                Dim head As String = col.HeaderText
                ' Position and dynamic-property headers get a prefix so they stay apart from
                ' attribute tags of the same name.
                If dgvAttributesSpreadsheet.ColIsPosition(col.Name) Then
                    head = StringTable.CachedText83 & head
                ElseIf dgvAttributesSpreadsheet.ColIsDynProp(col.Name) Then
                    head = StringTable.CachedText101 & head
                End If

                Dim comment As String = StringTable.CachedText2
                ' A header with a line break is split: the first line becomes the header and the
                ' trimmed second line becomes a cell comment.
                If head.Contains(Environment.NewLine) Then
                    Dim x() As String = head.Split(New String() {Environment.NewLine}, StringSplitOptions.None)
                    head = x(0)
                    comment = x(1).Trim
                End If
                With ws.Cells(1, colspreadsheet)
                    .Value = head
                    .Style.Font.Bold = True
                    .Style.Fill.PatternType = ExcelFillStyle.Solid
                    .Style.Fill.BackgroundColor.SetColor(System.Drawing.Color.Blue)
                    .Style.Font.Color.SetColor(System.Drawing.Color.White)
                    If comment <> StringTable.CachedText2 Then
                        .AddComment(comment, StringTable.CachedText102)
                    End If
                End With
                colspreadsheet += 1
            End If

            If colCount = 2 Then
                ws.Column(colspreadsheet).Width = col.Width \ 8
                With ws.Cells(1, colspreadsheet)
                    .Value = StringTable.CachedText103
                    .Style.Font.Bold = True
                    .Style.Fill.PatternType = ExcelFillStyle.Solid
                    .Style.Fill.BackgroundColor.SetColor(System.Drawing.Color.Blue)
                    .Style.Font.Color.SetColor(System.Drawing.Color.White)
                End With
                colspreadsheet += 1
            End If

            colCount += 1
        Next

        lastcol = colspreadsheet - 1

        Dim row_sp As Integer = 2
        Dim drawingname As String
        Dim handle As String

        ' Row 0 of the grid is skipped and only visible rows are written, starting at sheet row 2
        ' under the header.
        For Each row_dgv As DataGridViewRow In dgvSpreadsheet.Rows
            If row_dgv.Index > 0 Then

                If row_dgv.Visible Then

                    colCount = 1
                    colspreadsheet = 1

                    For Each col As DataGridViewColumn In dgvSpreadsheet.Columns
                        If colCount <= 4 OrElse col.Visible Then
                            Dim cell_ws As ExcelRange = ws.Cells(row_sp, colspreadsheet)
                            Dim cell_dgv As DataGridViewCell = row_dgv.Cells(col.Index)
                            ' Every value is written as text, with the number format set first.
                            Dim cv As String = cell_dgv.Value.ToString

                            cell_ws.Style.Numberformat.Format = StringTable.CachedText104
                            cell_ws.Value = cv

                            Dim fstring As String = Nothing
                            ' Fielded or formatted values are shown in red so they can be told
                            ' apart in the sheet.
                            If dgvAttSheet.cellIsFieldedOrFormat(cell_dgv, fstring) Then
                                cell_ws.Style.Font.Color.SetColor(System.Drawing.Color.Red)
                            End If

                            ' Read-only and position or dynamic-property cells keep the grid's
                            ' back colour; the other cells get AliceBlue on even sheet rows for
                            ' banding.
                            If row_dgv.Cells(col.Index).ReadOnly OrElse dgvAttributesSpreadsheet.ColIsDynPropOrPosition(col.Name) Then
                                cell_ws.Style.Fill.PatternType = ExcelFillStyle.Solid
                                cell_ws.Style.Fill.BackgroundColor.SetColor(cell_dgv.Style.BackColor)
                            ElseIf row_sp Mod 2 = 0 Then
                                cell_ws.Style.Fill.PatternType = ExcelFillStyle.Solid
                                cell_ws.Style.Fill.BackgroundColor.SetColor(System.Drawing.Color.AliceBlue)
                            End If
                            colspreadsheet += 1
                        End If

                        ' The drawing name for the extra column comes from the row's block
                        ' reference, read with GetBrefOnRow.
                        If colCount = 2 Then
                            Dim cell_ws As ExcelRange = ws.Cells(row_sp, colspreadsheet)
                            drawingname = StringTable.CachedText2
                            handle = StringTable.CachedText2
                            dgvAttSheet.GetBrefOnRow(row_dgv, drawingname, handle)
                            cell_ws.Value = drawingname
                            colspreadsheet += 1
                        End If
                        colCount += 1
                    Next

                    row_sp += 1
                End If

            End If
        Next

        lastRow = row_sp - 1
        ' The AutoFilter spans the header and every written row, e.g. 3 data rows and 6 columns
        ' give rows 1 to 4 and columns 1 to 6.
        ws.Cells(1, 1, lastRow, lastcol).AutoFilter = True


        Try
            IO.File.WriteAllBytes(outputfile, pck.GetAsByteArray())
            Dim startInfo As ProcessStartInfo = New ProcessStartInfo
            startInfo.FileName = StringTable.CachedText105
            startInfo.Arguments = StringTable.CachedText106 & outputfile & StringTable.CachedText107

            System.Diagnostics.Process.Start(startInfo)
            Return True
        Catch
            ' Failures of both the write and the process start are reported with the same message
            ' and the output path.
            Throw New Exception(StringTable.CachedText108 & Environment.NewLine & outputfile)
        End Try

    End Function

    ''' <summary>
    ''' Lets the user pick a workbook and one of its sheets, then imports that sheet into the grid.
    ''' The file is opened read-only while allowing others to write it, so a workbook still open
    ''' elsewhere can be read; every failure, including a workbook with no sheets where Items(0)
    ''' throws, is shown in a message.
    ''' </summary>
    Private Sub ImportExcel()

        Dim ofd As New OpenFileDialog With {
            .Filter = StringTable.CachedText109,
            .FilterIndex = 0,
            .Title = StringTable.CachedText110
            }

        Try
            ofd.InitialDirectory = BrimeBex.Properties.Settings.Default.SaveFolderPath
        Catch
            ofd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        End Try

        ofd.RestoreDirectory = False
        ofd.Multiselect = False
        If ofd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then


            Try
                BrimeBex.Properties.Settings.Default.SaveFolderPath = IO.Path.GetDirectoryName(ofd.FileName)

                Dim fi As New System.IO.FileInfo(ofd.FileName)
                Using stream As IO.FileStream = fi.Open(IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)

                    Dim ed As New ExcelPackage(stream)
                    Dim ws As ExcelWorksheet

                    Dim sheetNames As List(Of String) = New List(Of String)
                    For Each worksheet As ExcelWorksheet In ed.Workbook.Worksheets
                        sheetNames.Add(worksheet.Name)
                    Next

                    Dim s As New SelectObjectsDialog

                    s.Title = StringTable.CachedText111

                    s.PopulateItems(sheetNames, StringTable.CachedText2, StringTable.CachedText2, 0.9)
                    s.MyListView.Items(0).Selected = True
                    s.ShowDialog()

                    If s.DialogResult = DialogResult.OK Then
                        ws = ed.Workbook.Worksheets(DirectCast(s.SelectItem, String))

                        SetBusy(True)

                        importWorksheet2Spreadsheet(ws)

                        SetBusy(False)

                        ' Apply is enabled when rows were imported, since the imported values are
                        ' not yet in the drawings.
                        btnApply.Enabled = dgvSpreadsheet.Rows.Count > 1
                    End If

                    stream.Close()
                End Using

            Catch ex As Exception
                MessageBox.Show(StringTable.CachedText112 & ex.Message, defTitle)
            End Try

        End If

        ' Runs whether or not a sheet was imported, so the buttons match the grid afterwards.
        dgvAttSheet_Filtered(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Reads a sheet laid out as the Excel export writes it and hands the drawing list, row values
    ''' and headers to the spreadsheet wrapper. Rows are read until the drawing-name column is
    ''' blank, and columns until the header row is blank, so each row has one value per header.
    ''' </summary>
    Private Sub importWorksheet2Spreadsheet(ws As ExcelWorksheet)
        Dim fnames As List(Of String) = New List(Of String)
        Dim alldata As List(Of List(Of String)) = New List(Of List(Of String))
        Dim headers As List(Of String) = New List(Of String)

        Dim sc As Integer = getColIndex(ws, StringTable.CachedText113)
        Dim spc As Integer = getColIndex(ws, StringTable.CachedText114)
        Dim bc As Integer = getColIndex(ws, StringTable.CachedText103)
        Dim ac As Integer = getColIndex(ws, StringTable.CachedText115)

        ' The four key headers must sit in columns 1, 2, 3 and 5, the same places the export gives
        ' them; any other layout is refused with a logged message.
        If sc <> 1 OrElse spc <> 2 OrElse bc <> 3 OrElse ac <> 5 Then

            Dim msg = StringTable.CachedText116
            tbLog.AppendText(Environment.NewLine & msg)
            MessageBox.Show(msg, defTitle)
            Exit Sub

        End If

        ' The first data row
        Dim iRow As Integer = 2
        ' When row 2 has no drawing name, data is taken to start at row 3.
        Dim rg As ExcelRange = ws.Cells(iRow, bc)
        If rg.Value Is Nothing OrElse rg.Value.ToString = StringTable.CachedText2 Then
            iRow = 3
        End If

        Dim iCol As Integer

        Do
            rg = ws.Cells(iRow, bc)

            If rg.Value Is Nothing OrElse rg.Value.ToString = StringTable.CachedText2 Then
                Exit Do
            End If

            Dim drawingName As String = rg.Value.ToString
            ' Each drawing is listed once, however many rows it has.
            If Not fnames.Contains(drawingName) Then
                fnames.Add(drawingName)
            End If

            Dim sdata As List(Of String) = New List(Of String)
            iCol = 1
            Do
                rg = ws.Cells(1, iCol)
                ' Setting iCol to 0 also satisfies Loop Until iCol <= 0, so the header scan ends
                ' at the first blank header.
                If rg.Value Is Nothing OrElse rg.Value.ToString = StringTable.CachedText2 Then
                    iCol = 0
                    Exit Do
                End If

                ' Headers are collected only on the pass for the first data row.
                If alldata.Count = 0 Then
                    headers.Add(rg.Value.ToString)
                End If

                rg = ws.Cells(iRow, iCol)
                ' Empty cells become CachedText2, so every row keeps the same number of values as
                ' there are headers.
                If rg.Value Is Nothing Then
                    sdata.Add(StringTable.CachedText2)
                Else
                    sdata.Add(rg.Value.ToString)
                End If
                iCol += 1
            Loop Until iCol <= 0

            alldata.Add(sdata)
            iRow += 1

        Loop

        ' Without activation, when IsPurchaseTrial is False, an import naming more than 10
        ' distinct drawings is refused.
        If Not JTBW_Commands.ch.IsPurchaseTrial AndAlso cmdActivate.Visible Then
            If fnames.Count > 10 Then
                MessageBox.Show(StringTable.CachedText117, defTitle)
                Exit Sub
            End If
        End If

        ' A fresh session is started, then the drawings are listed with suppressLoad set, so
        ' fileList.Add does not rescan them and the grid is filled from the sheet data only.
        mnuNew.PerformClick()
        suppressLoad = True
        lvDrawing.Items.Clear()
        cmdBlockNameFilter.Text = StringTable.CachedText2

        fileList.Add(fnames)

        suppressLoad = False

        dgvAttSheet.ImportData(fnames, alldata, headers)

    End Sub

    ''' <summary>
    ''' Returns the 1-based column in row 1 whose text equals headertext, or 0 when a blank header
    ''' is reached before it.
    ''' </summary>
    Private Function getColIndex(ByVal ws As ExcelWorksheet, ByVal headertext As String) As Integer

        Dim iCol As Integer
        iCol = 1
        Do
            Dim rg As ExcelRange = ws.Cells(1, iCol)
            If rg.Value Is Nothing OrElse rg.Value.ToString = StringTable.CachedText2 Then
                Return 0
            End If

            If rg.Value.ToString = headertext Then
                Return iCol
            End If
            iCol += 1
        Loop Until iCol <= 0

        Return 0

    End Function

    ''' <summary>
    ''' Places the filter label 10 px right of the activation button while it is shown, else at 10
    ''' px; vertically it follows cmdCancel.
    ''' </summary>
    Private Sub UpdateFilterStatusPosition()

        If cmdActivate.Visible Then
            lbFilterStatus.Left = cmdActivate.Left + cmdActivate.Width + 10
        Else
            lbFilterStatus.Left = 10
        End If
        lbFilterStatus.Top = cmdCancel.Top + 10
    End Sub

    ''' <summary>
    ''' Shortens buttons to icons as the window narrows: above 1600 px all four show text, and each
    ''' lower band (1500, 1350, 1200) turns one more button into an icon, in the order clone, fit,
    ''' zoom, select. E.g. at 1400 px clone and fit are icons. The buttons are then chained
    ''' leftwards from btnApply.
    ''' </summary>
    Private Sub ArrangeBottomButtons()

        If Me.Width > 1600 Then
            updateButtons(cmdSelectOnScreen, iconOnly:=False)
            updateButtons(cmdZoomTo, False)
            updateButtons(cmdFitColumns, False)
            updateButtons(cmdCloneRows, False)
        ElseIf Me.Width > 1500 Then
            updateButtons(cmdSelectOnScreen, False)
            updateButtons(cmdZoomTo, False)
            updateButtons(cmdFitColumns, False)
            updateButtons(cmdCloneRows, True)
        ElseIf Me.Width > 1350 Then
            updateButtons(cmdSelectOnScreen, False)
            updateButtons(cmdZoomTo, False)
            updateButtons(cmdFitColumns, True)
            updateButtons(cmdCloneRows, True)
        ElseIf Me.Width > 1200 Then
            updateButtons(cmdSelectOnScreen, False)
            updateButtons(cmdZoomTo, True)
            updateButtons(cmdFitColumns, True)
            updateButtons(cmdCloneRows, True)
        Else
            updateButtons(cmdSelectOnScreen, True)
            updateButtons(cmdZoomTo, True)
            updateButtons(cmdFitColumns, True)
            updateButtons(cmdCloneRows, True)
        End If

        FloatControlsRight(btnApply, cmdSelectOnScreen)
        FloatControlsRight(cmdSelectOnScreen, cmdZoomTo)
        FloatControlsRight(cmdZoomTo, cmdFitColumns)
        FloatControlsRight(cmdFitColumns, cmdCloneRows)

        UpdateFilterStatusPosition()

    End Sub

    ''' <summary>
    ''' Icon-only keeps the caption in Tag and shrinks the button to 33 px. Showing text again takes
    ''' the caption back from Tag, which the icon-only branch filled, and uses 140 px for the fit
    ''' button and 190 px for the others.
    ''' </summary>
    Private Sub updateButtons(ByVal btn As Button, ByVal iconOnly As Boolean)

        If iconOnly Then
            If btn.Text <> StringTable.CachedText2 Then
                btn.Tag = btn.Text
            End If
            btn.Text = StringTable.CachedText2
            btn.Width = 33
            Return

        End If

        If btn.Text = StringTable.CachedText2 Then btn.Text = btn.Tag.ToString
        If btn Is cmdFitColumns Then
            btn.Width = 140
        Else
            btn.Width = 190
        End If
    End Sub

    ''' <summary>
    ''' A minimized form is restored at minimum size. The log panel is kept below 80% of the left
    ''' panel: at 1000 px, a log of 850 px is cut to 700 px.
    ''' </summary>
    Private Sub Form1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Normal
            Me.Size = Me.MinimumSize

        End If

        If pnlLog.Height > pnlLeft.Height * 0.8 Then
            pnlLog.Height = CInt(Fix(pnlLeft.Height * 0.7))
        End If

        ArrangeBottomButtons()

        ' Docking is set again after the buttons are moved, so the grid fills its container.
        pnlDgvContainer.Dock = DockStyle.Fill
        dgvSpreadsheet.Dock = DockStyle.Fill

    End Sub

    Private Sub FloatControlsRight(ByVal fixedCtrl As Control, ByVal movedCtrl As Control)
        movedCtrl.Top = fixedCtrl.Top
        ' Places movedCtrl 12 px left of fixedCtrl, e.g. Left 611 and width 190 give 409.
        movedCtrl.Left = fixedCtrl.Left - 12 - movedCtrl.Width
    End Sub

    Private Sub FloatControlsLeft(ByVal fixedCtrl As Control, ByVal movedCtrl As Control)
        movedCtrl.Top = fixedCtrl.Top
        ' Places movedCtrl 24 px right of fixedCtrl.
        movedCtrl.Left = fixedCtrl.Left + 24 + fixedCtrl.Width
    End Sub

    ''' <summary>
    ''' Only turning the MLeader option on reloads the sheet, passing both scan options and whether
    ''' the checkbox text marks the all-multileaders mode.
    ''' </summary>
    Private Sub chMLeader_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If chMLeader.Checked AndAlso Not dgvAttSheet Is Nothing Then
            SetBusy(True)
            dgvAttSheet.Reload(chQuickScan.Checked, chMLeader.Checked, chMLeader.Text = StringTable.CachedText76)
            SetBusy(False)
        End If

    End Sub


    Private Sub chQuickScan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' The ATTSYNC value is given to the sheet between a paired SetBusy, which refreshes the
    ''' buttons afterwards.
    ''' </summary>
    Private Sub cbAttSYNC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetBusy(True)
        dgvAttSheet.ATTSYNC = chAttSync.Checked
        SetBusy(False)
    End Sub

    ''' <summary>
    ''' Opens the options dialog filled from the checkboxes and the active session. On OK the
    ''' choices go back into the checkboxes, the session data and the spreadsheet's shared options,
    ''' and UpdateEditOptions is applied with any error ignored.
    ''' </summary>
    Private Sub cmdOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim opt As New frmScanOptions
        opt.chQuickScan.Checked = chQuickScan.Checked
        opt.chAttSYNC.Checked = chAttSync.Checked
        opt.chMLeader.Checked = chMLeader.Checked
        opt.chMLeaderAll.Checked = False
        opt.chNaturalSorting.Checked = docHost.ActiveDocument.Data.NaturalSorting
        opt.chkFixBlocks.Checked = docHost.ActiveDocument.Data.FixBlocks
        opt.chPosition.Checked = docHost.ActiveDocument.Data.EditPositions
        opt.chDynProps.Checked = docHost.ActiveDocument.Data.EditDynProps
        opt.chShowLengthImperials.Checked = docHost.ActiveDocument.Data.LengthInImperial
        opt.cbLengthPrec.Text = docHost.ActiveDocument.Data.LengthPrecision.ToString
        opt.chEditLockedLayers.Checked = docHost.ActiveDocument.Data.EditLockedLayers

        ' In the all-multileaders mode with the checkbox on, the dialog shows that mode and the
        ' single MLeader option is locked.
        If chMLeader.Text = StringTable.CachedText76 AndAlso chMLeader.Checked Then
            opt.chMLeaderAll.Checked = True
            opt.chMLeader.Enabled = False
        End If

        If opt.ShowDialog = DialogResult.OK Then

            FixBlocks = opt.chkFixBlocks.Checked

            ' The checkbox text carries the mode, so the dialog's choice is stored by setting that
            ' text and its tooltip.
            If opt.chMLeaderAll.Checked Then
                chMLeader.Text = StringTable.CachedText76
                toolTipMain.SetToolTip(chMLeader, StringTable.CachedText118)
                chMLeader.Checked = False
            Else
                chMLeader.Text = StringTable.CachedText77
                toolTipMain.SetToolTip(chMLeader, StringTable.CachedText119)
            End If


            docHost.ActiveDocument.Data.NaturalSorting = opt.chNaturalSorting.Checked
            dgvAttSheet.NaturalSort = opt.chNaturalSorting.Checked

            chQuickScan.Checked = opt.chQuickScan.Checked
            chAttSync.Checked = opt.chAttSYNC.Checked
            chMLeader.Checked = opt.chMLeader.Checked

            docHost.ActiveDocument.Data.FixBlocks = opt.chkFixBlocks.Checked
            docHost.ActiveDocument.Data.EditPositions = opt.chPosition.Checked
            docHost.ActiveDocument.Data.EditDynProps = opt.chDynProps.Checked

            docHost.ActiveDocument.Data.LengthInImperial = opt.chShowLengthImperials.Checked
            docHost.ActiveDocument.Data.LengthPrecision = Convert.ToDouble(opt.cbLengthPrec.Text)
            docHost.ActiveDocument.Data.EditLockedLayers = opt.chEditLockedLayers.Checked

            dgvAttributesSpreadsheet.EditDynProps = docHost.ActiveDocument.Data.EditDynProps
            dgvAttributesSpreadsheet.EditPositions = docHost.ActiveDocument.Data.EditPositions
            dgvAttributesSpreadsheet.Imperial = docHost.ActiveDocument.Data.LengthInImperial
            ' Precision is formatted with CachedText120 before being stored as text on the
            ' spreadsheet.
            dgvAttributesSpreadsheet.Precision = docHost.ActiveDocument.Data.LengthPrecision.ToString(StringTable.CachedText120)

            SetBusy(True)

            Try
                dgvAttSheet.UpdateEditOptions(opt.chPosition.Checked, opt.chDynProps.Checked, False)
            Catch
            End Try

            SetBusy(False)

        End If

    End Sub


    ''' <summary>
    ''' Each column is sized to its content and then fixed at that width, so the columns do not keep
    ''' resizing when cells change.
    ''' </summary>
    Private Sub fitAllColumns2Spreadsheet(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim col As DataGridViewColumn

        For Each col In dgvSpreadsheet.Columns
            col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells

            Dim w As Integer = col.Width
            col.AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
            col.Width = w
        Next

    End Sub

    ''' <summary>
    ''' Looks for CachedText121 in the parent of the assembly's folder and starts it when it exists;
    ''' otherwise the expected path is shown.
    ''' </summary>
    Private Sub llOptionCalculator_LinkClicked(sender As Object, e As EventArgs)
        Try
            Dim pth As String = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
            pth = IO.Path.GetDirectoryName(pth)
            pth = IO.Path.Combine(pth, StringTable.CachedText121)
            If IO.File.Exists(pth) Then
                System.Diagnostics.Process.Start(pth)
            Else
                MessageBox.Show(StringTable.CachedText122 & pth, defTitle)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, defTitle)
        End Try
    End Sub

    ''' <summary>
    ''' Each style item applies a theme and stores a matching key in settings.
    ''' </summary>
    Private Sub mnuStyleDefault_Click(sender As Object, e As EventArgs)
        StyleManager1.ManagerStyle = DevComponents.DotNetBar.eStyle.Office2007Blue
        BrimeBex.Properties.Settings.Default.StyleColor = StringTable.CachedText2
    End Sub

    Private Sub mnuStyleDark_Click(sender As Object, e As EventArgs)
        StyleManager1.ManagerStyle = DevComponents.DotNetBar.eStyle.VisualStudio2012Dark
        BrimeBex.Properties.Settings.Default.StyleColor = StringTable.CachedText123
    End Sub

    Private Sub mnuStyleLight_Click(sender As Object, e As EventArgs)
        StyleManager1.ManagerStyle = DevComponents.DotNetBar.eStyle.Office2010Silver
        BrimeBex.Properties.Settings.Default.StyleColor = StringTable.CachedText124
    End Sub

    Private Sub btnOption_Click(sender As Object, e As EventArgs)
        cmsOption.Show(btnOption, New Point(2, btnOption.Height))
    End Sub

    ''' <summary>
    ''' Adds every drawing open in the application to the list; the file list then raises
    ''' FileChanged, which scans them.
    ''' </summary>
    Private Sub mnuAddOpenDrawings_Click(sender As Object, e As EventArgs)
        Dim names As List(Of String) = New List(Of String)
        For Each doc As ApplicationServices.Document In AcApp.DocumentManager
            names.Add(doc.Name)
        Next
        fileList.Add(names)
    End Sub

    ''' <summary>
    ''' Lets the user select objects in the current drawing and loads only those into the grid. With
    ''' MLeader on, the filter combines entity types between -4 group codes, the DXF grouping
    ''' operators; otherwise it filters on type code 0 alone. The form hides during the prompt so
    ''' the drawing can be used.
    ''' </summary>
    Private Sub mnuSelectInDrawing_Click(sender As Object, e As EventArgs)
        Dim doc As ApplicationServices.Document = BrimeBex.Commons1.ThisDocument()
        If doc = Nothing Then Exit Sub

        Dim ss As SelectionSet
        Dim opts As New PromptSelectionOptions()
        Dim res As PromptSelectionResult
        Dim filter As SelectionFilter

        If chMLeader.Checked Then
            filter = New SelectionFilter(New TypedValue() {
                New TypedValue(-4, StringTable.CachedText243),
                New TypedValue(0, StringTable.CachedText244),
                New TypedValue(0, StringTable.CachedText245),
                New TypedValue(-4, StringTable.CachedText246)})
        Else
            filter = New SelectionFilter(New TypedValue() {New TypedValue(0, StringTable.CachedText244)})
        End If

        If chMLeader.Checked Then
            opts.MessageForAdding = StringTable.CachedText247
        Else
            opts.MessageForAdding = StringTable.CachedText248
        End If

        AcApp.MainWindow.Focus()
        Me.Hide()
        res = BrimeBex.Commons1.ThisEditor().GetSelection(opts, filter)
        MyBase.Show()

        ' The drawing is removed and re-added with suppressLoad set and the block filter reset, so
        ' no full scan runs; the grid is then filled from the selection set.
        If res.Status = PromptStatus.OK Then
            ss = res.Value
            Dim fileName As String = doc.Name
            fileList.Remove(fileName)
            suppressLoad = True
            cmdBlockNameFilter.Text = StringTable.CachedText2
            fileList.Add(fileName)
            suppressLoad = False
            SetBusy(True)
            dgvAttSheet.LoadSelection(ss)
            SetBusy(False)
            Exit Sub
        End If

        tbLog.AppendText(Environment.NewLine & StringTable.CachedText249)
    End Sub

    ''' <summary>
    ''' Makes the selected drawing current when it is already open, comparing names without case;
    ''' otherwise it opens it, not read-only, and reports any failure with the path.
    ''' </summary>
    Private Sub cmdOpen_Click(sender As Object, e As EventArgs)
        Dim file As String = fileList.SelectedFile(False)
        If file = StringTable.CachedText2 Then
            tbLog.AppendText(Environment.NewLine & StringTable.CachedText250)
            Exit Sub
        End If

        For Each doc As ApplicationServices.Document In AcApp.DocumentManager
            If doc.Name.ToUpper() = file.ToUpper() Then
                AcApp.DocumentManager.MdiActiveDocument = doc
                Exit Sub
            End If
        Next

        Try
            ApplicationServices.DocumentCollectionExtension.Open(AcApp.DocumentManager, file, False)
        Catch ex As Exception
            MessageBox.Show(StringTable.CachedText251 & file & Environment.NewLine & StringTable.CachedText252 & ex.Message, defTitle)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick one block reference or multileader, locked layers included, and selects
    ''' the grid row whose drawing is the current file and whose handle matches the picked object.
    ''' The form is hidden during the pick and shown again whatever the result.
    ''' </summary>
    Private Sub cmdSelectOnScreen_Click(sender As Object, e As EventArgs)
        If BrimeBex.Commons1.ThisDocument() = Nothing Then
            MessageBox.Show(StringTable.CachedText253, defTitle)
            Exit Sub
        End If

        Dim opts As New PromptEntityOptions(StringTable.CachedText254)
        opts.SetRejectMessage(StringTable.CachedText255 & Environment.NewLine)
        opts.AllowNone = True
        opts.AllowObjectOnLockedLayer = True
        opts.AddAllowedClass(GetType(BlockReference), True)
        opts.AddAllowedClass(GetType(MLeader), True)

        AcApp.MainWindow.Focus()
        Me.Hide()

        Dim res As PromptEntityResult = BrimeBex.Commons1.ThisEditor().GetEntity(opts)

        If res.Status = PromptStatus.OK Then
            Using tr As Transaction = BrimeBex.Commons1.NewTrans(Nothing)
                Dim drawing As New AcadDrawing(BrimeBex.Commons1.ThisDatabase(), tr)
                Dim ent As Entity = DirectCast(tr.GetObject(res.ObjectId, OpenMode.ForRead), Entity)
                Dim bref As BlockReference = TryCast(ent, BlockReference)
                Dim files As List(Of String)
                Dim thisFile As String

                ' For a block reference the effective name is logged; a multileader skips this.
                If bref <> Nothing Then
                    Dim acadBref As New AcadBlockReference(bref, drawing)
                    tbLog.AppendText(Environment.NewLine)
                    tbLog.AppendText(StringTable.CachedText256 & acadBref.EffectiveName() & Environment.NewLine)
                End If

                files = fileList.AllFiles(False)
                thisFile = BrimeBex.Commons1.ThisFileName(Nothing)

                If files.Contains(thisFile) Then
                    dgvSpreadsheet.ClearSelection()
                    For Each row As DataGridViewRow In dgvSpreadsheet.Rows
                        If row.Index > 0 Then
                            Dim drawingName As String = StringTable.CachedText2
                            Dim handle As String = StringTable.CachedText2
                            dgvAttSheet.GetBrefOnRow(row, drawingName, handle)
                            If drawingName = thisFile Then
                                If handle = ent.Handle.ToString() Then
                                    row.Visible = True
                                    row.Selected = True
                                    ' Scrolls only when the row lies outside the shown range, e.g.
                                    ' first shown 40 with 20 shown rows leaves row 55 in place but
                                    ' scrolls to row 70.
                                    If row.Index < dgvSpreadsheet.FirstDisplayedScrollingRowIndex OrElse row.Index > dgvSpreadsheet.FirstDisplayedScrollingRowIndex + dgvSpreadsheet.DisplayedRowCount(False) Then
                                        dgvSpreadsheet.FirstDisplayedScrollingRowIndex = row.Index
                                    End If
                                    tbLog.AppendText(StringTable.CachedText257 & row.Index.ToString() & Environment.NewLine)
                                    Dim selected As Integer = 0
                                    Dim all As Integer = 0
                                    ' FilterStatus also returns the status text, which goes
                                    ' straight to the label.
                                    lbFilterStatus.Text = dgvAttSheet.FilterStatus(selected, all)
                                    dgvAttSheet.FilterNAColumns()
                                    dgvAttSheet.ZebraThis(True)
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                    ' No selected row after the search means no matching row was found, which is
                    ' logged.
                    If dgvSpreadsheet.SelectedRows Is Nothing OrElse dgvSpreadsheet.SelectedRows.Count = 0 Then
                        tbLog.AppendText(StringTable.CachedText258 & Environment.NewLine)
                    End If
                Else
                    tbLog.AppendText(StringTable.CachedText259)
                End If
                tbLog.AppendText(Environment.NewLine)
            End Using
        End If

        MyBase.Show()
        tbLog.AppendText(Environment.NewLine)
        dgvAttSheet_Filtered(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Clones the selected rows through the wrapper; nothing happens without a selected cell.
    ''' </summary>
    Private Sub cmdCloneRows_Click(sender As Object, e As EventArgs)
        If dgvSpreadsheet.SelectedCells Is Nothing Then Exit Sub
        If dgvSpreadsheet.SelectedCells.Count = 0 Then Exit Sub
        dgvAttSheet.CloneSelectedRows()
    End Sub

    ''' <summary>
    ''' Zooms to the block reference on the first selected cell's row, opening its drawing when it
    ''' is not open. Cloned rows carry prefix_for_clonedBrefData on their handle, which is removed
    ''' to find the original object.
    ''' </summary>
    Private Sub cmdZoomTo_Click(sender As Object, e As EventArgs)
        If dgvSpreadsheet.SelectedCells Is Nothing Then Exit Sub
        If dgvSpreadsheet.SelectedCells.Count = 0 Then Exit Sub

        Dim row As DataGridViewRow = dgvSpreadsheet.SelectedCells(0).OwningRow
        If row.Index > 0 Then
            Dim drawingName As String = StringTable.CachedText2
            Dim handle As String = StringTable.CachedText2
            dgvAttSheet.GetBrefOnRow(row, drawingName, handle)
            If handle.StartsWith(dgvAttributesSpreadsheet.prefix_for_clonedBrefData) Then
                handle = handle.Substring(dgvAttributesSpreadsheet.prefix_for_clonedBrefData.Length)
            End If

            Dim doc As ApplicationServices.Document = Nothing
            Dim tr As Transaction

            For Each openDoc As ApplicationServices.Document In AcApp.DocumentManager
                ' Open drawings are matched by exact name here, unlike the case-insensitive match
                ' in cmdOpen_Click.
                If drawingName = openDoc.Name Then
                    doc = openDoc
                    Exit For
                End If
            Next

            If doc = Nothing Then
                Try
                    doc = ApplicationServices.DocumentCollectionExtension.Open(AcApp.DocumentManager, drawingName, False)
                Catch ex As Exception
                    MessageBox.Show(StringTable.CachedText260 & ex.Message & Environment.NewLine & StringTable.CachedText261 & drawingName, defTitle)
                    Exit Sub
                End Try
            End If

            tr = BrimeBex.Commons1.NewTrans(doc.Database)
            Using tr
                Dim ent As Entity
                Dim drawing As New AcadDrawing(doc.Database, tr)
                ent = DirectCast(BrimeBex.Commons2.Handent(handle, drawing), Entity)
                If ent = Nothing Then
                    MessageBox.Show(StringTable.CachedText262, Toolbox.Commons2.MessageBoxTitle)
                    Exit Sub
                End If

                ' The layer is opened first so a frozen layer can be thawed before zooming; the
                ' thaw is reported in the command line.
                Dim layer As LayerTableRecord = DirectCast(tr.GetObject(ent.LayerId, OpenMode.ForRead), LayerTableRecord)
                AcApp.DocumentManager.MdiActiveDocument = doc
                Dim ids As New ObjectIdCollection()
                ids.Add(ent.ObjectId)

                Using doc.LockDocument()
                    Try
                        If layer.IsFrozen Then
                            layer.UpgradeOpen()
                            layer.IsFrozen = False
                            BrimeBex.Commons1.ThisEditor().WriteMessage(Environment.NewLine & StringTable.CachedText263 & layer.Name & StringTable.CachedText264)
                        End If
                        ' ZoomWindow gets 0.7 as its last argument; the Commit keeps the layer
                        ' change.
                        BrimeBex.Commons3.ZoomWindow(drawing.Database, tr, ids, 0.7)
                        BrimeBex.Commons1.ThisEditor().WriteMessage(Environment.NewLine & StringTable.CachedText265)
                        tr.Commit()
                        Exit Sub
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, defTitle)
                        Exit Sub
                    End Try
                End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Starts a new session unless ClickNew leaves the current one active. The new session takes
    ''' its settings from the stored default string, but its drawing paths are cleared so it opens
    ''' with an empty list. Close is disabled because the new session has no file name.
    ''' </summary>
    Private Sub mnuNew_Click(sender As Object, e As EventArgs)
        Try
            Dim current = docHost.ActiveDocument
            docHost.ClickNew()
            ' A session that could not be saved stays open, and no new one starts.
            If docHost.ActiveDocument Is current Then Exit Sub
            docHost.ActiveDocument.SetDataFromJson(BrimeBex.Properties.Settings.Default.DefaultDocBAE)
            docHost.ActiveDocument.Data.DrawingPaths.Clear()
            LoadDocumentSettings(docHost.ActiveDocument)
        Catch ex As Exception
            MessageBox.Show(ex.Message, defTitle)
        End Try
        mnuClose.Enabled = False
    End Sub

    Private Sub mnuOpen_Click(sender As Object, e As EventArgs)
        docHost.ClickOpen()
    End Sub

    ''' <summary>
    ''' Save and Save As can give the session a new path, so the title is refreshed after each.
    ''' </summary>
    Private Sub mnuSave_Click(sender As Object, e As EventArgs)
        docHost.ClickSave()
        UpdateTitle()
    End Sub

    Private Sub mnuSaveAs_Click(sender As Object, e As EventArgs)
        docHost.ClickSaveAs()
        UpdateTitle()
    End Sub

    ''' <summary>
    ''' Discards the session: AutoSave is off and Modified is cleared so CloseAll does not save it,
    ''' AutoSave is turned back on, and a new session is started.
    ''' </summary>
    Private Sub mnuClose_Click(sender As Object, e As EventArgs)
        docHost.AutoSave = False
        If docHost.ActiveDocument IsNot Nothing Then
            docHost.ActiveDocument.Modified = False
        End If
        docHost.CloseAll()
        docHost.AutoSave = True
        mnuNew.PerformClick()
    End Sub

    ''' <summary>
    ''' The first progress step shows the bar, sized to the grid's row count minus one; later steps
    ''' add one up to that maximum. DoEvents runs every 100 steps, e.g. at 100 and 200, so the
    ''' window repaints during filtering.
    ''' </summary>
    Private Sub dgvAttSheet_ProgressDatagridSpreadsheet(sender As Object, e As EventArgs)
        If Not progBar.Visible Then
            SetBusy(True)
            progBar.Maximum = dgvSpreadsheet.Rows.Count - 1
            progBar.Value = 0
            progBar.Show()
            progressActive = True
            progBar.Width = cmdCancel.Left - progBar.Left + cmdCancel.Width
        End If
        If progressActive Then
            If progBar.Value < progBar.Maximum Then
                progBar.Value += 1
            End If
            If progBar.Value Mod 100 = 0 Then
                System.Windows.Forms.Application.DoEvents()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes the bar only when a progress handler opened it, so a plain filter with no progress
    ''' steps leaves the bottom buttons alone.
    ''' </summary>
    Private Sub dgvAttSheet_FilteredApplied(sender As Object, e As EventArgs)
        If progressActive Then
            progBar.Hide()
            progressActive = False
            SetBusy(False)
            progBar.Width = cmdCancel.Left - progBar.Left * 4
        End If
    End Sub

    ''' <summary>
    ''' The bar appears only once more than 5 folders are found, so short scans show none. Its
    ''' maximum follows the growing count and never drops below 5, and DoEvents runs every 5 steps
    ''' so Cancel can be clicked.
    ''' </summary>
    Private Sub auFileBrowser_Progressing(sender As Object, e As EventArgs)
        If Not progBar.Visible AndAlso fileList.ProgressingFolderFound > 5 Then
            SetBusy(True)
            progBar.Maximum = fileList.ProgressingFolderFound
            progBar.Value = 0
            progBar.Show()
            progressActive = True
            cmdCancel.Visible = True
        End If
        If progressActive Then
            progBar.Maximum = Math.Max(fileList.ProgressingFolderFound, 5)
            If progBar.Value < progBar.Maximum Then
                progBar.Value += 1
            End If
            If progBar.Value Mod 5 = 0 Then
                System.Windows.Forms.Application.DoEvents()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes the folder-scan bar and hides Cancel, again only when a progress handler opened the
    ''' bar.
    ''' </summary>
    Private Sub auFileBrowser_ProgressingDone(sender As Object, e As EventArgs)
        If progressActive Then
            progBar.Hide()
            progressActive = False
            SetBusy(False)
            cmdCancel.Visible = False
        End If
    End Sub
End Class

End Namespace
