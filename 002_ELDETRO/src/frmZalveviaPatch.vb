''' <summary>
''' Settings of the daily transaction patch, kept in OPERATION\DailyTransPatch\Settings\spSetting.txt
''' as "KEY: value" lines (read back by clsPmsFormInformations.pmsReadZalveviaPatchSettings).
''' </summary>
Partial Class frmZalveviaPatch
    Private ReadOnly SettingFile As String = Application.StartupPath & "\OPERATION\DailyTransPatch\Settings\spSetting.txt"

    Private Sub frmZalveviaPatch_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim s As Dictionary(Of String, String) = New clsPmsFormInformations().pmsReadZalveviaPatchSettings()
        txtPath.Text = s("PATH")
        txtEsch.Text = s("ESCH")
        chkDate.Checked = (s("DATE") = "Y")
        chkOpfo.Checked = (s("OPFO") = "Y")
        chkStock.Checked = (s("STOCK") = "Y")
        txtAutoDate.Text = s("AUTODATE")
        txtAutoInterval.Text = s("AUTOINTERVAL")
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBrowse.Click
        Dim Dlg As New FolderBrowserDialog
        Dlg.SelectedPath = txtPath.Text
        If Dlg.ShowDialog() = DialogResult.OK Then txtPath.Text = Dlg.SelectedPath
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(SettingFile))
        IO.File.WriteAllLines(SettingFile, New String() {
            "PATH: " & txtPath.Text.Trim, "ESCH: " & txtEsch.Text.Trim,
            "DATE: " & IIf(chkDate.Checked, "Y", "N"), "OPFO: " & IIf(chkOpfo.Checked, "Y", "N"), "STOCK: " & IIf(chkStock.Checked, "Y", "N"),
            "AUTODATE: " & txtAutoDate.Text.Trim, "AUTOINTERVAL: " & txtAutoInterval.Text.Trim})
        MsgBox("Daily Transaction Patch Setting Saved.", MsgBoxStyle.Information, Me.Text)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
