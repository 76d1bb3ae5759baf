' Fills the product-lookup grid on the passed form with the stock batches of the product in its
' txtPno box that have a quantity above zero. It runs a first pass over the stock recordset to
' count rows and size the grid, then builds the headers, with an expiry-date column only when the
' useexpdate parameter is on. A second pass fills one row per batch. It joins product details from
' Mytable8 and takes the sale-rate field named by the party's billingon setting. It also collects
' the schemes that purchasedetail records for the same product and batch.
Option Strict Off
Option Explicit On

Partial Module Module4103
	Public Sub ReplaceOutGridAdd(ByVal form4103 As Object)
		' Any failing step is skipped and the sub carries on, so an unknown field name from
		' billingon, for example, leaves that cell unwritten rather than stopping.
		On Error Resume Next
		Dim autoscm As String = String.Empty
		Dim billon As String = String.Empty
		Dim c As Integer
		Dim co As Integer
		Dim j As Integer
		Dim i As Integer
		Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
		Dim desp As String = String.Empty
		Dim pno As Integer
		Dim k As Integer
		Dim pc As Integer
		Dim pn As String = String.Empty
		Dim sqln As String = String.Empty
		Dim prt As String = String.Empty
		'year1
		pms.Mytable2.Index = "stock1"
		' The index must be set before the party Seek inside the loop, which looks up by party
		' code.
		pms.Mytable3.Index = "party1"
		Dim rs1 As Microsoft.Office.Interop.Access.Dao.Recordset
		Dim pno1 As Integer
		Dim valstr As String = String.Empty
		Dim fieldname(11) As String
		'year1
		pn = form4103.txtParty.Text.Trim()
		' The party code is read only when a party name is entered; otherwise the lookup later
		' seeks code 0.
		pc = 0
		If pn <> "" Then
			pc = Val(form4103.txtPcode.Text)
		End If
		pn = form4103.txtPrd.Text.Trim()
		' An empty product name leaves the grid untouched.
		If pn = "" Then
			Exit Sub
		End If
		pno = Val(form4103.txtPno.Text)
		desp = pn.Trim()
		sqln = "select stock.* from stock where (pno1=" & pno.ToString().Trim() & " and quantity>0)"
		rs = pms.Db.OpenRecordset(sqln, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
		'year1
		If rs.RecordCount > 0 Then
			rs.MoveFirst()
		End If
		co = 0
		Do While Not rs.EOF
			co = co + 1
			rs.MoveNext()
		Loop 
		'year1
		If co = 0 Then
			' With no rows the grid is hidden and focus returns to the product box, though the
			' headers are still rebuilt.
			form4103.Grid1.Visible = False
			form4103.txtPrd.Focus()
		Else
			form4103.Grid1.Visible = True
		End If
		form4103.Grid1.Clear()
		form4103.Grid1.FixedCols = 0
		' Header slots start at index 1, and c ends as the column count. That is 10 columns, or 11
		' with the expiry date, which still fits fieldname(0..11).
		c = 1
		fieldname(c) = "P No."
		c = c + 1
		fieldname(c) = "P Name"
		c = c + 1
		fieldname(c) = "Packing"
		c = c + 1
		If (KbModCommonForAll.GetParameterDataTable("useexpdate", False, 0) = True) Then
			fieldname(c) = "Exp. Date"
			c = c + 1
		End If
		fieldname(c) = pms.batchName
		c = c + 1
		fieldname(c) = "Quantity"
		c = c + 1
		fieldname(c) = "P. Rate"
		c = c + 1
		fieldname(c) = "S. Rate"
		c = c + 1
		fieldname(c) = "M.R.P."
		c = c + 1
		fieldname(c) = "Scheme"
		c = c + 1
		fieldname(c) = "Net Rate"
		form4103.Grid1.set_Cols(c)
		' One header row, one row per counted batch and one spare row.
		form4103.Grid1.Rows = co + 2
		For i = 0 To c - 1
			form4103.Grid1.Col = i
			form4103.Grid1.Row = 0
			form4103.Grid1.Text = fieldname(i + 1)
		Next 
		' Widths and alignments go by position, so they land on different headers depending on
		' whether the expiry column is present.
		form4103.Grid1.set_ColWidth(0, 800)
		form4103.Grid1.set_ColWidth(1, 1200)
		form4103.Grid1.set_ColWidth(2, 1000)
		form4103.Grid1.set_ColWidth(3, 1280)
		form4103.Grid1.set_ColWidth(4, 800)
		form4103.Grid1.set_ColWidth(5, 800)
		form4103.Grid1.set_ColWidth(6, 1000)
		form4103.Grid1.set_ColWidth(7, 1000)
		form4103.Grid1.set_ColWidth(8, 1000)
		form4103.Grid1.set_ColWidth(9, 1000)
		form4103.Grid1.set_ColWidth(10, 1000)
		form4103.Grid1.set_ColAlignment(6, 1)
		form4103.Grid1.set_ColAlignment(7, 1)
		form4103.Grid1.set_ColAlignment(8, 1)
		form4103.Grid1.set_ColAlignment(10, 1)
		' j advances only when a row is written, so a batch with no product match leaves a blank
		' row at the end.
		j = 1
		If rs.RecordCount > 0 Then
			rs.MoveFirst()
		End If
		'year1
		Do While Not rs.EOF
			c = 0
			pms.Mytable8.Seek("=", rs.Fields("pno1").Value)
			Dim qty As Double
			qty = 0
			' A null quantity counts as 0 and is skipped.
			qty = IIf(IsDBNull(rs.Fields("quantity").Value), 0, rs.Fields("quantity").Value)
			If qty > 0 Then
				If pms.Mytable8.NoMatch = False Then
					form4103.Grid1.set_TextMatrix(j, c, rs.Fields("pno1").Value.ToString().Trim())
					c = c + 1
					form4103.Grid1.set_TextMatrix(j, c, pms.Mytable8.Fields("pname").Value)
					c = c + 1
					form4103.Grid1.set_TextMatrix(j, c, pms.Mytable8.Fields("pack1").Value.ToString().Trim() & " X " & pms.Mytable8.Fields("pack2").Value.ToString().Trim())
					c = c + 1
					If (KbModCommonForAll.GetParameterDataTable("useexpdate", False, 0) = True) Then
						If IsDBNull(rs.Fields("expdate").Value) = True Then
							form4103.Grid1.set_TextMatrix(j, c, "")
							c = c + 1
						Else
							form4103.Grid1.set_TextMatrix(j, c, Format(rs.Fields("expdate").Value, If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
							c = c + 1
						End If
					End If
					If IsDBNull(rs.Fields("batchno").Value) = False Then
						form4103.Grid1.set_TextMatrix(j, c, rs.Fields("batchno").Value)
					Else
						form4103.Grid1.set_TextMatrix(j, c, "")
					End If
					c = c + 1
					form4103.Grid1.set_TextMatrix(j, c, Format(Val(rs.Fields("quantity").Value.ToString()), "########0.0##"))
					c = c + 1
					Dim p4 As Double
					p4 = 0
					p4 = IIf(IsDBNull(rs.Fields("PRateWExcise").Value), 0, rs.Fields("PRateWExcise").Value)
					' Uses the excise-inclusive rate when it is positive; otherwise it adds the
					' two parts, so purchaserate 10 and excise 1.5 show 11.5.
					If p4 > 0 Then
						form4103.Grid1.set_TextMatrix(j, c, pms.DecimalUpto24Num(Val(rs.Fields("PRateWExcise").Value.ToString())))
						c = c + 1
					Else
						form4103.Grid1.set_TextMatrix(j, c, pms.DecimalUpto24Num(Val(rs.Fields("purchaserate").Value.ToString()) + Val(rs.Fields("excise").Value.ToString())))
						c = c + 1
					End If
					' The party's billingon text names the stock field shown as S. Rate, so "mrp"
					' shows the mrp field. An unknown party or a null value falls back to
					' salerate.
					pms.Mytable3.Seek("=", pc)
					If pms.Mytable3.NoMatch = False Then
						If pms.Mytable3.Fields("billingon").Value Is System.DBNull.Value Then
							autoscm = "salerate"
						Else
							autoscm = pms.Mytable3.Fields("billingon").Value.ToString().Trim()
						End If
					Else
						autoscm = "salerate"
					End If
					form4103.Grid1.set_TextMatrix(j, c, pms.DecimalUpto24Num(Val(rs.Fields(autoscm).Value.ToString())))
					c = c + 1
					form4103.Grid1.set_TextMatrix(j, c, Format(Val(rs.Fields("mrp").Value.ToString()), "########0.00"))
					c = c + 1
					pno1 = rs.Fields("pno1").Value
					If IsDBNull(rs.Fields("batchno").Value) = False Then
						valstr = rs.Fields("batchno").Value
					Else
						valstr = ""
					End If
					billon = ""
					' Single quotes in the batch number are doubled to keep the SQL literal valid.
					prt = "select scheme from purchasedetail where (pno1=" & pno1.ToString().Trim() & " and batchno='" & valstr.Trim().Replace("'", "''") & "')"
					rs1 = pms.Db.OpenRecordset(prt, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
					If rs1.RecordCount > 0 Then
						rs1.MoveFirst()
					End If
					Do While Not rs1.EOF
						Dim s12 As String
						s12 = String.Empty
						s12 = IIf(IsDBNull(rs1.Fields("scheme").Value) = True, "", rs1.Fields("scheme").Value)
						' Non-empty schemes from every matching purchase line are joined, so
						' "10+1" and "5+1" become "10+1 / 5+1".
						If Len(s12) > 0 Then
							If Len(billon) > 0 Then
								billon = billon + " / " + rs1.Fields("scheme").Value
							Else
								If IsDBNull(rs1.Fields("scheme").Value) = False Then
									billon = rs1.Fields("scheme").Value
								Else
									billon = ""
								End If
							End If
						End If
						rs1.MoveNext()
					Loop 
					form4103.Grid1.set_TextMatrix(j, c, billon)
					c = c + 1
					form4103.Grid1.set_TextMatrix(j, c, pms.DecimalUpto24Num(Val(rs.Fields("netrate").Value.ToString())))
					c = c + 1
					j = j + 1
				End If
			End If
			'year1
			rs.MoveNext()
			If rs.EOF Then Exit Do
		Loop 
		' Selects the first data row, and takes focus only if the grid is shown.
		form4103.Grid1.Col = 0
		form4103.Grid1.Row = 1
		If form4103.Grid1.Visible = True Then
			form4103.Grid1.Focus()
			form4103.Grid1.BringToFront()
		End If

		' Clears the locals and recordset references before the sub returns.
		billon = Nothing
		autoscm = Nothing
		j = 0
		i = 0
		c = 0
		co = 0
		rs = Nothing
		desp = Nothing
		pno = 0
		k = 0
		pc = 0
		pn = Nothing
		'year1
		'UPGRADE_NOTE: Object rs1 may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
		rs1 = Nothing
		pno1 = 0
		valstr = Nothing
		fieldname = Nothing
		sqln = Nothing
		prt = Nothing
	End Sub
End Module
