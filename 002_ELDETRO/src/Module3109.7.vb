Option Strict Off
Option Explicit On
Partial Module Module3109
    ''' <summary>
    ''' Opens the stock release screen (Form3109). Menu3109 picks the mode (201 new, 202 modify, 203 delete).
    ''' </summary>
    Public Sub ReleaseLoad(Optional ByVal MyForm As Object = Nothing)
        On Error Resume Next
        If MyForm Is Nothing Then MyForm = Form3109
        MyForm.Text = "Stock Release"
        ' The numbering object gets the current connection and login, as SurplusNo does for surplus.
        pmsessgballRelease.Main(ADOStrcnn, ADOStrcnn3, loginoperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
        MyForm.Command2.Text = IIf(Menu3109 = 202, "&Modify", IIf(Menu3109 = 203, "&Delete", "&Accept"))
        MyForm.Show()
        MyForm.BringToFront()
    End Sub
End Module
