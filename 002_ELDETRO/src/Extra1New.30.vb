' Runs one report per menu click and leaves the shared display buffers set up for the display
' board. Each handler follows the same path. It starts from the shared date range in
' pms.cdt1/pms.cdt2 and checks a flag cell in SK_FrmCusparty.MSHFlexGrid1. If that cell is 1, it
' calls a PmsSmEssNet report method and copies the returned grid into pms.DispRecord. It then
' reads the new stack position and a date range back out of that grid. Finally it closes the
' picker form and calls JK_SettingDisplayBoard. The picker form must still be open and filled when
' a handler runs.
Imports PmsGuidSourceNet4v2
Imports pmsCommonNet4v2.pmsCommonNet
Imports System.Data.OleDb
Imports Newtonsoft.Json

Partial Class Extra1New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' Bill-wise salesman report, chosen by row 3 of the picker grid. With On Error Resume Next, a
    ''' failing statement is skipped and the next one runs, so a failure partway through still
    ''' leaves earlier changes to pms state in place.
    ''' </summary>
    Public Sub BillWiseToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles BillWiseToolStripMenuItem1.Click
        '#ADDED SUB BILLWISE REPORT
        On Error Resume Next


        Dim TempArr1 As Object = Nothing
        Dim I As Object = Nothing
        Dim J As Object = Nothing
        Dim frm As Object = Nothing
        Dim WCriteria As String = String.Empty
        ' The report call receives the current shared range, and the range is overwritten at the
        ' end from the returned grid.
        Dim TDate1 As Date = pms.cdt1
        Dim TDate2 As Date = pms.cdt2
        Dim temparr() As String
        Dim k As Integer
        ' Form11 is cleared and its combos hidden before the report refills the shared buffers.
        Form11Clear(Nothing)
        Form11.Combo1.Visible = False
        Form11.Combo2.Visible = False
        Dim pmsObj As New PmsSmEssNet.PmsSmEssNet

        ' The grid cell text is compared with 1 through implicit conversion, so only a cell whose
        ' text converts to 1 runs the report.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1) = 1 Then
            ' retval2 is not local. When the flag is not 1, the lines after End If read whatever
            ' an earlier report left in it.
            retval2 = pmsObj.SK_SalesmanBillWiseComReport_050408_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, TDate1, TDate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea, "", "", 0)
            TempArr1 = retval2("2")
            ' Key "2" holds a two-dimensional array. It is copied cell by cell over its own
            ' bounds, so DispRecord cells outside those bounds keep their old values.
            For I = LBound(TempArr1, 1) To UBound(TempArr1, 1)
                For J = LBound(TempArr1, 2) To UBound(TempArr1, 2)
                    pms.DispRecord(I, J) = TempArr1(I, J)
                Next
            Next
        End If
        ' Key "1" is the new stack position. It also serves as the row of DispRecord whose column
        ' 0 holds a "|PMS|"-separated header.
        pms.DispStack = retval2("1")
        k = retval2("1")
        ' Example: if k is 4 and DispRecord(4, 0) is "a|PMS|3|PMS|7", then temparr(1) is "3" and
        ' temparr(2) is "7". k becomes 7, and the dates come from DispRecord(7, 3) and
        ' DispRecord(7, 4). Part 0 is not used.
        temparr = Split(pms.DispRecord(k, 0), "|PMS|")
        ' If the header has fewer than three parts, this line errors and is skipped, so k keeps
        ' the stack position.
        k = CInt(Val(temparr(2)))
        TDate1 = CDate(pms.DispRecord(k, temparr(1)))
        ' temparr(1) is a string, but adding 1 converts it to a number, giving the column just
        ' after the start date.
        TDate2 = CDate(pms.DispRecord(k, temparr(1) + 1))
        ' If either CDate failed, that local date still holds its starting value, so the shared
        ' range is written back unchanged.
        pms.cdt1 = TDate1
        pms.cdt2 = TDate2
        ' The picker is closed only after its flag has been read. The board is then shown on Me
        ' when NewWinFlag is 0 or less, and on frm otherwise.
        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)

    End Sub

    ''' <summary>
    ''' Salesman summary report, chosen by row 4 of the picker grid, with the same copy and decode
    ''' steps as the bill-wise handler.
    ''' </summary>
    Public Sub SummaryToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles SummaryToolStripMenuItem2.Click
        '#ADDED SUB SUMMARY REPORT
        On Error Resume Next


        Dim TempArr1 As Object = Nothing
        Dim I As Object = Nothing
        Dim J As Object = Nothing
        Dim frm As Object = Nothing
        Dim WCriteria As String = String.Empty
        Dim TDate1 As Date = pms.cdt1
        Dim TDate2 As Date = pms.cdt2
        Dim temparr() As String
        Dim k As Integer
        Form11Clear(Nothing)
        Form11.Combo1.Visible = False
        Form11.Combo2.Visible = False
        Dim pmsObj As New PmsSmEssNet.PmsSmEssNet

        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(4, 1) = 1 Then
            ' Takes the same arguments as the bill-wise call, including password and area.
            retval2 = pmsObj.SK_SalesmanWiseComReportSuMMary_050408_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, TDate1, TDate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea, "", "", 0)
            TempArr1 = retval2("2")
            For I = LBound(TempArr1, 1) To UBound(TempArr1, 1)
                For J = LBound(TempArr1, 2) To UBound(TempArr1, 2)
                    pms.DispRecord(I, J) = TempArr1(I, J)
                Next
            Next
        End If
        ' Same header decode: the stack position gives the header row, and its parts give the data
        ' row and start-date column.
        pms.DispStack = retval2("1")
        k = retval2("1")
        temparr = Split(pms.DispRecord(k, 0), "|PMS|")
        k = CInt(Val(temparr(2)))
        TDate1 = CDate(pms.DispRecord(k, temparr(1)))
        TDate2 = CDate(pms.DispRecord(k, temparr(1) + 1))
        pms.cdt1 = TDate1
        pms.cdt2 = TDate2
        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
    End Sub

    ''' <summary>
    ''' Party-wise bill report, chosen by row 5 of the picker grid.
    ''' </summary>
    Public Sub PartyWiseToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles PartyWiseToolStripMenuItem1.Click
        On Error Resume Next


        Dim TempArr1 As Object = Nothing
        Dim I As Object = Nothing
        Dim J As Object = Nothing
        Dim frm As Object = Nothing
        Dim TDate1 As Date = pms.cdt1
        Dim TDate2 As Date = pms.cdt2
        Dim temparr() As String
        Dim k As Integer
        Form11Clear(Nothing)
        Form11.Combo1.Visible = False
        Form11.Combo2.Visible = False
        Dim pmsObj As New PmsSmEssNet.PmsSmEssNet

        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(5, 1) = 1 Then
            ' The shared retval2 is replaced only inside this branch.
            retval2 = pmsObj.SK_SalesmanBillWiseComReport_050408PARTY_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, TDate1, TDate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea, "", "", 0)
            TempArr1 = retval2("2")
            For I = LBound(TempArr1, 1) To UBound(TempArr1, 1)
                For J = LBound(TempArr1, 2) To UBound(TempArr1, 2)
                    pms.DispRecord(I, J) = TempArr1(I, J)
                Next
            Next
        End If
        pms.DispStack = retval2("1")
        k = retval2("1")
        ' The header must have at least three "|PMS|" parts for the date range to update.
        temparr = Split(pms.DispRecord(k, 0), "|PMS|")
        k = CInt(Val(temparr(2)))
        TDate1 = CDate(pms.DispRecord(k, temparr(1)))
        TDate2 = CDate(pms.DispRecord(k, temparr(1) + 1))
        pms.cdt1 = TDate1
        pms.cdt2 = TDate2
        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
    End Sub

    ''' <summary>
    ''' Scheme circular report, chosen by row 1. Val turns a blank or non-numeric cell into 0, so
    ''' those cells skip the report.
    ''' </summary>
    Public Sub SchemeCircularToolStripMenuItem3_Click(sender As System.Object, e As System.EventArgs) Handles SchemeCircularToolStripMenuItem3.Click
        On Error Resume Next


        Dim TempArr1 As Object = Nothing
        Dim I As Object = Nothing
        Dim J As Object = Nothing
        Dim frm As Object = Nothing
        Dim TDate1 As Date = pms.cdt1
        Dim TDate2 As Date = pms.cdt2
        ' Unlike the salesman handlers, this one does not clear Form11 before filling the buffers.
        Dim pmsObj As New PmsSmEssNet.PmsSmEssNet
        Dim temparr() As String
        Dim k As Integer
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then
            ' Passes the unqualified UseReportDateUniv and no password or area arguments.
            retval2 = pmsObj.MR_SchemeCircular_main(Me, pms.ADOStrcnn, UseReportDateUniv, TDate1, TDate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            TempArr1 = retval2("2")
            For I = LBound(TempArr1, 1) To UBound(TempArr1, 1)
                For J = LBound(TempArr1, 2) To UBound(TempArr1, 2)
                    pms.DispRecord(I, J) = TempArr1(I, J)
                Next
            Next
        End If
        pms.DispStack = retval2("1")
        k = retval2("1")
        ' Same decode: the stack row's header points to the row and column holding the new start
        ' and end dates.
        temparr = Split(pms.DispRecord(k, 0), "|PMS|")
        k = CInt(Val(temparr(2)))
        TDate1 = CDate(pms.DispRecord(k, temparr(1)))
        TDate2 = CDate(pms.DispRecord(k, temparr(1) + 1))
        pms.cdt1 = TDate1
        pms.cdt2 = TDate2
        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
    End Sub

    ''' <summary>
    ''' Company-then-party scheme circular, chosen by row 2 of the picker grid.
    ''' </summary>
    Public Sub SchemeCircularCompanyPartyWiseToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles SchemeCircularCompanyPartyWiseToolStripMenuItem1.Click
        On Error Resume Next


        Dim TempArr1 As Object = Nothing
        Dim I As Object = Nothing
        Dim J As Object = Nothing
        Dim frm As Object = Nothing
        Dim TDate1 As Date = pms.cdt1
        Dim TDate2 As Date = pms.cdt2
        Dim pmsObj As New PmsSmEssNet.PmsSmEssNet
        Dim temparr() As String
        Dim k As Integer
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1)) = 1 Then
            ' Same argument list as the scheme circular call, with only the report method changed.
            retval2 = pmsObj.MR_SchemeCircularCompParty_main(Me, pms.ADOStrcnn, UseReportDateUniv, TDate1, TDate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            TempArr1 = retval2("2")
            For I = LBound(TempArr1, 1) To UBound(TempArr1, 1)
                For J = LBound(TempArr1, 2) To UBound(TempArr1, 2)
                    pms.DispRecord(I, J) = TempArr1(I, J)
                Next
            Next
        End If
        pms.DispStack = retval2("1")
        k = retval2("1")
        temparr = Split(pms.DispRecord(k, 0), "|PMS|")
        ' Val of a missing or non-numeric part gives 0, so row 0 is read for the dates.
        k = CInt(Val(temparr(2)))
        TDate1 = CDate(pms.DispRecord(k, temparr(1)))
        TDate2 = CDate(pms.DispRecord(k, temparr(1) + 1))
        pms.cdt1 = TDate1
        pms.cdt2 = TDate2
        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
    End Sub

    ''' <summary>
    ''' Party-then-company scheme circular. It reads row 3, the same flag row the bill-wise handler
    ''' uses, so the menu item clicked decides which report runs.
    ''' </summary>
    Public Sub SchemeCircularPartyCompanyWiseToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles SchemeCircularPartyCompanyWiseToolStripMenuItem1.Click
        On Error Resume Next


        Dim TempArr1 As Object = Nothing
        Dim I As Object = Nothing
        Dim J As Object = Nothing
        Dim frm As Object = Nothing
        Dim TDate1 As Date = pms.cdt1
        Dim TDate2 As Date = pms.cdt2
        Dim pmsObj As New PmsSmEssNet.PmsSmEssNet
        Dim temparr() As String
        Dim k As Integer
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1)) = 1 Then
            retval2 = pmsObj.MR_SchemeCircularPartyComp_main(Me, pms.ADOStrcnn, UseReportDateUniv, TDate1, TDate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            TempArr1 = retval2("2")
            For I = LBound(TempArr1, 1) To UBound(TempArr1, 1)
                For J = LBound(TempArr1, 2) To UBound(TempArr1, 2)
                    pms.DispRecord(I, J) = TempArr1(I, J)
                Next
            Next
        End If
        pms.DispStack = retval2("1")
        k = retval2("1")
        ' Same header split and date read-back as the other scheme handlers.
        temparr = Split(pms.DispRecord(k, 0), "|PMS|")
        k = CInt(Val(temparr(2)))
        TDate1 = CDate(pms.DispRecord(k, temparr(1)))
        TDate2 = CDate(pms.DispRecord(k, temparr(1) + 1))
        pms.cdt1 = TDate1
        pms.cdt2 = TDate2
        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
    End Sub

    ''' <summary>
    ''' Labour ledger report, chosen by row 17 of the picker grid.
    ''' </summary>
    Public Sub LabourLedgerToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles LabourLedgerToolStripMenuItem1.Click
        '#ADDED SUB LABOUR LEDGER REPORT
        On Error Resume Next


        Dim TempArr1 As Object = Nothing
        Dim I As Object = Nothing
        Dim J As Object = Nothing
        Dim frm As Object = Nothing
        Dim TDate1 As Date = pms.cdt1
        Dim TDate2 As Date = pms.cdt2
        ' Clears this form and hides its own combos instead of Form11's before running the report.
        Extra1Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim pmsObj As New PmsSmEssNet.PmsSmEssNet
        Dim temparr() As String
        Dim k As Integer

        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(17, 1) = 1 Then
            ' Called with the same argument shape as the scheme circular reports.
            retval2 = pmsObj.MR_Labourledger_Main(Me, pms.ADOStrcnn, UseReportDateUniv, TDate1, TDate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            TempArr1 = retval2("2")
            For I = LBound(TempArr1, 1) To UBound(TempArr1, 1)
                For J = LBound(TempArr1, 2) To UBound(TempArr1, 2)
                    pms.DispRecord(I, J) = TempArr1(I, J)
                Next
            Next
        End If
        ' The stack position and dates are decoded as in the handlers above, then the picker is
        ' closed and the board shown.
        pms.DispStack = retval2("1")
        k = retval2("1")
        temparr = Split(pms.DispRecord(k, 0), "|PMS|")
        k = CInt(Val(temparr(2)))
        TDate1 = CDate(pms.DispRecord(k, temparr(1)))
        TDate2 = CDate(pms.DispRecord(k, temparr(1) + 1))
        pms.cdt1 = TDate1
        pms.cdt2 = TDate2
        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
    End Sub

End Class
