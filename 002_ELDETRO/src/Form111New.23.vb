' Five menu handlers on this form share one flow, each running a different report method of a new
' PmsMGTReportNet4 object. The report result is stored in pms.retval2. Its item "2" is a 2-D array
' copied cell by cell into the shared pms.DispRecord grid. Its item "1" gives the row that holds
' the report's date range, which is written back to pms.cdt1/pms.cdt2 and dispstack so the next
' report starts from it. NewWinFlag chooses between rendering into a freshly created Form111New
' and clearing and reusing this form. Every handler runs under On Error Resume Next, so any
' failing statement is skipped and execution moves on to the next.
Option Strict Off
Option Explicit On
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Ionic.Zip
Imports Microsoft.Office.Interop
Partial Friend Class Form111New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost
    ''' <summary>
    ''' Runs the statewise sample report for the period held in pms.cdt1/pms.cdt2, then stores the
    ''' period read back from the result in those same globals.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysissamplestate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysissamplestate.Click
        ' From here on, an error in any statement (an out-of-range index, a bad CDate, a missing
        ' collection key) skips that statement and carries on, leaving earlier values in place.
        On Error Resume Next
        ' With this Dim form all three names are Object, so the loop counters below are
        ' late-bound.
        Dim CashbankArr, Bd, Bh As Object
        Dim cdt1, cdt2 As Date
        Dim reply As Double
        ' These are only the starting range passed to the report; both are overwritten from the
        ' result row further down.
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim pmt2 As PmsMGTReportNet4.PmsMGTReportNet4
        pmt2 = New PmsMGTReportNet4.PmsMGTReportNet4
        ' txtdate gets its own new form here, but in the new-window branch it is pointed at
        ' frmobject, so both names then refer to one window.
        Dim txtdate As Form111New = New Form111New
        Dim frmobject As New Form111New
        ' A positive NewWinFlag sends output to the new form; zero or negative reuses this form
        ' after clearing it.
        If NewWinFlag > 0 Then
            txtdate = frmobject
            ' dispstack and pms.DispRecord are passed in along with the dates, and the returned
            ' collection is kept in pms.retval2 for the steps after the If.
            pms.retval2 = pmt2.SK_StatewiseSampReport_mAIN(txtdate, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            CashbankArr = pms.retval2.Item("2")
            ' Copies every cell across using the source array's own bounds. For example, bounds
            ' 0..3 by 0..5 give 24 assignments into the same positions of pms.DispRecord. Any cell
            ' outside DispRecord's bounds is skipped silently.
            For Bd = LBound(CashbankArr, 1) To UBound(CashbankArr, 1)
                For Bh = LBound(CashbankArr, 2) To UBound(CashbankArr, 2)
                    pms.DispRecord(Bd, Bh) = CashbankArr(Bd, Bh)
                Next Bh
            Next Bd
            CType(frmobject.MSHFlexGrid1, System.Windows.Forms.Control).Focus()
        Else
            ' Clears this form and hides both combos before the report refills it, so leftovers
            ' from the previous report do not show.
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = pmt2.SK_StatewiseSampReport_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            CashbankArr = pms.retval2.Item("2")
            For Bd = LBound(CashbankArr, 1) To UBound(CashbankArr, 1)
                For Bh = LBound(CashbankArr, 2) To UBound(CashbankArr, 2)
                    pms.DispRecord(Bd, Bh) = CashbankArr(Bd, Bh)
                Next Bh
            Next Bd
            CType(Me.MSHFlexGrid1, System.Windows.Forms.Control).Focus()
        End If
        ' The returned row index becomes the stack position used by the next report call.
        dispstack = pms.retval2.Item("1")
        Dim st As Integer, part() As String
        st = pms.retval2.Item("1")
        ' The first cell of row st is split on "|PMS|", and its second piece is used as a column
        ' number. If that piece is "7", the start date is read from column 7 and the end date from
        ' column 8. With Option Strict Off, "7" + 1 is evaluated as the number 8.
        part = Split(pms.DispRecord(st, 0), "|PMS|")
        cdt1 = CDate(pms.DispRecord(st, part(1)))
        cdt2 = CDate(pms.DispRecord(st, part(1) + 1))
        ' Saving the range globally lets the next menu report open with the dates this report
        ' ended on.
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        ' IIf evaluates both arguments but passes only the form that actually shows the report to
        ' the display setup.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, txtdate, Me), 0)
    End Sub
    ''' <summary>
    ''' Same flow as the statewise sample handler, calling SK_StatewiseSaleVsSampleReport_mAIN
    ''' instead.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysissamplestatewise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysissamplestatewise.Click
        On Error Resume Next
        Dim CashbankArr, Bd, Bh As Object
        Dim cdt1, cdt2 As Date
        Dim reply As Double
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim pmt2 As PmsMGTReportNet4.PmsMGTReportNet4
        pmt2 = New PmsMGTReportNet4.PmsMGTReportNet4
        Dim txtdate As Form111New = New Form111New
        Dim frmobject As New Form111New
        If NewWinFlag > 0 Then
            txtdate = frmobject
            pms.retval2 = pmt2.SK_StatewiseSaleVsSampleReport_mAIN(txtdate, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            CashbankArr = pms.retval2.Item("2")
            For Bd = LBound(CashbankArr, 1) To UBound(CashbankArr, 1)
                For Bh = LBound(CashbankArr, 2) To UBound(CashbankArr, 2)
                    pms.DispRecord(Bd, Bh) = CashbankArr(Bd, Bh)
                Next Bh
            Next Bd
            CType(frmobject.MSHFlexGrid1, System.Windows.Forms.Control).Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = pmt2.SK_StatewiseSaleVsSampleReport_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            CashbankArr = pms.retval2.Item("2")
            For Bd = LBound(CashbankArr, 1) To UBound(CashbankArr, 1)
                For Bh = LBound(CashbankArr, 2) To UBound(CashbankArr, 2)
                    pms.DispRecord(Bd, Bh) = CashbankArr(Bd, Bh)
                Next Bh
            Next Bd
            CType(Me.MSHFlexGrid1, System.Windows.Forms.Control).Focus()
        End If
        ' As above, the index in item "1" both updates dispstack and locates the row holding the
        ' date range.
        dispstack = pms.retval2.Item("1")
        Dim st As Integer, part() As String
        st = pms.retval2.Item("1")
        ' The date columns are found through the "|PMS|" marker in column 0 of row st, not at
        ' fixed positions.
        part = Split(pms.DispRecord(st, 0), "|PMS|")
        cdt1 = CDate(pms.DispRecord(st, part(1)))
        cdt2 = CDate(pms.DispRecord(st, part(1) + 1))
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, txtdate, Me), 0)
    End Sub
    ''' <summary>
    ''' Same flow as the other handlers, running TerritoryPerArea_mAIN for the stored date range.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysisterritoryarea_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysisterritoryarea.Click
        On Error Resume Next
        Dim CashbankArr, Bd, Bh As Object
        Dim cdt1, cdt2 As Date
        Dim reply As Double
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim pmt2 As PmsMGTReportNet4.PmsMGTReportNet4
        pmt2 = New PmsMGTReportNet4.PmsMGTReportNet4
        Dim txtdate As Form111New = New Form111New
        Dim frmobject As New Form111New
        If NewWinFlag > 0 Then
            txtdate = frmobject
            pms.retval2 = pmt2.TerritoryPerArea_mAIN(txtdate, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            CashbankArr = pms.retval2.Item("2")
            For Bd = LBound(CashbankArr, 1) To UBound(CashbankArr, 1)
                For Bh = LBound(CashbankArr, 2) To UBound(CashbankArr, 2)
                    pms.DispRecord(Bd, Bh) = CashbankArr(Bd, Bh)
                Next Bh
            Next Bd
            CType(frmobject.MSHFlexGrid1, System.Windows.Forms.Control).Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = pmt2.TerritoryPerArea_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            CashbankArr = pms.retval2.Item("2")
            For Bd = LBound(CashbankArr, 1) To UBound(CashbankArr, 1)
                For Bh = LBound(CashbankArr, 2) To UBound(CashbankArr, 2)
                    pms.DispRecord(Bd, Bh) = CashbankArr(Bd, Bh)
                Next Bh
            Next Bd
            CType(Me.MSHFlexGrid1, System.Windows.Forms.Control).Focus()
        End If
        dispstack = pms.retval2.Item("1")
        Dim st As Integer, part() As String
        st = pms.retval2.Item("1")
        ' If column 0 of row st holds no "|PMS|" separator, part(1) does not exist and the two
        ' date reads fail. Under Resume Next they are skipped, and cdt1/cdt2 keep the range that
        ' was passed in.
        part = Split(pms.DispRecord(st, 0), "|PMS|")
        cdt1 = CDate(pms.DispRecord(st, part(1)))
        cdt2 = CDate(pms.DispRecord(st, part(1) + 1))
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, txtdate, Me), 0)
    End Sub
    ''' <summary>
    ''' Same flow again with TerritoryPerHeadQtr_mAIN. This handler also tags the target form with
    ''' an analytics report key.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysisterritoryhead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysisterritoryhead.Click
        On Error Resume Next
        Dim CashbankArr, Bd, Bh As Object
        Dim cdt1, cdt2 As Date
        Dim reply As Double
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim pmt2 As PmsMGTReportNet4.PmsMGTReportNet4
        pmt2 = New PmsMGTReportNet4.PmsMGTReportNet4
        Dim txtdate As Form111New = New Form111New
        Dim frmobject As New Form111New
        If NewWinFlag > 0 Then
            txtdate = frmobject
            pms.retval2 = pmt2.TerritoryPerHeadQtr_mAIN(txtdate, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            CashbankArr = pms.retval2.Item("2")
            For Bd = LBound(CashbankArr, 1) To UBound(CashbankArr, 1)
                For Bh = LBound(CashbankArr, 2) To UBound(CashbankArr, 2)
                    pms.DispRecord(Bd, Bh) = CashbankArr(Bd, Bh)
                Next Bh
            Next Bd
            ' The key is set on the new form, after its grid is filled, in the new-window branch.
            txtdate.SetAnalyticsReportKey("Territory_Performance_MonthlyHqtrWisePerformance")
            CType(frmobject.MSHFlexGrid1, System.Windows.Forms.Control).Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = pmt2.TerritoryPerHeadQtr_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            CashbankArr = pms.retval2.Item("2")
            For Bd = LBound(CashbankArr, 1) To UBound(CashbankArr, 1)
                For Bh = LBound(CashbankArr, 2) To UBound(CashbankArr, 2)
                    pms.DispRecord(Bd, Bh) = CashbankArr(Bd, Bh)
                Next Bh
            Next Bd
            ' In the reuse branch the same key is set on this form instead.
            SetAnalyticsReportKey("Territory_Performance_MonthlyHqtrWisePerformance")
            CType(Me.MSHFlexGrid1, System.Windows.Forms.Control).Focus()
        End If
        dispstack = pms.retval2.Item("1")
        Dim st As Integer, part() As String
        st = pms.retval2.Item("1")
        part = Split(pms.DispRecord(st, 0), "|PMS|")
        cdt1 = CDate(pms.DispRecord(st, part(1)))
        cdt2 = CDate(pms.DispRecord(st, part(1) + 1))
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, txtdate, Me), 0)
        ' Runs after the display setup and always receives txtdate, whichever branch was taken.
        SetDisplayedAnalyticsReportKey(txtdate, "Territory_Performance_MonthlyHqtrWisePerformance")
    End Sub
    ''' <summary>
    ''' Same flow as the other handlers, calling PastBudgetingProduct_mAIN.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysisterritoryproduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysisterritoryproduct.Click
        On Error Resume Next
        Dim CashbankArr, Bd, Bh As Object
        Dim cdt1, cdt2 As Date
        Dim reply As Double
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim pmt2 As PmsMGTReportNet4.PmsMGTReportNet4
        pmt2 = New PmsMGTReportNet4.PmsMGTReportNet4
        Dim txtdate As Form111New = New Form111New
        Dim frmobject As New Form111New
        If NewWinFlag > 0 Then
            txtdate = frmobject
            pms.retval2 = pmt2.PastBudgetingProduct_mAIN(txtdate, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            CashbankArr = pms.retval2.Item("2")
            For Bd = LBound(CashbankArr, 1) To UBound(CashbankArr, 1)
                For Bh = LBound(CashbankArr, 2) To UBound(CashbankArr, 2)
                    pms.DispRecord(Bd, Bh) = CashbankArr(Bd, Bh)
                Next Bh
            Next Bd
            CType(frmobject.MSHFlexGrid1, System.Windows.Forms.Control).Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' The report writes into this form's grid; its returned array is then copied into
            ' pms.DispRecord below.
            pms.retval2 = pmt2.PastBudgetingProduct_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            CashbankArr = pms.retval2.Item("2")
            For Bd = LBound(CashbankArr, 1) To UBound(CashbankArr, 1)
                For Bh = LBound(CashbankArr, 2) To UBound(CashbankArr, 2)
                    pms.DispRecord(Bd, Bh) = CashbankArr(Bd, Bh)
                Next Bh
            Next Bd
            CType(Me.MSHFlexGrid1, System.Windows.Forms.Control).Focus()
        End If
        dispstack = pms.retval2.Item("1")
        Dim st As Integer, part() As String
        st = pms.retval2.Item("1")
        part = Split(pms.DispRecord(st, 0), "|PMS|")
        ' The start and end dates come from two adjacent columns of the returned row, which the
        ' report places there.
        cdt1 = CDate(pms.DispRecord(st, part(1)))
        cdt2 = CDate(pms.DispRecord(st, part(1) + 1))
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        ' The display is configured last, once the grid data and the global dates are both in
        ' place.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, txtdate, Me), 0)
    End Sub
End Class
