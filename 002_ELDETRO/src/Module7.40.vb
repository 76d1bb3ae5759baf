' Fills a grid on the given form with every recorded line for the product chosen in its product
' box: sales, transfers out, purchases, transfers in and, when a parameter row enables it, pack
' lines, newest first, followed by a totals row. It first runs the union query against the current
' database through pms.Db. If that returns nothing, it opens each company database in turn, from
' the index CompanyListReturn(Nothing) gives down to 1, and uses the first one that returns rows.
' If no database has rows it exits without touching the grid. Party names come from seeking
' pms.Mytable3 by each row's pcode, and the details frame is then sized, shown and given focus.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module Module7
    Public Sub dmSaleAndPurchaseDetailPartyProductWise(ByRef asFrm As Object)
        ' With On Error Resume Next, any failing line is skipped and the next one runs, so a
        ' failed query, open or seek does not end the routine.
        On Error Resume Next

        Dim objdbUttarPurchase As Object
        Dim strPath As String
        Dim intCompany As Integer
        Dim i As Integer
        Dim ActCtrl As Object
        Dim rstTempPure As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim strSql As String
        Dim GirdRows As Integer
        Dim lngPcode As Object
        Dim M1, M2 As Double
        Dim strSql2 As String
        Dim intFound As Integer
        Dim sino As String
        Dim BillSeriesSize As Integer
        Dim strTempPrdName As String
        ActCtrl = asFrm.ActiveControl
        Dim strchkprod As String
        pms.Mytable5.Index = "sale1"
        strchkprod = asFrm.TextPrd.Text
        ' An empty product box stops the routine before any query is built.
        If strchkprod = "" Then
            MsgBox("First Select The Product")
            Exit Sub
        End If
        ' Val turns the code held in the box's AccessibleDescription into a number, giving 0 for
        ' non-numeric text. Str then adds a leading space for positive numbers, which LTrim/RTrim
        ' strip, so 125 becomes "125" in the SQL.
        lngPcode = Val(asFrm.TextPrd.AccessibleDescription)


        If IsDBNull(pms.Mytable328.Fields("BillSeriesSize").Value) = False Then
            BillSeriesSize = pms.Mytable328.Fields("BillSeriesSize").Value

        Else
            BillSeriesSize = 1
        End If
        Dim SHOWPACKINSALE As Integer = 0
        Dim Mrowwwthityy As DataRow()
        ' The filter only matches rows whose fieldvalue1 is 1, so SHOWPACKINSALEValue ends up as 1
        ' when such a row exists and 0 otherwise.
        Mrowwwthityy = KbModCommonForAll.GetParameter2DataTable("fieldname1='SHOWPACKINSALECTRLD' and fieldvalue1=1", False, 0, False)
        SHOWPACKINSALE = Mrowwwthityy.Length
        Dim SHOWPACKINSALEValue As Integer = 0
        If SHOWPACKINSALE > 0 Then
            SHOWPACKINSALEValue = Mrowwwthityy(0).Item("fieldvalue1")
        End If
        Dim purchasestring As String
        ' Builds the inbound half of the union. It reads purchase and transfer-in lines, tagged
        ' 'PUR-' and 'TIN-', with numberd fixed at 0 so the grid shows the tagged number. Its
        ' columns must keep the same order and count as the sale SELECTs, because UNION matches
        ' columns by position.
        purchasestring = "SELECT 'PUR-' + b.sno as INVNO,b.qtybilled as quantity ,b.qtyfree as freequantity,b.mrp, b.purchaserate as rate,b.discountper,a.sdate as invdate,a.pcode,0 as numberd " & " from purchasedetail b inner join purchase a on b.sno = a.sno " & " where b.pno1=" & LTrim(RTrim(Str(lngPcode))) & " union " & _
                              " SELECT  'TIN-' + b.sno as INVNO,b.qtybilled as quantity ,b.qtyfree as freequantity,b.mrp, b.purchaserate as rate,b.discountper,a.sdate as invdate,a.pcode,0 as numberd " & " from transferindetail b inner join transferin a on b.sno = a.sno " & " where b.pno1=" & LTrim(RTrim(Str(lngPcode)))
        ' Flag 0 unions sale, transfer-out and inbound lines. The trailing ORDER BY sorts the
        ' whole union by invdate, newest first, and UNION drops rows that are identical in every
        ' column.
        If SHOWPACKINSALEValue = 0 Then
            strSql2 = "select 'SALE-'+saledetail.invno AS INVNO,saledetail.quantity,saledetail.freequantity,saledetail.mrp,saledetail.rate," & _
        " saledetail.discountper,sale.invdate,sale.pcode,sale.numberd" & _
              " from saledetail  inner join sale on saledetail.invno = sale.invno" & _
              " where (saledetail.invno in  (select sale.invno from sale) and pno1=" & LTrim(RTrim(Str(lngPcode))) & ")" & _
                " " & _
         " union " & _
         " select 'TOUT-'+transferoutdetail.invno AS INVNO,transferoutdetail.quantity,transferoutdetail.freequantity," & _
              " transferoutdetail.mrp,transferoutdetail.rate,transferoutdetail.discountper,transferout.invdate," & _
              " transferout.pcode,transferout.numberd " & _
              " from transferoutdetail inner join transferout on transferoutdetail.invno = transferout.invno " & _
              " where (transferoutdetail.invno in (select transferout.invno from transferout) " & _
             " and pno1=" & LTrim(RTrim(Str(lngPcode))) & ") union " & purchasestring & " order by invdate desc"
        Else
            ' Flag 1 is the same query with a PACK/PACKDETAIL block added, tagged 'PACK-'.
            strSql2 = "select 'SALE-'+saledetail.invno AS INVNO,saledetail.quantity,saledetail.freequantity,saledetail.mrp,saledetail.rate," & _
        " saledetail.discountper,sale.invdate,sale.pcode,sale.numberd" & _
              " from saledetail  inner join sale on saledetail.invno = sale.invno" & _
              " where (saledetail.invno in  (select sale.invno from sale) and pno1=" & LTrim(RTrim(Str(lngPcode))) & ")" & _
                " " & _
         " union " & _
         " select 'TOUT-'+transferoutdetail.invno AS INVNO,transferoutdetail.quantity,transferoutdetail.freequantity," & _
              " transferoutdetail.mrp,transferoutdetail.rate,transferoutdetail.discountper,transferout.invdate," & _
              " transferout.pcode,transferout.numberd " & _
              " from transferoutdetail inner join transferout on transferoutdetail.invno = transferout.invno " & _
              " where (transferoutdetail.invno in (select transferout.invno from transferout) " & _
             " and pno1=" & LTrim(RTrim(Str(lngPcode))) & ") " & _
         " union " & _
         " select 'PACK-'+PACKDETAIL.invno AS INVNO,PACKDETAIL.quantity,PACKDETAIL.freequantity," & _
              " PACKDETAIL.mrp,PACKDETAIL.rate,PACKDETAIL.discountper,PACK.invdate," & _
              " PACK.pcode,PACK.numberd " & _
              " from PACKDETAIL inner join PACK on PACKDETAIL.invno = PACK.invno " & _
              " where (PACKDETAIL.invno in (select PACK.invno from PACK) " & _
             " and pno1=" & LTrim(RTrim(Str(lngPcode))) & ") union " & purchasestring & " order by invdate desc"
        End If

        ' For a dynaset, RecordCount is above zero whenever any row exists, which is all the test
        ' below needs.
        rstTempPure = pms.Db.OpenRecordset(strSql2, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        GirdRows = 1
        If rstTempPure.RecordCount > 0 Then
            rstTempPure.MoveFirst()
            ' The product box is locked only when history is found in the current database, not
            ' when it comes from a company database.
            asFrm.TextPrd.ReadOnly = True
        Else
            intFound = 0
            For intCompany = pms.CompanyListReturn(Nothing) To 1 Step -1
                sino = pms.CompanyListReturn(intCompany)
                ' Each company database is located as WArea plus the company entry plus ".accdb"
                ' and opened with the shared password.
                strPath = Module1.WArea & sino
                objdbUttarPurchase = Module10.DAODBEngine_definst.Workspaces(0).OpenDatabase(strPath & ".accdb", False, False, ";pwd=" & pms.D_pwd)
                If SHOWPACKINSALEValue = 0 Then
                    strSql2 = "select 'SALE-'+saledetail.invno AS INVNO,saledetail.quantity,saledetail.freequantity,saledetail.mrp,saledetail.rate," & _
                " saledetail.discountper,sale.invdate,sale.pcode,sale.numberd " & _
                      " from saledetail  inner join sale on saledetail.invno = sale.invno" & _
                      " where (saledetail.invno in  (select sale.invno from sale) and pno1=" & LTrim(RTrim(Str(lngPcode))) & ")" & _
                        " " & _
                 " union " & _
                 " select 'TOUT-'+transferoutdetail.invno AS INVNO,transferoutdetail.quantity,transferoutdetail.freequantity," & _
                      " transferoutdetail.mrp,transferoutdetail.rate,transferoutdetail.discountper,transferout.invdate," & _
                      " transferout.pcode,transferout.numberd " & _
                      " from transferoutdetail inner join transferout on transferoutdetail.invno = transferout.invno " & _
                      " where (transferoutdetail.invno in (select transferout.invno from transferout) " & _
                     " and pno1=" & LTrim(RTrim(Str(lngPcode))) & ") union " & purchasestring & " order by invdate desc"
                Else
                    strSql2 = "select 'SALE-'+saledetail.invno AS INVNO,saledetail.quantity,saledetail.freequantity,saledetail.mrp,saledetail.rate," & _
                " saledetail.discountper,sale.invdate,sale.pcode,sale.numberd " & _
                      " from saledetail  inner join sale on saledetail.invno = sale.invno" & _
                      " where (saledetail.invno in  (select sale.invno from sale) and pno1=" & LTrim(RTrim(Str(lngPcode))) & ")" & _
                        " " & _
                 " union " & _
                 " select 'TOUT-'+transferoutdetail.invno AS INVNO,transferoutdetail.quantity,transferoutdetail.freequantity," & _
                      " transferoutdetail.mrp,transferoutdetail.rate,transferoutdetail.discountper,transferout.invdate," & _
                      " transferout.pcode,transferout.numberd " & _
                      " from transferoutdetail inner join transferout on transferoutdetail.invno = transferout.invno " & _
                      " where (transferoutdetail.invno in (select transferout.invno from transferout) " & _
                     " and pno1=" & LTrim(RTrim(Str(lngPcode))) & ") " & _
                 " union " & _
                 " select 'PACK-'+PACKDETAIL.invno AS INVNO,PACKDETAIL.quantity,PACKDETAIL.freequantity," & _
                      " PACKDETAIL.mrp,PACKDETAIL.rate,PACKDETAIL.discountper,PACK.invdate," & _
                      " PACK.pcode,PACK.numberd " & _
                      " from PACKDETAIL inner join PACK on PACKDETAIL.invno = PACK.invno " & _
                      " where (PACKDETAIL.invno in (select PACK.invno from PACK) " & _
                     " and pno1=" & LTrim(RTrim(Str(lngPcode))) & ") union " & purchasestring & "  order by invdate desc"

                End If

                ' Closes the previous recordset before replacing it. On the first pass this is the
                ' empty result from the current database.
                rstTempPure.Close()
                rstTempPure = objdbUttarPurchase.OpenRecordset(strSql2, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                ' The first company with rows wins, and Exit For keeps that recordset open for the
                ' grid loop below.
                If rstTempPure.RecordCount > 0 Then
                    intFound = 1
                    Exit For
                End If
            Next intCompany
            ' No rows in any database leaves the grid and frame as they were.
            If intFound = 0 Then
                Exit Sub
            End If
        End If

        asFrm.MSHFlexGrid1.Visible = True
        asFrm.MSHFlexGrid1.SendToBack()
        ' Header row 0 plus one empty row. Each record adds a row before writing at GirdRows,
        ' which starts at 1, so there is always one spare row after the last data row.
        asFrm.MSHFlexGrid1.set_Cols(8)
        asFrm.MSHFlexGrid1.Rows = 2
        asFrm.MSHFlexGrid1.set_TextMatrix(0, 0, "Inv No.")
        asFrm.MSHFlexGrid1.set_ColWidth(0, 1700)
        asFrm.MSHFlexGrid1.set_TextMatrix(0, 1, "Inv Date")
        asFrm.MSHFlexGrid1.set_ColWidth(1, 1200)
        asFrm.MSHFlexGrid1.set_TextMatrix(0, 2, "Quantity")
        asFrm.MSHFlexGrid1.set_ColWidth(2, 1200)
        asFrm.MSHFlexGrid1.set_TextMatrix(0, 3, "Free")
        asFrm.MSHFlexGrid1.set_ColWidth(3, 1200)
        asFrm.MSHFlexGrid1.set_TextMatrix(0, 4, "MRP")
        asFrm.MSHFlexGrid1.set_ColWidth(4, 1000)
        asFrm.MSHFlexGrid1.set_TextMatrix(0, 5, "Rate")
        asFrm.MSHFlexGrid1.set_ColWidth(5, 1200)
        asFrm.MSHFlexGrid1.set_TextMatrix(0, 6, "Disc.%")
        asFrm.MSHFlexGrid1.set_ColWidth(6, 1200)
        asFrm.MSHFlexGrid1.set_TextMatrix(0, 7, "Party Name")
        asFrm.MSHFlexGrid1.set_ColWidth(7, 2500)
        asFrm.MSHFlexGrid1.set_ColAlignment(7, 1)
        While rstTempPure.EOF = False
            asFrm.MSHFlexGrid1.Rows = asFrm.MSHFlexGrid1.Rows + 1
            asFrm.MSHFlexGrid1.Row = GirdRows
            ' A positive numberd is shown instead of the tagged invoice number. Purchase and
            ' transfer-in rows carry 0, so they always show 'PUR-' or 'TIN-'.
            If rstTempPure.Fields("numberd").Value > 0 Then
                asFrm.MSHFlexGrid1.set_TextMatrix(GirdRows, 0, rstTempPure.Fields("numberd").Value)
            Else
                asFrm.MSHFlexGrid1.set_TextMatrix(GirdRows, 0, rstTempPure.Fields("invno").Value)
            End If
            strTempPrdName = asFrm.MSHFlexGrid1.get_TextMatrix(GirdRows, 0)
            If InStr(strTempPrdName, "pur") > 0 Then
            End If
            ' Dates show as day/month/year.
            asFrm.MSHFlexGrid1.set_TextMatrix(GirdRows, 1, Format(rstTempPure.Fields("invdate").Value, "dd/MM/yyyy"))
            asFrm.MSHFlexGrid1.set_TextMatrix(GirdRows, 2, rstTempPure.Fields("quantity").Value)
            ' Paid quantity (M1) and free quantity (M2) are summed over every row, whatever its
            ' source, so purchase and sale quantities are added together.
            M1 = M1 + rstTempPure.Fields("quantity").Value
            ' Free quantity is shown with one decimal; MRP, rate and discount below use two.
            asFrm.MSHFlexGrid1.set_TextMatrix(GirdRows, 3, Format(rstTempPure.Fields("freequantity").Value, "########0.0"))
            M2 = M2 + rstTempPure.Fields("freequantity").Value
            asFrm.MSHFlexGrid1.set_TextMatrix(GirdRows, 4, Format(rstTempPure.Fields("mrp").Value, "########0.00"))
            asFrm.MSHFlexGrid1.set_TextMatrix(GirdRows, 5, Format(rstTempPure.Fields("rate").Value, "########0.00"))
            asFrm.MSHFlexGrid1.set_TextMatrix(GirdRows, 6, Format(rstTempPure.Fields("discountper").Value, "########0.00"))
            ' The Seek depends on Mytable3's current index being keyed by the same values as
            ' pcode. The "Party Name" column shows pname from the record it lands on.
            pms.Mytable3.Seek("=", rstTempPure.Fields("pcode").Value)
            asFrm.MSHFlexGrid1.set_TextMatrix(GirdRows, 7, pms.Mytable3.Fields("pname").Value)
            GirdRows = GirdRows + 1
            rstTempPure.MoveNext()
        End While
        ' Worked example with 3 records: the loop leaves 5 rows and GirdRows at 4. The next lines
        ' make 6 rows, move GirdRows to 5, then make 8 rows. The total lands on row 5, leaving row
        ' 4 blank as a separator and rows 6 and 7 empty.
        asFrm.MSHFlexGrid1.Rows = asFrm.MSHFlexGrid1.Rows + 1
        GirdRows = GirdRows + 1
        asFrm.MSHFlexGrid1.Rows = asFrm.MSHFlexGrid1.Rows + 2
        asFrm.MSHFlexGrid1.set_TextMatrix(GirdRows, 1, "Total")
        asFrm.MSHFlexGrid1.set_TextMatrix(GirdRows, 2, Format(M1, "########0.0"))
        asFrm.MSHFlexGrid1.set_TextMatrix(GirdRows, 3, Format(M2, "########0.0"))
        ' Doubling "&" makes the label show a literal ampersand instead of treating it as a
        ' mnemonic marker.
        asFrm.lblPrdName(0).Text = "Previous Invoice Details of " & Replace(asFrm.TextPrd.Text, "&", "&&")
        ' The frame sits at a fixed top and is inset 50 units inside Frame5. Shape3 takes the
        ' frame's width, and lblPrdName(2) is placed 300 units from its right edge.
        asFrm.frmProductDetails.Top = 3100
        asFrm.frmProductDetails.Left = asFrm.Frame5.Left + 50
        asFrm.frmProductDetails.Width = asFrm.Frame5.Width - 50
        asFrm.Shape3.Width = asFrm.frmProductDetails.Width
        asFrm.frmProductDetails.Visible = True
        asFrm.lblPrdName(2).Left = asFrm.frmProductDetails.Width - 300
        ' Focus goes to the grid with the cursor on the date cell of the first data row.
        asFrm.MSHFlexGrid1.Focus()
        asFrm.MSHFlexGrid1.Col = 1
        asFrm.MSHFlexGrid1.Row = 1
    End Sub

End Module
