' Five menu handlers each run one report from a PmsMGTReportNet4 object over the date range held
' in cdt1 and cdt2. Each copies the array returned under key "2" into DispRecord and stores the
' value under key "1" in dispstack. They then use that value as a row of DispRecord, and read that
' row's two date columns back into cdt1 and cdt2 before calling JK_SettingDisplayBoard. The
' handlers differ only in which report method they call, so a change to one usually needs the same
' change in the other four.
Imports VB = Microsoft.VisualBasic
Partial Class Form111
	Inherits System.Windows.Forms.Form

#Region "Variable"
#End Region

	Public Sub mnuterritorycriticalanalysiscompparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysiscompparty.Click
		' With Resume Next, a failing step is skipped and the rest still run. For example, if
		' Trans_type has no second element, frmdate and todate keep the values read from cdt1 and
		' cdt2, so the range stays unchanged.
		On Error Resume Next
		Dim sp_values, i, j, o As Object
		Dim frmdate, todate As Date
		frmdate = cdt1
		todate = cdt2
		Dim aobj As New PmsMGTReportNet4.PmsMGTReportNet4
		Dim frm111 As New Form111
		Dim nFrm111 As New Form111
		Dim Trans_type() As String
		Dim tmp As Integer
		' When NewWinFlag is positive, the report is given a new Form111, and this form is neither
		' cleared nor has its combos hidden. Otherwise this form is cleared and reused.
		If NewWinFlag > 0 Then
			frm111 = nFrm111
			' The same dispstack, DispRecord and operator values are passed in both branches. Only
			' the form argument differs.
			retval2 = aobj.PartyProdCompReport_mAIN(frm111, ADOStrcnn, UseReportDateUniv, frmdate, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
			sp_values = retval2("2")
			' The copy walks the actual lower and upper bounds of both dimensions. An index that
			' DispRecord cannot hold fails, and Resume Next skips it, so that cell is silently not
			' copied.
			For i = LBound(sp_values, 1) To UBound(sp_values, 1)
				For j = LBound(sp_values, 2) To UBound(sp_values, 2)
					DispRecord(i, j) = sp_values(i, j)
				Next
			Next
			nFrm111.MSHFlexGrid1.Focus()
		Else
			Form111Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			retval2 = aobj.PartyProdCompReport_mAIN(Me, ADOStrcnn, UseReportDateUniv, frmdate, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
			sp_values = retval2("2")
			For i = LBound(sp_values, 1) To UBound(sp_values, 1)
				For j = LBound(sp_values, 2) To UBound(sp_values, 2)
					DispRecord(i, j) = sp_values(i, j)
				Next
			Next
			MSHFlexGrid1.Focus()
		End If
		' The value under key "1" is used twice: it becomes the new dispstack and the row index
		' tmp read below.
		dispstack = retval2("1")
		tmp = retval2("1")
		' Column 0 of that row is split on "|PMS|". For example, "R|PMS|3" gives Trans_type(1) =
		' "3".
		Trans_type = Split(DispRecord(tmp, 0), "|PMS|")

		' Trans_type(1) names the from-date column. With "3", the from-date comes from column 3,
		' and "3" + 1 converts to 4 for the to-date column.
		frmdate = DispRecord(tmp, Trans_type(1))
		todate = DispRecord(tmp, Trans_type(1) + 1)

		' Storing the row's dates in cdt1 and cdt2 makes the next menu report start from this
		' range.
		cdt1 = frmdate

		cdt2 = todate
		' The board refresh is called with Me in both branches, including when the report went to
		' a new window.
		Call JK_SettingDisplayBoard(Me, 0)
	End Sub

	Public Sub mnuterritorycriticalanalysiscompstate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysiscompstate.Click
		' Same error handling as the party handler: a failed date lookup leaves cdt1 and cdt2 as
		' they were.
		On Error Resume Next
		Dim sp_values, i, j, o As Object
		Dim frmdate, todate As Date
		frmdate = cdt1
		todate = cdt2
		Dim aobj As New PmsMGTReportNet4.PmsMGTReportNet4
		Dim frm111 As New Form111
		Dim nFrm111 As New Form111
		Dim Trans_type() As String
		Dim tmp As Integer
		If NewWinFlag > 0 Then
			frm111 = nFrm111
			' Only the report method differs here; the steps around it match the party handler.
			retval2 = aobj.StateProdCompReport_mAIN(frm111, ADOStrcnn, UseReportDateUniv, frmdate, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
			sp_values = retval2("2")
			For i = LBound(sp_values, 1) To UBound(sp_values, 1)
				For j = LBound(sp_values, 2) To UBound(sp_values, 2)
					DispRecord(i, j) = sp_values(i, j)
				Next
			Next
			nFrm111.MSHFlexGrid1.Focus()
		Else
			Form111Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			retval2 = aobj.StateProdCompReport_mAIN(Me, ADOStrcnn, UseReportDateUniv, frmdate, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
			sp_values = retval2("2")
			For i = LBound(sp_values, 1) To UBound(sp_values, 1)
				For j = LBound(sp_values, 2) To UBound(sp_values, 2)
					DispRecord(i, j) = sp_values(i, j)
				Next
			Next
			MSHFlexGrid1.Focus()
		End If
		' The returned row index again drives both dispstack and the date columns read below.
		dispstack = retval2("1")
		tmp = retval2("1")
		Trans_type = Split(DispRecord(tmp, 0), "|PMS|")

		frmdate = DispRecord(tmp, Trans_type(1))
		todate = DispRecord(tmp, Trans_type(1) + 1)

		cdt1 = frmdate

		cdt2 = todate
		Call JK_SettingDisplayBoard(Me, 0)
	End Sub

	Public Sub mnuterritorycriticalanalysiscontributionhead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysiscontributionhead.Click
		' Same error handling as above: a failing statement is skipped, not reported.
		On Error Resume Next
		Dim sp_values, i, j, o As Object
		Dim frmdate, todate As Date
		frmdate = cdt1
		todate = cdt2
		Dim aobj As New PmsMGTReportNet4.PmsMGTReportNet4
		Dim frm111 As New Form111
		Dim nFrm111 As New Form111
		Dim Trans_type() As String
		Dim tmp As Integer
		If NewWinFlag > 0 Then
			frm111 = nFrm111
			' Only the report method differs here; the bounds-driven copy and date readback are
			' unchanged.
			retval2 = aobj.ContributionOverallVsHeadQtr_mAIN(frm111, ADOStrcnn, UseReportDateUniv, frmdate, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
			sp_values = retval2("2")
			For i = LBound(sp_values, 1) To UBound(sp_values, 1)
				For j = LBound(sp_values, 2) To UBound(sp_values, 2)
					DispRecord(i, j) = sp_values(i, j)
				Next
			Next
			nFrm111.MSHFlexGrid1.Focus()
		Else
			Form111Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			retval2 = aobj.ContributionOverallVsHeadQtr_mAIN(Me, ADOStrcnn, UseReportDateUniv, frmdate, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
			sp_values = retval2("2")
			For i = LBound(sp_values, 1) To UBound(sp_values, 1)
				For j = LBound(sp_values, 2) To UBound(sp_values, 2)
					DispRecord(i, j) = sp_values(i, j)
				Next
			Next
			MSHFlexGrid1.Focus()
		End If
		dispstack = retval2("1")
		tmp = retval2("1")
		' If column 0 of row tmp has no "|PMS|" separator, Trans_type(1) fails and the previous
		' range is kept.
		Trans_type = Split(DispRecord(tmp, 0), "|PMS|")

		frmdate = DispRecord(tmp, Trans_type(1))
		todate = DispRecord(tmp, Trans_type(1) + 1)

		cdt1 = frmdate

		cdt2 = todate
		Call JK_SettingDisplayBoard(Me, 0)
	End Sub

	Public Sub mnuterritorycriticalanalysiscontributionparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysiscontributionparty.Click
		' Same error handling: any failing statement is skipped silently.
		On Error Resume Next
		Dim sp_values, i, j, o As Object
		Dim frmdate, todate As Date
		frmdate = cdt1
		todate = cdt2
		Dim aobj As New PmsMGTReportNet4.PmsMGTReportNet4
		Dim frm111 As New Form111
		Dim nFrm111 As New Form111
		Dim Trans_type() As String
		Dim tmp As Integer
		If NewWinFlag > 0 Then
			frm111 = nFrm111
			' Only the report method differs here; the same dispstack and DispRecord values are
			' passed.
			retval2 = aobj.ContributionOverallVsParty_mAIN(frm111, ADOStrcnn, UseReportDateUniv, frmdate, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
			sp_values = retval2("2")
			For i = LBound(sp_values, 1) To UBound(sp_values, 1)
				For j = LBound(sp_values, 2) To UBound(sp_values, 2)
					DispRecord(i, j) = sp_values(i, j)
				Next
			Next
			nFrm111.MSHFlexGrid1.Focus()
		Else
			Form111Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			retval2 = aobj.ContributionOverallVsParty_mAIN(Me, ADOStrcnn, UseReportDateUniv, frmdate, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
			sp_values = retval2("2")
			For i = LBound(sp_values, 1) To UBound(sp_values, 1)
				For j = LBound(sp_values, 2) To UBound(sp_values, 2)
					DispRecord(i, j) = sp_values(i, j)
				Next
			Next
			MSHFlexGrid1.Focus()
		End If
		dispstack = retval2("1")
		tmp = retval2("1")
		' The date columns are found as in the first handler: the second split part, then the
		' column after it.
		Trans_type = Split(DispRecord(tmp, 0), "|PMS|")

		frmdate = DispRecord(tmp, Trans_type(1))
		todate = DispRecord(tmp, Trans_type(1) + 1)

		cdt1 = frmdate

		cdt2 = todate
		Call JK_SettingDisplayBoard(Me, 0)
	End Sub

	Public Sub mnuterritorycriticalanalysiscontributionproduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysiscontributionproduct.Click
		' Same error handling as the other four handlers.
		On Error Resume Next
		Dim sp_values, i, j, o As Object
		Dim frmdate, todate As Date
		frmdate = cdt1
		todate = cdt2
		Dim aobj As New PmsMGTReportNet4.PmsMGTReportNet4
		Dim frm111 As New Form111
		Dim nFrm111 As New Form111
		Dim Trans_type() As String
		Dim tmp As Integer
		If NewWinFlag > 0 Then
			frm111 = nFrm111
			' Only the report method differs here; a new-window run leaves this form's combos and
			' contents as they were.
			retval2 = aobj.ContributionOverallVsProduct_mAIN(frm111, ADOStrcnn, UseReportDateUniv, frmdate, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
			sp_values = retval2("2")
			For i = LBound(sp_values, 1) To UBound(sp_values, 1)
				For j = LBound(sp_values, 2) To UBound(sp_values, 2)
					DispRecord(i, j) = sp_values(i, j)
				Next
			Next
			nFrm111.MSHFlexGrid1.Focus()
		Else
			Form111Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			retval2 = aobj.ContributionOverallVsProduct_mAIN(Me, ADOStrcnn, UseReportDateUniv, frmdate, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
			sp_values = retval2("2")
			For i = LBound(sp_values, 1) To UBound(sp_values, 1)
				For j = LBound(sp_values, 2) To UBound(sp_values, 2)
					DispRecord(i, j) = sp_values(i, j)
				Next
			Next
			MSHFlexGrid1.Focus()
		End If
		dispstack = retval2("1")
		tmp = retval2("1")
		Trans_type = Split(DispRecord(tmp, 0), "|PMS|")

		frmdate = DispRecord(tmp, Trans_type(1))
		' The to-date is one column to the right of the from-date named in the header.
		todate = DispRecord(tmp, Trans_type(1) + 1)

		cdt1 = frmdate

		cdt2 = todate
		' The refresh runs last, after cdt1 and cdt2 hold the new range.
		Call JK_SettingDisplayBoard(Me, 0)
	End Sub

End Class
