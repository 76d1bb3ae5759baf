' Five menu handlers run territory analysis reports through a DorlelioMGTReportNet4 object and
' show each result either in this form or in a fresh Form111New, chosen by NewWinFlag. Each
' handler reads the shared period in cdt1 and cdt2 and passes it, with the connection, dispstack
' and DispRecord, to a report method. It then copies the returned grid array into DispRecord. The
' returned row index becomes dispstack, and that row's from-date and to-date columns are written
' back to cdt1 and cdt2, so the next report starts from the period just shown.
' JK_SettingDisplayBoard then lays out the target form.
Option Strict Off
Option Explicit On
Partial Friend Class Form111New
	Inherits System.Windows.Forms.Form
	Implements IAnalyticsReportHost
	''' <summary>
	''' Only this handler tags its result with the "Territory_PastBudget_MonthlyHqtrWise" analytics
	''' key, both on the form that holds the grid and through SetDisplayedAnalyticsReportKey.
	''' </summary>
	Public Sub mnuterritorycriticalanalysispasthead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysispasthead.Click
		' With On Error Resume Next, any statement that fails, such as a missing item in retval2
		' or an out-of-range DispRecord index, is skipped and the handler carries on with the next
		' statement.
		On Error Resume Next
		Dim retval As Object
		Dim i, j As Object
		Dim fstdate, todate As Date
		Dim fstdate1 As Date
		Dim Mgt As New DorlelioMGTReportNet4.DorlelioMGTReportNet4
		Dim mymgtnew As New Form111New
		Dim mymgtLST As New Form111New
		' Both dates come from the shared cdt1/cdt2, so the report covers the period left by the
		' report shown before it.
		fstdate1 = cdt1
		todate = cdt2
		If NewWinFlag > 0 Then
			' Both locals now point at the same new form, which the report fills while this form
			' keeps its current grid.
			mymgtnew = mymgtLST
			' retval2 is a keyed collection: item "2" holds the 2-D result array, and item "1"
			' holds the row index that is read after the branch.
			retval2 = Mgt.PastBudgetingHeadQtr_mAIN(mymgtnew, ADOStrcnn, UseReportDateUniv, fstdate1, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
			retval = retval2.Item("2")
			' The copy loops over each dimension from LBound to UBound, so it keeps retval's own
			' index base. DispRecord must already be at least that large, otherwise the assignment
			' errors and is skipped.
			For i = LBound(retval, 1) To UBound(retval, 1)
				For j = LBound(retval, 2) To UBound(retval, 2)
					DispRecord(i, j) = retval(i, j)
				Next j
			Next i
			mymgtnew.SetAnalyticsReportKey("Territory_PastBudget_MonthlyHqtrWise")
			mymgtLST.MSHFlexGrid1.Focus()
		Else
			' This form is being reused, so its old grid is cleared and the two combos are hidden
			' before the report draws into it.
			Call Form111Clear()
			Me.Combo1.Visible = False
			Me.Combo2.Visible = False
			retval2 = Mgt.PastBudgetingHeadQtr_mAIN(Me, ADOStrcnn, UseReportDateUniv, fstdate1, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
			retval = retval2.Item("2")
			For i = LBound(retval, 1) To UBound(retval, 1)
				For j = LBound(retval, 2) To UBound(retval, 2)
					DispRecord(i, j) = retval(i, j)
				Next j
			Next i
			SetAnalyticsReportKey("Territory_PastBudget_MonthlyHqtrWise")
			Me.MSHFlexGrid1.Focus()
		End If
		' The same item "1" is kept as the new stack position in dispstack and used as row x of
		' DispRecord.
		dispstack = retval2.Item("1")
		Dim x As Integer
		x = retval2.Item("1")
		Dim splitteddispval() As String
		' Field 1 of the "|DORLELIO|"-separated text in column 0 gives the column that holds the
		' from-date. The to-date is in the column after it.
		splitteddispval = Split(DispRecord(x, 0), "|DORLELIO|")
		fstdate1 = DispRecord(x, splitteddispval(1))
		' Example: if column 0 of row x reads "T|DORLELIO|5", then with Option Strict Off "5" + 1
		' is 6. The from-date therefore comes from DispRecord(x, 5) and the to-date from
		' DispRecord(x, 6).
		todate = DispRecord(x, splitteddispval(1) + 1)
		' Writing the dates back to cdt1/cdt2 is what carries the displayed period into the next
		' menu action.
		cdt1 = fstdate1
		cdt2 = todate
		' IIf evaluates both arms, but only the chosen form is passed: the new window when
		' NewWinFlag is positive, otherwise this form.
		JK_SettingDisplayBoard(IIf(NewWinFlag > 0, mymgtnew, Me), 0)
		SetDisplayedAnalyticsReportKey(mymgtnew, "Territory_PastBudget_MonthlyHqtrWise")

	End Sub
	''' <summary>
	''' Follows the same flow as the past-budget handler but runs SK_AreawiseSaleVsSampleReport_mAIN
	''' and sets no analytics key.
	''' </summary>
	Public Sub mnuterritorycriticalanalysissamplearea_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysissamplearea.Click
		On Error Resume Next
		Dim retval As Object
		Dim i, j As Object
		Dim fstdate, todate As Date
		Dim fstdate1 As Date
		Dim Mgt As New DorlelioMGTReportNet4.DorlelioMGTReportNet4
		Dim mymgtnew As New Form111New
		Dim mymgtLST As New Form111New
		fstdate1 = cdt1
		todate = cdt2
		If NewWinFlag > 0 Then
			mymgtnew = mymgtLST
			retval2 = Mgt.SK_AreawiseSaleVsSampleReport_mAIN(mymgtnew, ADOStrcnn, UseReportDateUniv, fstdate1, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
			retval = retval2.Item("2")
			For i = LBound(retval, 1) To UBound(retval, 1)
				For j = LBound(retval, 2) To UBound(retval, 2)
					DispRecord(i, j) = retval(i, j)
				Next j
			Next i
			mymgtLST.MSHFlexGrid1.Focus()
		Else
			Call Form111Clear()
			Me.Combo1.Visible = False
			Me.Combo2.Visible = False
			retval2 = Mgt.SK_AreawiseSaleVsSampleReport_mAIN(Me, ADOStrcnn, UseReportDateUniv, fstdate1, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
			retval = retval2.Item("2")
			For i = LBound(retval, 1) To UBound(retval, 1)
				For j = LBound(retval, 2) To UBound(retval, 2)
					DispRecord(i, j) = retval(i, j)
				Next j
			Next i
			Me.MSHFlexGrid1.Focus()
		End If
		dispstack = retval2.Item("1")
		Dim x As Integer
		x = retval2.Item("1")
		Dim splitteddispval() As String
		splitteddispval = Split(DispRecord(x, 0), "|DORLELIO|")
		' As above, field 1 of the split column 0 names the from-date column and the next column
		' holds the to-date; these become the shared period.
		fstdate1 = DispRecord(x, splitteddispval(1))
		todate = DispRecord(x, splitteddispval(1) + 1)
		cdt1 = fstdate1
		cdt2 = todate
		JK_SettingDisplayBoard(IIf(NewWinFlag > 0, mymgtnew, Me), 0)

	End Sub
	''' <summary>
	''' Runs SK_SaleVsSampleReport_mAIN with the same window choice, array copy and period update as
	''' the handlers above.
	''' </summary>
	Public Sub mnuterritorycriticalanalysissamplehead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysissamplehead.Click
		On Error Resume Next
		Dim retval As Object
		Dim i, j As Object
		Dim fstdate, todate As Date
		Dim fstdate1 As Date
		Dim Mgt As New DorlelioMGTReportNet4.DorlelioMGTReportNet4
		Dim mymgtnew As New Form111New
		Dim mymgtLST As New Form111New
		fstdate1 = cdt1
		todate = cdt2
		If NewWinFlag > 0 Then
			mymgtnew = mymgtLST
			retval2 = Mgt.SK_SaleVsSampleReport_mAIN(mymgtnew, ADOStrcnn, UseReportDateUniv, fstdate1, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
			retval = retval2.Item("2")
			For i = LBound(retval, 1) To UBound(retval, 1)
				For j = LBound(retval, 2) To UBound(retval, 2)
					DispRecord(i, j) = retval(i, j)
				Next j
			Next i
			mymgtLST.MSHFlexGrid1.Focus()
		Else
			Call Form111Clear()
			Me.Combo1.Visible = False
			Me.Combo2.Visible = False
			retval2 = Mgt.SK_SaleVsSampleReport_mAIN(Me, ADOStrcnn, UseReportDateUniv, fstdate1, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
			retval = retval2.Item("2")
			For i = LBound(retval, 1) To UBound(retval, 1)
				For j = LBound(retval, 2) To UBound(retval, 2)
					DispRecord(i, j) = retval(i, j)
				Next j
			Next i
			Me.MSHFlexGrid1.Focus()
		End If
		dispstack = retval2.Item("1")
		Dim x As Integer
		x = retval2.Item("1")
		Dim splitteddispval() As String
		splitteddispval = Split(DispRecord(x, 0), "|DORLELIO|")
		fstdate1 = DispRecord(x, splitteddispval(1))
		todate = DispRecord(x, splitteddispval(1) + 1)
		cdt1 = fstdate1
		cdt2 = todate
		JK_SettingDisplayBoard(IIf(NewWinFlag > 0, mymgtnew, Me), 0)
	End Sub
	''' <summary>
	''' Calls SK_SampleReportHqrWise_mAIN with the same arguments as the next handler, so both menu
	''' items build the same report.
	''' </summary>
	Public Sub mnuterritorycriticalanalysissampleheadallocat_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysissampleheadallocat.Click
		On Error Resume Next
		Dim retval As Object
		Dim i, j As Object
		Dim fstdate, todate As Date
		Dim fstdate1 As Date
		Dim Mgt As New DorlelioMGTReportNet4.DorlelioMGTReportNet4
		Dim mymgtnew As New Form111New
		Dim mymgtLST As New Form111New
		fstdate1 = cdt1
		todate = cdt2
		If NewWinFlag > 0 Then
			mymgtnew = mymgtLST
			retval2 = Mgt.SK_SampleReportHqrWise_mAIN(mymgtnew, ADOStrcnn, UseReportDateUniv, fstdate1, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
			retval = retval2.Item("2")
			For i = LBound(retval, 1) To UBound(retval, 1)
				For j = LBound(retval, 2) To UBound(retval, 2)
					DispRecord(i, j) = retval(i, j)
				Next j
			Next i
			mymgtLST.MSHFlexGrid1.Focus()
		Else
			Call Form111Clear()
			Me.Combo1.Visible = False
			Me.Combo2.Visible = False
			retval2 = Mgt.SK_SampleReportHqrWise_mAIN(Me, ADOStrcnn, UseReportDateUniv, fstdate1, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
			retval = retval2.Item("2")
			For i = LBound(retval, 1) To UBound(retval, 1)
				For j = LBound(retval, 2) To UBound(retval, 2)
					DispRecord(i, j) = retval(i, j)
				Next j
			Next i
			Me.MSHFlexGrid1.Focus()
		End If
		dispstack = retval2.Item("1")
		Dim x As Integer
		x = retval2.Item("1")
		Dim splitteddispval() As String
		splitteddispval = Split(DispRecord(x, 0), "|DORLELIO|")
		fstdate1 = DispRecord(x, splitteddispval(1))
		todate = DispRecord(x, splitteddispval(1) + 1)
		' The period stored here is what the next report action starts from, whichever menu item
		' raises it.
		cdt1 = fstdate1
		cdt2 = todate
		JK_SettingDisplayBoard(IIf(NewWinFlag > 0, mymgtnew, Me), 0)

	End Sub
	''' <summary>
	''' Identical in flow to the allocation handler above; only the menu item that raises it
	''' differs.
	''' </summary>
	Public Sub mnuterritorycriticalanalysissamplehqtr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysissamplehqtr.Click
		On Error Resume Next
		Dim retval As Object
		Dim i, j As Object
		Dim fstdate, todate As Date
		Dim fstdate1 As Date
		Dim Mgt As New DorlelioMGTReportNet4.DorlelioMGTReportNet4
		Dim mymgtnew As New Form111New
		Dim mymgtLST As New Form111New
		fstdate1 = cdt1
		todate = cdt2
		If NewWinFlag > 0 Then
			mymgtnew = mymgtLST
			retval2 = Mgt.SK_SampleReportHqrWise_mAIN(mymgtnew, ADOStrcnn, UseReportDateUniv, fstdate1, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
			retval = retval2.Item("2")
			For i = LBound(retval, 1) To UBound(retval, 1)
				For j = LBound(retval, 2) To UBound(retval, 2)
					DispRecord(i, j) = retval(i, j)
				Next j
			Next i
			mymgtLST.MSHFlexGrid1.Focus()
		Else
			Call Form111Clear()
			Me.Combo1.Visible = False
			Me.Combo2.Visible = False
			retval2 = Mgt.SK_SampleReportHqrWise_mAIN(Me, ADOStrcnn, UseReportDateUniv, fstdate1, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
			retval = retval2.Item("2")
			For i = LBound(retval, 1) To UBound(retval, 1)
				For j = LBound(retval, 2) To UBound(retval, 2)
					DispRecord(i, j) = retval(i, j)
				Next j
			Next i
			Me.MSHFlexGrid1.Focus()
		End If
		dispstack = retval2.Item("1")
		Dim x As Integer
		x = retval2.Item("1")
		Dim splitteddispval() As String
		splitteddispval = Split(DispRecord(x, 0), "|DORLELIO|")
		fstdate1 = DispRecord(x, splitteddispval(1))
		todate = DispRecord(x, splitteddispval(1) + 1)
		cdt1 = fstdate1
		cdt2 = todate
		' Layout of the chosen form runs only after DispRecord, dispstack and cdt1/cdt2 hold the
		' new report's values.
		JK_SettingDisplayBoard(IIf(NewWinFlag > 0, mymgtnew, Me), 0)

	End Sub
End Class
