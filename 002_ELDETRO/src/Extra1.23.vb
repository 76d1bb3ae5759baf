' Menu handlers on Extra1 that each run one report through a PmsSmEssNet.PmsSmEssNet object and
' show it in a grid. Every handler reads the current date range from pms.cdt1 and pms.cdt2 and
' passes it, with the shared pms.DispStack and pms.DispRecord, to a report routine. It copies the
' returned item "2" array into pms.DispRecord and takes item "1" as the new stack position. It
' then reads the date range back out of the record at that position and stores it in pms.cdt1 and
' pms.cdt2, so the next report starts from those dates. JK_SettingDisplayBoard is called last.
Option Strict Off
Option Explicit On
Partial Friend Class Extra1
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region
	
	Public Sub mnurptotherreportcleartransdate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreportcleartransdate.Click
		' With On Error Resume Next, a failing step, such as a missing item in the returned
		' collection, is skipped. The handler carries on with whatever values are already held, so
		' no error reaches the user.
		On Error Resume Next
		
		Dim tmpdata As Object
		Dim cdt1 As Date
		Dim cdt2 As Date
		Dim i As Object
		Dim j As Object
		Dim tmpsplit() As String
		Dim tmpindex As Integer
		cdt1 = pms.cdt1
		cdt2 = pms.cdt2
		Dim Objsm As New PmsSmEssNet.PmsSmEssNet
		Dim frm As New Extra1
		Dim frm2 As New Extra1
		' When NewWinFlag is positive, the report goes into a fresh Extra1 instance and this form
		' is left untouched; after the assignment, frm and frm2 name the same object. Otherwise
		' this form is cleared, its combos are hidden and the report is built in place.
		If NewWinFlag > 0 Then
			frm = frm2
			pms.retval2 = Objsm.K_Report_All_Main(frm, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			tmpdata = pms.retval2.Item("2")
			' The returned array is copied cell by cell into pms.DispRecord within its own bounds
			' in both dimensions, so cells of DispRecord outside those bounds keep their earlier
			' contents.
			For i = LBound(tmpdata, 1) To UBound(tmpdata, 1)
				For j = LBound(tmpdata, 2) To UBound(tmpdata, 2)
					pms.DispRecord(i, j) = tmpdata(i, j)
				Next 
			Next 
			frm2.MSHFlexGrid1.Focus()
		Else
			Call Extra1Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			pms.retval2 = Objsm.K_Report_All_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			tmpdata = pms.retval2.Item("2")
			For i = LBound(tmpdata, 1) To UBound(tmpdata, 1)
				For j = LBound(tmpdata, 2) To UBound(tmpdata, 2)
					pms.DispRecord(i, j) = tmpdata(i, j)
				Next 
			Next 
			MSHFlexGrid1.Focus()
		End If
		' Item "1" is the row of DispRecord for this report; it becomes the shared stack position
		' and the row used for the lookup below.
		pms.DispStack = pms.retval2.Item("1")
		tmpindex = pms.retval2.Item("1")
		' Cell 0 of that row holds fields joined by "|PMS|": field 2 is a row and field 1 the
		' column where the date range starts. For example, "a|PMS|5|PMS|7" reads cdt1 from
		' DispRecord(7, 5) and cdt2 from DispRecord(7, 6), because with Option Strict Off "5" + 1
		' is added as the number 6.
		tmpsplit = Split(pms.DispRecord(tmpindex, 0), "|PMS|")
		tmpindex = Val(tmpsplit(2))
		cdt1 = pms.DispRecord(tmpindex, tmpsplit(1))
		cdt2 = pms.DispRecord(tmpindex, tmpsplit(1) + 1)
		' Storing the dates back into pms lets the next report handler start from the range this
		' report used.
		pms.cdt1 = cdt1
		pms.cdt2 = cdt2
		Call JK_SettingDisplayBoard(Me, 0)
	End Sub
	
	Public Sub mnurptotherreportcomm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreportcomm.Click
		On Error Resume Next
		
		Dim QryParameters As String
		Dim tmpdata As Object
		Dim cdt1 As Date
		Dim cdt2 As Date
		Dim i As Object
		Dim j As Object
		Dim tmpsplit() As String
		Dim tmpindex As Integer
		QryParameters = String.Empty
		' The |SL| prefix and five comma-separated captions go to Sk_LoadCusparty with the title
		' "Select The Range"; afterwards, rows 1 to 5 of SK_FrmCusparty's grid are read as those
		' five options.
		QryParameters = "|SL|Product Wise,Group/Company Wise,Bill Wise,Summary,Party Wise"
		Call Sk_LoadCusparty(QryParameters, 1, "", "4000", "1", 2, pms.G_Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
		' With only one grid row there is no option row to read, so the handler returns before
		' touching the dates or Form11.
		If My.Forms.SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Return
		cdt1 = pms.cdt1
		cdt2 = pms.cdt2
		Call pms.Form11Clear()
		My.Forms.Form11.Combo1.Visible = False
		My.Forms.Form11.Combo2.Visible = False
		Dim Objsm As New PmsSmEssNet.PmsSmEssNet
			' Rows 1 to 5 are tested in order, and the first whose column 1 equals 1 picks the
			' report routine. If none matches, no report runs and the steps below work from the
			' existing pms.retval2. Unlike the other handlers, these routines also receive
			' pms.D_pwd and WArea.
			If My.Forms.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 Then
				pms.retval2 = Objsm.SK_SalesCoMMissionPartyWise_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea, "", "", 0, 0)
				tmpdata = pms.retval2.Item("2")
				For i = LBound(tmpdata, 1) To UBound(tmpdata, 1)
					For j = LBound(tmpdata, 2) To UBound(tmpdata, 2)
						pms.DispRecord(i, j) = tmpdata(i, j)
					Next 
				Next 
			ElseIf My.Forms.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1) = 1 Then 
				pms.retval2 = Objsm.SK_SalesCoMMissionCompGroupWise_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea, "", "", 0)
				tmpdata = pms.retval2.Item("2")
				For i = LBound(tmpdata, 1) To UBound(tmpdata, 1)
					For j = LBound(tmpdata, 2) To UBound(tmpdata, 2)
						pms.DispRecord(i, j) = tmpdata(i, j)
					Next 
				Next 
			ElseIf My.Forms.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1) = 1 Then 
				pms.retval2 = Objsm.SK_SalesmanBillWiseComReport_050408_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea, "", "", 0)
				tmpdata = pms.retval2.Item("2")
				For i = LBound(tmpdata, 1) To UBound(tmpdata, 1)
					For j = LBound(tmpdata, 2) To UBound(tmpdata, 2)
						pms.DispRecord(i, j) = tmpdata(i, j)
					Next 
				Next 
			ElseIf My.Forms.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(4, 1) = 1 Then 
				pms.retval2 = Objsm.SK_SalesmanWiseComReportSuMMary_050408_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea, "", "", 0)
				tmpdata = pms.retval2.Item("2")
				For i = LBound(tmpdata, 1) To UBound(tmpdata, 1)
					For j = LBound(tmpdata, 2) To UBound(tmpdata, 2)
						pms.DispRecord(i, j) = tmpdata(i, j)
					Next 
				Next 
			ElseIf My.Forms.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(5, 1) = 1 Then
				pms.retval2 = Objsm.SK_SalesmanBillWiseComReport_050408PARTY_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea, "", "", 0)
				tmpdata = pms.retval2.Item("2")
				For i = LBound(tmpdata, 1) To UBound(tmpdata, 1)
					For j = LBound(tmpdata, 2) To UBound(tmpdata, 2)
						pms.DispRecord(i, j) = tmpdata(i, j)
					Next
				Next
			End If

		' The date range is recovered from the stored row exactly as in the clear-trans-date
		' handler.
		pms.DispStack = pms.retval2.Item("1")
		tmpindex = pms.retval2.Item("1")
		tmpsplit = Split(pms.DispRecord(tmpindex, 0), "|PMS|")
		tmpindex = Val(tmpsplit(2))
		cdt1 = pms.DispRecord(tmpindex, tmpsplit(1))
		cdt2 = pms.DispRecord(tmpindex, tmpsplit(1) + 1)
		pms.cdt1 = cdt1
		pms.cdt2 = cdt2
		' The selection form is closed only after its grid has been read for the choice.
		Call My.Forms.SK_FrmCusparty.Close()
		Call JK_SettingDisplayBoard(Me, 0)
	End Sub
	
	''' <summary>
	''' Same flow as the clear-trans-date handler, but K_Disp_ReportCommTT30_Main produces the rows.
	''' </summary>
	Public Sub mnurptotherreportdatewise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreportdatewise.Click
		On Error Resume Next
		
		Dim tmpdata As Object
		Dim cdt1 As Date
		Dim cdt2 As Date
		Dim i As Object
		Dim j As Object
		Dim tmpsplit() As String
		Dim tmpindex As Integer
		cdt1 = pms.cdt1
		cdt2 = pms.cdt2
		Dim Objsm As New PmsSmEssNet.PmsSmEssNet
		Dim frm As New Extra1
		Dim frm2 As New Extra1
		If NewWinFlag > 0 Then
			frm = frm2
			pms.retval2 = Objsm.K_Disp_ReportCommTT30_Main(frm, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			tmpdata = pms.retval2.Item("2")
			For i = LBound(tmpdata, 1) To UBound(tmpdata, 1)
				For j = LBound(tmpdata, 2) To UBound(tmpdata, 2)
					pms.DispRecord(i, j) = tmpdata(i, j)
				Next 
			Next 
			frm2.MSHFlexGrid1.Focus()
		Else
			Call Extra1Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			pms.retval2 = Objsm.K_Disp_ReportCommTT30_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			tmpdata = pms.retval2.Item("2")
			For i = LBound(tmpdata, 1) To UBound(tmpdata, 1)
				For j = LBound(tmpdata, 2) To UBound(tmpdata, 2)
					pms.DispRecord(i, j) = tmpdata(i, j)
				Next 
			Next 
			MSHFlexGrid1.Focus()
		End If
		pms.DispStack = pms.retval2.Item("1")
		tmpindex = pms.retval2.Item("1")
		tmpsplit = Split(pms.DispRecord(tmpindex, 0), "|PMS|")
		tmpindex = Val(tmpsplit(2))
		cdt1 = pms.DispRecord(tmpindex, tmpsplit(1))
		cdt2 = pms.DispRecord(tmpindex, tmpsplit(1) + 1)
		pms.cdt1 = cdt1
		pms.cdt2 = cdt2
		Call JK_SettingDisplayBoard(Me, 0)
	End Sub
	
	''' <summary>
	''' Same flow again, with SK_SalesReportSalesMan_MAIN producing the rows.
	''' </summary>
	Public Sub mnurptotherreportdatewiseproductwisesales_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreportdatewiseproductwisesales.Click
		On Error Resume Next
		
		Dim tmpdata As Object
		Dim cdt1 As Date
		Dim cdt2 As Date
		Dim i As Object
		Dim j As Object
		Dim tmpsplit() As String
		Dim tmpindex As Integer
		cdt1 = pms.cdt1
		cdt2 = pms.cdt2
		Dim Objsm As New PmsSmEssNet.PmsSmEssNet
		Dim frm As New Extra1
		Dim frm2 As New Extra1
		If NewWinFlag > 0 Then
			frm = frm2
			pms.retval2 = Objsm.SK_SalesReportSalesMan_MAIN(frm, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			tmpdata = pms.retval2.Item("2")
			For i = LBound(tmpdata, 1) To UBound(tmpdata, 1)
				For j = LBound(tmpdata, 2) To UBound(tmpdata, 2)
					pms.DispRecord(i, j) = tmpdata(i, j)
				Next 
			Next 
			frm2.MSHFlexGrid1.Focus()
		Else
			Call Extra1Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			pms.retval2 = Objsm.SK_SalesReportSalesMan_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			tmpdata = pms.retval2.Item("2")
			For i = LBound(tmpdata, 1) To UBound(tmpdata, 1)
				For j = LBound(tmpdata, 2) To UBound(tmpdata, 2)
					pms.DispRecord(i, j) = tmpdata(i, j)
				Next 
			Next 
			MSHFlexGrid1.Focus()
		End If
		pms.DispStack = pms.retval2.Item("1")
		tmpindex = pms.retval2.Item("1")
		tmpsplit = Split(pms.DispRecord(tmpindex, 0), "|PMS|")
		tmpindex = Val(tmpsplit(2))
		cdt1 = pms.DispRecord(tmpindex, tmpsplit(1))
		cdt2 = pms.DispRecord(tmpindex, tmpsplit(1) + 1)
		pms.cdt1 = cdt1
		pms.cdt2 = cdt2
		' JK_SettingDisplayBoard receives Me and 0 even when the report went to a new window.
		Call JK_SettingDisplayBoard(Me, 0)
	End Sub
End Class
