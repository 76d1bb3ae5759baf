' Loads one saved sale invoice, found by its number, into an open sale form so it can be shown or
' reused. It reads the invoice header from sale and its lines from saledetail joined to product.
' Each line becomes one grid row, gets a recomputed tax value from TaxCal_NET and a product
' position, and is passed on to the tax-detail form through pmsSetTaxDetails. After the loop,
' header values fill the form's text boxes and combos, and the credit totals fill the sale-return
' form. Mytable328 and Mytable3 are module tables; they must already be open, and Mytable3 must
' have an index set, before the Seek calls run.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Module Module7
    Function asLoadInvoiceFromInvAndTemplatesForSale(ByRef asFrm As Object, ByRef OldInvNo As String, ByRef FrmSaleReturn As Object, ByRef pmsFrmTaxDetail_SALE As Object) As Boolean
        ' Any statement that fails, such as writing DBNull into a Text property or reading a
        ' missing field, is skipped silently, and the next line runs.
        On Error Resume Next
        Dim Qr As Object
        Dim RsTemp As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Rs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Sql As String
        Dim dummyTaxValue As String
        Dim RowVal As Integer
        Dim I As Integer
        Dim CN As Integer
        Dim RecordCount1 As Integer
        Dim TaxCalValue As Double

        ' Each quote is doubled so that an invoice number containing an apostrophe stays inside
        ' the SQL string literal.
        Sql = "Select * from sale where invno='" & Replace(OldInvNo, "'", "''") & "'"
        Rs = Db.OpenRecordset(Sql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        ' On a DAO dynaset, RecordCount is nonzero as soon as one row exists, so this zero test
        ' finds a missing invoice without moving to the last record.
        If Rs.RecordCount = 0 Then
            asLoadInvoiceFromInvAndTemplatesForSale = False
            Exit Function
        End If

        ' The inner join leaves out detail rows whose product no longer exists, and ordering by
        ' productPos rebuilds the grid in the saved line order.
        Sql = "select saledetail.*, product.pno1 as prod_pno,product.pname from saledetail inner join product on saledetail.pno1 = product.pno1 where saledetail.invno ='" & Replace(OldInvNo, "'", "''") & "' order by productPos"
        RsTemp = Db.OpenRecordset(Sql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        RecordCount1 = 0
        RecordCount1 = RsTemp.RecordCount
        ' When a header exists but has no lines, the function returns before the grid is resized,
        ' and no form field changes.
        If RecordCount1 = 0 Then
            Exit Function
        End If

        ' The grid is resized once, and the loop then appends each line below the rows already in
        ' it.
        DistributionGridResize(asFrm)

        Do While Not RsTemp.EOF
            asFrm.ListGrid.Rows = asFrm.ListGrid.Rows + 1
            ' RowVal is the index of the row just added; for example, if the grid had 1 row, Rows
            ' becomes 2 and RowVal is 1.
            RowVal = asFrm.ListGrid.Rows - 1
            asFrm.ListGrid.set_TextMatrix(RowVal, 0, RsTemp.Fields("pname").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 1, RsTemp.Fields("batchno").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 2, Format(RsTemp.Fields("mrp").Value, "########0.00"))
            asFrm.ListGrid.set_TextMatrix(RowVal, 3, DecimalUpto24Num(RsTemp.Fields("rate").Value))

            asFrm.ListGrid.set_TextMatrix(RowVal, 4, RsTemp.Fields("quantity").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 5, RsTemp.Fields("freequantity").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 6, RsTemp.Fields("repqty").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 7, RsTemp.Fields("discountper").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 8, Format(RsTemp.Fields("amount").Value, "########0.00"))
            asFrm.ListGrid.set_TextMatrix(RowVal, 9, RsTemp.Fields("taxper").Value)
            ' The tax is recomputed from the stored rate, MRP, quantities, discount and tax
            ' percent and goes to column 16, while netrate and netamount below are shown exactly
            ' as saved.
            TaxCalValue = TaxCal_NET(Val(RsTemp.Fields("rate").Value), RsTemp.Fields("mrp").Value, Val(RsTemp.Fields("quantity").Value), Val(RsTemp.Fields("freequantity").Value), Val(RsTemp.Fields("discountper").Value), RsTemp.Fields("taxper").Value.ToString.Trim(), 0, 0, 0, 0, 0, 0, 0, dummyTaxValue, True)

            ' This pattern keeps two to four decimals, so 12.5 shows as 12.50 and 12.34567 shows
            ' as 12.3457.
            asFrm.ListGrid.set_TextMatrix(RowVal, 10, Format(Val(RsTemp.Fields("netrate").Value), "########0.00##"))
            asFrm.ListGrid.set_TextMatrix(RowVal, 11, Format(Val(RsTemp.Fields("netamount").Value), "#########0.00"))
            asFrm.ListGrid.set_TextMatrix(RowVal, 12, RsTemp.Fields("lessby").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 13, RsTemp.Fields("discountRs").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 14, Format(RsTemp.Fields("discount").Value, "########0.00"))
            asFrm.ListGrid.set_TextMatrix(RowVal, 15, RsTemp.Fields("godownname").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 16, Format(TaxCalValue, "########0.00"))
            asFrm.ListGrid.set_TextMatrix(RowVal, 17, RsTemp.Fields("batchtoprint").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 18, DecimalUpto24Num(RsTemp.Fields("orgrate").Value))
            asFrm.ListGrid.set_TextMatrix(RowVal, 19, DecimalUpto24Num(RsTemp.Fields("flatrate").Value))
            asFrm.ListGrid.set_TextMatrix(RowVal, 20, RsTemp.Fields("packing").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 21, RsTemp.Fields("scheme").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 22, RsTemp.Fields("DisRate").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 23, RsTemp.Fields("prod_pno").Value)

            ' The position defaults to the row index. In Modify mode it comes from txtProdPos, or
            ' else from the previous row's column 24 plus one.
            I = RowVal
            If asFrm.Command2.Text = "&Accept" Then
            ElseIf asFrm.Command2.Text = "&Modify" Then
                If asFrm.txtProdPos.Text <> "" Then
                    ' txtProdPos is cleared after the first row, so only that row takes the typed
                    ' value; for example, "3" gives the rows positions 3, 4, 5 and so on.
                    I = asFrm.txtProdPos.Text
                Else
                    I = asFrm.ListGrid.get_TextMatrix(RowVal - 1, 24)
                    I = I + 1
                End If
            End If
            asFrm.txtProdPos.Text = ""
            asFrm.ListGrid.set_TextMatrix(RowVal, 24, I)

            asFrm.ListGrid.set_TextMatrix(RowVal, 25, RsTemp.Fields("DisForNet").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 26, Format(RsTemp.Fields("plantaxdis").Value, "########0.00"))
            asFrm.ListGrid.set_TextMatrix(RowVal, 27, Val(RsTemp.Fields("Excise").Value))
            asFrm.ListGrid.set_TextMatrix(RowVal, 33, 0)
            asFrm.ListGrid.set_TextMatrix(RowVal, 34, RsTemp.Fields("ProdDetail").Value)

            If Not IsDBNull(RsTemp.Fields("ProdDetail1").Value) Then
            End If
            asFrm.ListGrid.set_TextMatrix(RowVal, 28, RsTemp.Fields("DisQty").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 29, Format(RsTemp.Fields("orgmrp").Value, "########0.00"))
            asFrm.ListGrid.set_TextMatrix(RowVal, 30, RsTemp.Fields("rscalamt").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 31, RsTemp.Fields("rscalamtdis").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 32, 0)

            ' A null parent position is stored as an empty string instead of being written as
            ' DBNull.
            If IsDBNull(RsTemp.Fields("schemeparentprodpos").Value) Then
                asFrm.ListGrid.set_TextMatrix(RowVal, 35, "")
            Else
                asFrm.ListGrid.set_TextMatrix(RowVal, 35, RsTemp.Fields("schemeparentprodpos").Value)
            End If

            asFrm.ListGrid.set_TextMatrix(RowVal, 36, "SALE")
            asFrm.ListGrid.set_TextMatrix(RowVal, 37, RsTemp.Fields("batchtoprint2").Value)

            ' When salespersonshow is 2, the salesperson is shown per line in columns 38 and 39;
            ' the header combo further down is filled only when it is -1.
            If Mytable328.Fields("salespersonshow").Value = 2 Then
                CN = RsTemp.Fields("salespersonno").Value
                Mytable3.Seek("=", CN)

                If Mytable3.NoMatch = False Then
                    ' The cell shows the salesperson's name, four spaces, then the code with
                    ' leading blanks trimmed.
                    asFrm.ListGrid.set_TextMatrix(RowVal, 38, Mytable3.Fields("pname").Value + "    " + LTrim(Str(Mytable3.Fields("pcode").Value)))
                    asFrm.ListGrid.set_TextMatrix(RowVal, 39, RsTemp.Fields("salespersonno").Value)
                Else
                    ' An unmatched salesperson number gives a blank name and "0" as the number.
                    asFrm.ListGrid.set_TextMatrix(RowVal, 38, "")
                    asFrm.ListGrid.set_TextMatrix(RowVal, 39, "0")
                End If
            End If

            asFrm.ListGrid.set_TextMatrix(RowVal, 41, RsTemp.Fields("doinclusivediscount").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 42, RsTemp.Fields("packingrate").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 43, RsTemp.Fields("poldari").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 44, RsTemp.Fields("HSNCODE").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 45, RsTemp.Fields("TYPEOFHSNCODE").Value)

            'For New Discount 1,2,3,4 Formulae 
            asFrm.ListGrid.set_TextMatrix(RowVal, 46, RsTemp.Fields("discount1").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 47, RsTemp.Fields("discount1Amt").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 48, RsTemp.Fields("discount2").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 49, RsTemp.Fields("discount2Amt").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 50, RsTemp.Fields("discount3").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 51, RsTemp.Fields("discount3Amt").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 52, RsTemp.Fields("discount4").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 53, RsTemp.Fields("discount4Amt").Value)

            asFrm.ListGrid.set_TextMatrix(RowVal, 54, RsTemp.Fields("Dis1Conv").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 55, RsTemp.Fields("Dis2Conv").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 56, RsTemp.Fields("Dis3Conv").Value)
            asFrm.ListGrid.set_TextMatrix(RowVal, 57, RsTemp.Fields("Dis4Conv").Value)

            asFrm.ListGrid.set_TextMatrix(RowVal, 58, RsTemp.Fields("quotinvno").Value)

            'used in invoice for other ledger field setting
            If asFrm.Command2.Text = "&Accept" Then
                asFrm.ListGrid.set_TextMatrix(RowVal, 59, "")
            Else
                Qr = asFrm.ListGrid.get_TextMatrix(RowVal, 59)
                If Qr = "D" Then
                    asFrm.ListGrid.set_TextMatrix(RowVal, 59, "M")
                Else
                    asFrm.ListGrid.set_TextMatrix(RowVal, 59, "N")
                End If
            End If

            Call pmsSetTaxDetails(pmsFrmTaxDetail_SALE, "SALE", asFrm.Text5.Text.Trim, asFrm.TextParty.Text, asFrm.ListGrid.get_TextMatrix(RowVal, 0), asFrm.ListGrid.get_TextMatrix(RowVal, 23), asFrm.ListGrid.get_TextMatrix(RowVal, 1), I, dummyTaxValue)

            asFrm.ListGrid.set_ColAlignment(0, 1)
            asFrm.ListGrid.set_ColAlignment(1, 1)

            ' Without MoveNext the loop would never reach EOF.
            RsTemp.MoveNext()

        Loop

        ' Rs is still on the matched header record, because only RsTemp was moved.
        asFrm.Combo25.Text = Rs.Fields("billingon").Value

        ' An invoice type of 1 shows Cash; every other value, including 0, shows Credit.
        If Rs.Fields("invoicetype").Value = 1 Then
            asFrm.Combo9.Text = "Cash"
        Else
            asFrm.Combo9.Text = "Credit"
        End If
        ' A salesperson number of zero or less resets the combo to 0. A positive number is looked
        ' up only when salespersonshow is -1; otherwise the combo is left unchanged.
        If Rs.Fields("salespersonno").Value > 0 Then
            If Mytable328.Fields("salespersonshow").Value = -1 Then
                CN = Rs.Fields("salespersonno").Value
                Mytable3.Seek("=", CN)

                If Mytable3.NoMatch = False Then
                    ' The combo is selected by the salesperson's code as trimmed text, not by the
                    ' stored salesperson number.
                    asFrm.Combo18.SelectedValue = LTrim(Str(Mytable3.Fields("pcode").Value))
                Else
                    asFrm.Combo18.SelectedValue = 0
                End If
            End If
        Else
            asFrm.Combo18.SelectedValue = 0
        End If


        asFrm.Text56.Text = Rs.Fields("numberd").Value
        asFrm.Text20.Text = Rs.Fields("noitem").Value
        ' A null due date shows the blank mask, so the date field still has its slashes.
        If IsDBNull(Rs.Fields("duedate").Value) Then
            asFrm.Text18.Text = "  /  /    "
        Else
            asFrm.Text18.Text = Format(Rs.Fields("duedate").Value, "dd/MM/yyyy")
        End If
        asFrm.Text12.Text = Format(Rs.Fields("total").Value, "########0.00")

        asFrm.Text11.Text = Rs.Fields("cashdiscountper").Value
        asFrm.Text10.Text = Rs.Fields("cashdiscount").Value
        asFrm.Text55.Text = Rs.Fields("cashdiscounton").Value

        asFrm.Text37.Text = Rs.Fields("remarks").Value
        asFrm.Text26.Text = Rs.Fields("lrno").Value
        asFrm.Text29.Text = Rs.Fields("transport").Value
        asFrm.Text25.Text = Rs.Fields("nofcases").Value
        ' The order number is reset to 0 rather than loaded from the header.
        asFrm.TextOrd.Text = 0
        If IsDBNull(Rs.Fields("lrdate").Value) Then
            asFrm.Text30.Text = "  /  /    "
        Else
            asFrm.Text30.Text = Format(Rs.Fields("lrdate").Value, "dd/MM/yyyy")
        End If


        asFrm.Text31.Text = Rs.Fields("frieght").Value
        asFrm.ExAText.Text = Rs.Fields("otheradj").Value
        asFrm.Text57.Text = Format(Rs.Fields("masterdis").Value, "########0.00")

        asFrm.Combo14.Text = Rs.Fields("mastertax").Value

        asFrm.Text40.Text = Rs.Fields("prodwisetax").Value
        asFrm.Text4.Text = Rs.Fields("prodwisediscount").Value
        asFrm.Text79.Text = Rs.Fields("excisevalue").Value
        asFrm.Text2.Text = Rs.Fields("address1").Value
        asFrm.Text707.Text = Rs.Fields("bookno").Value
        asFrm.Text3.Text = Rs.Fields("address2").Value
        asFrm.Text52.Text = Format(Rs.Fields("roundedoff").Value, "########0.00")


        ' The header fields whose names start with c hold the credit totals, and they are copied
        ' to the sale-return form in the same two-decimal format.
        FrmSaleReturn.txtitem.Text = Rs.Fields("cnoofitem").Value
        FrmSaleReturn.txtamount.Text = Format(Rs.Fields("camount").Value, "########0.00")
        FrmSaleReturn.txtptax.Text = Format(Rs.Fields("cprodtax").Value, "########0.00")
        FrmSaleReturn.txtpdisc.Text = Format(Rs.Fields("cproddiscount").Value, "########0.00")
        FrmSaleReturn.txtcamt.Text = Format(Rs.Fields("cgross").Value, "########0.00")
        FrmSaleReturn.txtbal.Text = Format(Rs.Fields("cotheradj").Value, "########0.00")
        ' Only the value 1 checks the MRP option; every other value clears it.
        If Rs.Fields("cMrpRpl").Value = 1 Then
            FrmSaleReturn.rbmrpmr.Checked = True
        Else
            FrmSaleReturn.rbmrpmr.Checked = False
        End If

        ' The header recordset is closed only after every header field has been read from it.
        Rs.Close()

    End Function

End Module
