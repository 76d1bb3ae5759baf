' Saves the edits made in the selected row of a form's product grid back to the matching Product
' record. The product number is read from column 13 of the current grid row and matched against
' the numeric value of Pno1. Each grid column is then copied into its own field of the record
' found. The change is written, and the web-sync routine is told about that product. The caller
' passes a form that has MSHFlexGrid1 with the row to save selected, and pms.G_Con is used as the
' open connection.
Imports ADODB
Partial Module SK_ModProdStockOpening
	Public Sub RK_ModifyProductNo(ByRef rKFrm As Object)
		' A failing statement is skipped and the sub carries on with the next one. So a bad value
		' in one column leaves that field unchanged while the other columns are still copied, and
		' no error reaches the caller.
		On Error GoTo ErrHandler
		' In VB.NET all three of these are Integer, so the column-13 text is turned into a whole
		' number when it is read.
		Dim PPno, Cnt, x As Integer
		Dim SqlStr As String = String.Empty
		Dim Ors As ADODB.Recordset
		With rKFrm
			x = .MSHFlexGrid1.Row
			PPno = .MSHFlexGrid1.TextMatrix(x, 13)
			Ors = New ADODB.Recordset
			' The match is on the numeric value of Pno1, so a stored "007" matches a grid value of
			' 7.
			SqlStr = "Select * From Product Where Val(Pno1) = '" & PPno & "'"
			Ors.Open(SqlStr, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
			Cnt = Ors.RecordCount
			' When nothing matches, nothing is written and the web-sync call is skipped. When
			' several records match, only the first one is changed.
			If Cnt > 0 Then
				' Text columns all follow this pattern: the trimmed text is stored, and a blank
				' cell stores NULL rather than an empty string.
				If .MSHFlexGrid1.TextMatrix(x, 1).ToString.Trim <> "" Then
					Ors.Fields("Pno").Value = .MSHFlexGrid1.TextMatrix(x, 1).ToString.Trim
				Else
					Ors.Fields("Pno").Value = DBNull.Value
				End If
				If .MSHFlexGrid1.TextMatrix(x, 0).ToString.Trim <> "" Then
					Ors.Fields("Pname").Value = .MSHFlexGrid1.TextMatrix(x, 0).ToString.Trim
				Else
					Ors.Fields("Pname").Value = DBNull.Value
				End If
				' Numeric columns go through Val, which reads the leading number and gives 0 for a
				' blank cell, so "12.5 kg" is stored as 12.5.
				Ors.Fields("Unit").Value = Val(.MSHFlexGrid1.TextMatrix(x, 15))
				If .MSHFlexGrid1.TextMatrix(x, 11).ToString.Trim <> "" Then
					Ors.Fields("Groupname").Value = .MSHFlexGrid1.TextMatrix(x, 11).ToString.Trim
				Else
					Ors.Fields("Groupname").Value = DBNull.Value
				End If
				Ors.Fields("Company").Value = Val(.MSHFlexGrid1.TextMatrix(x, 14))
				Ors.Fields("Pack1").Value = Val(.MSHFlexGrid1.TextMatrix(x, 2))
				Ors.Fields("Pack2").Value = Val(.MSHFlexGrid1.TextMatrix(x, 3))
				If .MSHFlexGrid1.TextMatrix(x, 6).ToString.Trim <> "" Then
					Ors.Fields("Rack").Value = .MSHFlexGrid1.TextMatrix(x, 6).ToString.Trim
				Else
					Ors.Fields("Rack").Value = DBNull.Value
				End If
				Ors.Fields("Minimum").Value = Val(.MSHFlexGrid1.TextMatrix(x, 7))
				Ors.Fields("Maximum").Value = Val(.MSHFlexGrid1.TextMatrix(x, 8))
				If .MSHFlexGrid1.TextMatrix(x, 9).ToString.Trim <> "" Then
					Ors.Fields("PURCHASETAX").Value = .MSHFlexGrid1.TextMatrix(x, 9).ToString.Trim
				Else
					Ors.Fields("PURCHASETAX").Value = DBNull.Value
				End If
				If .MSHFlexGrid1.TextMatrix(x, 10).ToString.Trim <> "" Then
					Ors.Fields("SALETAX").Value = .MSHFlexGrid1.TextMatrix(x, 10).ToString.Trim
				Else
					Ors.Fields("SALETAX").Value = DBNull.Value
				End If
				Ors.Fields("noofcase").Value = Val(.MSHFlexGrid1.TextMatrix(x, 16))
				Ors.Fields("packing").Value = Val(.MSHFlexGrid1.TextMatrix(x, 17))
				Ors.Fields("dpack").Value = Val(.MSHFlexGrid1.TextMatrix(x, 18))
				Ors.Fields("loose").Value = Val(.MSHFlexGrid1.TextMatrix(x, 19))
				If .MSHFlexGrid1.TextMatrix(x, 20).ToString.Trim <> "" Then
					Ors.Fields("ProdPack").Value = .MSHFlexGrid1.TextMatrix(x, 20).ToString.Trim
				Else
					Ors.Fields("ProdPack").Value = DBNull.Value
				End If
				If .MSHFlexGrid1.TextMatrix(x, 21).ToString.Trim <> "" Then
					Ors.Fields("producttype").Value = .MSHFlexGrid1.TextMatrix(x, 21).ToString.Trim
				Else
					Ors.Fields("producttype").Value = DBNull.Value
				End If
				If .MSHFlexGrid1.TextMatrix(x, 22).ToString.Trim <> "" Then
					Ors.Fields("TinTax").Value = .MSHFlexGrid1.TextMatrix(x, 22).ToString.Trim
				Else
					Ors.Fields("TinTax").Value = DBNull.Value
				End If
				If .MSHFlexGrid1.TextMatrix(x, 23).ToString.Trim <> "" Then
					Ors.Fields("TINTAXRETAIL").Value = .MSHFlexGrid1.TextMatrix(x, 23).ToString.Trim
				Else
					Ors.Fields("TINTAXRETAIL").Value = DBNull.Value
				End If
				If .MSHFlexGrid1.TextMatrix(x, 24).ToString.Trim <> "" Then
					Ors.Fields("ToutTax").Value = .MSHFlexGrid1.TextMatrix(x, 24).ToString.Trim
				Else
					Ors.Fields("ToutTax").Value = DBNull.Value
				End If
				If .MSHFlexGrid1.TextMatrix(x, 25).ToString.Trim <> "" Then
					Ors.Fields("TOUTTAXRETAIL").Value = .MSHFlexGrid1.TextMatrix(x, 25).ToString.Trim
				Else
					Ors.Fields("TOUTTAXRETAIL").Value = DBNull.Value
				End If
				If .MSHFlexGrid1.TextMatrix(x, 26).ToString.Trim <> "" Then
					Ors.Fields("PURTAXRETAIL").Value = .MSHFlexGrid1.TextMatrix(x, 26).ToString.Trim
				Else
					Ors.Fields("PURTAXRETAIL").Value = DBNull.Value
				End If
				If .MSHFlexGrid1.TextMatrix(x, 27).ToString.Trim <> "" Then
					Ors.Fields("SaleTaxRetail").Value = .MSHFlexGrid1.TextMatrix(x, 27)
				Else
					Ors.Fields("SaleTaxRetail").Value = DBNull.Value
				End If
				' The category text is compared in upper case, so "nil rated" gives 2. A blank
				' cell defaults to 1, and any other text leaves the stored category as it was.
				If .MSHFlexGrid1.TextMatrix(x, 28).ToString.Trim.ToUpper = "GST APPLICABLE" Then
					Ors.Fields("gstProdCategory").Value = 1
				ElseIf .MSHFlexGrid1.TextMatrix(x, 28).ToString.Trim.ToUpper = "NIL RATED" Then
					Ors.Fields("gstProdCategory").Value = 2
				ElseIf .MSHFlexGrid1.TextMatrix(x, 28).ToString.Trim.ToUpper = "EXEMPTED" Then
					Ors.Fields("gstProdCategory").Value = 3
				ElseIf .MSHFlexGrid1.TextMatrix(x, 28).ToString.Trim.ToUpper = "NON GST" Then
					Ors.Fields("gstProdCategory").Value = 4
				ElseIf .MSHFlexGrid1.TextMatrix(x, 28).ToString.Trim.ToUpper = "ZERO RATED" Then
					Ors.Fields("gstProdCategory").Value = 5
				Else
					If .MSHFlexGrid1.TextMatrix(x, 28).ToString.Trim = "" Then
						Ors.Fields("gstProdCategory").Value = 1
					End If
				End If
				If .MSHFlexGrid1.TextMatrix(x, 30).ToString.Trim <> "" Then
					Ors.Fields("Level4no").Value = Val(.MSHFlexGrid1.TextMatrix(x, 30))
				Else
					Ors.Fields("Level4no").Value = 0
				End If
				Ors.Fields("showonline").Value = Val(.MSHFlexGrid1.TextMatrix(x, 32).ToString)
				If .MSHFlexGrid1.TextMatrix(x, 33).ToString.Trim <> "" Then
					Ors.Fields("Mfg").Value = .MSHFlexGrid1.TextMatrix(x, 33).ToString.Trim
				Else
					Ors.Fields("Mfg").Value = DBNull.Value
				End If
				If .MSHFlexGrid1.TextMatrix(x, 34).ToString.Trim <> "" Then
					Ors.Fields("Getup").Value = .MSHFlexGrid1.TextMatrix(x, 34).ToString.Trim
				Else
					Ors.Fields("Getup").Value = DBNull.Value
				End If
				' Writes the changes of the current record only, through the recordset's batch
				' update.
				Ors.UpdateBatch(AffectEnum.adAffectCurrent)
				Ors.UpdateBatch(AffectEnum.adAffectCurrent)
				' Reached only after a matching record was found and updated, and passes the
				' column-13 product number.
				Call AutoExport.dmDeleteModifiedCodeFromXml_WebSync(PPno, "product")
			End If
			' The recordset is closed whether or not a record matched.
			If Not Ors Is Nothing Then Ors.Close()
		End With
		Cnt = Nothing
		PPno = Nothing
		x = Nothing
		Ors = Nothing
		Exit Sub
ErrHandler:
		Resume Next
	End Sub
End Module
