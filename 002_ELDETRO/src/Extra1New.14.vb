' Five menu handlers that run salesman and collection reports through a PmsSmEssNet object and
' show the result in a grid, either on a new Extra1New form or on this one, depending on
' NewWinFlag. Each handler sends the period in cdt1 and cdt2 with the shared DispStack and
' DispRecord, then copies the returned table into DispRecord. It then reads a "|PMS|" marker row
' to find the dates to store back into cdt1 and cdt2, and finishes with JK_SettingDisplayBoard.
' Because they share this state, the period shown by one report becomes the starting period of the
' next.
Option Strict Off
Option Explicit On
Partial Friend Class Extra1New
	Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

	''Salesman wise sales based on levels of parties with short title product wise
	Public Sub mnurptLevelsalesmanpartyprod_Click( ByVal eventSender As System.Object,  ByVal eventArgs As System.EventArgs) Handles mnurptLevelsalesmanpartyprod.Click
		' With On Error Resume Next, a failing statement is skipped and the next one runs, so
		' later steps work on whatever values earlier steps left behind.
		On Error Resume Next
		
		Dim Srl As Object
		Dim Count, Count2 As Object
		
		Dim K As Integer
		Dim Dt1, dt2 As Date
		' The period is taken from the shared cdt1 and cdt2 and written back near the end, so
		' report runs pass it from one to the next.
		Dt1 = cdt1
		dt2 = cdt2
		Dim c As New PmsSmEssNet.PmsSmEssNet
		
		' A new Extra1New form is built on every call, but it is only used as the report target
		' when NewWinFlag is greater than zero.
		Dim objSg3, Extra1New4 As New Extra1New
		If NewWinFlag > 0 Then
			objSg3 = Extra1New4
			
			' Item "2" of the returned collection holds a two-dimensional table, and Item "1"
			' holds the row index that DispStack and K are set from below.
			retval2 = c.Sk_SalesmanLevelProdSaleParty_280510_Main(objSg3, ADOStrcnn, UseReportDateUniv, Dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
			Srl = retval2.Item("2")
			' The copy is done element by element at matching indices, so DispRecord must cover
			' every index of Srl in both dimensions, or the writes outside its range are skipped.
			For Count = LBound(Srl, 1) To UBound(Srl, 1)
				For Count2 = LBound(Srl, 2) To UBound(Srl, 2)
					DispRecord(Count, Count2) = Srl(Count, Count2)
				Next Count2
			Next Count
			Extra1New4.MSHFlexGrid1.Focus()
		Else
			' In the same-window case, this form is cleared and Combo1 and Combo2 are hidden
			' before the report fills it.
			Extra1Clear()
			Combo1.visible = False
			Combo2.visible = False
			retval2 = c.Sk_SalesmanLevelProdSaleParty_280510_Main(Me, ADOStrcnn, UseReportDateUniv, Dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
			Srl = retval2.Item("2")
			
			For Count = LBound(Srl, 1) To UBound(Srl, 1)
				For Count2 = LBound(Srl, 2) To UBound(Srl, 2)
					DispRecord(Count, Count2) = Srl(Count, Count2)
				Next Count2
			Next Count
			MSHFlexGrid1.Focus()
		End If
		
		' The same Item "1" value becomes the new DispStack and the row K whose first cell holds
		' the "|PMS|" marker.
		DispStack = retval2.Item("1")
		
		K = retval2.Item("1")
		Dim arysplit() As String
		' For example, if DispRecord(K, 0) is "x|PMS|5|PMS|3", then arysplit(1) is "5" and
		' arysplit(2) is "3", so K becomes 3.
		arysplit = Split(DispRecord(K, 0), "|PMS|")
		K = Val(arysplit(2))
		Dt1 = DispRecord(K, arysplit(1))
		' With Option Strict Off, arysplit(1) + 1 is computed as a number, so in the example Dt1 =
		' DispRecord(3, 5) and dt2 = DispRecord(3, 6).
		dt2 = DispRecord(K, arysplit(1) + 1)
		cdt1 = Dt1
		cdt2 = dt2
		' The display board is set up on whichever form received the report: the new form when
		' NewWinFlag is greater than zero, otherwise this one.
		JK_SettingDisplayBoard(IIf(NewWinFlag > 0, objSg3, Me), 0)
	End Sub
	
	''Salesman wise sales based on levels of parties with short title product wise
	Public Sub mnurptLevelsalesmanprod_Click( ByVal eventSender As System.Object,  ByVal eventArgs As System.EventArgs) Handles mnurptLevelsalesmanprod.Click
		On Error Resume Next
		
		Dim Srl As Object
		Dim Count, Count2 As Object
		
		Dim K As Integer
		Dim Dt1, dt2 As Date
		Dt1 = cdt1
		dt2 = cdt2
		Dim c As New PmsSmEssNet.PmsSmEssNet
		
		Dim objSg3, Extra1New4 As New Extra1New
		If NewWinFlag > 0 Then
			objSg3 = Extra1New4
			
			' The steps are the same as in the previous handler, and only the report method called
			' here differs.
			retval2 = c.Sk_SalesmanLevelProdSale_280510_Main(objSg3, ADOStrcnn, UseReportDateUniv, Dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
			Srl = retval2.Item("2")
			For Count = LBound(Srl, 1) To UBound(Srl, 1)
				For Count2 = LBound(Srl, 2) To UBound(Srl, 2)
					DispRecord(Count, Count2) = Srl(Count, Count2)
				Next Count2
			Next Count
			Extra1New4.MSHFlexGrid1.Focus()
		Else
			Extra1Clear()
			Combo1.visible = False
			Combo2.visible = False
			retval2 = c.Sk_SalesmanLevelProdSale_280510_Main(Me, ADOStrcnn, UseReportDateUniv, Dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
			Srl = retval2.Item("2")
			
			For Count = LBound(Srl, 1) To UBound(Srl, 1)
				For Count2 = LBound(Srl, 2) To UBound(Srl, 2)
					DispRecord(Count, Count2) = Srl(Count, Count2)
				Next Count2
			Next Count
			MSHFlexGrid1.Focus()
		End If
		
		DispStack = retval2.Item("1")
		
		K = retval2.Item("1")
		Dim arysplit() As String
		arysplit = Split(DispRecord(K, 0), "|PMS|")
		' The second marker field picks the row that holds the period dates, and the first picks
		' the column of the start date, with the end date in the next column.
		K = Val(arysplit(2))
		Dt1 = DispRecord(K, arysplit(1))
		dt2 = DispRecord(K, arysplit(1) + 1)
		cdt1 = Dt1
		cdt2 = dt2
		JK_SettingDisplayBoard(IIf(NewWinFlag > 0, objSg3, Me), 0)
	End Sub
	
	''Salesman wise sales based on levels of partyss
	Public Sub mnurptLevelssalesmanparty_Click( ByVal eventSender As System.Object,  ByVal eventArgs As System.EventArgs) Handles mnurptLevelssalesmanparty.Click
		On Error Resume Next
		
		Dim Srl As Object
		Dim Count, Count2 As Object
		
		Dim K As Integer
		Dim Dt1, dt2 As Date
		Dt1 = cdt1
		dt2 = cdt2
		Dim c As New PmsSmEssNet.PmsSmEssNet
		
		Dim objSg3, Extra1New4 As New Extra1New
		If NewWinFlag > 0 Then
			objSg3 = Extra1New4
			
			' The same pattern is followed with the party-level salesman report, again passing two
			' empty strings and 0 as the last arguments.
			retval2 = c.Sk_SalesmanLevelPartySale_280510_main(objSg3, ADOStrcnn, UseReportDateUniv, Dt1,dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
			Srl = retval2.Item("2")
			For Count = LBound(Srl, 1) To UBound(Srl, 1)
				For Count2 = LBound(Srl, 2) To UBound(Srl, 2)
					DispRecord(Count, Count2) = Srl(Count, Count2)
				Next Count2
			Next Count
			Extra1New4.MSHFlexGrid1.Focus()
		Else
			Extra1Clear()
			Combo1.visible = False
			Combo2.visible = False
			retval2 = c.Sk_SalesmanLevelPartySale_280510_main(Me, ADOStrcnn, UseReportDateUniv, Dt1,dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
			Srl = retval2.Item("2")
			
			For Count = LBound(Srl, 1) To UBound(Srl, 1)
				For Count2 = LBound(Srl, 2) To UBound(Srl, 2)
					DispRecord(Count, Count2) = Srl(Count, Count2)
				Next Count2
			Next Count
			MSHFlexGrid1.Focus()
		End If
		
		DispStack = retval2.Item("1")
		
		K = retval2.Item("1")
		Dim arysplit() As String
		arysplit = Split(DispRecord(K, 0), "|PMS|")
		K = Val(arysplit(2))
		Dt1 = DispRecord(K, arysplit(1))
		dt2 = DispRecord(K, arysplit(1) + 1)
		cdt1 = Dt1
		cdt2 = dt2
		JK_SettingDisplayBoard(IIf(NewWinFlag > 0, objSg3, Me), 0)
	End Sub

	Public Sub mnurptMYearCollectionHqrParty_Click( ByVal eventSender As System.Object,  ByVal eventArgs As System.EventArgs) Handles mnurptMYearCollectionHqrParty.Click
		On Error Resume Next
		
		Dim Srl As Object
		Dim Count, Count2 As Object
		
		Dim K As Integer
		Dim Dt1, dt2 As Date
		Dt1 = cdt1
		dt2 = cdt2
		Dim c As New PmsSmEssNet.PmsSmEssNet
		
		Dim objSg3, Extra1New4 As New Extra1New
		If NewWinFlag > 0 Then
			objSg3 = Extra1New4
			
			' Unlike the salesman reports, the collection reports pass D_pwd and WArea after
			' LoginOperator.
			retval2 = c.SK_MultipleYearCollectionHqr_090210_Main(objSg3, ADOStrcnn, UseReportDateUniv, Dt1, dt2, DispStack, DispRecord,LoginOperator,D_pwd,WArea)
			Srl = retval2.Item("2")
			For Count = LBound(Srl, 1) To UBound(Srl, 1)
				For Count2 = LBound(Srl, 2) To UBound(Srl, 2)
					DispRecord(Count, Count2) = Srl(Count, Count2)
				Next Count2
			Next Count
			Extra1New4.MSHFlexGrid1.Focus()
		Else
			Extra1Clear()
			Combo1.visible = False
			Combo2.visible = False
			retval2 = c.SK_MultipleYearCollectionHqr_090210_Main(Me, ADOStrcnn, UseReportDateUniv, Dt1, dt2, DispStack, DispRecord,LoginOperator,D_pwd, WArea)
			Srl = retval2.Item("2")
			
			For Count = LBound(Srl, 1) To UBound(Srl, 1)
				For Count2 = LBound(Srl, 2) To UBound(Srl, 2)
					DispRecord(Count, Count2) = Srl(Count, Count2)
				Next Count2
			Next Count
			MSHFlexGrid1.Focus()
		End If
		
		' The marker row is read in the same way, so this report's result must also follow the
		' "|PMS|" layout for cdt1 and cdt2 to be updated.
		DispStack = retval2.Item("1")
		
		K = retval2.Item("1")
		Dim arysplit() As String
		arysplit = Split(DispRecord(K, 0), "|PMS|")
		K = Val(arysplit(2))
		Dt1 = DispRecord(K, arysplit(1))
		dt2 = DispRecord(K, arysplit(1) + 1)
		cdt1 = Dt1
		cdt2 = dt2
		JK_SettingDisplayBoard(IIf(NewWinFlag > 0, objSg3, Me), 0)
	End Sub

	
	Public Sub mnurptMYearCollectionStateParty_Click( ByVal eventSender As System.Object,  ByVal eventArgs As System.EventArgs) Handles mnurptMYearCollectionStateParty.Click
		On Error Resume Next
		
		Dim Srl As Object
		Dim Count, Count2 As Object
		Dim K As Integer
		Dim Dt1, dt2 As Date
		Dt1 = cdt1
		dt2 = cdt2
		Dim c As New PmsSmEssNet.PmsSmEssNet
		
		Dim objSg3, Extra1New4 As New Extra1New
		If NewWinFlag > 0 Then
			objSg3 = Extra1New4
			
			' The same new-window or same-window flow is used with the state collection report,
			' and it gets the same arguments as the headquarters collection report.
			retval2 = c.SK_StateCollMonthlyMYear_090210_Main(objSg3, ADOStrcnn, UseReportDateUniv, Dt1, dt2, DispStack, DispRecord,LoginOperator,D_pwd,WArea)
			Srl = retval2.Item("2")
			For Count = LBound(Srl, 1) To UBound(Srl, 1)
				For Count2 = LBound(Srl, 2) To UBound(Srl, 2)
					DispRecord(Count, Count2) = Srl(Count, Count2)
				Next Count2
			Next Count
			Extra1New4.MSHFlexGrid1.Focus()
		Else
			Extra1Clear()
			Combo1.visible = False
			Combo2.visible = False
			retval2 = c.SK_StateCollMonthlyMYear_090210_Main(Me, ADOStrcnn, UseReportDateUniv, Dt1, dt2, DispStack, DispRecord,LoginOperator,D_pwd,WArea)
			Srl = retval2.Item("2")
			
			For Count = LBound(Srl, 1) To UBound(Srl, 1)
				For Count2 = LBound(Srl, 2) To UBound(Srl, 2)
					DispRecord(Count, Count2) = Srl(Count, Count2)
				Next Count2
			Next Count
			MSHFlexGrid1.Focus()
		End If
		
		DispStack = retval2.Item("1")
		
		K = retval2.Item("1")
		Dim arysplit() As String
		arysplit = Split(DispRecord(K, 0), "|PMS|")
		K = Val(arysplit(2))
		' The end date always comes from the column right after the start date in the
		' marker-selected row.
		Dt1 = DispRecord(K, arysplit(1))
		dt2 = DispRecord(K, arysplit(1) + 1)
		cdt1 = Dt1
		cdt2 = dt2
		JK_SettingDisplayBoard(IIf(NewWinFlag > 0, objSg3, Me), 0)
	End Sub

End Class
