Partial Class FrmDuplicateBatchRemover
    Inherits Form

    Private ReadOnly grdDuplicates As New DataGridView()
    Private ReadOnly lblSummary As New Label()
    Private ReadOnly btnRefresh As New Button()
    Private ReadOnly btnRemove As New Button()
    Private ReadOnly btnHistory As New Button()
    Private ReadOnly btnClose As New Button()
    Private ReadOnly chkVerifyAffectedBatches As New CheckBox()

End Class
