Option Strict Off
Option Explicit On
Partial Friend Class SK_FrmOrder
    ' The footer buttons behave as Command1 (Delete) does: orange while focused, green after, Esc back to the
    ' order number, right click for the favourites menu.
    Private Sub CommandButton_Enter(eventSender As Object, eventArgs As EventArgs) Handles Command2.Enter, Command3.Enter, Command4.Enter, Command5.Enter, Command7.Enter
        On Error Resume Next
        CType(eventSender, Button).BackColor = ColorTranslator.FromOle(&H80FF&)
    End Sub
    Private Sub CommandButton_Leave(eventSender As Object, eventArgs As EventArgs) Handles Command2.Leave, Command3.Leave, Command4.Leave, Command5.Leave, Command7.Leave
        On Error Resume Next
        CType(eventSender, Button).BackColor = ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub CommandButton_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Command2.KeyDown, Command3.KeyDown, Command4.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = Keys.Escape Then Text1.Focus()
    End Sub
    Private Sub CommandButton_MouseDown(eventSender As Object, eventArgs As MouseEventArgs) Handles Command2.MouseDown, Command3.MouseDown, Command4.MouseDown, Command5.MouseDown, Command6.MouseDown, Command7.MouseDown, Command10.MouseDown
        On Error Resume Next
        If eventArgs.Button = MouseButtons.Right Then asShowFavouritMenu(Me, "Purchase Order Entry", "mnupurorderform_Click", "MDI")
    End Sub
    ' Accept / Modify. A new order goes out as one companyorder per supplier picked on its rows
    ' (Sk_AcceptOrderSNoMultiSpl: it reads the row supplier columns, Check11, the sale-effective date, and proposes the
    ' next number when done); an order read back for edit (Command2 "&Modify") keeps its number and the supplier in
    ' Text6 (Sk_AcceptOrderSNoSingleSpl). The number is taken from the pool on Accept as Command1's Delete gives it back.
    Private Sub Command2_Click(eventSender As Object, eventArgs As EventArgs) Handles Command2.Click
        On Error Resume Next
        Dim lstvalue As New List(Of PmsUtl.UserLogModel)
        Dim d As String = Command2.Text.Trim
        If MsgBox(Space(4) & Mid(d, 2) & " !!! " & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        Dim orderNo As String = Text1.Text
        Dim entryMode As Integer = IIf(d.Replace("&", "") = "Accept", 1, 2)
        Text1.Tag = ""
        If entryMode = 1 Then
            pmsessgballPOrder.JK_AcceptAll(orderNo, "companyorder", Me.Handle.ToInt32())
            Sk_AcceptOrderSNoMultiSpl(Me, lstvalue)
        Else
            Sk_AcceptOrderSNoSingleSpl(Me)
        End If
        If Text1.Tag = "1" Then Exit Sub
        PmsUtl.WriteUserlog_Thread("Purchase Order " & IIf(entryMode = 1, "Entry", "Modify"), orderNo, "PURCHASE ORDER", Val(txtGross.Text),
        Val(txtProdTAx.Text), Val(txtPrdDis.Text), Val(txtOtherAdj.Text), "", lstvalue, entryMode, 2401)
    End Sub

    ' Up from the criteria Ok moves back, as the form's fields do through Keyb.
    Private Sub Command5_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Command5.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    ' Ok of the order criteria (Frame3): builds the suggested order grid from the ticked criteria.
    Private Sub Command5_Click(eventSender As Object, eventArgs As EventArgs) Handles Command5.Click
        On Error Resume Next
        Call Sk_GetOrderProduct(Me)
    End Sub
    ' The "2" beside the supplier opens party entry for it, as the account screen's party button does.
    Private Sub Command7_Click(eventSender As Object, eventArgs As EventArgs) Handles Command7.Click
        On Error Resume Next
        pms.PartyCre = 1
        pms.globalPartyCtr = Text2
        pms.MDIForm1.mnupartyent_Click(Nothing, New System.EventArgs())
    End Sub
End Class
