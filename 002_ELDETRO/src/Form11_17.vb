' Five menu handlers each run one report from an external report library and load its output into
' the form's shared display state. Every handler follows the same steps. It copies the shared
' period dates cdt1 and cdt2, then lets the report fill either a fresh Form11 (when NewWinFlag is
' positive) or this form after clearing it. It copies the returned table into DispRecord and takes
' the stack pointer from the result. The pointer row names the column that holds the period start;
' that column and the next become the new cdt1 and cdt2, and JK_SettingDisplayBoard is then called
' with this form.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class Form11
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Builds the AgeOutDistrict_MAIN report and makes its period the current one.
	''' </summary>
	Public Sub mnuanalysisouthead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisouthead.Click
		' Under On Error Resume Next a failing statement is skipped and the handler carries on, so
		' a missing result key or bad index leaves the earlier shared values in place instead of
		' ending the click.
		On Error Resume Next
		Dim RetListMain As Object
		Dim PH1 As Object
		Dim Ph2 As Object
		Dim MainCDt1 As Date
		Dim MainCDt2 As Date
		' The report receives these local copies, so the shared fields are only changed when the
		' period is read back at the end.
		MainCDt1 = cdt1
		MainCDt2 = cdt2
		Dim obj As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet
		Dim NewFrm As Form11 = New Form11
		Dim NewFrm2 As Form11 = New Form11
		' A positive NewWinFlag sends the report to a separate Form11 instance; otherwise this
		' form is cleared and reused.
		If NewWinFlag > 0 Then
			' NewFrm now refers to the same instance as NewFrm2, so the grid focused below is the
			' one the report was built on.
			NewFrm = NewFrm2
			' Of the five report calls, only this one takes a further trailing argument, False.
			RetVal2 = obj.AgeOutDistrict_MAIN(NewFrm, ADOStrcnn, UseReportDateUniv, MainCDt1, MainCDt2, DispStack, DispRecord, LoginOperator, "", "", 0, False)
			' Key "2" holds the report's two-dimensional table. It is copied cell by cell into
			' DispRecord using the table's own bounds, so DispRecord must already span at least
			' those ranges.
			RetListMain = RetVal2("2")
			For PH1 = LBound(RetListMain, 1) To UBound(RetListMain, 1)
				For Ph2 = LBound(RetListMain, 2) To UBound(RetListMain, 2)
					DispRecord(PH1, Ph2) = RetListMain(PH1, Ph2)
				Next
			Next
			NewFrm2.MSHFlexGrid1.Focus()
		Else
			Form11Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			RetVal2 = obj.AgeOutDistrict_MAIN(Me, ADOStrcnn, UseReportDateUniv, MainCDt1, MainCDt2, DispStack, DispRecord, LoginOperator, "", "", 0, False)
			RetListMain = RetVal2("2")
			For PH1 = LBound(RetListMain, 1) To UBound(RetListMain, 1)
				For Ph2 = LBound(RetListMain, 2) To UBound(RetListMain, 2)
					DispRecord(PH1, Ph2) = RetListMain(PH1, Ph2)
				Next
			Next
			MSHFlexGrid1.Focus()
		End If
		' Key "1" is the DispRecord row describing the report just produced; it becomes both the
		' shared stack position and the local pointer.
		DispStack = RetVal2("1")
		Dim DispPointer As Integer
		DispPointer = RetVal2("1")
		Dim ArrDispDate() As String
		' Column 0 of the pointer row carries, after the first "|PMS|" marker, the column number
		' of the start date. For example, "A|PMS|5" gives ArrDispDate(1) = "5", so the start comes
		' from column 5 and the end from column 6; with Option Strict Off, "5" + 1 is added
		' numerically to give 6.
		ArrDispDate = Split(DispRecord(DispPointer, 0), "|PMS|")
		MainCDt1 = DispRecord(DispPointer, ArrDispDate(1))
		MainCDt2 = DispRecord(DispPointer, ArrDispDate(1) + 1)
		' Writing the dates back makes the displayed report's period the starting period for the
		' next menu report.
		cdt1 = MainCDt1
		cdt2 = MainCDt2
		JK_SettingDisplayBoard(Me)
	End Sub
	''' <summary>
	''' Same flow as the district handler, using AgeOutParty_MAIN.
	''' </summary>
	Public Sub mnuanalysisoutparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisoutparty.Click
		On Error Resume Next
		Dim RetListMain As Object
		Dim PH1 As Object
		Dim Ph2 As Object
		Dim MainCDt1 As Date
		Dim MainCDt2 As Date
		MainCDt1 = cdt1
		MainCDt2 = cdt2
		Dim obj As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet
		Dim NewFrm As Form11 = New Form11
		Dim NewFrm2 As Form11 = New Form11
		If NewWinFlag > 0 Then
			NewFrm = NewFrm2
			RetVal2 = obj.AgeOutParty_MAIN(NewFrm, ADOStrcnn, UseReportDateUniv, MainCDt1, MainCDt2, DispStack, DispRecord, LoginOperator, "", "", 0)
			RetListMain = RetVal2("2")
			For PH1 = LBound(RetListMain, 1) To UBound(RetListMain, 1)
				For Ph2 = LBound(RetListMain, 2) To UBound(RetListMain, 2)
					DispRecord(PH1, Ph2) = RetListMain(PH1, Ph2)
				Next
			Next
			NewFrm2.MSHFlexGrid1.Focus()
		Else
			Form11Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			' When reusing this form, the view is cleared and the combo boxes are hidden before
			' the report writes into it.
			RetVal2 = obj.AgeOutParty_MAIN(Me, ADOStrcnn, UseReportDateUniv, MainCDt1, MainCDt2, DispStack, DispRecord, LoginOperator, "", "", 0)
			RetListMain = RetVal2("2")
			For PH1 = LBound(RetListMain, 1) To UBound(RetListMain, 1)
				For Ph2 = LBound(RetListMain, 2) To UBound(RetListMain, 2)
					DispRecord(PH1, Ph2) = RetListMain(PH1, Ph2)
				Next
			Next
			MSHFlexGrid1.Focus()
		End If
		DispStack = RetVal2("1")
		Dim DispPointer As Integer
		DispPointer = RetVal2("1")
		Dim ArrDispDate() As String
		ArrDispDate = Split(DispRecord(DispPointer, 0), "|PMS|")
		MainCDt1 = DispRecord(DispPointer, ArrDispDate(1))
		MainCDt2 = DispRecord(DispPointer, ArrDispDate(1) + 1)
		cdt1 = MainCDt1
		cdt2 = MainCDt2
		JK_SettingDisplayBoard(Me)
	End Sub
	''' <summary>
	''' Same flow, using AgeOutAreaSummary_Main.
	''' </summary>
	Public Sub mnuanalysisoutsummary_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisoutsummary.Click
		On Error Resume Next
		Dim RetListMain As Object
		Dim PH1 As Object
		Dim Ph2 As Object
		Dim MainCDt1 As Date
		Dim MainCDt2 As Date
		MainCDt1 = cdt1
		MainCDt2 = cdt2
		Dim obj As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet
		Dim NewFrm As Form11 = New Form11
		Dim NewFrm2 As Form11 = New Form11
		If NewWinFlag > 0 Then
			NewFrm = NewFrm2
			RetVal2 = obj.AgeOutAreaSummary_Main(NewFrm, ADOStrcnn, UseReportDateUniv, MainCDt1, MainCDt2, DispStack, DispRecord, LoginOperator, "", "", 0)
			RetListMain = RetVal2("2")
			For PH1 = LBound(RetListMain, 1) To UBound(RetListMain, 1)
				For Ph2 = LBound(RetListMain, 2) To UBound(RetListMain, 2)
					DispRecord(PH1, Ph2) = RetListMain(PH1, Ph2)
				Next
			Next
			NewFrm2.MSHFlexGrid1.Focus()
		Else
			Form11Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			RetVal2 = obj.AgeOutAreaSummary_Main(Me, ADOStrcnn, UseReportDateUniv, MainCDt1, MainCDt2, DispStack, DispRecord, LoginOperator, "", "", 0)
			RetListMain = RetVal2("2")
			For PH1 = LBound(RetListMain, 1) To UBound(RetListMain, 1)
				For Ph2 = LBound(RetListMain, 2) To UBound(RetListMain, 2)
					DispRecord(PH1, Ph2) = RetListMain(PH1, Ph2)
				Next
			Next
			MSHFlexGrid1.Focus()
		End If
		' The pointer row, not the dates passed in, decides the period kept afterwards.
		DispStack = RetVal2("1")
		Dim DispPointer As Integer
		DispPointer = RetVal2("1")
		Dim ArrDispDate() As String
		ArrDispDate = Split(DispRecord(DispPointer, 0), "|PMS|")
		MainCDt1 = DispRecord(DispPointer, ArrDispDate(1))
		MainCDt2 = DispRecord(DispPointer, ArrDispDate(1) + 1)
		cdt1 = MainCDt1
		cdt2 = MainCDt2
		JK_SettingDisplayBoard(Me)
	End Sub
	''' <summary>
	''' Same flow, using IncomeReportAll_main from the same report library.
	''' </summary>
	Public Sub mnuanalysisparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisparty.Click
		On Error Resume Next
		Dim RetListMain As Object
		Dim PH1 As Object
		Dim Ph2 As Object
		Dim MainCDt1 As Date
		Dim MainCDt2 As Date
		MainCDt1 = cdt1
		MainCDt2 = cdt2
		Dim obj As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet
		Dim NewFrm As Form11 = New Form11
		Dim NewFrm2 As Form11 = New Form11
		If NewWinFlag > 0 Then
			NewFrm = NewFrm2
			RetVal2 = obj.IncomeReportAll_main(NewFrm, ADOStrcnn, UseReportDateUniv, MainCDt1, MainCDt2, DispStack, DispRecord, LoginOperator, "", "", 0)
			RetListMain = RetVal2("2")
			For PH1 = LBound(RetListMain, 1) To UBound(RetListMain, 1)
				For Ph2 = LBound(RetListMain, 2) To UBound(RetListMain, 2)
					DispRecord(PH1, Ph2) = RetListMain(PH1, Ph2)
				Next
			Next
			NewFrm2.MSHFlexGrid1.Focus()
		Else
			Form11Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			RetVal2 = obj.IncomeReportAll_main(Me, ADOStrcnn, UseReportDateUniv, MainCDt1, MainCDt2, DispStack, DispRecord, LoginOperator, "", "", 0)
			RetListMain = RetVal2("2")
			For PH1 = LBound(RetListMain, 1) To UBound(RetListMain, 1)
				For Ph2 = LBound(RetListMain, 2) To UBound(RetListMain, 2)
					DispRecord(PH1, Ph2) = RetListMain(PH1, Ph2)
				Next
			Next
			MSHFlexGrid1.Focus()
		End If
		DispStack = RetVal2("1")
		Dim DispPointer As Integer
		DispPointer = RetVal2("1")
		Dim ArrDispDate() As String
		ArrDispDate = Split(DispRecord(DispPointer, 0), "|PMS|")
		MainCDt1 = DispRecord(DispPointer, ArrDispDate(1))
		MainCDt2 = DispRecord(DispPointer, ArrDispDate(1) + 1)
		cdt1 = MainCDt1
		cdt2 = MainCDt2
		JK_SettingDisplayBoard(Me)
	End Sub
	''' <summary>
	''' Same flow, but the report comes from PmsEssac4's LedgerDistrict_main.
	''' </summary>
	Public Sub mnuanalysispartyledgerhead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysispartyledgerhead.Click
		On Error Resume Next
		Dim RetListMain As Object
		Dim PH1 As Object
		Dim Ph2 As Object
		Dim MainCDt1 As Date
		Dim MainCDt2 As Date
		MainCDt1 = cdt1
		MainCDt2 = cdt2
		Dim Obj2 As PmsEssacNet.PmsEssac4 = New PmsEssacNet.PmsEssac4
		Dim NewFrm As Form11 = New Form11
		Dim NewFrm3 As Form11 = New Form11
		If NewWinFlag > 0 Then
			NewFrm = NewFrm3
			' Unlike the other handlers, this call receives the shared cdt1 and cdt2 themselves
			' rather than the local copies.
			RetVal2 = Obj2.LedgerDistrict_main(NewFrm, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
			RetListMain = RetVal2("2")
			For PH1 = LBound(RetListMain, 1) To UBound(RetListMain, 1)
				For Ph2 = LBound(RetListMain, 2) To UBound(RetListMain, 2)
					DispRecord(PH1, Ph2) = RetListMain(PH1, Ph2)
				Next
			Next
			NewFrm3.MSHFlexGrid1.Focus()
		Else
			Form11Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			RetVal2 = Obj2.LedgerDistrict_main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
			RetListMain = RetVal2("2")
			For PH1 = LBound(RetListMain, 1) To UBound(RetListMain, 1)
				For Ph2 = LBound(RetListMain, 2) To UBound(RetListMain, 2)
					DispRecord(PH1, Ph2) = RetListMain(PH1, Ph2)
				Next
			Next
			MSHFlexGrid1.Focus()
		End If
		DispStack = RetVal2("1")
		Dim DispPointer As Integer
		DispPointer = RetVal2("1")
		Dim ArrDispDate() As String
		ArrDispDate = Split(DispRecord(DispPointer, 0), "|PMS|")
		MainCDt1 = DispRecord(DispPointer, ArrDispDate(1))
		MainCDt2 = DispRecord(DispPointer, ArrDispDate(1) + 1)
		' Whatever the ledger call did with cdt1 and cdt2, they are replaced here by the period
		' read from the pointer row.
		cdt1 = MainCDt1
		cdt2 = MainCDt2
		JK_SettingDisplayBoard(Me)
	End Sub
End Class
