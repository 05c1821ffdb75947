Imports Localization

Namespace ObroTix
Partial Class frmScanOptions
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend groupBox3 As GroupBox
    Friend groupBox1 As GroupBox
    Friend chQuickScan As CheckBox
    Friend chAttSYNC As CheckBox
    Friend chkFixBlocks As CheckBox
    Friend label1 As Label
    Friend groupBox2 As GroupBox
    Friend chMLeader As CheckBox
    Friend chMLeaderAll As CheckBox
    Friend label2 As Label
    Friend groupBox4 As GroupBox
    Friend chPosition As CheckBox
    Friend chDynProps As CheckBox
    Friend label3 As Label
    Friend cbLengthPrec As ComboBox
    Friend cbLengthPrecImp As ComboBox
    Friend chShowLengthImperials As CheckBox
    Friend label4 As Label
    Friend groupBox5 As GroupBox
    Friend chNaturalSorting As CheckBox
    Friend chEditLockedLayers As CheckBox
    Friend chExportDefault As CheckBox
    Friend txExportDefault As TextBox
    Friend cmdExportDefaultFolder As Button
    Friend cmdExportDefault As Button
    Friend cmdOK As Button
    Friend cmdClose As Button

    Private Sub InitializeComponent()
        Me.groupBox3 = New GroupBox()
        Me.groupBox1 = New GroupBox()
        Me.chQuickScan = New CheckBox()
        Me.chAttSYNC = New CheckBox()
        Me.chkFixBlocks = New CheckBox()
        Me.label1 = New Label()
        Me.groupBox2 = New GroupBox()
        Me.chMLeader = New CheckBox()
        Me.chMLeaderAll = New CheckBox()
        Me.label2 = New Label()
        Me.groupBox4 = New GroupBox()
        Me.chPosition = New CheckBox()
        Me.chDynProps = New CheckBox()
        Me.label3 = New Label()
        Me.cbLengthPrec = New ComboBox()
        Me.cbLengthPrecImp = New ComboBox()
        Me.chShowLengthImperials = New CheckBox()
        Me.label4 = New Label()
        Me.groupBox5 = New GroupBox()
        Me.chNaturalSorting = New CheckBox()
        Me.chEditLockedLayers = New CheckBox()
        Me.chExportDefault = New CheckBox()
        Me.txExportDefault = New TextBox()
        Me.cmdExportDefaultFolder = New Button()
        Me.cmdExportDefault = New Button()
        Me.cmdOK = New Button()
        Me.cmdClose = New Button()
        Me.groupBox3.SuspendLayout()
        Me.groupBox1.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        Me.groupBox4.SuspendLayout()
        Me.groupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'groupBox3
        '
        Me.groupBox3.Controls.Add(Me.groupBox1)
        Me.groupBox3.Controls.Add(Me.groupBox2)
        Me.groupBox3.Location = New Point(12, 12)
        Me.groupBox3.Name = StringTable.CachedText44
        Me.groupBox3.Size = New Size(644, 248)
        Me.groupBox3.TabIndex = 0
        Me.groupBox3.Text = StringTable.CachedText45
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.chQuickScan)
        Me.groupBox1.Controls.Add(Me.chAttSYNC)
        Me.groupBox1.Controls.Add(Me.chkFixBlocks)
        Me.groupBox1.Controls.Add(Me.label1)
        Me.groupBox1.Location = New Point(8, 18)
        Me.groupBox1.Name = StringTable.CachedText30
        Me.groupBox1.Size = New Size(628, 126)
        Me.groupBox1.TabIndex = 0
        Me.groupBox1.Text = StringTable.CachedText31
        '
        'chQuickScan
        '
        Me.chQuickScan.AutoSize = True
        Me.chQuickScan.Location = New Point(10, 20)
        Me.chQuickScan.Name = StringTable.CachedText16
        Me.chQuickScan.TabIndex = 0
        Me.chQuickScan.Text = StringTable.CachedText17
        '
        'chAttSYNC
        '
        Me.chAttSYNC.AutoSize = True
        Me.chAttSYNC.Location = New Point(10, 42)
        Me.chAttSYNC.Name = StringTable.CachedText18
        Me.chAttSYNC.TabIndex = 1
        Me.chAttSYNC.Text = StringTable.CachedText19
        '
        'chkFixBlocks
        '
        Me.chkFixBlocks.AutoSize = True
        Me.chkFixBlocks.Location = New Point(10, 64)
        Me.chkFixBlocks.Name = StringTable.CachedText32
        Me.chkFixBlocks.TabIndex = 2
        Me.chkFixBlocks.Text = StringTable.CachedText33
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New Point(10, 100)
        Me.label1.Name = StringTable.CachedText21
        Me.label1.TabIndex = 3
        Me.label1.Text = StringTable.CachedText22
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.chMLeader)
        Me.groupBox2.Controls.Add(Me.chMLeaderAll)
        Me.groupBox2.Controls.Add(Me.label2)
        Me.groupBox2.Location = New Point(8, 148)
        Me.groupBox2.Name = StringTable.CachedText34
        Me.groupBox2.Size = New Size(628, 92)
        Me.groupBox2.TabIndex = 1
        Me.groupBox2.Text = StringTable.CachedText35
        '
        'chMLeader
        '
        Me.chMLeader.AutoSize = True
        Me.chMLeader.Location = New Point(10, 20)
        Me.chMLeader.Name = StringTable.CachedText14
        Me.chMLeader.TabIndex = 0
        Me.chMLeader.Text = StringTable.CachedText15
        AddHandler Me.chMLeader.CheckedChanged, AddressOf chMLeader_CheckedChanged
        '
        'chMLeaderAll
        '
        Me.chMLeaderAll.AutoSize = True
        Me.chMLeaderAll.Location = New Point(10, 42)
        Me.chMLeaderAll.Name = StringTable.CachedText28
        Me.chMLeaderAll.TabIndex = 1
        Me.chMLeaderAll.Text = StringTable.CachedText29
        AddHandler Me.chMLeaderAll.CheckedChanged, AddressOf chMLeaderAll_CheckedChanged
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New Point(10, 66)
        Me.label2.Name = StringTable.CachedText36
        Me.label2.TabIndex = 2
        Me.label2.Text = StringTable.CachedText37
        '
        'groupBox4
        '
        Me.groupBox4.Controls.Add(Me.chPosition)
        Me.groupBox4.Controls.Add(Me.chDynProps)
        Me.groupBox4.Controls.Add(Me.label3)
        Me.groupBox4.Controls.Add(Me.cbLengthPrec)
        Me.groupBox4.Controls.Add(Me.cbLengthPrecImp)
        Me.groupBox4.Controls.Add(Me.chShowLengthImperials)
        Me.groupBox4.Controls.Add(Me.label4)
        Me.groupBox4.Location = New Point(12, 266)
        Me.groupBox4.Name = StringTable.CachedText46
        Me.groupBox4.Size = New Size(644, 162)
        Me.groupBox4.TabIndex = 1
        Me.groupBox4.Text = StringTable.CachedText47
        '
        'chPosition
        '
        Me.chPosition.AutoSize = True
        Me.chPosition.Location = New Point(10, 20)
        Me.chPosition.Name = StringTable.CachedText40
        Me.chPosition.TabIndex = 0
        Me.chPosition.Text = StringTable.CachedText41
        '
        'chDynProps
        '
        Me.chDynProps.AutoSize = True
        Me.chDynProps.Location = New Point(10, 42)
        Me.chDynProps.Name = StringTable.CachedText42
        Me.chDynProps.TabIndex = 1
        Me.chDynProps.Text = StringTable.CachedText43
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New Point(10, 68)
        Me.label3.Name = StringTable.CachedText58
        Me.label3.TabIndex = 2
        Me.label3.Text = StringTable.CachedText59
        '
        'cbLengthPrec
        '
        Me.cbLengthPrec.Items.AddRange(New Object() {StringTable.CachedText48, StringTable.CachedText49, StringTable.CachedText50, StringTable.CachedText51, StringTable.CachedText52, StringTable.CachedText53})
        Me.cbLengthPrec.Location = New Point(10, 86)
        Me.cbLengthPrec.Name = StringTable.CachedText55
        Me.cbLengthPrec.Size = New Size(120, 21)
        Me.cbLengthPrec.TabIndex = 3
        AddHandler Me.cbLengthPrec.TextChanged, AddressOf cbLengthPrec_TextChanged
        '
        'cbLengthPrecImp
        '
        Me.cbLengthPrecImp.Items.AddRange(New Object() {StringTable.CachedText48, StringTable.CachedText49, StringTable.CachedText50, StringTable.CachedText51, StringTable.CachedText52, StringTable.CachedText53})
        Me.cbLengthPrecImp.Location = New Point(10, 86)
        Me.cbLengthPrecImp.Name = StringTable.CachedText54
        Me.cbLengthPrecImp.Size = New Size(120, 21)
        Me.cbLengthPrecImp.TabIndex = 4
        Me.cbLengthPrecImp.Visible = False
        AddHandler Me.cbLengthPrecImp.TextChanged, AddressOf cbLengthPrec_TextChanged
        '
        'chShowLengthImperials
        '
        Me.chShowLengthImperials.AutoSize = True
        Me.chShowLengthImperials.Location = New Point(10, 114)
        Me.chShowLengthImperials.Name = StringTable.CachedText60
        Me.chShowLengthImperials.TabIndex = 5
        Me.chShowLengthImperials.Text = StringTable.CachedText61
        AddHandler Me.chShowLengthImperials.CheckedChanged, AddressOf chShowLengthImperials_CheckedChanged
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.Location = New Point(10, 138)
        Me.label4.Name = StringTable.CachedText56
        Me.label4.TabIndex = 6
        Me.label4.Text = StringTable.CachedText57
        '
        'groupBox5
        '
        Me.groupBox5.Controls.Add(Me.chNaturalSorting)
        Me.groupBox5.Controls.Add(Me.chEditLockedLayers)
        Me.groupBox5.Controls.Add(Me.chExportDefault)
        Me.groupBox5.Controls.Add(Me.txExportDefault)
        Me.groupBox5.Controls.Add(Me.cmdExportDefaultFolder)
        Me.groupBox5.Controls.Add(Me.cmdExportDefault)
        Me.groupBox5.Location = New Point(12, 434)
        Me.groupBox5.Name = StringTable.CachedText62
        Me.groupBox5.Size = New Size(644, 162)
        Me.groupBox5.TabIndex = 2
        Me.groupBox5.Text = StringTable.CachedText63
        '
        'chNaturalSorting
        '
        Me.chNaturalSorting.AutoSize = True
        Me.chNaturalSorting.Location = New Point(10, 20)
        Me.chNaturalSorting.Name = StringTable.CachedText38
        Me.chNaturalSorting.TabIndex = 0
        Me.chNaturalSorting.Text = StringTable.CachedText39
        '
        'chEditLockedLayers
        '
        Me.chEditLockedLayers.AutoSize = True
        Me.chEditLockedLayers.Location = New Point(10, 56)
        Me.chEditLockedLayers.Name = StringTable.CachedText71
        Me.chEditLockedLayers.TabIndex = 1
        Me.chEditLockedLayers.Text = StringTable.CachedText72
        '
        'chExportDefault
        '
        Me.chExportDefault.AutoSize = True
        Me.chExportDefault.Location = New Point(10, 78)
        Me.chExportDefault.Name = StringTable.CachedText69
        Me.chExportDefault.TabIndex = 2
        Me.chExportDefault.Text = StringTable.CachedText70
        '
        'txExportDefault
        '
        Me.txExportDefault.Location = New Point(10, 102)
        Me.txExportDefault.Name = StringTable.CachedText68
        Me.txExportDefault.Size = New Size(624, 20)
        Me.txExportDefault.TabIndex = 3
        '
        'cmdExportDefaultFolder
        '
        Me.cmdExportDefaultFolder.Location = New Point(10, 128)
        Me.cmdExportDefaultFolder.Name = StringTable.CachedText64
        Me.cmdExportDefaultFolder.Size = New Size(140, 26)
        Me.cmdExportDefaultFolder.TabIndex = 4
        Me.cmdExportDefaultFolder.Text = StringTable.CachedText65
        AddHandler Me.cmdExportDefaultFolder.Click, AddressOf cmdExportDefaultFolder_Click
        '
        'cmdExportDefault
        '
        Me.cmdExportDefault.Location = New Point(156, 128)
        Me.cmdExportDefault.Name = StringTable.CachedText66
        Me.cmdExportDefault.Size = New Size(140, 26)
        Me.cmdExportDefault.TabIndex = 5
        Me.cmdExportDefault.Text = StringTable.CachedText67
        AddHandler Me.cmdExportDefault.Click, AddressOf cmdExportDefault_Click
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = DialogResult.OK
        Me.cmdOK.Font = New Font(StringTable.CachedText23, 8.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.Location = New Point(488, 604)
        Me.cmdOK.Name = StringTable.CachedText24
        Me.cmdOK.Size = New Size(80, 26)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = StringTable.CachedText25
        AddHandler Me.cmdOK.Click, AddressOf cmdOK_Click
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = DialogResult.Cancel
        Me.cmdClose.Font = New Font(StringTable.CachedText23, 8.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.Location = New Point(576, 604)
        Me.cmdClose.Name = StringTable.CachedText26
        Me.cmdClose.Size = New Size(80, 26)
        Me.cmdClose.TabIndex = 4
        Me.cmdClose.Text = StringTable.CachedText27
        '
        'frmScanOptions
        '
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New Size(668, 642)
        Me.Controls.Add(Me.groupBox3)
        Me.Controls.Add(Me.groupBox4)
        Me.Controls.Add(Me.groupBox5)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdClose)
        Me.Font = New Font(StringTable.CachedText20, 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringTable.CachedText73
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = StringTable.CachedText74
        AddHandler Me.Load, AddressOf frmScanOptions_Load
        Me.groupBox3.ResumeLayout(False)
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox2.PerformLayout()
        Me.groupBox4.ResumeLayout(False)
        Me.groupBox4.PerformLayout()
        Me.groupBox5.ResumeLayout(False)
        Me.groupBox5.PerformLayout()
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
