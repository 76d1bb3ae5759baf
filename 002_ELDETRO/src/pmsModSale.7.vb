' Loads one saved sale invoice into a sale-entry form so it can be viewed or modified.
' Sk_GetSaleSno takes the form late-bound, clears its header fields and resizes its detail grid,
' then looks up the invoice number typed in Txtno. A header found in Sale, with its line items and
' per-line tax rows, fills the grid and totals, and the accept button switches to modify mode. If
' no header is found the form stays blank in accept mode with its timer on. CheckBox3 is set for
' the whole load and cleared at the end.
Partial Module pmsModSale

    Public Sub Sk_GetSaleSno(ByVal FRM As Object)
        ' Because of Resume Next, a failing line is skipped rather than aborting the load; for
        ' example, a DBNull assigned to a Text property leaves that box as cleared above, and the
        ' rest still runs.
        On Error Resume Next
        With FRM
            .CheckBox1.Checked = False
            .CheckBox3.Checked = True

            Sk_ResizeSaleDetailgrid(FRM)

            .TxtPcode.Text = "" : .TxtPname.Text = "" : .TxtThrough.Text = "" : .TxtChallanno.Text = ""
            .LblIItems.Text = 0 : .TxtTot.Text = "" : .TxtProdTax.Text = "" : .TxtProdDis.Text = ""
            .TxtCashDison.Text = "" : .TxtCashDisper.Text = "" : .TxtCashDis.Text = "" : .TxtOtherAdj.Text = ""
            .TxtRoundedoff.Text = "" : .TxtGross.Text = "" : .TxtRemarks.Text = ""

            .textbox3.text = "" : .txtcity.text = "" : .txtmobileno.text = ""
            ' The mask is removed before clearing and then restored, so the date box is emptied
            ' completely and not left holding only its mask literals.
            .MskChallandate.Mask = "" : .MskChallandate.Text = "" : .MskChallandate.Mask = "##/##/####"
            .txtTime.mask = "" : .txtTime.text = "" : .txtTime.Mask = "##:## ??"

            ' "0" is the salesman code used when no salesman is linked; the header section below
            ' falls back to the same value.
            .txtSaleManCode.Text = "0"
            .txtSalesManName.Text = ""

            Dim St As String : St = ""
            Dim Rssale As New DataTable, Rssaledetail As New DataTable
            Rssale = New DataTable : St = ""

            Dim Fl As Boolean = False
            Dim ValidSaleno As Boolean = False

            ' Quotes in the typed number are doubled for the SQL literal. Both joins are LEFT, so
            ' a missing party or salesman yields nulls rather than dropping the invoice, while
            ' pcode>0 excludes headers without a positive party code.
            St = "Select Sale.*,Party.pname As Supplier,smParty.pname as SalesMan From ((Sale LEFT JOIN Party On Sale.Pcode = Party.Pcode )  left join party smParty on sale.salespersonno=smParty.pcode)  Where Sale.Invno = '" & Replace(.Txtno.Text, "'", "''") & "' and sale.pcode>0"
            Rssale = pmsCommon.pmsReturnDataTable(St)
            If Rssale.Rows.Count > 0 Then ValidSaleno = True
            ' With no matching header, nothing else is read and the form ends in accept mode via
            ' EndLine.
            If ValidSaleno = False Then GoTo EndLine

            ' The INNER JOIN drops detail lines whose product no longer exists, and rows arrive in
            ' product-name order, which sets the grid order.
            St = "Select Saledetail.*,Product.Pname As Product  From Saledetail INNER JOIN Product On Saledetail.Pno1 = Product.Pno1  Where Saledetail.Invno = '" & Replace(.Txtno.Text, "'", "''") & "' Order By Product.Pname"
            Rssaledetail = pmsCommon.pmsReturnDataTable(St)

            Dim dtInvProdBatchWiseGST As New DataTable
            ' All tax-breakdown rows for this sale invoice are read once and then filtered in
            ' memory per line inside the loop.
            dtInvProdBatchWiseGST = pmsCommon.pmsReturnDataTable("Select * from invprodwisetaxdetail where invno='" & Replace(.Txtno.Text, "'", "''") & "' and invtype='SALE'")


            Dim QtyPrd As Double = 0, QtyFrePrd As Double = 0
            ' Fl records that at least one detail line was loaded; it decides between modify and
            ' accept mode later.
            For I As Integer = 0 To Rssaledetail.Rows.Count - 1
                Fl = True
                Dim RowNo As Integer = .MSHFlexGrid1.Rows
                ' The grid keeps a trailing entry row marked "->". Each item is written into that
                ' row (RowNo - 1), and the marker moves to the newly added last row. For example,
                ' a grid with 3 rows writes the item into row 2 and moves the marker to row 3.
                .MSHFlexGrid1.Rows = RowNo + 1
                .MSHFlexGrid1.TextMatrix(RowNo - 1, 0) = ""
                .MSHFlexGrid1.TextMatrix(RowNo, 0) = "->"
                .MSHFlexGrid1.TextMatrix(RowNo - 1, 1) = Rssaledetail.Rows(I).Item("Product")
                .MSHFlexGrid1.TextMatrix(RowNo - 1, 2) = Rssaledetail.Rows(I).Item("Batchno")

                If IsDBNull(Rssaledetail.Rows(I).Item("Expdate")) = False Then .MSHFlexGrid1.TextMatrix(RowNo - 1, 4) = Format(Rssaledetail.Rows(I).Item("Expdate"), "MM/yyyy")
                .MSHFlexGrid1.TextMatrix(RowNo - 1, 5) = Format(Rssaledetail.Rows(I).Item("Mrp"), "########0.00")

                .MSHFlexGrid1.TextMatrix(RowNo - 1, 6) = Format(Rssaledetail.Rows(I).Item("orgrate"), "########0.00")
                .MSHFlexGrid1.TextMatrix(RowNo - 1, 7) = Format(Rssaledetail.Rows(I).Item("rate"), "########0.00")
                ' The quantity is formatted with up to four decimals and converted back to a
                ' number; Val then drops trailing zeros, so 5 shows as "5" and 2.5 as "2.5".
                QtyPrd = Format(Rssaledetail.Rows(I).Item("quantity"), "########0.00##")
                .MSHFlexGrid1.TextMatrix(RowNo - 1, 8) = Val(QtyPrd)
                QtyFrePrd = Format(Rssaledetail.Rows(I).Item("freequantity"), "########0.00##")
                .MSHFlexGrid1.TextMatrix(RowNo - 1, 9) = Val(QtyFrePrd)

                .MSHFlexGrid1.TextMatrix(RowNo - 1, 10) = Format(Rssaledetail.Rows(I).Item("discountper"), "########0.00")

                .MSHFlexGrid1.TextMatrix(RowNo - 1, 12) = Rssaledetail.Rows(I).Item("Taxper")

                .MSHFlexGrid1.TextMatrix(RowNo - 1, 13) = IIf(IsDBNull(Rssaledetail.Rows(I).Item("godownname")), "", Rssaledetail.Rows(I).Item("godownname"))

                .MSHFlexGrid1.TextMatrix(RowNo - 1, 14) = Format(Rssaledetail.Rows(I).Item("Amount"), "########0.00")
                .MSHFlexGrid1.TextMatrix(RowNo - 1, 15) = Format(Rssaledetail.Rows(I).Item("discount"), "########0.00")
                .MSHFlexGrid1.TextMatrix(RowNo - 1, 16) = Format(Rssaledetail.Rows(I).Item("tax"), "########0.00")
                .MSHFlexGrid1.TextMatrix(RowNo - 1, 17) = Format(Rssaledetail.Rows(I).Item("NetRate"), "########0.00")
                .MSHFlexGrid1.TextMatrix(RowNo - 1, 18) = Format(Rssaledetail.Rows(I).Item("NetAmount"), "########0.00")
                .MSHFlexGrid1.TextMatrix(RowNo - 1, 19) = Rssaledetail.Rows(I).Item("pno1")
                .MSHFlexGrid1.TextMatrix(RowNo - 1, 20) = IIf(IsDBNull(Rssaledetail.Rows(I).Item("productpos")), 0, Rssaledetail.Rows(I).Item("productpos"))

                ' A tax row matches a line by product, batch and position; the batch value passes
                ' through pmsDataTableFilterValue before being quoted. Only the first match is
                ' used, and a line without one leaves columns 21 to 35 unset.
                Dim DrGST() As DataRow = dtInvProdBatchWiseGST.Select("pno1=" & Rssaledetail.Rows(I).Item("pno1") & " and batchno='" & pmsDataTableFilterValue(Rssaledetail.Rows(I).Item("Batchno")) & "' and recpos=" & Val(Rssaledetail.Rows(I).Item("productpos")))

                If DrGST.Length > 0 Then
                    ' Each tax kind fills three adjacent columns: base amount, rate and tax
                    ' amount, for CGST, SGST, IGST, cess and a further tax in turn.
                    .MSHFlexGrid1.TextMatrix(RowNo - 1, 21) = Format(DrGST(0)("cgstonamt"), "#######0.00")
                    .MSHFlexGrid1.TextMatrix(RowNo - 1, 22) = Format(DrGST(0)("cgsttaxper"), "#######0.00")
                    .MSHFlexGrid1.TextMatrix(RowNo - 1, 23) = Format(DrGST(0)("cgsttaxamt"), "#######0.00")

                    .MSHFlexGrid1.TextMatrix(RowNo - 1, 24) = Format(DrGST(0)("sgstonamt"), "#######0.00")
                    .MSHFlexGrid1.TextMatrix(RowNo - 1, 25) = Format(DrGST(0)("sgsttaxper"), "#######0.00")
                    .MSHFlexGrid1.TextMatrix(RowNo - 1, 26) = Format(DrGST(0)("sgsttaxamt"), "#######0.00")

                    .MSHFlexGrid1.TextMatrix(RowNo - 1, 27) = Format(DrGST(0)("igstonamt"), "#######0.00")
                    .MSHFlexGrid1.TextMatrix(RowNo - 1, 28) = Format(DrGST(0)("igsttaxper"), "#######0.00")
                    .MSHFlexGrid1.TextMatrix(RowNo - 1, 29) = Format(DrGST(0)("igsttaxamt"), "#######0.00")

                    .MSHFlexGrid1.TextMatrix(RowNo - 1, 30) = Format(DrGST(0)("cessonamt"), "#######0.00")
                    .MSHFlexGrid1.TextMatrix(RowNo - 1, 31) = Format(DrGST(0)("cesstaxper"), "#######0.00")
                    .MSHFlexGrid1.TextMatrix(RowNo - 1, 32) = Format(DrGST(0)("cesstaxamt"), "#######0.00")


                    .MSHFlexGrid1.TextMatrix(RowNo - 1, 33) = Format(DrGST(0)("tax1onamt"), "#######0.00")
                    .MSHFlexGrid1.TextMatrix(RowNo - 1, 34) = Format(DrGST(0)("tax1taxper"), "#######0.00")
                    .MSHFlexGrid1.TextMatrix(RowNo - 1, 35) = Format(DrGST(0)("tax1taxamt"), "#######0.00")
                End If

            Next

            dtInvProdBatchWiseGST.Dispose()

            Rssaledetail.Dispose()
            If Rssale.Rows.Count > 0 Then
                ValidSaleno = True

                .Mskdate.Text = Format(Rssale.Rows(0).Item("Invdate"), "dd/MM/yyyy")
                ' Invoice time is shown as 12-hour time with an AM/PM marker, matching the "##:##
                ' ??" mask set above.
                If IsDBNull(Rssale.Rows(0).Item("Invtime")) Then .txtTime.Text = "" Else .txtTime.Text = Format(Rssale.Rows(0).Item("Invtime"), "hh:mm tt")

                .TxtPcode.Text = Rssale.Rows(0).Item("Pcode")
                .TxtPname.Text = Rssale.Rows(0).Item("Supplier")

                .txtMobileNo.Text = Rssale.Rows(0).Item("mobileno")
                .txtCity.Text = Rssale.Rows(0).Item("address2")
                .textbox3.Text = Rssale.Rows(0).Item("address1")

                .TxtThrough.Text = Rssale.Rows(0).Item("transport")
                .TxtChallanno.Text = Rssale.Rows(0).Item("challanno")

                ' A null challan date is shown as the mask's blank pattern rather than as a date.
                If IsDBNull(Rssale.Rows(0).Item("challandate")) = False Then
                    .MskChallandate.Text = Format(Rssale.Rows(0).Item("challandate"), "dd/MM/yyyy")
                Else : .MskChallandate.Text = "  /  /    "
                End If

                .LblIItems.Text = Rssale.Rows(0).Item("noitem")

                .TxtTot.Text = Format(Rssale.Rows(0).Item("total"), "########0.00")
                .TxtProdTax.Text = Format(Rssale.Rows(0).Item("prodwisetax"), "########0.00")
                .TxtProdDis.Text = Format(Rssale.Rows(0).Item("prodwisediscount"), "########0.00")
                .TxtCashDison.Text = Format(Rssale.Rows(0).Item("cashdiscounton"), "########0.00")
                .TxtCashDisper.Text = Format(Rssale.Rows(0).Item("cashdiscountper"), "########0.00")
                .TxtCashDis.Text = Format(Rssale.Rows(0).Item("cashdiscount"), "########0.00")
                .TxtOtherAdj.Text = Format(Rssale.Rows(0).Item("otheradj"), "########0.00")
                .TxtRoundedoff.Text = Format(Rssale.Rows(0).Item("roundedoff"), "########0.00")
                .TxtGross.Text = Format(Rssale.Rows(0).Item("gross"), "########0.00")
                .TxtRemarks.Text = Rssale.Rows(0).Item("remarks")
                ' A stored invoice type of 2 selects the second combo entry; every other value
                ' selects the first.
                If Rssale.Rows(0).Item("INVOICETYPE") = 2 Then
                    .cmbInvoiceType.selectedindex = 1
                Else
                    .cmbInvoiceType.selectedindex = 0
                End If

                ' A null or empty salesman name from the joined party clears the name and resets
                ' the code to "0". Otherwise both come from the joined salesman party.
                If IsDBNull(Rssale.Rows(0).Item("SalesMan")) Then
                    .txtSalesManName.text = "" : .txtSaleManCode.text = "0"
                ElseIf Rssale.Rows(0).Item("SalesMan") = "" Then
                    .txtSalesManName.text = "" : .txtSaleManCode.text = "0"
                Else
                    .txtSalesManName.text = Rssale.Rows(0).Item("SalesMan")
                    .txtSaleManCode.text = Rssale.Rows(0).Item("salespersonno")
                End If

                .txtSalesManName.text = IIf(IsDBNull(Rssale.Rows(0).Item("SalesMan")), "", Rssale.Rows(0).Item("SalesMan"))
                ' An invoice with detail lines opens for modification with the timer stopped. A
                ' header without any lines falls through to accept mode below.
                If Fl = True Then
                    .BtnAccept.Text = "&Modify"
                    .timer1.Enabled = False
                    GoTo DisposeLine
                End If
            Else : GoTo EndLine
            End If

            .timer1.Enabled = True
            .BtnAccept.Text = "&Accept"
            GoTo DisposeLine
EndLine:
            .timer1.Enabled = True
            .BtnAccept.Text = "&Accept"
' Both exits reach this point, so the header table is disposed and CheckBox3 is cleared on every
' path.
DisposeLine:
            Rssale.Dispose()
            .CheckBox3.Checked = False
        End With
    End Sub


End Module
