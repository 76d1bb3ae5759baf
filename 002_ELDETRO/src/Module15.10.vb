Option Strict Off
Option Explicit On
Partial Module Module15
    ''' <summary>
    ''' Opens the purchase order screen (Form1001). Menu1001 picks the mode (1001 new, 1002 modify,
    ''' 1003 delete). showForm = 1 shows the form (from the menu); 0 only resets it (from the form).
    ''' </summary>
    Public Sub CompanyOrderLoad(ByVal showForm As Integer, Optional ByVal frm As Form1001 = Nothing)
        On Error Resume Next
        If frm Is Nothing Then frm = Form1001
        If Menu1001 = 1002 Then
            frm.Text = "Purchase Order Edit"
            frm.Command2.Text = "&Modify"
        ElseIf Menu1001 = 1003 Then
            frm.Text = "Purchase Order Delete"
            frm.Command2.Text = "&Delete"
        Else
            frm.Text = "Purchase Order Entry"
            frm.Command2.Text = "&Accept"
        End If
        If showForm = 1 Then
            Call CompanyOrderClear(frm)
            frm.Show()
            frm.BringToFront()
        End If
        ' A new order takes the next number of companyorder.sno, as the other order screen does.
        If Menu1001 = 1001 Then
            Call pmsessgballCompanyOrder.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, Module1.RunFromNode, NOMISSINGINVONCLIENT)
            Call pmsessgballCompanyOrder.JK_NewMultiSeriesNo_All(frm.Text1, "", frm.Text2.Text, frm.Text21.Text, "companyorder", "sno", "date", False, 0, CStr(frm.Handle.ToInt32), 0)
        End If
        frm.Text1.Focus()
    End Sub
End Module
