' Saves a purchase return's line items from the form's grid into PurReturndetail and moves stock
' for rows captioned "Purchase Return". In modify mode it first adds back stock for the saved "F"
' rows, deletes every saved row of that credit number, and stops there when the form is titled
' "Purchase Delete". Each grid row is then written as a new detail row, and "Purchase Return" rows
' take their quantity plus free quantity off the matching product and batch in stock. Sector 5 or
' multi-unit forms finally pass the form's multi-unit table to pmsClsMultiUnit_UC, with 0 on
' Accept and 1 otherwise.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop.Access

Partial Module Module15000
	
	Public Sub PurReturnAdd(ByVal frmpur As Object)
		' Any failing step, such as CDate on an empty expiry cell, is skipped and the routine goes
		' on, so a row can be saved with some fields unset.
		On Error Resume Next
		Dim intstrlen As Integer
		Dim inti As Integer
		Dim intmnlst As Integer
		Dim strsrno2 As String
		Dim a As Object
		Dim b As Object
		Dim prno As Object
		Dim batchn As String = String.Empty
		Dim rssuppcredit As DAO.Recordset
		Dim rsstock2 As DAO.Recordset
		strsrno2 = String.Empty
		
		pms.Mytable3.Index = "party1"
		pms.Mytable8.Index = "product1"
		pms.Mytable2.Index = "stock1"
		If frmpur.Command2.Text = "&Modify" Then
			a = frmpur.Text26.Text
			b = a.Trim()
			
			' Only "F" rows changed stock when they were saved, so only those are restored below.
			rssuppcredit = pms.Db.OpenRecordset("select PurReturndetail.status,PurReturndetail.pno1,PurReturndetail.batchno,PurReturndetail.quantity,PurReturndetail.quantityfree from PurReturndetail where creditno ='" & b.Trim.Replace("'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
			If rssuppcredit.RecordCount > 0 Then
				rssuppcredit.MoveFirst()
				Do While Not rssuppcredit.EOF
					If rssuppcredit.Fields("status").Value = "F" Then
						prno = rssuppcredit.Fields("pno1").Value
						batchn = rssuppcredit.Fields("batchno").Value
						rsstock2 = pms.Db.OpenRecordset("select stock.quantity,stock.quantityfree from stock where pno1 =" & prno.ToString.Trim & " and batchno ='" & batchn.Trim.Replace("'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
						If rsstock2.RecordCount >= 1 Then
							rsstock2.Edit()
							' Adds quantity plus free back to the batch; stock 10 with 3 returned
							' and 1 free becomes 14.
							rsstock2.Fields("quantity").Value = Val(rsstock2.Fields("quantity").Value.ToString) + (Val(rssuppcredit.Fields("quantity").Value.ToString) + Val(rssuppcredit.Fields("quantityfree").Value.ToString))
							rsstock2.Update()
						End If
					End If
					' Every saved row of this credit number is deleted, whatever its status, so
					' the rows written below replace them.
					rssuppcredit.Delete()
					rssuppcredit.MoveNext()
				Loop 
			End If
			' The delete form uses this routine only to undo the old return.
			If frmpur.Text = "Purchase Delete" Then
				Exit Sub
			End If

			
		ElseIf frmpur.Command2.Text = "&Accept" Then 
			' On Accept the credit number is taken from Text26 untrimmed.
			b = frmpur.Text26.Text
		End If
		
		intmnlst = frmpur.ListGrid2.Rows
		Dim rsmelist As Microsoft.Office.Interop.Access.Dao.Recordset = pms.Db.OpenRecordset("select purreturndetail.* from purreturndetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
		For inti = 0 To intmnlst - 1
			Dim k As Integer
			Dim intview As Integer
			rsmelist.AddNew()
			rsmelist.Fields("creditno").Value = b
			frmpur.ListGrid2.Row = inti
			strsrno2 = frmpur.ListGrid2.TextMatrix(inti, 1)
			' A blank column-1 cell skips the rest of the row, including the Update at the end of
			' the loop.
			If strsrno2 = "" Then
				Continue For
			End If
			intstrlen = Len(strsrno2)
			' Finds the last space; the text after it is the product number. "PARACETAMOL 500 42"
			' stops at the space before 42, giving 42. With no space k ends at 0 and the whole
			' text is parsed.
			For k = intstrlen To 1 Step -1
				If Mid(strsrno2, k, 1) = " " Then
					Exit For
				End If
			Next 
			intview = Val(Mid(strsrno2, k + 1, Len(strsrno2)))
			' Status codes: F, B, E, P; any other caption leaves status unset.
			If frmpur.ListGrid2.TextMatrix(inti, 0).Trim() = "Purchase Return" Then
				rsmelist.Fields("status").Value = "F"
			ElseIf frmpur.ListGrid2.TextMatrix(inti, 0).Trim() = "Breakage" Then 
				rsmelist.Fields("status").Value = "B"
			ElseIf frmpur.ListGrid2.TextMatrix(inti, 0).Trim() = "Expired" Then 
				rsmelist.Fields("status").Value = "E"
			ElseIf frmpur.ListGrid2.TextMatrix(inti, 0).Trim() = "Price Diff." Then 
				rsmelist.Fields("status").Value = "P"
			End If
			rsmelist.Fields("pno1").Value = intview 'serial no column
			rsmelist.Fields("batchno").Value = frmpur.ListGrid2.TextMatrix(inti, 2)
			rsmelist.Fields("mrp").Value = Format(Val(frmpur.ListGrid2.TextMatrix(inti, 3)), "########0.00")
			rsmelist.Fields("quantity").Value = Val(frmpur.ListGrid2.TextMatrix(inti, 4))
			rsmelist.Fields("quantityfree").Value = Val(frmpur.ListGrid2.TextMatrix(inti, 5))
			rsmelist.Fields("scheme").Value = frmpur.ListGrid2.TextMatrix(inti, 6)
			rsmelist.Fields("rate1").Value = Format(Val(frmpur.ListGrid2.TextMatrix(inti, 7)), "#########0.00")
			rsmelist.Fields("discountper").Value = Format(Val(frmpur.ListGrid2.TextMatrix(inti, 8)), "#####0.00")
			rsmelist.Fields("amount").Value = Format(Val(frmpur.ListGrid2.TextMatrix(inti, 9)), "########0.00")
			rsmelist.Fields("rate2").Value = Format(Val(frmpur.ListGrid2.TextMatrix(inti, 10)), "########0.00")
			' The expiry is stored as dd/MM/yyyy or MM/yyyy, depending on the date setting.
			rsmelist.Fields("expdate").Value = Format(CDate(frmpur.ListGrid2.TextMatrix(inti, 11)), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
			rsmelist.Fields("taxtype").Value = frmpur.ListGrid2.TextMatrix(inti, 12)
			rsmelist.Fields("batchtoprint").Value = frmpur.ListGrid2.TextMatrix(inti, 13)
			rsmelist.Fields("godownname").Value = frmpur.ListGrid2.TextMatrix(inti, 14) 'godown
			rsmelist.Fields("taxamount").Value = Format(Val(frmpur.ListGrid2.TextMatrix(inti, 15)), "########0.00")
			rsmelist.Fields("packing").Value = frmpur.ListGrid2.TextMatrix(inti, 16)
			'packing
			rsmelist.Fields("discount").Value = Val(frmpur.ListGrid2.TextMatrix(inti, 17))
			rsmelist.Fields("productpos").Value = Val(frmpur.ListGrid2.TextMatrix(inti, 18))
			' Column 0 is compared untrimmed here, unlike the status test above.
			If frmpur.ListGrid2.TextMatrix(inti, 0) = "Purchase Return" Then
				prno = intview
				batchn = frmpur.ListGrid2.TextMatrix(inti, 2)
				rsstock2 = pms.Db.OpenRecordset("select stock.quantity from stock where pno1 =" & prno.ToString.Trim & " and batchno ='" & batchn.Trim.Replace("'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
				If rsstock2.RecordCount > 0 Then
					rsstock2.Edit()
					' Mirrors the restore above; stock 14 less 3 returned and 1 free gives 10.
					rsstock2.Fields("quantity").Value = rsstock2.Fields("quantity").Value - (Val(frmpur.ListGrid2.TextMatrix(inti, 4)) + Val(frmpur.ListGrid2.TextMatrix(inti, 5)))
					rsstock2.Update()
				End If
			End If
			rsmelist.Update()
		Next
		' Or evaluates both conditions.
		If pms.sectorId = 5 Or frmpur.useMultiUnit = 1 Then
			Dim objMultiUnit As New pmsClsMultiUnit_UC
			If frmpur.Command2.Text = "&Accept" Then
				objMultiUnit.dmAcceptMultiUnit(frmpur.dtMUnitPUR_f5, frmpur.Text26.Text, 0, 2102, 1, False)
			Else
				objMultiUnit.dmAcceptMultiUnit(frmpur.dtMUnitPUR_f5, frmpur.Text26.Text, 1, 2102, 1, False)
			End If
		End If
		' Clears the product position box used when adding products.
		frmpur.txtProdPosReturn.Text = "" 'fro calculator add product Pos.
	End Sub
	
End Module
