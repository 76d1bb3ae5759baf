Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Partial Module Module2
	Public Function GroupVLedger(ByRef Form11 As Object, ByRef constring As Object, ByRef UseReportDateUniv As Object, ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef cdt1 As Date, ByRef cdt2 As Date, ByRef acc As Object, ByRef I As Object, ByRef qtype As Object, ByRef P_TCOM1 As Object, ByRef LoginOperator As Object, Optional ByRef RptMenuPath As String = "", Optional ByRef RptLegend As String = "") As Object
		On Error Resume Next
		Dim cnt As Double
		
		Dim intr As Double
		
		Dim intrduration As Double
		
		Dim rsTemp As Object
		
		Dim con As New ADODB.Connection
		Con.Open(constring)
		''FOR PARTY PER PERSON PRINT
		Dim rs As New ADODB.Recordset
		Dim rsHead As New ADODB.Recordset
		Dim rsParty As New ADODB.Recordset
		Dim rs1 As New ADODB.Recordset
		Dim rs2 As New ADODB.Recordset
		Dim rs3 As New ADODB.Recordset
		Dim rs22 As New ADODB.Recordset
		Dim rs11 As New ADODB.Recordset
		Dim rs33 As New ADODB.Recordset
		Dim mdt As String = String.Empty
		Dim mdt1 As String = String.Empty
		
		Dim dt As Date
		Dim q As Integer
		Dim FORMAT_RCP As Integer
		Dim FORMAT_DVN As Integer
		Dim FORMAT_JOT As Integer
		Dim FORMAT_VOU As Integer
		Dim FORMAT_TCOM As Integer
		Dim pre As String = String.Empty
		Dim rs7 As ADODB.Recordset
		'TAKE AMT INFORMATION FROM VOUCHER & VOUCHER DETAIL
		Dim rs7c As ADODB.Recordset = New ADODB.Recordset
		'TAKE AMT INFORMATION FROM JOURNAL & JOURNAL DETAIL
		Dim rs8c As ADODB.Recordset = New ADODB.Recordset
		Dim rs6 As ADODB.Recordset = New ADODB.Recordset
		Dim rsm As ADODB.Recordset
		Dim tmno As String = String.Empty
		Dim p As String = String.Empty
		rsm = New ADODB.Recordset
		Dim rsmorder As ADODB.Recordset = New ADODB.Recordset
		Dim Sql As String = String.Empty
		
		Sql = "select * from [money]"
		
		rsmorder.Open(Sql, Con, 3, -1)
		Sql = "select * from journal"
		
		rs8c.Open(Sql, Con, 3, -1)
		
		Sql = "select * from voucher"
		
		rs7c.Open(Sql, Con, 3, -1)
		
		Sql = "select * from parameter"
		
		Dim rst As ADODB.Recordset = New ADODB.Recordset
		rst.Open(Sql, Con, 3, -1)
		
		Dim rst1 As ADODB.Recordset
		
		Dim rsortder As ADODB.Recordset
		
		Dim tpcode As Long
		
		Dim rs_moneystr As ADODB.Recordset
		
		Dim rs_money As ADODB.Recordset
		
		Dim rs_moneystr2 As ADODB.Recordset
		
		Dim rs_money2 As ADODB.Recordset = New ADODB.Recordset
		
		Dim ra As Double
		
		Dim cl As Double
		
		Dim r As ADODB.Recordset = New ADODB.Recordset
		
		ra = 0
		cl = 0
		
		Sql = "Select party.* from  party where  PARTY.pcode In (" & P_TCOM1 & ") And accounttype = " & LTrim(Str(acc))
		
		rst1 = New ADODB.Recordset
		rst1.Open("select party.* from  party where  PARTY.pcode IN (" & P_TCOM1 & ")And accounttype = " & LTrim(Str(acc)), con, 3, -1)

		If rst1.RecordCount > 0 Then
			rst1.MoveFirst()
		End If


		Do While Not rst1.EOF
			Dim oval As Double
			oval = 0
			ra = 0
			cl = 0
			tpcode = rst1.Fields.Item("pcode").Value
			'UPGRADE_WARNING: Couldn't resolve default property of object Form11. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Form11.MSHFlexGrid1.rows = Form11.MSHFlexGrid1.rows + 1
			'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Form11.MSHFlexGrid1.row = I
			'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Form11.MSHFlexGrid1.col = 1
			'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.CellBackColor. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Form11.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
			'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Form11.MSHFlexGrid1.TextMatrix(I, 1) = rst1.Fields.Item("pname").Value
			I = I + 1
			If tpcode = 3 Then
				rs7 = Nothing
				rs7 = New ADODB.Recordset
				'UPGRADE_WARNING: Dim has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="9B7D5ADD-D8FE-4819-A37E-2E066C84B997"'
				Dim rowCount As Object
				rs7.Open("select sale.* from  sale where invdate between # " & p_Dt1 & "# And # " & p_Dt2 & "#  order by [invdate],autoinc", con, 3, -1)
				If rs7.RecordCount > 0 Then
					rs7.MoveFirst()
					Do While Not rs7.EOF
						rowCount = rowCount + 1
						rs7.MoveNext()
					Loop
				End If
				If rs7.RecordCount > 0 Then
					rs7.MoveFirst()
				End If
				rowCount = 0
				rs11 = Nothing
				rs11 = New ADODB.Recordset
				rs11.Open("select wholesale.* from  wholesale where invdate between # " & p_Dt1 & "# And # " & p_Dt2 & "#  order by [invdate],[invno]", con, 3, -1)
				If rs11.RecordCount > 0 Then
					rs11.MoveFirst()
					Do While Not rs11.EOF
						rowCount = rowCount + 1
						rs11.MoveNext()
					Loop
				End If
				If rs11.RecordCount > 0 Then
					rs11.MoveFirst()
				End If
				FORMAT_TCOM = 0
				rs33 = Nothing
				rs33 = New ADODB.Recordset
				rs33.Open("select transferout.* from  transferout where invdate between # " & p_Dt1 & "# And # " & p_Dt2 & "#  And postinginaccount = true Order by [invdate],val(invno)", con, 3, -1)
				If rs33.RecordCount > 0 Then
					rs33.MoveFirst()
					Do While Not rs33.EOF
						rowCount = rowCount + 1
						rs33.MoveNext()
					Loop
				End If
				If rs33.RecordCount > 0 Then
					rs33.MoveFirst()
				End If
			ElseIf tpcode = 2 Then
				FORMAT_TCOM = 0
				rs1 = Nothing
				rs1 = New ADODB.Recordset
				rs1.Open("select purchase.* from  purchase where sdate between # " & p_Dt1 & "# And # " & p_Dt2 & "#  order by [sdate],val(sno)", con, 3, -1)
				If rs1.RecordCount > 0 Then
					rs1.MoveFirst()
					Do While Not rs1.EOF
						FORMAT_TCOM = FORMAT_TCOM + 1
						rs1.MoveNext()
					Loop
				End If
				If rs1.RecordCount > 0 Then
					rs1.MoveFirst()
				End If
				FORMAT_VOU = 0
				rs2 = Nothing
				rs2 = New ADODB.Recordset
				rs2.Open("select transferin.* from  transferin where sdate between # " & p_Dt1 & "# And # " & p_Dt2 & "#  And postinginaccount = true order by [sdate],val(sno)", con, 3, -1)
				If rs2.RecordCount > 0 Then
					rs2.MoveFirst()
					Do While Not rs2.EOF
						FORMAT_TCOM = FORMAT_TCOM + 1
						rs2.MoveNext()
					Loop
				End If
				If rs2.RecordCount > 0 Then
					rs2.MoveFirst()
				End If
			ElseIf tpcode = 7 Then
				FORMAT_JOT = 0
				rs3 = Nothing
				rs3 = New ADODB.Recordset
				rs3.Open("select credit.* from  credit where creditdate between # " & p_Dt1 & "# And # " & p_Dt2 & "#  And postinginaccount = true  order by [creditdate],val(creditno)", con, 3, -1)
				If rs3.RecordCount > 0 Then
					rs3.MoveFirst()
					Do While Not rs3.EOF
						FORMAT_JOT = FORMAT_JOT + 1
						rs3.MoveNext()
					Loop
				End If
				If rs3.RecordCount > 0 Then
					rs3.MoveFirst()
				End If
			ElseIf tpcode = 6 Then
				FORMAT_RCP = 0
				rs22 = Nothing
				rs22 = New ADODB.Recordset
				rs22.Open("select debit.* from  debit where creditdate between # " & p_Dt1 & "# And # " & p_Dt2 & "#  And postinginaccount = true order by [creditdate],val(creditno)", con, 3, -1)
				If rs22.RecordCount > 0 Then
					rs22.MoveFirst()
					Do While Not rs22.EOF
						FORMAT_RCP = FORMAT_RCP + 1
						rs22.MoveNext()
					Loop
				End If
				If rs22.RecordCount > 0 Then
					rs22.MoveFirst()
				End If
			End If
			FORMAT_DVN = 0
			rsortder = Nothing
			rsortder = New ADODB.Recordset
			rsortder.Open("select moneydetail.* from  moneydetail where mdate between # " & p_Dt1 & "# And # " & p_Dt2 & "#  And pcode = " & VB.LTrim(Str(tpcode)) & " order by [mdate],val(mno)", con, 3, -1)
			If rsortder.RecordCount > 0 Then
				rsortder.MoveFirst()
				Do While Not rsortder.EOF
					FORMAT_DVN = FORMAT_DVN + 1
					rsortder.MoveNext()
				Loop
			End If
			FORMAT_JOT = 0
			rs_moneystr = Nothing
			rs_moneystr = New ADODB.Recordset
			rs_moneystr.Open("select voucherdetail.* from  voucherdetail where mno in (select voucher.mno from  voucher where mno in (select voucherdetail.mno from  voucherdetail where pcode = " & VB.LTrim(Str(tpcode)) & ") And  mdate between # " & p_Dt1 & "# And # " & p_Dt2 & "# ) order by [mdate],val(mno)", con, 3, -1)
			If rs_moneystr.RecordCount > 0 Then
				rs_moneystr.MoveFirst()
				Do While Not rs_moneystr.EOF
					FORMAT_JOT = FORMAT_JOT + 1
					rs_moneystr.MoveNext()
				Loop
			End If
			FORMAT_DVN = 0
			rs_moneystr2 = Nothing
			rs_moneystr2 = New ADODB.Recordset
			rs_moneystr2.Open("select journaldetail.* from  journaldetail where mno in (select journal.mno from  journal where mno in (select journaldetail.mno from  journaldetail where pcode = " & VB.LTrim(Str(tpcode)) & ") And  mdate between # " & p_Dt1 & "# And # " & p_Dt2 & "# ) order by [mdate],val(mno)", con, 3, -1)
			If rs_moneystr2.RecordCount > 0 Then
				rs_moneystr2.MoveFirst()
				Do While Not rs_moneystr2.EOF
					FORMAT_JOT = FORMAT_JOT + 1
					rs_moneystr2.MoveNext()
				Loop
			End If
			rs_money2 = Nothing
			rs_money2 = New ADODB.Recordset
			rs_money2.Open("select footerdetail.* from  footerdetail where mno in (select footerdetail.mno from  footerdetail where pcode = " & VB.LTrim(Str(tpcode)) & " And  mdate between # " & p_Dt1 & "# And # " & p_Dt2 & "# ) order by [mdate],val(mno)", con, 3, -1)
			If rs_money2.RecordCount > 0 Then
				rs_money2.MoveFirst()
			End If
			rs_money = Nothing
			rs_money = New ADODB.Recordset
			rs_money.Open("select mjournaldetail.* from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mno in (select mjournaldetail.mno from  mjournaldetail where pcode = " & VB.LTrim(Str(tpcode)) & ") And  mdate between # " & p_Dt1 & "# And # " & p_Dt2 & "# ) order by [mdate],val(mno)", con, 3, -1)
			If rs_money.RecordCount > 0 Then
				rs_money.MoveFirst()
			End If
			dt = cdt1
			
			q = 0
			'UPGRADE_WARNING: Couldn't resolve default property of object Form11. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Form11.MSHFlexGrid1.rows = Form11.MSHFlexGrid1.rows + 1
			'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Form11.MSHFlexGrid1.TextMatrix(I, 1) = "Op. Bal. "
			
			If oval >= 0 Then
				'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				Form11.MSHFlexGrid1.TextMatrix(I, 5) = Format(oval, "########0.00") & " Dr."
			ElseIf oval < 0 Then
				'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				Form11.MSHFlexGrid1.TextMatrix(I, 5) = Format(oval * -1, "########0.00") & " Cr."
			End If
			
			I = I + 1
			Do Until dt > cdt2
				
				
				
				If tpcode = 2 Then
					r = Nothing
					r = New ADODB.Recordset
					mdt1 = " "
					mdt = " "
					
					For q = 1 To 2
						
						If q = 1 Then
							r = rs1
							mdt = "PUR-"
							mdt1 = "purchasedetail"
						ElseIf q = 2 Then 
							r = rs2
							mdt = GetParameterDataTable("tinreportword", False, 0) + "-"
							mdt1 = "transferindetail"
						End If
						
						If Not IsNothing(r) Then
							If r.State = 1 Then
								If r.RecordCount > 0 Then
									r.MoveFirst()
								End If
								Do While Not (r.EOF)
									If CDate(r.Fields("sdate").Value) = dt Then
										'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.rows. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
										Form11.MSHFlexGrid1.rows = Form11.MSHFlexGrid1.rows + 1
										'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
										Form11.MSHFlexGrid1.TextMatrix(I, 0) = Format(dt, "dd/MM/yyyy")
										Sql = "select * from party where pcode=" & r.Fields("pcode").Value
										rs6 = Nothing
										rs6 = New ADODB.Recordset
										rs6.Open(Sql, con, 3, -1)
										'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
										Form11.MSHFlexGrid1.TextMatrix(I, 1) = "By - " & LTrim(RTrim(pms.Mytable3.Fields("pname").Value)) & " " & Format(r.Fields("gross").Value, "#########0.00")
										'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
										Form11.MSHFlexGrid1.TextMatrix(I, 2) = mdt & LTrim(RTrim(r.Fields("sno").Value))
										'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
										Form11.MSHFlexGrid1.TextMatrix(I, 3) = Format(r.Fields("total").Value - r.Fields("proddis").Value, "########0.00")
										cl = cl + (r.Fields("total").Value - r.Fields("proddis").Value)
										'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
										Form11.MSHFlexGrid1.TextMatrix(I, 4) = ""
										oval = oval + (r.Fields("total").Value - r.Fields("proddis").Value)
										If oval > 0 Then
											'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
											Form11.MSHFlexGrid1.TextMatrix(I, 5) = Format(oval, "########0.00") & " Dr."
										Else
											'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
											Form11.MSHFlexGrid1.TextMatrix(I, 5) = Format(oval * -1, "########0.00") & " Cr."
										End If
										'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
										Form11.MSHFlexGrid1.TextMatrix(I, 6) = r.Fields("remarks").Value
										I = I + 1
										intrduration = 0
									End If

									r.MoveNext()
								Loop
							End If
						End If
					Next 
				ElseIf tpcode = 3 Then 
					
					r = Nothing
					r = New ADODB.Recordset
					mdt = " "
					mdt1 = " "
					
					For q = 1 To 3
						
						If q = 1 Then
							r = rs7
							mdt = "SALE-"
							mdt1 = "saledetail"
						ElseIf q = 2 Then 
							r = rs11
							mdt = "WHL-"
							mdt1 = "wholesaledetail"
						ElseIf q = 3 Then 
							r = rs33
							mdt = GetParameterDataTable("toutreportword", False, 0) + "-"
							mdt1 = "transferoutdetail"
						End If
						
						If r.State = 1 Then
							If r.RecordCount > 0 Then
								r.MoveFirst()
							End If
							Do While Not (r.EOF)
								If CDate(r.Fields("invdate").Value) = dt Then
									'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.rows. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
									Form11.MSHFlexGrid1.rows = Form11.MSHFlexGrid1.rows + 1
									'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
									Form11.MSHFlexGrid1.TextMatrix(I, 0) = Format(dt, "dd/MM/yyyy")
									Sql = "select * from party where pcode=" & r.Fields("pcode").Value
									
									rs6 = Nothing
									rs6 = New ADODB.Recordset
									
									rs6.Open(Sql, con, 3, -1)
									If pms.Mytable3.RecordCount > 0 Then
										'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
										Form11.MSHFlexGrid1.TextMatrix(I, 1) = "To - " & LTrim(pms.Mytable3.Fields("pname").Value) & "  (" & Format(r.Fields("gross").Value, "########0.00") & ")"
									End If
									'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
									Form11.MSHFlexGrid1.TextMatrix(I, 2) = mdt & r.Fields("invno").Value
									'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
									Form11.MSHFlexGrid1.TextMatrix(I, 4) = Format(r.Fields("total").Value - r.Fields("prodwisediscount").Value, "########0.00")
									ra = ra + (r.Fields("total").Value - r.Fields("prodwisediscount").Value)
									'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
									Form11.MSHFlexGrid1.TextMatrix(I, 3) = ""
									oval = oval - (r.Fields("total").Value - r.Fields("prodwisediscount").Value)
									If oval > 0 Then
										'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
										Form11.MSHFlexGrid1.TextMatrix(I, 5) = Format(oval, "########0.00") & " Dr."
									Else
										'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
										Form11.MSHFlexGrid1.TextMatrix(I, 5) = Format(oval * -1, "########0.00") & " Cr."
									End If
									'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
									Form11.MSHFlexGrid1.TextMatrix(I, 6) = r.Fields("remarks").Value
									I = I + 1
									intrduration = 0
								End If
								r.MoveNext()
							Loop
						End If
					Next 
				ElseIf tpcode = 6 Then 
					If rs22.RecordCount > 0 Then
						rs22.MoveFirst()
					End If
					Do While Not (rs22.EOF)
						If CDate(rs22.Fields("creditdate").Value) = dt Then
							'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.rows. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
							Form11.MSHFlexGrid1.rows = Form11.MSHFlexGrid1.rows + 1
							'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
							Form11.MSHFlexGrid1.TextMatrix(I, 0) = Format(dt, "dd/MM/yyyy")
							Sql = "select * from party where pcode=" & rs22.Fields("pcode").Value
							rs6 = Nothing
							rs6 = New ADODB.Recordset
							rs6.Open(Sql, con, 3, -1)
							'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
							Form11.MSHFlexGrid1.TextMatrix(I, 1) = "By - " & LTrim(RTrim(pms.Mytable3.Fields("pname").Value)) & " " & Format(rs22.Fields("gross").Value, "#########0.00")
							'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
							Form11.MSHFlexGrid1.TextMatrix(I, 2) = "DBT - " & LTrim(RTrim(rs22.Fields("creditno").Value))
							'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
							Form11.MSHFlexGrid1.TextMatrix(I, 4) = Format(rs22.Fields("amount").Value - rs22.Fields("lessdiscount").Value, "########0.00")
							ra = ra + (rs22.Fields("amount").Value - rs22.Fields("lessdiscount").Value)
							'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
							Form11.MSHFlexGrid1.TextMatrix(I, 3) = ""
							oval = oval - (rs22.Fields("amount").Value - rs22.Fields("lessdiscount").Value)
							If oval > 0 Then
								'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
								Form11.MSHFlexGrid1.TextMatrix(I, 5) = Format(oval, "########0.00") & " Dr."
							Else
								'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
								Form11.MSHFlexGrid1.TextMatrix(I, 5) = Format(oval * -1, "########0.00") & " Cr."
							End If
							'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
							Form11.MSHFlexGrid1.TextMatrix(I, 6) = rs22.Fields("remarks").Value
							I = I + 1
						End If
						rs22.MoveNext()
					Loop
					r = Nothing
					r = New ADODB.Recordset
					mdt1 = " "
					mdt = " "
					
					For q = 1 To 2
						
						If q = 1 Then
							r = rs1
							mdt = "PUR-"
							mdt1 = "purchasedetail"
						ElseIf q = 2 Then 
							r = rs2
							mdt = GetParameterDataTable("tinreportword", False, 0) + "-"
							mdt1 = "transferindetail"
						End If
						
						If Not IsNothing(r) Then
							If r.State = 1 Then
								If r.RecordCount > 0 Then
									r.MoveFirst()
								End If
								Do While Not (r.EOF)
									
									If (CDate(r.Fields("sdate").Value) = dt) And (r.Fields("otheradj").Value <> 0) Then
										'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.rows. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
										Form11.MSHFlexGrid1.rows = Form11.MSHFlexGrid1.rows + 1
										'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
										Form11.MSHFlexGrid1.TextMatrix(I, 0) = Format(dt, "dd/MM/yyyy")
										Sql = "select * from party where pcode=" & r.Fields("pcode").Value
										rs6 = Nothing
										rs6 = New ADODB.Recordset
										rs6.Open(Sql, con, 3, -1)
										'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
										Form11.MSHFlexGrid1.TextMatrix(I, 1) = "By - " & LTrim(RTrim(pms.Mytable3.Fields("pname").Value)) & " " & Format(r.Fields("gross").Value, "#########0.00")
										'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
										Form11.MSHFlexGrid1.TextMatrix(I, 2) = mdt & LTrim(RTrim(r.Fields("sno").Value))
										If r.Fields("otheradj").Value > 0 Then
											'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
											Form11.MSHFlexGrid1.TextMatrix(I, 3) = Format(r.Fields("otheradj").Value, "########0.00")
											cl = cl + r.Fields("otheradj").Value
											oval = oval + r.Fields("otheradj").Value
											'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
											Form11.MSHFlexGrid1.TextMatrix(I, 4) = ""
										Else
											'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
											Form11.MSHFlexGrid1.TextMatrix(I, 3) = ""
											'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
											Form11.MSHFlexGrid1.TextMatrix(I, 4) = Format(r.Fields("otheradj").Value * -1, "########0.00")
											oval = oval - (r.Fields("otheradj").Value * -1)
										End If
										If oval > 0 Then
											'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
											Form11.MSHFlexGrid1.TextMatrix(I, 5) = Format(oval, "########0.00") & " Dr."
										Else
											'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
											Form11.MSHFlexGrid1.TextMatrix(I, 5) = Format(oval * -1, "########0.00") & " Cr."
										End If
										
										'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
										Form11.MSHFlexGrid1.TextMatrix(I, 6) = r.Fields("remarks").Value
										I = I + 1
										intrduration = 0
									End If
									r.MoveNext()
								Loop
							End If
						End If
					Next 
				ElseIf tpcode = 7 Then 
					If rs3.RecordCount > 0 Then
						rs3.MoveFirst()
					End If
					Do While Not rs3.EOF
						If CDate(rs3.Fields("creditdate").Value) = dt Then
							'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.rows. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
							Form11.MSHFlexGrid1.rows = Form11.MSHFlexGrid1.rows + 1
							'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
							Form11.MSHFlexGrid1.TextMatrix(I, 0) = Format(dt, "dd/MM/yyyy")
							Sql = "select * from party where pcode=" & rs3.Fields("pcode").Value
							
							rs6 = Nothing
							rs6 = New ADODB.Recordset
							
							rs6.Open(Sql, con, 3, -1)
							'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
							Form11.MSHFlexGrid1.TextMatrix(I, 1) = "By - " & LTrim(RTrim(pms.Mytable3.Fields("pname").Value)) & " " & Format(rs3.Fields("gross").Value, "#########0.00")
							'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
							Form11.MSHFlexGrid1.TextMatrix(I, 2) = "CDT - " & LTrim(RTrim(rs3.Fields("creditno").Value))
							'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
							Form11.MSHFlexGrid1.TextMatrix(I, 3) = Format(rs3.Fields("amount").Value - rs3.Fields("lessdiscount").Value, "########0.00")
							cl = cl + (rs3.Fields("amount").Value - rs3.Fields("lessdiscount").Value)
							'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
							Form11.MSHFlexGrid1.TextMatrix(I, 4) = ""
							oval = oval + (rs3.Fields("amount").Value - rs3.Fields("lessdiscount").Value)
							If oval > 0 Then
								'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
								Form11.MSHFlexGrid1.TextMatrix(I, 5) = Format(oval, "########0.00") & " Dr."
							Else
								'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
								Form11.MSHFlexGrid1.TextMatrix(I, 5) = Format(oval * -1, "########0.00") & " Cr."
							End If
							'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
							Form11.MSHFlexGrid1.TextMatrix(I, 6) = rs3.Fields("remarks").Value
							I = I + 1
							intrduration = 0
						End If
						rs3.MoveNext()
					Loop
				End If
				r = Nothing
				r = New ADODB.Recordset
				mdt1 = " "
				mdt = " "
				p = " "
				For q = 1 To 5
					
					If q = 1 Then
						r = rsortder
						If rsmorder.State = 1 Then
							If rsmorder.RecordCount > 0 Then
								rsmorder.MoveFirst()
							End If
						End If
						rsm = rsmorder
						mdt1 = "moneydetail"
						p = "Money"
						mdt = "MRT-"
					ElseIf q = 2 Then 
						r = rs_moneystr2
						If rs8c.State = 1 Then
							If rs8c.RecordCount > 0 Then
								rs8c.MoveFirst()
							End If
						End If
						rsm = rs8c
						mdt1 = "journaldetail"
						p = "Journal"
						mdt = "JRL-"
					ElseIf q = 3 Then 
						r = rs_moneystr
						
						If rs7c.State = 1 Then
							If rs7c.RecordCount > 0 Then
								rs7c.MoveFirst()
							End If
						End If
						
						rsm = rs7c
						mdt1 = "voucherdetail"
						p = "Voucher"
						mdt = "VHR-"
					ElseIf q = 4 Then 
						r = rs_money2
						If rsm.State = 1 Then
							rsm.Close()
						End If
						mdt1 = "footerdetail"
						p = ""
						mdt = ""
					ElseIf q = 5 Then 
						r = rs_money
						If rsm.State = 1 Then
							rsm.Close()
						End If
						mdt1 = "mjournaldetail"
						p = "Mjournal"
						mdt = ""
					End If
					
					If Not IsNothing(r) Then
						If r.State = 1 Then
							If r.RecordCount > 0 Then
								r.MoveFirst()
							End If
							Do While Not (r.EOF)
								If CDate(r.Fields("mdate").Value) = dt Then
									If r.Fields("pcode").Value = tpcode Then
										'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.rows. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
										Form11.MSHFlexGrid1.rows = Form11.MSHFlexGrid1.rows + 1
										'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
										Form11.MSHFlexGrid1.TextMatrix(I, 0) = Format(dt, "dd/MM/yyyy")
										If q <> 4 Then
											'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
											Form11.MSHFlexGrid1.TextMatrix(I, 2) = mdt & LTrim(r.Fields("mno").Value)
										Else
											'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
											Form11.MSHFlexGrid1.TextMatrix(I, 2) = r.Fields("type").Value & "-" & LTrim(r.Fields("mno").Value)
										End If
										tmno = LTrim(r.Fields("mno").Value)
										If UCase(r.Fields("acctype").Value) = "DR" Then
											If q <> 4 Then
												rsParty = Nothing
												rsParty = New ADODB.Recordset
												rsParty.Open("select " & mdt1 & ".pcode,party.pname as p2str from  " & mdt1 & " inner join party on " & mdt1 & ".pcode = party.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and ucase(acctype) = 'CR' order by autoinc ", con, 3, -1)
											Else
												rsParty = Nothing
												rsParty = New ADODB.Recordset
												rsParty.Open("select " & mdt1 & ".partycode,party.pname as p2str from  " & mdt1 & " inner join party on " & mdt1 & ".partycode = party.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and ucase(acctype) = 'DR' order by autoinc ", con, 3, -1)
											End If
											'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
											Form11.MSHFlexGrid1.TextMatrix(I, 1) = "To " + rsParty.Fields("p2str").Value
											'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
											Form11.MSHFlexGrid1.TextMatrix(I, 4) = ""
											cl = cl + r.Fields("dramount").Value
											'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
											Form11.MSHFlexGrid1.TextMatrix(I, 3) = Format(r.Fields("dramount").Value, "########0.00")
											oval = oval + r.Fields("dramount").Value
										Else
											If UCase(r.Fields("acctype").Value) = "CR" Then
												If q <> 4 Then
													rsParty = Nothing
													rsParty = New ADODB.Recordset
													rsParty.Open("Select " & mdt1 & ".pcode, party.pname as p2str from  " & mdt1 & " inner join party on " & mdt1 & ".pcode = party.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and ucase(acctype) = 'DR' order by autoinc ", con, 3, -1)
												Else
													rsParty = Nothing
													rsParty = New ADODB.Recordset
													rsParty.Open("select " & mdt1 & ".partycode,party.pname as p2str from  " & mdt1 & " inner join party on " & mdt1 & ".partycode = party.pcode where mno ='" & Replace(LTrim(tmno), "'", "''") & "' and ucase(acctype) = 'CR' order by autoinc ", con, 3, -1)
												End If
												'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
												Form11.MSHFlexGrid1.TextMatrix(I, 1) = "By " + rsParty.Fields("p2str").Value
												'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
												Form11.MSHFlexGrid1.TextMatrix(I, 4) = Format(r.Fields("cramount").Value, "########0.00")
												ra = ra + r.Fields("cramount").Value
												'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
												Form11.MSHFlexGrid1.TextMatrix(I, 3) = ""
												oval = oval - r.Fields("cramount").Value
											End If
										End If
										If oval > 0 Then
											'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
											Form11.MSHFlexGrid1.TextMatrix(I, 5) = Format(oval, "########0.00") & " Dr."
										Else
											'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
											Form11.MSHFlexGrid1.TextMatrix(I, 5) = Format(oval * -1, "########0.00") & " Cr."
										End If
										
										If q <> 4 Then
											rsHead = Nothing
											rsHead = New ADODB.Recordset
											rsHead.Open("select " & p & ".* from  " & p & " where mno='" & Replace(LTrim(r.Fields("mno").Value), "'", "''") & "'", con, 3, -1)
											If rsHead.RecordCount > 0 Then
												'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
												Form11.MSHFlexGrid1.TextMatrix(I, 6) = rsHead.Fields("narration").Value
												If rsm.Fields("mop").Value <> "C" Then
													'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
													Form11.MSHFlexGrid1.TextMatrix(I, 8) = "No. " & LTrim(RTrim(rsHead.Fields("mopno").Value)) & " Dt." & Format(rsHead.Fields("mopdate").Value, "dd/MM/yy") & ", " & LTrim(RTrim(rsHead.Fields("moppay").Value)) & ", " & LTrim(RTrim(rsHead.Fields("mopbank").Value)) & " C. Dt." & Format(rsHead.Fields("cleardate").Value, "dd/MM/yy")
												End If
											End If
										Else
											'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
											Form11.MSHFlexGrid1.TextMatrix(I, 6) = r.Fields("remarks").Value
										End If
										I = I + 1
										intrduration = 0
									End If
								End If
								r.MoveNext()
							Loop
						End If
					End If
				Next 
				
				intr = rst1.Fields.Item("interestrate").Value
				
				'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				Form11.MSHFlexGrid1.TextMatrix(I - 1, 7) = rst1.Fields.Item("interestrate").Value
				
				intrduration = intrduration + (oval * intr / 36500)
				cnt = cnt + intrduration
				If intrduration > 0 Then
					'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					Form11.MSHFlexGrid1.TextMatrix(I - 1, 8) = Format(intrduration, "######0.00") & "Dr"
				Else
					'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					Form11.MSHFlexGrid1.TextMatrix(I - 1, 8) = Format(intrduration, "######0.00") & "Cr"
				End If
				
				If oval > 0 Then
					'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					Form11.MSHFlexGrid1.TextMatrix(I - 1, 9) = Format(oval + intrduration, "######0.00") & "Dr"
				Else
					'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					Form11.MSHFlexGrid1.TextMatrix(I - 1, 9) = Format((oval + intrduration) * -1, "######0.00") & "Cr"
				End If
				dt = dt.AddDays(1)
			Loop 
			
			
			'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.rows. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Form11.MSHFlexGrid1.rows = Form11.MSHFlexGrid1.rows + 1
			'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Form11.MSHFlexGrid1.TextMatrix(I, 1) = "Total : "
			'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.row. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Form11.MSHFlexGrid1.row = I
			'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.col. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Form11.MSHFlexGrid1.col = 1
			'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.CellBackColor. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Form11.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
			'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Form11.MSHFlexGrid1.TextMatrix(I, 4) = Format(ra, "########0.00")
			
			'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.row. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Form11.MSHFlexGrid1.row = I
			'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.col. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Form11.MSHFlexGrid1.col = 4
			'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.CellBackColor. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Form11.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
			'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.row. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Form11.MSHFlexGrid1.row = I
			'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.col. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Form11.MSHFlexGrid1.col = 3
			'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.CellBackColor. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Form11.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
			'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Form11.MSHFlexGrid1.TextMatrix(I, 3) = Format(cl, "########0.00")
			
			'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.row. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Form11.MSHFlexGrid1.row = I
			'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.col. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Form11.MSHFlexGrid1.col = 5
			'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.CellBackColor. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Form11.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
			
			If oval > 0 Then
				'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				Form11.MSHFlexGrid1.TextMatrix(I, 5) = Format(oval, "########0.00") & " Dr."
			Else
				'UPGRADE_WARNING: Couldn't resolve default property of object Form11.MSHFlexGrid1.TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				Form11.MSHFlexGrid1.TextMatrix(I, 5) = Format(oval * -1, "########0.00") & " Cr."
			End If
			
			I = I + 1
			If Not IsNothing(rs7) Then
				If rs7.State = 1 Then
					rs7.Close()
					rs7 = Nothing
				End If
			End If
			If Not IsNothing(rs11) Then
				If rs11.State = 1 Then
					rs11.Close()
					rs11 = Nothing
				End If
			End If
			If Not IsNothing(rs33) Then
				If rs33.State = 1 Then
					rs33.Close()
					rs33 = Nothing
				End If
			End If
			If Not IsNothing(rs1) Then
				If rs1.State = 1 Then
					rs1.Close()
					rs1 = Nothing
				End If
			End If
			If Not IsNothing(rs2) Then
				If rs2.State = 1 Then
					rs2.Close()
					rs2 = Nothing
				End If
			End If
			
			If Not IsNothing(rs3) Then
				If rs3.State = 1 Then
					rs3.Close()
					rs3 = Nothing
				End If
			End If
			
			If Not IsNothing(rs22) Then
				If rs22.State = 1 Then
					rs22.Close()
					rs22 = Nothing
				End If
			End If
			
			If Not IsNothing(rsortder) Then
				If rsortder.State = 1 Then
					rsortder.Close()
					rsortder = Nothing
				End If
			End If
			
			If Not IsNothing(rs_moneystr) Then
				If rs_moneystr.State = 1 Then
					rs_moneystr.Close()
					rs_moneystr = Nothing
				End If
			End If
			
			If Not IsNothing(rs_moneystr2) Then
				If rs_moneystr2.State = 1 Then
					rs_moneystr2.Close()
					rsTemp = Nothing
				End If
			End If
			
			If Not IsNothing(rs_money2) Then
				If rs_money2.State = 1 Then
					rs_money2.Close()
					rs_money2 = Nothing
				End If
			End If
			
			If Not IsNothing(rs_money) Then
				If rs_money.State = 1 Then
					rs_money.Close()
					rs_money = Nothing
				End If
			End If
			
			If Not IsNothing(r) Then
				If r.State = 1 Then
					r.Close()
					r = Nothing
				End If
			End If
			
			If Not IsNothing(rs6) Then
				If rs6.State = 1 Then
					rs6.Close()
					rs6 = Nothing
				End If
			End If
			
			If Not IsNothing(rsParty) Then
				If rsParty.State = 1 Then
					rsParty.Close()
					rsParty = Nothing
				End If
			End If
			If Not IsNothing(rsHead) Then
				If rsHead.State = 1 Then
					rsHead.Close()
					rsHead = Nothing
				End If
			End If
			
			rst1.MoveNext()
		Loop 
		
		If con.State = 1 Then
			con.Close()
			con = Nothing
		End If
		
		GroupVLedger = I
		
		PmsUtl.WriteUserlog(Form11.Text, Mid(Form11.Label3.Text, 1, 200), constring, LoginOperator, "", "", "", "", Nothing, 1, 0)
	End Function
	
End Module
