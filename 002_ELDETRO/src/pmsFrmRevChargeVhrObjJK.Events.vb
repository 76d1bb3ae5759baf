Imports DateFormatDll
Partial Friend Class pmsFrmRevChargeVhrObjJK
    ''' <summary>Accept: Lblstatus 1 tells the voucher to take the totals (Cancel leaves 0); the form is hidden as on Cancel.</summary>
    Private Sub Command1_Click(sender As Object, e As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Lblstatus.Text = 1
        Me.Hide()
    End Sub
    Private Sub CommandButton_Enter(sender As Object, e As System.EventArgs) Handles Command1.Enter, Command2.Enter
        On Error Resume Next
        CType(sender, Button).BackColor = Color.Red
    End Sub
    Private Sub CommandButton_Leave(sender As Object, e As System.EventArgs) Handles Command1.Leave, Command2.Leave
        On Error Resume Next
        CType(sender, Button).BackColor = Color.Lime
    End Sub
    Private Sub Command6_Click(sender As Object, e As System.EventArgs) Handles Command6.Click
        On Error Resume Next
        ProductCre = 1
        globalPrdCtr = txtProductName
        MDIForm1.mnuprdent_Click(Nothing, New System.EventArgs())
    End Sub

    ' A grid line is taken back into the entry boxes by double click or Enter; the current cell shows lime, as
    ' Esc on Cancel leaves it.
    Private Sub RkFlexGrid_DblClick(sender As Object, e As System.EventArgs) Handles RkFlexGrid.DblClick
        On Error Resume Next
        rkAddUpProductFromGrid()
    End Sub
    Private Sub RkFlexGrid_KeyPressEvent(sender As Object, e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles RkFlexGrid.KeyPressEvent
        On Error Resume Next
        If e.keyAscii = 13 Then rkAddUpProductFromGrid()
    End Sub
    Private Sub RkFlexGrid_EnterCell(sender As Object, e As System.EventArgs) Handles RkFlexGrid.EnterCell
        On Error Resume Next
        RkFlexGrid.CellBackColor = Color.Lime
    End Sub
    Private Sub RkFlexGrid_LeaveCell(sender As Object, e As System.EventArgs) Handles RkFlexGrid.LeaveCell
        On Error Resume Next
        RkFlexGrid.CellBackColor = Color.White
    End Sub

    ' The discount and amount boxes behave as the rate box does; the discount box's tip is its twin's (dorlelioFrmRevChargeVhrObj).
    Private Sub txtdiscount_TextChanged(sender As Object, e As System.EventArgs) Handles txtdiscount.TextChanged
        On Error Resume Next
        Call rkProductCalculation()
    End Sub
    Private Sub txtdiscount_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles txtdiscount.MouseMove
        On Error Resume Next
        Call mdlToolTip.ShowToolTip((txtdiscount.Handle.ToInt32), "Please Enter The Dis%", ("Voucher RCM"), mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub
    Private Sub EntryBox_Enter(sender As Object, e As System.EventArgs) Handles txtdiscount.Enter, txtAmount.Enter, txtDiscAmt.Enter
        On Error Resume Next
        CType(sender, TextBox).SelectAll()
        CType(sender, TextBox).BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub EntryBox_Leave(sender As Object, e As System.EventArgs) Handles txtdiscount.Leave, txtAmount.Leave, txtDiscAmt.Leave
        On Error Resume Next
        CType(sender, TextBox).BackColor = System.Drawing.Color.White
    End Sub
    Private Sub EntryBox_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtdiscount.KeyDown, txtAmount.KeyDown, txtDiscAmt.KeyDown
        On Error Resume Next
        Call Keyb(e)
        If e.KeyCode = 34 Then Call Command2_Click(sender, System.EventArgs.Empty)
    End Sub
    Private Sub EntryBox_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtdiscount.KeyPress, txtAmount.KeyPress, txtDiscAmt.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Call KeyF(e)
        KeyAscii = KeyValidate(KeyAscii)
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub
End Class
