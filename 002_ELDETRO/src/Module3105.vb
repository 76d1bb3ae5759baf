Option Strict Off
Option Explicit On
Partial Module Module3105
    Public pmsessgballShortage As New pmsEssGbNetAll
    ''' <summary>
    ''' Opens the stock shortage screen (Form3105) like SurplusLoad does for the surplus screen:
    ''' with no form handed in, a new form (multi-window) or the default instance is shown; a new
    ''' voucher gets the next number.
    ''' </summary>
    Public Sub ShortageLoad(Optional ByVal MyForm As Object = Nothing)
        On Error Resume Next
        If MyForm Is Nothing Then
            If UseMultiWindow = True Then MyForm = New Form3105 Else MyForm = Form3105
            MyForm.MdiParent = MDIForm1
        End If
        MyForm.Text = "Shortage Entry"
        MyForm.Command2.Text = IIf(Menu3105 = 202, "&Modify", IIf(Menu3105 = 203, "&Delete", "&Accept"))
        MyForm.Show()
        MyForm.BringToFront()
        ' A new voucher starts empty on today's date (ShortageClear) and is proposed the next shortage number, as
        ' SurplusLoad clears and numbers (SurplusNo) the surplus screen.
        If MyForm.Command2.Text = "&Accept" Then
            Call ShortageClear(MyForm)
            pmsessgballShortage.Main(ADOStrcnn, ADOStrcnn3, loginoperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
            pmsessgballShortage.JK_NewMultiSeriesNo_All(MyForm.Text5, "", MyForm.Text6.Text, MyForm.Text78.Text, "shortage", "invno", "invdate", False, 0, MyForm.Handle.ToInt32, 0)
        End If
    End Sub
End Module
