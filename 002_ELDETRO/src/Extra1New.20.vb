' Five menu handlers each run one salesman report from the PmsSmEssNet library and load its result
' into the shared display state held on pms. Each handler passes the saved date range, the
' connection, the display buffers and the operator to a report routine. The report goes either
' into a fresh Extra1New window, when NewWinFlag is positive, or into this form after clearing it.
' The returned collection's item "2" is copied cell by cell into pms.DispRecord, and item "1"
' becomes pms.DispStack. A marker row in DispRecord then supplies the date range written back to
' pms.cdt1 and pms.cdt2, and JK_SettingDisplayBoard lays out the form that got the report.
Option Strict Off
Option Explicit On

Partial Friend Class Extra1New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost
    Public Sub mnurptsalesmanwisebillpay_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwisebillpay.Click
        ' Any failing statement is skipped. If the marker-row reads below fail, cdt1 and cdt2 keep
        ' the values copied from pms at the start, so the shared range is written back unchanged.
        On Error Resume Next
        Dim Strarr As Object
        Dim i, j As Object
        Dim cdt1 As Date
        Dim cdt2 As Date
        ' The report works on local copies of the shared range; pms is updated only after the
        ' marker row has been read.
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim PmsEssSm As New PmsSmEssNet.PmsSmEssNet
        Dim PmsEssSm2 As New Extra1New
        Dim PmsEssSm1 As New Extra1New
        Dim Splitstrarr() As String
        Dim index As Integer
        ' Above zero, the report opens in a new Extra1New instance and this form is left as it is;
        ' otherwise this form is cleared and reused.
        If NewWinFlag > 0 Then
            ' After this assignment both names refer to PmsEssSm1's window, which the report fills
            ' and which JK_SettingDisplayBoard later receives.
            PmsEssSm2 = PmsEssSm1
            pms.retval2 = PmsEssSm.Sk_HQRWiseSalesmanPayment_250310_Main(PmsEssSm2, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Strarr = pms.retval2.item("2")
            ' Looping from LBound to UBound on both dimensions copies every cell of item "2" into
            ' the same position of pms.DispRecord. An index outside DispRecord's bounds raises an
            ' error that is skipped, leaving that cell unset.
            For i = LBound(Strarr, 1) To UBound(Strarr, 1)
                For j = LBound(Strarr, 2) To UBound(Strarr, 2)
                    pms.DispRecord(i, j) = Strarr(i, j)
                Next j
            Next i
            PmsEssSm1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            ' Combo1 and Combo2 are hidden before the report draws on this form; the new-window
            ' branch leaves the new form's combos as they are.
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = PmsEssSm.Sk_HQRWiseSalesmanPayment_250310_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Strarr = pms.retval2.item("2")
            For i = LBound(Strarr, 1) To UBound(Strarr, 1)
                For j = LBound(Strarr, 2) To UBound(Strarr, 2)
                    pms.DispRecord(i, j) = Strarr(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        ' Item "1" is stored as the display stack and also used as the row index of the marker
        ' record in DispRecord.
        pms.DispStack = pms.retval2.item("1")
        index = pms.retval2.item("1")
        ' Column 0 of the marker row holds fields joined by "|PMS|": field 1 is a column number
        ' and field 2 a row number. For example, "x|PMS|3|PMS|7" yields row 7, and the dates are
        ' read from DispRecord(7, 3) and DispRecord(7, 4).
        Splitstrarr = Split(pms.DispRecord(index, 0), "|PMS|")
        index = Val(Splitstrarr(2))
        cdt1 = pms.DispRecord(index, Splitstrarr(1))
        ' With Option Strict Off, the string field plus 1 is evaluated as a number, so "3" + 1
        ' gives column 4, not the text "31".
        cdt2 = pms.DispRecord(index, Splitstrarr(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        ' IIf evaluates both branches and returns the form that got the report, so the board is
        ' set up on the new window or on this form.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, PmsEssSm2, Me), 0)
    End Sub
    Public Sub mnurptsalesmanwisebycompiled_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwisebycompiled.Click
        On Error Resume Next
        Dim Strarr As Object
        Dim i, j As Object
        Dim cdt1 As Date
        Dim cdt2 As Date
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim PmsEssSm As New PmsSmEssNet.PmsSmEssNet
        Dim PmsEssSm2 As New Extra1New
        Dim PmsEssSm1 As New Extra1New
        Dim Splitstrarr() As String
        Dim index As Integer
        If NewWinFlag > 0 Then
            PmsEssSm2 = PmsEssSm1
            ' This call gets the same arguments as the other reports here: the target form, the
            ' connection string, the report-date setting, the local range, both display buffers,
            ' the login operator, two empty strings and 0.
            pms.retval2 = PmsEssSm.ProductLedgerBySalesMan_Time_Main(PmsEssSm2, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Strarr = pms.retval2.item("2")
            For i = LBound(Strarr, 1) To UBound(Strarr, 1)
                For j = LBound(Strarr, 2) To UBound(Strarr, 2)
                    pms.DispRecord(i, j) = Strarr(i, j)
                Next j
            Next i
            PmsEssSm1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' Me is passed in this branch, so the report writes into this form's own grid.
            pms.retval2 = PmsEssSm.ProductLedgerBySalesMan_Time_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Strarr = pms.retval2.item("2")
            For i = LBound(Strarr, 1) To UBound(Strarr, 1)
                For j = LBound(Strarr, 2) To UBound(Strarr, 2)
                    pms.DispRecord(i, j) = Strarr(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.item("1")
        index = pms.retval2.item("1")
        ' If this cell contains no "|PMS|", Splitstrarr has one element and both date reads fail
        ' and are skipped, so cdt1 and cdt2 keep the values taken from pms at the start.
        Splitstrarr = Split(pms.DispRecord(index, 0), "|PMS|")
        index = Val(Splitstrarr(2))
        cdt1 = pms.DispRecord(index, Splitstrarr(1))
        cdt2 = pms.DispRecord(index, Splitstrarr(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, PmsEssSm2, Me), 0)
    End Sub
    Public Sub mnurptsalesmanwisebyproduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwisebyproduct.Click
        On Error Resume Next
        Dim Strarr As Object
        Dim i, j As Object
        Dim cdt1 As Date
        Dim cdt2 As Date
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim PmsEssSm As New PmsSmEssNet.PmsSmEssNet
        Dim PmsEssSm2 As New Extra1New
        Dim PmsEssSm1 As New Extra1New
        Dim Splitstrarr() As String
        Dim index As Integer
        If NewWinFlag > 0 Then
            PmsEssSm2 = PmsEssSm1
            ' PmsEssSm2 refers to the same window as PmsEssSm1 here, so focusing PmsEssSm1's grid
            ' below focuses the grid this report filled.
            pms.retval2 = PmsEssSm.Sk_ProductWiseSalesmanSale_250310_MAIN(PmsEssSm2, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Strarr = pms.retval2.item("2")
            For i = LBound(Strarr, 1) To UBound(Strarr, 1)
                For j = LBound(Strarr, 2) To UBound(Strarr, 2)
                    pms.DispRecord(i, j) = Strarr(i, j)
                Next j
            Next i
            PmsEssSm1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = PmsEssSm.Sk_ProductWiseSalesmanSale_250310_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Strarr = pms.retval2.item("2")
            For i = LBound(Strarr, 1) To UBound(Strarr, 1)
                For j = LBound(Strarr, 2) To UBound(Strarr, 2)
                    pms.DispRecord(i, j) = Strarr(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        ' DispStack is overwritten after the branch in both cases, so the value passed into the
        ' report call is replaced by the one it returned.
        pms.DispStack = pms.retval2.item("1")
        index = pms.retval2.item("1")
        Splitstrarr = Split(pms.DispRecord(index, 0), "|PMS|")
        index = Val(Splitstrarr(2))
        cdt1 = pms.DispRecord(index, Splitstrarr(1))
        cdt2 = pms.DispRecord(index, Splitstrarr(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, PmsEssSm2, Me), 0)
    End Sub
    Public Sub mnurptsalesmanwisecoll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwisecoll.Click
        On Error Resume Next
        Dim Strarr As Object
        Dim i, j As Object
        Dim cdt1 As Date
        Dim cdt2 As Date
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim PmsEssSm As New PmsSmEssNet.PmsSmEssNet
        Dim PmsEssSm2 As New Extra1New
        Dim PmsEssSm1 As New Extra1New
        Dim Splitstrarr() As String
        Dim index As Integer
        If NewWinFlag > 0 Then
            PmsEssSm2 = PmsEssSm1
            pms.retval2 = PmsEssSm.Sk_SalesmanwiseCollection_250310_Main(PmsEssSm2, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Strarr = pms.retval2.item("2")
            For i = LBound(Strarr, 1) To UBound(Strarr, 1)
                For j = LBound(Strarr, 2) To UBound(Strarr, 2)
                    pms.DispRecord(i, j) = Strarr(i, j)
                Next j
            Next i
            ' Focus goes to the grid on the form that got the report, so keyboard input lands on
            ' the result.
            PmsEssSm1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = PmsEssSm.Sk_SalesmanwiseCollection_250310_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Strarr = pms.retval2.item("2")
            For i = LBound(Strarr, 1) To UBound(Strarr, 1)
                For j = LBound(Strarr, 2) To UBound(Strarr, 2)
                    pms.DispRecord(i, j) = Strarr(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.item("1")
        index = pms.retval2.item("1")
        Splitstrarr = Split(pms.DispRecord(index, 0), "|PMS|")
        index = Val(Splitstrarr(2))
        cdt1 = pms.DispRecord(index, Splitstrarr(1))
        cdt2 = pms.DispRecord(index, Splitstrarr(1) + 1)
        ' Writing the range back lets the next handler start from the dates named by this report's
        ' marker row.
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, PmsEssSm2, Me), 0)
    End Sub
    Public Sub mnurptsalesmanwisedailyreport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwisedailyreport.Click
        On Error Resume Next
        Dim Strarr As Object
        Dim i, j As Object
        Dim cdt1 As Date
        Dim cdt2 As Date
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim PmsEssSm As New PmsSmEssNet.PmsSmEssNet
        Dim PmsEssSm2 As New Extra1New
        Dim PmsEssSm1 As New Extra1New
        Dim Splitstrarr() As String
        Dim index As Integer
        If NewWinFlag > 0 Then
            PmsEssSm2 = PmsEssSm1
            pms.retval2 = PmsEssSm.SK_DailySalesManReport_main(PmsEssSm2, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Strarr = pms.retval2.item("2")
            For i = LBound(Strarr, 1) To UBound(Strarr, 1)
                For j = LBound(Strarr, 2) To UBound(Strarr, 2)
                    pms.DispRecord(i, j) = Strarr(i, j)
                Next j
            Next i
            PmsEssSm1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = PmsEssSm.SK_DailySalesManReport_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Strarr = pms.retval2.item("2")
            For i = LBound(Strarr, 1) To UBound(Strarr, 1)
                For j = LBound(Strarr, 2) To UBound(Strarr, 2)
                    pms.DispRecord(i, j) = Strarr(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.item("1")
        ' Item "1" is converted to Integer here. If it cannot be converted, the error is skipped
        ' and index stays at 0.
        index = pms.retval2.item("1")
        Splitstrarr = Split(pms.DispRecord(index, 0), "|PMS|")
        index = Val(Splitstrarr(2))
        cdt1 = pms.DispRecord(index, Splitstrarr(1))
        cdt2 = pms.DispRecord(index, Splitstrarr(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, PmsEssSm2, Me), 0)
    End Sub
End Class
