Partial Class LocalSyncBackupControl
    Inherits UserControl

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
            _refreshTimer.Stop()
            _refreshTimer.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private ReadOnly _provider As ComboBox = New ComboBox()
    Private ReadOnly _executable As TextBox = New TextBox()
    Private ReadOnly _syncRoot As TextBox = New TextBox()
    Private ReadOnly _status As Label = New Label()
    Private ReadOnly _internetStatus As Label = New Label()
    Private ReadOnly _lastBackup As Label = New Label()
    Private ReadOnly _progress As ProgressBar = New ProgressBar()
    Private ReadOnly _grid As DataGridView = New DataGridView()

End Class
