' Replaces one sale line on an existing invoice with the values now in a grid row of the form. It
' reads the row's product number and batch, loads the matching saledetail rows by invoice number,
' product, batch and position, returns their paid and free quantity to stock, then deletes them
' along with their tax-detail rows. If the row still has a batch, it takes the new quantities out
' of stock, inserts fresh saledetail and InvProdWiseTaxDetail rows, and rewrites the sale header
' from the form's text boxes. The order matters: old stock is restored before the old row is
' deleted, and that reversal finishes before the new quantity is removed.
Partial Module pmsModSale

    ''' <summary>
    ''' FRM is late-bound, so every control and grid call is resolved at run time. RowIndex arrives
    ''' as text and is converted to Integer implicitly.
    ''' </summary>
    Public Sub asAcceptItemsOnOK(ByVal FRM As Object, ByVal RowIndex As String)
        ' A failing statement is skipped and execution goes on, so a bad conversion, missing
        ' control or failed query does not stop the later deletes, inserts or header update.
        On Error Resume Next
        Dim FRM1 As Object
        FRM1 = FRM
        Dim SqlStr As String = ""
        Dim DateStr1 As String = ""
        Dim DateStr2 As String = ""
        Dim Tmppno As Long = 0
        Dim TmpBatchno As String = ""
        Dim TmpTotQty As Double = 0
        Dim TmpQty As Double = 0
        Dim TmpFreeQty As Double = 0
        Dim TmpMrp As Double = 0
        Dim TmpOrgrate As Double = 0
        Dim TmpRate As Double = 0
        Dim ProductPos As Integer = 0
        Dim RowIndex1 As Integer = 0
        RowIndex1 = RowIndex
        Dim TmpInvQty As String = ""
        Dim TmpPcode1 As Long = 0
        Dim TmpPname1 As String = ""
        Dim TmpInvQty1 As Double = 0
        Dim TmpQty1 As Double = 0
        Dim TmpFreeQty1 As Double = 0
        Dim Tmpdis1 As Double = 0
        Dim Tmpnetrate1 As Double = 0
        Dim Tmpnetamount1 As Double = 0
        Dim TmpTax1 As Double = 0
        Dim Tmpamount1 As Double = 0
        Dim TmpOrgrate1 As Double = 0
        Dim TmpAmount As Double = 0
        Dim TmpGroupName As String = ""
        Dim TmpDiscPer As Double = 0
        Dim TmpDiscUnitPackType As String = ""
        Dim Pcode As Long
        Dim TmpOpPerKG As String = ""
        Dim RowIndex11 As Integer = RowIndex
        Pcode = FRM.Txtno.Text

        ' Column 2 holds the batch and column 19 the product number. Together with the invoice
        ' number and ProductPos they identify the existing saledetail rows.
        TmpBatchno = FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 2)
        Tmppno = Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 19))
        TmpInvQty = FRM.Txtno.Text
        TmpPcode1 = Val(Tmppno)

        ' The batch is trimmed on both sides, and this trimmed value is the match key in the
        ' select.
        TmpPname1 = LTrim(RTrim(TmpBatchno))

        TmpInvQty1 = TmpQty
        TmpQty1 = TmpFreeQty
        TmpFreeQty1 = TmpMrp
        Tmpdis1 = TmpRate
        Tmpnetrate1 = TmpOrgrate

        ' These cells are read here, but the insert below reads the same grid cells again
        ' directly.
        Tmpnetamount1 = Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 10))
        TmpTax1 = Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 15))
        Tmpamount1 = Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 14))
        TmpDiscPer = Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 16))
        TmpOrgrate1 = Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 17))
        TmpAmount = Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 18))

        If LTrim(RTrim(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 12))) <> "" Then
            TmpGroupName = FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 12)
        End If

        TmpDiscUnitPackType = FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 13)

        ' ProductPos separates several lines of the same product and batch on one invoice. It keys
        ' both deletes and the insert, and it is stored as RECPOS in the tax table.
        ProductPos = Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, RowIndex))

        Dim MfgDate As String
        Dim ExpDate As String
        Dim TmpMonth As String
        Dim TmpDay As Integer
        Dim TmpDate As Date
        Dim TmpYear As Integer

        ' The unquoted text NULL goes straight into the SQL, so the column receives a database
        ' null.
        MfgDate = "NULL"
        ExpDate = "NULL"
        TmpMonth = ""

        ' For example, "03/2025" gives month "03" and year 2025, so DateSerial(2025,3,1) becomes a
        ' #-wrapped date literal in the current culture's short-date form.
        If LTrim(RTrim(DateStr1)) <> "" Then
            TmpMonth = Left(DateStr1, 2)
            TmpYear = Right(DateStr1, 4)
            TmpDay = 1
            TmpDate = DateSerial(Val(TmpYear), Val(TmpMonth), Val(TmpDay))
            MfgDate = "#" & TmpDate & "#"
        End If

        If LTrim(RTrim(DateStr2)) <> "" Then
            TmpMonth = Left(DateStr2, 2)
            TmpYear = Right(DateStr2, 4)
            TmpDay = 1
            TmpDate = DateSerial(Val(TmpYear), Val(TmpMonth), Val(TmpDay))
            ExpDate = "#" & TmpDate & "#"
        End If

        Dim dx As New DataTable
        ' Single quotes in text values are doubled, while numbers are concatenated as they are.
        SqlStr = "Select * From Saledetail Where Invno = '" & Replace(FRM.Txtno.Text, "'", "''") & "' and Pno1=" & TmpPcode1 & " and Batchno='" & Replace(TmpPname1, "'", "''") & "' and ProductPos=" & ProductPos
        dx = pmsCommon.pmsReturnDataTable(SqlStr)
        For I As Integer = 0 To dx.Rows.Count - 1

            TmpQty = dx.Rows(I).Item("quantity")
            TmpFreeQty = dx.Rows(I).Item("freequantity")
            ' Stock holds paid and free units together, so quantity 10 with free quantity 2
            ' returns 12 units.
            TmpTotQty = TmpQty + TmpFreeQty
            TmpMrp = dx.Rows(I).Item("Mrp")
            TmpRate = dx.Rows(I).Item("rate")
            TmpOrgrate = dx.Rows(I).Item("Orgrate")

            ' The old line's units go back to stock while its values are still loaded, before the
            ' record is deleted.
            pmsCommon.Sk_AddtoStock_Sql(TmpPcode1, TmpPname1, TmpMrp, TmpOrgrate, TmpRate, TmpTotQty, "", "", "", 0, 0)

            ' The deletes use the fetched row's pno1 and batchno rather than the grid values, so
            ' they remove exactly the row just restored to stock.
            pmsCommon.pmsRunQuery("Delete from saledetail where pno1=" & dx.Rows(I).Item("pno1") & " AND INVNO='" & Replace(FRM.Txtno.Text, "'", "''") & "' and batchno='" & Replace(dx.Rows(I).Item("batchno").ToString(), "'", "''") & "' and ProductPos=" & ProductPos)

            ' Tax rows are keyed by invoice number, INVTYPE 'SALE', product, batch, and RECPOS
            ' equal to ProductPos.
            pmsCommon.pmsRunQuery("DELETE FROM INVPRODWISETAXDETAIL WHERE INVNO='" & Replace(FRM.Txtno.Text.Trim, "'", "''") & "' AND INVTYPE='SALE' AND PNO1=" & dx.Rows(I).Item("pno1") & "  AND BATCHNO='" & Replace(dx.Rows(I).Item("batchno").ToString(), "'", "''") & "' AND RECPOS=" & ProductPos)

        Next

        dx.Dispose()


        ''InserT

        If LTrim(RTrim(TmpPname1)) <> "" Then
            ' If the batch is blank, the old line is only removed, and no new line is inserted and
            ' the header is not updated.
            DateStr1 = ""
            TmpOpPerKG = ""
            TmpQty = 0
            TmpFreeQty = 0
            TmpTotQty = 0


            If LTrim(RTrim(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 3))) <> "" Then
                DateStr1 = FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 3)
            End If

            If LTrim(RTrim(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 4))) <> "" Then
                TmpOpPerKG = FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 4)
            End If


            ' The new quantities come from columns 8 and 9. For example, 5 plus 1 free removes 6
            ' units.
            TmpQty = Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 8))
            TmpFreeQty = Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 9))

            TmpTotQty = TmpQty + TmpFreeQty


            ' MRP comes from column 5, rate from column 7 and original rate from column 6.
            TmpMrp = Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 5))
            TmpRate = Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 7))
            TmpOrgrate = Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 6))

            ' This removal uses the grid values. Editing a line from 10+2 to 5+1 adds 12 units
            ' back and then removes 6, a net gain of 6.
            SK_ModReplaceInOut.Sk_RemoveFromStock(Tmppno, TmpBatchno, TmpTotQty)

            SqlStr = ""
            ' The mapping is discountper from column 10, discount from 15, Amount from 14, TAX
            ' from 16, netrate from 17, netamount from 18, taxper from the text in 12, and
            ' godownname from 13. cashdis is fixed at 0.
            SqlStr = "insert into saledetail (Invno,Pno1,batchno,quantity,freequantity,Mrp,rate,orgrate,discountper, discount,Amount,TAX,netrate,netamount,taxper,expdate,godownname,cashdis,ProductPos)values('" & Replace(FRM.Txtno.Text.Trim, "'", "''") & "'," & Tmppno & ",'" & Replace(LTrim(RTrim(TmpBatchno)), "'", "''") & "'," & TmpQty & "," & TmpFreeQty & "," & TmpMrp & "," & TmpRate & "," & TmpOrgrate & "," & Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 10)) & "," & Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 15)) & "," & Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 14)) & "," & Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 16)) & "," & Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 17)) & "," & Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 18)) & ",'" & Replace(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 12), "'", "''") & "'," & ExpDate & ",'" & Replace(LTrim(RTrim(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 13))), "'", "''") & "',0," & ProductPos & ")"

            pmsCommon.pmsRunQuery(SqlStr)

            ' Columns 21 to 35 feed, in order, CGST, SGST, IGST, cess and tax1, each as on-amount,
            ' percent and tax amount.
            SqlStr = "INSERT INTO InvProdWiseTaxDetail(invno, invtype, pno1, batchno, recpos, cgstonamt, cgsttaxper, cgsttaxamt, sgstonamt, sgsttaxper, sgsttaxamt, igstonamt, igsttaxper, igsttaxamt, cessonamt, cesstaxper, cesstaxamt, tax1onamt, tax1taxper, tax1taxamt) VALUES('" & Replace(FRM.TXTNO.TEXT.TRIM(), "'", "''") & "','SALE'," & Tmppno & ",'" & Replace(LTrim(RTrim(TmpBatchno)), "'", "''") & "'," & ProductPos & "," & Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 21)) & " ," & Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 22)) & "," & Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 23)) & "," & Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 24)) & " ," & Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 25)) & "," & Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 26)) & "," & Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 27)) & "," & Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 28)) & "," & Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 29)) & "," & Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 30)) & "," & Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 31)) & "," & Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 32)) & "," & Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 33)) & "," & Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 34)) & "," & Val(FRM.MSHFlexGrid1.get_TextMatrix(RowIndex11, 35)) & ")"

            pmsCommon.pmsRunQuery(SqlStr)

            Dim ChallanDate As String = ""
            Dim Challanno As String = "NULL"
            Dim TmpIsSeries As String
            Dim TmpInvoiceno As String

            Dim TmpInvoiceType As Integer

            If (FRM.txtTime.Text.Trim = ":") Then
            Else
                Challanno = "'" & FRM.txtTime.Text & "'"
            End If

            ' A valid challan date is written quoted as yyyy-MM-dd, and blank or invalid text
            ' becomes an unquoted NULL.
            If IsDate(FRM.MskChallandate.Text) Then
                ChallanDate = "'" & Format(CType(FRM.MskChallandate.Text, Date), "yyyy-MM-dd") & "'"
            Else
                ChallanDate = "NULL"
            End If

            TmpIsSeries = ""
            ' With the series box visible, every occurrence of the series text is stripped from
            ' the invoice number. For example, series "A" and number "A105" give "105".
            If FRM.txtSeriesName.visible = True Then
                TmpIsSeries = FRM.txtSeriesName.text
                TmpInvoiceno = FRM.Txtno.text.replace(TmpIsSeries, "")
            Else
                TmpInvoiceno = FRM.Txtno.text
            End If

            'Invoicetype establishment
            If FRM.cmbInvoiceType.text = "CASH" Then
                ' Only the exact text "CASH" maps to 2, and any other value, including blank, maps
                ' to 1.
                TmpInvoiceType = 2
            Else
                TmpInvoiceType = 1
            End If

            ' The header takes the form's totals as they stand at call time. If Mskdate does not
            ' convert to a date, the whole statement is skipped and the header stays unchanged.
            SqlStr = "update sale set Invdate='" & Format(CType(FRM.Mskdate.Text, Date), "yyyy-MM-dd") & "', Pcode=" & Val(FRM.TxtPcode.Text) & ", transport='" & Replace(FRM.TxtThrough.Text, "'", "''") & "'," & " challanno='" & Replace(FRM.TxtChallanno.Text, "'", "''") & "'," & "challandate=" & ChallanDate & "," & "noitem=" & Val(FRM.LblIItems.Text) & "," & "total=" & Val(FRM.TxtTot.Text) & "," & "prodwisetax=" & Val(FRM.TxtProdTax.Text) & "," & "prodwisediscount=" & Val(FRM.TxtProdDis.Text) & "," & "cashdiscounton=" & Val(FRM.TxtCashDison.Text) & "," & "cashdiscountper=" & Val(FRM.TxtCashDisper.Text) & "," & "cashdiscount=" & Val(FRM.TxtCashDis.Text) & "," & "otheradj=" & Val(FRM.TxtOtherAdj.Text) & "," & "roundedoff=" & Val(FRM.TxtRoundedoff.Text) & "," & "gross=" & Val(FRM.TxtGross.Text) & "," & "remarks='" & Replace(FRM.TxtRemarks.Text, "'", "''") & "'," & "INVOICETYPE=" & TmpInvoiceType & ",address1='" & Replace(FRM.TextBox3.Text, "'", "''") & "'," & "address2='" & Replace(FRM.txtcity.Text, "'", "''") & "'," & "mobileno='" & Replace(FRM.txtMobileNO.Text, "'", "''") & "'," & "salespersonno=" & Val(FRM.txtSaleManCode.Text) & " where invno='" & Replace(FRM.Txtno.Text, "'", "''") & "'"

            pmsCommon.pmsRunQuery(SqlStr)

        End If
        ' Only the local reference is cleared, and the form itself is left as it is.
        FRM1 = Nothing
    End Sub


End Module
