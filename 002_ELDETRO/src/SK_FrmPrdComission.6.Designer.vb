Partial Class SK_FrmPrdComission
    ' Caption of Text10 (doctor), shown with it when doctor selection is on.
    Public WithEvents Label13 As Label
    ' "NO" when commission is not kept by product level (the Prod Level column is then hidden).
    Public WithEvents Text22 As TextBox
End Class
