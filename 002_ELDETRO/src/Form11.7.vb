' Menu handlers on Form11 that run account-book reports (dispatch, expense, journal, purchase
' registers) and show them in a grid. Most handlers follow one sequence. First they save CDT1/CDT2
' and clear this form, or target a fresh Form11 when NewWinFlag is positive. They then call a
' report routine with the connection string, the dates, DispStack and DispRecord, and copy the
' returned array into DispRecord. Finally they read the new date range back out of the stack row
' and call JK_SettingDisplayBoard. On Error Resume Next in every handler means a failing step is
' skipped and the handler carries on.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports PMSNET4V2
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Partial Friend Class Form11
	Inherits System.Windows.Forms.Form

    Public Sub mnuaccountbooksdispatch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbooksdispatch.Click
        ' Any error from here on is skipped, so a failed report still reaches the date write-back
        ' and display refresh with whatever values are present.
        On Error Resume Next

        Dim dsp As Object
        Dim i, j As Object
        Dim ttxt() As String

        'Add two Variable For saving Date

        Dim ScDfrom, ScDto As Date


        ScDfrom = CDT1
        ScDto = CDT2
        Dim objExrpt As PmsEssReportNet.ReportEssNet
        objExrpt = New PmsEssReportNet.ReportEssNet
        Dim ShowForm11 As Form11 = New Form11()
        Dim frm As Form11 = New Form11()
        ' With NewWinFlag positive, the report is sent to a new Form11 instance and this form is
        ' left as it is. Otherwise this form is cleared, its combos are hidden, and it receives
        ' the report.
        If NewWinFlag > 0 Then
            ShowForm11 = frm
            ' Putting ScDfrom in parentheses passes a copy, so the routine cannot write back into
            ' it even through a ByRef parameter. The to-date is passed as is.
            Retval2 = objExrpt.DispatchRegister_Main(ShowForm11, ADOStrcnn, UseReportDateUniv, (ScDfrom), ScDto, DispStack, DispRecord, LoginOperator, "", "", 0)
            dsp = Retval2.Item("2")
            ' Copies the returned array into DispRecord cell by cell, using the returned array's
            ' own bounds. An index that DispRecord lacks raises an error that Resume Next skips,
            ' so that cell is not copied.
            For i = LBound(dsp, 1) To UBound(dsp, 1)
                For j = LBound(dsp, 2) To UBound(dsp, 2)
                    DispRecord(i, j) = dsp(i, j)
                Next
            Next
            frm.MSHFlexGrid1.Focus()
        Else
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            Retval2 = objExrpt.DispatchRegister_Main(Me, ADOStrcnn, UseReportDateUniv, (ScDfrom), ScDto, DispStack, DispRecord, LoginOperator, "", "", 0)
            dsp = Retval2.Item("2")
            For i = LBound(dsp, 1) To UBound(dsp, 1)
                For j = LBound(dsp, 2) To UBound(dsp, 2)
                    DispRecord(i, j) = dsp(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()

        End If

        ' Item "1" becomes the new DispStack and is also used below as the DispRecord row that
        ' holds this report's dates.
        DispStack = Retval2.Item("1")
        Dim sckb As Integer
        sckb = Retval2.Item("1")
        ' Field 0 of the stack row holds "|PMS|"-separated text, and element 1 is the column of
        ' the from-date. For example, with "x|PMS|5", the from-date comes from column 5 and the
        ' to-date from column "5"+1 = 6, since Option Strict Off turns the string into a number.
        ttxt = Split(DispRecord(sckb, 0), "|PMS|")
        ScDfrom = DispRecord(sckb, ttxt(1))
        ScDto = DispRecord(sckb, ttxt(1) + 1)

        ' CDT1/CDT2 are set from the dates stored with the report row, not from the values saved
        ' on entry.
        CDT1 = ScDfrom
        CDT2 = ScDto

        JK_SettingDisplayBoard(Me, 0)
    End Sub

    Public Sub mnuaccountbooksexpense_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbooksexpense.Click
        On Error Resume Next
        Dim MR_recv As Object
        Dim ScDfrom, ScDto As Date
        ScDfrom = CDT1
        ScDto = CDT2
        Call Form11Clear(Nothing)
        Combo1.Visible = False
        Combo2.Visible = False
        ' Asks the user for Old or New. A result of 1 runs ExpenseReport, 2 runs
        ' as_ExpencesReport_Main_220911, and any other result runs neither.
        MR_recv = AS_LoadPopUp_081011(1, "Report", "Expense Report", "&Old", "&New", False, False, 0, True, 0)
        If MR_recv = 1 Then
            ExpenseReport(Me)
        End If

        If MR_recv = 2 Then
            as_ExpencesReport_Main_220911(Me)
        End If

        ' Puts back the dates read on entry, undoing any change the report routines made to
        ' CDT1/CDT2.
        CDT1 = ScDfrom
        CDT2 = ScDto

        JK_SettingDisplayBoard(Me, 0)
    End Sub

    Public Sub mnuaccountbooksjournalregister_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbooksjournalregister.Click
        On Error Resume Next


        Dim dsp As Object
        Dim i, j As Object
        Dim ttxt() As String

        'Add two Variable For saving Date

        Dim ScDfrom, ScDto As Date
        ScDfrom = CDT1
        ScDto = CDT2

        Dim objExrpt As PmsEssacNet.PmsEssac4
        objExrpt = New PmsEssacNet.PmsEssac4
        Dim ShowForm11 As Form11 = New Form11()
        Dim frm As Form11 = New Form11()
        If NewWinFlag > 0 Then
            ShowForm11 = frm
            ' Here CDT1 itself, not the saved copy, is passed in parentheses, so the routine gets
            ' a copy of it.
            Retval2 = objExrpt.JournalRegister_Main(ShowForm11, ADOStrcnn, UseReportDateUniv, (CDT1), CDT2, DispStack, DispRecord, LoginOperator, "", "", 0)
            dsp = Retval2.Item("2")
            For i = LBound(dsp, 1) To UBound(dsp, 1)
                For j = LBound(dsp, 2) To UBound(dsp, 2)
                    DispRecord(i, j) = dsp(i, j)
                Next
            Next
            frm.MSHFlexGrid1.Focus()
        Else
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            Retval2 = objExrpt.JournalRegister_Main(Me, ADOStrcnn, UseReportDateUniv, (CDT1), CDT2, DispStack, DispRecord, LoginOperator, "", "", 0)
            dsp = Retval2.Item("2")
            For i = LBound(dsp, 1) To UBound(dsp, 1)
                For j = LBound(dsp, 2) To UBound(dsp, 2)
                    DispRecord(i, j) = dsp(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If


        DispStack = Retval2.Item("1")
        Dim sckb As Integer
        sckb = Retval2.Item("1")
        ttxt = Split(DispRecord(sckb, 0), "|PMS|")
        ' Same lookup as in the dispatch handler: element 1 of the split field gives the from-date
        ' column, and the next column holds the to-date.
        ScDfrom = DispRecord(sckb, ttxt(1))
        ScDto = DispRecord(sckb, ttxt(1) + 1)

        CDT1 = ScDfrom
        CDT2 = ScDto

        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Runs PurchaseRegister on this form only, with no NewWinFlag branch, and restores the saved
    ''' dates afterwards.
    ''' </summary>
    Public Sub mnuaccountbookspurchase1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbookspurchase1.Click
        On Error Resume Next

        Dim ScDfrom, ScDto As Date
        ScDfrom = CDT1
        ScDto = CDT2
        Call Form11Clear(Nothing)
        Combo1.Visible = False
        Combo2.Visible = False
        PurchaseRegister(Me)
        CDT1 = ScDfrom
        CDT2 = ScDto

        JK_SettingDisplayBoard(Me, 0)
    End Sub
    Public Sub mnuaccountbookspurchaseparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbookspurchaseparty.Click
        On Error Resume Next
        Dim dsp As Object
        Dim i, j As Object
        Dim ttxt() As String

        'Add two Variable For saving Date

        Dim ScDfrom, ScDto As Date
        ScDfrom = CDT1
        ScDto = CDT2

        Dim objExrpt As PmsEssacNet.PmsEssac4
        objExrpt = New PmsEssacNet.PmsEssac4
        Dim ShowForm11 As Form11 = New Form11()
        Dim frm As Form11 = New Form11()
        If NewWinFlag > 0 Then
            ShowForm11 = frm
            ' UseReportDateUniv is also wrapped in parentheses here, so the routine receives a
            ' copy of it.
            Retval2 = objExrpt.PurchaseRegisterParty(ShowForm11, ADOStrcnn, (UseReportDateUniv), (CDT1), CDT2, DispStack, DispRecord, LoginOperator, "", "", 0)

            dsp = Retval2.Item("2")
            For i = LBound(dsp, 1) To UBound(dsp, 1)
                For j = LBound(dsp, 2) To UBound(dsp, 2)
                    DispRecord(i, j) = dsp(i, j)
                Next
            Next
            frm.MSHFlexGrid1.Focus()
        Else
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            Retval2 = objExrpt.PurchaseRegisterParty(Me, ADOStrcnn, (UseReportDateUniv), (CDT1), CDT2, DispStack, DispRecord, LoginOperator, "", "", 0)
            dsp = Retval2.Item("2")
            For i = LBound(dsp, 1) To UBound(dsp, 1)
                For j = LBound(dsp, 2) To UBound(dsp, 2)
                    DispRecord(i, j) = dsp(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The dates are taken from the report's stack row after the call, the same as in the
        ' journal and dispatch handlers.
        DispStack = Retval2.Item("1")
        Dim sckb As Integer
        sckb = Retval2.Item("1")
        ttxt = Split(DispRecord(sckb, 0), "|PMS|")
        ScDfrom = DispRecord(sckb, ttxt(1))
        ScDto = DispRecord(sckb, ttxt(1) + 1)

        CDT1 = ScDfrom
        CDT2 = ScDto

        JK_SettingDisplayBoard(Me, 0)
    End Sub
    Public Sub mnuaccountbookspurchaseR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbookspurchaseR.Click
        On Error Resume Next
        Dim flg1 As Boolean = False
        Dim flg As Integer = 0
        Dim Pur_Bl_flag As Integer = 0
        Dim Tin_Bl_flag As Integer = 0
        Dim Debit_Bl_flag As Integer = 0
        Dim Indent As Integer = 0
        ' Each table check that returns False sets its own flag. Indent becomes 1 only when all
        ' three checks return False.
        flg1 = MR_PMSCheckTable("Pur_TaxAc", ADOStrcnn, True)
        If flg1 = False Then
            Pur_Bl_flag = 1
        End If
        flg1 = MR_PMSCheckTable("Tin_TaxAc", ADOStrcnn, True)
        If flg1 = False Then
            Tin_Bl_flag = 1
        End If
        flg1 = MR_PMSCheckTable("Debit_TaxAc", ADOStrcnn, True)
        If flg1 = False Then
            Debit_Bl_flag = 1
        End If
        If (Pur_Bl_flag = 1 And Tin_Bl_flag = 1 And Debit_Bl_flag = 1) Then
            Indent = 1
        End If

        ' The Old/New style popup appears only when at least one check returned True and
        ' AllowNew_TaxAc is True. In every other case flg is 1, which selects the original
        ' register.
        If Indent <> 1 And AllowNew_TaxAc = True Then
            flg = AS_LoadPopUp_081011(AS_enmPopUpOption.OptionNew, "PMS REPORT", "Purchase Register Style", "&Old Purchase R", "&New Purchase R", True, True, 1, True, 0)

        Else
            flg = 1

        End If

        Dim ScDfrom, ScDto As Date
        ScDfrom = CDT1
        ScDto = CDT2

        Dim objExrpt As PmsEssacNet.PmsEssac4
        objExrpt = New PmsEssacNet.PmsEssac4
        Dim ShowForm11 As Form11 = New Form11()
        Dim frm As Form11 = New Form11()
        If NewWinFlag > 0 Then
            ShowForm11 = frm
            ' A popup result of 2 runs PurchaseRegisterR_MAIN, and any other value, including a
            ' dismissed popup, runs PurchaseRegisterR_MAIN_Org.
            If flg = 2 Then
                Retval2 = objExrpt.PurchaseRegisterR_MAIN(ShowForm11, ADOStrcnn, UseReportDateUniv, (CDT1), CDT2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Else
                Retval2 = objExrpt.PurchaseRegisterR_MAIN_Org(ShowForm11, ADOStrcnn, UseReportDateUniv, (CDT1), CDT2, DispStack, DispRecord, LoginOperator, "", "", 0)
            End If
            ' dsp, i and j are declared inside each branch, so each branch has its own copies.
            Dim dsp As Object
            dsp = Retval2.Item("2")
            Dim i, j As Object
            For i = LBound(dsp, 1) To UBound(dsp, 1)
                For j = LBound(dsp, 2) To UBound(dsp, 2)
                    DispRecord(i, j) = dsp(i, j)
                Next
            Next
            frm.MSHFlexGrid1.Focus()
        Else
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            If flg = 2 Then
                Retval2 = objExrpt.PurchaseRegisterR_MAIN(Me, ADOStrcnn, UseReportDateUniv, (CDT1), CDT2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Else
                Retval2 = objExrpt.PurchaseRegisterR_MAIN_Org(Me, ADOStrcnn, UseReportDateUniv, (CDT1), CDT2, DispStack, DispRecord, LoginOperator, "", "", 0)
            End If
            Dim dsp As Object
            dsp = Retval2.Item("2")
            Dim i, j As Object
            For i = LBound(dsp, 1) To UBound(dsp, 1)
                For j = LBound(dsp, 2) To UBound(dsp, 2)
                    DispRecord(i, j) = dsp(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' After either branch, DispStack and the date range come from the returned item "1", the
        ' same as in the other register handlers.
        DispStack = Retval2.Item("1")
        Dim sckb As Integer
        sckb = Retval2.Item("1")
        Dim ttxt() As String
        ttxt = Split(DispRecord(sckb, 0), "|PMS|")
        ScDfrom = DispRecord(sckb, ttxt(1))
        ScDto = DispRecord(sckb, ttxt(1) + 1)

        CDT1 = ScDfrom
        CDT2 = ScDto

        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause or parameters, so it runs only when called directly. It
    ''' hides both combos. It reads the dates into locals but runs no report and does not write
    ''' CDT1/CDT2.
    ''' </summary>
    Private Sub mnuaccountbooksroadpurchase_Click()
        On Error Resume Next
        Dim ScDfrom, ScDto As Date
        ScDfrom = CDT1
        ScDto = CDT2

        Combo1.Visible = False
        Combo2.Visible = False
    End Sub
    ''' <summary>
    ''' Like the road purchase handler, it has no Handles clause and runs no report. It clears the
    ''' form and hides both combos, and CDT1/CDT2 are left unchanged.
    ''' </summary>
    Private Sub mnuaccountbooksroadsale_Click()
        On Error Resume Next
        Dim ScDfrom, ScDto As Date
        ScDfrom = CDT1
        ScDto = CDT2

        Call Form11Clear(Nothing)
        Combo1.Visible = False
        Combo2.Visible = False
    End Sub
End Class
