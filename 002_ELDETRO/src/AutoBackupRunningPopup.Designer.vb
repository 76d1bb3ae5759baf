Partial Friend NotInheritable Class AutoBackupRunningPopup
    Inherits Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If _hoverTimer IsNot Nothing Then
                _hoverTimer.Stop()
                RemoveHandler _hoverTimer.Tick, AddressOf HoverTimerTick
                _hoverTimer.Dispose()
            End If
            _compactTitleFont.Dispose()
            _expandedTitleFont.Dispose()
            _expandedIconFont.Dispose()
            _expandedDetailFont.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private ReadOnly _accentPanel As Panel
    Private ReadOnly _iconPanel As Panel
    Private ReadOnly _iconLabel As Label
    Private ReadOnly _titleLabel As Label
    Private ReadOnly _detailLabel As Label
    Private ReadOnly _hoverTimer As Timer
End Class
