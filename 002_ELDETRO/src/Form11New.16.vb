' Menu handlers for the analysis reports on this form. Four of them follow one pattern. An
' external report object fills a target form, which is a new Form11New when NewWinFlag is positive
' or this form after clearing it. It returns a keyed collection: item "2" is a two-dimensional
' array copied into the shared DispRecord table, and item "1" becomes DispStack. Each handler then
' reads the report's date range back from the top DispRecord row into cdt1 and cdt2 and calls
' JK_SettingDisplayBoard. The party ledger handler instead has the user pick a party and checks
' dates against Mytable1000, then fills DispRecord row 1 itself and calls Ledger on this form.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Imports MSHierarchicalFlexGridLib
Imports MSChart20Lib
Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    Public Sub mnuanalysisparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisparty.Click
        ' From here on, any runtime error skips only the failing statement and execution continues
        ' with the next line.
        On Error Resume Next

        Dim k
        Dim i, j
        Dim savec1, savec2 As Date
        ' Starting dates are copied so the report call works on these copies while cdt1 and cdt2
        ' keep their values until the end of the handler.
        savec1 = cdt1
        savec2 = cdt2
        Dim objReport As New PmsEssReportNet.ReportEssNet
        Dim FRM As New Form11New
        Dim FRM2 As New Form11New
        If NewWinFlag > 0 Then

            ' FRM now refers to the FRM2 instance, so the report, the grid focus and the display
            ' board all act on the same new window.
            FRM = FRM2
            ' The report receives the target form, connection, date settings and the current
            ' DispStack and DispRecord, and returns a collection keyed "1" and "2".
            Retval2 = objReport.IncomeReportAll_main(FRM, ADOStrcnn, UseReportDateUniv, savec1, savec2, DispStack, DispRecord, LoginOperator, "", "", 0)
            k = Retval2.Item("2")
            ' Copies every cell of the returned array into DispRecord over the array's own bounds
            ' in both dimensions, so DispRecord must be at least that large.
            For i = LBound(k, 1) To UBound(k, 1)
                For j = LBound(k, 2) To UBound(k, 2)
                    DispRecord(i, j) = k(i, j)
                Next j
            Next i
            FRM2.MSHFlexGrid1.Focus()

        Else
            ' In the same-window case this form is cleared and both combo boxes are hidden before
            ' the report writes into it.
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            Retval2 = objReport.IncomeReportAll_main(Me, ADOStrcnn, UseReportDateUniv, savec1, savec2, DispStack, DispRecord, LoginOperator, "", "", 0)
            k = Retval2.Item("2")
            For i = LBound(k, 1) To UBound(k, 1)
                For j = LBound(k, 2) To UBound(k, 2)
                    DispRecord(i, j) = k(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()

        End If


        ' Item "1" is the index of the top display level, used both as the new stack depth and as
        ' the DispRecord row to read dates from.
        DispStack = Retval2.Item("1")
        Dim x As Integer
        x = Retval2.Item("1")
        Dim char1, char2() As String
        ' Column 0 of the top row holds text split on "|PMS|", and its second part is the column
        ' holding the start date. For "X|PMS|2", the dates come from columns 2 and 3.
        char1 = DispRecord(x, 0)
        char2 = Split(char1, "|PMS|")
        savec1 = DispRecord(x, char2(1))
        savec2 = DispRecord(x, char2(1) + 1)
        cdt1 = savec1
        cdt2 = savec2
        ' The display board is set on the new window when NewWinFlag is positive, otherwise on
        ' this form.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FRM, Me), 0)
    End Sub
    Public Sub mnuanalysispartyledgerhead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysispartyledgerhead.Click
        ' Same flow as the party income handler, using the ledger report from PmsEssac4.
        On Error Resume Next

        Dim k
        Dim i, j
        Dim savec1, savec2 As Date

        savec1 = cdt1
        savec2 = cdt2
        Dim objReport As New PmsEssacNet.PmsEssac4
        Dim FRM As New Form11New
        Dim FRM2 As New Form11New
        If NewWinFlag > 0 Then

            FRM = FRM2
            ' Here the shared cdt1 and cdt2 are passed to the report instead of the saved copies.
            Retval2 = objReport.LedgerDistrict_main(FRM, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            k = Retval2.Item("2")
            For i = LBound(k, 1) To UBound(k, 1)
                For j = LBound(k, 2) To UBound(k, 2)
                    DispRecord(i, j) = k(i, j)
                Next j
            Next i
            FRM2.MSHFlexGrid1.Focus()

        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            Retval2 = objReport.LedgerDistrict_main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            k = Retval2.Item("2")
            For i = LBound(k, 1) To UBound(k, 1)
                For j = LBound(k, 2) To UBound(k, 2)
                    DispRecord(i, j) = k(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()

        End If


        DispStack = Retval2.Item("1")
        Dim x As Integer
        x = Retval2.Item("1")
        Dim char1, char2() As String
        char1 = DispRecord(x, 0)
        char2 = Split(char1, "|PMS|")
        savec1 = DispRecord(x, char2(1))
        savec2 = DispRecord(x, char2(1) + 1)

        ' The dates read from the top DispRecord row become the shared report range.
        cdt1 = savec1 : cdt2 = savec2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FRM, Me), 0)
    End Sub
    Public Sub mnuanalysispartyledgerparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysispartyledgerparty.Click
        Dim wh$ = String.Empty, clmnhead$ = String.Empty, clmnwidth$ = String.Empty, clmndatatype$ = String.Empty
        Dim title$ = String.Empty
        On Error Resume Next
        ' The picker lists only parties whose accounttype is 1, sorted by name, with two columns
        ' described by the heading, width and type strings below.
        wh = "Select pname,pcode from party where party.accounttype=1 order by pname"
        clmnhead = "Party Name,Code"
        clmndatatype = "1,1"
        clmnwidth = "2400,800"
        title = "Select Party Wise Report"



        Call Sk_LoadCusparty(wh, 0, clmnhead, clmnwidth, clmndatatype, 2, G_Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, title, "")

        ' A grid with a single row holds only the header, meaning the picker found no parties.
        If ELDETRO.SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Sub
        End If
        ' The report runs only when cbCheckReject is checked on the picker form.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then

        Else
            Dim i, rval1
            ' Scans the data rows for the first one marked with 1 in column 1 and takes the party
            ' key from column 3.
            For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then
                    rval1 = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 3)
                    Exit For
                End If
            Next
            If rval1 = "" Then
                MsgBox("Party Not Selected, Exiting...!!!")
                Exit Sub
            End If
            Dim nm As Object
            Dim m As Object
            nm = rval1
            Mytable3.Index = "party1"
            ' Looks up the chosen party in Mytable3 through the party1 index. If nothing matches,
            ' no report is built.
            Mytable3.Seek("=", nm)
            If Mytable3.NoMatch = False Then
                If Not UseReportDateUniv Then
                    Call Get_Dialog(0, 0, 0, 0, "report.date-range", "")
                Else
                    ' With universal report dates, the date dialog is shown only when either date
                    ' is not a valid date or equals the bare midnight value.
                    If IsDate(cdt1) = False Or cdt1 = "12:00:00 AM" Or IsDate(cdt2) = False Or cdt2 = "12:00:00 AM" Then
                        Call Get_Dialog(0, 0, 0, 0, "report.date-range", "")
                    End If
                End If
                Dim dt1, dt2
                dt1 = Format(cdt1, "MM/dd/yyyy")
                dt2 = Format(cdt2, "MM/dd/yyyy")
                ' Dates outside the yearfrom to yearto span of Mytable1000 end the handler without
                ' a report.
                If cdt1 < Mytable1000.Fields("yearfrom").Value Or cdt2 > Mytable1000.Fields("yearto").Value Then Exit Sub

                ' Resets the display stack to its first level and records the ledger kind, the
                ' form, both dates and the party code there.
                DispStack = 1
                m = Me
                DispRecord(DispStack, 0) = "Ledger "
                DispRecord(DispStack, 1) = m
                DispRecord(DispStack, 2) = CStr(cdt1)
                DispRecord(DispStack, 3) = CStr(cdt2)
                ' Str puts a leading space before a positive code, so the stored text differs from
                ' the plain number.
                DispRecord(DispStack, 4) = Str(Mytable3.Fields("pcode").Value)
                Dim fcode As Long = Mytable3.Fields("pcode").Value
                ' Builds the ledger for the found party on this form for the chosen date range.
                Ledger(m, cdt1, cdt2, fcode, 0)

            End If
            JK_SettingDisplayBoard(IIf(NewWinFlag > 0, m, Me), 0)
        End If

    End Sub
    Public Sub mnuanalysispartyprodinv_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysispartyprodinv.Click
        ' Same flow as the party income handler, using the party-product-by-invoice report.
        On Error Resume Next

        Dim k
        Dim i, j
        Dim savec1, savec2 As Date

        savec1 = cdt1
        savec2 = cdt2
        Dim objReport As New PmsEssReportNet.ReportEssNet
        Dim FRM As New Form11New
        Dim FRM2 As New Form11New
        If NewWinFlag > 0 Then

            FRM = FRM2
            Retval2 = objReport.PartyProductByInvoice_mAIN(FRM, ADOStrcnn, UseReportDateUniv, savec1, savec2, DispStack, DispRecord, LoginOperator, "", "", 0)
            k = Retval2.Item("2")
            For i = LBound(k, 1) To UBound(k, 1)
                For j = LBound(k, 2) To UBound(k, 2)
                    DispRecord(i, j) = k(i, j)
                Next j
            Next i
            FRM2.MSHFlexGrid1.Focus()

        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            Retval2 = objReport.PartyProductByInvoice_mAIN(Me, ADOStrcnn, UseReportDateUniv, savec1, savec2, DispStack, DispRecord, LoginOperator, "", "", 0)
            k = Retval2.Item("2")
            For i = LBound(k, 1) To UBound(k, 1)
                For j = LBound(k, 2) To UBound(k, 2)
                    DispRecord(i, j) = k(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()

        End If


        DispStack = Retval2.Item("1")
        Dim x As Integer
        x = Retval2.Item("1")
        Dim char1, char2() As String
        char1 = DispRecord(x, 0)
        char2 = Split(char1, "|PMS|")
        savec1 = DispRecord(x, char2(1))
        savec2 = DispRecord(x, char2(1) + 1)

        cdt1 = savec1 : cdt2 = savec2
        ' The dates read from the top DispRecord row become the shared report range.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FRM, Me), 0)
    End Sub
    Public Sub mnuanalysisprofitbillwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitbillwise.Click
        ' Same flow as the party income handler, using the bill-wise profit report.
        On Error Resume Next

        Dim k
        Dim i, j
        Dim savec1, savec2 As Date

        savec1 = cdt1
        savec2 = cdt2
        Dim objReport As New PmsEssReportNet.ReportEssNet
        Dim FRM As New Form11New
        Dim FRM2 As New Form11New
        If NewWinFlag > 0 Then

            FRM = FRM2
            Retval2 = objReport.ProfitBillWise_Main(FRM, ADOStrcnn, UseReportDateUniv, savec1, savec2, DispStack, DispRecord, LoginOperator, "", "", 0)
            k = Retval2.Item("2")
            For i = LBound(k, 1) To UBound(k, 1)
                For j = LBound(k, 2) To UBound(k, 2)
                    DispRecord(i, j) = k(i, j)
                Next j
            Next i
            FRM2.MSHFlexGrid1.Focus()

        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            Retval2 = objReport.ProfitBillWise_Main(Me, ADOStrcnn, UseReportDateUniv, savec1, savec2, DispStack, DispRecord, LoginOperator, "", "", 0)
            k = Retval2.Item("2")
            For i = LBound(k, 1) To UBound(k, 1)
                For j = LBound(k, 2) To UBound(k, 2)
                    DispRecord(i, j) = k(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()

        End If


        DispStack = Retval2.Item("1")
        Dim x As Integer
        x = Retval2.Item("1")
        Dim char1, char2() As String
        char1 = DispRecord(x, 0)
        char2 = Split(char1, "|PMS|")
        ' The start date comes from the column named after "|PMS|" in column 0 of the top row, and
        ' the end date from the next column.
        savec1 = DispRecord(x, char2(1))
        savec2 = DispRecord(x, char2(1) + 1)
        cdt1 = savec1 : cdt2 = savec2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FRM, Me), 0)
    End Sub
End Class
