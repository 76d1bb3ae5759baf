' Menu handlers that run comparison and ledger reports through a report component and then record
' the date range the report settles on. Most handlers pick a target form from NewWinFlag, run the
' report into it, copy the returned grid array into the shared DispRecord table, and then read
' dispstack and a row index from the result. That row's first cell names the column holding the
' from and to dates, which are written back to cdt1 and cdt2 so the next report starts from that
' range. Finally JK_SettingDisplayBoard is called for whichever form received the report.
Imports PmsGuidSourceNet4

Imports System.Management
Imports System.Security.AccessControl
Imports PmsCommonNet4V2
Partial Friend Class Form111New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost
    ''' <summary>
    ''' Runs the all-party comparison report; the same steps recur, with another report call, in the
    ''' area, head, state and invoice ledger handlers below.
    ''' </summary>
    Public Sub mnumonthlyallparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumonthlyallparty.Click
        ' Any failing statement is skipped and the next one runs, so a failed report or lookup
        ' still leaves cdt1, cdt2 and the display settings updated from whatever values the locals
        ' hold.
        On Error Resume Next
        Dim myinvdetaildate As Object
        Dim p As Integer, invdetailrow As Object, invdetailcol As Object
        ' The range starts from the shared cdt1 and cdt2, so each report begins from the range the
        ' previous one left behind.
        Dim fDate As Date = cdt1
        Dim tDate As Date = cdt2
        Dim pmsmgtreport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim pmsmgtreportfrm As New Form111New
        Dim pmsmgtreportfrmaa As New Form111New
        ' A positive NewWinFlag sends the report to a new form instance; otherwise this form is
        ' cleared and reused.
        If NewWinFlag > 0 Then
            ' After this both variables refer to the same instance, so focusing pmsmgtreportfrmaa
            ' and passing pmsmgtreportfrm later both reach the form that received the report.
            pmsmgtreportfrm = pmsmgtreportfrmaa
            retval2 = pmsmgtreport.CompProductWiseSaleReportParty_All_main(pmsmgtreportfrm, ADOStrcnn, UseReportDateUniv, fDate, tDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            ' Key "2" of the result holds a two-dimensional array; it is copied cell by cell into
            ' DispRecord using its own bounds.
            myinvdetaildate = retval2("2")
            ' The copy must finish before DispRecord(p, 0) is read below, because that row comes
            ' from the returned array.
            For invdetailrow = LBound(myinvdetaildate, 1) To UBound(myinvdetaildate, 1)
                For invdetailcol = LBound(myinvdetaildate, 2) To UBound(myinvdetaildate, 2)
                    DispRecord(invdetailrow, invdetailcol) = myinvdetaildate(invdetailrow, invdetailcol)
                Next
            Next
            pmsmgtreportfrmaa.MSHFlexGrid1.Focus()
        Else
            ' The combo boxes are hidden because these reports are driven by the date range alone.
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' The current dispstack is passed in, and the value under key "1" then replaces it.
            retval2 = pmsmgtreport.CompProductWiseSaleReportParty_All_main(Me, ADOStrcnn, UseReportDateUniv, fDate, tDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            myinvdetaildate = retval2("2")
            For invdetailrow = LBound(myinvdetaildate, 1) To UBound(myinvdetaildate, 1)
                For invdetailcol = LBound(myinvdetaildate, 2) To UBound(myinvdetaildate, 2)
                    DispRecord(invdetailrow, invdetailcol) = myinvdetaildate(invdetailrow, invdetailcol)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' Key "1" serves both as the new dispstack and as the DispRecord row index p that holds
        ' the date range.
        dispstack = retval2("1")
        p = retval2("1")
        ' The row's first cell is expected to hold text and a column number separated by "|PMS|";
        ' if it has no separator, xString(1) fails and the two date reads below are skipped.
        Dim xString() As String = Split(DispRecord(p, 0), "|PMS|")
        ' Worked example: if DispRecord(p, 0) is "x|PMS|5", the split gives xString(1) = "5", so
        ' fDate is read from column 5 and tDate from column 6 of row p.
        fDate = DispRecord(p, (xString(1)))
        tDate = DispRecord(p, (xString(1)) + 1)
        ' Writing the range back shares it with the next report handler.
        cdt1 = fDate
        cdt2 = tDate
        ' IIf evaluates both branches, but only the form that received the report is passed on.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, pmsmgtreportfrm, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs the product-wise monthly comparison; unlike the other handlers it reads no return value
    ''' and copies nothing into DispRecord.
    ''' </summary>
    Public Sub mnumonthlyallProduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumonthlyallProduct.Click
        On Error Resume Next
        Dim fDate As Date = cdt1
        Dim tDate As Date = cdt2
        Dim pmsmgtreport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim pmsmgtreportfrm As New Form111New
        Dim pmsmgtreportfrmaa As New Form111New
        ' The same choice between a new window and clearing this form applies, but the report
        ' call's result is discarded.
        If NewWinFlag > 0 Then
            pmsmgtreportfrm = pmsmgtreportfrmaa
            pmsmgtreport.Sk_MonthlyComparisonProdWise_240310(pmsmgtreportfrm, ADOStrcnn, UseReportDateUniv, fDate, tDate, dispstack, DispRecord, LoginOperator)
            pmsmgtreportfrmaa.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pmsmgtreport.Sk_MonthlyComparisonProdWise_240310(Me, ADOStrcnn, UseReportDateUniv, fDate, tDate, dispstack, DispRecord, LoginOperator)
            MSHFlexGrid1.Focus()
        End If
        ' cdt1 and cdt2 are set from fDate and tDate, which hold whatever values they have after
        ' the call.
        cdt1 = fDate
        cdt2 = tDate
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, pmsmgtreportfrm, Me), 0)
    End Sub
    ''' <summary>
    ''' Area-wise version of the comparison; the date row is found the same way as in the all-party
    ''' handler.
    ''' </summary>
    Public Sub mnumonthlyarea_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumonthlyarea.Click
        On Error Resume Next
        Dim myinvdetaildate As Object
        Dim p As Integer, invdetailrow As Object, invdetailcol As Object
        Dim fDate As Date = cdt1
        Dim tDate As Date = cdt2
        Dim pmsmgtreport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim pmsmgtreportfrm As New Form111New
        Dim pmsmgtreportfrmaa As New Form111New
        If NewWinFlag > 0 Then
            pmsmgtreportfrm = pmsmgtreportfrmaa
            ' The result is kept in retval2, and key "2" is copied into DispRecord before row p is
            ' read.
            retval2 = pmsmgtreport.CompProductWiseSaleReportArea_Main(pmsmgtreportfrm, ADOStrcnn, UseReportDateUniv, fDate, tDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            myinvdetaildate = retval2("2")
            For invdetailrow = LBound(myinvdetaildate, 1) To UBound(myinvdetaildate, 1)
                For invdetailcol = LBound(myinvdetaildate, 2) To UBound(myinvdetaildate, 2)
                    DispRecord(invdetailrow, invdetailcol) = myinvdetaildate(invdetailrow, invdetailcol)
                Next
            Next
            pmsmgtreportfrmaa.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = pmsmgtreport.CompProductWiseSaleReportArea_Main(Me, ADOStrcnn, UseReportDateUniv, fDate, tDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            myinvdetaildate = retval2("2")
            For invdetailrow = LBound(myinvdetaildate, 1) To UBound(myinvdetaildate, 1)
                For invdetailcol = LBound(myinvdetaildate, 2) To UBound(myinvdetaildate, 2)
                    DispRecord(invdetailrow, invdetailcol) = myinvdetaildate(invdetailrow, invdetailcol)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' If the report call failed and retval2 held no key "1", these reads are skipped and p
        ' stays 0, so row 0 is used for the date lookup.
        dispstack = retval2("1")
        p = retval2("1")
        ' The column index comes from the text after "|PMS|", and the to-date is taken from the
        ' next column.
        Dim xString() As String = Split(DispRecord(p, 0), "|PMS|")
        fDate = DispRecord(p, (xString(1)))
        tDate = DispRecord(p, (xString(1)) + 1)
        cdt1 = fDate
        cdt2 = tDate
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, pmsmgtreportfrm, Me), 0)
    End Sub
    ''' <summary>
    ''' Head-wise comparison, built on CompProductWiseSaleReportDistrict_mAIN with the same copy and
    ''' date lookup sequence.
    ''' </summary>
    Public Sub mnumonthlyhead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumonthlyhead.Click
        On Error Resume Next
        Dim myinvdetaildate As Object
        Dim p As Integer, invdetailrow As Object, invdetailcol As Object
        Dim fDate As Date = cdt1
        Dim tDate As Date = cdt2
        Dim pmsmgtreport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim pmsmgtreportfrm As New Form111New
        Dim pmsmgtreportfrmaa As New Form111New
        If NewWinFlag > 0 Then
            pmsmgtreportfrm = pmsmgtreportfrmaa
            ' Empty strings and 0 are passed for the last three arguments, as in the other
            ' comparison calls.
            retval2 = pmsmgtreport.CompProductWiseSaleReportDistrict_mAIN(pmsmgtreportfrm, ADOStrcnn, UseReportDateUniv, fDate, tDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            myinvdetaildate = retval2("2")
            For invdetailrow = LBound(myinvdetaildate, 1) To UBound(myinvdetaildate, 1)
                For invdetailcol = LBound(myinvdetaildate, 2) To UBound(myinvdetaildate, 2)
                    DispRecord(invdetailrow, invdetailcol) = myinvdetaildate(invdetailrow, invdetailcol)
                Next
            Next
            pmsmgtreportfrmaa.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = pmsmgtreport.CompProductWiseSaleReportDistrict_mAIN(Me, ADOStrcnn, UseReportDateUniv, fDate, tDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            myinvdetaildate = retval2("2")
            For invdetailrow = LBound(myinvdetaildate, 1) To UBound(myinvdetaildate, 1)
                For invdetailcol = LBound(myinvdetaildate, 2) To UBound(myinvdetaildate, 2)
                    DispRecord(invdetailrow, invdetailcol) = myinvdetaildate(invdetailrow, invdetailcol)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")
        p = retval2("1")
        ' The date columns are located per report from the row's own text rather than fixed
        ' positions.
        Dim xString() As String = Split(DispRecord(p, 0), "|PMS|")
        fDate = DispRecord(p, (xString(1)))
        tDate = DispRecord(p, (xString(1)) + 1)
        cdt1 = fDate
        cdt2 = tDate
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, pmsmgtreportfrm, Me), 0)
    End Sub
    ''' <summary>
    ''' State-wise comparison; only the report method differs from the all-party handler.
    ''' </summary>
    Public Sub mnumonthlystate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumonthlystate.Click
        On Error Resume Next
        Dim myinvdetaildate As Object
        Dim p As Integer, invdetailrow As Object, invdetailcol As Object
        Dim fDate As Date = cdt1
        Dim tDate As Date = cdt2
        Dim pmsmgtreport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim pmsmgtreportfrm As New Form111New
        Dim pmsmgtreportfrmaa As New Form111New
        If NewWinFlag > 0 Then
            pmsmgtreportfrm = pmsmgtreportfrmaa
            ' The returned array's bounds decide how much of DispRecord is overwritten, so cells
            ' outside those bounds keep earlier values.
            retval2 = pmsmgtreport.CompProductWiseSaleReportState_Main(pmsmgtreportfrm, ADOStrcnn, UseReportDateUniv, fDate, tDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            myinvdetaildate = retval2("2")
            For invdetailrow = LBound(myinvdetaildate, 1) To UBound(myinvdetaildate, 1)
                For invdetailcol = LBound(myinvdetaildate, 2) To UBound(myinvdetaildate, 2)
                    DispRecord(invdetailrow, invdetailcol) = myinvdetaildate(invdetailrow, invdetailcol)
                Next
            Next
            pmsmgtreportfrmaa.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = pmsmgtreport.CompProductWiseSaleReportState_Main(Me, ADOStrcnn, UseReportDateUniv, fDate, tDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            myinvdetaildate = retval2("2")
            For invdetailrow = LBound(myinvdetaildate, 1) To UBound(myinvdetaildate, 1)
                For invdetailcol = LBound(myinvdetaildate, 2) To UBound(myinvdetaildate, 2)
                    DispRecord(invdetailrow, invdetailcol) = myinvdetaildate(invdetailrow, invdetailcol)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")
        p = retval2("1")
        ' The date columns are found from DispRecord row p, as in the other handlers.
        Dim xString() As String = Split(DispRecord(p, 0), "|PMS|")
        fDate = DispRecord(p, (xString(1)))
        tDate = DispRecord(p, (xString(1)) + 1)
        cdt1 = fDate
        cdt2 = tDate
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, pmsmgtreportfrm, Me), 0)
    End Sub
    ''' <summary>
    ''' Invoice-based product ledger, run through the same pattern as the comparison reports.
    ''' </summary>
    Public Sub mnuproductledbyinvall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuproductledbyinvall.Click
        On Error Resume Next
        Dim myinvdetaildate As Object
        Dim p As Integer, invdetailrow As Object, invdetailcol As Object
        Dim fDate As Date = cdt1
        Dim tDate As Date = cdt2
        Dim pmsmgtreport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim pmsmgtreportfrm As New Form111New
        Dim pmsmgtreportfrmaa As New Form111New
        If NewWinFlag > 0 Then
            pmsmgtreportfrm = pmsmgtreportfrmaa
            ' As with the other calls, the new form is passed when NewWinFlag is positive, and Me
            ' is passed otherwise.
            retval2 = pmsmgtreport.ProductLedgerByInvoice_main(pmsmgtreportfrm, ADOStrcnn, UseReportDateUniv, fDate, tDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            myinvdetaildate = retval2("2")
            For invdetailrow = LBound(myinvdetaildate, 1) To UBound(myinvdetaildate, 1)
                For invdetailcol = LBound(myinvdetaildate, 2) To UBound(myinvdetaildate, 2)
                    DispRecord(invdetailrow, invdetailcol) = myinvdetaildate(invdetailrow, invdetailcol)
                Next
            Next
            pmsmgtreportfrmaa.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = pmsmgtreport.ProductLedgerByInvoice_main(Me, ADOStrcnn, UseReportDateUniv, fDate, tDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            myinvdetaildate = retval2("2")
            For invdetailrow = LBound(myinvdetaildate, 1) To UBound(myinvdetaildate, 1)
                For invdetailcol = LBound(myinvdetaildate, 2) To UBound(myinvdetaildate, 2)
                    DispRecord(invdetailrow, invdetailcol) = myinvdetaildate(invdetailrow, invdetailcol)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")
        p = retval2("1")
        ' The ledger's chosen row supplies the date columns the same way, through the "|PMS|"
        ' suffix.
        Dim xString() As String = Split(DispRecord(p, 0), "|PMS|")
        fDate = DispRecord(p, (xString(1)))
        tDate = DispRecord(p, (xString(1)) + 1)
        cdt1 = fDate
        cdt2 = tDate
        ' Display settings are applied only after cdt1 and cdt2 hold the report's range.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, pmsmgtreportfrm, Me), 0)
    End Sub
End Class
