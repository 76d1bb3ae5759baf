' Runs order-related reports through PmsEssReportNet.ReportEssNet from two menu handlers and loads
' each result into the form's shared display state. The first handler lists ten reports through
' Sk_LoadCusparty and reads the user's pick from SK_FrmCusparty; the second runs
' SK_ShowOrderReport_Main directly. Both end the same way: element "2" of retval2 is copied cell
' by cell into DispRecord, and element "1" becomes DispStack. The date range stored in that
' DispRecord row is then written back to cdt1 and cdt2, and JK_SettingDisplayBoard is called.
Option Strict Off
Option Explicit On

#Region "Imports"

Imports System.Data.OleDb
Imports System.Data.SqlClient
#End Region '-------------------------------------------Imports from Namespace

#Region "Other"

#End Region '-------------------------------------------Other

Partial Friend Class Form11
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the order-in report menu item by letting the user pick one of ten reports, then
    ''' running it against the current cdt1 to cdt2 range.
    ''' </summary>
    Public Sub mnuanalysisprofitorderinrpt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitorderinrpt.Click
        ' On any error, execution continues with the next statement, so a failed call or bad index
        ' does not stop the handler.
        On Error Resume Next
        Dim x As Object
        Dim i, j As Object
        Dim StartDate, EndDate As Date
        Dim Sl As String = String.Empty
        Dim Headers As String = String.Empty
        Headers = "Select Order In Report"
        ' The text after "|SL|" is a comma list of ten report names whose order matches grid rows
        ' 1 to 10 tested below, so adding or reordering a name means changing the matching ElseIf.
        Sl = "|SL|Pending Order Party/Product,Pending Order Product Summary,Pending Order Party Summary,Pending Order Bill Copy,Bill Copy Company/Group Wise,Order vs sale Difference,Order vs sale Chalan,Purchase Order vs Purchase Difference,Quotation Vs Sale/Pack,Sale Order Register"
        ' After this call the choice is read from SK_FrmCusparty's grid and its cbCheckReject box.
        Sk_ModCusparty.Sk_LoadCusparty(Sl, 1, "SELECT", "4000", "1", 2, G_Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, Headers, "")
        ' Report rows are read from row 1 onward, so a grid with a single row offers nothing to
        ' run.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub
        ' An unchecked cbCheckReject ends the handler without running a report and without closing
        ' SK_FrmCusparty.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            Exit Sub
        End If
        ' These dates are passed to the report and are replaced afterwards by the range the report
        ' records.
        StartDate = cdt1
        EndDate = cdt2
        Call Form11Clear(Nothing)
        Combo1.Visible = False : Combo2.Visible = False
        Dim PES As New PmsEssReportNet.ReportEssNet

        ' Rows are tested in order and the first row whose column 1 is 1 wins; if rows 3 and 5 are
        ' both 1, only PartyPendingOrderSummary_Main runs.
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then
            retval2 = PES.PartyProductByOrderIn_Main(Me, ADOStrcnn, UseReportDateUniv, StartDate, EndDate, DispStack, DispRecord, LoginOperator, "", "", 0, False)
            ' Element "2" is a two-dimensional array copied into DispRecord at the same indices,
            ' using that array's own bounds.
            x = retval2("2")
            For i = LBound(x, 1) To UBound(x, 1)
                For j = LBound(x, 2) To UBound(x, 2)
                    DispRecord(i, j) = x(i, j)
                Next j
            Next i
        ElseIf Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1)) = 1 Then
            retval2 = PES.ProductPendingOrderSummary_Main(Me, ADOStrcnn, UseReportDateUniv, StartDate, EndDate, DispStack, DispRecord, LoginOperator, "", "", 0, False)
            x = retval2("2")
            For i = LBound(x, 1) To UBound(x, 1)
                For j = LBound(x, 2) To UBound(x, 2)
                    DispRecord(i, j) = x(i, j)
                Next j
            Next i
        ElseIf Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1)) = 1 Then
            retval2 = PES.PartyPendingOrderSummary_Main(Me, ADOStrcnn, UseReportDateUniv, StartDate, EndDate, DispStack, DispRecord, LoginOperator, "", "", 0, False)
            x = retval2("2")
            For i = LBound(x, 1) To UBound(x, 1)
                For j = LBound(x, 2) To UBound(x, 2)
                    DispRecord(i, j) = x(i, j)
                Next j
            Next i
        ElseIf Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(4, 1)) = 1 Then
            retval2 = PES.RG_OrderInBillCopyProductWise(Me, ADOStrcnn, UseReportDateUniv, StartDate, EndDate, DispStack, DispRecord, LoginOperator, "", "", 0, False)
            x = retval2("2")
            For i = LBound(x, 1) To UBound(x, 1)
                For j = LBound(x, 2) To UBound(x, 2)
                    DispRecord(i, j) = x(i, j)
                Next j
            Next i
        ElseIf Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(5, 1)) = 1 Then
            retval2 = PES.MR_BillCopyProductWise(Me, ADOStrcnn, UseReportDateUniv, StartDate, EndDate, DispStack, DispRecord, LoginOperator, "", "", 0, False)
            x = retval2("2")
            For i = LBound(x, 1) To UBound(x, 1)
                For j = LBound(x, 2) To UBound(x, 2)
                    DispRecord(i, j) = x(i, j)
                Next j
            Next i
        ElseIf Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(6, 1)) = 1 Then
            ' This call and the purchase-difference call take fewer arguments than the others,
            ' ending with a Boolean after LoginOperator.
            retval2 = PES.MR_OrdDiffSupply_Main(Me, ADOStrcnn, UseReportDateUniv, StartDate, EndDate, DispStack, DispRecord, LoginOperator, False)
            x = retval2("2")
            For i = LBound(x, 1) To UBound(x, 1)
                For j = LBound(x, 2) To UBound(x, 2)
                    DispRecord(i, j) = x(i, j)
                Next j
            Next i
        ElseIf Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(7, 1)) = 1 Then
            retval2 = PES.MR_SaleOrderChalan(Me, ADOStrcnn, UseReportDateUniv, StartDate, EndDate, DispStack, DispRecord, LoginOperator, "", "", 0, False)
            x = retval2("2")
            For i = LBound(x, 1) To UBound(x, 1)
                For j = LBound(x, 2) To UBound(x, 2)
                    DispRecord(i, j) = x(i, j)
                Next j
            Next i
        ElseIf Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(8, 1)) = 1 Then
            retval2 = PES.MR_PorderDiffPurchase_Main(Me, ADOStrcnn, UseReportDateUniv, StartDate, EndDate, DispStack, DispRecord, LoginOperator, False)
            x = retval2("2")
            For i = LBound(x, 1) To UBound(x, 1)
                For j = LBound(x, 2) To UBound(x, 2)
                    DispRecord(i, j) = x(i, j)
                Next j
            Next i
        ElseIf Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(9, 1)) = 1 Then
            retval2 = PES.MR_QuotationSalePack_Main(Me, ADOStrcnn, UseReportDateUniv, StartDate, EndDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            x = retval2("2")
            For i = LBound(x, 1) To UBound(x, 1)
                For j = LBound(x, 2) To UBound(x, 2)
                    DispRecord(i, j) = x(i, j)
                Next j
            Next i
        ElseIf Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(10, 1)) = 1 Then
            retval2 = PES.MR_SaleOrderRegister_Main(Me, ADOStrcnn, UseReportDateUniv, StartDate, EndDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            x = retval2("2")
            For i = LBound(x, 1) To UBound(x, 1)
                For j = LBound(x, 2) To UBound(x, 2)
                    DispRecord(i, j) = x(i, j)
                Next j
            Next i
        End If


        ' If no row matched, retval2 was not assigned in this handler and still holds its earlier
        ' value.
        DispStack = retval2("1")

        ' cc is the current stack entry; the second "|PMS|" part of its column 0 gives the column
        ' of the start date, with the end date in the next column, e.g. "a|PMS|5" reads columns 5
        ' and 6.
        Dim cc As Integer = retval2("1")
        Dim D0() As String = Split(DispRecord(cc, 0), "|PMS|")
        StartDate = DispRecord(cc, D0(1))
        EndDate = DispRecord(cc, D0(1) + 1)
        ' Storing the report's range in cdt1 and cdt2 makes the next report start from it.
        cdt1 = StartDate
        cdt2 = EndDate
        Call JK_SettingDisplayBoard(Me, 0)
        ' The picker is closed only on this path; the early exits above leave it open.
        SK_FrmCusparty.Close()

    End Sub

    ''' <summary>
    ''' Runs the order report directly, either into a new Form11 or into this form, depending on
    ''' NewWinFlag.
    ''' </summary>
    Public Sub mnuanalysisprofitorderinrptpartysummarygenorder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitorderinrptpartysummarygenorder.Click
        On Error Resume Next
        Dim x As Object
        Dim i, j As Object
        Dim StartDate, EndDate As Date

        StartDate = cdt1
        EndDate = cdt2
        Dim SOR As New PmsEssReportNet.ReportEssNet
        ' Two new instances are created; when NewWinFlag is above 0, objT is pointed at objSO, so
        ' the report fills objSO.
        Dim objT As New Form11
        Dim objSO As New Form11

        If NewWinFlag > 0 Then
            objT = objSO
            ' cdt1 and cdt2 are passed directly here rather than StartDate and EndDate.
            retval2 = SOR.SK_ShowOrderReport_Main(objT, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "")
            x = retval2("2")
            For i = LBound(x, 1) To UBound(x, 1)
                For j = LBound(x, 2) To UBound(x, 2)
                    DispRecord(i, j) = x(i, j)
                Next j
            Next i
            objSO.MSHFlexGrid1.Focus()
        Else
            ' In the same-window case the form is cleared and the combos are hidden before the
            ' report refills it.
            Call Form11Clear(Nothing)
            Combo1.Visible = False : Combo2.Visible = False
            retval2 = SOR.SK_ShowOrderReport_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "")
            x = retval2("2")
            For i = LBound(x, 1) To UBound(x, 1)
                For j = LBound(x, 2) To UBound(x, 2)
                    DispRecord(i, j) = x(i, j)
                Next j
            Next i

            MSHFlexGrid1.Focus()
        End If

        ' In both branches the stack, the dates and the display refresh use this form's shared
        ' DispRecord and Me, even when the report went to objSO.
        DispStack = retval2("1")

        Dim cc As Integer = retval2("1")
        Dim D0() As String = Split(DispRecord(cc, 0), "|PMS|")
        StartDate = DispRecord(cc, D0(1))
        EndDate = DispRecord(cc, D0(1) + 1)
        cdt1 = StartDate
        cdt2 = EndDate
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

End Class
