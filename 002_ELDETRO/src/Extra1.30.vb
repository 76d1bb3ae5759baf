' Menu handlers on the Extra1 form that run salesman reports, all but one with the same pattern.
' Each reads the shared date range cdt1/cdt2 and asks a PmsSmEssNet object to build the report
' into a form. It then copies the returned 2-D table into the shared DispRecord array, reads the
' report's own date range back out of DispRecord into cdt1/cdt2, and refreshes the display board.
' NewWinFlag decides whether the report goes into a fresh Extra1 or replaces this form's content
' after Extra1Clear. Because DispStack, DispRecord, retval2 and the dates are shared, one report's
' range becomes the next report's starting range.
Option Strict Off
Option Explicit On
Partial Friend Class Extra1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the sales-by-product report into a new Extra1 window when NewWinFlag &gt; 0, otherwise
    ''' into this form's grid. It then copies the result into DispRecord and takes the report's date
    ''' range from it for the display board. Other Report > Product Wise Salesman Report runs the same
    ''' report (Sk_ProductWiseSalesmanSale).
    ''' </summary>
    Public Sub mnurptsalesmanwisebyproduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwisebyproduct.Click, mnuproductwisesalesman.Click
        ' With On Error Resume Next, any failing step is skipped and the handler carries on, so a
        ' failed report call leaves the copy loops and date read-back working on whatever retval2
        ' and DispRecord already held.
        On Error Resume Next
        ' These are untyped, so with Option Strict Off the returned table and the loop indices are
        ' late-bound Objects.
        Dim REc, RRT, CCT
        Dim Frqdt, Todt As Date
        Dim REcRes() As String
        Dim row_no As Integer
        ' The current shared range is passed in; the range the report actually covers is read back
        ' from DispRecord afterwards.
        Frqdt = cdt1
        Todt = cdt2
        Dim db As PmsSmEssNet.PmsSmEssNet = New PmsSmEssNet.PmsSmEssNet
        ' cnt_Frm and NewWin start as two separate new forms; in the new-window branch cnt_Frm is
        ' pointed at NewWin, so the report and the later Focus call act on one window.
        Dim cnt_Frm As New Extra1
        Dim NewWin As New Extra1
        If NewWinFlag > 0 Then
            cnt_Frm = NewWin
            ' Two keys of the result are used: "1" is the report's position in the display stack
            ' and "2" is a 2-D table.
            retval2 = db.Sk_ProductWiseSalesmanSale_250310_MAIN(cnt_Frm, ADOStrcnn, UseReportDateUniv, Frqdt, Todt, DispStack, DispRecord, LoginOperator, "", "", 0)
            REc = retval2("2")
            ' Copies every cell of the table into DispRecord at the same indices, over both
            ' dimensions' bounds; a write outside DispRecord's size is skipped under On Error
            ' Resume Next.
            For RRT = LBound(REc, 1) To UBound(REc, 1)
                For CCT = LBound(REc, 2) To UBound(REc, 2)
                    DispRecord(RRT, CCT) = REc(RRT, CCT)
                Next CCT
            Next RRT
            NewWin.MSHFlexGrid1.Focus()
        Else
            ' This form is cleared and both combo boxes hidden before the report is drawn into Me.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = db.Sk_ProductWiseSalesmanSale_250310_MAIN(Me, ADOStrcnn, UseReportDateUniv, Frqdt, Todt, DispStack, DispRecord, LoginOperator, "", "", 0)
            REc = retval2("2")
            For RRT = LBound(REc, 1) To UBound(REc, 1)
                For CCT = LBound(REc, 2) To UBound(REc, 2)
                    DispRecord(RRT, CCT) = REc(RRT, CCT)
                Next CCT
            Next RRT
            MSHFlexGrid1.Focus()
        End If
        ' The same value becomes the current display stack position and the row whose column 0
        ' holds the report's header string.
        DispStack = retval2("1")
        row_no = retval2("1")
        ' Column 0 of that row is split on "|PMS|": part 1 is the column of the from-date, with
        ' the to-date in the next column, and part 2 is the row to read them from. For
        ' "x|PMS|4|PMS|7", the from-date is DispRecord(7, 4) and the to-date is DispRecord(7, 5).
        REcRes = Split(DispRecord(row_no, 0), "|PMS|")
        ' Val gives 0 for a non-numeric part, so the dates would then be read from row 0.
        row_no = Val(REcRes(2))
        Frqdt = DispRecord(row_no, REcRes(1))
        ' REcRes(1) is a string; with Option Strict Off, + 1 converts it to a number, so "4" + 1
        ' gives column 5.
        Todt = DispRecord(row_no, (REcRes(1)) + 1)
        ' Storing the report's range here makes it the starting range for the next report handler.
        cdt1 = Frqdt
        cdt2 = Todt
        ' The board of this form (Me) is refreshed even when the report went into a new window.
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Same flow as the product-wise handler; the table comes from the salesman-wise collection
    ''' report.
    ''' </summary>
    Public Sub mnurptsalesmanwisecoll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwisecoll.Click
        On Error Resume Next
        Dim REc, RRT, CCT
        Dim Frqdt, Todt As Date
        Dim REcRes() As String
        Dim row_no As Integer
        Frqdt = cdt1
        Todt = cdt2
        Dim db As PmsSmEssNet.PmsSmEssNet = New PmsSmEssNet.PmsSmEssNet
        Dim cnt_Frm As New Extra1
        Dim NewWin As New Extra1
        If NewWinFlag > 0 Then
            cnt_Frm = NewWin
            retval2 = db.Sk_SalesmanwiseCollection_250310_Main(cnt_Frm, ADOStrcnn, UseReportDateUniv, Frqdt, Todt, DispStack, DispRecord, LoginOperator, "", "", 0)
            REc = retval2("2")
            For RRT = LBound(REc, 1) To UBound(REc, 1)
                For CCT = LBound(REc, 2) To UBound(REc, 2)
                    DispRecord(RRT, CCT) = REc(RRT, CCT)
                Next CCT
            Next RRT
            NewWin.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = db.Sk_SalesmanwiseCollection_250310_Main(Me, ADOStrcnn, UseReportDateUniv, Frqdt, Todt, DispStack, DispRecord, LoginOperator, "", "", 0)
            REc = retval2("2")
            For RRT = LBound(REc, 1) To UBound(REc, 1)
                For CCT = LBound(REc, 2) To UBound(REc, 2)
                    DispRecord(RRT, CCT) = REc(RRT, CCT)
                Next CCT
            Next RRT
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        row_no = retval2("1")
        ' If Split yields fewer than two parts, every index read below fails and is skipped, so
        ' Frqdt and Todt keep the cdt1/cdt2 values and the shared range stays unchanged.
        REcRes = Split(DispRecord(row_no, 0), "|PMS|")
        row_no = Val(REcRes(2))
        Frqdt = DispRecord(row_no, REcRes(1))
        Todt = DispRecord(row_no, (REcRes(1)) + 1)
        cdt1 = Frqdt
        cdt2 = Todt
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Daily salesman report with the same flow; only the PmsSmEssNet method differs.
    ''' </summary>
    Public Sub mnurptsalesmanwisedailyreport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwisedailyreport.Click
        On Error Resume Next
        Dim REc, RRT, CCT
        Dim Frqdt, Todt As Date
        Dim REcRes() As String
        Dim row_no As Integer
        Frqdt = cdt1
        Todt = cdt2
        Dim db As PmsSmEssNet.PmsSmEssNet = New PmsSmEssNet.PmsSmEssNet
        Dim cnt_Frm As New Extra1
        Dim NewWin As New Extra1
        If NewWinFlag > 0 Then
            cnt_Frm = NewWin
            retval2 = db.SK_DailySalesManReport_main(cnt_Frm, ADOStrcnn, UseReportDateUniv, Frqdt, Todt, DispStack, DispRecord, LoginOperator, "", "", 0)
            REc = retval2("2")
            For RRT = LBound(REc, 1) To UBound(REc, 1)
                For CCT = LBound(REc, 2) To UBound(REc, 2)
                    DispRecord(RRT, CCT) = REc(RRT, CCT)
                Next CCT
            Next RRT
            ' Focus moves to the new window's grid, and this form's grid keeps its previous
            ' report.
            NewWin.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = db.SK_DailySalesManReport_main(Me, ADOStrcnn, UseReportDateUniv, Frqdt, Todt, DispStack, DispRecord, LoginOperator, "", "", 0)
            REc = retval2("2")
            For RRT = LBound(REc, 1) To UBound(REc, 1)
                For CCT = LBound(REc, 2) To UBound(REc, 2)
                    DispRecord(RRT, CCT) = REc(RRT, CCT)
                Next CCT
            Next RRT
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        row_no = retval2("1")
        REcRes = Split(DispRecord(row_no, 0), "|PMS|")
        row_no = Val(REcRes(2))
        Frqdt = DispRecord(row_no, REcRes(1))
        Todt = DispRecord(row_no, (REcRes(1)) + 1)
        cdt1 = Frqdt
        cdt2 = Todt
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Only clears the form and hides the combos; no report is built, and DispRecord, DispStack and
    ''' the date range are left as they were.
    ''' </summary>
    Public Sub mnurptsalesmanwiseledger_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwiseledger.Click
        On Error Resume Next
        Extra1Clear()
        Combo1.Visible = False
        Combo2.Visible = False
    End Sub

    ''' <summary>
    ''' Salesman bill-wise report with the same flow and the same read-back of the date range.
    ''' </summary>
    Public Sub mnurptsalesmanwiseroutebillwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwiseroutebillwise.Click
        On Error Resume Next
        Dim REc, RRT, CCT
        Dim Frqdt, Todt As Date
        Dim REcRes() As String
        Dim row_no As Integer
        Frqdt = cdt1
        Todt = cdt2
        Dim db As PmsSmEssNet.PmsSmEssNet = New PmsSmEssNet.PmsSmEssNet
        Dim cnt_Frm As New Extra1
        Dim NewWin As New Extra1
        If NewWinFlag > 0 Then
            cnt_Frm = NewWin
            retval2 = db.SK_SalesmanBIllwise_MAIN(cnt_Frm, ADOStrcnn, UseReportDateUniv, Frqdt, Todt, DispStack, DispRecord, LoginOperator, "", "", 0)
            REc = retval2("2")
            For RRT = LBound(REc, 1) To UBound(REc, 1)
                For CCT = LBound(REc, 2) To UBound(REc, 2)
                    DispRecord(RRT, CCT) = REc(RRT, CCT)
                Next CCT
            Next RRT
            NewWin.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = db.SK_SalesmanBIllwise_MAIN(Me, ADOStrcnn, UseReportDateUniv, Frqdt, Todt, DispStack, DispRecord, LoginOperator, "", "", 0)
            REc = retval2("2")
            For RRT = LBound(REc, 1) To UBound(REc, 1)
                For CCT = LBound(REc, 2) To UBound(REc, 2)
                    DispRecord(RRT, CCT) = REc(RRT, CCT)
                Next CCT
            Next RRT
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        row_no = retval2("1")
        REcRes = Split(DispRecord(row_no, 0), "|PMS|")
        row_no = Val(REcRes(2))
        Frqdt = DispRecord(row_no, REcRes(1))
        Todt = DispRecord(row_no, (REcRes(1)) + 1)
        cdt1 = Frqdt
        cdt2 = Todt
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Salesman outstanding analysis with the same flow; the display board is again refreshed on
    ''' this form.
    ''' </summary>
    Public Sub mnurptsalesmanwiserouteoutstanding_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwiserouteoutstanding.Click
        On Error Resume Next
        Dim REc, RRT, CCT
        Dim Frqdt, Todt As Date
        Dim REcRes() As String
        Dim row_no As Integer
        Frqdt = cdt1
        Todt = cdt2
        Dim db As PmsSmEssNet.PmsSmEssNet = New PmsSmEssNet.PmsSmEssNet
        Dim cnt_Frm As New Extra1
        Dim NewWin As New Extra1
        If NewWinFlag > 0 Then
            cnt_Frm = NewWin
            retval2 = db.SK_SalesmanOutstandingsAnalysis_Main(cnt_Frm, ADOStrcnn, UseReportDateUniv, Frqdt, Todt, DispStack, DispRecord, LoginOperator, "", "", 0)
            REc = retval2("2")
            For RRT = LBound(REc, 1) To UBound(REc, 1)
                For CCT = LBound(REc, 2) To UBound(REc, 2)
                    DispRecord(RRT, CCT) = REc(RRT, CCT)
                Next CCT
            Next RRT
            NewWin.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = db.SK_SalesmanOutstandingsAnalysis_Main(Me, ADOStrcnn, UseReportDateUniv, Frqdt, Todt, DispStack, DispRecord, LoginOperator, "", "", 0)
            REc = retval2("2")
            For RRT = LBound(REc, 1) To UBound(REc, 1)
                For CCT = LBound(REc, 2) To UBound(REc, 2)
                    DispRecord(RRT, CCT) = REc(RRT, CCT)
                Next CCT
            Next RRT
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        row_no = retval2("1")
        REcRes = Split(DispRecord(row_no, 0), "|PMS|")
        row_no = Val(REcRes(2))
        Frqdt = DispRecord(row_no, REcRes(1))
        Todt = DispRecord(row_no, (REcRes(1)) + 1)
        cdt1 = Frqdt
        cdt2 = Todt
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
End Class
