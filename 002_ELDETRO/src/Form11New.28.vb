' Runs four library reports from this form's menus, each through a pair of click handlers that
' pass a fast-mode flag to one shared runner. Each runner picks the form to draw into: this form,
' or a new Form11New when NewWinFlag is above zero. It then calls the report library, either by
' name for fast mode or through the direct main method, and copies the returned grid into
' pms.DispRecord. Finally it reads the report's date range back out of that grid into pms.cdt1 and
' pms.cdt2 and passes the target form to JK_SettingDisplayBoard.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports PmsEssReportNet
Imports PmsSmEssNet4V2


Imports ELDETRO.Support
Imports System.Security
Imports PmsEssReport2Net
Imports System.Net.Http
Imports Newtonsoft.Json
Imports PmsUserRightsNet4V2
Imports PmsEssReportMNet

Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Runs the party-wise company-wise credit note register and loads it into the display grid.
    ''' The period sent is pms.cdt1 to pms.cdt2, and afterwards those two fields hold the dates read
    ''' from the result.
    ''' </summary>
    Private Sub PmsRunBreakageExpiryProdCompReport(ByVal pmsUseFastMode As Boolean)

        ' A failing statement is skipped and the next one runs, so a report call that raises
        ' leaves the earlier pms.retval2 in place for the copy and date steps below.
        On Error Resume Next
        Dim RefArray As Object
        ' stdt and endt start at the current period and are overwritten with the dates found in
        ' the result row.
        Dim stdt As Date = pms.cdt1
        Dim endt As Date = pms.cdt2

        Dim obj_PmsEssReport2 As New PmsEssReport2Net.ReportEssReport2Net
        ' Two new forms are created. In the new-window branch obj_G is pointed at obj_l, so both
        ' names then refer to the same form; outside that branch neither form is drawn into.
        Dim obj_G As New Form11New
        Dim obj_l As New Form11New

        If NewWinFlag > 0 Then
            obj_G = obj_l
            ' Fast mode calls the _Fast_Main entry point by name at run time with eight arguments.
            ' The other path calls the main method directly with four more trailing arguments ("",
            ' "", 0, False).
            If (pmsUseFastMode = True) Then
                pms.retval2 = CallByName(obj_PmsEssReport2, "AS_PartyWiseCompanyWiseCreditNoteRegister_090411_Fast_Main", CallType.Method, obj_G, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            Else
                pms.retval2 = obj_PmsEssReport2.AS_PartyWiseCompanyWiseCreditNoteRegister_090411_main(obj_G, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, False)
            End If
            ' Item "2" of the result is a two-dimensional array. It is copied cell by cell into
            ' pms.DispRecord using its own bounds on both dimensions, so DispRecord must be at
            ' least that large.
            RefArray = pms.retval2.Item("2")
            For j As Integer = LBound(RefArray, 1) To UBound(RefArray, 1)
                For k As Integer = LBound(RefArray, 2) To UBound(RefArray, 2)
                    pms.DispRecord(j, k) = RefArray(j, k)
                Next k
            Next j
            ' Focus goes to the grid on the new form so the user lands on the fresh report.
            obj_l.MSHFlexGrid1.Focus()
        Else
            ' When drawing into this form, its current contents are cleared and both combo boxes
            ' are hidden before the report fills it.
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            If (pmsUseFastMode = True) Then
                pms.retval2 = CallByName(obj_PmsEssReport2, "AS_PartyWiseCompanyWiseCreditNoteRegister_090411_Fast_Main", CallType.Method, Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            Else
                pms.retval2 = obj_PmsEssReport2.AS_PartyWiseCompanyWiseCreditNoteRegister_090411_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, False)
            End If
            RefArray = pms.retval2.Item("2")
            For j As Integer = LBound(RefArray, 1) To UBound(RefArray, 1)
                For k As Integer = LBound(RefArray, 2) To UBound(RefArray, 2)
                    pms.DispRecord(j, k) = RefArray(j, k)
                Next k
            Next j
            MSHFlexGrid1.Focus()
        End If

        ' Item "1" serves twice: as the new display stack value and as the row index s of the
        ' DispRecord row that carries the report's date range.
        pms.DispStack = pms.retval2.Item("1")
        Dim s As Integer = pms.retval2.Item("1")
        ' Column 0 of row s holds text split on "|PMS|"; the second part is the column number of
        ' the start date, and the next column holds the end date. For example, "x|PMS|5" reads the
        ' start date from column 5. Because "5" + 1 converts to 6 under Option Strict Off, the end
        ' date comes from column 6.
        Dim strArray() As String = Split(pms.DispRecord(CInt(s), 0), "|PMS|")
        stdt = CDate(pms.DispRecord(s, strArray(1)))
        endt = CDate(pms.DispRecord(s, strArray(1) + 1))
        ' The dates read from the result replace the global period, so the next report run starts
        ' from the range stored in this result.
        pms.cdt1 = stdt
        pms.cdt2 = endt
        ' The display board is set up on the same form the report was drawn into: the new window
        ' when NewWinFlag is above zero, otherwise this form.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obj_G, Me), 0)


    End Sub


    ''' <summary>
    ''' Menu handler for the all-companies breakage and expiry reconciliation in normal mode.
    ''' </summary>
    Public Sub mnurptsalebreakexpiryreconall_Click(eventSender As Object, eventArgs As EventArgs) Handles mnurptsalebreakexpiryreconall.Click
        PmsRunBreakageExpiryReconAllReport(False)
    End Sub


    ''' <summary>
    ''' Runs the same report through the fast entry point. This handler has no Handles clause, so it
    ''' receives clicks only when attached with AddHandler.
    ''' </summary>
    Private Sub mnurptsalebreakexpiryreconallFast_Click(eventSender As Object, eventArgs As EventArgs)
        PmsRunBreakageExpiryReconAllReport(True)
    End Sub


    ''' <summary>
    ''' Runs StockReconciliationAllBreakage into the grid, following the same target-form, copy and
    ''' date read-back steps as the credit note runner above.
    ''' </summary>
    Private Sub PmsRunBreakageExpiryReconAllReport(ByVal pmsUseFastMode As Boolean)

        On Error Resume Next
        Dim RefArray As Object
        Dim stdt As Date = pms.cdt1
        Dim endt As Date = pms.cdt2

        Dim obj_PmsEssReport2 As New PmsEssReport2Net.ReportEssReport2Net

        Dim obj_G As New Form11New
        Dim obj_l As New Form11New

        ' With NewWinFlag above zero, the report goes to a new Form11New instead of this form.
        If NewWinFlag > 0 Then
            obj_G = obj_l
            If (pmsUseFastMode = True) Then
                pms.retval2 = CallByName(obj_PmsEssReport2, "StockReconciliationAllBreakage_Fast_Main", CallType.Method, obj_G, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            Else
                pms.retval2 = obj_PmsEssReport2.StockReconciliationAllBreakage_Main(obj_G, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, False)
            End If
            ' The returned grid must be in pms.DispRecord before the date row is read from it
            ' below.
            RefArray = pms.retval2.Item("2")
            For j As Integer = LBound(RefArray, 1) To UBound(RefArray, 1)
                For k As Integer = LBound(RefArray, 2) To UBound(RefArray, 2)
                    pms.DispRecord(j, k) = RefArray(j, k)
                Next k
            Next j
            obj_l.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            If (pmsUseFastMode = True) Then
                pms.retval2 = CallByName(obj_PmsEssReport2, "StockReconciliationAllBreakage_Fast_Main", CallType.Method, Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            Else
                pms.retval2 = obj_PmsEssReport2.StockReconciliationAllBreakage_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, False)
            End If
            RefArray = pms.retval2.Item("2")
            For j As Integer = LBound(RefArray, 1) To UBound(RefArray, 1)
                For k As Integer = LBound(RefArray, 2) To UBound(RefArray, 2)
                    pms.DispRecord(j, k) = RefArray(j, k)
                Next k
            Next j
            MSHFlexGrid1.Focus()
        End If

        ' As in the other runners, row Item "1" of the copied grid supplies the new period,
        ' through the column index stored after "|PMS|" in its first cell.
        pms.DispStack = pms.retval2.Item("1")
        Dim s As Integer = pms.retval2.Item("1")
        Dim strArray() As String = Split(pms.DispRecord(CInt(s), 0), "|PMS|")
        stdt = CDate(pms.DispRecord(s, strArray(1)))
        endt = CDate(pms.DispRecord(s, strArray(1) + 1))
        pms.cdt1 = stdt
        pms.cdt2 = endt
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obj_G, Me), 0)
    End Sub


    ''' <summary>
    ''' Menu handler for the company-wise breakage reconciliation in normal mode.
    ''' </summary>
    Public Sub mnurptsalebreakexpiryreconcompany_Click(eventSender As Object, eventArgs As EventArgs) Handles mnurptsalebreakexpiryreconcompany.Click
        PmsRunBreakageExpiryCompanyReport(False)
    End Sub


    ''' <summary>
    ''' Fast-mode variant. Like the other fast handlers, it needs AddHandler to receive clicks.
    ''' </summary>
    Private Sub mnurptsalebreakexpiryreconcompanyFast_Click(eventSender As Object, eventArgs As EventArgs)
        PmsRunBreakageExpiryCompanyReport(True)
    End Sub


    ''' <summary>
    ''' Runs StockReconciliationAllBreakageComp. Unlike the other runners, it passes the local stdt
    ''' and endt as the period instead of pms.cdt1 and pms.cdt2; both pairs hold the same values at
    ''' the call.
    ''' </summary>
    Private Sub PmsRunBreakageExpiryCompanyReport(ByVal pmsUseFastMode As Boolean)

        On Error Resume Next
        Dim RefArray As Object
        Dim stdt As Date = pms.cdt1
        Dim endt As Date = pms.cdt2

        Dim obj_PmsEssReport2 As New PmsEssReport2Net.ReportEssReport2Net
        stdt = pms.cdt1
        endt = pms.cdt2
        Dim obj_G As New Form11New
        Dim obj_l As New Form11New

        If NewWinFlag > 0 Then
            obj_G = obj_l
            If (pmsUseFastMode = True) Then
                pms.retval2 = CallByName(obj_PmsEssReport2, "StockReconciliationAllBreakageComp_Fast_Main", CallType.Method, obj_G, pms.ADOStrcnn, pms.UseReportDateUniv, stdt, endt, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            Else
                pms.retval2 = obj_PmsEssReport2.StockReconciliationAllBreakageComp_main(obj_G, pms.ADOStrcnn, pms.UseReportDateUniv, stdt, endt, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, False)
            End If
            RefArray = pms.retval2.Item("2")
            For j As Integer = LBound(RefArray, 1) To UBound(RefArray, 1)
                For k As Integer = LBound(RefArray, 2) To UBound(RefArray, 2)
                    pms.DispRecord(j, k) = RefArray(j, k)
                Next k
            Next j
            obj_l.MSHFlexGrid1.Focus()
        Else
            ' Clears this form and hides both combo boxes before reusing it for the report.
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            If (pmsUseFastMode = True) Then
                pms.retval2 = CallByName(obj_PmsEssReport2, "StockReconciliationAllBreakageComp_Fast_Main", CallType.Method, Me, pms.ADOStrcnn, pms.UseReportDateUniv, stdt, endt, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            Else
                pms.retval2 = obj_PmsEssReport2.StockReconciliationAllBreakageComp_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, stdt, endt, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, False)
            End If
            RefArray = pms.retval2.Item("2")
            For j As Integer = LBound(RefArray, 1) To UBound(RefArray, 1)
                For k As Integer = LBound(RefArray, 2) To UBound(RefArray, 2)
                    pms.DispRecord(j, k) = RefArray(j, k)
                Next k
            Next j
            MSHFlexGrid1.Focus()
        End If

        ' The date read-back reuses stdt and endt, so afterwards they hold the range found in the
        ' result rather than the range that was sent.
        pms.DispStack = pms.retval2.Item("1")
        Dim s As Integer = pms.retval2.Item("1")
        Dim strArray() As String = Split(pms.DispRecord(CInt(s), 0), "|PMS|")
        stdt = CDate(pms.DispRecord(s, strArray(1)))
        endt = CDate(pms.DispRecord(s, strArray(1) + 1))
        pms.cdt1 = stdt
        pms.cdt2 = endt
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obj_G, Me), 0)

    End Sub


    ''' <summary>
    ''' Menu handler for the Sk_RplOutReport run in normal mode.
    ''' </summary>
    Public Sub mnurptsalebreakexpreconrpl_Click(eventSender As Object, eventArgs As EventArgs) Handles mnurptsalebreakexpreconrpl.Click
        PmsRunBreakageExpiryRplReport(False)
    End Sub


    ''' <summary>
    ''' Fast-mode variant of the same report. It receives clicks only when attached with AddHandler.
    ''' </summary>
    Private Sub mnurptsalebreakexpreconrplFast_Click(eventSender As Object, eventArgs As EventArgs)
        PmsRunBreakageExpiryRplReport(True)
    End Sub


    ''' <summary>
    ''' Runs Sk_RplOutReport with the same steps as the other runners, sending pms.cdt1 to pms.cdt2
    ''' as the period.
    ''' </summary>
    Private Sub PmsRunBreakageExpiryRplReport(ByVal pmsUseFastMode As Boolean)

        On Error Resume Next
        Dim RefArray As Object
        Dim stdt As Date = pms.cdt1
        Dim endt As Date = pms.cdt2

        Dim obj_PmsEssReport2 As New PmsEssReport2Net.ReportEssReport2Net
        Dim obj_G As New Form11New
        Dim obj_l As New Form11New

        If NewWinFlag > 0 Then
            obj_G = obj_l
            If (pmsUseFastMode = True) Then
                pms.retval2 = CallByName(obj_PmsEssReport2, "Sk_RplOutReport_Fast_Main", CallType.Method, obj_G, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            Else
                pms.retval2 = obj_PmsEssReport2.Sk_RplOutReport_Main(obj_G, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, False)
            End If
            RefArray = pms.retval2.Item("2")
            For j As Integer = LBound(RefArray, 1) To UBound(RefArray, 1)
                For k As Integer = LBound(RefArray, 2) To UBound(RefArray, 2)
                    pms.DispRecord(j, k) = RefArray(j, k)
                Next k
            Next j
            obj_l.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            If (pmsUseFastMode = True) Then
                pms.retval2 = CallByName(obj_PmsEssReport2, "Sk_RplOutReport_Fast_Main", CallType.Method, Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            Else
                pms.retval2 = obj_PmsEssReport2.Sk_RplOutReport_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, False)
            End If
            RefArray = pms.retval2.Item("2")
            For j As Integer = LBound(RefArray, 1) To UBound(RefArray, 1)
                For k As Integer = LBound(RefArray, 2) To UBound(RefArray, 2)
                    pms.DispRecord(j, k) = RefArray(j, k)
                Next k
            Next j
            MSHFlexGrid1.Focus()
        End If

        ' After this step the global period follows the result row, and the next menu run sends it
        ' as its start and end dates.
        pms.DispStack = pms.retval2.Item("1")
        Dim s As Integer = pms.retval2.Item("1")
        Dim strArray() As String = Split(pms.DispRecord(CInt(s), 0), "|PMS|")
        stdt = CDate(pms.DispRecord(s, strArray(1)))
        endt = CDate(pms.DispRecord(s, strArray(1) + 1))
        pms.cdt1 = stdt
        pms.cdt2 = endt
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obj_G, Me), 0)
    End Sub

End Class
