Option Strict Off
Option Explicit On

Partial Friend Class SK_FrmOrder

    ' Shows the earlier company orders of the product on the current grid row (Ctrl+D).
    Private Sub dmShowPreviousPurchaseOrderHistoryForSelectedGridRow()
        On Error Resume Next
        Dim r As Integer = MSHFlexGrid1.Row
        If Not dmIsOrderProductRow(r) Then Exit Sub
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset = pms.Db.OpenRecordset(dmPurchaseOrderHistorySql(dmGridRowProductNo(r)), Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenSnapshot)
        dmFillPreviousPurchaseOrderHistoryGrid(rs)
        rs.Close()
        Label39.Text = "Previous Purchase Order : " & MSHFlexGrid1.get_TextMatrix(r, 0).Trim
        dmPlacePreviousOrderFrameInGrid()
        framePrvOrd.Visible = True
        MSHPrevOrd.Focus()
    End Sub

    ' Puts the previous-order panel over the item grid, below the current row.
    Private Sub dmPlacePreviousOrderFrameInGrid()
        On Error Resume Next
        Dim p As Point = Me.PointToClient(MSHFlexGrid1.PointToScreen(Point.Empty))
        Dim y As Integer = p.Y + MSHFlexGrid1.Height
        If y + framePrvOrd.Height > Me.ClientSize.Height Then y = Math.Max(0, p.Y - framePrvOrd.Height)
        framePrvOrd.Location = New Point(p.X, y)
        framePrvOrd.BringToFront()
    End Sub

    ' The previous-order panel is dragged by itself or its captions (From, To, the title).
    Private Sub framePrvOrd_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles framePrvOrd.MouseDown, Label38.MouseDown, Label39.MouseDown, Label40.MouseDown
        If e.Button <> MouseButtons.Left Then Exit Sub
        mPreviousOrderFrameDragging = True
        mPreviousOrderFrameDragOffset = framePrvOrd.PointToClient(CType(sender, Control).PointToScreen(e.Location))
    End Sub

    Private Sub framePrvOrd_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles framePrvOrd.MouseMove, Label38.MouseMove, Label39.MouseMove, Label40.MouseMove
        If Not mPreviousOrderFrameDragging Then Exit Sub
        Dim p As Point = framePrvOrd.Parent.PointToClient(CType(sender, Control).PointToScreen(e.Location))
        framePrvOrd.Location = New Point(p.X - mPreviousOrderFrameDragOffset.X, p.Y - mPreviousOrderFrameDragOffset.Y)
    End Sub

    Private Sub framePrvOrd_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles framePrvOrd.MouseUp, Label38.MouseUp, Label39.MouseUp, Label40.MouseUp
        mPreviousOrderFrameDragging = False
    End Sub

    ' Browse Product ("Click here to Add New Products"): the product list the order grid's Insert offers.
    Private Sub Command6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command6.Click
        On Error Resume Next
        Sk_AddOtherProductToOrderGrid(Me, MSHFlexGrid1, Text9, txtQty, "PMS_PurOrderForm")
    End Sub

    ' True when a product row has no code to compare by (column 28); such rows turn yellow.
    Private Function dmCheckUpcExist() As Boolean
        On Error Resume Next
        Dim c As Integer = MSHFlexGrid1.Col, r0 As Integer = MSHFlexGrid1.Row
        For j As Integer = 1 To MSHFlexGrid1.Rows - 1
            If dmIsOrderProductRow(j) And MSHFlexGrid1.get_TextMatrix(j, 28).Trim = "" Then
                MSHFlexGrid1.Row = j : MSHFlexGrid1.Col = 0
                MSHFlexGrid1.CellBackColor = Color.Yellow
                dmCheckUpcExist = True
            End If
        Next
        MSHFlexGrid1.Row = r0 : MSHFlexGrid1.Col = c
    End Function

End Class
