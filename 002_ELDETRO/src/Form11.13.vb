' Menu handlers on Form11 that run analysis reports and keep the shared display stack (DispStack,
' DispRecord) and report dates (CDT1, CDT2) in step. The party ledger handler opens a party picker
' and reads the ticked row from SK_FrmCusparty's grid. It then seeks that party in Mytable3,
' settles a date range that must fall inside Mytable1000's year bounds, and starts a new stack at
' level 1 before calling Ledger. The other handlers pass the dates and stack to a ReportEssNet
' method, copy the returned array back into DispRecord, and take the new stack depth and the dates
' stored in it. Every path that gets far enough ends with JK_SettingDisplayBoard.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Form11
	Inherits System.Windows.Forms.Form
	
	Public Sub mnuanalysispartyledgerparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysispartyledgerparty.Click
		On Error Resume Next
		Dim xRi As Object
		Dim xPartyCode As Object
		Dim xSeekKey As Object
		Dim sc1 As Object
		Dim sc2 As Object
        Dim mSQLqr As String = String.Empty
        Dim strHeader As String = String.Empty
        Dim strPageInfo As String = String.Empty
        Dim strPageSize As String = String.Empty
        Dim strRptName As String = String.Empty
        mSQLqr = "Select pname,pcode from party where party.accounttype=1 order by pname"
        strHeader = "Party Name,Code"
        strPageInfo = "1,1"
        strPageSize = "2400,800"
        strRptName = "Select Party Wise Report"
        ' Fills the picker with parties whose accounttype is 1, sorted by name, in two columns
        ' 2400 and 800 wide. The result is read back from SK_FrmCusparty's grid and check box
        ' below.
        Call SK_LoadCusparty(mSQLqr, 0, strHeader, strPageSize, strPageInfo, 2, G_Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, strRptName, "")

		' A grid with one row holds only its header, so there is no party to choose from.
		If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub
		' The report runs only when cbCheckReject is checked; otherwise the handler ends with no
		' report and no display board refresh.
		If SK_FrmCusparty.cbCheckReject.Checked = False Then
		Else
			' Row 0 is the header. A 1 in column 1 marks a ticked row, column 3 holds its party
			' code, and the first ticked row wins.
			For xRi = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
				If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(xRi, 1) = 1 Then
					xPartyCode = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(xRi, 3)
					Exit For
				End If
			Next 
			' If no row is ticked, xPartyCode is still Nothing, which compares equal to "" here.
			If xPartyCode = "" Then
				Call MsgBox("Party Not Selected, Exiting...!!!")
				Exit Sub
			End If
			xSeekKey = xPartyCode
			' Looks up the code on index "party1". With no match the ledger is skipped, but the
			' display board is still refreshed.
			Mytable3.Index = "party1"
            Call Mytable3.Seek("=", xSeekKey)
            If Not Mytable3.NoMatch Then

                ' With the universal date flag set, the dialog appears only when either date is
                ' not valid or still equals a bare midnight with no date part; otherwise the
                ' existing range is reused.
                If UseReportDateUniv = True Then
                    If (IsDate(CDT1)) = False Or CDT1 = CDate("12:00:00 AM") Or (IsDate(CDT2)) = False Or CDT2 = CDate("12:00:00 AM") Then Call Get_Dialog(0, 0, 0, 0, "report.date-range", "")
                Else
                    Call Get_Dialog(0, 0, 0, 0, "report.date-range", "")
                End If

                sc1 = Format(CDT1, "MM/dd/yyyy")
                sc2 = Format(CDT2, "MM/dd/yyyy")
                ' The range must lie inside the current year's yearfrom..yearto. For example, if
                ' yearfrom is 1 April and CDT1 is 31 March, the handler exits silently.
                If CDT1 < Mytable1000.Fields.Item("yearfrom").Value Or CDT2 > Mytable1000.Fields.Item("yearto").Value Then
                    Exit Sub
                End If
                
                ' Opening a ledger from this menu starts a fresh stack at level 1. Slot 0 holds
                ' the title, 1 the form, 2 and 3 the dates as text, and 4 the party code. Str adds
                ' a leading space, so code 125 is stored as " 125".
                DispStack = 1
                Dim xForm As Object = Me
                DispRecord(DispStack, 0) = "Ledger "
                DispRecord(DispStack, 1) = xForm
                DispRecord(DispStack, 2) = CStr(CDT1)
                DispRecord(DispStack, 3) = CStr(CDT2)
                DispRecord(DispStack, 4) = Str(Mytable3.Fields.Item("pcode").Value)
                Dim lxcode1 As Long
                lxcode1 = Mytable3.Fields.Item("pcode").Value
                ' Ledger receives the code as a Long read from the same record that was just
                ' stored in slot 4.
                Call Ledger(xForm, CDT1, CDT2, lxcode1, 0)
            End If
            Call JK_SettingDisplayBoard(Me, 0)
        End If
	End Sub
	Public Sub mnuanalysispartyprodinv_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysispartyprodinv.Click
		On Error Resume Next
		Dim xArr As Object
		Dim xI As Object
		Dim xJ As Object
		Dim lsc1 As Date
		Dim lsc2 As Date
		' Local copies of the shared dates are what the report call receives.
		lsc1 = CDT1
		lsc2 = CDT2
        Dim xrp As New PmsEssReportNet.ReportEssNet
        Dim xForm As Form11 = New Form11
        Dim NewForm As Form11 = New Form11
        Dim xParts() As String
        Dim xStack As Integer
        ' A positive NewWinFlag draws the report into a fresh Form11 and leaves this window as it
        ' is. Otherwise this form is cleared, its two combos are hidden, and the report is drawn
        ' here.
        If NewWinFlag > 0 Then
            xForm = NewForm
            ' retval2 is read by string key: "2" is a two-dimensional array of stack entries and
            ' "1" is the new stack depth.
            retval2 = xrp.PartyProductByInvoice_mAIN(xForm, ADOStrcnn, UseReportDateUniv, lsc1, lsc2, DispStack, DispRecord, LoginOperator, "", "", 0)
            xArr = retval2("2")
            ' The copy runs over the returned array's own bounds, so only those DispRecord cells
            ' are overwritten and any others keep their values.
            For xI = LBound(xArr, 1) To UBound(xArr, 1)
                For xJ = LBound(xArr, 2) To UBound(xArr, 2)
                    DispRecord(xI, xJ) = xArr(xI, xJ)
                Next
            Next
            Call NewForm.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = xrp.PartyProductByInvoice_mAIN(Me, ADOStrcnn, UseReportDateUniv, lsc1, lsc2, DispStack, DispRecord, LoginOperator, "", "", 0)
            xArr = retval2("2")
            For xI = LBound(xArr, 1) To UBound(xArr, 1)
                For xJ = LBound(xArr, 2) To UBound(xArr, 2)
                    DispRecord(xI, xJ) = xArr(xI, xJ)
                Next
            Next
            Call MSHFlexGrid1.Focus()
        End If
        ' Runs after either branch, so the shared depth always follows what the report returned.
        DispStack = retval2("1")
        xStack = retval2("1")
        ' The text after the first "|PMS|" in slot 0 gives the column of the start date, and the
        ' end date sits one column later. For example, "Title|PMS|2" reads dates from columns 2
        ' and 3.
        xParts = Split(DispRecord(xStack, 0), "|PMS|")
        lsc1 = DispRecord(xStack, xParts(1))
        lsc2 = DispRecord(xStack, xParts(1) + 1)
        ' Writing the dates back makes the next report default to the range this report used.
        CDT1 = lsc1
        CDT2 = lsc2
		Call JK_SettingDisplayBoard(Me, 0)
	End Sub
	''' <summary>
	''' Same flow as the party product report, but it calls ProfitBillWise_Main.
	''' </summary>
	Public Sub mnuanalysisprofitbillwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitbillwise.Click
		On Error Resume Next
		Dim xArr As Object
		Dim xI As Object
		Dim xJ As Object
		Dim lsc1 As Date
		Dim lsc2 As Date
		lsc1 = CDT1
		lsc2 = CDT2
		Dim xrp As New PmsEssReportNet.ReportEssNet
        Dim xForm As Form11 = New Form11
        Dim NewForm As Form11 = New Form11
        Dim xParts() As String
        Dim xStack As Integer
        ' The new-window and in-place branches differ only in the target form and in clearing this
        ' form.
        If NewWinFlag > 0 Then
            xForm = NewForm
            retval2 = xrp.ProfitBillWise_Main(xForm, ADOStrcnn, UseReportDateUniv, lsc1, lsc2, DispStack, DispRecord, LoginOperator, "", "", 0)
            xArr = retval2("2")
            For xI = LBound(xArr, 1) To UBound(xArr, 1)
                For xJ = LBound(xArr, 2) To UBound(xArr, 2)
                    DispRecord(xI, xJ) = xArr(xI, xJ)
                Next
            Next
            Call NewForm.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = xrp.ProfitBillWise_Main(Me, ADOStrcnn, UseReportDateUniv, lsc1, lsc2, DispStack, DispRecord, LoginOperator, "", "", 0)
            xArr = retval2("2")
            For xI = LBound(xArr, 1) To UBound(xArr, 1)
                For xJ = LBound(xArr, 2) To UBound(xArr, 2)
                    DispRecord(xI, xJ) = xArr(xI, xJ)
                Next
            Next
            Call MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        xStack = retval2("1")
        ' Dates are recovered the same way, from the column named after "|PMS|" in slot 0 of the
        ' new top entry.
        xParts = Split(DispRecord(xStack, 0), "|PMS|")
        lsc1 = DispRecord(xStack, xParts(1))
        lsc2 = DispRecord(xStack, xParts(1) + 1)
        CDT1 = lsc1
        CDT2 = lsc2
		Call JK_SettingDisplayBoard(Me, 0)
	End Sub
	''' <summary>
	''' Same flow, but it calls SK_SaleTransferInvReport.
	''' </summary>
	Public Sub mnuanalysisprofitbillwisedetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitbillwisedetail.Click
		On Error Resume Next
		Dim xArr As Object
		Dim xI As Object
		Dim xJ As Object
		Dim lsc1 As Date
		Dim lsc2 As Date
		lsc1 = CDT1
		lsc2 = CDT2
		Dim xrp As New PmsEssReportNet.ReportEssNet
        Dim xForm As Form11 = New Form11
        Dim NewForm As Form11 = New Form11
        Dim xParts() As String
        Dim xStack As Integer
        If NewWinFlag > 0 Then
            xForm = NewForm
            ' The fresh Form11 receives the output, and the stack rows it returns are merged into
            ' DispRecord.
            retval2 = xrp.SK_SaleTransferInvReport(xForm, ADOStrcnn, UseReportDateUniv, lsc1, lsc2, DispStack, DispRecord, LoginOperator, "", "", 0)
            xArr = retval2("2")
            For xI = LBound(xArr, 1) To UBound(xArr, 1)
                For xJ = LBound(xArr, 2) To UBound(xArr, 2)
                    DispRecord(xI, xJ) = xArr(xI, xJ)
                Next
            Next
            Call NewForm.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = xrp.SK_SaleTransferInvReport(Me, ADOStrcnn, UseReportDateUniv, lsc1, lsc2, DispStack, DispRecord, LoginOperator, "", "", 0)
            xArr = retval2("2")
            For xI = LBound(xArr, 1) To UBound(xArr, 1)
                For xJ = LBound(xArr, 2) To UBound(xArr, 2)
                    DispRecord(xI, xJ) = xArr(xI, xJ)
                Next
            Next
            Call MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        xStack = retval2("1")
        ' The start date column comes from slot 0, and the end date is taken from the next column.
        xParts = Split(DispRecord(xStack, 0), "|PMS|")
        lsc1 = DispRecord(xStack, xParts(1))
        lsc2 = DispRecord(xStack, xParts(1) + 1)
        CDT1 = lsc1
        CDT2 = lsc2
		Call JK_SettingDisplayBoard(Me, 0)
	End Sub
	''' <summary>
	''' Same flow, but it calls ProductWiseSaleReportCommission_Main.
	''' </summary>
	Public Sub mnuanalysisprofitcommission_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitcommission.Click
		On Error Resume Next
		Dim xArr As Object
		Dim xI As Object
		Dim xJ As Object
		Dim lsc1 As Date
		Dim lsc2 As Date
		lsc1 = CDT1
		lsc2 = CDT2
		Dim xrp As New PmsEssReportNet.ReportEssNet
        Dim xForm As Form11 = New Form11
        Dim NewForm As Form11 = New Form11
        Dim xParts() As String
        Dim xStack As Integer
        If NewWinFlag > 0 Then
            xForm = NewForm
            retval2 = xrp.ProductWiseSaleReportCommission_Main(xForm, ADOStrcnn, UseReportDateUniv, lsc1, lsc2, DispStack, DispRecord, LoginOperator, "", "", 0)
            xArr = retval2("2")
            For xI = LBound(xArr, 1) To UBound(xArr, 1)
                For xJ = LBound(xArr, 2) To UBound(xArr, 2)
                    DispRecord(xI, xJ) = xArr(xI, xJ)
                Next
            Next
            Call NewForm.MSHFlexGrid1.Focus()
        Else
            ' The in-place path clears the form and hides both combos before the report draws into
            ' it.
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = xrp.ProductWiseSaleReportCommission_Main(Me, ADOStrcnn, UseReportDateUniv, lsc1, lsc2, DispStack, DispRecord, LoginOperator, "", "", 0)
            xArr = retval2("2")
            For xI = LBound(xArr, 1) To UBound(xArr, 1)
                For xJ = LBound(xArr, 2) To UBound(xArr, 2)
                    DispRecord(xI, xJ) = xArr(xI, xJ)
                Next
            Next
            Call MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        xStack = retval2("1")
        xParts = Split(DispRecord(xStack, 0), "|PMS|")
        lsc1 = DispRecord(xStack, xParts(1))
        lsc2 = DispRecord(xStack, xParts(1) + 1)
        ' The shared dates take the range recorded in the top stack entry.
        CDT1 = lsc1
        CDT2 = lsc2
		Call JK_SettingDisplayBoard(Me, 0)
	End Sub
End Class
