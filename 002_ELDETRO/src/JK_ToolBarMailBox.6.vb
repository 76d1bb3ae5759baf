Partial Public Class JK_ToolBarMailBox
    ' Loads the mail credentials and settings (JK_FrmLoad) beside the opening window; the loaders
    ' turn off the cross-thread check for it.
    Private LateCalling As New Threading.Thread(AddressOf JK_FrmLoad)
End Class
