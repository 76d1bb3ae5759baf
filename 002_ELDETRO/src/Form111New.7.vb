' Five menu handlers run a sales-analysis report through a PmsMGTReportNet4 object and load its
' result into this form or into a fresh Form111New window. Each one picks the target form from
' NewWinFlag and calls one report routine. It copies the returned grid array into the shared
' DispRecord buffer and records the returned row index in dispstack. It then reads the period
' dates back out of that row into cdt1 and cdt2 before refreshing the display board. The handlers
' share form-level state (cdt1, cdt2, dispstack, DispRecord, retval2), so the next report starts
' from the dates the previous one left behind.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports MSHierarchicalFlexGridLib
Imports ADODB
Partial Friend Class Form111New
	Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' Builds the MSR overall-performance report and stores the key "MSR_OverallPerformance_MSR" on
    ''' whichever form receives the result.
    ''' </summary>
    Public Sub mnuanalyticalmsr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalyticalmsr.Click
        ' Any statement that raises an error is skipped and execution continues. If the report
        ' returns no usable row, the date reads below fail, and ipdt1 and ipdt2 keep the cdt1 and
        ' cdt2 values copied in on the next lines.
        On Error Resume Next
        Dim retvalarr, i, j As Object
        Dim ipdt1, ipdt2 As Date
        Dim tempArr() As String
        Dim tempdt As Integer
        ipdt1 = cdt1
        ipdt2 = cdt2
        Dim objMp As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim objForm111new As New Form111New
        ' When NewWinFlag > 0, objForm111new is pointed at objSec, so the report, the key and the
        ' focus all go to that one new window.
        Dim objSec As New Form111New
        If NewWinFlag > 0 Then
            objForm111new = objSec
            ' The report routine receives the target form and the shared DispRecord and dispstack.
            ' It returns a collection whose item "2" is a two-dimensional array and whose item "1"
            ' is a row index into it.
            retval2 = objMp.SalesAnalysisMsr_Main(objForm111new, ADOStrcnn, UseReportDateUniv, ipdt1, ipdt2, dispstack, DispRecord, LoginOperator _
                , "", "", 0)
            retvalarr = retval2.Item("2")
            ' Copies cell by cell using the returned array's own bounds in both dimensions, so
            ' DispRecord must be at least that large. Cells outside those bounds keep their
            ' previous contents.
            For i = LBound(retvalarr) To UBound(retvalarr)
                For j = LBound(retvalarr, 2) To UBound(retvalarr, 2)
                    DispRecord(i, j) = retvalarr(i, j)
                Next
            Next
            objForm111new.SetAnalyticsReportKey("MSR_OverallPerformance_MSR")

            objSec.MSHFlexGrid1.Focus()
        Else

            ' In the same-window branch, the combo boxes are hidden before the report is drawn on
            ' this form.
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objMp.SalesAnalysisMsr_Main(Me, ADOStrcnn, UseReportDateUniv, ipdt1, ipdt2, dispstack, DispRecord, LoginOperator _
               , "", "", 0)
            retvalarr = retval2.Item("2")
            For i = LBound(retvalarr) To UBound(retvalarr)
                For j = LBound(retvalarr, 2) To UBound(retvalarr, 2)
                    DispRecord(i, j) = retvalarr(i, j)
                Next
            Next
            SetAnalyticsReportKey("MSR_OverallPerformance_MSR")

            MSHFlexGrid1.Focus()

        End If
        ' Item "1" is stored twice: once in dispstack, as the current position for later
        ' navigation, and once in tempdt, as an integer row for the date lookup below.
        dispstack = retval2.Item("1")
        tempdt = retval2.Item("1")
        ' Column 0 of that row holds text split on "|PMS|", and the part after the first marker is
        ' a column number. For example, "x|PMS|3" makes the next two lines read the dates from
        ' DispRecord(row, 3) and DispRecord(row, 4).
        tempArr = Split(DispRecord(tempdt, 0), "|PMS|")
        ' With Option Strict Off, the string column number is converted implicitly, so tempArr(1)
        ' + 1 gives the numeric next column rather than a concatenated string.
        ipdt1 = DispRecord(tempdt, tempArr(1))
        ipdt2 = DispRecord(tempdt, tempArr(1) + 1)
        ' Writing the dates back to cdt1 and cdt2 makes the next report start from the period this
        ' report actually used.
        cdt1 = ipdt1
        cdt2 = ipdt2
        ' Refreshes the display board on the form that actually holds the data: the new window
        ' when NewWinFlag > 0, otherwise this form.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, objForm111new, Me), 0)
        SetDisplayedAnalyticsReportKey(objForm111new, "MSR_OverallPerformance_MSR")
    End Sub
    ''' <summary>
    ''' Runs the overall-performance report for all parties with the key
    ''' "Management_OverallPerformance_PartyAll". Unlike the other handlers, it passes cdt1 and cdt2
    ''' to the report routine directly instead of the local copies.
    ''' </summary>
    Public Sub mnuanalyticaloverallall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalyticaloverallall.Click
        On Error Resume Next
        Dim retvalarr, i, j As Object
        Dim ipdt1, ipdt2 As Date
        Dim tempArr() As String
        Dim tempdt As Integer
        ipdt1 = cdt1
        ipdt2 = cdt2
        Dim objMp As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim objForm111new As New Form111New
        Dim objSec As New Form111New
        If NewWinFlag > 0 Then
            objForm111new = objSec
            retval2 = objMp.SalesAnalysis_Main(objForm111new, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, dispstack, DispRecord, LoginOperator _
               , "", "", 0)
            retvalarr = retval2.Item("2")
            For i = LBound(retvalarr) To UBound(retvalarr)
                For j = LBound(retvalarr, 2) To UBound(retvalarr, 2)
                    DispRecord(i, j) = retvalarr(i, j)
                Next
            Next
            objForm111new.SetAnalyticsReportKey("Management_OverallPerformance_PartyAll")

            objSec.MSHFlexGrid1.Focus()
        Else
            ' This handler clears the form through Form11Clear(Nothing) and hides only Combo2,
            ' while the other same-window branches call Form111Clear() and hide both combos.
            Form11Clear(Nothing)
            Combo2.Visible = False
            retval2 = objMp.SalesAnalysis_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, dispstack, DispRecord, LoginOperator _
               , "", "", 0)
            retvalarr = retval2.Item("2")
            For i = LBound(retvalarr) To UBound(retvalarr)
                For j = LBound(retvalarr, 2) To UBound(retvalarr, 2)
                    DispRecord(i, j) = retvalarr(i, j)
                Next
            Next
            SetAnalyticsReportKey("Management_OverallPerformance_PartyAll")

            MSHFlexGrid1.Focus()
        End If
        ' Same date recovery as the MSR handler: row dispstack, column 0 names the column holding
        ' the start date, and the following column holds the end date.
        dispstack = retval2.Item("1")
        tempdt = retval2.Item("1")
        tempArr = Split(DispRecord(tempdt, 0), "|PMS|")
        ipdt1 = DispRecord(tempdt, tempArr(1))
        ipdt2 = DispRecord(tempdt, tempArr(1) + 1)
        cdt1 = ipdt1
        cdt2 = ipdt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, objForm111new, Me), 0)
        SetDisplayedAnalyticsReportKey(objForm111new, "Management_OverallPerformance_PartyAll")
    End Sub
    ''' <summary>
    ''' Runs the ASM overall-performance report and stores the key
    ''' "Management_OverallPerformance_ASM" on whichever form receives the result.
    ''' </summary>
    Public Sub mnuanalyticaloverallasm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalyticaloverallasm.Click
        On Error Resume Next
        Dim retvalarr, i, j As Object
        Dim ipdt1, ipdt2 As Date
        Dim tempArr() As String
        Dim tempdt As Integer
        ipdt1 = cdt1
        ipdt2 = cdt2
        Dim objMp As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim objForm111new As New Form111New
        Dim objSec As New Form111New
        If NewWinFlag > 0 Then
            objForm111new = objSec
            retval2 = objMp.SalesAnalysisAsm_Main(objForm111new, ADOStrcnn, UseReportDateUniv, ipdt1, ipdt2, dispstack, DispRecord, LoginOperator _
               , "", "", 0)
            retvalarr = retval2.Item("2")
            For i = LBound(retvalarr) To UBound(retvalarr)
                For j = LBound(retvalarr, 2) To UBound(retvalarr, 2)
                    DispRecord(i, j) = retvalarr(i, j)
                Next
            Next
            objForm111new.SetAnalyticsReportKey("Management_OverallPerformance_ASM")

            objSec.MSHFlexGrid1.Focus()
        Else
            ' Clears the current grid and hides both combos before this form is reused for the new
            ' report.
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objMp.SalesAnalysisAsm_Main(Me, ADOStrcnn, UseReportDateUniv, ipdt1, ipdt2, dispstack, DispRecord, LoginOperator _
              , "", "", 0)
            retvalarr = retval2.Item("2")
            For i = LBound(retvalarr) To UBound(retvalarr)
                For j = LBound(retvalarr, 2) To UBound(retvalarr, 2)
                    DispRecord(i, j) = retvalarr(i, j)
                Next
            Next
            SetAnalyticsReportKey("Management_OverallPerformance_ASM")

            MSHFlexGrid1.Focus()
        End If
        ' The date column is found from the "|PMS|" text in column 0, so the report must write
        ' that text into the returned row for cdt1 and cdt2 to move.
        dispstack = retval2.Item("1")
        tempdt = retval2.Item("1")
        tempArr = Split(DispRecord(tempdt, 0), "|PMS|")
        ipdt1 = DispRecord(tempdt, tempArr(1))
        ipdt2 = DispRecord(tempdt, tempArr(1) + 1)
        cdt1 = ipdt1
        cdt2 = ipdt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, objForm111new, Me), 0)
        SetDisplayedAnalyticsReportKey(objForm111new, "Management_OverallPerformance_ASM")
    End Sub
    ''' <summary>
    ''' Runs the RSM overall-performance report with the key "Management_OverallPerformance_RSM";
    ''' otherwise it follows the same steps as the ASM handler.
    ''' </summary>
    Public Sub mnuanalyticalrsm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalyticalrsm.Click
        On Error Resume Next
        Dim retvalarr, i, j As Object
        Dim ipdt1, ipdt2 As Date
        Dim tempArr() As String
        Dim tempdt As Integer
        ipdt1 = cdt1
        ipdt2 = cdt2
        Dim objMp As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim objForm111new As New Form111New
        Dim objSec As New Form111New
        If NewWinFlag > 0 Then
            objForm111new = objSec
            retval2 = objMp.SalesAnalysisRsm_Main(objForm111new, ADOStrcnn, UseReportDateUniv, ipdt1, ipdt2, dispstack, DispRecord, LoginOperator _
               , "", "", 0)
            retvalarr = retval2.Item("2")
            For i = LBound(retvalarr) To UBound(retvalarr)
                For j = LBound(retvalarr, 2) To UBound(retvalarr, 2)
                    DispRecord(i, j) = retvalarr(i, j)
                Next
            Next
            objForm111new.SetAnalyticsReportKey("Management_OverallPerformance_RSM")

            objSec.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objMp.SalesAnalysisRsm_Main(Me, ADOStrcnn, UseReportDateUniv, ipdt1, ipdt2, dispstack, DispRecord, LoginOperator _
              , "", "", 0)
            retvalarr = retval2.Item("2")
            For i = LBound(retvalarr) To UBound(retvalarr)
                For j = LBound(retvalarr, 2) To UBound(retvalarr, 2)
                    DispRecord(i, j) = retvalarr(i, j)
                Next
            Next
            SetAnalyticsReportKey("Management_OverallPerformance_RSM")

            MSHFlexGrid1.Focus()
        End If
        ' Records the returned row as the new display position and reuses it to pull the period
        ' dates into cdt1 and cdt2.
        dispstack = retval2.Item("1")
        tempdt = retval2.Item("1")
        tempArr = Split(DispRecord(tempdt, 0), "|PMS|")
        ipdt1 = DispRecord(tempdt, tempArr(1))
        ipdt2 = DispRecord(tempdt, tempArr(1) + 1)
        cdt1 = ipdt1
        cdt2 = ipdt2
        ' The board is refreshed only after cdt1 and cdt2 are updated, so it shows the period just
        ' reported.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, objForm111new, Me), 0)
        SetDisplayedAnalyticsReportKey(objForm111new, "Management_OverallPerformance_RSM")
    End Sub
    ''' <summary>
    ''' Runs the product-wise sales report through MR_SaleReportProductWise_Main. It is the only
    ''' handler here that sets no analytics report key on either form.
    ''' </summary>
    Public Sub mnuasmrsmdsmwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuasmrsmdsmwise.Click
        On Error Resume Next
        Dim retvalarr, i, j As Object
        Dim ipdt1, ipdt2 As Date
        Dim tempArr() As String
        Dim tempdt As Integer
        ipdt1 = cdt1
        ipdt2 = cdt2
        Dim objMp As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim objForm111new As New Form111New
        Dim objSec As New Form111New
        ''Calling the correct option to generate the report
        If NewWinFlag > 0 Then
            objForm111new = objSec
            ' The new window receives the report, and its grid gets the focus, but no key is
            ' stored on it.
            retval2 = objMp.MR_SaleReportProductWise_Main(objForm111new, ADOStrcnn, UseReportDateUniv, ipdt1, ipdt2, dispstack, DispRecord, LoginOperator _
                , "", "", 0)
            retvalarr = retval2.Item("2")
            For i = LBound(retvalarr) To UBound(retvalarr)
                For j = LBound(retvalarr, 2) To UBound(retvalarr, 2)
                    DispRecord(i, j) = retvalarr(i, j)
                Next
            Next
            objSec.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objMp.MR_SaleReportProductWise_Main(Me, ADOStrcnn, UseReportDateUniv, ipdt1, ipdt2, dispstack, DispRecord, LoginOperator _
                , "", "", 0)
            retvalarr = retval2.Item("2")
            For i = LBound(retvalarr) To UBound(retvalarr)
                For j = LBound(retvalarr, 2) To UBound(retvalarr, 2)
                    DispRecord(i, j) = retvalarr(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The same "|PMS|" marker and column-pair layout is expected in this report's returned
        ' row, so the date recovery is identical to the other handlers.
        dispstack = retval2.Item("1")
        tempdt = retval2.Item("1")
        tempArr = Split(DispRecord(tempdt, 0), "|PMS|")

        ipdt1 = DispRecord(tempdt, tempArr(1))
        ipdt2 = DispRecord(tempdt, tempArr(1) + 1)
        cdt1 = ipdt1
        cdt2 = ipdt2
        ' No displayed-report key is recorded after the board refresh in this handler, unlike the
        ' four handlers above.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, objForm111new, Me), 0)
    End Sub
End Class
