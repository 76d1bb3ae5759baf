' Menu handlers that run account-book registers and show their results in the form's grid. Most
' handlers call a report routine from an external library, passing a target form, the connection
' string, a date range, the display stack and records, and the operator. They then copy the
' two-dimensional array returned under key "2" into DispRecord and take the index under key "1" as
' the current DispStack entry. The first column of that row names the column holding the row's
' from date, with the to date in the next column, and both become the shared pms.cdt1 and
' pms.cdt2. When NewWinFlag is positive, output goes to a fresh Form11New instead of clearing and
' reusing this one, and every handler ends by calling JK_SettingDisplayBoard on the form that
' received the report.
Option Strict Off
Option Explicit On


Imports Microsoft.VisualBasic.PowerPacks
Imports ADODB
Imports System.Math
Imports System.Data.SqlClient
Imports PMSWNET.ReportEngineNet
Imports TransactionContainerNET
Imports PmsEssacNet
Imports PmsEssReportNet

Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

	''' <summary>
	''' Runs the cash book register and adopts the date range stored with the resulting display row.
	''' </summary>
	Public Sub mnuaccountbookscash_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbookscash.Click
		' Errors do not stop the handler; each following line still runs with whatever values the
		' failed step left behind.
		On Error Resume Next

        Dim Ret As Object
        Dim i As Object
        Dim k As Object
        Dim DtFromUpper As Date = pms.cdt1
        Dim DtToUpper As Date = pms.cdt2
        Dim obj As New PmsEssacNet.PmsEssac4
        ' After f1 = f2 both variables point to one new form, so focusing f2 and passing f1 to
        ' JK_SettingDisplayBoard act on the same window.
        Dim f1 As New Form11New
        Dim f2 As New Form11New
        Dim arr() As String
        Dim dk As Integer
        ' A positive NewWinFlag sends the report to a separate form, so this form's grid and
        ' combos are left untouched.
        If NewWinFlag > 0 Then
            f1 = f2
            pms.retval2 = obj.CashBookNew_main(f1, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ' Key "2" of retval2 holds the record array, which is copied cell by cell into
            ' DispRecord across both dimensions.
            Ret = pms.retval2("2")
            For i = LBound(Ret, 1) To UBound(Ret, 1)
                For k = LBound(Ret, 2) To UBound(Ret, 2)
                    DispRecord(i, k) = Ret(i, k)
                Next
            Next
            f2.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = obj.CashBookNew_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Ret = pms.retval2("2")
            For i = LBound(Ret, 1) To UBound(Ret, 1)
                For k = LBound(Ret, 2) To UBound(Ret, 2)
                    DispRecord(i, k) = Ret(i, k)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Key "1" is the index of the newly pushed display row and is also used as the row number
        ' when reading its stored dates.
        DispStack = pms.retval2("1")
        dk = pms.retval2("1")
        ' Splitting on "|PMS|" makes arr(1) a column index; for "x|PMS|5", the from date comes
        ' from column 5 and the to date from column 6.
        arr = Split(DispRecord(dk, 0), "|PMS|")
        DtFromUpper = DispRecord(dk, arr(1))
        DtToUpper = DispRecord(dk, arr(1) + 1)
        ' If any lookup above failed, the date locals keep the values read from pms.cdt1 and
        ' pms.cdt2 at entry, so the shared range is restored rather than lost.
        pms.cdt1 = DtFromUpper
        pms.cdt2 = DtToUpper

        ' IIf evaluates both arguments, but only the new form or Me is passed, matching the form
        ' that received the report.
        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f1, Me), 0)
    End Sub
	
	''' <summary>
	''' Same flow as the cash book handler, using the credit note register routine.
	''' </summary>
	Public Sub mnuaccountbookscredit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbookscredit.Click
		
		On Error Resume Next
		
        Dim Ret As Object
        Dim i As Object
        Dim k As Object
        Dim DtFromUpper As Date = pms.cdt1
        Dim DtToUpper As Date = pms.cdt2
        Dim obj As New PmsEssacNet.PmsEssac4
        Dim f1 As New Form11New
        Dim f2 As New Form11New
        Dim arr() As String
        Dim dk As Integer
        If NewWinFlag > 0 Then
            f1 = f2
            pms.retval2 = obj.CreditNoteRegister_Main(f1, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Ret = pms.retval2("2")
            For i = LBound(Ret, 1) To UBound(Ret, 1)
                For k = LBound(Ret, 2) To UBound(Ret, 2)
                    DispRecord(i, k) = Ret(i, k)
                Next
            Next
            f2.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = obj.CreditNoteRegister_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Ret = pms.retval2("2")
            For i = LBound(Ret, 1) To UBound(Ret, 1)
                For k = LBound(Ret, 2) To UBound(Ret, 2)
                    DispRecord(i, k) = Ret(i, k)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = pms.retval2("1")
        dk = pms.retval2("1")
        arr = Split(DispRecord(dk, 0), "|PMS|")
        DtFromUpper = DispRecord(dk, arr(1))
        DtToUpper = DispRecord(dk, arr(1) + 1)
        pms.cdt1 = DtFromUpper
        pms.cdt2 = DtToUpper
        ' Formats the display board of whichever form the register was written to.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f1, Me), 0)
		
	End Sub
	
	''' <summary>
	''' Same flow as the cash book handler, using the debit note register routine.
	''' </summary>
	Public Sub mnuaccountbooksdebit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbooksdebit.Click
		
		On Error Resume Next
		
        Dim Ret As Object
        Dim i As Object
        Dim k As Object
        Dim DtFromUpper As Date = pms.cdt1
        Dim DtToUpper As Date = pms.cdt2
        Dim obj As New PmsEssacNet.PmsEssac4
        Dim f1 As New Form11New
        Dim f2 As New Form11New
        Dim arr() As String
        Dim dk As Integer
        If NewWinFlag > 0 Then
            f1 = f2
            pms.retval2 = obj.DebitNoteRegister_Main(f1, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Ret = pms.retval2("2")
            For i = LBound(Ret, 1) To UBound(Ret, 1)
                For k = LBound(Ret, 2) To UBound(Ret, 2)
                    DispRecord(i, k) = Ret(i, k)
                Next
            Next
            f2.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = obj.DebitNoteRegister_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Ret = pms.retval2("2")
            For i = LBound(Ret, 1) To UBound(Ret, 1)
                For k = LBound(Ret, 2) To UBound(Ret, 2)
                    DispRecord(i, k) = Ret(i, k)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = pms.retval2("1")
        dk = pms.retval2("1")
        arr = Split(DispRecord(dk, 0), "|PMS|")
        DtFromUpper = DispRecord(dk, arr(1))
        DtToUpper = DispRecord(dk, arr(1) + 1)
        pms.cdt1 = DtFromUpper
        pms.cdt2 = DtToUpper


        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f1, Me), 0)
		
	End Sub
	
	''' <summary>
	''' Dispatch register flow, using a routine from the report library instead of the accounts
	''' library.
	''' </summary>
	Public Sub mnuaccountbooksdispatch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbooksdispatch.Click
		
		On Error Resume Next
		
        Dim Ret As Object
        Dim i As Object
        Dim k As Object
        Dim DtFromUpper As Date = pms.cdt1
        Dim DtToUpper As Date = pms.cdt2
        Dim obj As New PmsEssReportNet.ReportEssNet
        Dim f1 As New Form11New
        Dim f2 As New Form11New
        Dim arr() As String
        Dim dk As Integer
        If NewWinFlag > 0 Then
            f1 = f2
            ' Passes the locals initialised from pms.cdt1 and pms.cdt2 instead of the shared
            ' fields themselves.
            pms.retval2 = obj.DispatchRegister_Main(f1, pms.ADOStrcnn, pms.UseReportDateUniv, DtFromUpper, DtToUpper, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Ret = pms.retval2("2")
            For i = LBound(Ret, 1) To UBound(Ret, 1)
                For k = LBound(Ret, 2) To UBound(Ret, 2)
                    DispRecord(i, k) = Ret(i, k)
                Next
            Next
            f2.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = obj.DispatchRegister_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, DtFromUpper, DtToUpper, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Ret = pms.retval2("2")
            For i = LBound(Ret, 1) To UBound(Ret, 1)
                For k = LBound(Ret, 2) To UBound(Ret, 2)
                    DispRecord(i, k) = Ret(i, k)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = pms.retval2("1")
        dk = pms.retval2("1")
        arr = Split(DispRecord(dk, 0), "|PMS|")
        DtFromUpper = DispRecord(dk, arr(1))
        DtToUpper = DispRecord(dk, arr(1) + 1)
        pms.cdt1 = DtFromUpper
        pms.cdt2 = DtToUpper


        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f1, Me), 0)
		
    End Sub
	
    ''' <summary>
    ''' Lets the user choose between two expense report routines, both writing to this form, then
    ''' restores the date range captured at entry.
    ''' </summary>
    Public Sub mnuaccountbooksexpense_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbooksexpense.Click


        On Error Resume Next

        Dim ExpFlag As Object
        Dim f2 As Object
        Dim DtFromUpper As Date = pms.cdt1
        Dim DtToUpper As Date = pms.cdt2


        Call Me.Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False

        ' The popup returns 1 for the first button and 2 for the second; any other value runs
        ' neither report.
        ExpFlag = PmsUtl.AS_LoadPopUp_081011(1, "Report", "Expense Report", "&Old", "&New", False, False, 0, True, 0)

        If ExpFlag = 1 Then
            Call Module2.ExpenseReport(Me)
        End If
        If ExpFlag = 2 Then
            Call Module2.as_ExpencesReport_Main_220911(Me)
        End If

        ' Resets the shared dates to their values at entry, undoing any change made while the
        ' report ran.
        pms.cdt1 = DtFromUpper
        pms.cdt2 = DtToUpper

        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f2, Me), 0)
    End Sub

    ''' <summary>
    ''' Same flow as the cash book handler, using the journal register routine.
    ''' </summary>
    Public Sub mnuaccountbooksjournalregister_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbooksjournalregister.Click


        On Error Resume Next

        Dim Ret As Object
        Dim i As Object
        Dim k As Object
        Dim DtFromUpper As Date = pms.cdt1
        Dim DtToUpper As Date = pms.cdt2
        Dim obj As New PmsEssacNet.PmsEssac4
        Dim f1 As New Form11New
        Dim f2 As New Form11New
        Dim arr() As String
        Dim dk As Integer
        If NewWinFlag > 0 Then
            f1 = f2
            pms.retval2 = obj.JournalRegister_Main(f1, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Ret = pms.retval2("2")
            For i = LBound(Ret, 1) To UBound(Ret, 1)
                For k = LBound(Ret, 2) To UBound(Ret, 2)
                    DispRecord(i, k) = Ret(i, k)
                Next
            Next
            f2.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = obj.JournalRegister_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Ret = pms.retval2("2")
            For i = LBound(Ret, 1) To UBound(Ret, 1)
                For k = LBound(Ret, 2) To UBound(Ret, 2)
                    DispRecord(i, k) = Ret(i, k)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = pms.retval2("1")
        dk = pms.retval2("1")
        arr = Split(DispRecord(dk, 0), "|PMS|")
        DtFromUpper = DispRecord(dk, arr(1))
        DtToUpper = DispRecord(dk, arr(1) + 1)
        pms.cdt1 = DtFromUpper
        pms.cdt2 = DtToUpper

        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f1, Me), 0)
    End Sub

    ''' <summary>
    ''' Runs the purchase register on this form and keeps the shared date range as it was before the
    ''' call.
    ''' </summary>
    Public Sub mnuaccountbookspurchase1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbookspurchase1.Click


        On Error Resume Next

        Dim f2 As Object
        Dim DtFromUpper As Date = pms.cdt1
        Dim DtToUpper As Date = pms.cdt2


        Call Me.Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Call Module2.PurchaseRegister(Me)

        ' Restores the date range captured at entry, since this path does not read dates back from
        ' DispRecord.
        pms.cdt1 = DtFromUpper
        pms.cdt2 = DtToUpper

        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f2, Me), 0)
    End Sub

End Class
