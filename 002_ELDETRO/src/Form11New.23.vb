' Runs purchase, daily and stock-dump inventory reports from menu clicks on this grid form. The
' report handlers build their report through a PmsEssReportNet.ReportEssNet object, targeting
' either a fresh Form11New when NewWinFlag is positive or this form otherwise. Each copies the
' returned record block into the shared DispRecord table, sets DispStack, then reads the report's
' date range back out of that stack row into cdt1/cdt2 before laying out the grid with
' Sk_ModSplitgrid. The dump-list handlers only call PmsRunInventoryDumpListReport, passing whether
' the fast variant is wanted.
Option Strict Off
Option Explicit On
Imports ADODB
Imports VB = Microsoft.VisualBasic
Partial Friend Class Form11New
	Inherits System.Windows.Forms.Form
    Implements ELDETRO.IAnalyticsReportHost

	''' <summary>
	''' Company-wise purchase report over the current cdt1 to cdt2 range; it has no Handles clause
	''' here, so it runs only if wired up or called elsewhere.
	''' </summary>
	Public Sub mnupurrptcomp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		' With Resume Next, any failing step, such as a report call, a missing result item or an
		' out-of-range copy, is skipped and the handler carries on with stale values.
		On Error Resume Next
		Dim varsplit() As String

		Dim d1 As Date = cdt1
		Dim d2 As Date = cdt2
		Dim report As New PmsEssReportNet.ReportEssNet

		Dim tempform As New Form11New
		' Pointing tempform at tempform2 in the new-window branch makes both names refer to one
		' new form, so the report, focus and layout calls all reach the same window.
		Dim tempform2 As New Form11New
        '*** To see if date came from new window

        Dim tempVal, Index1, Index2 As Object
		If NewWinFlag > 0 Then
			tempform = tempform2
			' The form passed in receives the report; DispStack and DispRecord carry the current
			' drill-down state into the report builder.
			retval2 = report.PurchaseReportCompany(tempform, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
			' Item "2" of the result holds a two-dimensional record block that replaces the
			' matching cells of DispRecord.
			tempVal = retval2.Item("2")
			' The copy walks tempVal's own bounds in both dimensions, so DispRecord must already
			' span at least those bounds; cells outside them keep their old contents.
			For Index1 = LBound(tempVal, 1) To UBound(tempVal, 1)
				For Index2 = LBound(tempVal, 2) To UBound(tempVal, 2)
					DispRecord(Index1, Index2) = tempVal(Index1, Index2)
				Next
			Next


			tempform2.MSHFlexGrid1.Focus()
		Else
			' Reusing this form, so the previous report and the two combo filters are cleared and
			' hidden before the new one is drawn.
			Form11Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			retval2 = report.PurchaseReportCompany(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
			tempVal = retval2.Item("2")
			For Index1 = LBound(tempVal, 1) To UBound(tempVal, 1)
				For Index2 = LBound(tempVal, 2) To UBound(tempVal, 2)
					DispRecord(Index1, Index2) = tempVal(Index1, Index2)
				Next
			Next


			MSHFlexGrid1.Focus()
		End If

		' Item "1" is the stack row that now holds this report; it becomes the current DispStack
		' level and the row read below.
		DispStack = CShort(retval2.Item("1"))
		Dim currindex As Integer = retval2.Item("1")
		' Column 0 of the stack row is a "|PMS|"-delimited header whose second field gives the
		' column where the date range starts.
		varsplit = Split(DispRecord(currindex, 0), "|PMS|")

		' For a header "x|PMS|5", Val("5") is 5, so the from-date is read from column 5 and the
		' to-date from column 6 of the same row.
		d1 = DispRecord(currindex, Val(varsplit(1)))
		d2 = DispRecord(currindex, Val(varsplit(1)) + 1)

		' Storing the row's dates back into cdt1/cdt2 makes the next report or drill step use the
		' range this report was built for.
		cdt1 = d1
		cdt2 = d2

		' Lays out the grid on whichever form showed the report; IIf evaluates both arguments,
		' which is harmless here because both are already-built forms.
		Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, tempform, Me), 0)
	End Sub
    ''' <summary>
    ''' Daily company-wise inventory report; unlike its siblings it passes time-stripped copies of
    ''' the dates instead of cdt1/cdt2 directly.
    ''' </summary>
    Public Sub mnurptdailycompanywise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptdailycompanywise.Click
        On Error Resume Next
        Dim varsplit() As String

        Dim d1 As Date = cdt1
        Dim d2 As Date = cdt2
        Dim report As New PmsEssReportNet.ReportEssNet

        Dim tempform As New Form11New
        Dim tempform2 As New Form11New
        '*** To see if date came from new window

        Dim tempVal, Index1, Index2 As Object
        'Handle decimal rounded off date to avoid oracle conversion error
        d1 = SetDateWithZeroTime(d1)
        d2 = SetDateWithZeroTime(d2)
        If NewWinFlag > 0 Then
            tempform = tempform2
            ' d1 and d2 here are the zero-time copies, while cdt1/cdt2 keep any time part until
            ' they are overwritten from the stack row below.
            retval2 = report.SK_DailyCompanyReport_Main(tempform, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator, "", "", 0)
            tempVal = retval2.Item("2")
            For Index1 = LBound(tempVal, 1) To UBound(tempVal, 1)
                For Index2 = LBound(tempVal, 2) To UBound(tempVal, 2)
                    DispRecord(Index1, Index2) = tempVal(Index1, Index2)
                Next
            Next
            ' The analytics key is set on the form that shows the report, so the new window, not
            ' this one, carries the "Inventory_DMW_Company" key.
            tempform.SetAnalyticsReportKey("Inventory_DMW_Company")
            tempform2.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = report.SK_DailyCompanyReport_Main(Me, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator, "", "", 0)
            tempVal = retval2.Item("2")
            For Index1 = LBound(tempVal, 1) To UBound(tempVal, 1)
                For Index2 = LBound(tempVal, 2) To UBound(tempVal, 2)
                    DispRecord(Index1, Index2) = tempVal(Index1, Index2)
                Next
            Next
            SetAnalyticsReportKey("Inventory_DMW_Company")
            MSHFlexGrid1.Focus()
        End If

        DispStack = CShort(retval2.Item("1"))
        ' currindex is the same stack row just stored in DispStack, held as an Integer so it can
        ' index DispRecord.
        Dim currindex As Integer = retval2.Item("1")
        varsplit = Split(DispRecord(currindex, 0), "|PMS|")

        d1 = DispRecord(currindex, Val(varsplit(1)))
        d2 = DispRecord(currindex, Val(varsplit(1)) + 1)

        cdt1 = d1
        cdt2 = d2

        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, tempform, Me), 0)
	End Sub
	''' <summary>
	''' Daily party-wise inventory report, passing cdt1/cdt2 unchanged, time part included.
	''' </summary>
	Public Sub mnurptdailyparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptdailyparty.Click
		On Error Resume Next
		Dim varsplit() As String

		Dim d1 As Date = cdt1
		Dim d2 As Date = cdt2
		Dim report As New PmsEssReportNet.ReportEssNet

		Dim tempform As New Form11New
		Dim tempform2 As New Form11New
		'*** To see if date came from new window

        Dim tempVal, Index1, Index2 As Object
		If NewWinFlag > 0 Then
			tempform = tempform2
			retval2 = report.SK_DailyPartyReport_Main(tempform, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            tempVal = retval2.Item("2")
			For Index1 = LBound(tempVal, 1) To UBound(tempVal, 1)
				For Index2 = LBound(tempVal, 2) To UBound(tempVal, 2)
                    DispRecord(Index1, Index2) = tempVal(Index1, Index2)
				Next
			Next


            ' Tags the new window with the party report key so analytics requests from it resolve
            ' to "Inventory_DMW_Party".
            tempform.SetAnalyticsReportKey("Inventory_DMW_Party")
            tempform2.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = report.SK_DailyPartyReport_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            tempVal = retval2.Item("2")
            For Index1 = LBound(tempVal, 1) To UBound(tempVal, 1)
                For Index2 = LBound(tempVal, 2) To UBound(tempVal, 2)
                    DispRecord(Index1, Index2) = tempVal(Index1, Index2)
                Next
            Next

            SetAnalyticsReportKey("Inventory_DMW_Party")
            MSHFlexGrid1.Focus()
        End If


		DispStack = CShort(retval2.Item("1"))
		Dim currindex As Integer = retval2.Item("1")
		varsplit = Split(DispRecord(currindex, 0), "|PMS|")

		d1 = DispRecord(currindex, Val(varsplit(1)))
		d2 = DispRecord(currindex, Val(varsplit(1)) + 1)

		cdt1 = d1
		cdt2 = d2

		Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, tempform, Me), 0)
	End Sub
	''' <summary>
	''' Overall daily inventory report over cdt1 to cdt2, tagged with the "Inventory_DMW_Overall"
	''' analytics key.
	''' </summary>
	Public Sub mnurptdailysalecomp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptdailysalecomp.Click
		On Error Resume Next
		Dim varsplit() As String

		Dim d1 As Date = cdt1
		Dim d2 As Date = cdt2
		Dim report As New PmsEssReportNet.ReportEssNet

		Dim tempform As New Form11New
		Dim tempform2 As New Form11New
		'*** To see if date came from new window

        Dim tempVal, Index1, Index2 As Object

		If NewWinFlag > 0 Then
			tempform = tempform2
			retval2 = report.SK_DayReport_Main(tempform, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            tempVal = retval2.Item("2")
			For Index1 = LBound(tempVal, 1) To UBound(tempVal, 1)
				For Index2 = LBound(tempVal, 2) To UBound(tempVal, 2)
                    DispRecord(Index1, Index2) = tempVal(Index1, Index2)
				Next
			Next
            ' Only the displaying form gets the key; in this branch this form's own key is left as
            ' it was.
            tempform.SetAnalyticsReportKey("Inventory_DMW_Overall")
            tempform2.MSHFlexGrid1.Focus()
		Else
            Form11Clear()
			Combo1.Visible = False
			Combo2.Visible = False
            retval2 = report.SK_DayReport_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            tempVal = retval2.Item("2")
			For Index1 = LBound(tempVal, 1) To UBound(tempVal, 1)
				For Index2 = LBound(tempVal, 2) To UBound(tempVal, 2)
                    DispRecord(Index1, Index2) = tempVal(Index1, Index2)
				Next
			Next
            SetAnalyticsReportKey("Inventory_DMW_Overall")
			MSHFlexGrid1.Focus()
		End If

		DispStack = CShort(retval2.Item("1"))
		Dim currindex As Integer = retval2.Item("1")
		varsplit = Split(DispRecord(currindex, 0), "|PMS|")

		d1 = DispRecord(currindex, Val(varsplit(1)))
		d2 = DispRecord(currindex, Val(varsplit(1)) + 1)

		cdt1 = d1
		cdt2 = d2

		Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, tempform, Me), 0)
	End Sub
    ''' <summary>
    ''' Detailed stock-dump report; it sets no analytics key, so the displaying form keeps whatever
    ''' key it already had.
    ''' </summary>
    Public Sub mnurptdumpdetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptdumpdetail.Click
        On Error Resume Next
        Dim varsplit() As String

        Dim d1 As Date = cdt1
        Dim d2 As Date = cdt2
        Dim report As New PmsEssReportNet.ReportEssNet

        Dim tempform As New Form11New
        Dim tempform2 As New Form11New
        '*** To see if date came from new window

        Dim tempVal, Index1, Index2 As Object

        If NewWinFlag > 0 Then
            tempform = tempform2
            ' The final argument is True here, where the daily and purchase reports pass 0.
            retval2 = report.SK_StockDumpReport_MAIN(tempform, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", True)
            tempVal = retval2.Item("2")
            For Index1 = LBound(tempVal, 1) To UBound(tempVal, 1)
                For Index2 = LBound(tempVal, 2) To UBound(tempVal, 2)
                    DispRecord(Index1, Index2) = tempVal(Index1, Index2)
                Next
            Next

            tempform2.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = report.SK_StockDumpReport_MAIN(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", True)
            tempVal = retval2.Item("2")
            For Index1 = LBound(tempVal, 1) To UBound(tempVal, 1)
                For Index2 = LBound(tempVal, 2) To UBound(tempVal, 2)
                    DispRecord(Index1, Index2) = tempVal(Index1, Index2)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = CShort(retval2.Item("1"))
        Dim currindex As Integer = retval2.Item("1")
        varsplit = Split(DispRecord(currindex, 0), "|PMS|")

        d1 = DispRecord(currindex, Val(varsplit(1)))
        d2 = DispRecord(currindex, Val(varsplit(1)) + 1)

        cdt1 = d1
        cdt2 = d2

        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, tempform, Me), 0)

    End Sub
 
    ''' <summary>
    ''' Standard stock-dump list; all work is delegated with the fast flag off, and no error trap is
    ''' set here.
    ''' </summary>
    Public Sub mnurptdumplist_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptdumplist.Click


        PmsRunInventoryDumpListReport(False)
    End Sub
    ''' <summary>
    ''' Fast stock-dump list, the same routine with the flag on; it has no Handles clause here, so
    ''' it runs only if wired up or called elsewhere.
    ''' </summary>
    Private Sub mnurptdumplistFast_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        PmsRunInventoryDumpListReport(True)
    End Sub
End Class
