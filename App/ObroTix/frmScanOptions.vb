Imports Localization

Namespace ObroTix
''' <summary>
''' The options dialog: FrmMain fills it, shows it and reads it back when it ends with OK. The
''' dialog itself keeps the two multileader options apart, shows the metric or the imperial
''' precision list, and reads and writes the default export file or folder of the app settings.
''' </summary>
Public Class frmScanOptions

    Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmScanOptions_Load(ByVal sender As Object, ByVal e As EventArgs)
        chExportDefault.Checked = BrimeBex.Properties.Settings.Default.ExportDefault
        txExportDefault.Text = BrimeBex.Properties.Settings.Default.ExportDefaultFilename
        chShowLengthImperials_CheckedChanged(sender, e)
    End Sub

    ''' <summary>
    ''' All multileaders takes the place of the multileaders of the current layout: checked, it
    ''' clears and disables chMLeader; checking chMLeader clears it.
    ''' </summary>
    Private Sub chMLeaderAll_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        If chMLeaderAll.Checked Then chMLeader.Checked = False
        chMLeader.Enabled = Not chMLeaderAll.Checked
    End Sub

    Private Sub chMLeader_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        If chMLeader.Checked Then chMLeaderAll.Checked = False
    End Sub

    Private Sub chShowLengthImperials_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        cbLengthPrecImp.Visible = chShowLengthImperials.Checked
        cbLengthPrec.Visible = Not chShowLengthImperials.Checked
    End Sub

    ''' <summary>
    ''' Both precision lists keep the same text, so cbLengthPrec holds the precision that FrmMain
    ''' reads whichever list is shown.
    ''' </summary>
    Private Sub cbLengthPrec_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim other As ComboBox = If(sender Is cbLengthPrec, cbLengthPrecImp, cbLengthPrec)
        If other.Text <> DirectCast(sender, ComboBox).Text Then other.Text = DirectCast(sender, ComboBox).Text
    End Sub

    ''' <summary>
    ''' FrmMain reads the precision as a number: any other text keeps the dialog open. OK writes
    ''' the export default into the app settings.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim precision As Double
        If Not Double.TryParse(cbLengthPrec.Text, precision) Then
            DialogResult = DialogResult.None
            If cbLengthPrec.Visible Then cbLengthPrec.Focus() Else cbLengthPrecImp.Focus()
            Exit Sub
        End If
        BrimeBex.Properties.Settings.Default.ExportDefault = chExportDefault.Checked
        BrimeBex.Properties.Settings.Default.ExportDefaultFilename = txExportDefault.Text
    End Sub

    Private Sub cmdExportDefaultFolder_Click(ByVal sender As Object, ByVal e As EventArgs)
        Using fbd As New FolderBrowserDialog With {.SelectedPath = txExportDefault.Text}
            If fbd.ShowDialog(Me) = DialogResult.OK Then txExportDefault.Text = fbd.SelectedPath
        End Using
    End Sub

    Private Sub cmdExportDefault_Click(ByVal sender As Object, ByVal e As EventArgs)
        Using sfd As New SaveFileDialog With {.Filter = StringTable.CachedText12, .Title = StringTable.CachedText13, .OverwritePrompt = False}
            If IO.Directory.Exists(txExportDefault.Text) Then sfd.InitialDirectory = txExportDefault.Text Else sfd.FileName = txExportDefault.Text
            If sfd.ShowDialog(Me) = DialogResult.OK Then txExportDefault.Text = sfd.FileName
        End Using
    End Sub
End Class
End Namespace
