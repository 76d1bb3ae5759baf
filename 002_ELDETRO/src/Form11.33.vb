' Menu handlers on this form run sales and stock-shortage reports through a ReportEssNet object
' and copy each result into the shared DispRecord buffer. Each report handler calls a *_Main
' method, copies the two-dimensional array in the result's "2" entry into DispRecord, and stores
' the result's "1" entry in DispStack as the row index of the new report. It then reads that row's
' heading cell to find the report's start and end dates, writes them back to cdt1 and cdt2, and
' refreshes the display through JK_SettingDisplayBoard. Errors in every handler are skipped by On
' Error Resume Next.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports PmsEssReportNet
Imports System.Data.OleDb
Partial Friend Class Form11
	Inherits System.Windows.Forms.Form


	''' <summary>
	''' Lets the user choose one of three report layouts in the SK_FrmCusparty picker, then runs the
	''' matching report on this form.
	''' </summary>
	Public Sub mnurptsaleprod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsaleprod.Click
		On Error Resume Next
		Dim mlst As Object
		Dim dd As Object
		Dim zz As Object
		Dim Heading As String
		Dim Column As String
		Dim newdate1 As Date
		Dim newdate2 As Date
		Dim lastval As Object
		
        newdate1 = cdt1
        newdate2 = cdt2
		
        Heading = "Select Bill OR Party OR HQtr Wise Report"
        ' Three choices are listed; the branches below read column 1 of picker grid rows 1, 2 and
        ' 3 and run the first one that holds 1.
        Column = "|SL|Bill Wise,Party Wise,HQtr Wise"
		
		
		
        Sk_LoadCusparty(Column, 1, "", "4000", "1", 2, G_Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, Heading, "")
		
        With SK_FrmCusparty
			' A grid with only its header row leaves the form untouched.
			If .MSHFlexGrid1.Rows = 1 Then Exit Sub			
		End With
        ' When this box is unchecked, the handler leaves without clearing the form or running a
        ' report.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub

        ' The dates are read again from the shared cdt1 and cdt2 after the picker returns.
        newdate1 = cdt1
        newdate2 = cdt2
		lastval = Nothing
		Call Form11Clear(lastval)
		
		Combo1.Visible = False
		Combo2.Visible = False


        Dim ObjReportEss As New ReportEssNet

        ' The rows are tested in order, so if several hold 1, only the first report runs. If none
        ' does, retval2 is not reassigned and the steps below use its earlier value.
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then

            ' This call passes cdt1 and cdt2 directly, while the other branches pass the local
            ' copies, which hold the same values here.
            retval2 = ObjReportEss.ProductWiseSaleReportDetail_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            mlst = retval2("2")
            ' Copies each cell at the same indices, using the returned array's own bounds, so
            ' DispRecord must be at least that large. For example, a 0..5 by 0..3 array fills
            ' DispRecord(0..5, 0..3).
            For dd = LBound(mlst, 1) To UBound(mlst, 1)
                For zz = LBound(mlst, 2) To UBound(mlst, 2)
                    DispRecord(dd, zz) = mlst(dd, zz)
                Next
            Next
        ElseIf Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1)) = 1 Then

            retval2 = ObjReportEss.AnalysisProductParty_Main(Me, ADOStrcnn, UseReportDateUniv, newdate1, newdate2, DispStack, DispRecord, LoginOperator, "", "", 0)

            mlst = retval2("2")
            For dd = LBound(mlst, 1) To UBound(mlst, 1)
                For zz = LBound(mlst, 2) To UBound(mlst, 2)
                    DispRecord(dd, zz) = mlst(dd, zz)
                Next
            Next
        ElseIf Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1)) = 1 Then

            retval2 = ObjReportEss.MR_AnalysisProductParty_Main(Me, ADOStrcnn, UseReportDateUniv, newdate1, newdate2, DispStack, DispRecord, LoginOperator, "", "", 0)

            mlst = retval2("2")
            For dd = LBound(mlst, 1) To UBound(mlst, 1)
                For zz = LBound(mlst, 2) To UBound(mlst, 2)
                    DispRecord(dd, zz) = mlst(dd, zz)
                Next
            Next
        End If

        ' Entry "1" is the DispRecord row that holds the new report's heading.
        DispStack = CShort(retval2("1"))


		Dim lno As Integer
		lno = CInt(retval2("1"))
        ' The heading cell is split on "|PMS|", and its second piece is read as a column number.
        ' The start date sits in that column and the end date in the next. With Option Strict Off,
        ' a piece of "7" gives columns 7 and 8.
        Dim MSHEADING() As String = Split(DispRecord(lno, 0), "|PMS|")
        newdate1 = DispRecord(lno, MSHEADING(1))
        newdate2 = DispRecord(lno, MSHEADING(1) + 1)
        ' Writing the dates back carries this report's range into the next report that is run.
        cdt1 = newdate1
        cdt2 = newdate2

        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
        ' The picker is closed only after the display is refreshed.
        SK_FrmCusparty.Close()

	End Sub
	''' <summary>
	''' Runs the product-wise sale report. When NewWinFlag is above zero, the report goes to a fresh
	''' Form11 and this form is not cleared. Otherwise this form is cleared and reused. DispRecord,
	''' DispStack and the final display refresh on Me are shared by both paths.
	''' </summary>
	Public Sub mnurptsaleproduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsaleproduct.Click
		On Error Resume Next
		Dim mlst As Object
		Dim dd As Object
		Dim zz As Object
		Dim newdate1 As Date
		Dim newdate2 As Date
		Dim lastval As Object
		
        newdate1 = cdt1
        newdate2 = cdt2
		
		
        Dim ObjReportEss As New ReportEssNet
        ' In the new-window branch, ObjForm is replaced by objform11window, so both names point to
        ' the same new form.
        Dim ObjForm As New Form11
        Dim objform11window As New Form11

		If NewWinFlag > 0 Then
			
			ObjForm = objform11window
            retval2 = ObjReportEss.ProductWiseSaleReport_Main(ObjForm, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            mlst = retval2("2")
            For dd = LBound(mlst, 1) To UBound(mlst, 1)
                For zz = LBound(mlst, 2) To UBound(mlst, 2)
                    DispRecord(dd, zz) = mlst(dd, zz)
                Next
            Next
			
			' Focus goes to the new window's grid rather than this form's grid.
			objform11window.MSHFlexGrid1.Focus()
		Else
			lastval = Nothing
            Call Form11Clear(lastval)
			Combo1.Visible = False
			Combo2.Visible = False

            retval2 = ObjReportEss.ProductWiseSaleReport_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            mlst = retval2("2")
            For dd = LBound(mlst, 1) To UBound(mlst, 1)
                For zz = LBound(mlst, 2) To UBound(mlst, 2)
                    DispRecord(dd, zz) = mlst(dd, zz)
                Next
            Next
            MSHFlexGrid1.Focus()
			
		End If
        ' The date lookup below runs after either branch, reading the heading row that the report
        ' just wrote.
        DispStack = CShort(retval2("1"))
		
		Dim lno As Integer
		lno = CInt(retval2("1"))
        Dim MSHEADING() As String = Split(DispRecord(lno, 0), "|PMS|")
        newdate1 = DispRecord(lno, MSHEADING(1))
        newdate2 = DispRecord(lno, MSHEADING(1) + 1)
        cdt1 = newdate1
        cdt2 = newdate2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
	End Sub
    ''' <summary>
    ''' Only clears the form and hides the combos. No report is run.
    ''' </summary>
    Public Sub mnurptsalesstockstatdetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesstockstatdetail.Click
        On Error Resume Next
        Dim lastval As Object = Nothing
        Call Form11Clear(lastval)
        Combo1.Visible = False
        Combo2.Visible = False
    End Sub
	''' <summary>
	''' Runs the shortage list for all products, with the same new-window and reuse paths as the
	''' product-wise handler.
	''' </summary>
	Public Sub mnurptshortall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptshortall.Click
		On Error Resume Next
		Dim mlst As Object
		Dim dd As Object
		Dim zz As Object
		Dim newdate1 As Date
		Dim newdate2 As Date
		Dim lastval As Object
		
        newdate1 = cdt1
        newdate2 = cdt2
		
		
        Dim ObjReportEss As New ReportEssNet
        Dim ObjForm As New Form11
        Dim objform11window As New Form11
		
		If NewWinFlag > 0 Then
			ObjForm = objform11window
			
            ' The local date copies are passed here, equal to cdt1 and cdt2 at this point.
            retval2 = ObjReportEss.ShortListProdAll_Main(ObjForm, ADOStrcnn, UseReportDateUniv, newdate1, newdate2, DispStack, DispRecord, LoginOperator, "", "", 0)

            mlst = retval2("2")
            For dd = LBound(mlst, 1) To UBound(mlst, 1)
                For zz = LBound(mlst, 2) To UBound(mlst, 2)
                    DispRecord(dd, zz) = mlst(dd, zz)
                Next
            Next
			objform11window.MSHFlexGrid1.Focus()			
		Else
			lastval = Nothing
            Call Form11Clear(lastval)
			Combo1.Visible = False
			Combo2.Visible = False

            retval2 = ObjReportEss.ShortListProdAll_Main(Me, ADOStrcnn, UseReportDateUniv, newdate1, newdate2, DispStack, DispRecord, LoginOperator, "", "", 0)

            mlst = retval2("2")
            For dd = LBound(mlst, 1) To UBound(mlst, 1)
                For zz = LBound(mlst, 2) To UBound(mlst, 2)
                    DispRecord(dd, zz) = mlst(dd, zz)
                Next
            Next
            MSHFlexGrid1.Focus()
		End If
        DispStack = CShort(retval2("1"))
		
        Dim lno As Integer
        lno = CInt(retval2("1"))
        Dim MSHEADING() As String = Split(DispRecord(lno, 0), "|PMS|")
        newdate1 = DispRecord(lno, MSHEADING(1))
        newdate2 = DispRecord(lno, MSHEADING(1) + 1)
        cdt1 = newdate1
        cdt2 = newdate2
        ' The display refresh always targets this form, even when the report went to a new window.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
		
	End Sub

	''' <summary>
	''' Runs the min/max shortage variant. Its structure matches the all-products shortage handler,
	''' and only the report method differs.
	''' </summary>
	Public Sub mnurptshortbyminmax_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptshortbyminmax.Click
		On Error Resume Next
		
		Dim mlst As Object
		Dim dd As Object
		Dim zz As Object
		Dim newdate1 As Date
		Dim newdate2 As Date
		Dim lastval As Object
		
        newdate1 = cdt1
        newdate2 = cdt2
		
		
        Dim ObjReportEss As New ReportEssNet
        Dim ObjForm As New Form11
        Dim objform11window As New Form11
		
		If NewWinFlag > 0 Then
			ObjForm = objform11window
            retval2 = ObjReportEss.ShortListProdAllMinMax_Main(ObjForm, ADOStrcnn, UseReportDateUniv, newdate1, newdate2, DispStack, DispRecord, LoginOperator, "", "", 0)

            mlst = retval2("2")
            For dd = LBound(mlst, 1) To UBound(mlst, 1)
                For zz = LBound(mlst, 2) To UBound(mlst, 2)
                    DispRecord(dd, zz) = mlst(dd, zz)
                Next
            Next
			objform11window.MSHFlexGrid1.Focus()
			
		Else
			lastval = Nothing
            Call Form11Clear(lastval)
			Combo1.Visible = False
			Combo2.Visible = False
            retval2 = ObjReportEss.ShortListProdAllMinMax_Main(Me, ADOStrcnn, UseReportDateUniv, newdate1, newdate2, DispStack, DispRecord, LoginOperator, "", "", 0)

            mlst = retval2("2")
            For dd = LBound(mlst, 1) To UBound(mlst, 1)
                For zz = LBound(mlst, 2) To UBound(mlst, 2)
                    DispRecord(dd, zz) = mlst(dd, zz)
                Next
            Next
            MSHFlexGrid1.Focus()
			
		End If
        DispStack = CShort(retval2("1"))
		
		Dim lno As Integer
		lno = CInt(retval2("1"))
        Dim MSHEADING() As String = Split(DispRecord(lno, 0), "|PMS|")
        newdate1 = DispRecord(lno, MSHEADING(1))
        newdate2 = DispRecord(lno, MSHEADING(1) + 1)
        cdt1 = newdate1
        cdt2 = newdate2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
	End Sub

	''' <summary>
	''' This handler has no Handles clause. It fills Combo1 with the names and codes of Mytable3
	''' rows whose accounttype is 2.
	''' </summary>
	Private Sub mnurptshortcompany_Click()
		On Error Resume Next
		Menu_Renamed = -3012
		Combo1.Visible = True
		' MoveFirst runs only when there are records. An empty table is already at EOF, so the
		' loop is skipped and Combo1 stays empty.
		If Mytable3.RecordCount > 0 Then
			Mytable3.MoveFirst()
		End If
		
		
		Combo1.Items.Clear()
		Do While Not Mytable3.EOF
			
            If Mytable3.Fields("accounttype").Value = 2 Then
                ' Str, trimming and Val turn pcode into a plain number without the leading space
                ' that Str adds. For example, a name followed by pcode 45 shows as the name, four
                ' spaces, then 45.
                Combo1.Items.Add(CStr(Mytable3.Fields("pname").Value + "    " & Val(LTrim(RTrim(Str(Mytable3.Fields("pcode").Value))))))
			End If
			Mytable3.MoveNext()
		Loop 
		Combo1.Focus()
	End Sub
End Class
