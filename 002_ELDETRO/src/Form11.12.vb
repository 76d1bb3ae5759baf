' Five menu handlers on Form11 share one sequence for running an age-wise outstanding report. Each
' takes the period from pms.cdt1 and pms.cdt2 and passes it with the connection string and the
' shared display buffers to one ReportEssNet method. It copies the returned grid array into
' pms.DispRecord and stores the returned row index in pms.DispStack. It then reads the new period
' back from that row and refreshes the display board. Only the report method, and the trailing
' arguments passed to it, differ between the handlers.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports Newtonsoft.Json.Linq
Imports AxMSHierarchicalFlexGridLib

Imports Microsoft.Office.Interop
Imports Its = Microsoft.Office.Interop.Access

Imports ADOX
Imports pmsReports.ReportsEss


Partial Friend Class Form11
	Inherits System.Windows.Forms.Form


	''' <summary>
	''' Runs AgeOutAll for the current period, with a trailing False argument, and shows the result
	''' either in this form or in a freshly created Form11.
	''' </summary>
	Public Sub mnuanalysisoutall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisoutall.Click
		' Errors at any step are swallowed and execution moves to the next statement. If the
		' report call fails, pms.retval2 keeps the result of the previous report, and the copy and
		' period steps below reuse it.
		On Error Resume Next

		Dim f1, f2 As Date
		Dim str As String
		Dim RetArray As Object


		' The period is taken from the shared pms dates, so running a report continues from
		' whatever period the last report left there.
		f1 = pms.cdt1
		f2 = pms.cdt2
		Dim PmsEssReportNet As New PmsEssReportNet.ReportEssNet

		' As New on both names creates two separate Form11 instances each time the handler runs.
		' The assignment inside the branch then points frm21 at frm22's instance.
		Dim frm21, frm22 As New Form11
		Dim curday As String
		Dim date1 As Date

		' With NewWinFlag above zero, the report is built into the new frm22 instance. Otherwise
		' this form is cleared and reused.
		If NewWinFlag > 0 Then
			' ### After one window on-

			frm21 = frm22
			' After the assignment above, frm21 and frm22 are the same instance, so the report
			' draws into the form whose grid gets focus below.
			pms.retval2 = PmsEssReportNet.AgeOutAll(frm21, pms.ADOStrcnn, pms.UseReportDateUniv, f1, f2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", False)

			' Element "2" of the result is a two-dimensional array that is copied cell by cell
			' into the shared DispRecord.
			RetArray = pms.retval2("2")
			Dim I As Object
			' The bounds come from the returned array, so DispRecord must be at least that large
			' in both dimensions. Cells outside that range keep their earlier contents.
			For I = LBound(RetArray, 1) To UBound(RetArray, 1)
				Dim j As Object
				For j = LBound(RetArray, 2) To UBound(RetArray, 2)
					pms.DispRecord(I, j) = RetArray(I, j)
				Next j
			Next I
			frm22.MSHFlexGrid1.Focus()
		Else
			' ### Before After opening a new window-
			Call pms.Form11Clear(Nothing) ' ### Fresh Screen to display-
			' The combo boxes are hidden after the clear, so this report is shown without them.
			Combo1.Visible = False
			Combo2.Visible = False
			' In this branch the report is built into Me, the form that received the menu click.
			pms.retval2 = PmsEssReportNet.AgeOutAll(Me, pms.ADOStrcnn, pms.UseReportDateUniv, f1, f2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", False)
			RetArray = pms.retval2("2")
			Dim y As Object
			For y = LBound(RetArray, 1) To UBound(RetArray, 1)
				Dim y1 As Object
				For y1 = LBound(RetArray, 2) To UBound(RetArray, 2)
					pms.DispRecord(y, y1) = RetArray(y, y1)
				Next y1
			Next y
			MSHFlexGrid1.Focus()
		End If
		' Element "1" of the result is the row in DispRecord that describes this report, and it
		' becomes the new DispStack.
		pms.DispStack = pms.retval2("1")

		Dim rs As ADODB.Recordset
		Dim srt() As String
		Dim cnt As Integer
		cnt = pms.retval2("1")
		' Field 0 of that row holds "|PMS|"-separated parts, and part 1 gives the column where the
		' period dates are stored.
		srt = Split(pms.DispRecord(cnt, 0), "|PMS|")
		f1 = pms.DispRecord(cnt, srt(1))
		' Under Option Strict Off, srt(1) + 1 adds numerically. For a part "4", f1 comes from
		' column 4 and f2 from column 5.
		f2 = pms.DispRecord(cnt, srt(1) + 1)
		' Writing the dates back lets the next report continue from the period this report settled
		' on.
		pms.cdt1 = f1
		pms.cdt2 = f2
		' The display board is always refreshed on Me with 0, even when the report was drawn into
		' the new form.
		Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

	End Sub
	''' <summary>
	''' Same sequence, but it runs AgeOutAreaSummaryAllHead_main with a trailing argument of 0.
	''' </summary>
	Public Sub mnuanalysisoutallheadqtr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisoutallheadqtr.Click
		On Error Resume Next

		Dim f1, f2 As Date
		Dim str As String
		Dim RetArray As Object


		f1 = pms.cdt1
		f2 = pms.cdt2
		Dim PmsEssReportNet As New PmsEssReportNet.ReportEssNet

		Dim frm21, frm22 As New Form11
		Dim curday As String
		Dim date1 As Date

		If NewWinFlag > 0 Then
			' ### After one window on-

			frm21 = frm22
			pms.retval2 = PmsEssReportNet.AgeOutAreaSummaryAllHead_main(frm21, pms.ADOStrcnn, pms.UseReportDateUniv, f1, f2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

			' Copies the returned grid into DispRecord under the same bounds rule as the handlers
			' above.
			RetArray = pms.retval2("2")
			Dim I As Object
			For I = LBound(RetArray, 1) To UBound(RetArray, 1)
				Dim j As Object
				For j = LBound(RetArray, 2) To UBound(RetArray, 2)
					pms.DispRecord(I, j) = RetArray(I, j)
				Next j
			Next I
			frm22.MSHFlexGrid1.Focus()
		Else
			' ### Before After opening a new window-
			Call pms.Form11Clear(Nothing) ' ### Fresh Screen to display-
			Combo1.Visible = False
			Combo2.Visible = False
			pms.retval2 = PmsEssReportNet.AgeOutAreaSummaryAllHead_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, f1, f2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

			RetArray = pms.retval2("2")
			Dim y As Object
			For y = LBound(RetArray, 1) To UBound(RetArray, 1)
				Dim y1 As Object
				For y1 = LBound(RetArray, 2) To UBound(RetArray, 2)
					pms.DispRecord(y, y1) = RetArray(y, y1)
				Next y1
			Next y
			MSHFlexGrid1.Focus()
		End If
		pms.DispStack = pms.retval2("1")

		Dim rs As ADODB.Recordset
		Dim srt() As String
		Dim cnt As Integer
		cnt = pms.retval2("1")
		srt = Split(pms.DispRecord(cnt, 0), "|PMS|")
		' The column index again comes from part 1 of field 0 in the DispStack row, and the end
		' date comes from the next column.
		f1 = pms.DispRecord(cnt, srt(1))
		f2 = pms.DispRecord(cnt, srt(1) + 1)
		pms.cdt1 = f1
		pms.cdt2 = f2
		Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

	End Sub

	''' <summary>
	''' Same sequence, but it runs AgeOutAllParty_main with a trailing argument of 0.
	''' </summary>
	Public Sub mnuanalysisoutallparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisoutallparty.Click
		On Error Resume Next

		Dim f1, f2 As Date
		Dim str As String
		Dim RetArray As Object


		f1 = pms.cdt1
		f2 = pms.cdt2
		Dim PmsEssReportNet As New PmsEssReportNet.ReportEssNet

		Dim frm21, frm22 As New Form11
		Dim curday As String
		Dim date1 As Date

		' The branch choice and the instance handling match the other handlers, so a new window is
		' always a new Form11.
		If NewWinFlag > 0 Then
			' ### After one window on-

			frm21 = frm22
			pms.retval2 = PmsEssReportNet.AgeOutAllParty_main(frm21, pms.ADOStrcnn, pms.UseReportDateUniv, f1, f2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

			RetArray = pms.retval2("2")
			Dim I As Object
			For I = LBound(RetArray, 1) To UBound(RetArray, 1)
				Dim j As Object
				For j = LBound(RetArray, 2) To UBound(RetArray, 2)
					pms.DispRecord(I, j) = RetArray(I, j)
				Next j
			Next I
			frm22.MSHFlexGrid1.Focus()
		Else
			' ### Before After opening a new window-
			Call pms.Form11Clear(Nothing) ' ### Fresh Screen to display-
			Combo1.Visible = False
			Combo2.Visible = False
			pms.retval2 = PmsEssReportNet.AgeOutAllParty_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, f1, f2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

			RetArray = pms.retval2("2")
			Dim y As Object
			For y = LBound(RetArray, 1) To UBound(RetArray, 1)
				Dim y1 As Object
				For y1 = LBound(RetArray, 2) To UBound(RetArray, 2)
					pms.DispRecord(y, y1) = RetArray(y, y1)
				Next y1
			Next y
			MSHFlexGrid1.Focus()
		End If
		pms.DispStack = pms.retval2("1")

		Dim rs As ADODB.Recordset
		Dim srt() As String
		Dim cnt As Integer
		' cnt and DispStack take the same value, so the dates below come from the row this report
		' just registered.
		cnt = pms.retval2("1")
		srt = Split(pms.DispRecord(cnt, 0), "|PMS|")
		f1 = pms.DispRecord(cnt, srt(1))
		f2 = pms.DispRecord(cnt, srt(1) + 1)
		pms.cdt1 = f1
		pms.cdt2 = f2
		Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

	End Sub

	''' <summary>
	''' Same sequence, but it runs AgeOutArea_main, which is the only call here that takes two
	''' trailing arguments (0, then False).
	''' </summary>
	Public Sub mnuanalysisoutarea_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisoutarea.Click
		On Error Resume Next

		Dim f1, f2 As Date
		Dim str As String
		Dim RetArray As Object


		f1 = pms.cdt1
		f2 = pms.cdt2
		Dim PmsEssReportNet As New PmsEssReportNet.ReportEssNet

		Dim frm21, frm22 As New Form11
		Dim curday As String
		Dim date1 As Date

		If NewWinFlag > 0 Then
			' ### After one window on-

			frm21 = frm22
			pms.retval2 = PmsEssReportNet.AgeOutArea_main(frm21, pms.ADOStrcnn, pms.UseReportDateUniv, f1, f2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, False)

			RetArray = pms.retval2("2")
			Dim I As Object
			For I = LBound(RetArray, 1) To UBound(RetArray, 1)
				Dim j As Object
				For j = LBound(RetArray, 2) To UBound(RetArray, 2)
					pms.DispRecord(I, j) = RetArray(I, j)
				Next j
			Next I
			frm22.MSHFlexGrid1.Focus()
		Else
			' ### Before After opening a new window-
			Call pms.Form11Clear(Nothing) ' ### Fresh Screen to display-
			Combo1.Visible = False
			Combo2.Visible = False
			pms.retval2 = PmsEssReportNet.AgeOutArea_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, f1, f2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, False)

			RetArray = pms.retval2("2")
			Dim y As Object
			For y = LBound(RetArray, 1) To UBound(RetArray, 1)
				Dim y1 As Object
				For y1 = LBound(RetArray, 2) To UBound(RetArray, 2)
					pms.DispRecord(y, y1) = RetArray(y, y1)
				Next y1
			Next y
			MSHFlexGrid1.Focus()
		End If
		' The stack pointer is updated in both branches, after whichever form was filled.
		pms.DispStack = pms.retval2("1")

		Dim rs As ADODB.Recordset
		Dim srt() As String
		Dim cnt As Integer
		cnt = pms.retval2("1")
		srt = Split(pms.DispRecord(cnt, 0), "|PMS|")
		f1 = pms.DispRecord(cnt, srt(1))
		f2 = pms.DispRecord(cnt, srt(1) + 1)
		pms.cdt1 = f1
		pms.cdt2 = f2
		Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

	End Sub

	''' <summary>
	''' Same sequence, but it runs Sk_AgewisePartyOut_040210_Main with a trailing argument of 0.
	''' </summary>
	Public Sub mnuanalysisoutdate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisoutdate.Click
		On Error Resume Next

		Dim f1, f2 As Date
		Dim str As String
		Dim RetArray As Object


		f1 = pms.cdt1
		f2 = pms.cdt2
		Dim PmsEssReportNet As New PmsEssReportNet.ReportEssNet

		Dim frm21, frm22 As New Form11
		Dim curday As String
		Dim date1 As Date

		If NewWinFlag > 0 Then
			' ### After one window on-

			frm21 = frm22
			' Receives the same period and shared buffers as every other handler, so its output
			' row follows the same "|PMS|" layout read below.
			pms.retval2 = PmsEssReportNet.Sk_AgewisePartyOut_040210_Main(frm21, pms.ADOStrcnn, pms.UseReportDateUniv, f1, f2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

			RetArray = pms.retval2("2")
			Dim I As Object
			For I = LBound(RetArray, 1) To UBound(RetArray, 1)
				Dim j As Object
				For j = LBound(RetArray, 2) To UBound(RetArray, 2)
					pms.DispRecord(I, j) = RetArray(I, j)
				Next j
			Next I
			frm22.MSHFlexGrid1.Focus()
		Else
			' ### Before After opening a new window-
			Call pms.Form11Clear(Nothing) ' ### Fresh Screen to display-
			Combo1.Visible = False
			Combo2.Visible = False
			pms.retval2 = PmsEssReportNet.Sk_AgewisePartyOut_040210_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, f1, f2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

			RetArray = pms.retval2("2")
			Dim y As Object
			For y = LBound(RetArray, 1) To UBound(RetArray, 1)
				Dim y1 As Object
				For y1 = LBound(RetArray, 2) To UBound(RetArray, 2)
					pms.DispRecord(y, y1) = RetArray(y, y1)
				Next y1
			Next y
			MSHFlexGrid1.Focus()
		End If
		pms.DispStack = pms.retval2("1")

		Dim rs As ADODB.Recordset
		Dim srt() As String
		Dim cnt As Integer
		cnt = pms.retval2("1")
		srt = Split(pms.DispRecord(cnt, 0), "|PMS|")
		' Reading a missing column or a blank header here raises an error that On Error Resume
		' Next skips, which leaves the earlier period in f1 and f2.
		f1 = pms.DispRecord(cnt, srt(1))
		f2 = pms.DispRecord(cnt, srt(1) + 1)
		pms.cdt1 = f1
		pms.cdt2 = f2
		' Uses mode 0 for the refresh, as all five handlers do.
		Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

	End Sub

End Class
