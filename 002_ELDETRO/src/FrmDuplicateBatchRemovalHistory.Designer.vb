Partial Class FrmDuplicateBatchRemovalHistory
    Inherits System.Windows.Forms.Form

    Private ReadOnly dtFrom As New DateTimePicker
    Private ReadOnly dtTo As New DateTimePicker
    Private ReadOnly txtSearch As New TextBox
    Private ReadOnly cboRange As New ComboBox
    Private ReadOnly btnRefresh As New Button
    Private ReadOnly btnClose As New Button
    Private ReadOnly grdHistory As New DataGridView
    Private ReadOnly grdDetails As New DataGridView
    Private ReadOnly lblDetailSummary As New Label
    Private ReadOnly lblEmptyState As New Label
End Class
