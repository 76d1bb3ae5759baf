' Menu handlers on Form111 that run management reports through a DorlelioMGTReportNet4 instance
' and show them either in a newly created Form111 or in the current one, chosen by NewWinFlag.
' Each handler copies the shared date range cdt1/cdt2 into locals and passes them with ADOStrcnn,
' dispstack and DispRecord to a report method. Four of the handlers take a result back, copy its
' table into DispRecord, and use its "1" item as both the new dispstack and the row whose stored
' dates become the new cdt1/cdt2. Each handler calls JK_SettingDisplayBoard(Me, 0) last, after
' that range has been written back.
Option Strict Off
Option Explicit On

Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop
Partial Friend Class Form111
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the monthly HQ-wise sale credit detail report and then moves the shared date range to
    ''' the dates stored in the row the report returns.
    ''' </summary>
    Sub mnuterranalysisTgtmonthlyhqtr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterranalysisTgtmonthlyhqtr.Click
        ' Every failing statement is skipped silently. For example, if the split below gives fewer
        ' than two fields, fcdt1 and fcdt2 keep the values they held before and are still written
        ' back to cdt1/cdt2.
        On Error Resume Next
        Dim TDListArr As Object, rcnt As Object, clcnt As Object
        ' VB.NET gives both variables the Date type. They are working copies, so cdt1/cdt2 change
        ' only at the end of the handler.
        Dim fcdt1, fcdt2 As Date
        fcdt1 = cdt1
        fcdt2 = cdt2

        Dim MgtRpt As New DorlelioMGTReportNet4.DorlelioMGTReportNet4
        Dim AForm As New Form111
        ' The local named Form111 hides the class name inside this method, so Form111.MSHFlexGrid1
        ' below refers to this new instance and not to the current window. Both objects are
        ' created on every click, whichever branch runs.
        Dim Form111 As New Form111
        Dim splval() As String
        Dim pcnt As Integer
        If NewWinFlag > 0 Then 'New Window
            AForm = Form111
            ' The report is built into the new instance, but it still uses the shared dispstack
            ' and DispRecord that this window uses.
            retval2 = MgtRpt.SK_SaleCreditDetailMonthlyHQRWise_main(AForm, ADOStrcnn, UseReportDateUniv, fcdt1, fcdt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            ' Item "2" is read as a two-dimensional array. It is copied cell by cell over its own
            ' bounds, so DispRecord must already cover those bounds. Any out-of-range cell is
            ' skipped by the error handler.
            TDListArr = retval2.Item("2")
            For rcnt = LBound(TDListArr, 1) To UBound(TDListArr, 1) Step 1
                For clcnt = LBound(TDListArr, 2) To UBound(TDListArr, 2) Step 1
                    DispRecord(rcnt, clcnt) = TDListArr(rcnt, clcnt)
                Next
            Next
            Form111.MSHFlexGrid1.Focus()
        Else 'Current display
            ' The current window is cleared and its two combos hidden before the report draws into
            ' Me.
            Form111Clear() 'Clear the form
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = MgtRpt.SK_SaleCreditDetailMonthlyHQRWise_main(Me, ADOStrcnn, UseReportDateUniv, fcdt1, fcdt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            TDListArr = retval2.Item("2")
            For rcnt = LBound(TDListArr, 1) To UBound(TDListArr, 1) Step 1
                For clcnt = LBound(TDListArr, 2) To UBound(TDListArr, 2) Step 1
                    DispRecord(rcnt, clcnt) = TDListArr(rcnt, clcnt)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The same "1" value becomes the shared stack position and, converted to Integer, the
        ' DispRecord row to read the dates from.
        dispstack = retval2.Item("1")
        pcnt = retval2.Item("1")
        ' Column 0 of the report's row holds fields joined by "|DORLELIO|". The second field is
        ' the column where that report's start date is stored.
        splval = Split(DispRecord(pcnt, 0), "|DORLELIO|")
        ' With Option Strict Off, the string field is converted to a column number. If the field
        ' is "7", the start date comes from column 7.
        fcdt1 = DispRecord(pcnt, splval(1))
        ' The string plus 1 is added as numbers, not joined as text, so "7" gives column 8 for the
        ' end date, the cell right after the start date.
        fcdt2 = DispRecord(pcnt, splval(1) + 1)
        cdt1 = fcdt1 : cdt2 = fcdt2
        ' This runs on Me even when the report went to a new window.
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Runs the month-cycle sale report. Unlike the other handlers, it uses no returned table or
    ''' row. cdt1/cdt2 get fcdt1/fcdt2 as they stand after the report call.
    ''' </summary>
    Sub mnuterrhqtrbudget_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrhqtrbudget.Click
        On Error Resume Next
        Dim fcdt1, fcdt2 As Date
        fcdt1 = cdt1
        fcdt2 = cdt2

        Dim MgtRpt As New DorlelioMGTReportNet4.DorlelioMGTReportNet4
        Dim AForm As New Form111
        Dim Form111 As New Form111
        If NewWinFlag > 0 Then 'New window
            AForm = Form111
            ' The return value of this call is not kept, so dispstack and DispRecord change only
            ' through whatever the call itself does to them.
            MgtRpt.SK_MonthCycleSaleReport(AForm, ADOStrcnn, UseReportDateUniv, fcdt1, fcdt2, dispstack, DispRecord, LoginOperator)
            Form111.MSHFlexGrid1.Focus()
        Else 'Current Display
            Form111Clear() 'Clear form
            Combo1.Visible = False
            Combo2.Visible = False
            MgtRpt.SK_MonthCycleSaleReport(Me, ADOStrcnn, UseReportDateUniv, fcdt1, fcdt2, dispstack, DispRecord, LoginOperator)
            MSHFlexGrid1.Focus()
        End If
        ' No date row is read here, so the range written back comes only from the local copies.
        cdt1 = fcdt1 : cdt2 = fcdt2
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Follows the same flow as the HQ-wise handler above, using K_Disp_ReportSAMPLEB_mAIN with
    ''' empty strings and 0 for its last three arguments.
    ''' </summary>
    Sub mnuterritorycriticalanalysisByBillMgt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysisByBillMgt.Click
        On Error Resume Next
        Dim TDListArr As Object, rcnt As Object, clcnt As Object
        Dim fcdt1, fcdt2 As Date
        fcdt1 = cdt1
        fcdt2 = cdt2

        Dim MgtRpt As New DorlelioMGTReportNet4.DorlelioMGTReportNet4
        Dim AForm As New Form111
        Dim Form111 As New Form111
        Dim splval() As String
        Dim pcnt As Integer
        If NewWinFlag > 0 Then 'New Window
            AForm = Form111
            retval2 = MgtRpt.K_Disp_ReportSAMPLEB_mAIN(AForm, ADOStrcnn, UseReportDateUniv, fcdt1, fcdt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            TDListArr = retval2.Item("2")
            For rcnt = LBound(TDListArr, 1) To UBound(TDListArr, 1) Step 1
                For clcnt = LBound(TDListArr, 2) To UBound(TDListArr, 2) Step 1
                    DispRecord(rcnt, clcnt) = TDListArr(rcnt, clcnt)
                Next
            Next
            Form111.MSHFlexGrid1.Focus()
        Else 'Current display
            Form111Clear() 'Clear the form
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = MgtRpt.K_Disp_ReportSAMPLEB_mAIN(Me, ADOStrcnn, UseReportDateUniv, fcdt1, fcdt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            TDListArr = retval2.Item("2")
            For rcnt = LBound(TDListArr, 1) To UBound(TDListArr, 1) Step 1
                For clcnt = LBound(TDListArr, 2) To UBound(TDListArr, 2) Step 1
                    DispRecord(rcnt, clcnt) = TDListArr(rcnt, clcnt)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' The report's "1" item is both stored as the display stack and used as the row index for
        ' the date lookup that follows.
        dispstack = retval2.Item("1")
        pcnt = retval2.Item("1")
        ' Column 0 of that row must hold at least two "|DORLELIO|"-separated fields. Otherwise,
        ' the next two reads fail silently and the previous range is kept.
        splval = Split(DispRecord(pcnt, 0), "|DORLELIO|")
        fcdt1 = DispRecord(pcnt, splval(1))
        fcdt2 = DispRecord(pcnt, splval(1) + 1)
        cdt1 = fcdt1 : cdt2 = fcdt2
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Runs K_Disp_ReportSAMPLEP_mAIN through the same flow: pick the window, copy the returned
    ''' table into DispRecord, then take the new range from the returned row.
    ''' </summary>
    Sub mnuterritorycriticalanalysisByProdMgt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysisByProdMgt.Click
        On Error Resume Next
        Dim TDListArr As Object, rcnt As Object, clcnt As Object
        Dim fcdt1, fcdt2 As Date
        fcdt1 = cdt1
        fcdt2 = cdt2

        Dim MgtRpt As New DorlelioMGTReportNet4.DorlelioMGTReportNet4
        Dim AForm As New Form111
        Dim Form111 As New Form111
        Dim splval() As String
        Dim pcnt As Integer
        If NewWinFlag > 0 Then 'New Window
            AForm = Form111
            retval2 = MgtRpt.K_Disp_ReportSAMPLEP_mAIN(AForm, ADOStrcnn, UseReportDateUniv, fcdt1, fcdt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            TDListArr = retval2.Item("2")
            For rcnt = LBound(TDListArr, 1) To UBound(TDListArr, 1) Step 1
                For clcnt = LBound(TDListArr, 2) To UBound(TDListArr, 2) Step 1
                    DispRecord(rcnt, clcnt) = TDListArr(rcnt, clcnt)
                Next
            Next
            Form111.MSHFlexGrid1.Focus()
        Else 'Current display
            Form111Clear() 'Clear the form
            Combo1.Visible = False
            Combo2.Visible = False
            ' The current-window branch passes Me, so this report replaces what this form was
            ' showing.
            retval2 = MgtRpt.K_Disp_ReportSAMPLEP_mAIN(Me, ADOStrcnn, UseReportDateUniv, fcdt1, fcdt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            TDListArr = retval2.Item("2")
            For rcnt = LBound(TDListArr, 1) To UBound(TDListArr, 1) Step 1
                For clcnt = LBound(TDListArr, 2) To UBound(TDListArr, 2) Step 1
                    DispRecord(rcnt, clcnt) = TDListArr(rcnt, clcnt)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        dispstack = retval2.Item("1")
        pcnt = retval2.Item("1")
        splval = Split(DispRecord(pcnt, 0), "|DORLELIO|")
        ' The start date comes from the column named in field 1 of column 0, and the end date from
        ' the next column.
        fcdt1 = DispRecord(pcnt, splval(1))
        fcdt2 = DispRecord(pcnt, splval(1) + 1)
        cdt1 = fcdt1 : cdt2 = fcdt2
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Runs AreaProdCompReport_mAIN in the new or the current window, then copies its table and
    ''' date row exactly as the handlers above do.
    ''' </summary>
    Sub mnuterritorycriticalanalysiscomparea_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysiscomparea.Click
        On Error Resume Next
        Dim TDListArr As Object, rcnt As Object, clcnt As Object
        Dim fcdt1, fcdt2 As Date
        fcdt1 = cdt1
        fcdt2 = cdt2

        Dim MgtRpt As New DorlelioMGTReportNet4.DorlelioMGTReportNet4
        Dim AForm As New Form111
        Dim Form111 As New Form111
        Dim splval() As String
        Dim pcnt As Integer
        If NewWinFlag > 0 Then 'New Window
            AForm = Form111
            retval2 = MgtRpt.AreaProdCompReport_mAIN(AForm, ADOStrcnn, UseReportDateUniv, fcdt1, fcdt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            TDListArr = retval2.Item("2")
            For rcnt = LBound(TDListArr, 1) To UBound(TDListArr, 1) Step 1
                For clcnt = LBound(TDListArr, 2) To UBound(TDListArr, 2) Step 1
                    DispRecord(rcnt, clcnt) = TDListArr(rcnt, clcnt)
                Next
            Next
            Form111.MSHFlexGrid1.Focus()
        Else 'Current display
            Form111Clear() 'Clear the form
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = MgtRpt.AreaProdCompReport_mAIN(Me, ADOStrcnn, UseReportDateUniv, fcdt1, fcdt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            TDListArr = retval2.Item("2")
            For rcnt = LBound(TDListArr, 1) To UBound(TDListArr, 1) Step 1
                For clcnt = LBound(TDListArr, 2) To UBound(TDListArr, 2) Step 1
                    DispRecord(rcnt, clcnt) = TDListArr(rcnt, clcnt)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' dispstack is only set after the table copy, so the row it points to is read from the
        ' updated DispRecord.
        dispstack = retval2.Item("1")
        pcnt = retval2.Item("1")
        splval = Split(DispRecord(pcnt, 0), "|DORLELIO|")
        fcdt1 = DispRecord(pcnt, splval(1))
        fcdt2 = DispRecord(pcnt, splval(1) + 1)
        cdt1 = fcdt1 : cdt2 = fcdt2
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Runs DistrictProdCompReport_mAIN the same way. It differs from the area comparison handler
    ''' only in the report method it calls.
    ''' </summary>
    Sub mnuterritorycriticalanalysiscomphead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysiscomphead.Click
        On Error Resume Next
        Dim TDListArr As Object, rcnt As Object, clcnt As Object
        Dim fcdt1, fcdt2 As Date
        fcdt1 = cdt1
        fcdt2 = cdt2

        Dim MgtRpt As New DorlelioMGTReportNet4.DorlelioMGTReportNet4
        Dim AForm As New Form111
        Dim Form111 As New Form111
        Dim splval() As String
        Dim pcnt As Integer
        If NewWinFlag > 0 Then 'New Window
            AForm = Form111
            retval2 = MgtRpt.DistrictProdCompReport_mAIN(AForm, ADOStrcnn, UseReportDateUniv, fcdt1, fcdt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            TDListArr = retval2.Item("2")
            For rcnt = LBound(TDListArr, 1) To UBound(TDListArr, 1) Step 1
                For clcnt = LBound(TDListArr, 2) To UBound(TDListArr, 2) Step 1
                    DispRecord(rcnt, clcnt) = TDListArr(rcnt, clcnt)
                Next
            Next
            Form111.MSHFlexGrid1.Focus()
        Else 'Current display
            Form111Clear() 'Clear the form
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = MgtRpt.DistrictProdCompReport_mAIN(Me, ADOStrcnn, UseReportDateUniv, fcdt1, fcdt2, dispstack, DispRecord, LoginOperator, "", "", 0)
            TDListArr = retval2.Item("2")
            ' Copies over the returned array's own bounds for both dimensions, so tables with
            ' different sizes or lower bounds are handled without changing the loop.
            For rcnt = LBound(TDListArr, 1) To UBound(TDListArr, 1) Step 1
                For clcnt = LBound(TDListArr, 2) To UBound(TDListArr, 2) Step 1
                    DispRecord(rcnt, clcnt) = TDListArr(rcnt, clcnt)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        dispstack = retval2.Item("1")
        pcnt = retval2.Item("1")
        splval = Split(DispRecord(pcnt, 0), "|DORLELIO|")
        ' The start column and start column plus 1 must hold values that convert to Date. If they
        ' do not, the error handler leaves fcdt1 or fcdt2 unchanged.
        fcdt1 = DispRecord(pcnt, splval(1))
        fcdt2 = DispRecord(pcnt, splval(1) + 1)
        cdt1 = fcdt1 : cdt2 = fcdt2
        ' This runs last, after cdt1/cdt2 have already been set from the selected row.
        JK_SettingDisplayBoard(Me, 0)
    End Sub

End Class
