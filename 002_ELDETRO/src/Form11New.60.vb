' Menu handlers on a report-display form that each open one accounting report or register. The
' simple handlers first require a Report_Rpt folder under WArea, call one report routine, then
' refresh the display board. The others call a report library, drawing into either a fresh
' Form11New (when NewWinFlag > 0) or this form. They then copy element "2" of the returned
' pms.retval2 into pms.DispRecord, make element "1" the current pms.DispStack, and read that row's
' date range back into pms.cdt1/pms.cdt2. The two summary handlers run their report only when
' SK_FrmCusparty's grid cell (1,1) is 1, and they close that form afterwards.
Imports System.Data.OleDb
Imports System.IO
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Ionic.Zip
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.PowerPacks
Imports pmsCommonNet
Imports PmsEssReportNet
Imports PmsGstMRValidation.PmsGstValidationDll
Imports PmsRmAppNet
Imports PmsSmEssNet

Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

#Region "Report Area Click Events"


    ''' <summary>
    ''' Opens the trial balance, but only once tax accounts are ready. When NewWinFlag &gt; 0 the
    ''' report goes into a new Form11New; otherwise this form is cleared and reused.
    ''' </summary>
    Public Sub TrailBalanceToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TrailBalanceToolStripMenuItem.Click
        ' With On Error Resume Next, any failing statement below is skipped and the handler
        ' carries on with the following line, so later steps can run on partial state.
        On Error Resume Next
        Dim ExcelOpt As Object
        Dim PrintOpt As Object
        Dim Filenameonly As String = String.Empty
        Dim Reportpath As String = String.Empty
        ' The report files are expected in WArea\Report_Rpt; without that folder nothing else in
        ' the handler runs.
        Reportpath = WArea & "\Report_Rpt"
        If Not System.IO.Directory.Exists(Reportpath) Then
            MsgBox("Report_Rpt Folder Not Found." & vbCrLf & "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        Dim Test As Boolean = False
        Dim Etax As Integer = 0
        Dim Ein As Integer = 0
        Dim Eout As Integer = 0
        Dim Ecd As Integer = 0
        ' A False result from MR_PMSCheckTable marks that tax table as absent by setting its flag
        ' to 1.
        Test = MR_PMSCheckTable("Sale_TaxAc", pms.ADOStrcnn, True) : If Test = False Then Ein = 1
        Test = MR_PMSCheckTable("Tout_TaxAc", pms.ADOStrcnn, True) : If Test = False Then Eout = 1
        Test = MR_PMSCheckTable("Credit_TaxAc", pms.ADOStrcnn, True) : If Test = False Then Ecd = 1
        ' Etax ends as 1 when all three tables are absent, 2 when at least one exists and
        ' AllowNew_TaxAc is True, and otherwise stays 0. For example, Sale_TaxAc present with the
        ' other two missing gives Ein=0, so Etax is 0 and then 2.
        If Ein = 1 And Eout = 1 And Ecd = 1 Then Etax = 1 'NO Table in sql/access
        If Etax <> 1 And AllowNew_TaxAc = True Then Etax = 2
        ' Any Etax other than 2 shows the warning below. Whatever the button result, the trial
        ' balance call is skipped because Etax is no longer 2.
        If Etax <> 2 Then
            Dim Msg As String = String.Empty
            Msg = Space(6) & "Tax Is Not Prepared On Your Data. " & vbCrLf
            Msg = Msg & Space(6) & "It Is Compulsory To Prepare It To View Trial Balance Report. "

            Dim jk As Integer = ShowCustomeMsgBoxJK((Msg), "&Ok", "Tax Is Not Prepared", ("Follow The Steps Below To Prepare Tax:" & vbCrLf & "Utility->Data Maintainance Manager->Maintainance&&Refresh Database->" & vbCrLf & "Data Maintainance->Tax Account Preparation."), 1, enmMsgBoxStyle.MsgWarning, 30, PrintOpt, ExcelOpt, "", False, 3)
            ' A return value of 1 leaves at once. Any other value falls through with Etax=1, so
            ' only focus and the display-board refresh still run.
            If jk = 1 Then
                Exit Sub
            End If
            Etax = 1
        End If

        Dim cdt2 As Date = pms.cdt2 : Dim cdt1 As Date = pms.cdt1
        Dim PmsEssac As New PmsEssacNet.PmsEssac4
        Dim NewForm As New Form11New
        Dim NewForm1 As New Form11New
        If NewWinFlag > 0 Then
            ' NewForm and NewForm1 now point to the same new instance, so the report target and
            ' the grid that gets focus are one window.
            NewForm = NewForm1
            If Etax = 2 Then
                pms.retval2 = TrailBalanceAllWithGroup(NewForm, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, True, pms.D_pwd, WArea, 0)
            End If

            NewForm1.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False : Combo2.Visible = False
            If Etax = 2 Then
                pms.retval2 = TrailBalanceAllWithGroup(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, True, pms.D_pwd, WArea, 0)
            End If

            MSHFlexGrid1.Focus()
        End If

        ' IIf chooses the form the report was drawn on, so the display-board settings apply to
        ' that window.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm, Me), 0)

    End Sub
    ''' <summary>
    ''' Same folder check as the trial balance. The register routine is passed a pair of names: a
    ''' base name and its "detail" counterpart.
    ''' </summary>
    Public Sub ReceiptRegisterToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles ReceiptRegisterToolStripMenuItem2.Click
        On Error Resume Next
        Dim Filenameonly As String = String.Empty
        Dim Reportpath As String = String.Empty
        Dim NewVariable As System.Object
        Reportpath = WArea & "\Report_Rpt"
        If Not System.IO.Directory.Exists(Reportpath) Then
            MsgBox("Report_Rpt Folder Not Found." & vbCrLf & "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        ar_ReceiptMoneyRegister("money", "moneydetail")
        ' NewVariable is never assigned in this handler, so with a new window the display board is
        ' given that unassigned object rather than a form.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, CType(NewVariable, System.Object), Me), 0)
    End Sub
    Public Sub VoucherRegisterToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles VoucherRegisterToolStripMenuItem2.Click
        On Error Resume Next
        Dim Filenameonly As String = String.Empty
        Dim Reportpath As String = String.Empty
        Dim NewVariable As System.Object
        Reportpath = WArea & "\Report_Rpt"
        If Not System.IO.Directory.Exists(Reportpath) Then
            MsgBox("Report_Rpt Folder Not Found." & vbCrLf & "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        ar_ReceiptVoucherRegister("voucher", "voucherdetail")
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, CType(NewVariable, System.Object), Me), 0)
    End Sub
    Public Sub JournalRegisterToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles JournalRegisterToolStripMenuItem2.Click
        On Error Resume Next
        Dim Filenameonly As String = String.Empty
        Dim Reportpath As String = String.Empty
        Dim NewVariable As System.Object
        Reportpath = WArea & "\Report_Rpt"
        If Not System.IO.Directory.Exists(Reportpath) Then
            MsgBox("Report_Rpt Folder Not Found." & vbCrLf & "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        ar_ReceiptJournalRegister("journal", "journaldetail")
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, CType(NewVariable, System.Object), Me), 0)
    End Sub
    Public Sub MultiVoucherRegisterToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles MultiVoucherRegisterToolStripMenuItem2.Click
        On Error Resume Next
        Dim Filenameonly As String = String.Empty
        Dim Reportpath As String = String.Empty
        Dim NewVariable As System.Object
        Reportpath = WArea & "\Report_Rpt"
        If Not System.IO.Directory.Exists(Reportpath) Then
            MsgBox("Report_Rpt Folder Not Found." & vbCrLf & "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        ar_ReceiptMJournalRegister("Mjournal", "Mjournaldetail")
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, CType(NewVariable, System.Object), Me), 0)
    End Sub
    Public Sub ToolStripMenuItem5_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem5.Click
        On Error Resume Next
        Dim Filenameonly As String = String.Empty
        Dim Reportpath As String = String.Empty
        Dim NewVariable As System.Object
        Reportpath = WArea & "\Report_Rpt"
        If Not System.IO.Directory.Exists(Reportpath) Then
            MsgBox("Report_Rpt Folder Not Found." & vbCrLf & "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        RG_DayBookPrint()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, CType(NewVariable, System.Object), Me), 0)
    End Sub
    ''' <summary>
    ''' This handler has no Handles clause, so it runs only when attached with AddHandler or called
    ''' directly.
    ''' </summary>
    Public Sub PassbookLedgerToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        On Error Resume Next
        Dim Filenameonly As String = String.Empty
        Dim Reportpath As String = String.Empty
        Dim NewVariable As System.Object
        Reportpath = WArea & "\Report_Rpt"
        If Not System.IO.Directory.Exists(Reportpath) Then
            MsgBox("Report_Rpt Folder Not Found." & vbCrLf & "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        RG_PassBookLedger()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, CType(NewVariable, System.Object), Me), 0)
    End Sub
    ''' <summary>
    ''' Purchase remarks report. The report library fills the target form, and its result collection
    ''' is then used to rebuild the shared display state.
    ''' </summary>
    Public Sub RemarksVerificationToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RemarksVerificationToolStripMenuItem.Click
        On Error Resume Next
        Dim NewVariable As System.Object
        Dim cdt2 As Date = pms.cdt2 : Dim cdt1 As Date = pms.cdt1
        Dim PmsEss As New PmsEssReportNet.ReportEssNet
        Dim NewForm As New Form11New
        Dim NewForm1 As New Form11New
        If NewWinFlag > 0 Then
            NewForm = NewForm1
            pms.retval2 = PmsEss.PurchaseRemarksReport(NewForm, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ' Element "2" is a two-dimensional array. It is copied cell by cell at the same
            ' indices, so pms.DispRecord must be at least as large in both dimensions.
            NewVariable = pms.retval2.Item("2")
            For i As Object = LBound(NewVariable, 1) To UBound(NewVariable, 1)
                For j As Object = LBound(NewVariable, 2) To UBound(NewVariable, 2)
                    pms.DispRecord(i, j) = NewVariable(i, j)
                Next
            Next
            NewForm1.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False : Combo2.Visible = False
            pms.retval2 = PmsEss.PurchaseRemarksReport(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            NewVariable = pms.retval2.Item("2")
            For i As Object = LBound(NewVariable, 1) To UBound(NewVariable, 1)
                For j As Object = LBound(NewVariable, 2) To UBound(NewVariable, 2)
                    pms.DispRecord(i, j) = NewVariable(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Element "1" is the stack level of the report just produced. It becomes the current
        ' DispStack and selects which DispRecord row holds its settings.
        pms.DispStack = pms.retval2.Item("1")
        Dim stackvalue As Integer = pms.retval2.Item("1")
        Dim tmp1() As String
        ' Column 0 of the current row holds a "|PMS|"-separated string, and its second piece is
        ' used as a column index.
        tmp1 = Split(pms.DispRecord(stackvalue, 0), "|PMS|")
        ' The start date sits in the indexed column and the end date in the next one. For a cell
        ' of "X|PMS|5", cdt1 comes from column 5 and cdt2 from column 6, because the string "5"
        ' plus 1 is added numerically.
        cdt1 = pms.DispRecord(stackvalue, tmp1(1))
        cdt2 = pms.DispRecord(stackvalue, tmp1(1) + 1)
        ' Writing the dates back to pms makes the next report start from this report's range.
        pms.cdt1 = cdt1 : pms.cdt2 = cdt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm, Me), 0)
    End Sub
    ''' <summary>
    ''' Daily sale summary. The report runs only when SK_FrmCusparty's grid cell (1,1) has the
    ''' numeric value 1, and the final argument 14 to Form11Registers selects this register.
    ''' </summary>
    Public Sub DailySaleSummaryToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles DailySaleSummaryToolStripMenuItem1.Click
        On Error Resume Next
        Form11Clear()
        Dim Newvariable As System.Object
        Dim NewForm As New Form11New
        Dim NewForm1 As New Form11New
        Dim PmsEssac As New PmsEssacNet.PmsEssac4
        Dim NewForm11 As New Form11New
        ' The dates passed are copies of pms.cdt1/pms.cdt2 taken just before the call.
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then
            Dim CurrDate2 As Date = pms.cdt2 : Dim currdate1 As Date = pms.cdt1
            If NewWinFlag > 0 Then
                NewForm = NewForm1
                pms.retval2 = PmsEssac.Form11Registers(NewForm, pms.ADOStrcnn, pms.UseReportDateUniv, currdate1, CurrDate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea, "", "", 0, 14)
                Newvariable = pms.retval2.Item("2")
                For i As Object = LBound(Newvariable, 1) To UBound(Newvariable, 1)
                    For j As Object = LBound(Newvariable, 2) To UBound(Newvariable, 2)
                        pms.DispRecord(i, j) = Newvariable(i, j)
                    Next
                Next
                NewForm1.MSHFlexGrid1.Focus()
            Else
                Form11Clear()
                Combo1.Visible = False : Combo2.Visible = False
                pms.retval2 = PmsEssac.Form11Registers(Me, pms.ADOStrcnn, pms.UseReportDateUniv, currdate1, CurrDate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea, "", "", 0, 14)
                Newvariable = pms.retval2.Item("2")
                For i As Object = LBound(Newvariable, 1) To UBound(Newvariable, 1)
                    For j As Object = LBound(Newvariable, 2) To UBound(Newvariable, 2)
                        pms.DispRecord(i, j) = Newvariable(i, j)
                    Next
                Next
                MSHFlexGrid1.Focus()
            End If
            MSHFlexGrid1.Focus()
        End If
        ' The stack and dates are updated even when the condition above was not met, in which case
        ' they come from whatever pms.retval2 already held.
        pms.DispStack = pms.retval2.Item("1")
        Dim stackvalue As Integer = pms.retval2.Item("1")
        Dim tmp1() As String
        tmp1 = Split(pms.DispRecord(stackvalue, 0), "|PMS|")
        Dim cdt1 As Date = pms.DispRecord(stackvalue, tmp1(1))
        Dim cdt2 As Date = pms.DispRecord(stackvalue, tmp1(1) + 1)
        pms.cdt1 = cdt1 : pms.cdt2 = cdt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm, Me), 0)
        ' SK_FrmCusparty is closed only after its grid value has been read and the display board
        ' set.
        SK_FrmCusparty.Close()
    End Sub

    ''' <summary>
    ''' Monthly summary. This is the same flow as the daily summary, with 15 as the final
    ''' Form11Registers argument. The PmsEss and NewForm11 instances are created but not used.
    ''' </summary>
    Public Sub MonthlySummaryToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles MonthlySummaryToolStripMenuItem1.Click
        On Error Resume Next
        Form11Clear()
        Dim Newvariable As System.Object
        Dim NewForm As New Form11New
        Dim NewForm1 As New Form11New
        Dim PmsEss As New PmsEssReportNet.ReportEssNet
        Dim PmsEssac As New PmsEssacNet.PmsEssac4
        Dim NewForm11 As New Form11New
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then
            Dim CurrDate2 As Date = pms.cdt2 : Dim currdate1 As Date = pms.cdt1
            If NewWinFlag > 0 Then
                NewForm = NewForm1
                pms.retval2 = PmsEssac.Form11Registers(NewForm, pms.ADOStrcnn, pms.UseReportDateUniv, currdate1, CurrDate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea, "", "", 0, 15)
                Newvariable = pms.retval2.Item("2")
                For i As Object = LBound(Newvariable, 1) To UBound(Newvariable, 1)
                    For j As Object = LBound(Newvariable, 2) To UBound(Newvariable, 2)
                        pms.DispRecord(i, j) = Newvariable(i, j)
                    Next
                Next
                NewForm1.MSHFlexGrid1.Focus()
            Else
                Form11Clear()
                Combo1.Visible = False : Combo2.Visible = False

                ' The current-form path hides both combo boxes before the report draws into this
                ' form.
                pms.retval2 = PmsEssac.Form11Registers(Me, pms.ADOStrcnn, pms.UseReportDateUniv, currdate1, CurrDate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea, "", "", 0, 15)
                Newvariable = pms.retval2.Item("2")
                For i As Object = LBound(Newvariable, 1) To UBound(Newvariable, 1)
                    For j As Object = LBound(Newvariable, 2) To UBound(Newvariable, 2)
                        pms.DispRecord(i, j) = Newvariable(i, j)
                    Next
                Next
                MSHFlexGrid1.Focus()
            End If
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1")
        Dim stackvalue As Integer = pms.retval2.Item("1")
        Dim tmp1() As String
        tmp1 = Split(pms.DispRecord(stackvalue, 0), "|PMS|")
        Dim cdt1 As Date = pms.DispRecord(stackvalue, tmp1(1))
        Dim cdt2 As Date = pms.DispRecord(stackvalue, tmp1(1) + 1)
        pms.cdt1 = cdt1 : pms.cdt2 = cdt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm, Me), 0)
        ' SK_FrmCusparty is closed last, as in the daily summary, once its grid cell has served as
        ' the run condition.
        SK_FrmCusparty.Close()
    End Sub
#End Region

End Class
