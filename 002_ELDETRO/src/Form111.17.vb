' Five menu handlers each run one territory critical analysis report through a new
' PmsMGTReportNet4 object, and they differ only in which report method they call. Each one takes
' the current date range from pms.cdt1 and pms.cdt2. NewWinFlag decides whether the report fills a
' fresh Form111 or this form, which is cleared first. The 2-D array under key "1"… no, under key
' "2" of pms.retval2 is copied into pms.DispRecord, and key "1" gives the record whose stored
' dates become the new pms.cdt1 and pms.cdt2. The display board settings are then applied to this
' form.
#Region "Imports Directives"
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.OleDb
Imports System.Math
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
#End Region

Partial Friend Class Form111
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' The report call must come before the copy loop and the date read-back, because both read
	''' pms.retval2, which only the call fills.
	''' </summary>
	Public Sub mnuterritorycriticalanalysiscontributionTarSaleColl_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysiscontributionTarSaleColl.Click
		' Any failing statement is skipped and the next one runs. For example, if Temp has no
		' second element, the datefrom and dateto assignments are skipped and the old values are
		' written back to pms.cdt1 and pms.cdt2.
		On Error Resume Next
		' These are declared as Object so that LBound and UBound work late-bound on whatever array
		' the report returns under key "2".
		Dim i As Object
		Dim itab As Object
		Dim jtab As Object

		Dim datefrom As Date
		Dim dateto As Date
		datefrom = pms.cdt1
		dateto = pms.cdt2
		Dim mgtreport As New PmsMGTReportNet4.PmsMGTReportNet4
		Dim TempForm As New Form111
		Dim TempForm2 As New Form111
		' A value above zero sends the report to a new window. Zero or a negative value reuses
		' this form.
		If NewWinFlag > 0 Then
			' After this line both variables point to the same new instance, so the report fills
			' the form whose grid gets focus below.
			TempForm = TempForm2
			pms.retval2 = mgtreport.ContributionOverallVsTarSaleColl_mAIN(TempForm, pms.ADOStrcnn, pms.UseReportDateUniv, datefrom, dateto, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			i = pms.retval2.Item("2")
			' The array is copied cell by cell using its own bounds. For example, an array of 0..3
			' by 0..5 copies 24 cells to the same indexes in pms.DispRecord. A cell outside the
			' bounds of DispRecord raises an error that is silently skipped.
			For itab = LBound(i, 1) To UBound(i, 1)
				For jtab = LBound(i, 2) To UBound(i, 2)
					pms.DispRecord(itab, jtab) = i(itab, jtab)
				Next jtab
			Next itab
			TempForm2.MSHFlexGrid1.Focus()
		Else
			' The form is cleared and both combos are hidden before the report draws into Me, so
			' nothing from the previous report is left showing.
			pms.Form111Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			pms.retval2 = mgtreport.ContributionOverallVsTarSaleColl_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, datefrom, dateto, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			i = pms.retval2.Item("2")
			For itab = LBound(i, 1) To UBound(i, 1)
				For jtab = LBound(i, 2) To UBound(i, 2)
					pms.DispRecord(itab, jtab) = i(itab, jtab)
				Next jtab
			Next itab
			MSHFlexGrid1.Focus()
		End If
		' dispstack and recpoint both take item "1", so the next report call receives the record
		' index that this one returned.
		dispstack = pms.retval2.Item("1")
		Dim recpoint As Integer
		Dim Temp() As String
		recpoint = pms.retval2.Item("1")
		' Column 0 of the record holds a string split on "|PMS|", and its second field is the
		' column of the start date. For example, "x|PMS|4" reads dates from columns 4 and 5. The
		' string "4" plus 1 converts to 5.
		Temp = Split(pms.DispRecord(recpoint, 0), "|PMS|")
		datefrom = pms.DispRecord(recpoint, Temp(1))
		dateto = pms.DispRecord(recpoint, Temp(1) + 1)
		' The dates are written back so that the next report menu starts from the range this
		' report ended on.
		pms.cdt1 = datefrom
		pms.cdt2 = dateto
		' This runs after both branches and always targets Me, even when the report went to a new
		' window.
		Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

	End Sub

	''' <summary>
	''' The steps are the same as in the contribution handler, with SalesAnalysisAllHeadQtr_mAIN as
	''' the report.
	''' </summary>
	Public Sub mnuterritorycriticalanalysisoverallallhead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysisoverallallhead.Click
		On Error Resume Next
		Dim i As Object
		Dim itab As Object
		Dim jtab As Object

		Dim datefrom As Date
		Dim dateto As Date
		datefrom = pms.cdt1
		dateto = pms.cdt2
		Dim mgtreport As New PmsMGTReportNet4.PmsMGTReportNet4
		Dim TempForm As New Form111
		Dim TempForm2 As New Form111
		If NewWinFlag > 0 Then
			TempForm = TempForm2
			' The new form is passed as the target, while dispstack and pms.DispRecord carry the
			' state left by the previous report.
			pms.retval2 = mgtreport.SalesAnalysisAllHeadQtr_mAIN(TempForm, pms.ADOStrcnn, pms.UseReportDateUniv, datefrom, dateto, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			i = pms.retval2.Item("2")
			For itab = LBound(i, 1) To UBound(i, 1)
				For jtab = LBound(i, 2) To UBound(i, 2)
					pms.DispRecord(itab, jtab) = i(itab, jtab)
				Next jtab
			Next itab
			TempForm2.MSHFlexGrid1.Focus()
		Else
			pms.Form111Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			pms.retval2 = mgtreport.SalesAnalysisAllHeadQtr_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, datefrom, dateto, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			i = pms.retval2.Item("2")
			For itab = LBound(i, 1) To UBound(i, 1)
				For jtab = LBound(i, 2) To UBound(i, 2)
					pms.DispRecord(itab, jtab) = i(itab, jtab)
				Next jtab
			Next itab
			MSHFlexGrid1.Focus()
		End If
		' Until this line, dispstack still holds the index used for the call above.
		dispstack = pms.retval2.Item("1")
		Dim recpoint As Integer
		Dim Temp() As String
		recpoint = pms.retval2.Item("1")
		Temp = Split(pms.DispRecord(recpoint, 0), "|PMS|")
		' This read assumes that the record at recpoint has already been copied into
		' pms.DispRecord by one of the two branches.
		datefrom = pms.DispRecord(recpoint, Temp(1))
		dateto = pms.DispRecord(recpoint, Temp(1) + 1)
		pms.cdt1 = datefrom
		pms.cdt2 = dateto
		Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

	End Sub

	''' <summary>
	''' The steps are the same as in the contribution handler, with SalesAnalysisAllParty_mAIN as
	''' the report.
	''' </summary>
	Public Sub mnuterritorycriticalanalysisoverallallparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysisoverallallparty.Click
		On Error Resume Next
		Dim i As Object
		Dim itab As Object
		Dim jtab As Object

		Dim datefrom As Date
		Dim dateto As Date
		datefrom = pms.cdt1
		dateto = pms.cdt2
		Dim mgtreport As New PmsMGTReportNet4.PmsMGTReportNet4
		Dim TempForm As New Form111
		Dim TempForm2 As New Form111
		If NewWinFlag > 0 Then
			TempForm = TempForm2
			pms.retval2 = mgtreport.SalesAnalysisAllParty_mAIN(TempForm, pms.ADOStrcnn, pms.UseReportDateUniv, datefrom, dateto, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			i = pms.retval2.Item("2")
			For itab = LBound(i, 1) To UBound(i, 1)
				For jtab = LBound(i, 2) To UBound(i, 2)
					pms.DispRecord(itab, jtab) = i(itab, jtab)
				Next jtab
			Next itab
			TempForm2.MSHFlexGrid1.Focus()
		Else
			' The clear happens before the report call, so when the call fails, this form is left
			' empty.
			pms.Form111Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			pms.retval2 = mgtreport.SalesAnalysisAllParty_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, datefrom, dateto, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			i = pms.retval2.Item("2")
			For itab = LBound(i, 1) To UBound(i, 1)
				For jtab = LBound(i, 2) To UBound(i, 2)
					pms.DispRecord(itab, jtab) = i(itab, jtab)
				Next jtab
			Next itab
			MSHFlexGrid1.Focus()
		End If
		dispstack = pms.retval2.Item("1")
		Dim recpoint As Integer
		Dim Temp() As String
		recpoint = pms.retval2.Item("1")
		Temp = Split(pms.DispRecord(recpoint, 0), "|PMS|")
		' If column 0 has no "|PMS|" separator, Temp has one element and this line is skipped
		' under Resume Next.
		datefrom = pms.DispRecord(recpoint, Temp(1))
		dateto = pms.DispRecord(recpoint, Temp(1) + 1)
		pms.cdt1 = datefrom
		pms.cdt2 = dateto
		Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

	End Sub

	''' <summary>
	''' The steps are the same as in the contribution handler, with SalesAnalysisAllArea_mAIN as the
	''' report.
	''' </summary>
	Public Sub mnuterritorycriticalanalysisoverallarea_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysisoverallarea.Click
		On Error Resume Next
		Dim i As Object
		Dim itab As Object
		Dim jtab As Object

		Dim datefrom As Date
		Dim dateto As Date
		datefrom = pms.cdt1
		dateto = pms.cdt2
		Dim mgtreport As New PmsMGTReportNet4.PmsMGTReportNet4
		Dim TempForm As New Form111
		Dim TempForm2 As New Form111
		If NewWinFlag > 0 Then
			TempForm = TempForm2
			pms.retval2 = mgtreport.SalesAnalysisAllArea_mAIN(TempForm, pms.ADOStrcnn, pms.UseReportDateUniv, datefrom, dateto, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			i = pms.retval2.Item("2")
			For itab = LBound(i, 1) To UBound(i, 1)
				For jtab = LBound(i, 2) To UBound(i, 2)
					pms.DispRecord(itab, jtab) = i(itab, jtab)
				Next jtab
			Next itab
			' Only the new window's grid gets focus. This form keeps its earlier contents.
			TempForm2.MSHFlexGrid1.Focus()
		Else
			pms.Form111Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			pms.retval2 = mgtreport.SalesAnalysisAllArea_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, datefrom, dateto, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			i = pms.retval2.Item("2")
			For itab = LBound(i, 1) To UBound(i, 1)
				For jtab = LBound(i, 2) To UBound(i, 2)
					pms.DispRecord(itab, jtab) = i(itab, jtab)
				Next jtab
			Next itab
			MSHFlexGrid1.Focus()
		End If
		dispstack = pms.retval2.Item("1")
		Dim recpoint As Integer
		Dim Temp() As String
		recpoint = pms.retval2.Item("1")
		Temp = Split(pms.DispRecord(recpoint, 0), "|PMS|")
		datefrom = pms.DispRecord(recpoint, Temp(1))
		dateto = pms.DispRecord(recpoint, Temp(1) + 1)
		pms.cdt1 = datefrom
		pms.cdt2 = dateto
		' The board setting uses mode 0, the same as in every handler shown.
		Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

	End Sub

	''' <summary>
	''' The steps are the same as in the contribution handler, with SalesAnalysisHead_mAIN as the
	''' report.
	''' </summary>
	Public Sub mnuterritorycriticalanalysisoverallhead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysisoverallhead.Click
		On Error Resume Next
		Dim i As Object
		Dim itab As Object
		Dim jtab As Object

		Dim datefrom As Date
		Dim dateto As Date
		datefrom = pms.cdt1
		dateto = pms.cdt2
		Dim mgtreport As New PmsMGTReportNet4.PmsMGTReportNet4
		Dim TempForm As New Form111
		Dim TempForm2 As New Form111
		If NewWinFlag > 0 Then
			TempForm = TempForm2
			pms.retval2 = mgtreport.SalesAnalysisHead_mAIN(TempForm, pms.ADOStrcnn, pms.UseReportDateUniv, datefrom, dateto, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			i = pms.retval2.Item("2")
			For itab = LBound(i, 1) To UBound(i, 1)
				For jtab = LBound(i, 2) To UBound(i, 2)
					pms.DispRecord(itab, jtab) = i(itab, jtab)
				Next jtab
			Next itab
			TempForm2.MSHFlexGrid1.Focus()
		Else
			pms.Form111Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			pms.retval2 = mgtreport.SalesAnalysisHead_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, datefrom, dateto, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			i = pms.retval2.Item("2")
			For itab = LBound(i, 1) To UBound(i, 1)
				For jtab = LBound(i, 2) To UBound(i, 2)
					pms.DispRecord(itab, jtab) = i(itab, jtab)
				Next jtab
			Next itab
			MSHFlexGrid1.Focus()
		End If
		dispstack = pms.retval2.Item("1")
		Dim recpoint As Integer
		Dim Temp() As String
		recpoint = pms.retval2.Item("1")
		Temp = Split(pms.DispRecord(recpoint, 0), "|PMS|")
		datefrom = pms.DispRecord(recpoint, Temp(1))
		' The end date is taken from the column right after the start-date column named in
		' Temp(1).
		dateto = pms.DispRecord(recpoint, Temp(1) + 1)
		pms.cdt1 = datefrom
		pms.cdt2 = dateto
		' This is the last step, and it applies the board settings to this form after pms.cdt1 and
		' pms.cdt2 are updated.
		Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

	End Sub

End Class
