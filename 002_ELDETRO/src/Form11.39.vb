' Handles five report menu commands on Form11. Each one builds a sales pack-challan or van-loading
' report through an external report library, passing in the form, the connection string, the date
' range held in cdt1/cdt2, and the shared DispStack/DispRecord history. The library returns a
' keyed result: item "2" is a two-dimensional array copied cell by cell into DispRecord, and item
' "1" is the index of the new record. The first cell of that record names the column holding its
' dates, which are written back into cdt1 and cdt2 so the next report starts from the same range.
' JK_SettingDisplayBoard then refreshes the display for this form.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Form11
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Product-wise pack report. The three handlers that follow share this flow and differ only in
	''' the library method called and its trailing arguments.
	''' </summary>
	Sub mnusalebillcopypackchallanprodwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusalebillcopypackchallanprodwise.Click
		' Every failing statement is skipped, so a missing result item leaves later values at what
		' they held before. Because SDATE and EDATE start from cdt1 and cdt2, a failed date lookup
		' below writes the old range back unchanged.
		On Error Resume Next
		
		Dim StringArray As Object
		Dim X As Object
		Dim Y As Object
		Dim SDATE As Date
		Dim EDATE As Date
		SDATE = cdt1
		EDATE = cdt2
		
		'ONLINE10mar2002
		Dim ReportCassPL As PmsEssReportNet.ReportEssNet
		ReportCassPL = New PmsEssReportNet.ReportEssNet
		
		' Two fresh forms are built. When NewWinFlag is positive, TempForm is pointed at TempForm2
		' and the report is drawn into that new window instead of this one.
		Dim TempForm As Form11
		Dim TempForm2 As Form11
		TempForm = New Form11
		TempForm2 = New Form11
		
		If NewWinFlag > 0 Then
			TempForm = TempForm2
			retval2 = ReportCassPL.K_Disp_ReportProductPACK_Main(TempForm, ADOStrcnn, UseReportDateUniv, SDATE, EDATE, DispStack, DispRecord, LoginOperator, "", "", 0)
			StringArray = retval2.Item("2")
			' Bounds are read from the returned array in each dimension, so DispRecord must
			' already be at least that large. It is only overwritten cell by cell, never resized.
			For X = LBound(StringArray, 1) To UBound(StringArray, 1)
				For Y = LBound(StringArray, 2) To UBound(StringArray, 2)
					DispRecord(X, Y) = StringArray(X, Y)
				Next 
			Next 
			
			TempForm2.MSHFlexGrid1.Focus()
		Else
			' Only in the same-window case is this form cleared and its two combo boxes hidden
			' before the report fills its grid.
			Form11Clear(Nothing)
			
			Combo1.Visible = False
			Combo2.Visible = False
			
			retval2 = ReportCassPL.K_Disp_ReportProductPACK_Main(Me, ADOStrcnn, UseReportDateUniv, SDATE, EDATE, DispStack, DispRecord, LoginOperator, "", "", 0)
			StringArray = retval2.Item("2")
			For X = LBound(StringArray, 1) To UBound(StringArray, 1)
				For Y = LBound(StringArray, 2) To UBound(StringArray, 2)
					DispRecord(X, Y) = StringArray(X, Y)
				Next 
			Next 
			
			MSHFlexGrid1.Focus()
		End If
		' Item "1" becomes the current stack position and also selects the row whose date range is
		' read back.
		DispStack = retval2.Item("1")
		Dim RR As Integer
		RR = retval2.Item("1")
		Dim AA() As String
		' The first cell of that row carries, after the "|PMS|" marker, the column index of the
		' start date, and the end date sits in the next column. For example, a cell of "A|PMS|5"
		' reads the start from column 5 and the end from column 6.
		AA = Split(DispRecord(RR, 0), "|PMS|")
		SDATE = DispRecord(RR, CInt(AA(1)))
		' AA(1) + 1 relies on Option Strict Off to turn the text into a number before adding.
		EDATE = DispRecord(RR, AA(1) + 1)
		cdt1 = SDATE
		cdt2 = EDATE
		Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
	End Sub
	''' <summary>
	''' Bill-wise pack report from the second report library. Its call takes a trailing False
	''' argument that the product-wise pack menu does not pass.
	''' </summary>
	Sub mnusalebillcopypackchallansalebillwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusalebillcopypackchallansalebillwise.Click
		On Error Resume Next
		
		Dim StringArray As Object
		Dim X As Object
		Dim Y As Object
		Dim SDATE As Date
		Dim EDATE As Date
		SDATE = cdt1
		EDATE = cdt2
		
		'ONLINE10mar2002
		Dim ReportCassPL As PmsEssReport2Net.ReportEssReport2Net
		ReportCassPL = New PmsEssReport2Net.ReportEssReport2Net
		
		Dim TempForm As Form11
		Dim TempForm2 As Form11
		TempForm = New Form11
		TempForm2 = New Form11
		
		If NewWinFlag > 0 Then
			TempForm = TempForm2
			retval2 = ReportCassPL.SalePackReportBillAll(TempForm, ADOStrcnn, UseReportDateUniv, SDATE, EDATE, DispStack, DispRecord, LoginOperator, "", "", 0, False)
			StringArray = retval2.Item("2")
			For X = LBound(StringArray, 1) To UBound(StringArray, 1)
				For Y = LBound(StringArray, 2) To UBound(StringArray, 2)
					DispRecord(X, Y) = StringArray(X, Y)
				Next 
			Next 
			
			TempForm2.MSHFlexGrid1.Focus()
		Else
			Form11Clear(Nothing)
			
			Combo1.Visible = False
			Combo2.Visible = False
			
			retval2 = ReportCassPL.SalePackReportBillAll(Me, ADOStrcnn, UseReportDateUniv, SDATE, EDATE, DispStack, DispRecord, LoginOperator, "", "", 0, False)
			StringArray = retval2.Item("2")
			For X = LBound(StringArray, 1) To UBound(StringArray, 1)
				For Y = LBound(StringArray, 2) To UBound(StringArray, 2)
					DispRecord(X, Y) = StringArray(X, Y)
				Next 
			Next 
			
			MSHFlexGrid1.Focus()
		End If
		DispStack = retval2.Item("1")
		Dim RR As Integer
		RR = retval2.Item("1")
		Dim AA() As String
		AA = Split(DispRecord(RR, 0), "|PMS|")
		SDATE = DispRecord(RR, CInt(AA(1)))
		EDATE = DispRecord(RR, AA(1) + 1)
		cdt1 = SDATE
		cdt2 = EDATE
		Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
	End Sub
	''' <summary>
	''' Same flow as the product-wise pack handler, calling the product-wise sale pack method with
	''' the extra False argument.
	''' </summary>
	Sub mnusalebillcopypackchallansaleproduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusalebillcopypackchallansaleproduct.Click
		On Error Resume Next
		
		Dim StringArray As Object
		Dim X As Object
		Dim Y As Object
		Dim SDATE As Date
		Dim EDATE As Date
		SDATE = cdt1
		EDATE = cdt2
		
		'ONLINE10mar2002
		Dim ReportCassPL As PmsEssReportNet.ReportEssNet
		ReportCassPL = New PmsEssReportNet.ReportEssNet
		
		Dim TempForm As Form11
		Dim TempForm2 As Form11
		TempForm = New Form11
		TempForm2 = New Form11
		
		If NewWinFlag > 0 Then
			TempForm = TempForm2
			retval2 = ReportCassPL.ProductWiseSalePackReport_Main(TempForm, ADOStrcnn, UseReportDateUniv, SDATE, EDATE, DispStack, DispRecord, LoginOperator, "", "", 0, False)
			StringArray = retval2.Item("2")
			For X = LBound(StringArray, 1) To UBound(StringArray, 1)
				For Y = LBound(StringArray, 2) To UBound(StringArray, 2)
					DispRecord(X, Y) = StringArray(X, Y)
				Next 
			Next 
			
			TempForm2.MSHFlexGrid1.Focus()
		Else
			Form11Clear(Nothing)
			
			Combo1.Visible = False
			Combo2.Visible = False
			
			retval2 = ReportCassPL.ProductWiseSalePackReport_Main(Me, ADOStrcnn, UseReportDateUniv, SDATE, EDATE, DispStack, DispRecord, LoginOperator, "", "", 0, False)
			StringArray = retval2.Item("2")
			For X = LBound(StringArray, 1) To UBound(StringArray, 1)
				For Y = LBound(StringArray, 2) To UBound(StringArray, 2)
					DispRecord(X, Y) = StringArray(X, Y)
				Next 
			Next 
			
			MSHFlexGrid1.Focus()
		End If
		DispStack = retval2.Item("1")
		Dim RR As Integer
		RR = retval2.Item("1")
		Dim AA() As String
		AA = Split(DispRecord(RR, 0), "|PMS|")
		SDATE = DispRecord(RR, CInt(AA(1)))
		EDATE = DispRecord(RR, AA(1) + 1)
		cdt1 = SDATE
		cdt2 = EDATE
		Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
	End Sub
	''' <summary>
	''' Same flow, using the challan-head analysis method with the eleven-argument form and no
	''' trailing flag.
	''' </summary>
	Sub mnusalebillcopypackchallansaleproductbychallanhead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusalebillcopypackchallansaleproductbychallanhead.Click
		On Error Resume Next
		
		Dim StringArray As Object
		Dim X As Object
		Dim Y As Object
		Dim SDATE As Date
		Dim EDATE As Date
		SDATE = cdt1
		EDATE = cdt2
		
		'ONLINE10mar2002
		Dim ReportCassPL As PmsEssReportNet.ReportEssNet
		ReportCassPL = New PmsEssReportNet.ReportEssNet
		
		Dim TempForm As Form11
		Dim TempForm2 As Form11
		TempForm = New Form11
		TempForm2 = New Form11
		
		If NewWinFlag > 0 Then
			TempForm = TempForm2
			retval2 = ReportCassPL.ChallanAnalysisByChallanHead_MAIN(TempForm, ADOStrcnn, UseReportDateUniv, SDATE, EDATE, DispStack, DispRecord, LoginOperator, "", "", 0)
			StringArray = retval2.Item("2")
			For X = LBound(StringArray, 1) To UBound(StringArray, 1)
				For Y = LBound(StringArray, 2) To UBound(StringArray, 2)
					DispRecord(X, Y) = StringArray(X, Y)
				Next 
			Next 
			
			TempForm2.MSHFlexGrid1.Focus()
		Else
			Form11Clear(Nothing)
			
			Combo1.Visible = False
			Combo2.Visible = False
			
			retval2 = ReportCassPL.ChallanAnalysisByChallanHead_MAIN(Me, ADOStrcnn, UseReportDateUniv, SDATE, EDATE, DispStack, DispRecord, LoginOperator, "", "", 0)
			StringArray = retval2.Item("2")
			For X = LBound(StringArray, 1) To UBound(StringArray, 1)
				For Y = LBound(StringArray, 2) To UBound(StringArray, 2)
					DispRecord(X, Y) = StringArray(X, Y)
				Next 
			Next 
			
			MSHFlexGrid1.Focus()
		End If
		DispStack = retval2.Item("1")
		Dim RR As Integer
		RR = retval2.Item("1")
		Dim AA() As String
		AA = Split(DispRecord(RR, 0), "|PMS|")
		SDATE = DispRecord(RR, CInt(AA(1)))
		EDATE = DispRecord(RR, AA(1) + 1)
		cdt1 = SDATE
		cdt2 = EDATE
		Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
	End Sub
	''' <summary>
	''' Van-loading report. Unlike the four handlers above, it has no NewWinFlag branch, so it
	''' always clears and fills this form, and it may also hand off to a Crystal report routine in
	''' Module3.
	''' </summary>
	Sub mnusalebillcopypackchallanvanloading_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusalebillcopypackchallanvanloading.Click
		On Error Resume Next
		Dim StringArray As Object
		Dim X As Object
		Dim Y As Object
		Dim SDATE As Date
		Dim EDATE As Date
		SDATE = CDT1
		EDATE = CDT2
		Call Form11Clear(Nothing)
		Combo1.Visible = False
		Combo2.Visible = False
		Dim PmsEsac As New PmsEssacNet.PmsEssac4
		retval2 = PmsEsac.Sk_VanLoadingReport_250310(Me, ADOStrcnn, UseReportDateUniv, SDATE, EDATE, DispStack, DispRecord, LoginOperator, "", "", 0)
		StringArray = retval2.Item("2")
		For X = LBound(StringArray, 1) To UBound(StringArray, 1)
			For Y = LBound(StringArray, 2) To UBound(StringArray, 2)
				DispRecord(X, Y) = StringArray(X, Y)
			Next 
		Next 
		Dim TList As Object
		TList = retval2.Item("3")
		' Item "3" is an "@"-separated list. When non-empty, it must split into at least four
		' fields, which are passed in order with G_con to the Crystal routine. An empty value
		' skips that step.
		If TList <> "" Then
			Dim TArr() As String
			TArr = Split(TList, "@")
			Call Module3.Sk_VanLoadingReportOnCrystal_250310(TArr(0), TArr(1), TArr(2), TArr(3), G_con)
		End If
		DispStack = retval2.Item("1")
		Dim RR As Object
		RR = retval2.Item("1")
		Dim AA As Object
		AA = Split(DispRecord(RR, 0), "|PMS|")
		' Here AA and RR are untyped, so the column index is converted implicitly rather than with
		' CInt as in the other handlers.
		SDATE = DispRecord(RR, AA(1))
		EDATE = DispRecord(RR, AA(1) + 1)
		CDT1 = SDATE
		CDT2 = EDATE
		Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
	End Sub
End Class
