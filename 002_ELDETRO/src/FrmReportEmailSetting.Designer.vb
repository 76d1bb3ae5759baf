Partial Class FrmReportEmailSetting
    Inherits System.Windows.Forms.Form

    Private RecipientText As System.Windows.Forms.TextBox
    Private TestButton As System.Windows.Forms.Button
    Private StatusLabel As System.Windows.Forms.Label
End Class
