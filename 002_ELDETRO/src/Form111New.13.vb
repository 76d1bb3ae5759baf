' Menu handlers that run one of five sales-analysis reports from the PmsMGTReportNet4 library over
' the date range held in pms.cdt1 and pms.cdt2, then refresh the display. Each handler either
' reuses this form, clearing it and hiding Combo1 and Combo2, or, when NewWinFlag is positive,
' sends the report to a newly created Form111New. The report call's result is read by the keys "1"
' and "2": "2" is a two-dimensional table copied cell by cell into the shared DispRecord array,
' and "1" becomes the new dispstack level and the DispRecord row to read back. That row's first
' cell names the column holding the report's start date, with the end date in the next column, and
' both are written back to pms.cdt1 and pms.cdt2 so the next report starts from them. Finally
' JK_SettingDisplayBoard is called on whichever form received the report.
Imports AxMSHierarchicalFlexGridLib

Partial Friend Class Form111New
	Inherits System.Windows.Forms.Form
	Implements IAnalyticsReportHost
	
    ''' <summary>
    ''' Runs SalesAnalysisMsrProduct_Main; the other four handlers repeat exactly these steps with a
    ''' different report method, so a change to the flow has to be made in all five.
    ''' </summary>
    Public Sub mnumgtcriticaloverallbyprodmsr_Click(eventSender As Object, eventArgs As EventArgs) Handles mnumgtcriticaloverallbyprodmsr.Click
        ' Any failing statement is skipped silently: a table cell beyond DispRecord's bounds drops
        ' only that cell, and a malformed first cell leaves the dates unchanged in the steps
        ' below.
        On Error Resume Next
        Dim rptarray As Object
        Dim i, j As Object
        Dim dt1, dt2 As Date
        ' The starting range comes from the shared pms dates, which this handler overwrites at the
        ' end, so successive reports chain their ranges.
        dt1 = pms.cdt1
        dt2 = pms.cdt2
        Dim MGTReportDll As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim frm111BNew = New Form111New
        Dim frm111ANew = New Form111New

        If NewWinFlag > 0 Then

            ' After this assignment both variables refer to the same new form, which is the one
            ' given to the report, focused, and passed to the display board.
            frm111BNew = frm111ANew
            retval2 = MGTReportDll.SalesAnalysisMsrProduct_Main(frm111BNew, pms.ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            rptarray = retval2("2")
            ' Copies the returned table using its own bounds in both dimensions; DispRecord must
            ' be at least that large, and cells outside the table keep whatever they held before.
            For i = LBound(rptarray) To UBound(rptarray)
                For j = LBound(rptarray, 2) To UBound(rptarray, 2)
                    DispRecord(i, j) = rptarray(i, j)
                Next
            Next
            frm111ANew.MSHFlexGrid1.Focus()
        Else
            ' When reusing this form, clear it first so rows from the previous report do not
            ' remain.
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = MGTReportDll.SalesAnalysisMsrProduct_Main(Me, pms.ADOStrcnn, UseReportDateUniv, dt1, dt2,
                                                                    dispstack, DispRecord, LoginOperator, "", "", 0)
            rptarray = retval2("2")
            For i = LBound(rptarray) To UBound(rptarray)
                For j = LBound(rptarray, 2) To UBound(rptarray, 2)
                    DispRecord(i, j) = rptarray(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Key "1" is stored for the next report call and also converted to an Integer to pick the
        ' DispRecord row describing this report.
        dispstack = retval2("1")
        Dim di As Integer
        di = retval2("1")

        Dim torec1() As String
        ' The row's first cell is split on "|PMS|" and element 1 is a column number; for example
        ' "x|PMS|5" gives "5", and "5" + 1 is added numerically to 6, so the start date is read
        ' from column 5 and the end date from column 6.
        torec1 = Split(DispRecord(di, 0), "|PMS|")
        dt1 = DispRecord(di, torec1(1))
        dt2 = DispRecord(di, torec1(1) + 1)
        ' Writing back makes the range of this report the default for the next one.
        pms.cdt1 = dt1
        pms.cdt2 = dt2
        ' Passes the form that received the report, matching the branch taken above.
        Call JK_SettingDisplayBoard(IIf((NewWinFlag > 0), frm111ANew, Me), 0)
    End Sub
    ''' <summary>
    ''' Same flow as the handler above, running SalesAnalysisRsmProduct_Main.
    ''' </summary>
    Public Sub mnumgtcriticaloverallbyprodrsm_Click(eventSender As Object, eventArgs As EventArgs) Handles mnumgtcriticaloverallbyprodrsm.Click
        On Error Resume Next
        Dim rptarray As Object
        Dim i, j As Object
        Dim dt1, dt2 As Date
        dt1 = pms.cdt1
        dt2 = pms.cdt2
        Dim MGTReportDll As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim frm111BNew = New Form111New
        Dim frm111ANew = New Form111New

        If NewWinFlag > 0 Then

            frm111BNew = frm111ANew
            retval2 = MGTReportDll.SalesAnalysisRsmProduct_Main(frm111BNew, pms.ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            rptarray = retval2("2")
            For i = LBound(rptarray) To UBound(rptarray)
                For j = LBound(rptarray, 2) To UBound(rptarray, 2)
                    DispRecord(i, j) = rptarray(i, j)
                Next
            Next
            frm111ANew.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = MGTReportDll.SalesAnalysisRsmProduct_Main(Me, pms.ADOStrcnn, UseReportDateUniv, dt1, dt2,
                                                                    dispstack, DispRecord, LoginOperator, "", "", 0)
            rptarray = retval2("2")
            For i = LBound(rptarray) To UBound(rptarray)
                For j = LBound(rptarray, 2) To UBound(rptarray, 2)
                    DispRecord(i, j) = rptarray(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")
        Dim di As Integer
        di = retval2("1")

        Dim torec1() As String
        torec1 = Split(DispRecord(di, 0), "|PMS|")
        ' If the first cell has no "|PMS|", torec1(1) is out of range, both assignments are
        ' skipped, and dt1 and dt2 keep the values they held after the report call.
        dt1 = DispRecord(di, torec1(1))
        dt2 = DispRecord(di, torec1(1) + 1)
        pms.cdt1 = dt1
        pms.cdt2 = dt2
        Call JK_SettingDisplayBoard(IIf((NewWinFlag > 0), frm111ANew, Me), 0)
    End Sub
    ''' <summary>
    ''' Same flow, running AsmSaleReportProd_Main.
    ''' </summary>
    Public Sub mnumgtcriticalprodasm_Click(eventSender As Object, eventArgs As EventArgs)
        On Error Resume Next
        Dim rptarray As Object
        Dim i, j As Object
        Dim dt1, dt2 As Date
        dt1 = pms.cdt1
        dt2 = pms.cdt2
        Dim MGTReportDll As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim frm111BNew = New Form111New
        Dim frm111ANew = New Form111New

        If NewWinFlag > 0 Then

            frm111BNew = frm111ANew
            retval2 = MGTReportDll.AsmSaleReportProd_Main(frm111BNew, pms.ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            rptarray = retval2("2")
            For i = LBound(rptarray) To UBound(rptarray)
                For j = LBound(rptarray, 2) To UBound(rptarray, 2)
                    DispRecord(i, j) = rptarray(i, j)
                Next
            Next
            frm111ANew.MSHFlexGrid1.Focus()
        Else
            ' Clearing happens before the report call, so the report fills an empty form.
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = MGTReportDll.AsmSaleReportProd_Main(Me, pms.ADOStrcnn, UseReportDateUniv, dt1, dt2,
                                                                    dispstack, DispRecord, LoginOperator, "", "", 0)
            rptarray = retval2("2")
            For i = LBound(rptarray) To UBound(rptarray)
                For j = LBound(rptarray, 2) To UBound(rptarray, 2)
                    DispRecord(i, j) = rptarray(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")
        Dim di As Integer
        di = retval2("1")

        Dim torec1() As String
        torec1 = Split(DispRecord(di, 0), "|PMS|")
        dt1 = DispRecord(di, torec1(1))
        dt2 = DispRecord(di, torec1(1) + 1)
        pms.cdt1 = dt1
        pms.cdt2 = dt2
        Call JK_SettingDisplayBoard(IIf((NewWinFlag > 0), frm111ANew, Me), 0)
    End Sub
    ''' <summary>
    ''' Same flow, running DsmSaleReportNew_Main.
    ''' </summary>
    Sub mnumgtcriticalproddsm_Click(eventSender As Object, eventArgs As EventArgs)
        On Error Resume Next
        Dim rptarray As Object
        Dim i, j As Object
        Dim dt1, dt2 As Date
        dt1 = pms.cdt1
        dt2 = pms.cdt2
        Dim MGTReportDll As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim frm111BNew = New Form111New
        Dim frm111ANew = New Form111New

        If NewWinFlag > 0 Then

            frm111BNew = frm111ANew
            retval2 = MGTReportDll.DsmSaleReportNew_Main(frm111BNew, pms.ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            rptarray = retval2("2")
            For i = LBound(rptarray) To UBound(rptarray)
                For j = LBound(rptarray, 2) To UBound(rptarray, 2)
                    DispRecord(i, j) = rptarray(i, j)
                Next
            Next
            frm111ANew.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = MGTReportDll.DsmSaleReportNew_Main(Me, pms.ADOStrcnn, UseReportDateUniv, dt1, dt2,
                                                                    dispstack, DispRecord, LoginOperator, "", "", 0)
            rptarray = retval2("2")
            For i = LBound(rptarray) To UBound(rptarray)
                For j = LBound(rptarray, 2) To UBound(rptarray, 2)
                    DispRecord(i, j) = rptarray(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' dispstack was passed into the report call with its previous level and is replaced here
        ' by the level the call returned.
        dispstack = retval2("1")
        Dim di As Integer
        di = retval2("1")

        Dim torec1() As String
        torec1 = Split(DispRecord(di, 0), "|PMS|")
        dt1 = DispRecord(di, torec1(1))
        dt2 = DispRecord(di, torec1(1) + 1)
        pms.cdt1 = dt1
        pms.cdt2 = dt2
        Call JK_SettingDisplayBoard(IIf((NewWinFlag > 0), frm111ANew, Me), 0)
    End Sub
    ''' <summary>
    ''' Same flow, running MsrSaleReportNew_main.
    ''' </summary>
    Public Sub mnumgtcriticalprodmsr_Click(eventSender As Object, eventArgs As EventArgs)
        On Error Resume Next
        Dim rptarray As Object
        Dim i, j As Object
        Dim dt1, dt2 As Date
        dt1 = pms.cdt1
        dt2 = pms.cdt2
        Dim MGTReportDll As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim frm111BNew = New Form111New
        Dim frm111ANew = New Form111New

        If NewWinFlag > 0 Then

            frm111BNew = frm111ANew
            retval2 = MGTReportDll.MsrSaleReportNew_main(frm111BNew, pms.ADOStrcnn, UseReportDateUniv, dt1, dt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            rptarray = retval2("2")
            For i = LBound(rptarray) To UBound(rptarray)
                For j = LBound(rptarray, 2) To UBound(rptarray, 2)
                    DispRecord(i, j) = rptarray(i, j)
                Next
            Next
            frm111ANew.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' Me is passed as the target form together with the current dispstack and DispRecord,
            ' and the table under key "2" is copied back into DispRecord below.
            retval2 = MGTReportDll.MsrSaleReportNew_main(Me, pms.ADOStrcnn, UseReportDateUniv, dt1, dt2,
                                                                    dispstack, DispRecord, LoginOperator, "", "", 0)
            rptarray = retval2("2")
            For i = LBound(rptarray) To UBound(rptarray)
                For j = LBound(rptarray, 2) To UBound(rptarray, 2)
                    DispRecord(i, j) = rptarray(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")
        Dim di As Integer
        di = retval2("1")

        Dim torec1() As String
        torec1 = Split(DispRecord(di, 0), "|PMS|")
        ' Both dates are read from the same row di, in adjacent columns.
        dt1 = DispRecord(di, torec1(1))
        dt2 = DispRecord(di, torec1(1) + 1)
        pms.cdt1 = dt1
        pms.cdt2 = dt2
        Call JK_SettingDisplayBoard(IIf((NewWinFlag > 0), frm111ANew, Me), 0)
    End Sub
End Class
