' Builds a supplier-wise and company-wise stock expiry report into the caller's MSHFlexGrid1. It
' gets a date range, has the user pick parties, companies and expiry months on SK_FrmCusparty, and
' then queries Stock rows joined to purchase, transfer-in or opening records. Each row's supplying
' party is found in the current database or in other company databases listed in companylist. Rows
' are sorted on a hidden key before supplier and company headings and totals are inserted, because
' the insertion pass relies on rows of the same supplier and company being next to each other.
Option Strict Off
Option Explicit On
Imports ADODB
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Partial Module Module2
	''' <summary>
	''' myform must expose MSHFlexGrid1, Label3, Text and Show; everything is late-bound through
	''' Object. A Sk_StockQtyType above zero switches quantities to a "strips-tabs" form.
	''' </summary>
	Public Sub SK_StockExpiryReport_Backup(ByVal myform As Object, Optional ByVal Sk_StockQtyType As Long = 0)
		' Errors do not stop the sub: a failing statement is skipped and execution continues, so a
		' variable can keep its earlier value after a failed field read or Find.
		On Error Resume Next
		Dim REPDATE1, REPDATE2
		Dim DBPWD, DBTYPE
		Dim XstrMonth, Xstrsupply
		Dim CODEFROM, STRQUERY, STRQUERY1, STRQUERY2
		Dim XSTRQRY, XPROD, XPROD1
		Dim ii, M_Connob, qty, q1, q2
		Dim t, rs
		Dim itmconn() As ADODB.Connection
		Dim itmrs() As ADODB.Recordset
		Dim Xtotal
		Dim M_WireQuery As String = String.Empty
		' The grid is emptied before the dialog, so an early exit leaves the form with no report
		' rows.
		myform.MSHFlexGrid1.Rows = 0
		myform.MSHFlexGrid1.set_Cols(0)
		Dim tempsupply As String = String.Empty
		With myform
			Dim NearExpDays As Long
			Dim M_tmpConnection As New ADODB.Connection
			Dim prsParam As ADODB.Recordset
			prsParam = New ADODB.Recordset
			Dim rsItem As New ADODB.Recordset
			M_tmpConnection.Open(ADOStrcnn)
			prsParam = Nothing
			prsParam = New ADODB.Recordset
			prsParam.Open("Select * From Parameter", M_tmpConnection, CursorTypeEnum.adOpenStatic)
			' Only the first row of Parameter is read, and a null NearExpirydays becomes 0.
			If Not IsDBNull(prsParam.Fields("NearExpirydays").Value) Then
				NearExpDays = prsParam.Fields("NearExpirydays").Value
			Else
				NearExpDays = 0
			End If
			If Not IsNothing(prsParam) Then
				If prsParam.State = ADODB.ObjectStateEnum.adStateOpen Then prsParam.Close()
				prsParam = Nothing
			End If

			' When the shared report-date flag is off, the range dialog is always shown. Otherwise
			' it appears only if cdt1 or cdt2 is not usable. A Get_Dialog result of 5 ends the sub
			' before any report query runs.
			If UseReportDateUniv = False Then
				If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then
					Exit Sub
				End If
			Else
				' CDate("12:00:00 AM") has no date part, so it equals the default Date value; an
				' unset cdt1 or cdt2 therefore also brings up the dialog.
				If Not IsDate(cdt1) Or cdt1 = CDate("12:00:00 AM") Or Not IsDate(cdt2) Or cdt2 = CDate("12:00:00 AM") Then
					If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then
						Exit Sub
					End If
				End If
			End If
			REPDATE1 = Format(cdt1, "MM/dd/yyyy")
			REPDATE2 = Format(cdt2, "MM/dd/yyyy")

			DBPWD = M_tmpConnection.Properties("Jet OLEDB:System database").Value
			DBTYPE = M_tmpConnection.Properties("Jet OLEDB:Database Password").Value

			' These two queries feed the picker grids. The company list holds only parties that
			' are the Company of at least one product, with Distinct removing repeats.
			XstrMonth = "Select party.pname,party.pcode From Party  Order By Pname"
			Xstrsupply = "Select Distinct Party.Pname As Company,party.pcode From  Product INNER JOIN Party On Product.Company = Party.Pcode Order By Party.Pname"

			Dim tmpWhere As String = String.Empty
			Dim tmpMonth As String = String.Empty
			Dim MM As Object
			Dim YY As Object
			Dim mmyy As Object
			Dim mdate As Object
			MM = Format(cdt1, "MM")
			YY = Format(cdt1, "yyyy")

			' Starting at day 1 of cdt1's month keeps that month in the list even when cdt1 falls
			' mid-month.
			mdate = DateSerial(YY, MM, 1)

			CODEFROM = Format(cdt2, "dd/MM/yyyy")

			' This builds a comma-separated list of "MMM yy" labels from cdt1's month up to cdt2's
			' month inclusive. A range from the 15th of one month to the 10th of the third month
			' after it gives four labels, because the first day of the last month is still on or
			' before cdt2.
			Do While CDate(mdate) <= CDate(CODEFROM)
				mmyy = Format(CDate(mdate), "MMM yy")

				If tmpMonth = "" Then
					tmpMonth = mmyy
				Else
					tmpMonth = tmpMonth & "," & mmyy
				End If
				mdate = DateAdd("m", 1, CDate(mdate))
			Loop

			Dim tmppay As Object
			Dim tmppay1 As Object
			tempsupply = "Select Party Company Wise Report"
			' The picker receives three sources: parties, companies and the month labels built
			' above. The user's choices are read back from SK_FrmCusparty's three grids
			' afterwards, with column 1 holding a tick value of 1.
			Sk_LoadCusparty(XstrMonth, 0, "PARTY NAME,PARTY PCODE", "3000,2000", "1,1", 1, M_tmpConnection, 0, "", "", Xstrsupply, 0, "COMPANY,COMPANY PCODE", "3000,2000", "1,1", 1, M_tmpConnection, tmpMonth, 1, "MONTH", ",2000", "1", 1, M_tmpConnection, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, tempsupply, "")

			Dim rstemp1 As Object
			Dim rstemp2 As Object
			Dim Query1 As Object
			Dim rsPrinttemp3 As Object
			Dim rsPrinttemp4 As Object
			rstemp1 = 0
			' A grid with only its header row has nothing to choose from, so the report is
			' abandoned.
			If My.Forms.SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
				Exit Sub
			End If
			If My.Forms.SK_FrmCusparty.MSHFlexGrid2.Rows = 1 Then
				Exit Sub
			End If
			rstemp1 = 0
			' This first scan only detects whether any row is ticked. If none is, the next loop
			' takes every row, so an empty selection means "all".
			For rstemp2 = 1 To My.Forms.SK_FrmCusparty.MSHFlexGrid1.Rows - 1
				If My.Forms.SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(rstemp2, 1) = 1 Then
					rstemp1 = 5
					Exit For
				End If
			Next
			' Selected party names from column 2 are joined with "$" into rsPrinttemp3. That
			' string is only used for substring matching with InStr further down.
			For rstemp2 = 1 To My.Forms.SK_FrmCusparty.MSHFlexGrid1.Rows - 1
				If rstemp1 = 0 Or My.Forms.SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(rstemp2, 1) = 1 Then
					If rsPrinttemp3 = "" Then
						rsPrinttemp3 = My.Forms.SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(rstemp2, 2)
					Else
						rsPrinttemp3 = rsPrinttemp3 & "$" & My.Forms.SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(rstemp2, 2)
					End If
				End If
			Next
			rstemp1 = 0
			For rstemp2 = 1 To My.Forms.SK_FrmCusparty.MSHFlexGrid2.Rows - 1
				If My.Forms.SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(rstemp2, 1) = 1 Then
					rstemp1 = 5
					Exit For
				End If
			Next
			' Selected company codes from column 3 are joined with commas, unquoted, and pasted
			' as-is into the In (...) lists of the stock queries.
			For rstemp2 = 1 To My.Forms.SK_FrmCusparty.MSHFlexGrid2.Rows - 1
				If rstemp1 = 0 Or My.Forms.SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(rstemp2, 1) = 1 Then
					If rsPrinttemp4 = "" Then
						rsPrinttemp4 = My.Forms.SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(rstemp2, 3)
					Else
						rsPrinttemp4 = rsPrinttemp4 & "," & My.Forms.SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(rstemp2, 3)
					End If
				End If
			Next
			t = 0
			rstemp1 = 0
			tmpMonth = ""
			For rstemp2 = 1 To My.Forms.SK_FrmCusparty.MSHFlexGrid3.Rows - 1
				If My.Forms.SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(rstemp2, 1) = 1 Then
					rstemp1 = 5
					Exit For
				End If
			Next
			' Each selected month label is wrapped in single quotes so the list can be compared
			' with Format(Stock.Expdate,'MMM YY') inside In (...).
			For rstemp2 = 1 To My.Forms.SK_FrmCusparty.MSHFlexGrid3.Rows - 1
				If rstemp1 = 0 Or My.Forms.SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(rstemp2, 1) = 1 Then
					If tmpMonth = "" Then
						tmpMonth = "'" & My.Forms.SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(rstemp2, 2) & "'"
					Else
						tmpMonth = tmpMonth & ",'" & My.Forms.SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(rstemp2, 2) & "'"
					End If
				End If
			Next
			.MSHFlexGrid1.Clear()
			' Row 0 is the header and row 1 stays empty, so data rows start at index 2; the later
			' grouping loops depend on that.
			.MSHFlexGrid1.Rows = 2
			' Columns 10, 11 and 12 hold supplier, company and a sort key. They have no headings
			' and are removed at the end.
			.MSHFlexGrid1.set_Cols(13)
			.MSHFlexGrid1.set_TextMatrix(0, 0, "SUPPLIER / COMPANY / PRODUCT")
			.MSHFlexGrid1.set_ColWidth(0, 4000)
			' Alignment 1 is left-centred (text columns) and 7 is right-centred (numeric columns).
			.MSHFlexGrid1.set_ColAlignment(0, 1)
			.MSHFlexGrid1.set_ColAlignmentFixed(0, 1)
			.MSHFlexGrid1.set_TextMatrix(0, 1, "BATCH NO")
			.MSHFlexGrid1.set_ColWidth(1, 1500)
			.MSHFlexGrid1.set_ColAlignment(1, 1)
			.MSHFlexGrid1.set_ColAlignmentFixed(1, 1)
			.MSHFlexGrid1.set_TextMatrix(0, 2, "EXP DATE")
			.MSHFlexGrid1.set_ColWidth(2, 1200)
			.MSHFlexGrid1.set_ColAlignment(2, 1)
			.MSHFlexGrid1.set_ColAlignmentFixed(2, 1)
			.MSHFlexGrid1.set_TextMatrix(0, 3, "QTY")
			.MSHFlexGrid1.set_ColWidth(3, 1000)
			.MSHFlexGrid1.set_ColAlignment(3, 7)
			.MSHFlexGrid1.set_ColAlignmentFixed(3, 7)

			.MSHFlexGrid1.set_TextMatrix(0, 4, "MRP")
			.MSHFlexGrid1.set_ColWidth(4, 1500)
			.MSHFlexGrid1.set_ColAlignment(4, 7)
			.MSHFlexGrid1.set_ColAlignmentFixed(4, 7)

			.MSHFlexGrid1.set_TextMatrix(0, 5, "PUR RATE")
			.MSHFlexGrid1.set_ColWidth(5, 1500)
			.MSHFlexGrid1.set_ColAlignment(5, 7)
			.MSHFlexGrid1.set_ColAlignmentFixed(5, 7)
			.MSHFlexGrid1.set_TextMatrix(0, 6, "AMT")
			.MSHFlexGrid1.set_ColWidth(6, 1500)
			.MSHFlexGrid1.set_ColAlignment(6, 7)
			.MSHFlexGrid1.set_ColAlignmentFixed(6, 7)
			.MSHFlexGrid1.set_TextMatrix(0, 7, "S NO-INV NO")
			.MSHFlexGrid1.set_ColWidth(7, 2000)
			.MSHFlexGrid1.set_ColAlignment(7, 1)
			.MSHFlexGrid1.set_ColAlignmentFixed(7, 1)
			.MSHFlexGrid1.set_TextMatrix(0, 8, "S DATE-INV DATE")
			.MSHFlexGrid1.set_ColWidth(8, 2000)
			.MSHFlexGrid1.set_ColAlignment(8, 1)
			.MSHFlexGrid1.set_ColAlignmentFixed(8, 1)
			.MSHFlexGrid1.set_TextMatrix(0, 9, "RACK")
			.MSHFlexGrid1.set_ColWidth(9, 1200)
			.MSHFlexGrid1.set_ColAlignment(9, 1)
			.MSHFlexGrid1.set_ColAlignmentFixed(9, 1)
			.MSHFlexGrid1.set_ColWidth(10, 3000)
			.MSHFlexGrid1.set_ColWidth(11, 3000)

			t = 0
			rstemp1 = 0
			' The purchase, transfer-in and opening record queries all expose the same columns.
			' Qtp tags the source (1, 2, 3), and Infocode joins the trimmed Pno1 text to the batch
			' number, so Pno1 12 with batch "B7" gives "12B7".
			tmppay1 = "Select '1' As Qtp,Party.Pname As Party,Purchase.Type As Type,Purchase.Sno As Sno ,Purchase.Sdate As Sdate,Purchase.Invno As Invno, Purchase.Invdate As Invdate,Purchasedetail.Pno1 As Pno1,Purchasedetail.Batchno As Batchno,ltrim(rtrim(Str(Purchasedetail.Pno1)))  + Purchasedetail.Batchno As Infocode  From Purchasedetail INNER JOIN (Purchase INNER JOIN Party On Purchase.Pcode = Party.Pcode) On Purchase.Sno = Purchasedetail.Sno"
			Query1 = "Select '2' As Qtp,Party.Pname As Party,Transferin.Type As Type,Transferin.Sno As Sno,Transferin.Sdate As Sdate,Transferin.Invno As Invno, Transferin.Invdate As Invdate,Transferindetail.Pno1 As Pno1,Transferindetail.Batchno As Batchno,ltrim(rtrim(Str(Transferindetail.Pno1))) + Transferindetail.Batchno As Infocode From Transferindetail INNER JOIN (Transferin INNER JOIN Party On Transferin.Pcode = Party.Pcode) On Transferin.Sno = Transferindetail.Sno"
			XSTRQRY = "Select '3' As Qtp,Party.Pname As Party,'OPE-' As Type,Prodstockopening.PInvno As Sno,Prodstockopening.openingdate As Sdate,'' As Invno, '' As Invdate,Prodstockopening.Pno1 As Pno1,Prodstockopening.batchno As Batchno,ltrim(rtrim(Str(Prodstockopening.Pno1))) + Prodstockopening.Batchno As Infocode From Prodstockopening INNER JOIN Party On Prodstockopening.Suppcode = Party.Pcode"
			' Ordering by Qtp and then Sdate descending means a Find started from the first row
			' hits purchase records before transfers and openings, and the newest record first
			' within each.
			STRQUERY = "Select Qtp,Party,Type,Sno ,Sdate,Invno, Invdate,Pno1,Batchno,Infocode  From (" & tmppay1 & " UNION " & Query1 & " UNION " & XSTRQRY & ") Order By Qtp,Sdate DESC"
			rsItem = Nothing
			rsItem = New ADODB.Recordset
			' rsItem serves only as a lookup table for rows whose own query carries no source
			' document (Sno of 0).
			rsItem.Open(STRQUERY, M_tmpConnection, CursorTypeEnum.adOpenDynamic)

			Dim tmpconname As Object
			prsParam = Nothing
			prsParam = New ADODB.Recordset
			prsParam.Open("Select * From companylist", M_tmpConnection, CursorTypeEnum.adOpenStatic)

			Dim tmpdatafile As Object
			' This first pass only counts companylist entries whose data file exists, so the
			' connection and recordset arrays can be sized before any are opened.
			Do While prsParam.EOF = False
				tmpdatafile = prsParam.Fields("datafile").Value
				tmppay1 = Len(Trim(tmpdatafile))
				' The existence check uses the datafile value without its first character plus
				' ".accdb". The connection string below instead puts WArea in front of the full
				' value.
				M_Connob = Right(tmpdatafile, tmppay1 - 1) & ".accdb"
				If Sk_FileExists(M_Connob) = True Then
					' tmppay starts as Nothing, which late binding treats as 0, so the first found
					' file makes it 1.
					tmppay = tmppay + 1
				End If
				prsParam.MoveNext()
			Loop
			' The count becomes an upper bound. With no files found it is held at 0, so both
			' arrays still have one slot; tmpconname stays 0 and the lookups then skip the arrays.
			tmppay = tmppay - 1
			If tmppay < 0 Then
				tmppay = 0
			End If
			ReDim itmconn(tmppay)
			ReDim itmrs(tmppay)
			rstemp2 = 0
			tmpconname = 0
			' The static cursor allows rewinding to make a second pass that actually opens the
			' databases found in the first pass.
			If prsParam.RecordCount > 0 Then prsParam.MoveFirst()
			Do While prsParam.EOF = False
				tmpdatafile = prsParam.Fields("datafile").Value
				tmppay1 = Len(Trim(tmpdatafile))
				M_Connob = Right(tmpdatafile, tmppay1 - 1) & ".accdb"
				If Sk_FileExists(M_Connob) = True Then
					ii = WArea & tmpdatafile
					M_WireQuery = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & ii & ".accdb;Persist Security Info=False;Jet OLEDB:Database Password=" & D_pwd

					itmconn(rstemp2) = New ADODB.Connection
					itmrs(rstemp2) = New ADODB.Recordset
					itmconn(rstemp2).Open(M_WireQuery)
					' Each extra database runs the same union query, so every itmrs has the
					' Infocode, Pno1, Party, Type, Sno, Invno and date columns the lookups read.
					itmrs(rstemp2).Open(STRQUERY, itmconn(rstemp2), CursorTypeEnum.adOpenDynamic)
					rstemp2 = rstemp2 + 1
					' tmpconname becomes non-zero once any extra database has been opened; the
					' lookup code checks it before looping over itmrs.
					tmpconname = 5
				End If
				prsParam.MoveNext()
			Loop
			If Not IsNothing(prsParam) Then
				If prsParam.State = ADODB.ObjectStateEnum.adStateOpen Then prsParam.Close()
				prsParam = Nothing
			End If

			' In strip mode Qty is the text "strips-tabs", such as "3-25". Both component columns
			' must then be in the Group By as well, otherwise that Qty expression could not be
			' selected.
			If Sk_StockQtyType > 0 Then
				XPROD = "ltrim(rtrim(Str(Stock.QuantityStrip))) + '-' + ltrim(rtrim(Str(Stock.Quantitytab)))"
				XPROD1 = "Stock.QuantityStrip,Stock.Quantitytab,Stock.Quantity"
			Else
				XPROD = "Stock.Quantity"
				XPROD1 = "Stock.Quantity"
			End If
			Dim openformat As Object

			' These three correlated subqueries return a 'PNO1…BATCH…' key for a stock batch that
			' has a purchase, transfer-in or opening record. The Not In filters below compare
			' against them.
			openformat = "Select  Distinct 'PNO1' + Ltrim(Rtrim(Str(Purchasedetail.Pno1))) + 'BATCH' + Purchasedetail.Batchno From Purchasedetail Where Purchasedetail.Pno1 = Stock.Pno1 And Purchasedetail.Batchno = Stock.Batchno"
			Xstrsupply = "Select Distinct 'PNO1' + Ltrim(Rtrim(Str(Transferindetail.Pno1))) + 'BATCH' + Transferindetail.Batchno From Transferindetail Where Transferindetail.Pno1 = Stock.Pno1 And Transferindetail.Batchno = Stock.Batchno"
			Dim CrJsn As Object

			CrJsn = "Select Distinct 'PNO1' + Ltrim(Rtrim(Str(prodstockopening.Pno1))) + 'BATCH' + prodstockopening.Batchno From prodstockopening Where prodstockopening.Pno1 = Stock.Pno1 And prodstockopening.Batchno = Stock.Batchno"

			' The first branch covers stock batches with a purchase record. Last() picks one
			' purchase's party and document fields per grouped stock row. Every branch keeps only
			' selected companies, selected expiry months and positive Stock.Quantity.
			STRQUERY1 = "SELECT Party.Pname As Company,Product.Pname As Product,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Rack As Rack,Product.Pno1 As Pno1,Stock.Batchno As Batchno, Stock.Mfgdate As Mfgdate,Stock.Expdate As Expdate ,Stock.Purchaserate As Prate,Stock.Mrp As Mrp, " & XPROD & " As Qty,(Stock.Quantity * Stock.Purchaserate) As Amt, last(Party_1.Pname) As Party,last(Purchase.Type) As Type,Last(Purchase.Sno) As Sno ,Last(Purchase.Sdate) As Sdate,Last(Purchase.Invno) As Invno, Last(Purchase.Invdate) As Invdate,Stock.Quantity As SQty FROM ((((Stock INNER JOIN PRODUCT ON Stock.pno1 = PRODUCT.pno1) INNER JOIN Party ON PRODUCT.company = Party.pcode) INNER JOIN purchasedetail ON (Stock.batchno = purchasedetail.batchno) AND (Stock.pno1 = purchasedetail.pno1)) INNER JOIN purchase ON purchasedetail.sno = purchase.sno) INNER JOIN Party As Party_1 On Purchase.Pcode = Party_1.Pcode" _
			 & " Where Party.Pcode In (" & rsPrinttemp4 & ") And Format(Stock.Expdate,'MMM YY') In (" & tmpMonth & ") And Stock.Quantity > (0) Group By Party.Pname,Product.Pname,Product.Pack1,Product.Pack2,Product.Rack,Product.Pno1,Stock.Batchno,Stock.Mfgdate,Stock.Expdate,Stock.Purchaserate,Stock.Mrp," & XPROD1 & ""
			' The second branch covers batches with a transfer-in record but no purchase record.
			Query1 = "SELECT Party.Pname As Company,Product.Pname As Product,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Rack As Rack,Product.Pno1 As Pno1,Stock.Batchno As Batchno, Stock.Mfgdate As Mfgdate,Stock.Expdate As Expdate ,Stock.Purchaserate As Prate,Stock.Mrp As Mrp, " & XPROD & " As Qty,(Stock.Quantity * Stock.Purchaserate) As Amt, last(Party_1.Pname) As Party,last(Transferin.Type) As Type,Last(Transferin.Sno) As Sno ,Last(Transferin.Sdate) As Sdate,Last(Transferin.Invno) As Invno, Last(Transferin.Invdate) As Invdate,Stock.Quantity As SQty FROM ((((Stock INNER JOIN PRODUCT ON Stock.pno1 = PRODUCT.pno1) INNER JOIN Party ON PRODUCT.company = Party.pcode) INNER JOIN Transferindetail ON (Stock.batchno = Transferindetail.batchno) AND (Stock.pno1 = Transferindetail.pno1)) INNER JOIN Transferin ON Transferindetail.sno = Transferin.sno) INNER JOIN Party As Party_1 On Transferin.Pcode = Party_1.Pcode" _
			 & " Where Party.Pcode In (" & rsPrinttemp4 & ") And Format(Stock.Expdate,'MMM YY') In (" & tmpMonth & ") And 'PNO1' + Ltrim(Rtrim(Str(Stock.Pno1))) + 'BATCH' + Stock.Batchno Not In (" & openformat & ") And Stock.Quantity > (0) Group By Party.Pname,Product.Pname,Product.Pack1,Product.Pack2,Product.Rack,Product.Pno1,Stock.Batchno,Stock.Mfgdate,Stock.Expdate,Stock.Purchaserate,Stock.Mrp," & XPROD1 & ""
			' The third branch covers batches with an opening record and neither a purchase nor a
			' transfer-in record. The LEFT JOIN keeps a row even when the opening supplier code
			' matches no party.
			STRQUERY2 = "SELECT Party.Pname As Company,Product.Pname As Product,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Rack As Rack,Product.Pno1 As Pno1,Stock.Batchno As Batchno, Stock.Mfgdate As Mfgdate,Stock.Expdate As Expdate ,Stock.Purchaserate As Prate,Stock.Mrp As Mrp, " & XPROD & " As Qty,(Stock.Quantity * Stock.Purchaserate) As Amt, last(Party_1.Pname) As Party,'OPE-' As Type,Last(prodstockopening.Pinvno) As Sno ,Last(prodstockopening.openingdate) As Sdate,'' As Invno, '' As Invdate,Stock.Quantity As SQty FROM (((Stock INNER JOIN PRODUCT ON Stock.pno1 = PRODUCT.pno1) INNER JOIN Party ON PRODUCT.company = Party.pcode) INNER JOIN prodstockopening ON (Stock.batchno = prodstockopening.batchno) AND (Stock.pno1 = prodstockopening.pno1)) LEFT JOIN Party As Party_1 On prodstockopening.suppcode = Party_1.Pcode" _
			 & " Where Party.Pcode In (" & rsPrinttemp4 & ") And Format(Stock.Expdate,'MMM YY') In (" & tmpMonth & ") And 'PNO1' + Ltrim(Rtrim(Str(Stock.Pno1))) + 'BATCH' + Stock.Batchno Not In (" & openformat & ") And 'PNO1' + Ltrim(Rtrim(Str(Stock.Pno1))) + 'BATCH' + Stock.Batchno Not In (" & Xstrsupply & ") And Stock.Quantity > (0) Group By Party.Pname,Product.Pname,Product.Pack1,Product.Pack2,Product.Rack,Product.Pno1,Stock.Batchno,Stock.Mfgdate,Stock.Expdate,Stock.Purchaserate,Stock.Mrp," & XPROD1 & ""
			' The fourth branch covers stock with none of the three source records; Sno '0' marks
			' these rows for the lookup further down. The right-hand side still reads the earlier
			' subquery text in openformat before the variable is overwritten with this query.
			openformat = "Select Party.Pname As Company,Product.Pname As Product,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Rack As Rack,Product.Pno1 As Pno1,Stock.Batchno As Batchno, Stock.Mfgdate As Mfgdate,Stock.Expdate As Expdate ,Stock.Purchaserate As Prate,Stock.Mrp As Mrp, " & XPROD & " As Qty,(Stock.Quantity * Stock.Purchaserate) As Amt,'' As Party,'' As Type,'0' As Sno,'' As Sdate,'' As Invno,'' As Invdate,Stock.Quantity As SQty " _
			 & " From (Stock LEFT JOIN Product On Stock.Pno1 = Product.Pno1) Left Join Party On Product.Company = Party.Pcode Where Party.Pcode In (" & rsPrinttemp4 & ") And Format(Stock.Expdate,'MMM YY') In (" & tmpMonth & ") And 'PNO1' + Ltrim(Rtrim(Str(Stock.Pno1))) + 'BATCH' + Stock.Batchno Not In (" & openformat & ") And 'PNO1' + Ltrim(Rtrim(Str(Stock.Pno1))) + 'BATCH' + Stock.Batchno Not In (" & Xstrsupply & ") And 'PNO1' + Ltrim(Rtrim(Str(Stock.Pno1))) + 'BATCH' + Stock.Batchno Not In (" & CrJsn & ") And Stock.Quantity > (0) Group By Party.Pname,Product.Pname,Product.Pack1,Product.Pack2,Product.Rack,Product.Pno1,Stock.Batchno,Stock.Mfgdate,Stock.Expdate,Stock.Purchaserate,Stock.Mrp," & XPROD1 & ""
			' The Not In filters keep the four branches apart for any one batch. UNION also drops
			' identical rows, and the result is ordered by company and product.
			Xstrsupply = "SELECT Company,Product,Pack1,Pack2,Rack, Pno1,Batchno, Mfgdate,Expdate , Prate,Mrp, Qty,Amt,Party,Type,Sno , Sdate, Invno, Invdate,SQty FROM (" & STRQUERY1 & " UNION " & Query1 & " UNION " & STRQUERY2 & " UNION " & _
			 openformat & ") Order By Company,Product"

			prsParam = Nothing
			prsParam = New ADODB.Recordset
			prsParam.Open(Xstrsupply, M_tmpConnection, CursorTypeEnum.adOpenStatic)
			' rsPrinttemp4 is reused to hold the row count, which the static cursor makes
			' available.
			rsPrinttemp4 = prsParam.RecordCount

			Dim tmpSQty, tmpPno1, tmpBatch, tmpInfo, tmpBatch1, tmpFoundBatch, tmpSnoInv, tmpDates, PP, tmpFoundPno
			Dim tmpPack1, tmpPack2, tmpParts, tmpPackQty, tmpDiv, tmpRow
			Dim tmpSupplier, tmpCompany, tmpLastCompany, tmpPos, tmp1, tmp2, tmp3, tmp4, tmp5, tmp6

			If rsPrinttemp4 > 0 Then

				Do While prsParam.EOF = False
					If IsDBNull(prsParam.Fields("SQty").Value) = False Then
						tmpSQty = Format(prsParam.Fields("SQty").Value, "########0.00")
					Else
						tmpSQty = "0"
					End If
					' Rows whose SQty formats to 0 or less are skipped entirely.
					If Val(tmpSQty) > 0 Then
						If IsDBNull(prsParam.Fields("Pno1").Value) = False Then
							tmpPno1 = prsParam.Fields("Pno1").Value
						Else
							tmpPno1 = 0
						End If
						If IsDBNull(prsParam.Fields("Batchno").Value) = False Then
							tmpBatch = prsParam.Fields("Batchno").Value
						Else
							tmpBatch = ""
						End If
						' The trailing % makes the Find a prefix match. Pno1 12 with batch "B7"
						' also matches Infocode "12B70", which is why the batch found is compared
						' with the row's own batch afterwards.
						tmpInfo = tmpPno1 & tmpBatch & "%"
						rstemp1 = 0
						tmpBatch1 = tmpBatch
						tmpFoundBatch = ""
						tmpSnoInv = ""
						tmpDates = ""
						' A non-zero Sno comes from one of the first three branches, which already
						' carry the source party and document. Sno '0' rows go through the lookup
						' chain instead.
						If Val((prsParam.Fields("Sno").Value).ToString) <> 0 Then
							PP = prsParam.Fields("Party").Value
							tmpSnoInv = prsParam.Fields("Type").Value & "-" & prsParam.Fields("Sno").Value & "::" & prsParam.Fields("Invno").Value
							tmpDates = Format(CDate(prsParam.Fields("Sdate").Value), "dd/MM/yy") & "::" & Format(CDate(prsParam.Fields("Invdate").Value), "dd/MM/yy")
							rstemp1 = 5
						Else
							' Find searches forward from the current row, so each lookup rewinds
							' first.
							rsItem.MoveFirst()
							tmpFoundBatch = ""
							rsItem.Find("Infocode Like '" & tmpInfo & "'")
							If rsItem.EOF = False Then
								tmpFoundBatch = rsItem.Fields("Batchno").Value
							End If

							' The batch match ignores case.
							If UCase(tmpBatch1) = UCase(tmpFoundBatch) Then
								PP = rsItem.Fields("Party").Value
								tmpSnoInv = rsItem.Fields("Type").Value & "-" & rsItem.Fields("Sno").Value & "::" & rsItem.Fields("Invno").Value
								tmpDates = Format(CDate(rsItem.Fields("Sdate").Value), "dd/MM/yy") & "::" & Format(CDate(rsItem.Fields("Invdate").Value), "dd/MM/yy")
								rstemp1 = 5
							End If
							If rstemp1 = 0 Then
								If tmpconname > 0 Then
									' The other databases are searched from the last opened down
									' to the first, and the first batch match stops the search.
									For tmppay = UBound(itmrs) To LBound(itmrs) Step -1
										itmrs(tmppay).MoveFirst()
										tmpFoundBatch = ""
										itmrs(tmppay).Find("Infocode Like '" & tmpInfo & "'")
										If itmrs(tmppay).EOF = False Then
											tmpFoundBatch = itmrs(tmppay).Fields("Batchno").Value
										End If

										If UCase(tmpBatch1) = UCase(tmpFoundBatch) Then
											PP = itmrs(tmppay).Fields("Party").Value
											tmpSnoInv = itmrs(tmppay).Fields("Type").Value & "-" & itmrs(tmppay).Fields("Sno").Value & "::" & itmrs(tmppay).Fields("Invno").Value
											tmpDates = Format(CDate(itmrs(tmppay).Fields("Sdate").Value), "dd/MM/yy") & "::" & Format(CDate(itmrs(tmppay).Fields("Invdate").Value), "dd/MM/yy")
											rstemp1 = 5
											Exit For
										End If
									Next
								End If
							End If
							' If no batch matched anywhere, the search falls back to the product
							' number alone. A hit there is labelled "OPENING" rather than showing
							' a document number.
							If rstemp1 = 0 Then
								rsItem.MoveFirst()
								tmpFoundPno = ""
								rsItem.Find("Pno1 Like '" & tmpPno1 & "'")
								If rsItem.EOF = False Then
									tmpFoundPno = rsItem.Fields("Pno1").Value
								End If

								If Val(tmpPno1) = Val(tmpFoundPno) Then
									PP = rsItem.Fields("Party").Value
									tmpSnoInv = "OPENING"
									tmpDates = "OPENING"
									rstemp1 = 5
								End If
								If rstemp1 = 0 Then
									If tmpconname > 0 Then
										For tmppay = UBound(itmrs) To LBound(itmrs) Step -1
											itmrs(tmppay).MoveFirst()
											tmpFoundPno = ""
											itmrs(tmppay).Find("Pno1 Like '" & tmpPno1 & "'")
											If itmrs(tmppay).EOF = False Then
												tmpFoundPno = itmrs(tmppay).Fields("Pno1").Value
											End If

											If UCase(tmpPno1) = UCase(tmpFoundPno) Then
												PP = itmrs(tmppay).Fields("Party").Value
												tmpSnoInv = "OPENING"
												tmpDates = "OPENING"
												rstemp1 = 5
												Exit For
											End If
										Next
									End If
								End If
							End If
						End If
						' t is set to 0 earlier, so the Else path runs. A row with no source found
						' is still kept, under the placeholder party value that is later displayed
						' as "OPENING STOCK". The other path would keep a row only when its party
						' appears inside the "$"-joined selected names.
						If t > 0 Then
							If rstemp1 > 0 Then
								rstemp1 = InStr(rsPrinttemp3, PP)
							End If
						Else
							If rstemp1 = 0 Then
								rstemp1 = 5
								PP = "0000001AAAAAAAAAA00001111"
							End If
						End If
						If Sk_StockQtyType > 0 Then
							If IsDBNull(prsParam.Fields("Pack1").Value) = False Then
								tmpPack1 = prsParam.Fields("Pack1").Value
							Else
								tmpPack1 = 0
							End If
							If IsDBNull(prsParam.Fields("Pack2").Value) = False Then
								tmpPack2 = prsParam.Fields("Pack2").Value
							Else
								tmpPack2 = 0
							End If
							qty = prsParam.Fields("Qty").Value
							tmpParts = Split(qty, "-")
							q1 = tmpParts(0)
							q2 = tmpParts(1)
							' Pack1 times Pack2 gives the tabs per strip. Tabs strictly above that
							' are carried into strips: with 2 and 10 the limit is 20, so "3-25"
							' becomes "4-5", while "3-20" is left unchanged because equality is
							' not carried.
							tmpPackQty = Val(tmpPack1) * Val(tmpPack2)
							If Val(q2) > Val(tmpPackQty) Then
								If Val(tmpPackQty) > 0 Then
									tmpDiv = Val(q2) / Val(tmpPackQty)
									tmpDiv = Fix(Val(tmpDiv))
									q1 = Val(q1) + Val(tmpDiv)
									q2 = Val(q2) Mod Val(tmpPackQty)
									q2 = Fix(Val(q2))
								End If
							End If
							If Val(q2) > 0 Then
								qty = Val(q1) & "-" & Val(q2)
							Else
								If Val(q1) > 0 Then
									qty = Val(q1)
								Else
									' When both parts are zero, the quantity is rebuilt from SQty.
									' For example, SQty 2 with 20 tabs per strip gives 40 tabs,
									' which is 2 strips and 0 tabs, shown as "2".
									tmpParts = Val(tmpSQty) * Val(tmpPackQty)
									q1 = Val(tmpParts) / Val(tmpPackQty)
									q1 = Fix(Val(q1))
									q2 = Val(tmpParts) Mod Val(tmpPackQty)
									q2 = Fix(Val(q2))
									If Val(q2) > 0 Then
										qty = Val(q1) & "-" & Val(q2)
									Else
										qty = Val(q1)
									End If
								End If
							End If
						Else
							' Formatting to two decimals and then Val drops trailing zeros, so
							' 12.50 is shown as 12.5.
							qty = Format(prsParam.Fields("Qty").Value, "########0.00")
							qty = Val(qty)
						End If

						If rstemp1 > 0 Then
							tmpRow = .MSHFlexGrid1.Rows
							.MSHFlexGrid1.Rows = tmpRow + 1
							.MSHFlexGrid1.set_TextMatrix(tmpRow, 0, prsParam.Fields("Product").Value)
							.MSHFlexGrid1.set_TextMatrix(tmpRow, 1, prsParam.Fields("Batchno").Value)
							.MSHFlexGrid1.set_TextMatrix(tmpRow, 2, Format(prsParam.Fields("Expdate").Value, "MM/yyyy"))
							.MSHFlexGrid1.set_TextMatrix(tmpRow, 3, qty)
							.MSHFlexGrid1.set_TextMatrix(tmpRow, 4, Format(prsParam.Fields("Mrp").Value, "########0.00"))
							.MSHFlexGrid1.set_TextMatrix(tmpRow, 5, Format(prsParam.Fields("Prate").Value, "########0.00"))
							.MSHFlexGrid1.set_TextMatrix(tmpRow, 6, Format(prsParam.Fields("Amt").Value, "########0.00"))
							.MSHFlexGrid1.set_TextMatrix(tmpRow, 7, tmpSnoInv)
							.MSHFlexGrid1.set_TextMatrix(tmpRow, 8, tmpDates)
							.MSHFlexGrid1.set_TextMatrix(tmpRow, 9, prsParam.Fields("Rack").Value)
							.MSHFlexGrid1.set_TextMatrix(tmpRow, 10, PP)
							.MSHFlexGrid1.set_TextMatrix(tmpRow, 11, prsParam.Fields("Company").Value)
							' The sort key joins supplier, company and the expiry year-month
							' ("yyyyMM"), so sorting it groups rows by supplier, then by company,
							' then by month order.
							.MSHFlexGrid1.set_TextMatrix(tmpRow, 12, .MSHFlexGrid1.get_TextMatrix(tmpRow, 10) & .MSHFlexGrid1.get_TextMatrix(tmpRow, 11) & Format(prsParam.Fields("Expdate").Value, "yyyyMM"))
						End If
					End If
					prsParam.MoveNext()
				Loop
			End If
			If Not IsNothing(prsParam) Then
				If prsParam.State = ADODB.ObjectStateEnum.adStateOpen Then prsParam.Close()
				prsParam = Nothing
			End If
			If Not IsNothing(rsItem) Then
				If rsItem.State = ADODB.ObjectStateEnum.adStateOpen Then rsItem.Close()
				rsItem = Nothing
			End If
			M_tmpConnection.Close()
			.MSHFlexGrid1.Row = 1
			.MSHFlexGrid1.Col = 12
			' Sort setting 7 sorts as case-sensitive ascending strings on column 12, which brings
			' each supplier's and company's rows together for the grouping passes.
			.MSHFlexGrid1.Sort = 7
			For tmppay = UBound(itmrs) To LBound(itmrs) Step -1
				' State 1 is the open state; only objects that were actually opened are closed.
				If itmrs(tmppay).State = 1 Then
					itmrs(tmppay).Close()
				End If
				If itmconn(tmppay).State = 1 Then
					itmconn(tmppay).Close()
				End If
			Next
			' This dry run walks the sorted rows and counts the heading, total and blank rows the
			' next pass will insert. The counting rules mirror the insertion rules exactly, so
			' tmppay ends up bounding the range the insertion loop must cover as rows are pushed
			' down.
			tmppay = .MSHFlexGrid1.Rows - 1
			For rstemp2 = 2 To .MSHFlexGrid1.Rows - 1
				If LTrim(RTrim(.MSHFlexGrid1.get_TextMatrix(rstemp2, 12))) <> "" Then
					PP = .MSHFlexGrid1.get_TextMatrix(rstemp2, 10)
					If PP <> tmpSupplier Then
						If tmp1 > 1 Then
							tmppay = tmppay + 1
						End If
						If tmp2 > 1 Then
							tmppay = tmppay + 1
						End If
						' A blank separator row is counted whenever the previous supplier had any
						' data rows.
						If tmp1 > 0 Then
							tmppay = tmppay + 1
						End If
						tmppay = tmppay + 1
						tmp2 = 0
						tmp1 = 0
						tmpCompany = ""
						tmpLastCompany = ""
					End If
					tmpSupplier = .MSHFlexGrid1.get_TextMatrix(rstemp2, 10)
					tmpCompany = .MSHFlexGrid1.get_TextMatrix(rstemp2, 11)
					If tmpCompany <> tmpLastCompany Then
						If tmp1 > 1 Then
							tmppay = tmppay + 1
						End If
						tmppay = tmppay + 1
						tmp1 = 0
						tmp2 = tmp2 + 1
					End If
					tmpLastCompany = .MSHFlexGrid1.get_TextMatrix(rstemp2, 11)
					tmp1 = tmp1 + 1
				End If
			Next
			tmp1 = 0
			tmp2 = 0
			' tmp1 counts data rows in the current company, tmp2 counts companies under the
			' current supplier, and tmp3, tmp4 and tmp6 hold company, supplier and grand amount
			' totals. tmp5 counts suppliers.
			tmpPos = 2
			tmppay = tmppay - 2
			PP = ""
			tmpSupplier = ""
			For rstemp2 = 2 To tmppay
				' RowData 20 marks a data row that has already been grouped. Rows with a sort key
				' in column 12 are data rows; inserted heading and total rows have none.
				If LTrim(RTrim(.MSHFlexGrid1.get_TextMatrix(rstemp2, 12))) <> "" Or .MSHFlexGrid1.get_RowData(rstemp2) <> "20" Then
					' The amount and party are read before any insertion, because the rows
					' inserted above this one push it down.
					Xtotal = Val(.MSHFlexGrid1.get_TextMatrix(rstemp2, 6))
					PP = .MSHFlexGrid1.get_TextMatrix(rstemp2, 10)
					tmpPos = rstemp2
					.MSHFlexGrid1.set_RowData(rstemp2, 20)
					' The placeholder party from the lookup is shown as "OPENING STOCK" in
					' headings and is compared in that form.
					If PP = "0000001AAAAAAAAAA00001111" Then
						PP = "OPENING STOCK"
					End If
					If PP <> tmpSupplier Then
						If tmp1 > 1 Then
							' Each insertion appends a blank row and moves it to tmpPos with
							' set_RowPosition. This pushes the current data row down by one, and
							' tmpPos then steps past the new row to keep pointing at that data
							' row.
							.MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows + 1

							tmpRow = .MSHFlexGrid1.Rows - 1

							.MSHFlexGrid1.set_RowPosition(tmpRow, tmpPos)

							.MSHFlexGrid1.set_TextMatrix(tmpPos, 0, "TOTAL")
							.MSHFlexGrid1.set_TextMatrix(tmpPos, 6, Format(Val(tmp3), "########0.00"))
							tmpPos = tmpPos + 1

						End If
						' A supplier total is only written when the supplier had more than one
						' company; a single company's TOTAL already gives the same figure.
						If tmp2 > 1 Then
							.MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows + 1

							tmpRow = .MSHFlexGrid1.Rows - 1

							.MSHFlexGrid1.set_RowPosition(tmpRow, tmpPos)

							.MSHFlexGrid1.set_TextMatrix(tmpPos, 0, "SUPPLIER TOTAL")
							.MSHFlexGrid1.CellFontBold = True
							.MSHFlexGrid1.set_TextMatrix(tmpPos, 6, Format(Val(tmp4), "########0.00"))
							tmpPos = tmpPos + 1
						End If
						If tmp1 > 0 Then
							.MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows + 1

							tmpRow = .MSHFlexGrid1.Rows - 1

							.MSHFlexGrid1.set_RowPosition(tmpRow, tmpPos)

							tmpPos = tmpPos + 1

						End If
						.MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows + 1

						tmpRow = .MSHFlexGrid1.Rows - 1

						.MSHFlexGrid1.set_RowPosition(tmpRow, tmpPos)

						.MSHFlexGrid1.set_TextMatrix(tmpPos, 0, "SUPPLIER : " & PP)
						.MSHFlexGrid1.Row = tmpPos
						.MSHFlexGrid1.Col = 0
						' Setting Row and Col first makes the cell formatting apply to the heading
						' cell just written.
						.MSHFlexGrid1.CellBackColor = Color.Yellow
						tmpCompany = ""
						tmpLastCompany = ""
						tmp2 = 0
						tmpPos = tmpPos + 1
						tmp1 = 0
						tmp3 = 0
						tmp4 = 0

						tmp5 = tmp5 + 1
					End If
					' Supplier and company are reread from tmpPos because the data row has moved
					' down past the inserted rows.
					tmpSupplier = .MSHFlexGrid1.get_TextMatrix(tmpPos, 10)
					tmpCompany = .MSHFlexGrid1.get_TextMatrix(tmpPos, 11)
					If tmpCompany <> tmpLastCompany Then
						If tmp1 > 1 Then
							.MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows + 1

							tmpRow = .MSHFlexGrid1.Rows - 1

							.MSHFlexGrid1.set_RowPosition(tmpRow, tmpPos)

							.MSHFlexGrid1.set_TextMatrix(tmpPos, 0, "TOTAL")
							.MSHFlexGrid1.set_TextMatrix(tmpPos, 6, Format(Val(tmp3), "########0.00"))
							tmpPos = tmpPos + 1
						End If
						.MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows + 1

						tmpRow = .MSHFlexGrid1.Rows - 1

						.MSHFlexGrid1.set_RowPosition(tmpRow, tmpPos)

						' Every company gets a bold heading, but a TOTAL row only when the
						' previous company had more than one data row.
						.MSHFlexGrid1.set_TextMatrix(tmpPos, 0, "COMPANY : " & tmpCompany)
						.MSHFlexGrid1.Row = tmpPos
						.MSHFlexGrid1.Col = 0
						.MSHFlexGrid1.CellFontBold = True
						tmp2 = tmp2 + 1
						tmpPos = tmpPos + 1

						tmp1 = 0

						tmp3 = 0
					End If
					tmpLastCompany = .MSHFlexGrid1.get_TextMatrix(tmpPos, 11)
					tmp1 = tmp1 + 1
					tmp3 = Val(tmp3) + Val(Xtotal)
					tmp4 = Val(tmp4) + Val(Xtotal)
					tmp6 = Val(tmp6) + Val(Xtotal)
					' Moving the loop variable to the data row's new position makes Next continue
					' with the row after it, so the inserted rows are never revisited.
					rstemp2 = tmpPos

					' tmpSupplier gets the same conversion that PP got before its comparison.
					' Without it, every placeholder row would look like a new supplier.
					If tmpSupplier = "0000001AAAAAAAAAA00001111" Then
						tmpSupplier = "OPENING STOCK"
					End If
				End If
			Next
			' The totals for the last company and supplier are appended at the end, since no later
			' row triggers them inside the loop.
			If tmp1 > 1 Then
				tmpRow = .MSHFlexGrid1.Rows
				.MSHFlexGrid1.Rows = tmpRow + 1

				.MSHFlexGrid1.set_TextMatrix(tmpRow, 0, "TOTAL")
				.MSHFlexGrid1.set_TextMatrix(tmpRow, 6, Format(Val(tmp3), "########0.00"))
			End If
			If tmp2 > 1 Then
				tmpRow = .MSHFlexGrid1.Rows
				.MSHFlexGrid1.Rows = tmpRow + 1

				.MSHFlexGrid1.set_TextMatrix(tmpRow, 0, "SUPPLIER TOTAL")
				.MSHFlexGrid1.set_TextMatrix(tmpRow, 6, Format(Val(tmp4), "########0.00"))
			End If
			' A grand total appears only when more than one supplier heading was written, preceded
			' by one blank row.
			If tmp5 > 1 Then
				tmpRow = .MSHFlexGrid1.Rows
				.MSHFlexGrid1.Rows = tmpRow + 1

				tmpRow = .MSHFlexGrid1.Rows
				.MSHFlexGrid1.Rows = tmpRow + 1

				.MSHFlexGrid1.set_TextMatrix(tmpRow, 0, "GRAND TOTAL")
				.MSHFlexGrid1.set_TextMatrix(tmpRow, 6, Format(Val(tmp6), "########0.00"))
			End If
			.MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows + 1

			.MSHFlexGrid1.FixedRows = 1

			.MSHFlexGrid1.Row = 1
			.MSHFlexGrid1.Col = 0
			' The three helper columns (supplier, company, sort key) are dropped once grouping is
			' done, leaving the ten visible columns.
			.MSHFlexGrid1.set_Cols(.MSHFlexGrid1.get_Cols - 3)

			.Label3.Font = New Font(.Label3.Font.Name.ToString, .Label3.Font.Size, FontStyle.Bold)

			.Text = "SUPPLIER WISE COMPANY STOCK EXPIRY REPORT(Near Expiry)"
			.Label3.Text = "SUPPLIER WISE COMPANY STOCK EXPIRY REPORT"
			.Show()
			' The form title and up to 200 characters of the label text are passed to the user
			' log.
			WriteUserlog(myform.Text, Mid(myform.Label3.Text, 1, 200), rs, LoginOperator, "", "", "", "", Nothing, 1, 0)

		End With
	End Sub
End Module
