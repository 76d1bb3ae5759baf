' The new-year fields of the closing page: the first and last dates of the new financial year,
' which the closing reads, and the label that shows the name given to the new company. Like the
' progress controls, they are made with the form.
Partial Public Class pmsClosingPage3
    Friend WithEvents txtNfinfromyear As New System.Windows.Forms.TextBox
    Friend WithEvents txtNfintoyear As New System.Windows.Forms.TextBox
    Friend WithEvents lblNewbranch As New System.Windows.Forms.Label
End Class
