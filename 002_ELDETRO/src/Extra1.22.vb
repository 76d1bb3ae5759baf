' Five menu handlers on the Extra1 form each run one report through PmsSmEssNet and load the
' result into the shared DispRecord grid data. Each handler reads the current date range from cdt1
' and cdt2 and calls one report method of PmsSmEssNet. The report is sent either to a fresh Extra1
' window or to this form, depending on NewWinFlag. Each handler then copies the returned array
' into DispRecord and reads the active date range back from the header row the report wrote. It
' stores that range in cdt1 and cdt2 and refreshes the display board.
Imports PmsSmEssNet.PmsSmEssNet
Imports ADODB

Partial Friend Class Extra1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the Sk_PrepareMYearCon report for the range cdt1 to cdt2, then takes the range back
    ''' from the report's own header row.
    ''' </summary>
    Sub mnurptMYearSelection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptMYearSelection.Click
        ' Errors do not stop the handler; execution moves on to the next statement. A failed
        ' report call or parse can leave cdt1, cdt2 and DispRecord holding whatever was last
        ' assigned.
        On Error Resume Next
        Dim retarray As Object
        Dim m As Object
        Dim N As Object

        Dim CdatE1 As Date
        Dim CdatE2 As Date
        ' The shared range is copied into locals because the report call receives CdatE1 and
        ' CdatE2. The locals are later overwritten from the returned data before being written
        ' back.
        CdatE1 = cdt1
        CdatE2 = cdt2


        Dim objSmEss As New PmsSmEssNet.PmsSmEssNet
        Dim objExtra1 As New Extra1
        Dim objExtra1new As New Extra1

        Dim tmpArr() As String, h As Integer

        ' When NewWinFlag is positive, the report is drawn into a newly created Extra1 and this
        ' form is left untouched. Otherwise this form is cleared and reused.
        If NewWinFlag > 0 Then
            objExtra1 = objExtra1new
            retval2 = objSmEss.Sk_PrepareMYearCon(objExtra1, ADOStrcnn, UseReportDateUniv, CdatE1, CdatE2, DispStack, DispRecord, LoginOperator, D_pwd, WArea)
            retarray = retval2.Item("2")
            ' Item("2") of the result holds a two-dimensional array. It is copied cell by cell
            ' into DispRecord over the array's own bounds in both dimensions. Cells of DispRecord
            ' outside those bounds keep their earlier contents.
            For m = LBound(retarray, 1) To UBound(retarray, 1)
                For N = LBound(retarray, 2) To UBound(retarray, 2)
                    DispRecord(m, N) = retarray(m, N)
                Next
            Next
            objExtra1new.MSHFlexGrid1.Focus()
        Else
            ' Clearing first and hiding both combos keeps leftovers from the previous report off
            ' the reused form.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = objSmEss.Sk_PrepareMYearCon(Me, ADOStrcnn, UseReportDateUniv, CdatE1, CdatE2, DispStack, DispRecord, LoginOperator, D_pwd, WArea)
            retarray = retval2.Item("2")
            For m = LBound(retarray, 1) To UBound(retarray, 1)
                For N = LBound(retarray, 2) To UBound(retarray, 2)
                    DispRecord(m, N) = retarray(m, N)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' Item("1") serves two purposes: it becomes the new DispStack, and it is the row of
        ' DispRecord whose column 0 holds a "|PMS|"-separated header.
        DispStack = retval2.Item("1")
        h = retval2.Item("1")
        tmpArr = Split(DispRecord(h, 0), "|PMS|")
        ' The header's third field is the row to read and its second field is the starting column.
        ' For "x|PMS|3|PMS|5", h becomes 5 and CdatE1 = DispRecord(5, 3). Because the string "3"
        ' plus 1 is added numerically, CdatE2 = DispRecord(5, 4).
        h = Val(tmpArr(2))
        CdatE1 = DispRecord(h, tmpArr(1))
        CdatE2 = DispRecord(h, tmpArr(1) + 1)
        ' Writing the range back to the shared fields lets the next report handler start from the
        ' range this report settled on.
        cdt1 = CdatE1
        cdt2 = CdatE2

        ' The board is refreshed for this form even when the report went to a new window.
        Call JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Same flow as the yearly selection handler, but the rows come from
    ''' SupplierProductByPurchaseMULTI_Main. The header row and copy rules are identical.
    ''' </summary>
    Sub mnurptMYearSelectionPurchaseCompnayProductWise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptMYearSelectionPurchaseCompnayProductWise.Click
        On Error Resume Next
        Dim retarray As Object
        Dim m As Object
        Dim N As Object

        Dim CdatE1 As Date
        Dim CdatE2 As Date
        CdatE1 = cdt1
        CdatE2 = cdt2


        Dim objExtra1 As New Extra1
        Dim objSmEss As New PmsSmEssNet.PmsSmEssNet
        Dim objExtra1new As New Extra1

        Dim tmpArr() As String, h As Integer

        If NewWinFlag > 0 Then
            ' Only the fresh form objExtra1new reaches the report call. It is also the one that
            ' gets focus afterwards.
            objExtra1 = objExtra1new
            retval2 = objSmEss.SupplierProductByPurchaseMULTI_Main(objExtra1, ADOStrcnn, UseReportDateUniv, CdatE1, CdatE2, DispStack, DispRecord, LoginOperator, D_pwd, WArea)
            retarray = retval2.Item("2")
            For m = LBound(retarray, 1) To UBound(retarray, 1)
                For N = LBound(retarray, 2) To UBound(retarray, 2)
                    DispRecord(m, N) = retarray(m, N)
                Next
            Next
            objExtra1new.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = objSmEss.SupplierProductByPurchaseMULTI_Main(Me, ADOStrcnn, UseReportDateUniv, CdatE1, CdatE2, DispStack, DispRecord, LoginOperator, D_pwd, WArea)
            retarray = retval2.Item("2")
            For m = LBound(retarray, 1) To UBound(retarray, 1)
                For N = LBound(retarray, 2) To UBound(retarray, 2)
                    DispRecord(m, N) = retarray(m, N)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")
        h = retval2.Item("1")
        ' The date range is parsed the same way as in the first handler. DispRecord(h, 0) must
        ' split into at least three fields.
        tmpArr = Split(DispRecord(h, 0), "|PMS|")
        h = Val(tmpArr(2))
        CdatE1 = DispRecord(h, tmpArr(1))
        CdatE2 = DispRecord(h, tmpArr(1) + 1)
        cdt1 = CdatE1
        cdt2 = CdatE2

        Call JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Produces the bill-wise order report with NK_OrderinBillwise210713_Main.
    ''' </summary>
    Sub mnurptotherreBillWise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreBillWise.Click
        On Error Resume Next
        Dim retarray As Object
        Dim m As Object
        Dim N As Object

        Dim CdatE1 As Date
        Dim CdatE2 As Date
        CdatE1 = cdt1
        CdatE2 = cdt2


        Dim objSmEss As New PmsSmEssNet.PmsSmEssNet
        Dim objOrderStatus As New Extra1
        Dim objOrderStatusnew As New Extra1

        Dim tmpArr() As String, h As Integer

        If NewWinFlag > 0 Then
            objOrderStatus = objOrderStatusnew
            ' Unlike the other handlers, this call passes two empty strings and 0 in the last
            ' three slots instead of D_pwd and WArea.
            retval2 = objSmEss.NK_OrderinBillwise210713_Main(objOrderStatus, ADOStrcnn, UseReportDateUniv, CdatE1, CdatE2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarray = retval2.Item("2")
            For m = LBound(retarray, 1) To UBound(retarray, 1)
                For N = LBound(retarray, 2) To UBound(retarray, 2)
                    DispRecord(m, N) = retarray(m, N)
                Next
            Next
            objOrderStatusnew.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = objSmEss.NK_OrderinBillwise210713_Main(Me, ADOStrcnn, UseReportDateUniv, CdatE1, CdatE2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retarray = retval2.Item("2")
            For m = LBound(retarray, 1) To UBound(retarray, 1)
                For N = LBound(retarray, 2) To UBound(retarray, 2)
                    DispRecord(m, N) = retarray(m, N)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")
        h = retval2.Item("1")
        ' The header row is parsed exactly as above. The range is then taken from columns
        ' tmpArr(1) and tmpArr(1) + 1 of row tmpArr(2).
        tmpArr = Split(DispRecord(h, 0), "|PMS|")
        h = Val(tmpArr(2))
        CdatE1 = DispRecord(h, tmpArr(1))
        CdatE2 = DispRecord(h, tmpArr(1) + 1)
        cdt1 = CdatE1
        cdt2 = CdatE2


        Call JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Produces the date-wise processing report with ProcessingReportDateWise_MAIN. This call takes
    ''' no D_pwd or WArea arguments.
    ''' </summary>
    Sub mnurptotherreporConversion_Report_datePlanWise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreporConversion_Report_datePlanWise.Click
        On Error Resume Next
        Dim retarray As Object
        Dim m As Object
        Dim N As Object

        Dim CdatE1 As Date
        Dim CdatE2 As Date
        CdatE1 = cdt1
        CdatE2 = cdt2


        Dim objSmEss As New PmsSmEssNet.PmsSmEssNet
        Dim objDispatchRegisterdatewise As New Extra1
        Dim objDispatchRegisterdatewiseNew As New Extra1

        Dim tmpArr() As String, h As Integer

        If NewWinFlag > 0 Then
            objDispatchRegisterdatewise = objDispatchRegisterdatewiseNew
            ' The report receives the fresh form, so its grid is filled there. DispRecord on this
            ' side is still overwritten by the copy loop below.
            retval2 = objSmEss.ProcessingReportDateWise_MAIN(objDispatchRegisterdatewise, ADOStrcnn, UseReportDateUniv, CdatE1, CdatE2, DispStack, DispRecord, LoginOperator)
            retarray = retval2.Item("2")
            For m = LBound(retarray, 1) To UBound(retarray, 1)
                For N = LBound(retarray, 2) To UBound(retarray, 2)
                    DispRecord(m, N) = retarray(m, N)
                Next
            Next
            objDispatchRegisterdatewiseNew.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = objSmEss.ProcessingReportDateWise_MAIN(Me, ADOStrcnn, UseReportDateUniv, CdatE1, CdatE2, DispStack, DispRecord, LoginOperator)
            retarray = retval2.Item("2")
            For m = LBound(retarray, 1) To UBound(retarray, 1)
                For N = LBound(retarray, 2) To UBound(retarray, 2)
                    DispRecord(m, N) = retarray(m, N)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")
        h = retval2.Item("1")
        ' The returned date range is read back from the header row, so cdt1 and cdt2 follow
        ' whatever range the report used.
        tmpArr = Split(DispRecord(h, 0), "|PMS|")
        h = Val(tmpArr(2))
        CdatE1 = DispRecord(h, tmpArr(1))
        CdatE2 = DispRecord(h, tmpArr(1) + 1)
        cdt1 = CdatE1
        cdt2 = CdatE2

        Call JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Produces the product-wise processing report with ProcessingReportDateWiseProduct_MAIN. It
    ''' uses the same argument list as the date-wise variant.
    ''' </summary>
    Sub mnurptotherreporConversion_ReportProduct_Wise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreporConversion_ReportProduct_Wise.Click
        On Error Resume Next
        Dim retarray As Object
        Dim m As Object
        Dim N As Object

        Dim CdatE1 As Date
        Dim CdatE2 As Date
        CdatE1 = cdt1
        CdatE2 = cdt2


        Dim objSmEss As New PmsSmEssNet.PmsSmEssNet
        Dim objDispatchRegisterdatewise As New Extra1
        Dim objDispatchRegisterdatewiseNew As New Extra1

        Dim tmpArr() As String, h As Integer

        If NewWinFlag > 0 Then
            objDispatchRegisterdatewise = objDispatchRegisterdatewiseNew
            retval2 = objSmEss.ProcessingReportDateWiseProduct_MAIN(objDispatchRegisterdatewise, ADOStrcnn, UseReportDateUniv, CdatE1, CdatE2, DispStack, DispRecord, LoginOperator)
            retarray = retval2.Item("2")
            For m = LBound(retarray, 1) To UBound(retarray, 1)
                For N = LBound(retarray, 2) To UBound(retarray, 2)
                    DispRecord(m, N) = retarray(m, N)
                Next
            Next
            objDispatchRegisterdatewiseNew.MSHFlexGrid1.Focus()
        Else
            ' The reused form is cleared before drawing, as in the other handlers.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = objSmEss.ProcessingReportDateWiseProduct_MAIN(Me, ADOStrcnn, UseReportDateUniv, CdatE1, CdatE2, DispStack, DispRecord, LoginOperator)
            retarray = retval2.Item("2")
            For m = LBound(retarray, 1) To UBound(retarray, 1)
                For N = LBound(retarray, 2) To UBound(retarray, 2)
                    DispRecord(m, N) = retarray(m, N)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")
        h = retval2.Item("1")
        tmpArr = Split(DispRecord(h, 0), "|PMS|")
        ' The row index comes from Val, so a non-numeric third field gives row 0. The dates are
        ' then read from DispRecord(0, ...).
        h = Val(tmpArr(2))
        CdatE1 = DispRecord(h, tmpArr(1))
        CdatE2 = DispRecord(h, tmpArr(1) + 1)
        cdt1 = CdatE1
        cdt2 = CdatE2

        ' The display board is reset for this form after cdt1 and cdt2 have been updated.
        Call JK_SettingDisplayBoard(Me, 0)

    End Sub


End Class
