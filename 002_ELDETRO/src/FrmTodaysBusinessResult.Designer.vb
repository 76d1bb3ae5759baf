Partial Class FrmTodaysBusinessResult
    Inherits System.Windows.Forms.Form

    Private ShellPanel As Panel
    Private ReportPanel As Panel
    Private ReportLayout As TableLayoutPanel
    Private HeaderPanel As Panel
    Private FooterPanel As Panel
    Private CompanyLabel As Label
    Private TitleLabel As Label
    Private SubtitleLabel As Label
    Private DateLabel As Label
    Private BusinessDatePicker As DateTimePicker
    Private LoadDateButton As Button
    Private LoadingProgress As ProgressBar
    Private ClosingTimeLabel As Label
    Private Grid As DataGridView
    Private RefreshButton As Button
    Private ViewMoreBand As Panel
    Private ViewMoreHintLabel As Label
    Private ViewMoreButton As Button
    Private CloseButtonPms As Button
    Private PrintButton As Button
    Private SavePdfButton As Button
    Private EmailReportButton As Button
    Private CloseReminderLabel As Label
    Private CloseReminderCombo As ComboBox
End Class
