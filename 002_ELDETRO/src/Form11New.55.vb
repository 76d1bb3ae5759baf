' Five menu handlers fill this form's report grid from external report routines. Each call gets a
' selector number and receives the shared period cdt1/cdt2 and the DispStack and DispRecord state,
' and targets either a fresh Form11New (when NewWinFlag > 0) or this form. The result, indexed by
' key, holds a 2-D array under "2", which is copied into DispRecord, and a stack level under "1",
' which becomes DispStack. Each handler then reads the period back from DispRecord and passes the
' chosen form to JK_SettingDisplayBoard. The first two run only when SK_FrmCusparty's grid
' confirms, and they close that form afterwards.
Option Strict Off
Option Explicit On

Imports System.Web.Script.Serialization
Imports Microsoft.Office.Interop
Imports PmsEssacNet
Imports Newtonsoft.Json
Imports Microsoft.Office.Interop.Word
Partial Friend Class Form11New
	Inherits System.Windows.Forms.Form
	Public Sub DateWiseStockSummaryToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateWiseStockSummaryToolStripMenuItem.Click
		' With On Error Resume Next, any failing step, such as a missing key or an out-of-range
		' index, is skipped. Later lines then run on whatever DispRecord, DispStack and retval2
		' still hold.
		On Error Resume Next

		Form11Clear()

		Dim retvalArray As Object
		Dim i, j As Object
		Dim nSdate, nEdate As Date
		Dim rform11 As ELDETRO.Form11New = New ELDETRO.Form11New
		Dim rform11new As ELDETRO.Form11New = New ELDETRO.Form11New
		Dim obj As New PmsEssReportNet.ReportEssNet
		Dim objess As PmsEssacNet.PmsEssac4
		objess = New PmsEssacNet.PmsEssac4
		Dim objform11 As New ELDETRO.Form11New
		Dim ss() As String
		Dim nStk As Integer

		' The report is rebuilt only when Val of row 1, column 1 in SK_FrmCusparty's grid equals
		' 1. The code after this If still runs, using the retval2 left by an earlier call.
		If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then
			nSdate = cdt1
			nEdate = cdt2
			' For a new window, rform11 is pointed at rform11new, so both names refer to one
			' instance. That instance is the one later handed to JK_SettingDisplayBoard.
			If NewWinFlag > 0 Then
				rform11 = rform11new
				' The final argument, 16, is the only one that differs from the due-date handler's
				' call, which passes 20.
				retval2 = objess.Form11Registers(rform11, ADOStrcnn, UseReportDateUniv, nSdate, nEdate, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 16)

				retvalArray = retval2("2")
				' The copy uses the returned array's own bounds, so DispRecord must be at least
				' that large. For example, bounds 0..5 by 0..3 write 24 cells.
				For i = LBound(retvalArray, 1) To UBound(retvalArray, 1)
					For j = LBound(retvalArray, 2) To UBound(retvalArray, 2)
						DispRecord(i, j) = retvalArray(i, j)
					Next
				Next
				rform11new.MSHFlexGrid1.Focus()
			Else
				' Clearing again and hiding both combos leaves this form's grid ready for the new
				' report.
				Form11Clear()
				Combo1.Visible = False
				Combo2.Visible = False

				retval2 = objess.Form11Registers(Me, ADOStrcnn, UseReportDateUniv, nSdate, nEdate, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 16)
				retvalArray = retval2("2")
				For i = LBound(retvalArray, 1) To UBound(retvalArray, 1)
					For j = LBound(retvalArray, 2) To UBound(retvalArray, 2)
						DispRecord(i, j) = retvalArray(i, j)
					Next
				Next
				MSHFlexGrid1.Focus()
			End If
			MSHFlexGrid1.Focus()
		End If
		' Key "1" gives the stack level of the page just produced. It becomes both DispStack and
		' the row index nStk.
		DispStack = retval2("1")

		nStk = retval2("1")
		' Column 0 of that row is split on "|PMS|", and its second piece names a column. The start
		' date is read from that column and the end date from the next. With Option Strict Off, if
		' ss(1) is "7", the dates come from columns 7 and 8.
		ss = Split(DispRecord(nStk, 0), "|PMS|")
		nSdate = DispRecord(nStk, ss(1))
		nEdate = DispRecord(nStk, ss(1) + 1)
		' Storing the period back in cdt1/cdt2 makes the shown report's dates the range used by
		' the next menu action.
		cdt1 = nSdate
		cdt2 = nEdate
		' IIf passes the new instance when a new window was used; otherwise it passes this form.
		Call Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, rform11, Me), 0)

		' SK_FrmCusparty is closed whether or not the report was rebuilt.
		SK_FrmCusparty.Close()
	End Sub
	''' <summary>
	''' This handler follows the same flow as the date-wise handler, using selector 20 for
	''' Form11Registers.
	''' </summary>
	Public Sub ByDueDateToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ByDueDateToolStripMenuItem.Click
		On Error Resume Next

		Form11Clear()

		Dim retvalArray As Object

		Dim i, j As Object
		Dim nSdate, nEdate As Date
		Dim rform11 As ELDETRO.Form11New = New ELDETRO.Form11New
		Dim rform11new As ELDETRO.Form11New = New ELDETRO.Form11New
		Dim obj As New PmsEssReportNet.ReportEssNet
		Dim objess As PmsEssacNet.PmsEssac4
		objess = New PmsEssacNet.PmsEssac4
		Dim objform11 As New ELDETRO.Form11New
		Dim ss() As String
		Dim nStk As Integer
		If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then
			nSdate = cdt1
			nEdate = cdt2
			If NewWinFlag > 0 Then
				rform11 = rform11new
				retval2 = objess.Form11Registers(rform11, ADOStrcnn, UseReportDateUniv, nSdate, nEdate, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 20)
				retvalArray = retval2("2")
				For i = LBound(retvalArray, 1) To UBound(retvalArray, 1)
					For j = LBound(retvalArray, 2) To UBound(retvalArray, 2)
						DispRecord(i, j) = retvalArray(i, j)
					Next
				Next
				rform11new.MSHFlexGrid1.Focus()
			Else
				Form11Clear()
				Combo1.Visible = False
				Combo2.Visible = False

				retval2 = objess.Form11Registers(Me, ADOStrcnn, UseReportDateUniv, nSdate, nEdate, DispStack, DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 20)
				retvalArray = retval2("2")
				For i = LBound(retvalArray, 1) To UBound(retvalArray, 1)
					For j = LBound(retvalArray, 2) To UBound(retvalArray, 2)
						DispRecord(i, j) = retvalArray(i, j)
					Next
				Next
				MSHFlexGrid1.Focus()
			End If
			MSHFlexGrid1.Focus()
		End If
		DispStack = retval2("1")

		nStk = retval2("1")
		ss = Split(DispRecord(nStk, 0), "|PMS|")
		nSdate = DispRecord(nStk, ss(1))
		nEdate = DispRecord(nStk, ss(1) + 1)
		cdt1 = nSdate
		cdt2 = nEdate
		Call Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, rform11, Me), 0)

		SK_FrmCusparty.Close()
	End Sub
	''' <summary>
	''' This handler has no SK_FrmCusparty check and does not close that form. It calls
	''' Form11RateList_Main with selector 2, passing cdt1 and cdt2 directly.
	''' </summary>
	Public Sub PartyToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PartyToolStripMenuItem2.Click
		On Error Resume Next

		Dim retvalArray As Object
		Dim i, j As Object
		Dim nSdate, nEdate As Date

		nSdate = cdt1
		nEdate = cdt2
		Dim obj As New PmsEssReport2Net.ReportEssReport2Net
		Dim rform11 As ELDETRO.Form11New = New ELDETRO.Form11New
		Dim rform11new As ELDETRO.Form11New = New ELDETRO.Form11New
		Dim ss() As String
		Dim nStk As Integer
		If NewWinFlag > 0 Then
			rform11 = rform11new
			' Unlike Form11Registers, this call takes no D_pwd or WArea arguments, and the
			' selector comes last.
			retval2 = obj.Form11RateList_Main(rform11, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0, 2)
			retvalArray = retval2("2")
			For i = LBound(retvalArray, 1) To UBound(retvalArray, 1)
				For j = LBound(retvalArray, 2) To UBound(retvalArray, 2)
					DispRecord(i, j) = retvalArray(i, j)
				Next
			Next
			rform11new.MSHFlexGrid1.Focus()
		Else
			' Form11Clear runs only in this branch here, because these rate-list handlers do not
			' clear at entry.
			Form11Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			retval2 = obj.Form11RateList_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0, 2)
			retvalArray = retval2("2")
			For i = LBound(retvalArray, 1) To UBound(retvalArray, 1)
				For j = LBound(retvalArray, 2) To UBound(retvalArray, 2)
					DispRecord(i, j) = retvalArray(i, j)
				Next
			Next
			MSHFlexGrid1.Focus()
		End If
		' The stack level and period are read back exactly as in the first handler.
		DispStack = retval2("1")

		nStk = retval2("1")
		ss = Split(DispRecord(nStk, 0), "|PMS|")
		nSdate = DispRecord(nStk, ss(1))
		nEdate = DispRecord(nStk, ss(1) + 1)
		cdt1 = nSdate
		cdt2 = nEdate
		' The rate-list handlers end here without touching SK_FrmCusparty.
		Call Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, rform11, Me), 0)

	End Sub
	''' <summary>
	''' This handler matches the party handler except for selector 3.
	''' </summary>
	Public Sub RateDiffToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RateDiffToolStripMenuItem.Click
		On Error Resume Next

		Dim retvalArray As Object
		Dim i, j As Object
		Dim nSdate, nEdate As Date

		nSdate = cdt1
		nEdate = cdt2
		Dim obj As New PmsEssReport2Net.ReportEssReport2Net
		Dim rform11 As ELDETRO.Form11New = New ELDETRO.Form11New
		Dim rform11new As ELDETRO.Form11New = New ELDETRO.Form11New
		Dim ss() As String
		Dim nStk As Integer
		If NewWinFlag > 0 Then
			rform11 = rform11new
			' Only the selector, 3, distinguishes this request from the other rate-list calls.
			retval2 = obj.Form11RateList_Main(rform11, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0, 3)
			retvalArray = retval2("2")
			For i = LBound(retvalArray, 1) To UBound(retvalArray, 1)
				For j = LBound(retvalArray, 2) To UBound(retvalArray, 2)
					DispRecord(i, j) = retvalArray(i, j)
				Next
			Next
			rform11new.MSHFlexGrid1.Focus()
		Else
			Form11Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			retval2 = obj.Form11RateList_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0, 3)
			retvalArray = retval2("2")
			For i = LBound(retvalArray, 1) To UBound(retvalArray, 1)
				For j = LBound(retvalArray, 2) To UBound(retvalArray, 2)
					DispRecord(i, j) = retvalArray(i, j)
				Next
			Next
			MSHFlexGrid1.Focus()
		End If
		' The next page's stack level and dates come from the returned key "1" row, as above.
		DispStack = retval2("1")

		nStk = retval2("1")
		ss = Split(DispRecord(nStk, 0), "|PMS|")
		nSdate = DispRecord(nStk, ss(1))
		nEdate = DispRecord(nStk, ss(1) + 1)
		cdt1 = nSdate
		cdt2 = nEdate
		Call Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, rform11, Me), 0)

	End Sub
	''' <summary>
	''' This handler matches the party handler except for selector 4.
	''' </summary>
	Public Sub SaleOnDiffRateToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaleOnDiffRateToolStripMenuItem.Click
		On Error Resume Next

		Dim retvalArray As Object
		Dim i, j As Object
		Dim nSdate, nEdate As Date

		nSdate = cdt1
		nEdate = cdt2
		Dim obj As New PmsEssReport2Net.ReportEssReport2Net
		Dim rform11 As ELDETRO.Form11New = New ELDETRO.Form11New
		Dim rform11new As ELDETRO.Form11New = New ELDETRO.Form11New
		Dim ss() As String
		Dim nStk As Integer
		If NewWinFlag > 0 Then
			rform11 = rform11new
			' Selector 4 is passed to the same rate-list routine for the new-window instance.
			retval2 = obj.Form11RateList_Main(rform11, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0, 4)
			retvalArray = retval2("2")
			For i = LBound(retvalArray, 1) To UBound(retvalArray, 1)
				For j = LBound(retvalArray, 2) To UBound(retvalArray, 2)
					DispRecord(i, j) = retvalArray(i, j)
				Next
			Next
			rform11new.MSHFlexGrid1.Focus()
		Else
			Form11Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			' The same selector is used when this form receives the output.
			retval2 = obj.Form11RateList_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0, 4)
			retvalArray = retval2("2")
			For i = LBound(retvalArray, 1) To UBound(retvalArray, 1)
				For j = LBound(retvalArray, 2) To UBound(retvalArray, 2)
					DispRecord(i, j) = retvalArray(i, j)
				Next
			Next
			MSHFlexGrid1.Focus()
		End If
		DispStack = retval2("1")

		nStk = retval2("1")
		' If column 0 holds no "|PMS|", ss(1) fails. That step is skipped, and the earlier nSdate
		' and nEdate may be stored back into cdt1/cdt2.
		ss = Split(DispRecord(nStk, 0), "|PMS|")
		nSdate = DispRecord(nStk, ss(1))
		nEdate = DispRecord(nStk, ss(1) + 1)
		cdt1 = nSdate
		cdt2 = nEdate
		Call Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, rform11, Me), 0)

	End Sub
End Class
