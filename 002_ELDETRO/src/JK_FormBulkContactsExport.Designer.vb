Partial Class JK_FormBulkContactsExport
    Inherits Form

    Private ReadOnly pnlHeader As New Panel()
    Private ReadOnly lblTitle As New Label()
    Private ReadOnly lblSubTitle As New Label()
    Private ReadOnly cardMode As New GroupBox()
    Private ReadOnly rdoDesktop As New RadioButton()
    Private ReadOnly rdoMobile As New RadioButton()
    Private ReadOnly cmbFormat As New ComboBox()
    Private ReadOnly cmbFilter As New ComboBox()
    Private ReadOnly btnGenerate As New Button()
    Private ReadOnly btnReset As New Button()
    Private ReadOnly btnClose As New Button()

    Private ReadOnly cardSummary As New GroupBox()
    Private ReadOnly lblTotalValue As New Label()
    Private ReadOnly lblExportValue As New Label()
    Private ReadOnly lblSkippedValue As New Label()
    Private ReadOnly lblStatusValue As New Label()

    Private ReadOnly cardPreview As New GroupBox()
    Private ReadOnly txtPreview As New TextBox()

    Private ReadOnly cardDesktopResult As New GroupBox()
    Private ReadOnly txtDesktopOutput As New TextBox()
    Private ReadOnly btnOpenOutputFolder As New Button()

    Private ReadOnly cardMobileResult As New GroupBox()
    Private ReadOnly picQr As New PictureBox()
    Private ReadOnly txtMobileUrl As New TextBox()
    Private ReadOnly btnCopyUrl As New Button()
    Private ReadOnly btnOpenUrl As New Button()

    Private ReadOnly pnlBusy As New Panel()
    Private ReadOnly lblBusyTitle As New Label()
    Private ReadOnly lblBusyText As New Label()
    Private ReadOnly prgBusy As New ProgressBar()
End Class
