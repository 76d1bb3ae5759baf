' Menu handlers that each run one report through an external report object, copy its results into
' the shared DispRecord grid and DispStack counter, and carry the report's date range forward.
' Each report call returns retval2. Key "2" holds a two-dimensional array that is copied cell by
' cell into DispRecord. Key "1" gives the stack row whose column 0 holds "|PMS|"-separated
' indexes, and the handler uses those indexes to read the start and end dates back into cdt1 and
' cdt2. JK_SettingDisplayBoard then lays out the form, which is a new Form11New in some handlers
' when NewWinFlag is positive.
Imports AxMSHierarchicalFlexGridLib
Imports PmsEssacNet
Imports PmsEssReport2Net

Partial Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' Runs the rate list report with trailing arguments 0 and 7, either into a new window or into
    ''' this form.
    ''' </summary>
    Public Sub BlockedProductListToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles BlockedProductListToolStripMenuItem1.Click
        ' Errors are skipped silently, so if the report call fails, the later steps still run on
        ' whatever retval2, DispRecord and the dates already hold.
        On Error Resume Next

        Dim retStr() As String
        Dim ziiarr1, i31, i32 As Object

        Dim zcdt1, zcdt2 As Date
        ' The locals start from the current range so they hold a value until the report's own
        ' dates are read back.
        zcdt1 = cdt1 : zcdt2 = cdt2

        Dim zRepObj As New ReportEssReport2Net
        Dim Myform As New Form11New
        Dim Myform1 As New Form11New
        If NewWinFlag > 0 Then
            ' Myform now points at Myform1, so this one new form receives the report, takes focus
            ' and is passed to JK_SettingDisplayBoard.
            Myform = Myform1
            retval2 = zRepObj.Form11RateList_Main(Myform, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, _
                            DispStack, DispRecord, LoginOperator, "", "", 0, 7)

            ' Each cell of the returned array goes to the same indexes in DispRecord; a cell
            ' outside DispRecord's bounds raises an error that On Error skips.
            ziiarr1 = retval2("2")
            '-----2
            For i31 = LBound(ziiarr1, 1) To UBound(ziiarr1, 1)
                For i32 = LBound(ziiarr1, 2) To UBound(ziiarr1, 2)
                    DispRecord(i31, i32) = ziiarr1(i31, i32)
                Next
            Next
            Myform1.MSHFlexGrid1.Focus()
        Else
            ' In the same-window path, this form is cleared and both combos are hidden before the
            ' report draws into Me.
            Form11Clear()
            Combo1.Visible = False : Combo2.Visible = False

            retval2 = zRepObj.Form11RateList_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, _
                            DispStack, DispRecord, LoginOperator, "", "", 0, 7)

            ziiarr1 = retval2("2")
            '-----2
            For i31 = LBound(ziiarr1, 1) To UBound(ziiarr1, 1)
                For i32 = LBound(ziiarr1, 2) To UBound(ziiarr1, 2)
                    DispRecord(i31, i32) = ziiarr1(i31, i32)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        ' Key "1" is both the new stack depth and the DispRecord row that holds the index header.
        DispStack = retval2("1")
        Dim zzir As Integer = retval2("1")
        ' Here the dates come from the stack row itself. retStr(1) is the start-date column and
        ' the next column holds the end date. For example, "a|PMS|3" reads DispRecord(zzir,3) and
        ' DispRecord(zzir,4), because the string "3" plus 1 converts to 4.
        retStr = Split(DispRecord(zzir, 0), "|PMS|")
        zcdt1 = CDate(DispRecord(zzir, retStr(1)))
        zcdt2 = CDate(DispRecord(zzir, retStr(1) + 1))

        ' Writing the range back makes it the default for the next report run from this form.
        cdt1 = zcdt1 : cdt2 = zcdt2
        ' IIf evaluates both arguments, but only the chosen form is passed to the display setup.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Myform1, Me), 0)
    End Sub

    ''' <summary>
    ''' Runs the important-date and meeting report into this form only, gated by a flag cell on
    ''' SK_FrmCusparty.
    ''' </summary>
    Public Sub ImportantMeetingDateReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportantMeetingDateReportToolStripMenuItem.Click
        On Error Resume Next

        Dim retStr() As String
        Dim ziiarr1, i31, i32, ZZFCC As Object

        Dim zcdt1, zcdt2 As Date
        zcdt1 = cdt1 : zcdt2 = cdt2

        ' Extra1Clear is used here rather than Form11Clear before the report draws.
        Call Extra1Clear()
        Combo1.Visible = False : Combo2.Visible = False

        Dim zRepObj As New ReportEssReport2Net

        ' The report runs only when row 4, column 1 of SK_FrmCusparty's grid equals 1. The
        ' read-back steps after End If run either way, on retval2 as it stands.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(4, 1) = 1 Then
            ' The local copies of the dates are passed, not cdt1 and cdt2.
            retval2 = zRepObj.As_ImportantDateAndMeetingReport_240511_Main(Me, ADOStrcnn, UseReportDateUniv, zcdt1, zcdt2, DispStack, DispRecord, LoginOperator, "", "")
            ziiarr1 = retval2("2")
            For i31 = LBound(ziiarr1, 1) To UBound(ziiarr1, 1)
                For i32 = LBound(ziiarr1, 2) To UBound(ziiarr1, 2)
                    DispRecord(i31, i32) = ziiarr1(i31, i32)
                Next
            Next
        End If

        DispStack = retval2("1")
        Dim zzir As Integer = retval2("1")
        retStr = Split(DispRecord(zzir, 0), "|PMS|")
        ' Field 2 of the header is a row index that replaces zzir. With "a|PMS|3|7", the dates are
        ' read from DispRecord(7,3) and DispRecord(7,4).
        zzir = Val(retStr(2))
        zcdt1 = CDate(DispRecord(zzir, retStr(1)))
        zcdt2 = CDate(DispRecord(zzir, retStr(1) + 1))

        cdt1 = zcdt1 : cdt2 = zcdt2
        ' The flag form is closed only after its grid cell has been read.
        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, ZZFCC, Me), 0)

    End Sub

    ''' <summary>
    ''' Same flow as the meeting report, for the party birthday and important-day report.
    ''' </summary>
    Public Sub PartyBirthdayIMPDayReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PartyBirthdayIMPDayReportToolStripMenuItem.Click
        On Error Resume Next

        Dim retStr() As String
        Dim ziiarr1, i31, i32, ZZFCC As Object

        Dim zcdt1, zcdt2 As Date
        zcdt1 = cdt1 : zcdt2 = cdt2

        Call Extra1Clear()
        Combo1.Visible = False : Combo2.Visible = False

        Dim zRepObj As New ReportEssReport2Net

        ' This report is gated by row 5, column 1 of SK_FrmCusparty's grid.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(5, 1) = 1 Then
            retval2 = zRepObj.As_PartyBirthDateAndImportantDateReport_040611_MAIN(Me, ADOStrcnn, UseReportDateUniv, zcdt1, zcdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ziiarr1 = retval2("2")
            For i31 = LBound(ziiarr1, 1) To UBound(ziiarr1, 1)
                For i32 = LBound(ziiarr1, 2) To UBound(ziiarr1, 2)
                    DispRecord(i31, i32) = ziiarr1(i31, i32)
                Next
            Next
        End If

        DispStack = retval2("1")
        Dim zzir As Integer = retval2("1")
        retStr = Split(DispRecord(zzir, 0), "|PMS|")
        ' The dates again come from the row named in field 2, not from the stack row.
        zzir = Val(retStr(2))
        zcdt1 = CDate(DispRecord(zzir, retStr(1)))
        zcdt2 = CDate(DispRecord(zzir, retStr(1) + 1))

        cdt1 = zcdt1 : cdt2 = zcdt2
        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, ZZFCC, Me), 0)

    End Sub

    ''' <summary>
    ''' Same flow as the meeting report, for the invoice print report.
    ''' </summary>
    Public Sub InvoicePrintReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InvoicePrintReportToolStripMenuItem.Click
        On Error Resume Next

        Dim retStr() As String
        Dim ziiarr1, i31, i32, ZZFCC As Object

        Dim zcdt1, zcdt2 As Date
        zcdt1 = cdt1 : zcdt2 = cdt2

        Call Extra1Clear()
        Combo1.Visible = False : Combo2.Visible = False

        Dim zRepObj As New ReportEssReport2Net

        ' This report is gated by row 6, column 1 of SK_FrmCusparty's grid.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(6, 1) = 1 Then
            retval2 = zRepObj.as_invoiceprintreport_200911_MAIN(Me, ADOStrcnn, UseReportDateUniv, zcdt1, zcdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ziiarr1 = retval2("2")
            For i31 = LBound(ziiarr1, 1) To UBound(ziiarr1, 1)
                For i32 = LBound(ziiarr1, 2) To UBound(ziiarr1, 2)
                    DispRecord(i31, i32) = ziiarr1(i31, i32)
                Next
            Next
        End If

        DispStack = retval2("1")
        Dim zzir As Integer = retval2("1")
        retStr = Split(DispRecord(zzir, 0), "|PMS|")
        zzir = Val(retStr(2))
        zcdt1 = CDate(DispRecord(zzir, retStr(1)))
        zcdt2 = CDate(DispRecord(zzir, retStr(1) + 1))

        cdt1 = zcdt1 : cdt2 = zcdt2
        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, ZZFCC, Me), 0)

    End Sub

    ''' <summary>
    ''' Runs the master-party outstanding report, into a new Form11New when NewWinFlag is positive
    ''' and otherwise into this form.
    ''' </summary>
    Public Sub MasterOutstandingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MasterOutstandingToolStripMenuItem.Click
        On Error Resume Next
        Dim retStr() As String
        Dim ziiarr1, i31, i32 As Object

        Dim zcdt1, zcdt2 As Date
        zcdt1 = cdt1 : zcdt2 = cdt2

        Dim zRepObj As New ReportEssReport2Net
        Dim Myform As New Form11New
        Dim Myform1 As New Form11New
        If NewWinFlag > 0 Then
            Myform = Myform1
            ' In the new-window path, the current form is not cleared and its combos stay as they
            ' are.
            retval2 = zRepObj.NK_AgeOutMASTERParty_MAIN(Myform, ADOStrcnn, UseReportDateUniv, zcdt1, zcdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            '-----2
            ziiarr1 = retval2("2")
            '-----2
            For i31 = LBound(ziiarr1, 1) To UBound(ziiarr1, 1)
                For i32 = LBound(ziiarr1, 2) To UBound(ziiarr1, 2)
                    DispRecord(i31, i32) = ziiarr1(i31, i32)
                Next
            Next
            Myform1.MSHFlexGrid1.Focus()
        Else
            ' Only the same-window path clears and hides controls on this form.
            Call Extra1Clear()
            Combo1.Visible = False : Combo2.Visible = False
            retval2 = zRepObj.NK_AgeOutMASTERParty_MAIN(Me, ADOStrcnn, UseReportDateUniv, zcdt1, zcdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            '---From Orginal Calling
            ziiarr1 = retval2("2")
            '-----2
            For i31 = LBound(ziiarr1, 1) To UBound(ziiarr1, 1)
                For i32 = LBound(ziiarr1, 2) To UBound(ziiarr1, 2)
                    DispRecord(i31, i32) = ziiarr1(i31, i32)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")
        Dim zzir As Integer = retval2("1")
        retStr = Split(DispRecord(zzir, 0), "|PMS|")
        ' As in the gated reports, field 2 picks the row that holds the date pair.
        zzir = Val(retStr(2))
        zcdt1 = CDate(DispRecord(zzir, retStr(1)))
        zcdt2 = CDate(DispRecord(zzir, retStr(1) + 1))

        cdt1 = zcdt1 : cdt2 = zcdt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Myform1, Me), 0)
    End Sub

    ''' <summary>
    ''' Same two-path flow as the outstanding report, but the report object is PmsEssac4 and returns
    ''' the same "1"/"2" result shape.
    ''' </summary>
    Public Sub MultiTypeVoucherRegisterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MultiTypeVoucherRegisterToolStripMenuItem.Click
        On Error Resume Next
        Dim retStr() As String
        Dim ziiarr1, i31, i32 As Object

        Dim zcdt1, zcdt2 As Date
        zcdt1 = cdt1 : zcdt2 = cdt2

        Dim zRepObj As New PmsEssac4 ' PmsEssac4
        Dim Myform As New Form11New
        Dim Myform1 As New Form11New
        If NewWinFlag > 0 Then
            Myform = Myform1
            ' The voucher register is built in the new form and fills the shared DispRecord.
            retval2 = zRepObj.SK_VoucherTypeMnodetail_Main(Myform, ADOStrcnn, UseReportDateUniv, zcdt1, zcdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            '-----2
            ziiarr1 = retval2("2")
            '-----2
            For i31 = LBound(ziiarr1, 1) To UBound(ziiarr1, 1)
                For i32 = LBound(ziiarr1, 2) To UBound(ziiarr1, 2)
                    DispRecord(i31, i32) = ziiarr1(i31, i32)
                Next
            Next
            Myform1.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear()
            Combo1.Visible = False : Combo2.Visible = False
            ' Errors here are also skipped, so a failed call leaves the earlier DispRecord
            ' contents to be read back.
            retval2 = zRepObj.SK_VoucherTypeMnodetail_Main(Me, ADOStrcnn, UseReportDateUniv, zcdt1, zcdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            '---From Orginal Calling
            ziiarr1 = retval2("2")
            '-----2
            For i31 = LBound(ziiarr1, 1) To UBound(ziiarr1, 1)
                For i32 = LBound(ziiarr1, 2) To UBound(ziiarr1, 2)
                    DispRecord(i31, i32) = ziiarr1(i31, i32)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")
        Dim zzir As Integer = retval2("1")
        retStr = Split(DispRecord(zzir, 0), "|PMS|")
        ' Field 2 selects the row whose columns retStr(1) and retStr(1)+1 supply the new cdt1 and
        ' cdt2.
        zzir = Val(retStr(2))
        zcdt1 = CDate(DispRecord(zzir, retStr(1)))
        zcdt2 = CDate(DispRecord(zzir, retStr(1) + 1))

        cdt1 = zcdt1 : cdt2 = zcdt2
        ' When a new window was opened, it is that form, not this one, that gets the display
        ' setup.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Myform1, Me), 0)
    End Sub


End Class
