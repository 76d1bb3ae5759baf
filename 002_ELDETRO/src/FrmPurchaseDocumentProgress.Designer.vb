Partial Class FrmPurchaseDocumentProgress
    Inherits Form

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then _cancellation.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private ReadOnly _cancelButton As Button
End Class
