' Five menu handlers each run one multi-year report through a PmsSmEssNet object and leave its
' results in the shared DispRecord grid. They all follow the same sequence. The handler picks a
' target form, passes that form with the shared connection, date and operator values to the report
' call, and copies the returned two-dimensional array into DispRecord. It then uses a marker cell
' to read back a start and end date into cdt1 and cdt2 for the next report. Finally it calls
' JK_SettingDisplayBoard on this form.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Management
Partial Friend Class Extra1
    Inherits System.Windows.Forms.Form
	Public Sub mnurptMYearCollectionStateParty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptMYearCollectionStateParty.Click
		' With Resume Next, a failing step is skipped and the lines after it still run. If the
		' date lookup at the end fails, st and ed keep the values seeded from cdt1 and cdt2, so
		' those shared dates are written back unchanged.
		On Error Resume Next
		Dim sttime, edtime, Row, col As Object
		Dim st, ed As Date
		' The report range starts from the dates that the previous report left in cdt1 and cdt2.
		st = cdt1
		ed = cdt2
		Dim sk_pmsessobj As New PmsSmEssNet.PmsSmEssNet
		Dim fobj As New Extra1
		Dim newfobj As New Extra1
		Dim RowColArr() As String
		Dim temp1, temp2 As Integer
		' When NewWinFlag is positive, the report is given a fresh Extra1 instance and this form
		' is left as it is. Otherwise this form is cleared and reused as the target.
		If NewWinFlag > 0 Then
			fobj = newfobj
			' The report receives the target form and the current DispStack and DispRecord. Its
			' result is read by the keys "1" and "2" below.
			retval2 = sk_pmsessobj.SK_StateCollMonthlyMYear_090210_Main(fobj, _
																		ADOStrcnn, _
																		UseReportDateUniv, _
																		st, _
																		ed, _
																		 DispStack, _
																		 DispRecord, _
																		 LoginOperator, _
																		 D_pwd, _
																		 WArea)
			
            ' Entry "2" is a two-dimensional array. It is copied cell by cell over the same
            ' indices of DispRecord, so DispRecord must already be at least that large.
            sttime = retval2("2")
			For Row = LBound(sttime, 1) To UBound(sttime, 1)
				For col = LBound(sttime, 2) To UBound(sttime, 2)
                    DispRecord(Row, col) = sttime(Row, col)
                Next col
            Next Row
			' In this branch focus goes to the grid on the new form, not on this one.
			newfobj.MSHFlexGrid1.Focus()
        Else
			
			' Clearing the form and hiding both combos comes before the report call, so the call
			' fills a blank form.
			Call Extra1Clear()
			
			Combo1.Visible = False
			Combo2.Visible = False
			
			retval2 = sk_pmsessobj.SK_StateCollMonthlyMYear_090210_Main(Me, _
																		ADOStrcnn, _
																		UseReportDateUniv, _
																		st, _
																		ed, _
																		 DispStack, _
																		 DispRecord, _
																		 LoginOperator, _
																		 D_pwd, _
																		 WArea)
			
            sttime = retval2("2")
				
            For Row = LBound(sttime, 1) To UBound(sttime, 1)
				For col = LBound(sttime, 2) To UBound(sttime, 2)
                    DispRecord(Row, col) = sttime(Row, col)
                Next col
            Next Row
			
			MSHFlexGrid1.Focus()
		End If
        ' Entry "1" is stored as the new DispStack and is also used below as a row number in
        ' DispRecord.
        DispStack = retval2("1")
			
		temp1 = CInt(retval2("1"))
        ' The first cell of that row holds fields joined by "|PMS|". Field 1 is a column number
        ' and field 2 is a row number.
        RowColArr = Split(DispRecord(temp1, 0), "|PMS|")
			
		temp1 = Val(RowColArr(2))
        ' Start and end dates sit side by side in one row. For example, if DispRecord(5, 0) is
        ' "a|PMS|3|PMS|7", then st comes from DispRecord(7, 3) and ed from DispRecord(7, 4). With
        ' Option Strict Off, the string "3" plus 1 gives 4.
        st = DispRecord(temp1, RowColArr(1))
        ed = DispRecord(temp1, RowColArr(1) + 1)
        ' These dates become the seed for the next handler that runs.
        cdt1 = st
        cdt2 = ed
			
		' This call always targets Me, even when the report went to a new window.
		Call JK_SettingDisplayBoard(Me, 0)
    End Sub
	Public Sub mnurptMYearHeadqtrprod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptMYearHeadqtrprod.Click
		' From here on, the steps match the state collection handler. Only the report method
		' differs.
		On Error Resume Next
		Dim sttime, edtime, Row, col As Object
		Dim st, ed As Date
		st = cdt1
		ed = cdt2
		Dim sk_pmsessobj As New PmsSmEssNet.PmsSmEssNet
		Dim fobj As New Extra1
		Dim newfobj As New Extra1
		Dim RowColArr() As String
		Dim temp1, temp2 As Integer
		If NewWinFlag > 0 Then
			fobj = newfobj
			' The headquarters multi-year sale report uses the same ten arguments, in the same
			' order, as the other reports.
			retval2 = sk_pmsessobj.SK_MultipleYearSaleReportHqr_090210_Main(fobj, _
																			ADOStrcnn, _
																			UseReportDateUniv, _
																			st, _
																			ed, _
																			 DispStack, _
																			 DispRecord, _
																			 LoginOperator, _
																			 D_pwd, _
																			 WArea)
			
            ' If entry "2" is not an array, LBound fails. Resume Next then skips the copy, and
            ' DispRecord keeps its earlier contents.
            sttime = retval2("2")
			For Row = LBound(sttime, 1) To UBound(sttime, 1)
				For col = LBound(sttime, 2) To UBound(sttime, 2)
                    DispRecord(Row, col) = sttime(Row, col)
                Next col
            Next Row
			newfobj.MSHFlexGrid1.Focus()
        Else
			
			Call Extra1Clear()
			
			Combo1.Visible = False
			Combo2.Visible = False
			
			retval2 = sk_pmsessobj.SK_MultipleYearSaleReportHqr_090210_Main(Me, _
																			ADOStrcnn, _
																			UseReportDateUniv, _
																			st, _
																			ed, _
																			 DispStack, _
																			 DispRecord, _
																			 LoginOperator, _
																			 D_pwd, _
																			 WArea)
			
            sttime = retval2("2")
				
            For Row = LBound(sttime, 1) To UBound(sttime, 1)
				For col = LBound(sttime, 2) To UBound(sttime, 2)
                    DispRecord(Row, col) = sttime(Row, col)
                Next col
            Next Row
			
			MSHFlexGrid1.Focus()
		End If
        DispStack = retval2("1")
			
		' CInt turns entry "1" into a row number. If the entry is not numeric, the conversion
		' fails and the split below works on whatever temp1 already held.
		temp1 = CInt(retval2("1"))
        RowColArr = Split(DispRecord(temp1, 0), "|PMS|")
			
		' temp1 is reused here. It now holds the data row taken from the marker cell, no longer
		' the row of the marker cell itself.
		temp1 = Val(RowColArr(2))
        st = DispRecord(temp1, RowColArr(1))
        ed = DispRecord(temp1, RowColArr(1) + 1)
        cdt1 = st
        cdt2 = ed
			
		Call JK_SettingDisplayBoard(Me, 0)
    End Sub
	Public Sub mnurptMYearProductMonthly_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptMYearProductMonthly.Click
		On Error Resume Next
		Dim sttime, edtime, Row, col As Object
		Dim st, ed As Date
		st = cdt1
		ed = cdt2
		Dim sk_pmsessobj As New PmsSmEssNet.PmsSmEssNet
		Dim fobj As New Extra1
		Dim newfobj As New Extra1
		Dim RowColArr() As String
		Dim temp1, temp2 As Integer
		If NewWinFlag > 0 Then
			fobj = newfobj
			' The product monthly handler calls the company multi-year sale report.
			retval2 = sk_pmsessobj.SK_MultipleYearSaleReportComp_090210_Main(fobj, _
																			 ADOStrcnn, _
																			 UseReportDateUniv, _
																			 st, _
																			 ed, _
																			  DispStack, _
																			  DispRecord, _
																			  LoginOperator, _
																			  D_pwd, _
																			  WArea)
			
            sttime = retval2("2")
			For Row = LBound(sttime, 1) To UBound(sttime, 1)
				For col = LBound(sttime, 2) To UBound(sttime, 2)
                    DispRecord(Row, col) = sttime(Row, col)
                Next col
            Next Row
			newfobj.MSHFlexGrid1.Focus()
        Else
			
			' Only this branch clears the form. A new window starts empty anyway.
			Call Extra1Clear()
			
			Combo1.Visible = False
			Combo2.Visible = False
			
			retval2 = sk_pmsessobj.SK_MultipleYearSaleReportComp_090210_Main(Me, _
																			 ADOStrcnn, _
																			 UseReportDateUniv, _
																			 st, _
																			 ed, _
																			  DispStack, _
																			  DispRecord, _
																			  LoginOperator, _
																			  D_pwd, _
																			  WArea)
			
            sttime = retval2("2")
				
            For Row = LBound(sttime, 1) To UBound(sttime, 1)
				For col = LBound(sttime, 2) To UBound(sttime, 2)
                    DispRecord(Row, col) = sttime(Row, col)
                Next col
            Next Row
			
			MSHFlexGrid1.Focus()
		End If
        DispStack = retval2("1")
			
		temp1 = CInt(retval2("1"))
        RowColArr = Split(DispRecord(temp1, 0), "|PMS|")
			
		' Val reads the leading digits of field 2. A non-numeric field gives 0, which points the
		' lookup at row 0.
		temp1 = Val(RowColArr(2))
        st = DispRecord(temp1, RowColArr(1))
        ed = DispRecord(temp1, RowColArr(1) + 1)
        cdt1 = st
        cdt2 = ed
			
		Call JK_SettingDisplayBoard(Me, 0)
    End Sub
	Public Sub mnurptMYearProdwisesale_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptMYearProdwisesale.Click
		On Error Resume Next
		Dim sttime, edtime, Row, col As Object
		Dim st, ed As Date
		st = cdt1
		ed = cdt2
		Dim sk_pmsessobj As New PmsSmEssNet.PmsSmEssNet
		Dim fobj As New Extra1
		Dim newfobj As New Extra1
		Dim RowColArr() As String
		Dim temp1, temp2 As Integer
		If NewWinFlag > 0 Then
			fobj = newfobj
			' The product-wise sale handler calls the headquarters-party report variant.
			retval2 = sk_pmsessobj.SK_MultipleYearSaleReportHqrParty_090210_main(fobj, _
																				 ADOStrcnn, _
																				 UseReportDateUniv, _
																				 st, _
																				 ed, _
																				  DispStack, _
																				  DispRecord, _
																				  LoginOperator, _
																				  D_pwd, _
																				  WArea)
			
            sttime = retval2("2")
			For Row = LBound(sttime, 1) To UBound(sttime, 1)
				For col = LBound(sttime, 2) To UBound(sttime, 2)
                    DispRecord(Row, col) = sttime(Row, col)
                Next col
            Next Row
			' The new form is not shown here. Only its grid is given focus.
			newfobj.MSHFlexGrid1.Focus()
        Else
			
			Call Extra1Clear()
			
			Combo1.Visible = False
			Combo2.Visible = False
			
			retval2 = sk_pmsessobj.SK_MultipleYearSaleReportHqrParty_090210_main(Me, _
																				 ADOStrcnn, _
																				 UseReportDateUniv, _
																				 st, _
																				 ed, _
																				  DispStack, _
																				  DispRecord, _
																				  LoginOperator, _
																				  D_pwd, _
																				  WArea)
			
            sttime = retval2("2")
				
            For Row = LBound(sttime, 1) To UBound(sttime, 1)
				For col = LBound(sttime, 2) To UBound(sttime, 2)
                    DispRecord(Row, col) = sttime(Row, col)
                Next col
            Next Row
			
			MSHFlexGrid1.Focus()
		End If
        DispStack = retval2("1")
			
		temp1 = CInt(retval2("1"))
        RowColArr = Split(DispRecord(temp1, 0), "|PMS|")
			
		temp1 = Val(RowColArr(2))
        ' Field 1 is used directly as a column index. If it is not numeric, the index fails and st
        ' keeps its seeded value.
        st = DispRecord(temp1, RowColArr(1))
        ed = DispRecord(temp1, RowColArr(1) + 1)
        cdt1 = st
        cdt2 = ed
			
		Call JK_SettingDisplayBoard(Me, 0)
	End Sub
	Public Sub mnurptMYearSaleCollCredit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptMYearSaleCollCredit.Click
		On Error Resume Next
		Dim sttime, edtime, Row, col As Object
		Dim st, ed As Date
		st = cdt1
		ed = cdt2
		Dim sk_pmsessobj As New PmsSmEssNet.PmsSmEssNet
		Dim fobj As New Extra1
		Dim newfobj As New Extra1
		Dim RowColArr() As String
		Dim temp1, temp2 As Integer
		If NewWinFlag > 0 Then
			fobj = newfobj
			' The sale, collection and credit handler calls the state monthly multi-year sale
			' report.
			retval2 = sk_pmsessobj.SK_MultiYearSaleStateMonthly_090210_Main(fobj, _
																			ADOStrcnn, _
																			UseReportDateUniv, _
																			st, _
																			ed, _
																			 DispStack, _
																			 DispRecord, _
																			 LoginOperator, _
																			 D_pwd, _
																			 WArea)
			
            sttime = retval2("2")
			For Row = LBound(sttime, 1) To UBound(sttime, 1)
				For col = LBound(sttime, 2) To UBound(sttime, 2)
                    DispRecord(Row, col) = sttime(Row, col)
                Next col
            Next Row
			newfobj.MSHFlexGrid1.Focus()
        Else
			
			Call Extra1Clear()
			
			Combo1.Visible = False
			Combo2.Visible = False
			
			retval2 = sk_pmsessobj.SK_MultiYearSaleStateMonthly_090210_Main(Me, _
																			ADOStrcnn, _
																			UseReportDateUniv, _
																			st, _
																			ed, _
																			 DispStack, _
																			 DispRecord, _
																			 LoginOperator, _
																			 D_pwd, _
																			 WArea)
			
            ' Both branches copy into the same shared DispRecord, so whichever report ran last
            ' owns its contents.
            sttime = retval2("2")
				
            For Row = LBound(sttime, 1) To UBound(sttime, 1)
				For col = LBound(sttime, 2) To UBound(sttime, 2)
                    DispRecord(Row, col) = sttime(Row, col)
                Next col
            Next Row
			
			MSHFlexGrid1.Focus()
		End If
        DispStack = retval2("1")
			
		temp1 = CInt(retval2("1"))
        RowColArr = Split(DispRecord(temp1, 0), "|PMS|")
			
		temp1 = Val(RowColArr(2))
        ' The end date is read from the column just after the start date, so that column must
        ' exist in DispRecord.
        st = DispRecord(temp1, RowColArr(1))
        ed = DispRecord(temp1, RowColArr(1) + 1)
        cdt1 = st
        cdt2 = ed
			
		' This display call comes last, after cdt1 and cdt2 are updated.
		Call JK_SettingDisplayBoard(Me, 0)
    End Sub
End Class
