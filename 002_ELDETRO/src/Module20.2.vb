' Saves a product master record from a Form4 screen and keeps the related tables in step with it:
' compositions, level links, opening stock per batch, running stock, godown stock and quantity
' billing bands. The mode comes from pms.Menu4, which the caller sets before the call. With 501 a
' new product row is appended, with 502 the existing row matching the number in Text7 is edited,
' and with 503 that row is deleted. Edit and delete first take the product's old opening
' quantities out of stock and godown stock and remove the old opening rows. An edit then writes
' the grid rows back, so an unchanged edit leaves stock totals where they were. State is shared
' through pms: the DAO tables Mytable8 (product), Mytable311 (composition), Mytable319 (opening)
' and Mytable2 (stock), the DAO database Db and the ADO connection G_Con.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Word
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.Office.Interop.Excel
Imports pmsCommonNet4v2

Imports pmsEInvoice3
Imports pmsCommonNet4v2.pmsCommon

Partial Module Module20

	''' <summary>
	''' The mode is read from pms.Menu4, not passed in. Every value comes from rKfrm controls, and
	''' the product number pno1 is taken from rKfrm.Text7 in all three modes. userLogProduct is
	''' replaced with a new list that gets one entry for each opening batch written.
	''' </summary>
	Public Sub ProductAdd(ByVal rKfrm As Form4, Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)
		' Any failing statement is skipped and the next one runs. This covers bad SQL, a missing
		' field, a failed date conversion and a Nothing grid cell. A save can therefore end with
		' some writes missing and no message shown, so every guard here must be an explicit If.
		On Error Resume Next

		Dim ccntr, pcntr As Integer
		Dim pno1 As Integer
		Dim sql, sql2, sqlProdCompDel, sql22 As String
		Dim i, jj, j As Integer

		Dim qty2 As Double
		Dim batchno2 As String
		Dim sql3 As String


		Dim rx As Microsoft.Office.Interop.Access.Dao.Recordset
		Dim sqlELC As String


		' This status letter goes into every log entry: "M" when editing (502) and "N" otherwise.
		Dim uStockStatus As String = If(pms.Menu4 = 502, "M", "N")
		Dim del As Integer = 0



		' Deletes (503) do not create the image folder; the delete branch removes the product
		' photograph instead.
		If pms.Menu4 = 503 Then
			'do nothing
		Else
			Call RkCreatFolderForProductImage(rKfrm, "")
		End If

		' Add mode positions the DAO table with MoveLast and then opens an AddNew buffer. The new
		' key is taken as is from Text7.
		If pms.Menu4 = 501 Then
			If pms.Mytable8.RecordCount > 0 Then pms.Mytable8.MoveLast()
			pms.Mytable8.AddNew()
			pno1 = Val(rKfrm.Text7.Text)
			pms.Mytable8.Fields("pno1").Value = Val(rKfrm.Text7.Text)
		ElseIf pms.Menu4 = 502 Then

			Call asProductPartyModifyCounter("PRODUCT", False)

			pno1 = Val(rKfrm.Text7.Text)
			' When Check6 is ticked and RkCheckPnoNoMendatry returns 2, a blank code is filled
			' from pno1 padded to eight digits, so 42 becomes "00000042". Further down, this text
			' is what ends up in the pno field.
			If rKfrm.Check6.Checked Then
				If RkCheckPnoNoMendatry() = 2 Then
					If rKfrm.txtCode.Text.Trim = "" Then rKfrm.txtCode.Text = Format(pno1, "00000000")
				End If
			End If

			' The Seek on index Product1 makes the matching row current so that Edit below targets
			' it. If no row matches, the sub exits before anything is written.
			pms.Mytable8.Index = "Product1"
			pms.Mytable8.Seek("=", pno1)
			If pms.Mytable8.NoMatch = False Then
				' Old compositions are removed because every dgComposition row is inserted again
				' after the product Update.
				sqlProdCompDel = "delete * from prodcompdetail where pno=" & pno1
				pms.Db.Execute(sqlProdCompDel)


				' Each old opening row's quantity plus free quantity is subtracted from stock for
				' the same product and batch. It is also taken out of godown stock (mode 2) when a
				' godown is named. The grid rows are added back later, so this step keeps an edit
				' from counting opening stock twice. For example, with stock at 50 and an opening
				' row of 10 plus 2 free, stock drops to 38, and re-adding the same grid row brings
				' it back to 50.
				sql2 = "select batchno,pno1,quantity,quantityfree,godownname from prodstockopening where pno1 = " & pno1
				rx = pms.Db.OpenRecordset(sql2, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
				If rx.RecordCount > 0 Then rx.MoveFirst()
				Do While rx.EOF = False
					' A Null batch becomes "" so the SQL matches a blank batch and the Trim and
					' Replace calls have a string to work on.
					If IsDBNull(rx.Fields("batchno").Value) Then
						batchno2 = ""
					Else
						batchno2 = rx.Fields("batchno").Value
					End If
					' pno1 is reassigned from the row, but the query is filtered on pno1, so the
					' value does not change.
					pno1 = rx.Fields("pno1").Value
					qty2 = rx.Fields("quantity").Value + rx.Fields("quantityfree").Value
					' Single quotes in the batch are doubled so the SQL literal stays well formed.
					sql3 = "update stock set quantity=quantity-" & qty2 & " where pno1=" & pno1 & " and batchno='" & batchno2.Trim.Replace("'", "''") & "'"
					pms.Db.Execute(sql3)

					If Trim(rx.Fields("godownname").Value.ToString) <> "" Then
						PmsUtl.asUpdateGodownStockFromInvoice(rx.Fields("godownname").Value.ToString.Trim, pno1, batchno2.Trim, qty2, 2, 0, "")
					End If
					rx.MoveNext()
				Loop

				sqlProdCompDel = "delete * from prodstockopening where pno1=" & pno1
				pms.Db.Execute(sqlProdCompDel)


				' Edit opens the found row for changes. The field writes below fill it and nothing
				' is stored until Update.
				pms.Mytable8.Edit()
			Else
				Exit Sub
			End If


			Call AutoExport.dmDeleteModifiedCodeFromXml_WebSync(pno1.ToString, "product")

		ElseIf pms.Menu4 = 503 Then

			' In delete mode the photograph is removed first, before the product row is looked up.
			call RkDeleteProductPhotographProductImg(rKfrm)

			pno1 = Val(rKfrm.Text7.Text)

			pms.Mytable8.Index = "Product1"
			pms.Mytable8.Seek("=", pno1)
			' Delete repeats the edit path's stock reversal. It then also clears the billing
			' bands, deletes the product row, refreshes the selection list with code 2 and exits,
			' so none of the field writes below run.
			If pms.Mytable8.NoMatch = False Then


				sqlProdCompDel = "delete * from prodcompdetail where pno=" & pno1
				pms.Db.Execute(sqlProdCompDel)

				sql2 = "select batchno,pno1,quantity,quantityfree,godownname from prodstockopening where pno1 = " & pno1
				rx = pms.Db.OpenRecordset(sql2, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
				If rx.RecordCount > 0 Then rx.MoveFirst()
				Do While rx.EOF = False
					If IsDBNull(rx.Fields("batchno").Value) Then
						batchno2 = ""
					Else
						batchno2 = rx.Fields("batchno").Value
					End If
					pno1 = rx.Fields("pno1").Value
					qty2 = rx.Fields("quantity").Value + rx.Fields("quantityfree").Value
					sql3 = "update stock set quantity=quantity-" & qty2 & " where pno1=" & pno1 & " and batchno='" & batchno2.Trim.Replace("'", "''") & "'"
					pms.Db.Execute(sql3)
					If Trim(rx.Fields("godownname").Value.ToString) <> "" Then
						PmsUtl.asUpdateGodownStockFromInvoice(rx.Fields("godownname").Value.ToString.Trim, pno1, batchno2.Trim, qty2, 2, 0, "")
					End If
					rx.MoveNext()
				Loop

				sqlProdCompDel = "delete * from prodstockopening where pno1=" & pno1
				pms.Db.Execute(sqlProdCompDel)
				sqlProdCompDel = "delete * from ProductBillingOn where pno1=" & pno1
				pms.Db.Execute(sqlProdCompDel)

				' Delete removes the row the Seek above made current.
				pms.Mytable8.Delete()

				Call Sk_RefreshProdSelRsd(pno1, 2)
				Exit Sub

			Else
				Exit Sub
			End If

		End If


		' From here on, both add and edit fill the current buffer (AddNew or Edit). Nothing
		' reaches the table until Update.
		pms.Mytable8.Fields("PPlan").Value = rKfrm.TextPPlan.Text.Trim
		pms.Mytable8.Fields("SPlan").Value = rKfrm._txtsubgroup_2.Text.Trim
		pms.Mytable8.Fields("SALERATECHARGE").Value = Val(rKfrm._txtchargeValue_0.Text)
		pms.Mytable8.Fields("SALECONDITION").Value = rKfrm._txtchargeValue_1.Text.Trim
		pms.Mytable8.Fields("STAXCHARGEWISE").Value = rKfrm._txtchargeValue_2.Text.Trim
		pms.Mytable8.Fields("STAXRETAILCHARGEWISE").Value = rKfrm._txtchargeValue_3.Text.Trim

		pms.Mytable8.Fields("getup").Value = rKfrm.TxtProdGetup.Text
		pms.Mytable8.Fields("ProductGrading").Value = rKfrm.txtPGrading.Text
		pms.Mytable8.Fields("Potancil").Value = rKfrm.TxtPotancil.Text
		pms.Mytable8.Fields("groupname").Value = rKfrm.txtGroupName.Text.Trim

		pms.Mytable8.Fields("Cspoint").Value = Val(rKfrm.txtcspoint.Text)
		' The group is looked up by name. When a [group] row matches, its gno is copied into
		' txtgno. When none matches, txtgno keeps its previous contents, and that value is what is
		' stored in gno.
		Dim gno1 As Integer = 0
		Dim rsP As ADODB.Recordset
		Dim siP As Integer
		rsP = New ADODB.Recordset
		Dim groupName1, sqlP As String
		groupName1 = rKfrm.txtGroupName.Text
		' Quotes in the group name are doubled so names with apostrophes still match.
		sqlP = "Select gno,groupname From [group] where groupname='" & groupName1.Replace("'", "''") & "'"
		rsP.Open(sqlP, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
		siP = rsP.RecordCount
		If siP > 0 Then
			gno1 = rsP.Fields("gno").Value
			rKfrm.txtgno.Text = gno1
		End If
		rsP.Close()

		pms.Mytable8.Fields("gno").Value = rKfrm.txtgno.Text


		' Each check box is stored as a 1/0 flag.
		If rKfrm.ChkLoose.Checked = True Then
			pms.Mytable8.Fields("Loose").Value = 1
		Else
			pms.Mytable8.Fields("Loose").Value = 0
		End If

		If rKfrm.Chkdeemedexport.Checked = True Then
			pms.Mytable8.Fields("DEEMEDEXPORT").Value = 1
		Else
			pms.Mytable8.Fields("DEEMEDEXPORT").Value = 0
		End If

		If rKfrm.ChkNoDisPrd.Checked = True Then
			pms.Mytable8.Fields("NoDiscount").Value = 1
		Else
			pms.Mytable8.Fields("NoDiscount").Value = 0
		End If

		' The comparison is case-insensitive, so "itc eligible" also maps to 1. Any other text,
		' including blank, stores 0.
		Select Case rKfrm.txtITC.Text.Trim.ToUpper
			Case "ITC ELIGIBLE"
				pms.Mytable8.Fields("ITC").Value = 1
			Case "ITC NOT ELIGIBLE"
				pms.Mytable8.Fields("ITC").Value = 2
			Case Else
				pms.Mytable8.Fields("ITC").Value = 0
		End Select

		' Status follows the same pattern: CONTINUE gives 1, DIS CONTINUE gives 2, and anything
		' else gives 0.
		Select Case rKfrm.Txtstatus(0).Text.Trim.ToUpper
			Case "CONTINUE"
				pms.Mytable8.Fields("status").Value = 1
			Case "DIS CONTINUE"
				pms.Mytable8.Fields("status").Value = 2
			Case Else
				pms.Mytable8.Fields("status").Value = 0
		End Select

		pms.Mytable8.Fields("Level4no").Value = Val(rKfrm.txtsubgroup(1).Text)

		Dim sqlUpdateLP, sqlLP, sqlins As String

		sqlUpdateLP = String.Empty
		sqlLP = String.Empty
		Dim SubgroupOld As String = rKfrm.txtSubGroupNoOld.Text

		' The LevelProducts link follows the subgroup change. If the new subgroup is 0 and the old
		' one was above 0, the link is deleted. If both are non-zero, the link is retargeted. If
		' the new one is non-zero and the old one was 0, a link is inserted. If both are 0,
		' nothing happens. For example, old 4 and new 7 turns row (pno1,4) into (pno1,7).
		If Val(rKfrm.txtsubgroup(1).Text) = 0 Then
			If Val(SubgroupOld) > 0 Then
				sqlLP = "delete * from LevelProducts  Where Pno1=" & Val(rKfrm.Text7.Text) & " and Levelno=" & Val(SubgroupOld)
				pmsCommon.pmsRunQuery(sqlLP)
			End If
		Else
			If Val(SubgroupOld) > 0 Then
				sqlLP = "update LevelProducts set Levelno =" & Val(rKfrm.txtsubgroup(1).Text) & " Where Pno1=" & Val(rKfrm.Text7.Text) & " and Levelno=" & Val(SubgroupOld)
				pmsCommon.pmsRunQuery(sqlLP)
			Else
				' The INSERT names no columns, so it depends on LevelProducts having exactly two
				' columns in the order product number, level number.
				sqlins = "INSERT INTO LevelProducts Values(" & Val(rKfrm.Text7.Text) & "," & Val(rKfrm.txtsubgroup(1).Text) & ")"
				pmsCommon.pmsRunQuery(sqlins)
			End If
		End If


		' GOODS gives G, SERVICE gives S and blank gives G. Any other non-blank text leaves the
		' producttype field untouched.
		Select Case rKfrm.txtproducttype.Text.Trim.ToUpper
			Case "GOODS"
				pms.Mytable8.Fields("producttype").Value = "G"
			Case "SERVICE"
				pms.Mytable8.Fields("producttype").Value = "S"
			Case Else
				If rKfrm.txtproducttype.Text.Trim.ToUpper = "" Then
					pms.Mytable8.Fields("producttype").Value = "G"
				End If
		End Select

		' The categories map to 1 through 5, and blank defaults to 1. Unknown non-blank text
		' leaves gstProdCategory untouched.
		Select Case rKfrm.txtProdCategory.Text.Trim.ToUpper
			Case "GST APPLICABLE"
				pms.Mytable8.Fields("gstProdCategory").Value = 1
			Case "NIL RATED"
				pms.Mytable8.Fields("gstProdCategory").Value = 2
			Case "EXEMPTED"
				pms.Mytable8.Fields("gstProdCategory").Value = 3
			Case "NON GST"
				pms.Mytable8.Fields("gstProdCategory").Value = 4
			Case "ZERO RATED"
				pms.Mytable8.Fields("gstProdCategory").Value = 5
			Case Else
				If rKfrm.txtProdCategory.Text.Trim.ToUpper = "" Then
					pms.Mytable8.Fields("gstProdCategory").Value = 1
				End If
		End Select


		' pno is set here from Text1 and set again from txtCode further down. The later txtCode
		' value is the one Update stores.
		pms.Mytable8.Fields("pno").Value = rKfrm.Text1.Text
		pms.Mytable8.Fields("pname").Value = rKfrm.Text2.Text.Trim
		' A non-blank Text33 wins. Otherwise the print name is cleared only when Textprddetail is
		' blank. If Textprddetail has text and Text33 is blank, the field keeps its earlier value.
		If rKfrm.Textprddetail.Text.Trim = "" Then
			pms.Mytable8.Fields("productprintname").Value = rKfrm.Textprddetail.Text.Trim
		End If
		If rKfrm.Text33.Text.Trim <> "" Then
			pms.Mytable8.Fields("productprintname").Value = rKfrm.Text33.Text.Trim
		End If
		' Val reads the leading number, so "12.5abc" gives 12.5 and "" gives 0. Format with an
		' empty format string turns that number into general text.
		pms.Mytable8.Fields("purchaserate").Value = Format(Val(rKfrm.Text4.Text), "")
		pms.Mytable8.Fields("salerate").Value = Format(Val(rKfrm.Text8.Text), "")
		pms.Mytable8.Fields("instrate").Value = Format(Val(rKfrm.Text14.Text), "")
		pms.Mytable8.Fields("msrrate").Value = Format(Val(rKfrm.Text3.Text), "")
		pms.Mytable8.Fields("traderate").Value = Format(Val(rKfrm.Text30.Text), "")
		' The MRP keeps two decimals, so 12.5 is stored as "12.50".
		pms.Mytable8.Fields("mrp").Value = Format(Val(rKfrm.Text9.Text), "########0.00")
		pms.Mytable8.Fields("MBatch").Value = rKfrm.Combo18.Text


		i = Val(rKfrm.TextBox1.Text)
		pms.Mytable8.Fields("company").Value = i
		pms.Mytable8.Fields("pack1").Value = Val(rKfrm.Text5.Text)
		pms.Mytable8.Fields("pack2").Value = Val(rKfrm.Text6.Text)
		pms.Mytable8.Fields("noofcase").Value = RkParseProductDecimal(rKfrm.Text32.Text)
		pms.Mytable8.Fields("packing").Value = Val(rKfrm.Text52.Text)
		' kotmaster keeps between two and six decimals: 3 becomes "3.00" and 1.2345678 becomes
		' "1.234568". pmargin keeps between two and four.
		pms.Mytable8.Fields("kotmaster").Value = Format(Val(rKfrm.Text41.Text), "#########0.00####")
		pms.Mytable8.Fields("pmargin").Value = Format(Val(rKfrm.Text42.Text), "#########0.00##")
		pms.Mytable8.Fields("dpack").Value = RkParseProductDecimal(rKfrm.Text36.Text)
		pms.Mytable8.Fields("rack").Value = rKfrm.Text34.Text
		pms.Mytable8.Fields("average").Value = Val(rKfrm.Text47.Text)

		' A blank masked date stores Nothing. The same rule is used for each optional date below.
		If DateFormatDll.Module1.IsMaskDateBlank(rKfrm.Text101) Then
			pms.Mytable8.Fields("averagefromdate").Value = Nothing
		Else
			pms.Mytable8.Fields("averagefromdate").Value = CDate(rKfrm.Text101.Text)
		End If

		If DateFormatDll.Module1.IsMaskDateBlank(rKfrm.Text60) Then
			' A blank entry date defaults to today. Formatting Now as text and converting it back
			' drops the time of day.
			pms.Mytable8.Fields("edate").Value = CDate(Format(Now, "dd/MM/yyyy"))
		Else
			pms.Mytable8.Fields("edate").Value = CDate(rKfrm.Text60.Text)
		End If

		If DateFormatDll.Module1.IsMaskDateBlank(rKfrm.Text102) Then
			pms.Mytable8.Fields("averagetodate").Value = Nothing
		Else
			pms.Mytable8.Fields("averagetodate").Value = CDate(rKfrm.Text102.Text)
		End If
		pms.Mytable8.Fields("minimum").Value = Val(rKfrm.Text10.Text)
		pms.Mytable8.Fields("commission").Value = Val(rKfrm.Text51.Text)
		pms.Mytable8.Fields("pno").Value = rKfrm.txtCode.Text.Trim
		pms.Mytable8.Fields("prodpack").Value = rKfrm.Text38.Text.Trim

		If DateFormatDll.Module1.IsMaskDateBlank(rKfrm.Text16) Then
			pms.Mytable8.Fields("minimumdatefrom").Value = Nothing
		Else
			pms.Mytable8.Fields("minimumdatefrom").Value = CDate(rKfrm.Text16.Text)
		End If

		If DateFormatDll.Module1.IsMaskDateBlank(rKfrm.Text19) Then
			pms.Mytable8.Fields("minimumdateto").Value = Nothing
		Else
			pms.Mytable8.Fields("minimumdateto").Value = CDate(rKfrm.Text19.Text)
		End If
		pms.Mytable8.Fields("maximum").Value = Val(rKfrm.Text11.Text)
		pms.Mytable8.Fields("weight").Value = RkParseProductDecimal(rKfrm.Text40.Text)

		If DateFormatDll.Module1.IsMaskDateBlank(rKfrm.Text17) Then
			pms.Mytable8.Fields("maximumdatefrom").Value = Nothing
		Else
			pms.Mytable8.Fields("maximumdatefrom").Value = CDate(rKfrm.Text17.Text)
		End If
		If DateFormatDll.Module1.IsMaskDateBlank(rKfrm.Text18) Then
			pms.Mytable8.Fields("maximumdateto").Value = Nothing
		Else
			pms.Mytable8.Fields("maximumdateto").Value = CDate(rKfrm.Text18.Text)
		End If
		pms.Mytable8.Fields("less").Value = Val(rKfrm.Text13.Text)
		pms.Mytable8.Fields("discount2").Value = Val(rKfrm.Text43.Text)
		pms.Mytable8.Fields("saletax").Value = rKfrm.Combo7.Text
		pms.Mytable8.Fields("sampletax").Value = rKfrm.txtTaxSample.Text
		pms.Mytable8.Fields("saletaxRetail").Value = rKfrm.Combo16.Text

		pms.Mytable8.Fields("touttax").Value = rKfrm.Combo11.Text
		pms.Mytable8.Fields("purchasetax").Value = rKfrm.Combo5.Text
		pms.Mytable8.Fields("tintax").Value = rKfrm.Combo14.Text

		pms.Mytable8.Fields("PURTAXRETAIL").Value = rKfrm.Combo19.Text
		pms.Mytable8.Fields("TINTAXRETAIL").Value = rKfrm.Combo21.Text
		pms.Mytable8.Fields("TOUTTAXRETAIL").Value = rKfrm.Combo20.Text


		pms.Mytable8.Fields("mfg").Value = rKfrm.Text31.Text
		If rKfrm.Text53.Text.Length > 0 Then
			pms.Mytable8.Fields("ImgProductPath").Value = rKfrm.Text53.Text.Trim
		Else
			pms.Mytable8.Fields("ImgProductPath").Value = ""
		End If

		If rKfrm.Check2.Checked = True Then
			pms.Mytable8.Fields("saleable").Value = 1
		Else
			pms.Mytable8.Fields("saleable").Value = 0
		End If
		If rKfrm.Check3.Checked = True Then
			pms.Mytable8.Fields("sampledetail").Value = 1
		Else
			pms.Mytable8.Fields("sampledetail").Value = 0
		End If
		If rKfrm.Check4.Checked = True Then
			pms.Mytable8.Fields("prdblock").Value = 1
		Else
			pms.Mytable8.Fields("prdblock").Value = 0
		End If
		If rKfrm.ChkNoDisPrd.Checked = True Then
			pms.Mytable8.Fields("NoDiscount").Value = 1
		Else
			pms.Mytable8.Fields("NoDiscount").Value = 0
		End If
		pms.Mytable8.Fields("saleableno").Value = Val(rKfrm.Text46.Text)
		pms.Mytable8.Fields("sampleconvfactor").Value = Val(rKfrm.Text37.Text)

		If rKfrm.Check1.Checked = True Then
			pms.Mytable8.Fields("opening").Value = 1
		Else
			pms.Mytable8.Fields("opening").Value = 0
		End If
		j = Val(rKfrm.txtUnitNo.Text)
		pms.Mytable8.Fields("unit").Value = j

		' viewonly is 1 only when both Show Online and View Only are ticked. Unticking Show Online
		' clears viewonly even if View Only is still ticked.
		Dim showonline, viewonlyNo As Integer
		If rKfrm.chkShowOnline.Checked = True Then
			showonline = 1
			If rKfrm.chkViewOnly.Checked Then
				viewonlyNo = 1
			Else
				viewonlyNo = 0
			End If
		Else
			showonline = 0
			viewonlyNo = 0
		End If
		pms.Mytable8.Fields("showonline").Value = showonline
		pms.Mytable8.Fields("viewonly").Value = viewonlyNo

		If rKfrm.chkScheduleH.Checked = True Then
			pms.Mytable8.Fields("ScheduleH").Value = 1
		Else
			pms.Mytable8.Fields("ScheduleH").Value = 0
		End If

		' Update commits the product row. After this, pno1 is the key written into every child
		' table.
		pms.Mytable8.Update()

		' Each composition grid row becomes one Mytable311 record, with column 1 as compno and
		' column 0 as compname.
		For i = 0 To rKfrm.dgComposition.RowCount - 1

			pms.Mytable311.AddNew()
			pms.Mytable311.Fields("pno").Value = pno1
			pms.Mytable311.Fields("compno").Value = rKfrm.dgComposition.Item(1, i).Value
			pms.Mytable311.Fields("compname").Value = rKfrm.dgComposition.Item(0, i).Value
			pms.Mytable311.Update()
		Next

		' In edit mode, each grid row's batch is compared with the ListOldBatch item at the same
		' index. RkProductBatchModifyDuplicateExists is consulted only when both are non-blank and
		' they differ, and a hit shows a message and exits. Grid rows beyond the list's length
		' have no old batch and are not checked. This runs after the product row and compositions
		' have already been saved.
		If pms.Menu4 = 502 Then

			For i = 0 To rKfrm.DataGridView1.Rows.Count - 1

				Dim gridFirstCellData As String = String.Empty
				Dim myoldbatchno As String = String.Empty
				gridFirstCellData = rKfrm.DataGridView1(0, i).Value.ToString.Trim
				If i < rKfrm.ListOldBatch.Items.Count Then
					myoldbatchno = rKfrm.ListOldBatch.Items(i).ToString.Trim
				End If

				If Not myoldbatchno = "" And Not gridFirstCellData = "" Then
					If Not gridFirstCellData = myoldbatchno Then
						If RkProductBatchModifyDuplicateExists(pno1, gridFirstCellData, myoldbatchno) Then
							MsgBox("Duplicate BatchNo Not Allowed for this Product." & vbNewLine & "Batch No : " & gridFirstCellData, MsgBoxStyle.Information)
							Exit Sub
						End If
					End If
				End If

			Next
		End If

		' This is a second reversal pass over prodstockopening for pno1. After the edit branch has
		' deleted those rows, it finds nothing. Otherwise, any opening rows already present for
		' the number are taken out of stock and godown stock and deleted, so the grid is the only
		' source of opening stock.
		sql = "select batchno,quantity,quantityfree,godownname from prodstockopening where pno1 = " & pno1

		rx = pms.Db.OpenRecordset(sql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
		If rx.RecordCount > 0 Then rx.MoveFirst()
		Do While rx.EOF = False
			If IsDBNull(rx.Fields("batchno").Value) Then
				batchno2 = ""
			Else
				batchno2 = rx.Fields("batchno").Value
			End If
			qty2 = rx.Fields("quantity").Value + rx.Fields("quantityfree").Value
			sql3 = "update stock set quantity=quantity-" & qty2 & " where batchno='" & batchno2.Trim.Replace("'", "''") & "'"
			pms.Db.Execute(sql3)
			If Trim(rx.Fields("godownname").Value.ToString) <> "" Then
				PmsUtl.asUpdateGodownStockFromInvoice(rx.Fields("godownname").Value.ToString.Trim, pno1, batchno2.Trim, qty2, 2, 0, "")
			End If
			rx.MoveNext()
		Loop

		sql3 = "delete * from prodstockopening where pno1=" & pno1.ToString.Trim
		pms.Db.Execute(sql3)


		' ccntr is the grid row count and sets the bound of the opening-stock loop.
		ccntr = rKfrm.DataGridView1.Rows.Count
		pcntr = 0


		' =======================================================================================================
		' log

		userLogProduct = New List(Of PmsUtl.UserLogModel)

		' =======================================================================================================


		Dim prodStockOpeningCtrlVar, mindex As Integer
		Dim getgridBatchNo As String
		Dim productCheck As Dictionary(Of String, String)
		prodStockOpeningCtrlVar = ccntr - 1
		' productCheck holds the batch numbers handled in this save, and every value stored is
		' pno1. Any batch repeated after its first row is therefore skipped. For example, rows
		' "B1", "B1" and "" write B1 once, skip the second B1 and skip the blank.
		productCheck = New Dictionary(Of String, String)
		For mindex = 0 To prodStockOpeningCtrlVar

			getgridBatchNo = String.Empty
			getgridBatchNo = rKfrm.DataGridView1(0, mindex).Value.ToString.Trim

			If productCheck.Count > 0 Then
				If productCheck.ContainsKey(getgridBatchNo) Then
					If CInt(productCheck.Item(getgridBatchNo)) = pno1 Then Continue For
				End If
			End If

			' The batch is recorded before the blank test, so a blank batch is tracked too. Add
			' never meets an existing key because repeats are skipped just above.
			productCheck.Add(getgridBatchNo, pno1)

			If getgridBatchNo.Trim = "" Then Continue For

			' Each first-seen, non-blank batch gets one new opening row in Mytable319 and one log
			' entry. The log entry holds the batch and the column-13 value formatted to two
			' decimals.
			pms.Mytable319.AddNew()


			' =======================================================================================================
			' log

			userLogProduct.Add(New PmsUtl.UserLogModel(pno1, getgridBatchNo, 0, Format(Val(rKfrm.DataGridView1(13, mindex).Value), "########0.00"), uStockStatus, 0))

			' =======================================================================================================


			pms.Mytable319.Fields("pno1").Value = pno1
			pms.Mytable319.Fields("batchno").Value = getgridBatchNo
			' The expiry date comes from column 1, and text holding only slashes counts as blank
			' (stored as Null). Without UseDateInDMY the text is read as month/year and stored as
			' the first day of that month. With it, the text is read as day/month/year. The stored
			' value is dd/MM/yyyy text.
			If rKfrm.DataGridView1(1, mindex).Value.ToString.Replace("/", "").Trim.Length > 0 Then
				Dim arr() As String = Split(rKfrm.DataGridView1(1, mindex).Value.ToString.Trim, "/")
				Dim vExpDate As Date
				If Not pms.UseDateInDMY Then
					vExpDate = New Date(Val(arr(1)), Val(arr(0)), 1)
				Else
					vExpDate = New Date(Val(arr(2)), Val(arr(1)), Val(arr(0)))
				End If

				pms.Mytable319.Fields("expdate").Value = Format(vExpDate, "dd/MM/yyyy")
				vExpDate = Nothing
			Else
				pms.Mytable319.Fields("expdate").Value = System.DBNull.Value
			End If
			' The manufacturing date in column 17 is always read as month/year with day 1,
			' whatever UseDateInDMY says.
			If rKfrm.DataGridView1(17, mindex).Value.ToString.Replace("/", "").Trim.Length > 0 Then
				Dim arr() As String = Split(rKfrm.DataGridView1(17, mindex).Value.ToString.Trim, "/")
				Dim vMfgDate As Date
				vMfgDate = New Date(Val(arr(1)), Val(arr(0)), 1)

				pms.Mytable319.Fields("mfgdate").Value = Format(vMfgDate, "dd/MM/yyyy")
				vMfgDate = Nothing
			Else
				pms.Mytable319.Fields("mfgdate").Value = System.DBNull.Value
			End If

			' The grid columns used are: 2 quantity, 3 free, 5 MRP, 6 sale rate, 7 trade rate, 8
			' inst rate, 9 purchase rate, 10 and 11 taxes, 12 scheme, 13 discount, 14 godown, 15
			' opening date, 16 excise and 18 net rate.
			pms.Mytable319.Fields("quantity").Value = Val(rKfrm.DataGridView1(2, mindex).Value)
			pms.Mytable319.Fields("godownname").Value = rKfrm.DataGridView1(14, mindex).Value
			pms.Mytable319.Fields("SALETAX").Value = rKfrm.DataGridView1(10, mindex).Value
			pms.Mytable319.Fields("ToutTax").Value = rKfrm.DataGridView1(11, mindex).Value
			pms.Mytable319.Fields("quantityfree").Value = rKfrm.DataGridView1(3, mindex).Value
			pms.Mytable319.Fields("mrp").Value = Format(Val(rKfrm.DataGridView1(5, mindex).Value), "########0.00")
			pms.Mytable319.Fields("traderate").Value = Format(Val(rKfrm.DataGridView1(7, mindex).Value), "")
			pms.Mytable319.Fields("salerate").Value = Format(Val(rKfrm.DataGridView1(6, mindex).Value), "")
			pms.Mytable319.Fields("purchaserate").Value = Format(Val(rKfrm.DataGridView1(9, mindex).Value), "")
			pms.Mytable319.Fields("netrate").Value = Val(rKfrm.DataGridView1(18, mindex).Value)
			pms.Mytable319.Fields("instrate").Value = Format(Val(rKfrm.DataGridView1(8, mindex).Value), "")
			pms.Mytable319.Fields("msrrate").Value = Format(Val(rKfrm.DataGridView1(3, mindex).Value), "########0.00")


			pms.Mytable319.Fields("excise").Value = Format(Val(rKfrm.DataGridView1(16, mindex).Value), "")


			' parameter2 is queried again for every row. When OpeningSchemeCheck is 1, the scheme
			' is built by rkMakeScheme from quantity, free quantity and the column-12 text.
			' Otherwise the column-12 value is stored as it is.
			sqlELC = ""
			Dim rselc As ADODB.Recordset
			rselc = New ADODB.Recordset
			sqlELC = "select FieldName1,FieldValue1 from parameter2 where FieldName1='OpeningSchemeCheck' and FieldValue1=1"
			rselc.Open(sqlELC, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

			If rselc.RecordCount > 0 Then
				sql22 = rkMakeScheme(Val(rKfrm.DataGridView1(2, mindex).Value.ToString), Val(rKfrm.DataGridView1(3, mindex).Value.ToString), rKfrm.DataGridView1(12, mindex).Value.ToString)
				pms.Mytable319.Fields("scheme").Value = sql22
			Else
				pms.Mytable319.Fields("scheme").Value = rKfrm.DataGridView1(12, mindex).Value
			End If
			If rselc IsNot Nothing Then rselc.Close()


			pms.Mytable319.Fields("discount").Value = Format(Val(rKfrm.DataGridView1(13, mindex).Value), "########0.00")


			' The opening date in column 15 is stored as dd/MM/yyyy text, or as Null when the cell
			' holds only slashes or spaces.
			If rKfrm.DataGridView1(15, mindex).Value.ToString.Replace("/", "").Trim.Length > 0 Then
				pms.Mytable319.Fields("openingdate").Value = Format(CDate(rKfrm.DataGridView1(15, mindex).Value), "dd/MM/yyyy")
			Else
				pms.Mytable319.Fields("openingdate").Value = System.DBNull.Value
			End If

			pms.Mytable319.Update()


			' The batch is copied here because getgridBatchNo is cleared after a new stock row is
			' inserted. The godown update at the end of the loop uses this copy.
			Dim alteredBatch As String = getgridBatchNo

			' When RkCheckUpdateExistingBatch returns 1 during an edit, the batch shown in
			' ListOldBatch.Text is renamed to this row's batch through rKModifyBatchUpdate. If the
			' new name already exists, a message is shown and the sub exits.
			If RkCheckUpdateExistingBatch() = 1 Then
				If pms.Menu4 = 502 Then
					Dim oldBatch As String

					oldBatch = rKfrm.ListOldBatch.Text
					If Not oldBatch = "" Then
						If Not alteredBatch = oldBatch Then
							If RkProductBatchModifyDuplicateExists(pno1, alteredBatch, oldBatch) Then
								MsgBox("Duplicate BatchNo Not Allowed for this Product." & vbNewLine & "Batch No : " & alteredBatch, MsgBoxStyle.Information)
								Exit Sub
							Else
								Call rKModifyBatchUpdate(pno1, alteredBatch, oldBatch)
							End If
						End If
					End If
				End If
			End If

			' Comparing on Trim(batchno) lets stock rows whose stored batch has stray spaces still
			' match.
			Dim avoidProblemBatch As String = getgridBatchNo.Replace("'", "''")
			sql22 = "select quantity,expdate,mfgdate,mrp,traderate,salerate,purchaserate,netrate,instrate, excise,SALETAX,ToutTax,scheme,discount,entdate from stock where pno1 = " & pno1 & " And  Trim(batchno)='" & avoidProblemBatch & "'"
			rx = pms.Db.OpenRecordset(sql22, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
			' If a stock row exists for this product and batch, quantity plus free is added to its
			' quantity, and its dates, rates, taxes, discount and entdate are overwritten. For
			' example, 38 in stock plus a grid row of 10 and 2 gives 50. In this branch the scheme
			' is written from column 12 directly, without the parameter2 check.
			If rx.RecordCount > 0 Then

				rx.MoveFirst()
				rx.Edit()
				rx.Fields("quantity").Value = Val(rx.Fields("quantity").Value) + Val(rKfrm.DataGridView1(2, mindex).Value.ToString) + Val(rKfrm.DataGridView1(3, mindex).Value.ToString)
				If rKfrm.DataGridView1(1, mindex).Value.ToString.Replace("/", "").Trim.Length > 0 Then
					Dim arr() As String = Split(rKfrm.DataGridView1(1, mindex).Value.ToString.Trim, "/")
					Dim vExpDate As Date
					If Not pms.UseDateInDMY Then
						vExpDate = New Date(Val(arr(1)), Val(arr(0)), 1)
					Else
						vExpDate = New Date(Val(arr(2)), Val(arr(1)), Val(arr(0)))
					End If
					rx.Fields("expdate").Value = Format(vExpDate, "dd/MM/yyyy")
					vExpDate = Nothing
				Else
					rx.Fields("expdate").Value = System.DBNull.Value
				End If
				If rKfrm.DataGridView1(17, mindex).Value.ToString.Replace("/", "").Trim.Length > 0 Then
					Dim arr() As String = Split(rKfrm.DataGridView1(17, mindex).Value.ToString.Trim, "/")
					Dim vMfgDate As Date
					vMfgDate = New Date(Val(arr(1)), Val(arr(0)), 1)
					rx.Fields("mfgdate").Value = Format(vMfgDate, "dd/MM/yyyy")
					vMfgDate = Nothing
				Else
					rx.Fields("mfgdate").Value = System.DBNull.Value
				End If
				rx.Fields("mrp").Value = Format(Val(rKfrm.DataGridView1(5, mindex).Value), "########0.00")
				rx.Fields("traderate").Value = Format(Val(rKfrm.DataGridView1(7, mindex).Value), "")
				rx.Fields("salerate").Value = Format(Val(rKfrm.DataGridView1(6, mindex).Value), "")
				rx.Fields("purchaserate").Value = Format(Val(rKfrm.DataGridView1(9, mindex).Value), "")
				rx.Fields("netrate").Value = Val(rKfrm.DataGridView1(18, mindex).Value)
				rx.Fields("instrate").Value = Format(Val(rKfrm.DataGridView1(8, mindex).Value), "")
				rx.Fields("excise").Value = Format(Val(rKfrm.DataGridView1(16, mindex).Value), "")
				rx.Fields("SALETAX").Value = rKfrm.DataGridView1(10, mindex).Value
				rx.Fields("ToutTax").Value = rKfrm.DataGridView1(11, mindex).Value
				rx.Fields("scheme").Value = rKfrm.DataGridView1(12, mindex).Value
				rx.Fields("discount").Value = Format(Val(rKfrm.DataGridView1(13, mindex).Value), "########0.00")
				If rKfrm.DataGridView1(15, mindex).Value.ToString.Replace("/", "").Trim.Length > 0 Then
					rx.Fields("entdate").Value = Format(CDate(rKfrm.DataGridView1(15, mindex).Value), "dd/MM/yyyy")
				Else
					rx.Fields("entdate").Value = System.DBNull.Value
				End If

				rx.Update()
			Else
				' A new stock row gets pno2 one higher than the product's highest pno2, or 0 when
				' the product has no stock rows. For example, existing values 0, 1 and 2 give 3.
				pms.Mytable2.AddNew()
				pms.Mytable2.Fields("pno1").Value = pno1
				sql = "select max(pno2) as mx from stock where pno1 = " & pno1.ToString.Trim

				' Max always returns one row and its value is Null when nothing matches, hence the
				' IsDBNull test. rx is reused here while Mytable2 is still in its AddNew buffer.
				rx = pms.Db.OpenRecordset(sql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
				If Not IsDBNull(rx.Fields("mx").Value) Then
					pms.Mytable2.Fields("pno2").Value = rx.Fields("mx").Value + 1
				Else
					pms.Mytable2.Fields("pno2").Value = 0
				End If
				pms.Mytable2.Fields("batchno").Value = getgridBatchNo
				If rKfrm.DataGridView1(1, mindex).Value.ToString.Replace("/", "").Trim.Length > 0 Then
					Dim arr() As String = Split(rKfrm.DataGridView1(1, mindex).Value.ToString.Trim, "/")
					Dim vExpDate As Date
					If Not pms.UseDateInDMY Then
						vExpDate = New Date(Val(arr(1)), Val(arr(0)), 1)
					Else
						vExpDate = New Date(Val(arr(2)), Val(arr(1)), Val(arr(0)))
					End If

					pms.Mytable2.Fields("expdate").Value = Format(vExpDate, "dd/MM/yyyy")
					vExpDate = Nothing
				Else
					pms.Mytable2.Fields("expdate").Value = System.DBNull.Value
				End If
				If rKfrm.DataGridView1(17, mindex).Value.ToString.Replace("/", "").Trim.Length > 0 Then
					Dim arr() As String = Split(rKfrm.DataGridView1(17, mindex).Value.ToString.Trim, "/")
					Dim vMfgDate As Date
					vMfgDate = New Date(Val(arr(1)), Val(arr(0)), 1)

					pms.Mytable2.Fields("mfgdate").Value = Format(vMfgDate, "dd/MM/yyyy")
					vMfgDate = Nothing
				Else
					pms.Mytable2.Fields("mfgdate").Value = System.DBNull.Value
				End If
				' New stock starts at quantity plus free quantity, the same sum the reversal
				' subtracts.
				pms.Mytable2.Fields("quantity").Value = Val(rKfrm.DataGridView1(2, mindex).Value) + Val(rKfrm.DataGridView1(3, mindex).Value)
				pms.Mytable2.Fields("mrp").Value = Format(Val(rKfrm.DataGridView1(5, mindex).Value), "########0.00")
				pms.Mytable2.Fields("traderate").Value = Format(Val(rKfrm.DataGridView1(7, mindex).Value), "")
				pms.Mytable2.Fields("salerate").Value = Format(Val(rKfrm.DataGridView1(6, mindex).Value), "")
				pms.Mytable2.Fields("purchaserate").Value = Format(Val(rKfrm.DataGridView1(9, mindex).Value), "")
				pms.Mytable2.Fields("netrate").Value = Val(rKfrm.DataGridView1(18, mindex).Value)
				pms.Mytable2.Fields("instrate").Value = Format(Val(rKfrm.DataGridView1(8, mindex).Value), "")
				pms.Mytable2.Fields("msrrate").Value = Format(Val(rKfrm.DataGridView1(3, mindex).Value), "########0.00")
				pms.Mytable2.Fields("excise").Value = Format(Val(rKfrm.DataGridView1(16, mindex).Value), "")
				pms.Mytable2.Fields("SALETAX").Value = rKfrm.DataGridView1(10, mindex).Value
				pms.Mytable2.Fields("ToutTax").Value = rKfrm.DataGridView1(11, mindex).Value


				rselc = New ADODB.Recordset
				sqlELC = "select FieldName1,FieldValue1 from parameter2 where FieldName1='OpeningSchemeCheck' and FieldValue1=1"
				rselc.Open(sqlELC, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

				If rselc.RecordCount > 0 Then
					' Unlike the opening-row call, this call passes the raw quantity cells to
					' rkMakeScheme instead of their Val results.
					sql22 = rkMakeScheme(rKfrm.DataGridView1(2, mindex).Value, rKfrm.DataGridView1(3, mindex).Value, rKfrm.DataGridView1(12, mindex).Value.ToString.Trim)
					pms.Mytable2.Fields("scheme").Value = sql22
				Else
					pms.Mytable2.Fields("scheme").Value = rKfrm.DataGridView1(12, mindex).Value
				End If
				If rselc IsNot Nothing Then rselc.Close()


				pms.Mytable2.Fields("discount").Value = Format(Val(rKfrm.DataGridView1(13, mindex).Value), "########0.00")
				If rKfrm.DataGridView1(15, mindex).Value.ToString.Replace("/", "").Trim.Length > 0 Then
					pms.Mytable2.Fields("entdate").Value = Format(CDate(rKfrm.DataGridView1(15, mindex).Value), "dd/MM/yyyy")
				Else
					pms.Mytable2.Fields("entdate").Value = System.DBNull.Value
				End If
				pms.Mytable2.Update()
				getgridBatchNo = Nothing

			End If


			' Godown stock is increased by quantity plus free at the column-5 MRP. These calls
			' pass mode 1, while the reversal calls pass 2.
			If Not rKfrm.DataGridView1(14, mindex).Value.ToString.Trim = "" Then
				PmsUtl.asUpdateGodownStockFromInvoice(rKfrm.DataGridView1(14, mindex).Value.ToString.Trim, pno1, alteredBatch.Trim, Val(rKfrm.DataGridView1(2, mindex).Value) + Val(rKfrm.DataGridView1(3, mindex).Value), 1, Val(rKfrm.DataGridView1(5, mindex).Value), "")
			End If

			alteredBatch = Nothing

		Next

		Dim OldCodeProd As String = pno1.ToString.Trim

		' The selection list is refreshed with code 1 after an add and code 3 after an edit.
		' Delete already used 2 before exiting.
		If pms.Menu4 = 501 Then
			Call Sk_RefreshProdSelRsd(pno1, 1)
		ElseIf pms.Menu4 = 502 Then
			Call Sk_RefreshProdSelRsd(pno1, 3)
		End If

		' Billing bands are replaced wholesale: every band for pno1 is deleted through G_Con and
		' then re-inserted from the dg grid.
		sql22 = "delete * from ProductBillingOn where pno1=" & pno1 & " "
		pms.G_Con.Execute(sql22)

		Dim FromQty1 As String = ""
		Dim ToQty1 As String = ""
		Dim BillingOn1 As String = ""

		Dim FromOf1 As Integer
		Dim Toto1 As Integer
		Dim mBilling1 As String

		For mm = 0 To rKfrm.dg.Rows.Count - 1

			' A cell holding Nothing, DBNull or "" is treated as an empty string. The same applies
			' to the other two columns.
			If rKfrm.dg.Item(0, mm).Value Is Nothing Or IsDBNull(rKfrm.dg.Item(0, mm).Value) = True Or rKfrm.dg.Item(0, mm).Value = "" Then
				FromQty1 = ""
			Else
				FromQty1 = rKfrm.dg.Item(0, mm).Value
			End If

			If rKfrm.dg.Item(1, mm).Value Is Nothing Or IsDBNull(rKfrm.dg.Item(1, mm).Value) = True Or rKfrm.dg.Item(1, mm).Value = "" Then
				ToQty1 = ""
			Else
				ToQty1 = rKfrm.dg.Item(1, mm).Value
			End If

			If rKfrm.dg.Item(2, mm).Value Is Nothing Or IsDBNull(rKfrm.dg.Item(2, mm).Value) = True Or rKfrm.dg.Item(2, mm).Value = "" Then
				BillingOn1 = ""
			Else
				BillingOn1 = rKfrm.dg.Item(2, mm).Value
			End If
			' A band is inserted only when From and To are non-zero and the billing text is
			' non-blank, so partly filled rows are dropped. From and To are Integers, so
			' fractional input is rounded half to even: "12.5" becomes 12 and "13.5" becomes 14. A
			' row of "10", "50", "Box" inserts (pno1,10,50,'Box').
			If Not Val(FromQty1) = 0 And Not Val(ToQty1) = 0 And Not BillingOn1.ToString.Trim = "" Then
				If Not IsDBNull(FromQty1) Then
					FromOf1 = Val(FromQty1)
				Else
					FromOf1 = 0
				End If

				If Not IsDBNull(ToQty1) Then
					Toto1 = Val(ToQty1)
				Else
					Toto1 = 0
				End If
				If Not IsDBNull(BillingOn1) Then
					mBilling1 = BillingOn1.ToString.Trim
				Else
					mBilling1 = ""
				End If
				' Quotes in the billing text are doubled so the INSERT literal stays well formed.
				sql22 = "Insert Into ProductBillingOn(pno1,FromQty,ToQty,billingon)values(" & pno1 & "," & FromOf1 & "," & Toto1 & ",'" & mBilling1.Replace("'", "''") & "')"
				pms.G_Con.Execute(sql22)

			End If

		Next

		getgridBatchNo = Nothing
	End Sub


End Module
