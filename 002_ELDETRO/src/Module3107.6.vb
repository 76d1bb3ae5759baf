Option Strict Off
Option Explicit On
Partial Module Module3107
    ''' <summary>
    ''' Opens the stock hold screen (Form3107). Menu3107 picks the mode (201 new, 202 modify, 203 delete).
    ''' </summary>
    Public Sub HoldLoad(Optional ByVal MyForm As Object = Nothing)
        On Error Resume Next
        If MyForm Is Nothing Then MyForm = Form3107
        MyForm.Text = "Stock Hold"
        ' The numbering object gets the current connection and login, as SurplusNo does for surplus.
        pmsessgballHold.Main(ADOStrcnn, ADOStrcnn3, loginoperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
        MyForm.Command2.Text = IIf(Menu3107 = 202, "&Modify", IIf(Menu3107 = 203, "&Delete", "&Accept"))
        MyForm.Show()
        MyForm.BringToFront()
    End Sub
End Module
