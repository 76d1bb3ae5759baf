Partial Class JK_FormWhatsAppSetting
    Inherits System.Windows.Forms.Form

    Private ReadOnly chkEnableWhatsAppShare As New CheckBox()
    Private ReadOnly cmbSendMode As New ComboBox()
    Private ReadOnly chkAutoSendEnabled As New CheckBox()
    Private ReadOnly txtBodyTemplate As New TextBox()
    Private ReadOnly txtFooterText As New TextBox()

    Private ReadOnly chkPartyName As New CheckBox()
    Private ReadOnly chkInvoiceNo As New CheckBox()
    Private ReadOnly chkInvoiceDate As New CheckBox()
    Private ReadOnly chkBillAmount As New CheckBox()
    Private ReadOnly chkPartyLedgerBalance As New CheckBox()
    Private ReadOnly chkCompanyName As New CheckBox()
    Private ReadOnly chkSenderName As New CheckBox()

    Private ReadOnly chkInvoiceSendText As New CheckBox()
    Private ReadOnly chkInvoiceSendPdf As New CheckBox()
    Private ReadOnly chkInvoiceSendLink As New CheckBox()

    Private ReadOnly chkReportSendText As New CheckBox()
    Private ReadOnly chkReportSendPdf As New CheckBox()
    Private ReadOnly chkReportSendExcel As New CheckBox()
    Private ReadOnly chkReportSendDocx As New CheckBox()
    Private ReadOnly chkReportSendCsv As New CheckBox()
    Private ReadOnly chkReportSendLink As New CheckBox()

    Private ReadOnly btnPreviewMessage As New Button()
    Private ReadOnly txtPreviewInvoice As New TextBox()
    Private ReadOnly txtPreviewReport As New TextBox()
    Private ReadOnly lblInvoiceSendItems As New Label()
    Private ReadOnly lblReportSendItems As New Label()

    Private ReadOnly btnReset As New Button()
    Private ReadOnly btnSave As New Button()
    Private ReadOnly btnPreview As New Button()
    Private ReadOnly btnClose As New Button()
    Private ReadOnly pnlDashboard As New Panel()

End Class
