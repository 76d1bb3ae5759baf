' Runs one replacement-in/out report chosen by the user from a selection list. It offers a fixed
' list of captions, reads which grid row was flagged, and runs the matching PmsSmEssNet routine
' over the date range stored on pms. The routine's result array is copied into the shared
' DispRecord buffer, and DispStack is set from the returned index. The handler then reads a marker
' row to recover the date range, writes it back to pms, closes the selection form and hands
' control to the display board.
Imports System.Drawing.Text
Imports System.Net.WebRequestMethods
Imports ELDETRO.NewGstReturnB2B
Partial Class Extra1New
	Inherits System.Windows.Forms.Form
	Implements IAnalyticsReportHost

    Public Sub mnurptotherreportreplace_Click(eventSender As Object, eventArgs As EventArgs)
        ' Errors are skipped and execution moves to the next line, so a report that fails still
        ' reaches the date recovery and display steps below.
        On Error Resume Next

        Dim arr As Object
        Dim i, j As Object
        Dim cdt1, cdt2 As Date
        Dim displayBoard As Object
        ' The order of the comma-separated captions fixes the mapping used below: the first
        ' caption is tested at grid row 1 and the thirteenth ("Detail") at row 13.
        Dim i1 As Object = "|SL|" & "Replacement In Register," & "Replacement In (Prod Wise)," & "Replacement Out Register," & "Replacement Out (Prod Wise)," & "Rpl In-Rpl Out Register," & "Rpl In-Rpl Out Register (Prod Wise)," & "Rpl In-Rpl Out Register (Packing)," & "Rpl In-Out Party/Product Wise," & "Debit-Pur Rpl Recon," & "Bill Copy," & "Bill Copy Status Wise," & "Summary," & "Detail"
        ' The user's choice is read afterwards from column 1 of SK_FrmCusparty.MSHFlexGrid1.
        Call Sk_LoadCusparty(i1, 1, "", "4000", "1", 2, G_Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")

        ' A grid holding only its first row gives nothing to pick, so the handler leaves before
        ' any report runs or any date is changed.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub
        ' The current range on pms is passed to whichever report runs.
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim Obj1 As PmsSmEssNet.PmsSmEssNet
        ' Form11 is reset and its two combo boxes are hidden before a report fills it.
        Call pms.Form11Clear(Nothing)
        Form11.Combo1.Visible = False
        Form11.Combo2.Visible = False

        Obj1 = New PmsSmEssNet.PmsSmEssNet
        ' Only the first row whose column 1 equals 1 runs. If none is flagged, no report runs and
        ' retval2 keeps whatever it held before.
        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 1 Then
            ' Each routine receives the form, the connection string, the date setting, the range,
            ' DispStack, DispRecord and the operator. Its result is read by key: "2" holds a 2-D
            ' array and "1" holds an index.
            retval2 = Obj1.ReplInRegister_main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            arr = retval2("2")
            ' The copy runs over arr's own bounds. DispRecord must cover them, and any cells
            ' outside arr keep their old contents.
            For i = LBound(arr, 1) To UBound(arr, 1) : For j = LBound(arr, 2) To UBound(arr, 2) : DispRecord(i, j) = arr(i, j) : Next j : Next i
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1) = 1 Then
            retval2 = Obj1.ProdwiseRInRegister_MAIN(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1) : For j = LBound(arr, 2) To UBound(arr, 2) : DispRecord(i, j) = arr(i, j) : Next j : Next i
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(3, 1) = 1 Then
            retval2 = Obj1.ReplOutRegister_MAIN(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1) : For j = LBound(arr, 2) To UBound(arr, 2) : DispRecord(i, j) = arr(i, j) : Next j : Next i
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(4, 1) = 1 Then
            retval2 = Obj1.ProdwiseROutRegister_main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1) : For j = LBound(arr, 2) To UBound(arr, 2) : DispRecord(i, j) = arr(i, j) : Next j : Next i
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(5, 1) = 1 Then
            retval2 = Obj1.ReplInReplOutRegister_MAIN(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1) : For j = LBound(arr, 2) To UBound(arr, 2) : DispRecord(i, j) = arr(i, j) : Next j : Next i
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(6, 1) = 1 Then
            retval2 = Obj1.ProdwiseRInROutegister_MAIN(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1) : For j = LBound(arr, 2) To UBound(arr, 2) : DispRecord(i, j) = arr(i, j) : Next j : Next i
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(7, 1) = 1 Then
            retval2 = Obj1.ProdwiseRInROutegisterPustakP_main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1) : For j = LBound(arr, 2) To UBound(arr, 2) : DispRecord(i, j) = arr(i, j) : Next j : Next i
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(8, 1) = 1 Then
            retval2 = Obj1.Sk_RplInOutReport_071009_main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1) : For j = LBound(arr, 2) To UBound(arr, 2) : DispRecord(i, j) = arr(i, j) : Next j : Next i
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(9, 1) = 1 Then
            ' This call and the Summary and Detail calls pass eight arguments, without the
            ' trailing "", "", 0.
            retval2 = Obj1.NK_PRODUCT_WISE_RETURN_SUPPLIER_MAIN(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator)
            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1) : For j = LBound(arr, 2) To UBound(arr, 2) : DispRecord(i, j) = arr(i, j) : Next j : Next i
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(10, 1) = 1 Then
            retval2 = Obj1.AS_ReplaceInOutBillCopyRegister_150911_MAIN(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1) : For j = LBound(arr, 2) To UBound(arr, 2) : DispRecord(i, j) = arr(i, j) : Next j : Next i
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(11, 1) = 1 Then
            retval2 = Obj1.NK_ReplaceInOutBillCopy_status_MAIN(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1) : For j = LBound(arr, 2) To UBound(arr, 2) : DispRecord(i, j) = arr(i, j) : Next j : Next i
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(12, 1) = 1 Then
            retval2 = Obj1.RG_RplInOutRegister_Summary(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator)
            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1) : For j = LBound(arr, 2) To UBound(arr, 2) : DispRecord(i, j) = arr(i, j) : Next j : Next i
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(13, 1) = 1 Then
            retval2 = Obj1.RG_RplInOutRegister_Detail(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator)
            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1) : For j = LBound(arr, 2) To UBound(arr, 2) : DispRecord(i, j) = arr(i, j) : Next j : Next i
        End If

        Dim qsplit1() As String
        Dim z As Integer
        ' The same returned "1" value becomes both the new DispStack and the row z whose first
        ' cell is parsed next.
        DispStack = retval2("1")
        z = retval2("1")

        ' The cell is split on "|PMS|". Piece 1 is the column of the start date and piece 2 is the
        ' row. For example, "x|PMS|4|PMS|7" gives z = 7, cdt1 = DispRecord(7, 4) and cdt2 =
        ' DispRecord(7, 5).
        qsplit1 = Split(DispRecord(z, 0), "|PMS|")
        z = Val(qsplit1(2))
        cdt1 = DispRecord(z, qsplit1(1))
        cdt2 = DispRecord(z, qsplit1(1) + 1)
        ' Storing the recovered range on pms means the next report starts from it.
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        ' The selection form is closed only after its grid has been read for the choice.
        SK_FrmCusparty.Close()
        ' NewWinFlag chooses the target: displayBoard when it is greater than 0, otherwise this
        ' form.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, displayBoard, Me), 0)

    End Sub
End Class
