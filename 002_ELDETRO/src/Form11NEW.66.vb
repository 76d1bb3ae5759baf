' Runs tax and HSN reports from menu clicks and loads the results into the shared display state.
' Each handler passes the connection string, the current date range cdt1/cdt2, DispStack,
' DispRecord and the login operator to a report routine, then takes the result grid from
' retval2("2") and the stack value from retval2("1"). It then reads the date range back from a
' marker cell in DispRecord into cdt1/cdt2, so the next report starts from those dates, and
' finally calls JK_SettingDisplayBoard. With On Error Resume Next, any failing step is skipped and
' the handler carries on.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    Public Sub HSNSummaryToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles HSNSummaryToolStripMenuItem1.Click
        On Error Resume Next

        Dim View As Object
        Dim I, J As Object
        Dim NewWin As Object
        Dim SD, ED As Date
        Dim I1 As Integer
        Dim val99() As String
        Dim TmpStr1 As String
        Dim TmpStr2 As String
        TmpStr1 = ""
        TmpStr2 = ""
        ' The range starts from the shared cdt1/cdt2 pair, which the end of every handler here
        ' overwrites.
        SD = cdt1 : ED = cdt2

        Dim objIot As Object = New PmsEssReportNet.ReportEssNet

        ' The report routine receives the form itself, so it can work on this form's controls
        ' while it builds its rows.
        retval2 = objIot.RG_PurchaseHSNSummary_Main(Me, ADOStrcnn, UseReportDateUniv, SD, ED, DispStack, DispRecord, LoginOperator)

        View = retval2("2")

        'Copy The Records to DispRecord
        For I = LBound(View, 1) To UBound(View, 1)
            For J = LBound(View, 2) To UBound(View, 2)
                ' The loop uses View's bounds, so DispRecord must be at least as large. Cells
                ' outside DispRecord fail and are skipped silently under On Error Resume Next.
                DispRecord(I, J) = View(I, J)
            Next J
        Next I

        DispStack = retval2("1")
        ' The "1" entry serves both as the new DispStack and as the row whose first cell holds a
        ' "|PMS|" marker string.
        I1 = retval2("1")
        val99 = Split(DispRecord(I1, 0), "|PMS|")
        ' For example, the marker "x|PMS|3|PMS|5" gives val99(1)="3" and val99(2)="5". I1 becomes
        ' 5, SD is read from DispRecord(5,3) and ED from DispRecord(5,4). If the marker has fewer
        ' than three parts, this line is skipped and I1 keeps the stack value.
        I1 = Val(val99(2))

        SD = DispRecord(I1, val99(1))
        ' With Option Strict Off, the string "3" plus 1 evaluates numerically to column 4, the
        ' column after the start date.
        ED = DispRecord(I1, val99(1) + 1)

        cdt1 = SD
        cdt2 = ED

        ' The party form is closed before the display board is refreshed.
        Call SK_FrmCusparty.Close()
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewWin, Me), 0)

    End Sub

    Public Sub HSNBillCopyDateWiseToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles HSNBillCopyDateWiseToolStripMenuItem1.Click
        On Error Resume Next

        Dim View As Object
        Dim I, J As Object
        Dim NewWin As Object
        Dim SD, ED As Date
        Dim I1 As Integer
        Dim val99() As String
        Dim TmpStr1 As String
        Dim TmpStr2 As String
        TmpStr1 = ""
        TmpStr2 = ""
        SD = cdt1 : ED = cdt2

        Dim objIot As Object = New PmsEssReportNet.ReportEssNet

        ' Same flow as the HSN summary handler; only the report routine called differs.
        retval2 = objIot.RG_HSNPurcahseCopyDateWise_Main(Me, ADOStrcnn, UseReportDateUniv, SD, ED, DispStack, DispRecord, LoginOperator)

        View = retval2("2")

        'Copy The Records to DispRecord
        For I = LBound(View, 1) To UBound(View, 1)
            For J = LBound(View, 2) To UBound(View, 2)
                DispRecord(I, J) = View(I, J)
            Next J
        Next I

        DispStack = retval2("1")
        I1 = retval2("1")
        val99 = Split(DispRecord(I1, 0), "|PMS|")
        I1 = Val(val99(2))

        SD = DispRecord(I1, val99(1))
        ED = DispRecord(I1, val99(1) + 1)

        cdt1 = SD
        cdt2 = ED

        Call SK_FrmCusparty.Close()
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewWin, Me), 0)

    End Sub

    Public Sub TaxStructureListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TaxStructureListToolStripMenuItem.Click
        On Error Resume Next

        Dim View As Object
        Dim I, J As Object
        Dim NewWin As Object
        Dim SD, ED As Date
        Dim I1 As Integer
        Dim val99() As String
        Dim TmpStr1 As String
        Dim TmpStr2 As String
        TmpStr1 = ""
        TmpStr2 = ""
        SD = cdt1 : ED = cdt2

        Dim objIot As Object = New PmsEssReportNet.ReportEssNet

        ' Same flow again, using the tax structure list routine.
        retval2 = objIot.MR_TaxStructureList_Main(Me, ADOStrcnn, UseReportDateUniv, SD, ED, DispStack, DispRecord, LoginOperator)

        View = retval2("2")

        'Copy The Records to DispRecord
        For I = LBound(View, 1) To UBound(View, 1)
            For J = LBound(View, 2) To UBound(View, 2)
                DispRecord(I, J) = View(I, J)
            Next J
        Next I

        DispStack = retval2("1")
        I1 = retval2("1")
        val99 = Split(DispRecord(I1, 0), "|PMS|")
        I1 = Val(val99(2))

        SD = DispRecord(I1, val99(1))
        ED = DispRecord(I1, val99(1) + 1)

        cdt1 = SD
        cdt2 = ED

        Call SK_FrmCusparty.Close()
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewWin, Me), 0)

    End Sub
    Public Sub InterIntraStateIOReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InterIntraStateIOReportToolStripMenuItem.Click
        On Error Resume Next

        Dim View As Object
        Dim I, J As Object
        Dim NewWin As Object
        Dim SD, ED As Date
        Dim I1 As Integer
        Dim val99() As String
        Dim TmpStr1 As String
        Dim TmpStr2 As String
        TmpStr1 = ""
        TmpStr2 = ""
        SD = cdt1 : ED = cdt2

        Dim objIot As Object = New PmsEssReportNet.ReportEssNet

        ' Same flow, using the interstate in/out routine.
        retval2 = objIot.MR_InterstateInOut_Main(Me, ADOStrcnn, UseReportDateUniv, SD, ED, DispStack, DispRecord, LoginOperator)

        View = retval2("2")

        'Copy The Records to DispRecord
        For I = LBound(View, 1) To UBound(View, 1)
            For J = LBound(View, 2) To UBound(View, 2)
                DispRecord(I, J) = View(I, J)
            Next J
        Next I

        DispStack = retval2("1")
        I1 = retval2("1")
        val99 = Split(DispRecord(I1, 0), "|PMS|")
        I1 = Val(val99(2))

        SD = DispRecord(I1, val99(1))
        ED = DispRecord(I1, val99(1) + 1)

        cdt1 = SD
        cdt2 = ED

        Call SK_FrmCusparty.Close()
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewWin, Me), 0)

    End Sub
    Public Sub GSTIOOnSaleBasicToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GSTIOOnSaleBasicToolStripMenuItem.Click
        On Error Resume Next

        Dim View As Object
        Dim I, J As Object
        Dim SD, ED As Date
        SD = cdt1 : ED = cdt2

        Dim objAC As New PmsEssacNet.PmsEssac4
        Dim Ex1 As New Extra1
        Dim NewExtra1 As New Extra1
        ' When NewWinFlag is positive, the GST report is built into a separate Extra1 instance
        ' instead of this form, and the focus moves to that window's grid.
        If NewWinFlag > 0 Then

            'Copy the Current extra1 object to the new Extra1 object
            Ex1 = NewExtra1
            'Call the procedure file with New obj as container
            retval2 = objAC.MR_GstInputOutput_Main(Ex1, ADOStrcnn, UseReportDateUniv, SD, ED, DispStack, DispRecord, LoginOperator, "", "")
            View = retval2("2")

            For I = LBound(View, 1) To UBound(View, 1)
                For J = LBound(View, 2) To UBound(View, 2)
                    DispRecord(I, J) = View(I, J)
                Next
            Next
            NewExtra1.MSHFlexGrid1.Focus()

        Else
            ' When the report goes to this form, the form is cleared and both combo boxes are
            ' hidden before it is filled.
            Extra1Clear()

            Combo1.Visible = False
            Combo2.Visible = False

            ' This routine takes two extra string arguments, both passed empty here.
            retval2 = objAC.MR_GstInputOutput_Main(Me, ADOStrcnn, UseReportDateUniv, SD, ED, DispStack, DispRecord, LoginOperator, "", "")
            View = retval2("2")

            For I = LBound(View, 1) To UBound(View, 1)
                For J = LBound(View, 2) To UBound(View, 2)
                    DispRecord(I, J) = View(I, J)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")
        Dim val1 As Integer = retval2("1")
        Dim s() As String = Split(DispRecord(val1, 0), "|PMS|")
        ' Same marker lookup as the other handlers: field 2 gives the row, and field 1 gives the
        ' start-date column, with the end date in the column after it.
        val1 = Val(s(2))

        SD = DispRecord(val1, s(1))
        ED = DispRecord(val1, s(1) + 1)

        cdt1 = SD
        cdt2 = ED

        ' The display board is set on whichever target received the report: Ex1 or this form.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Ex1, Me), 0)

        Exit Sub
    End Sub
End Class
