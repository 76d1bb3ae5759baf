' Five menu handlers each run one report or ledger routine against a display grid, then restore
' the shared date range from the record that routine leaves behind. Each handler reads the current
' range from pms.cdt1 and pms.cdt2 and picks a target form: a fresh Form11New when NewWinFlag is
' above zero, otherwise this form with its combos hidden. It passes that form, the connection
' string, the dates, DispStack and DispRecord to the routine. The result in pms.retval2 is
' unpacked in a fixed order: item "2" fills DispRecord, item "1" becomes DispStack and picks the
' row to parse, and only then are the dates recovered and the display board set on the target
' form.
Imports MSHierarchicalFlexGridLib
Imports IWshRuntimeLibrary
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports ADODB
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop
Imports VB = Microsoft.VisualBasic
Imports System.Convert
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports Microsoft.VisualBasic.Interaction


Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    Public Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        ' With On Error Resume Next, any statement that fails is skipped and the handler carries
        ' on, so a short split or an out-of-range index leaves the earlier value in place instead
        ' of stopping the handler.
        On Error Resume Next

        Dim COL As Object
        Dim R As Object
        Dim C As Object

        ' Cdt1 and Cdt2 start as the shared range and are overwritten near the end with the range
        ' stored in the returned record.
        Dim Cdt1, Cdt2 As Date
        Cdt1 = pms.cdt1
        Cdt2 = pms.cdt2
        Dim a_PmsEssac As New PmsEssacNet.PmsEssac4
        Dim RtnFrm As New Form11New
        Dim NewWindow As New Form11New

        ' A positive NewWinFlag sends the report to NewWindow; otherwise this form is cleared and
        ' reused, so its current grid contents are replaced.
        If NewWinFlag > 0 Then
            RtnFrm = NewWindow
            pms.retval2 = a_PmsEssac.SK_ClaimRegister_Main(RtnFrm, pms.ADOStrcnn, pms.UseReportDateUniv, Cdt1, Cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            ' Item "2" is a two-dimensional array copied cell by cell over the same indices of
            ' pms.DispRecord. Cells outside that array's bounds keep their old values.
            COL = pms.retval2.Item("2")
            For R = LBound(COL, 1) To UBound(COL, 1)
                For C = LBound(COL, 2) To UBound(COL, 2)
                    pms.DispRecord(R, C) = COL(R, C)
                Next
            Next
            NewWindow.MSHFlexGrid1.Focus()

        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = a_PmsEssac.SK_ClaimRegister_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, Cdt1, Cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            COL = pms.retval2.Item("2")
            For R = LBound(COL, 1) To UBound(COL, 1)
                For C = LBound(COL, 2) To UBound(COL, 2)
                    pms.DispRecord(R, C) = COL(R, C)
                Next
            Next
            MSHFlexGrid1.Focus()

        End If
        ' Item "1" is stored as the new display stack depth. The same number is also read as the
        ' DispRecord row whose column 0 holds the "|PMS|"-delimited header.
        pms.DispStack = pms.retval2.Item("1")
        Dim RR As Integer
        RR = pms.retval2.Item("1")

        ' The header must split into at least three parts. Part 2 is the row that holds the dates,
        ' and part 1 is the column of the start date.
        Dim AR() As String = Split(pms.DispRecord(RR, 0), "|PMS|")
        RR = Val(AR(2))
        ' For a header "x|PMS|3|PMS|5", RR becomes 5 and Cdt1 is read from DispRecord(5, 3).
        ' Adding 1 to the string "3" converts it to a number, so Cdt2 comes from DispRecord(5, 4).
        Cdt1 = pms.DispRecord(RR, AR(1))
        Cdt2 = pms.DispRecord(RR, AR(1) + 1)
        ' Writing the dates back lets the next handler start from the range this report used.
        pms.cdt1 = Cdt1
        pms.cdt2 = Cdt2

        ' IIf evaluates both arguments, but only the form that received the report is passed to
        ' the display board with mode 0.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, RtnFrm, Me), 0)
    End Sub
    ''' <summary>
    ''' Ledger variant of the same flow. It calls LedgerMaster_main directly rather than through a
    ''' component instance, and passes one argument fewer than the other routines.
    ''' </summary>
    Public Sub MasterLedgerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MasterLedgerToolStripMenuItem.Click
        On Error Resume Next

        Dim COL As Object
        Dim R As Object
        Dim C As Object

        Dim Cdt1, Cdt2 As Date
        Cdt1 = pms.Cdt1
        Cdt2 = pms.Cdt2

        Dim RtnFrm As New Form11New
        Dim NewWindow As New Form11New

        ' RtnFrm is reassigned to NewWindow, so the form given to LedgerMaster_main and the one
        ' focused afterwards are the same instance.
        If NewWinFlag > 0 Then
            RtnFrm = NewWindow


            pms.retval2 = LedgerMaster_main(RtnFrm, pms.ADOStrcnn, pms.UseReportDateUniv, Cdt1, Cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")


            COL = pms.retval2.Item("2")
            For R = LBound(COL, 1) To UBound(COL, 1)
                For C = LBound(COL, 2) To UBound(COL, 2)
                    pms.DispRecord(R, C) = COL(R, C)
                Next
            Next
            NewWindow.MSHFlexGrid1.Focus()

        Else

            ' Unlike the other four handlers, this branch hides the combos without calling
            ' Extra1Clear first.
            Combo1.Visible = False
            Combo2.Visible = False


            pms.retval2 = LedgerMaster_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, Cdt1, Cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")

            COL = pms.retval2.Item("2")
            For R = LBound(COL, 1) To UBound(COL, 1)
                For C = LBound(COL, 2) To UBound(COL, 2)
                    pms.DispRecord(R, C) = COL(R, C)
                Next
            Next
            MSHFlexGrid1.Focus()

        End If
        ' Same unpacking as the first handler: the stack depth doubles as the header row whose
        ' third part points to the row holding the dates.
        pms.DispStack = pms.retval2.Item("1")
        Dim RR As Integer
        RR = pms.retval2.Item("1")

        Dim AR() As String = Split(pms.DispRecord(RR, 0), "|PMS|")
        RR = Val(AR(2))
        Cdt1 = pms.DispRecord(RR, AR(1))
        Cdt2 = pms.DispRecord(RR, AR(1) + 1)
        pms.cdt1 = Cdt1
        pms.cdt2 = Cdt2


        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, RtnFrm, Me), 0)


    End Sub
    ''' <summary>
    ''' Reconciliation variant, driven by SK_Reconcile_main on a PmsEssac4 instance with the same
    ''' arguments as the claim register.
    ''' </summary>
    Public Sub CheckReconclieToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckReconclieToolStripMenuItem.Click
        On Error Resume Next

        Dim COL As Object
        Dim R As Object
        Dim C As Object

        Dim Cdt1, Cdt2 As Date
        Cdt1 = pms.cdt1
        Cdt2 = pms.cdt2
        Dim a_PmsEssac As New PmsEssacNet.PmsEssac4
        Dim RtnFrm As New Form11New
        Dim NewWindow As New Form11New

        If NewWinFlag > 0 Then
            RtnFrm = NewWindow
            pms.retval2 = a_PmsEssac.SK_Reconcile_main(RtnFrm, pms.ADOStrcnn, pms.UseReportDateUniv, Cdt1, Cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            COL = pms.retval2.Item("2")
            For R = LBound(COL, 1) To UBound(COL, 1)
                For C = LBound(COL, 2) To UBound(COL, 2)
                    pms.DispRecord(R, C) = COL(R, C)
                Next
            Next
            NewWindow.MSHFlexGrid1.Focus()

        Else
            ' Extra1Clear runs before the combos are hidden, so the reused form is reset before
            ' the routine writes to it.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = a_PmsEssac.SK_Reconcile_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, Cdt1, Cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            COL = pms.retval2.Item("2")
            For R = LBound(COL, 1) To UBound(COL, 1)
                For C = LBound(COL, 2) To UBound(COL, 2)
                    pms.DispRecord(R, C) = COL(R, C)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1")
        Dim RR As Integer
        RR = pms.retval2.Item("1")

        ' The start-date column comes from the header's second part, and the end date is always
        ' read from the next column.
        Dim AR() As String = Split(pms.DispRecord(RR, 0), "|PMS|")
        RR = Val(AR(2))
        Cdt1 = pms.DispRecord(RR, AR(1))
        Cdt2 = pms.DispRecord(RR, AR(1) + 1)
        pms.cdt1 = Cdt1
        pms.cdt2 = Cdt2

        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, RtnFrm, Me), 0)

    End Sub
    ''' <summary>
    ''' Sales summary variant. The routine comes from a ReportEssReport2Net instance rather than
    ''' PmsEssac4.
    ''' </summary>
    Public Sub SaleReportCompanyHqtrPartySummaryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaleReportCompanyHqtrPartySummaryToolStripMenuItem.Click
        On Error Resume Next

        Dim Col As Object
        Dim R As Object
        Dim C As Object

        Dim Cdt1, Cdt2 As Date
        Cdt1 = pms.cdt1
        Cdt2 = pms.cdt2
        Dim a_ReportEssReport2Net As New PmsEssReport2Net.ReportEssReport2Net
        Dim RtnFrm As New Form11New
        Dim NewWindow As New Form11New

        If NewWinFlag > 0 Then
            RtnFrm = NewWindow
            pms.retval2 = a_ReportEssReport2Net.SK_SaleReportCompHqrPartySuMMary_MAIN(RtnFrm, pms.ADOStrcnn, pms.UseReportDateUniv, Cdt1, Cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            ' The returned grid data replaces DispRecord cell by cell; the new window only
            ' receives focus after the copy.
            Col = pms.retval2.Item("2")
            For R = LBound(Col, 1) To UBound(Col, 1)
                For C = LBound(Col, 2) To UBound(Col, 2)
                    pms.DispRecord(R, C) = Col(R, C)
                Next
            Next
            NewWindow.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = a_ReportEssReport2Net.SK_SaleReportCompHqrPartySuMMary_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, Cdt1, Cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            Col = pms.retval2.Item("2")
            For R = LBound(Col, 1) To UBound(Col, 1)
                For C = LBound(Col, 2) To UBound(Col, 2)
                    pms.DispRecord(R, C) = Col(R, C)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1")
        Dim RR As Integer
        RR = pms.retval2.Item("1")

        ' If the header row has fewer than three parts, the statements that index AR fail and are
        ' skipped, so pms.cdt1 and pms.cdt2 keep the range read at the start.
        Dim AR() As String = Split(pms.DispRecord(RR, 0), "|PMS|")
        RR = Val(AR(2))
        Cdt1 = pms.DispRecord(RR, AR(1))
        Cdt2 = pms.DispRecord(RR, AR(1) + 1)
        pms.cdt1 = Cdt1
        pms.cdt2 = Cdt2

        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, RtnFrm, Me), 0)

    End Sub
    ''' <summary>
    ''' Detail counterpart of the sales summary. It calls SK_SaleReportCompHqrPartyDetail_MAIN on
    ''' the same component with identical arguments.
    ''' </summary>
    Public Sub CompanyHqtrPartyProductDetailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompanyHqtrPartyProductDetailToolStripMenuItem.Click
        On Error Resume Next

        Dim Col As Object
        Dim R As Object
        Dim C As Object

        Dim Cdt1, Cdt2 As Date
        Cdt1 = pms.cdt1
        Cdt2 = pms.cdt2
        Dim a_ReportEssReport2Net As New PmsEssReport2Net.ReportEssReport2Net
        Dim RtnFrm As New Form11New
        Dim NewWindow As New Form11New

        If NewWinFlag > 0 Then
            RtnFrm = NewWindow
            pms.retval2 = a_ReportEssReport2Net.SK_SaleReportCompHqrPartyDetail_MAIN(RtnFrm, pms.ADOStrcnn, pms.UseReportDateUniv, Cdt1, Cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            Col = pms.retval2.Item("2")
            For R = LBound(Col, 1) To UBound(Col, 1)
                For C = LBound(Col, 2) To UBound(Col, 2)
                    pms.DispRecord(R, C) = Col(R, C)
                Next
            Next
            NewWindow.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = a_ReportEssReport2Net.SK_SaleReportCompHqrPartyDetail_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, Cdt1, Cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            Col = pms.retval2.Item("2")
            For R = LBound(Col, 1) To UBound(Col, 1)
                For C = LBound(Col, 2) To UBound(Col, 2)
                    pms.DispRecord(R, C) = Col(R, C)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' DispStack is updated only after both branches have finished copying DispRecord, so the
        ' row index it names refers to the refreshed data.
        pms.DispStack = pms.retval2.Item("1")
        Dim RR As Integer
        RR = pms.retval2.Item("1")

        Dim AR() As String = Split(pms.DispRecord(RR, 0), "|PMS|")
        RR = Val(AR(2))
        Cdt1 = pms.DispRecord(RR, AR(1))
        Cdt2 = pms.DispRecord(RR, AR(1) + 1)
        pms.cdt1 = Cdt1
        pms.cdt2 = Cdt2

        ' Choosing the target form again keeps the display board on the window that actually shows
        ' this report.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, RtnFrm, Me), 0)

    End Sub

End Class
