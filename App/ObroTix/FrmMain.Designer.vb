Imports Localization

Namespace ObroTix
Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Private cmdAdd As Button
    Public cmdRemove As Button
    Public progBar As ProgressBar
    Public cmdClose As Button
    Private toolTipMain As ToolTip
    Public btnApply As Button
    Private lbFilter As Label
    Public cmdReload As Button
    Private lvDrawing As ListView
    Private colDrawing As ColumnHeader
    Private colStatus As ColumnHeader
    Private tbLog As TextBox
    Private cmsFileList As ContextMenuStrip
    Private mnuAddFiles As ToolStripMenuItem
    Private mnuRemoveFiles As ToolStripMenuItem
    Private mnuReloadFiles As ToolStripMenuItem
    Private mnuOpenDrawing As ToolStripMenuItem
    Public cmdOpen As Button
    Private cmsImportExport As ContextMenuStrip
    Private mnuFileListSep2 As ToolStripSeparator
    Private mnuClearList As ToolStripMenuItem
    Public cmdActivate As Button
    Private chAttSync As CheckBox
    Private cmdAddMenu As Button
    Private colPath As ColumnHeader
    Private mnuAddFolder As ToolStripMenuItem
    Private mnuFileListSep1 As ToolStripSeparator
    Private cmdCancel As Button
    Private mnuAddOpenDrawings As ToolStripMenuItem
    Private lbFilterStatus As Label
    Public cmdZoomTo As Button
    Public cmdSelectOnScreen As Button
    Public cmdImportExport As Button
    Private mnuExportCsv As ToolStripMenuItem
    Private mnuExportExcel As ToolStripMenuItem
    Private mnuImportExcel As ToolStripMenuItem
    Private chQuickScan As CheckBox
    Private chMLeader As CheckBox
    Private cmdOptions As Button
    Private cmdFitColumns As Button
    Private pnlMain As Panel
    Private splitMain As DevComponents.DotNetBar.ExpandableSplitter
    Private pnlRight As DevComponents.DotNetBar.PanelEx
    Private pnlLeft As Panel
    Public dgvSpreadsheet As DevComponents.DotNetBar.Controls.DataGridViewX
    Private splitLog As DevComponents.DotNetBar.ExpandableSplitter
    Private pnlLog As DevComponents.DotNetBar.PanelEx
    Private pnlFiles As DevComponents.DotNetBar.PanelEx
    Private cmdBlockNameFilter As Button
    Private mnuSelectInDrawing As ToolStripMenuItem
    Private StyleManager1 As DevComponents.DotNetBar.StyleManager
    Private Column1 As DataGridViewTextBoxColumn
    Private Column2 As DataGridViewTextBoxColumn
    Private cmsOption As ContextMenuStrip
    Private mnuNew As ToolStripMenuItem
    Private mnuOpen As ToolStripMenuItem
    Private mnuSave As ToolStripMenuItem
    Private mnuSaveAs As ToolStripMenuItem
    Private Column3 As DataGridViewTextBoxColumn
    Private Column4 As DataGridViewTextBoxColumn
    Private mnuClose As ToolStripMenuItem
    Private mnuSep As ToolStripSeparator
    Private mnuStyle As ToolStripMenuItem
    Private mnuStyleDefault As ToolStripMenuItem
    Private mnuStyleLight As ToolStripMenuItem
    Private mnuStyleDark As ToolStripMenuItem
    Private pnlFilterBar As DevComponents.DotNetBar.PanelEx
    Private pnlDgvContainer As DevComponents.DotNetBar.PanelEx
    Private btnOption As Button
    Private cmdCloneRows As Button

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Me.cmdOptions = New Button()
        Me.chMLeader = New CheckBox()
        Me.chQuickScan = New CheckBox()
        Me.chAttSync = New CheckBox()
        Me.cmdAddMenu = New Button()
        Me.tbLog = New TextBox()
        Me.lvDrawing = New ListView()
        Me.colDrawing = New ColumnHeader()
        Me.colStatus = New ColumnHeader()
        Me.colPath = New ColumnHeader()
        Me.cmsFileList = New ContextMenuStrip(Me.components)
        Me.mnuAddFiles = New ToolStripMenuItem()
        Me.mnuAddFolder = New ToolStripMenuItem()
        Me.mnuAddOpenDrawings = New ToolStripMenuItem()
        Me.mnuSelectInDrawing = New ToolStripMenuItem()
        Me.mnuFileListSep1 = New ToolStripSeparator()
        Me.mnuRemoveFiles = New ToolStripMenuItem()
        Me.mnuReloadFiles = New ToolStripMenuItem()
        Me.mnuOpenDrawing = New ToolStripMenuItem()
        Me.mnuFileListSep2 = New ToolStripSeparator()
        Me.mnuClearList = New ToolStripMenuItem()
        Me.lbFilterStatus = New Label()
        Me.progBar = New ProgressBar()
        Me.cmdClose = New Button()
        Me.toolTipMain = New ToolTip(Me.components)
        Me.cmdCloneRows = New Button()
        Me.cmdZoomTo = New Button()
        Me.cmdFitColumns = New Button()
        Me.cmdAdd = New Button()
        Me.cmdOpen = New Button()
        Me.cmdRemove = New Button()
        Me.cmdReload = New Button()
        Me.cmdSelectOnScreen = New Button()
        Me.btnApply = New Button()
        Me.cmsImportExport = New ContextMenuStrip(Me.components)
        Me.mnuExportExcel = New ToolStripMenuItem()
        Me.mnuExportCsv = New ToolStripMenuItem()
        Me.mnuImportExcel = New ToolStripMenuItem()
        Me.cmdActivate = New Button()
        Me.cmdCancel = New Button()
        Me.pnlMain = New Panel()
        Me.splitMain = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.pnlLeft = New Panel()
        Me.pnlFiles = New DevComponents.DotNetBar.PanelEx()
        Me.btnOption = New Button()
        Me.splitLog = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.pnlLog = New DevComponents.DotNetBar.PanelEx()
        Me.pnlRight = New DevComponents.DotNetBar.PanelEx()
        Me.pnlDgvContainer = New DevComponents.DotNetBar.PanelEx()
        Me.dgvSpreadsheet = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.Column1 = New DataGridViewTextBoxColumn()
        Me.Column2 = New DataGridViewTextBoxColumn()
        Me.pnlFilterBar = New DevComponents.DotNetBar.PanelEx()
        Me.cmdImportExport = New Button()
        Me.cmdBlockNameFilter = New Button()
        Me.lbFilter = New Label()
        Me.StyleManager1 = New DevComponents.DotNetBar.StyleManager(Me.components)
        Me.cmsOption = New ContextMenuStrip(Me.components)
        Me.mnuNew = New ToolStripMenuItem()
        Me.mnuOpen = New ToolStripMenuItem()
        Me.mnuSave = New ToolStripMenuItem()
        Me.mnuSaveAs = New ToolStripMenuItem()
        Me.mnuClose = New ToolStripMenuItem()
        Me.mnuSep = New ToolStripSeparator()
        Me.mnuStyle = New ToolStripMenuItem()
        Me.mnuStyleDefault = New ToolStripMenuItem()
        Me.mnuStyleLight = New ToolStripMenuItem()
        Me.mnuStyleDark = New ToolStripMenuItem()
        Me.Column3 = New DataGridViewTextBoxColumn()
        Me.Column4 = New DataGridViewTextBoxColumn()
        Me.cmsFileList.SuspendLayout()
        Me.cmsImportExport.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.pnlLeft.SuspendLayout()
        Me.pnlFiles.SuspendLayout()
        Me.pnlLog.SuspendLayout()
        Me.pnlRight.SuspendLayout()
        Me.pnlDgvContainer.SuspendLayout()
        CType(Me.dgvSpreadsheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFilterBar.SuspendLayout()
        Me.cmsOption.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOptions
        '
        Me.cmdOptions.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.cmdOptions.BackColor = Color.White
        Me.cmdOptions.ForeColor = Color.Black
        Me.cmdOptions.Location = New Point(369, 146)
        Me.cmdOptions.Name = StringTable.CachedText125
        Me.cmdOptions.Size = New Size(91, 26)
        Me.cmdOptions.TabIndex = 11
        Me.cmdOptions.Text = StringTable.CachedText126
        Me.cmdOptions.UseVisualStyleBackColor = False
        AddHandler Me.cmdOptions.Click, AddressOf cmdOptions_Click
        '
        'chMLeader
        '
        Me.chMLeader.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Me.chMLeader.AutoSize = True
        Me.chMLeader.Checked = True
        Me.chMLeader.CheckState = CheckState.Checked
        Me.chMLeader.ForeColor = Color.Black
        Me.chMLeader.Location = New Point(172, 153)
        Me.chMLeader.Name = StringTable.CachedText14
        Me.chMLeader.Size = New Size(73, 17)
        Me.chMLeader.TabIndex = 10
        Me.chMLeader.Text = StringTable.CachedText77
        Me.toolTipMain.SetToolTip(Me.chMLeader, StringTable.CachedText127)
        Me.chMLeader.UseVisualStyleBackColor = True
        AddHandler Me.chMLeader.CheckedChanged, AddressOf chMLeader_CheckedChanged
        '
        'chQuickScan
        '
        Me.chQuickScan.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Me.chQuickScan.AutoSize = True
        Me.chQuickScan.Checked = True
        Me.chQuickScan.CheckState = CheckState.Checked
        Me.chQuickScan.ForeColor = Color.Black
        Me.chQuickScan.Location = New Point(84, 153)
        Me.chQuickScan.Name = StringTable.CachedText16
        Me.chQuickScan.Size = New Size(82, 17)
        Me.chQuickScan.TabIndex = 10
        Me.chQuickScan.Text = StringTable.CachedText128
        Me.toolTipMain.SetToolTip(Me.chQuickScan, StringTable.CachedText129)
        Me.chQuickScan.UseVisualStyleBackColor = True
        AddHandler Me.chQuickScan.CheckedChanged, AddressOf chQuickScan_CheckedChanged
        '
        'chAttSync
        '
        Me.chAttSync.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Me.chAttSync.AutoSize = True
        Me.chAttSync.ForeColor = Color.Black
        Me.chAttSync.Location = New Point(4, 153)
        Me.chAttSync.Name = StringTable.CachedText18
        Me.chAttSync.Size = New Size(63, 17)
        Me.chAttSync.TabIndex = 8
        Me.chAttSync.Text = StringTable.CachedText130
        Me.toolTipMain.SetToolTip(Me.chAttSync, StringTable.CachedText131)
        Me.chAttSync.UseVisualStyleBackColor = True
        AddHandler Me.chAttSync.CheckedChanged, AddressOf cbAttSYNC_CheckedChanged
        '
        'cmdAddMenu
        '
        Me.cmdAddMenu.BackColor = Color.White
        Me.cmdAddMenu.ForeColor = Color.Black
        Me.cmdAddMenu.Location = New Point(139, 5)
        Me.cmdAddMenu.Margin = New Padding(2)
        Me.cmdAddMenu.Name = StringTable.CachedText132
        Me.cmdAddMenu.Size = New Size(24, 30)
        Me.cmdAddMenu.TabIndex = 3
        Me.cmdAddMenu.TabStop = False
        Me.cmdAddMenu.Text = StringTable.CachedText133
        Me.toolTipMain.SetToolTip(Me.cmdAddMenu, StringTable.CachedText134)
        Me.cmdAddMenu.UseVisualStyleBackColor = False
        AddHandler Me.cmdAddMenu.Click, AddressOf cmdAddMenu_Click
        '
        'tbLog
        '
        Me.tbLog.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.tbLog.BackColor = Color.White
        Me.tbLog.BorderStyle = BorderStyle.None
        Me.tbLog.ForeColor = Color.Black
        Me.tbLog.Location = New Point(1, 1)
        Me.tbLog.Multiline = True
        Me.tbLog.Name = StringTable.CachedText135
        Me.tbLog.ReadOnly = True
        Me.tbLog.ScrollBars = ScrollBars.Vertical
        Me.tbLog.Size = New Size(459, 140)
        Me.tbLog.TabIndex = 9
        '
        'lvDrawing
        '
        Me.lvDrawing.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.lvDrawing.BackColor = Color.White
        Me.lvDrawing.BorderStyle = BorderStyle.None
        Me.lvDrawing.Columns.AddRange(New ColumnHeader() {Me.colDrawing, Me.colStatus, Me.colPath})
        Me.lvDrawing.ContextMenuStrip = Me.cmsFileList
        Me.lvDrawing.ForeColor = Color.Black
        Me.lvDrawing.FullRowSelect = True
        Me.lvDrawing.GridLines = True
        Me.lvDrawing.HideSelection = False
        Me.lvDrawing.Location = New Point(1, 39)
        Me.lvDrawing.Name = StringTable.CachedText136
        Me.lvDrawing.Size = New Size(462, 213)
        Me.lvDrawing.TabIndex = 7
        Me.lvDrawing.UseCompatibleStateImageBehavior = False
        Me.lvDrawing.View = View.Details
        '
        'colDrawing
        '
        Me.colDrawing.Text = StringTable.CachedText114
        Me.colDrawing.Width = 250
        '
        'colStatus
        '
        Me.colStatus.Text = StringTable.CachedText102
        Me.colStatus.Width = 100
        '
        'colPath
        '
        Me.colPath.Text = StringTable.CachedText137
        Me.colPath.Width = 138
        '
        'cmsFileList
        '
        Me.cmsFileList.ImageScalingSize = New Size(20, 20)
        Me.cmsFileList.Items.AddRange(New ToolStripItem() {Me.mnuAddFiles, Me.mnuAddFolder, Me.mnuAddOpenDrawings, Me.mnuSelectInDrawing, Me.mnuFileListSep1, Me.mnuRemoveFiles, Me.mnuReloadFiles, Me.mnuOpenDrawing, Me.mnuFileListSep2, Me.mnuClearList})
        Me.cmsFileList.Name = StringTable.CachedText138
        Me.cmsFileList.Size = New Size(223, 192)
        '
        'mnuAddFiles
        '
        Me.mnuAddFiles.Name = StringTable.CachedText139
        Me.mnuAddFiles.Size = New Size(222, 22)
        Me.mnuAddFiles.Tag = StringTable.CachedText140
        Me.mnuAddFiles.Text = StringTable.CachedText141
        '
        'mnuAddFolder
        '
        Me.mnuAddFolder.Name = StringTable.CachedText142
        Me.mnuAddFolder.Size = New Size(222, 22)
        Me.mnuAddFolder.Tag = StringTable.CachedText143
        Me.mnuAddFolder.Text = StringTable.CachedText144
        '
        'mnuAddOpenDrawings
        '
        Me.mnuAddOpenDrawings.Name = StringTable.CachedText145
        Me.mnuAddOpenDrawings.Size = New Size(222, 22)
        Me.mnuAddOpenDrawings.Text = StringTable.CachedText146
        AddHandler Me.mnuAddOpenDrawings.Click, AddressOf mnuAddOpenDrawings_Click
        '
        'mnuSelectInDrawing
        '
        Me.mnuSelectInDrawing.Name = StringTable.CachedText147
        Me.mnuSelectInDrawing.Size = New Size(222, 22)
        Me.mnuSelectInDrawing.Text = StringTable.CachedText148
        AddHandler Me.mnuSelectInDrawing.Click, AddressOf mnuSelectInDrawing_Click
        '
        'mnuFileListSep1
        '
        Me.mnuFileListSep1.Name = StringTable.CachedText149
        Me.mnuFileListSep1.Size = New Size(219, 6)
        '
        'mnuRemoveFiles
        '
        Me.mnuRemoveFiles.Name = StringTable.CachedText150
        Me.mnuRemoveFiles.Size = New Size(222, 22)
        Me.mnuRemoveFiles.Tag = StringTable.CachedText151
        Me.mnuRemoveFiles.Text = StringTable.CachedText152
        '
        'mnuReloadFiles
        '
        Me.mnuReloadFiles.Name = StringTable.CachedText153
        Me.mnuReloadFiles.Size = New Size(222, 22)
        Me.mnuReloadFiles.Tag = StringTable.CachedText154
        Me.mnuReloadFiles.Text = StringTable.CachedText155
        '
        'mnuOpenDrawing
        '
        Me.mnuOpenDrawing.Name = StringTable.CachedText156
        Me.mnuOpenDrawing.Size = New Size(222, 22)
        Me.mnuOpenDrawing.Tag = StringTable.CachedText157
        Me.mnuOpenDrawing.Text = StringTable.CachedText158
        '
        'mnuFileListSep2
        '
        Me.mnuFileListSep2.Name = StringTable.CachedText159
        Me.mnuFileListSep2.Size = New Size(219, 6)
        '
        'mnuClearList
        '
        Me.mnuClearList.Name = StringTable.CachedText160
        Me.mnuClearList.Size = New Size(222, 22)
        Me.mnuClearList.Tag = StringTable.CachedText161
        Me.mnuClearList.Text = StringTable.CachedText162
        '
        'lbFilterStatus
        '
        Me.lbFilterStatus.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Me.lbFilterStatus.AutoSize = True
        Me.lbFilterStatus.BackColor = Color.Transparent
        Me.lbFilterStatus.ForeColor = Color.Black
        Me.lbFilterStatus.Location = New Point(106, 458)
        Me.lbFilterStatus.Name = StringTable.CachedText163
        Me.lbFilterStatus.Size = New Size(16, 13)
        Me.lbFilterStatus.TabIndex = 10
        Me.lbFilterStatus.Text = StringTable.CachedText164
        '
        'progBar
        '
        Me.progBar.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.progBar.BackColor = Color.White
        Me.progBar.ForeColor = Color.Black
        Me.progBar.Location = New Point(4, 449)
        Me.progBar.Name = StringTable.CachedText165
        Me.progBar.Size = New Size(771, 28)
        Me.progBar.TabIndex = 111
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.cmdClose.BackColor = Color.White
        Me.cmdClose.Cursor = Cursors.Default
        Me.cmdClose.DialogResult = DialogResult.Cancel
        Me.cmdClose.Font = New Font(StringTable.CachedText23, 8.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = Color.Black
        Me.cmdClose.Location = New Point(789, 448)
        Me.cmdClose.Margin = New Padding(5)
        Me.cmdClose.Name = StringTable.CachedText26
        Me.cmdClose.RightToLeft = RightToLeft.No
        Me.cmdClose.Size = New Size(87, 31)
        Me.cmdClose.TabIndex = 0
        Me.cmdClose.Text = StringTable.CachedText166
        Me.cmdClose.UseVisualStyleBackColor = False
        AddHandler Me.cmdClose.Click, AddressOf cmdClose_Click
        '
        'cmdCloneRows
        '
        Me.cmdCloneRows.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.cmdCloneRows.BackColor = Color.White
        Me.cmdCloneRows.ForeColor = Color.Black
        Me.cmdCloneRows.Image = BrimeBex.Properties.Resources.Copy1
        Me.cmdCloneRows.Location = New Point(84, 448)
        Me.cmdCloneRows.Name = StringTable.CachedText167
        Me.cmdCloneRows.Size = New Size(161, 30)
        Me.cmdCloneRows.TabIndex = 114
        Me.cmdCloneRows.Text = StringTable.CachedText168
        Me.cmdCloneRows.TextImageRelation = TextImageRelation.ImageBeforeText
        Me.toolTipMain.SetToolTip(Me.cmdCloneRows, StringTable.CachedText169)
        Me.cmdCloneRows.UseVisualStyleBackColor = False
        AddHandler Me.cmdCloneRows.Click, AddressOf cmdCloneRows_Click
        '
        'cmdZoomTo
        '
        Me.cmdZoomTo.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.cmdZoomTo.BackColor = Color.White
        Me.cmdZoomTo.Cursor = Cursors.Default
        Me.cmdZoomTo.Enabled = False
        Me.cmdZoomTo.Font = New Font(StringTable.CachedText23, 8.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.cmdZoomTo.ForeColor = Color.Black
        Me.cmdZoomTo.Image = BrimeBex.Properties.Resources.Zoom_To
        Me.cmdZoomTo.Location = New Point(288, 448)
        Me.cmdZoomTo.Margin = New Padding(5)
        Me.cmdZoomTo.Name = StringTable.CachedText170
        Me.cmdZoomTo.RightToLeft = RightToLeft.No
        Me.cmdZoomTo.Size = New Size(160, 30)
        Me.cmdZoomTo.TabIndex = 13
        Me.cmdZoomTo.Text = StringTable.CachedText171
        Me.cmdZoomTo.TextImageRelation = TextImageRelation.ImageBeforeText
        Me.toolTipMain.SetToolTip(Me.cmdZoomTo, StringTable.CachedText172)
        Me.cmdZoomTo.UseVisualStyleBackColor = False
        AddHandler Me.cmdZoomTo.Click, AddressOf cmdZoomTo_Click
        '
        'cmdFitColumns
        '
        Me.cmdFitColumns.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.cmdFitColumns.BackColor = Color.White
        Me.cmdFitColumns.ForeColor = Color.Black
        Me.cmdFitColumns.Image = BrimeBex.Properties.Resources.ColumnWidth
        Me.cmdFitColumns.Location = New Point(163, 448)
        Me.cmdFitColumns.Name = StringTable.CachedText173
        Me.cmdFitColumns.Size = New Size(117, 30)
        Me.cmdFitColumns.TabIndex = 13
        Me.cmdFitColumns.Text = StringTable.CachedText174
        Me.cmdFitColumns.TextImageRelation = TextImageRelation.ImageBeforeText
        Me.toolTipMain.SetToolTip(Me.cmdFitColumns, StringTable.CachedText175)
        Me.cmdFitColumns.UseVisualStyleBackColor = False
        AddHandler Me.cmdFitColumns.Click, AddressOf fitAllColumns2Spreadsheet
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = Color.White
        Me.cmdAdd.ForeColor = Color.Black
        Me.cmdAdd.Image = BrimeBex.Properties.Resources.Add
        Me.cmdAdd.Location = New Point(76, 5)
        Me.cmdAdd.Name = StringTable.CachedText176
        Me.cmdAdd.Size = New Size(64, 30)
        Me.cmdAdd.TabIndex = 2
        Me.cmdAdd.Text = StringTable.CachedText177
        Me.cmdAdd.TextImageRelation = TextImageRelation.ImageBeforeText
        Me.toolTipMain.SetToolTip(Me.cmdAdd, StringTable.CachedText141)
        Me.cmdAdd.UseVisualStyleBackColor = False
        '
        'cmdOpen
        '
        Me.cmdOpen.BackColor = Color.White
        Me.cmdOpen.Cursor = Cursors.Default
        Me.cmdOpen.Font = New Font(StringTable.CachedText23, 8.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOpen.ForeColor = Color.Black
        Me.cmdOpen.Image = BrimeBex.Properties.Resources.Acad
        Me.cmdOpen.Location = New Point(369, 5)
        Me.cmdOpen.Name = StringTable.CachedText178
        Me.cmdOpen.RightToLeft = RightToLeft.No
        Me.cmdOpen.Size = New Size(84, 30)
        Me.cmdOpen.TabIndex = 6
        Me.cmdOpen.Text = StringTable.CachedText179
        Me.cmdOpen.TextImageRelation = TextImageRelation.ImageBeforeText
        Me.toolTipMain.SetToolTip(Me.cmdOpen, StringTable.CachedText158)
        Me.cmdOpen.UseVisualStyleBackColor = False
        AddHandler Me.cmdOpen.Click, AddressOf cmdOpen_Click
        '
        'cmdRemove
        '
        Me.cmdRemove.BackColor = Color.White
        Me.cmdRemove.Cursor = Cursors.Default
        Me.cmdRemove.Font = New Font(StringTable.CachedText23, 8.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemove.ForeColor = Color.Black
        Me.cmdRemove.Image = BrimeBex.Properties.Resources.Delete
        Me.cmdRemove.Location = New Point(172, 5)
        Me.cmdRemove.Name = StringTable.CachedText180
        Me.cmdRemove.RightToLeft = RightToLeft.No
        Me.cmdRemove.Size = New Size(90, 30)
        Me.cmdRemove.TabIndex = 4
        Me.cmdRemove.Text = StringTable.CachedText181
        Me.cmdRemove.TextImageRelation = TextImageRelation.ImageBeforeText
        Me.toolTipMain.SetToolTip(Me.cmdRemove, StringTable.CachedText182)
        Me.cmdRemove.UseVisualStyleBackColor = False
        '
        'cmdReload
        '
        Me.cmdReload.BackColor = Color.White
        Me.cmdReload.Cursor = Cursors.Default
        Me.cmdReload.Font = New Font(StringTable.CachedText23, 8.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReload.ForeColor = Color.Black
        Me.cmdReload.Image = BrimeBex.Properties.Resources.Refresh
        Me.cmdReload.Location = New Point(270, 5)
        Me.cmdReload.Name = StringTable.CachedText183
        Me.cmdReload.RightToLeft = RightToLeft.No
        Me.cmdReload.Size = New Size(90, 30)
        Me.cmdReload.TabIndex = 5
        Me.cmdReload.Text = StringTable.CachedText184
        Me.cmdReload.TextImageRelation = TextImageRelation.ImageBeforeText
        Me.toolTipMain.SetToolTip(Me.cmdReload, StringTable.CachedText185)
        Me.cmdReload.UseVisualStyleBackColor = False
        '
        'cmdSelectOnScreen
        '
        Me.cmdSelectOnScreen.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.cmdSelectOnScreen.BackColor = Color.White
        Me.cmdSelectOnScreen.Cursor = Cursors.Default
        Me.cmdSelectOnScreen.Enabled = False
        Me.cmdSelectOnScreen.Font = New Font(StringTable.CachedText23, 8.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectOnScreen.ForeColor = Color.Black
        Me.cmdSelectOnScreen.Image = BrimeBex.Properties.Resources.Select_On_Screen
        Me.cmdSelectOnScreen.Location = New Point(450, 448)
        Me.cmdSelectOnScreen.Margin = New Padding(5)
        Me.cmdSelectOnScreen.Name = StringTable.CachedText186
        Me.cmdSelectOnScreen.RightToLeft = RightToLeft.No
        Me.cmdSelectOnScreen.Size = New Size(155, 30)
        Me.cmdSelectOnScreen.TabIndex = 14
        Me.cmdSelectOnScreen.Text = StringTable.CachedText187
        Me.cmdSelectOnScreen.TextImageRelation = TextImageRelation.ImageBeforeText
        Me.toolTipMain.SetToolTip(Me.cmdSelectOnScreen, StringTable.CachedText188)
        Me.cmdSelectOnScreen.UseVisualStyleBackColor = False
        AddHandler Me.cmdSelectOnScreen.Click, AddressOf cmdSelectOnScreen_Click
        '
        'btnApply
        '
        Me.btnApply.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.btnApply.BackColor = Color.White
        Me.btnApply.Cursor = Cursors.Default
        Me.btnApply.Font = New Font(StringTable.CachedText23, 8.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.btnApply.ForeColor = Color.Black
        Me.btnApply.ImageAlign = ContentAlignment.MiddleLeft
        Me.btnApply.ImageIndex = 5
        Me.btnApply.Location = New Point(611, 448)
        Me.btnApply.Name = StringTable.CachedText189
        Me.btnApply.RightToLeft = RightToLeft.No
        Me.btnApply.Size = New Size(164, 30)
        Me.btnApply.TabIndex = 15
        Me.btnApply.Text = StringTable.CachedText190
        Me.btnApply.UseVisualStyleBackColor = False
        AddHandler Me.btnApply.Click, AddressOf btnApply_Click
        '
        'cmsImportExport
        '
        Me.cmsImportExport.ImageScalingSize = New Size(20, 20)
        Me.cmsImportExport.Items.AddRange(New ToolStripItem() {Me.mnuExportExcel, Me.mnuExportCsv, Me.mnuImportExcel})
        Me.cmsImportExport.Name = StringTable.CachedText191
        Me.cmsImportExport.Size = New Size(339, 70)
        AddHandler Me.cmsImportExport.ItemClicked, AddressOf cmd_ImportExport_ItemClicked
        '
        'mnuExportExcel
        '
        Me.mnuExportExcel.Name = StringTable.CachedText192
        Me.mnuExportExcel.Size = New Size(338, 22)
        Me.mnuExportExcel.Text = StringTable.CachedText193
        '
        'mnuExportCsv
        '
        Me.mnuExportCsv.Name = StringTable.CachedText194
        Me.mnuExportCsv.Size = New Size(338, 22)
        Me.mnuExportCsv.Text = StringTable.CachedText195
        '
        'mnuImportExcel
        '
        Me.mnuImportExcel.Name = StringTable.CachedText196
        Me.mnuImportExcel.Size = New Size(338, 22)
        Me.mnuImportExcel.Text = StringTable.CachedText197
        '
        'cmdActivate
        '
        Me.cmdActivate.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Me.cmdActivate.BackColor = Color.White
        Me.cmdActivate.Cursor = Cursors.Default
        Me.cmdActivate.Font = New Font(StringTable.CachedText23, 8.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.cmdActivate.ForeColor = Color.Black
        Me.cmdActivate.ImageAlign = ContentAlignment.MiddleLeft
        Me.cmdActivate.ImageIndex = 5
        Me.cmdActivate.Location = New Point(4, 448)
        Me.cmdActivate.Name = StringTable.CachedText198
        Me.cmdActivate.RightToLeft = RightToLeft.No
        Me.cmdActivate.Size = New Size(96, 30)
        Me.cmdActivate.TabIndex = 11
        Me.cmdActivate.Text = StringTable.CachedText199
        Me.cmdActivate.UseVisualStyleBackColor = False
        AddHandler Me.cmdActivate.Click, AddressOf cmdActivate_Click
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.cmdCancel.BackColor = Color.White
        Me.cmdCancel.ForeColor = Color.Black
        Me.cmdCancel.Location = New Point(788, 448)
        Me.cmdCancel.Name = StringTable.CachedText200
        Me.cmdCancel.Size = New Size(87, 30)
        Me.cmdCancel.TabIndex = 112
        Me.cmdCancel.Text = StringTable.CachedText27
        Me.cmdCancel.UseVisualStyleBackColor = False
        Me.cmdCancel.Visible = False
        AddHandler Me.cmdCancel.Click, AddressOf cmdCancel_Click
        '
        'pnlMain
        '
        Me.pnlMain.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.pnlMain.BackColor = Color.FromArgb(211, 211, 211)
        Me.pnlMain.Controls.Add(Me.splitMain)
        Me.pnlMain.Controls.Add(Me.pnlRight)
        Me.pnlMain.Controls.Add(Me.pnlLeft)
        Me.pnlMain.ForeColor = Color.Black
        Me.pnlMain.Location = New Point(0, 0)
        Me.pnlMain.MinimumSize = New Size(760, 433)
        Me.pnlMain.Name = StringTable.CachedText201
        Me.pnlMain.Size = New Size(883, 433)
        Me.pnlMain.TabIndex = 113
        '
        'splitMain
        '
        Me.splitMain.BackColor = Color.FromArgb(89, 135, 214)
        Me.splitMain.BackColor2 = Color.FromArgb(0, 45, 150)
        Me.splitMain.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.splitMain.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.splitMain.ExpandableControl = Me.pnlLeft
        Me.splitMain.ExpandFillColor = Color.FromArgb(0, 45, 150)
        Me.splitMain.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.splitMain.ExpandLineColor = SystemColors.ControlText
        Me.splitMain.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.splitMain.ForeColor = Color.Black
        Me.splitMain.GripDarkColor = SystemColors.ControlText
        Me.splitMain.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.splitMain.GripLightColor = Color.FromArgb(223, 237, 254)
        Me.splitMain.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.splitMain.HotBackColor = Color.FromArgb(254, 142, 75)
        Me.splitMain.HotBackColor2 = Color.FromArgb(255, 207, 139)
        Me.splitMain.HotBackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.splitMain.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemCheckedBackground
        Me.splitMain.HotExpandFillColor = Color.FromArgb(0, 45, 150)
        Me.splitMain.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.splitMain.HotExpandLineColor = SystemColors.ControlText
        Me.splitMain.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.splitMain.HotGripDarkColor = Color.FromArgb(0, 45, 150)
        Me.splitMain.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.splitMain.HotGripLightColor = Color.FromArgb(223, 237, 254)
        Me.splitMain.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.splitMain.Location = New Point(466, 0)
        Me.splitMain.Name = StringTable.CachedText202
        Me.splitMain.Size = New Size(6, 433)
        Me.splitMain.TabIndex = 12
        Me.splitMain.TabStop = False
        '
        'pnlLeft
        '
        Me.pnlLeft.BackColor = Color.FromArgb(211, 211, 211)
        Me.pnlLeft.Controls.Add(Me.pnlFiles)
        Me.pnlLeft.Controls.Add(Me.splitLog)
        Me.pnlLeft.Controls.Add(Me.pnlLog)
        Me.pnlLeft.Dock = DockStyle.Left
        Me.pnlLeft.ForeColor = Color.Black
        Me.pnlLeft.Location = New Point(0, 0)
        Me.pnlLeft.MinimumSize = New Size(400, 0)
        Me.pnlLeft.Name = StringTable.CachedText203
        Me.pnlLeft.Size = New Size(466, 433)
        Me.pnlLeft.TabIndex = 4
        '
        'pnlFiles
        '
        Me.pnlFiles.CanvasColor = SystemColors.Control
        Me.pnlFiles.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.pnlFiles.Controls.Add(Me.btnOption)
        Me.pnlFiles.Controls.Add(Me.cmdAdd)
        Me.pnlFiles.Controls.Add(Me.lvDrawing)
        Me.pnlFiles.Controls.Add(Me.cmdOpen)
        Me.pnlFiles.Controls.Add(Me.cmdRemove)
        Me.pnlFiles.Controls.Add(Me.cmdReload)
        Me.pnlFiles.Controls.Add(Me.cmdAddMenu)
        Me.pnlFiles.DisabledBackColor = Color.Empty
        Me.pnlFiles.Dock = DockStyle.Fill
        Me.pnlFiles.Location = New Point(0, 0)
        Me.pnlFiles.Name = StringTable.CachedText204
        Me.pnlFiles.Size = New Size(466, 252)
        Me.pnlFiles.Style.Alignment = StringAlignment.Center
        Me.pnlFiles.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.pnlFiles.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.pnlFiles.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.pnlFiles.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.pnlFiles.Style.GradientAngle = 90
        Me.pnlFiles.TabIndex = 13
        '
        'btnOption
        '
        Me.btnOption.BackColor = Color.White
        Me.btnOption.ForeColor = Color.Black
        Me.btnOption.Location = New Point(4, 5)
        Me.btnOption.Name = StringTable.CachedText205
        Me.btnOption.Size = New Size(64, 30)
        Me.btnOption.TabIndex = 2
        Me.btnOption.Text = StringTable.CachedText206
        Me.btnOption.TextImageRelation = TextImageRelation.ImageBeforeText
        Me.btnOption.UseVisualStyleBackColor = False
        AddHandler Me.btnOption.Click, AddressOf btnOption_Click
        '
        'splitLog
        '
        Me.splitLog.BackColor = Color.FromArgb(89, 135, 214)
        Me.splitLog.BackColor2 = Color.FromArgb(0, 45, 150)
        Me.splitLog.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.splitLog.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.splitLog.Dock = DockStyle.Bottom
        Me.splitLog.ExpandableControl = Me.pnlLog
        Me.splitLog.ExpandFillColor = Color.FromArgb(0, 45, 150)
        Me.splitLog.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.splitLog.ExpandLineColor = SystemColors.ControlText
        Me.splitLog.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.splitLog.ForeColor = Color.Black
        Me.splitLog.GripDarkColor = SystemColors.ControlText
        Me.splitLog.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.splitLog.GripLightColor = Color.FromArgb(223, 237, 254)
        Me.splitLog.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.splitLog.HotBackColor = Color.FromArgb(254, 142, 75)
        Me.splitLog.HotBackColor2 = Color.FromArgb(255, 207, 139)
        Me.splitLog.HotBackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.splitLog.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemCheckedBackground
        Me.splitLog.HotExpandFillColor = Color.FromArgb(0, 45, 150)
        Me.splitLog.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.splitLog.HotExpandLineColor = SystemColors.ControlText
        Me.splitLog.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.splitLog.HotGripDarkColor = Color.FromArgb(0, 45, 150)
        Me.splitLog.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.splitLog.HotGripLightColor = Color.FromArgb(223, 237, 254)
        Me.splitLog.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.splitLog.Location = New Point(0, 252)
        Me.splitLog.Name = StringTable.CachedText207
        Me.splitLog.Size = New Size(466, 6)
        Me.splitLog.TabIndex = 21
        Me.splitLog.TabStop = False
        '
        'pnlLog
        '
        Me.pnlLog.CanvasColor = SystemColors.Control
        Me.pnlLog.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.pnlLog.Controls.Add(Me.tbLog)
        Me.pnlLog.Controls.Add(Me.chAttSync)
        Me.pnlLog.Controls.Add(Me.chQuickScan)
        Me.pnlLog.Controls.Add(Me.cmdOptions)
        Me.pnlLog.Controls.Add(Me.chMLeader)
        Me.pnlLog.DisabledBackColor = Color.Empty
        Me.pnlLog.Dock = DockStyle.Bottom
        Me.pnlLog.Location = New Point(0, 258)
        Me.pnlLog.MinimumSize = New Size(0, 136)
        Me.pnlLog.Name = StringTable.CachedText208
        Me.pnlLog.Size = New Size(466, 175)
        Me.pnlLog.Style.Alignment = StringAlignment.Center
        Me.pnlLog.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.pnlLog.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.pnlLog.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.pnlLog.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.pnlLog.Style.GradientAngle = 90
        Me.pnlLog.TabIndex = 17
        '
        'pnlRight
        '
        Me.pnlRight.CanvasColor = SystemColors.Control
        Me.pnlRight.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.pnlRight.Controls.Add(Me.pnlDgvContainer)
        Me.pnlRight.Controls.Add(Me.pnlFilterBar)
        Me.pnlRight.DisabledBackColor = Color.Empty
        Me.pnlRight.Dock = DockStyle.Fill
        Me.pnlRight.Location = New Point(466, 0)
        Me.pnlRight.MinimumSize = New Size(360, 0)
        Me.pnlRight.Name = StringTable.CachedText209
        Me.pnlRight.Size = New Size(417, 433)
        Me.pnlRight.Style.Alignment = StringAlignment.Center
        Me.pnlRight.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.pnlRight.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.pnlRight.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.pnlRight.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.pnlRight.Style.GradientAngle = 90
        Me.pnlRight.TabIndex = 8
        '
        'pnlDgvContainer
        '
        Me.pnlDgvContainer.CanvasColor = SystemColors.Control
        Me.pnlDgvContainer.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.pnlDgvContainer.Controls.Add(Me.dgvSpreadsheet)
        Me.pnlDgvContainer.DisabledBackColor = Color.Empty
        Me.pnlDgvContainer.Dock = DockStyle.Fill
        Me.pnlDgvContainer.Location = New Point(0, 38)
        Me.pnlDgvContainer.Name = StringTable.CachedText210
        Me.pnlDgvContainer.Size = New Size(417, 395)
        Me.pnlDgvContainer.Style.Alignment = StringAlignment.Center
        Me.pnlDgvContainer.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.pnlDgvContainer.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.pnlDgvContainer.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.pnlDgvContainer.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.pnlDgvContainer.Style.GradientAngle = 90
        Me.pnlDgvContainer.TabIndex = 22
        Me.pnlDgvContainer.Text = StringTable.CachedText211
        '
        'dgvSpreadsheet
        '
        Me.dgvSpreadsheet.AllowUserToAddRows = False
        Me.dgvSpreadsheet.AllowUserToDeleteRows = False
        Me.dgvSpreadsheet.BorderStyle = BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = SystemColors.Control
        DataGridViewCellStyle1.Font = New Font(StringTable.CachedText20, 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = SystemColors.WindowText
        DataGridViewCellStyle1.WrapMode = DataGridViewTriState.True
        Me.dgvSpreadsheet.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvSpreadsheet.ColumnHeadersHeight = 24
        Me.dgvSpreadsheet.Columns.AddRange(New DataGridViewColumn() {Me.Column1, Me.Column2})
        DataGridViewCellStyle2.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = SystemColors.Window
        DataGridViewCellStyle2.Font = New Font(StringTable.CachedText20, 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = Color.FromArgb(0, 21, 110)
        DataGridViewCellStyle2.WrapMode = DataGridViewTriState.False
        Me.dgvSpreadsheet.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvSpreadsheet.Dock = DockStyle.Fill
        Me.dgvSpreadsheet.EnableHeadersVisualStyles = False
        Me.dgvSpreadsheet.GridColor = Color.FromArgb(208, 215, 229)
        Me.dgvSpreadsheet.Location = New Point(0, 0)
        Me.dgvSpreadsheet.Name = StringTable.CachedText212
        DataGridViewCellStyle3.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = SystemColors.Control
        DataGridViewCellStyle3.Font = New Font(StringTable.CachedText20, 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = SystemColors.WindowText
        DataGridViewCellStyle3.WrapMode = DataGridViewTriState.True
        Me.dgvSpreadsheet.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvSpreadsheet.RowHeadersWidth = 72
        Me.dgvSpreadsheet.Size = New Size(417, 395)
        Me.dgvSpreadsheet.TabIndex = 12
        '
        'Column1
        '
        Me.Column1.HeaderText = StringTable.CachedText213
        Me.Column1.MinimumWidth = 9
        Me.Column1.Name = StringTable.CachedText213
        Me.Column1.Width = 175
        '
        'Column2
        '
        Me.Column2.HeaderText = StringTable.CachedText214
        Me.Column2.MinimumWidth = 9
        Me.Column2.Name = StringTable.CachedText214
        Me.Column2.Width = 175
        '
        'pnlFilterBar
        '
        Me.pnlFilterBar.CanvasColor = SystemColors.Control
        Me.pnlFilterBar.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.pnlFilterBar.Controls.Add(Me.cmdImportExport)
        Me.pnlFilterBar.Controls.Add(Me.cmdBlockNameFilter)
        Me.pnlFilterBar.Controls.Add(Me.lbFilter)
        Me.pnlFilterBar.DisabledBackColor = Color.Empty
        Me.pnlFilterBar.Dock = DockStyle.Top
        Me.pnlFilterBar.Location = New Point(0, 0)
        Me.pnlFilterBar.Name = StringTable.CachedText215
        Me.pnlFilterBar.Size = New Size(417, 38)
        Me.pnlFilterBar.Style.Alignment = StringAlignment.Center
        Me.pnlFilterBar.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.pnlFilterBar.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.pnlFilterBar.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.pnlFilterBar.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.pnlFilterBar.Style.GradientAngle = 90
        Me.pnlFilterBar.TabIndex = 14
        '
        'cmdImportExport
        '
        Me.cmdImportExport.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Me.cmdImportExport.BackColor = Color.White
        Me.cmdImportExport.Cursor = Cursors.Default
        Me.cmdImportExport.Font = New Font(StringTable.CachedText23, 8.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImportExport.ForeColor = Color.Black
        Me.cmdImportExport.Image = BrimeBex.Properties.Resources.Table
        Me.cmdImportExport.Location = New Point(226, 4)
        Me.cmdImportExport.Margin = New Padding(5)
        Me.cmdImportExport.Name = StringTable.CachedText216
        Me.cmdImportExport.RightToLeft = RightToLeft.No
        Me.cmdImportExport.Size = New Size(132, 30)
        Me.cmdImportExport.TabIndex = 11
        Me.cmdImportExport.Text = StringTable.CachedText217
        Me.cmdImportExport.TextAlign = ContentAlignment.MiddleRight
        Me.cmdImportExport.TextImageRelation = TextImageRelation.ImageBeforeText
        Me.cmdImportExport.UseVisualStyleBackColor = False
        AddHandler Me.cmdImportExport.Click, AddressOf btnImportExport_Click
        '
        'cmdBlockNameFilter
        '
        Me.cmdBlockNameFilter.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        Me.cmdBlockNameFilter.ForeColor = Color.Black
        Me.cmdBlockNameFilter.Location = New Point(144, 6)
        Me.cmdBlockNameFilter.Name = StringTable.CachedText218
        Me.cmdBlockNameFilter.Size = New Size(78, 24)
        Me.cmdBlockNameFilter.TabIndex = 13
        Me.cmdBlockNameFilter.Text = StringTable.CachedText219
        Me.cmdBlockNameFilter.TextAlign = ContentAlignment.MiddleLeft
        Me.cmdBlockNameFilter.UseVisualStyleBackColor = True
        AddHandler Me.cmdBlockNameFilter.Click, AddressOf cmdBlockNameFilter_Click
        '
        'lbFilter
        '
        Me.lbFilter.ForeColor = Color.Black
        Me.lbFilter.Image = BrimeBex.Properties.Resources.Filter
        Me.lbFilter.ImageAlign = ContentAlignment.MiddleLeft
        Me.lbFilter.Location = New Point(5, 6)
        Me.lbFilter.Name = StringTable.CachedText36
        Me.lbFilter.Size = New Size(137, 24)
        Me.lbFilter.TabIndex = 2
        Me.lbFilter.Text = StringTable.CachedText220
        Me.lbFilter.TextAlign = ContentAlignment.MiddleRight
        '
        'StyleManager1
        '
        Me.StyleManager1.ManagerStyle = DevComponents.DotNetBar.eStyle.Office2007Blue
        Me.StyleManager1.MetroColorParameters = New DevComponents.DotNetBar.Metro.ColorTables.MetroColorGeneratorParameters(Color.White, Color.FromArgb(43, 87, 154))
        '
        'cmsOption
        '
        Me.cmsOption.ImageScalingSize = New Size(20, 20)
        Me.cmsOption.Items.AddRange(New ToolStripItem() {Me.mnuNew, Me.mnuOpen, Me.mnuSave, Me.mnuSaveAs, Me.mnuClose, Me.mnuSep, Me.mnuStyle})
        Me.cmsOption.Name = StringTable.CachedText191
        Me.cmsOption.Size = New Size(277, 142)
        '
        'mnuNew
        '
        Me.mnuNew.Name = StringTable.CachedText221
        Me.mnuNew.ShortcutKeys = Keys.N Or Keys.Control
        Me.mnuNew.Size = New Size(276, 22)
        Me.mnuNew.Text = StringTable.CachedText222
        '
        'mnuOpen
        '
        Me.mnuOpen.Name = StringTable.CachedText223
        Me.mnuOpen.ShortcutKeys = Keys.O Or Keys.Control
        Me.mnuOpen.Size = New Size(276, 22)
        Me.mnuOpen.Text = StringTable.CachedText224
        '
        'mnuSave
        '
        Me.mnuSave.Name = StringTable.CachedText225
        Me.mnuSave.ShortcutKeys = Keys.S Or Keys.Control
        Me.mnuSave.Size = New Size(276, 22)
        Me.mnuSave.Text = StringTable.CachedText226
        '
        'mnuSaveAs
        '
        Me.mnuSaveAs.Name = StringTable.CachedText227
        Me.mnuSaveAs.ShortcutKeys = Keys.S Or Keys.Shift Or Keys.Control
        Me.mnuSaveAs.Size = New Size(276, 22)
        Me.mnuSaveAs.Text = StringTable.CachedText228
        '
        'mnuClose
        '
        Me.mnuClose.Enabled = False
        Me.mnuClose.Name = StringTable.CachedText229
        Me.mnuClose.Size = New Size(276, 22)
        Me.mnuClose.Text = StringTable.CachedText230
        '
        'mnuSep
        '
        Me.mnuSep.Name = StringTable.CachedText231
        Me.mnuSep.Size = New Size(273, 6)
        Me.mnuSep.Visible = False
        '
        'mnuStyle
        '
        Me.mnuStyle.DropDownItems.AddRange(New ToolStripItem() {Me.mnuStyleDefault, Me.mnuStyleLight, Me.mnuStyleDark})
        Me.mnuStyle.Name = StringTable.CachedText232
        Me.mnuStyle.Size = New Size(276, 22)
        Me.mnuStyle.Text = StringTable.CachedText233
        Me.mnuStyle.Visible = False
        '
        'mnuStyleDefault
        '
        Me.mnuStyleDefault.Name = StringTable.CachedText234
        Me.mnuStyleDefault.Size = New Size(111, 22)
        Me.mnuStyleDefault.Text = StringTable.CachedText235
        AddHandler Me.mnuStyleDefault.Click, AddressOf mnuStyleDefault_Click
        '
        'mnuStyleLight
        '
        Me.mnuStyleLight.Name = StringTable.CachedText236
        Me.mnuStyleLight.Size = New Size(111, 22)
        Me.mnuStyleLight.Text = StringTable.CachedText237
        AddHandler Me.mnuStyleLight.Click, AddressOf mnuStyleLight_Click
        '
        'mnuStyleDark
        '
        Me.mnuStyleDark.Name = StringTable.CachedText238
        Me.mnuStyleDark.Size = New Size(111, 22)
        Me.mnuStyleDark.Text = StringTable.CachedText239
        AddHandler Me.mnuStyleDark.Click, AddressOf mnuStyleDark_Click
        '
        'Column3
        '
        Me.Column3.HeaderText = StringTable.CachedText213
        Me.Column3.MinimumWidth = 9
        Me.Column3.Name = StringTable.CachedText240
        Me.Column3.Width = 175
        '
        'Column4
        '
        Me.Column4.HeaderText = StringTable.CachedText214
        Me.Column4.MinimumWidth = 9
        Me.Column4.Name = StringTable.CachedText241
        Me.Column4.Width = 175
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New Size(884, 486)
        Me.Controls.Add(Me.cmdCloneRows)
        Me.Controls.Add(Me.cmdZoomTo)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.lbFilterStatus)
        Me.Controls.Add(Me.cmdSelectOnScreen)
        Me.Controls.Add(Me.cmdActivate)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.progBar)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdFitColumns)
        Me.DoubleBuffered = True
        Me.ForeColor = Color.Black
        Me.MinimumSize = New Size(897, 453)
        Me.Name = StringTable.CachedText242
        Me.SizeGripStyle = SizeGripStyle.Show
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = StringTable.CachedText99
        AddHandler Me.FormClosing, AddressOf Form1_FormClosing
        AddHandler Me.FormClosed, AddressOf Form1_FormClosed
        AddHandler Me.Load, AddressOf Form1_Load
        AddHandler Me.Resize, AddressOf Form1_Resize
        Me.cmsFileList.ResumeLayout(False)
        Me.cmsImportExport.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlLeft.ResumeLayout(False)
        Me.pnlFiles.ResumeLayout(False)
        Me.pnlLog.ResumeLayout(False)
        Me.pnlLog.PerformLayout()
        Me.pnlRight.ResumeLayout(False)
        Me.pnlDgvContainer.ResumeLayout(False)
        CType(Me.dgvSpreadsheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFilterBar.ResumeLayout(False)
        Me.cmsOption.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
