Partial Class FrmReportEmailConfirm
    Inherits System.Windows.Forms.Form

    Private RecipientValue As System.Windows.Forms.Label
    Private SendButton As System.Windows.Forms.Button
    Private ChangeButton As System.Windows.Forms.Button
    Private CancelButtonPms As System.Windows.Forms.Button
End Class
