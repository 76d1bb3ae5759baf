Partial Class FrmPurchaseInvoiceImport
    Inherits Form

End Class
