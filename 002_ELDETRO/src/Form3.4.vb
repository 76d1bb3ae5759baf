' Validates the product line typed into the sale entry fields and, once every check passes, writes
' it into ListGrid as a new row or over the row whose index is in Text27. It then refreshes totals
' and tax details, clears the entry fields and sends a summary to the LED display. The checks run
' in a fixed order: invoice lock, party tax number, bill series versus product tax type, HSN,
' duplicates, batch and quantity, no-discount products, discount range, stock per batch and
' godown, purchase date, expiry, scheme, tax plan, rate, MRP, sale profit, group gross limit and
' party quantity limit. Each failing check shows a message, moves focus to the field at fault and
' leaves without touching the grid. Settings come from fields of Mytable328 and from rows returned
' by GetParameter2DataTable, and state is shared through dtProdBatch, q1, lval and prodPos.
Partial Class Form3
    Inherits System.Windows.Forms.Form

    Public Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        'new code 30 / 10 / 2013
        On Error GoTo L3
        ' Receives numbered timestamps, "2:" through "21:", appended as the handler passes each
        ' stage.
        Dim c As New System.Text.StringBuilder
        Dim xp As String
        Dim x As Integer, y As Integer
        Dim ai As String
        'For Purchase Due
        Dim asMsgRes As MsgBoxResult
        'End
        Dim cb As Object, ch As Object, cn As Integer, ct As String
        Dim cx As Double, cy As Object, db As Object
        Dim dr As Long, ds As String, dt As Integer
        Dim ex As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim ra As Integer
        Dim m2 As String
        Dim bg As Object, bh As String, bt As Object
        Dim by, bx As Double
        Dim bz, bc, bf, bl As Double
        Dim pf As Object
        Dim acc As Double
        Dim st, xy As Short
        Dim bi As Double, bk As Integer
        Dim iss As Integer
        Dim aa As Double
        Dim tm As Double
        Dim exmsg As String
        Dim asEventDate As Date
        Dim ret As Object
        Dim smult1 As Long, smult2 As String
        Dim asStpurchk As String, asQtypur As Double
        Dim tt As String, tp As Double
        Dim ts As DataTable, vk As DataTable
        Dim pb, pl, pn As Double
        Dim it, md, mm, [on], is1 As Double
        Dim asQty2 As Double
        Dim fh, cp, spd, ech, gs As Double

        ' The lock key is "sale" plus the invoice number, checked against this window's handle, so
        ' a second window or user cannot add lines to the same invoice at the same time.
        Dim bf2 As String = "sale" & Text5.Text
        If asCheckUsedInvoice(bf2, Me.Handle.ToInt32.ToString) = True Then
            MsgBox("Current Invoice is being used by another window or another user!" & Chr(13) & "Operation denied.", MsgBoxStyle.Information, "Invalid Operation")
            Exit Sub
        End If

        If Combo17.Visible Then
            ' Runs only while the bill series combo is shown; the message names "TIN VAT no." or
            ' "GSTIN" depending on pmsGSTActive.
            If asBlockTaxInvoice(asPartyVatNo, Combo17.Text) = False Then
                MsgBox("Sorry! You can not make INVOICE without Party's " & IIf(pmsGSTActive = False, "TIN VAT no.", "GSTIN."), MsgBoxStyle.Information, "Distribution")
                TextParty.Focus()
                Exit Sub
            End If

        End If
        '***code shifted from block*****

        Dim paraCheckValue As Short = 0
        ' When the ALLOWEXEMPTEDPRODFORREGISTERPARTY row is missing,
        ' EnsureSaleAllowExemptedProdForRegisterPartyPara is called and paraCheckValue stays 0, so
        ' both bill-series prompts below still apply to this line.
        Dim parmRowCount() As DataRow = GetParameter2DataTable("fieldname1='ALLOWEXEMPTEDPRODFORREGISTERPARTY'", False)
        If parmRowCount.Length > 0 Then
            paraCheckValue = Val(parmRowCount(0).Item("fieldvalue1").ToString)
        Else
            EnsureSaleAllowExemptedProdForRegisterPartyPara()
        End If
        '*****
        c.Append("2: " & Format(Now(), "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        'End Code for allow tax free inovice
        Mytable341.Index = "BillSeries1"
        ' The bill series is looked up through the BillSeries1 index; if there is no match,
        ' InvType stays 0 and neither the type 1 nor the type 2 check below fires.
        pf = LTrim(RTrim(Combo17.Text))
        Mytable341.Seek("=", pf)
        Dim InvType As Integer
        If Mytable341.NoMatch = False Then
            InvType = Mytable341.Fields("invoicetype").Value
        End If

        ' The product-type check for the bill series runs only when Label65 holds text.
        If Label65.Text <> "" Then
            ' A row comes back only when the product's gstProdCategory is 0 or 1; the message in
            ' that branch calls such a product GST applicable, and the other branch treats the
            ' product as exempted.
            Dim pw1 As String = "Select * from product where pno1=" & Val(TextPrd.AccessibleDescription) & " And (gstProdCategory=1 Or gstProdCategory=0)"

            Dim pwrs As Microsoft.Office.Interop.Access.Dao.Recordset
            Dim pwcount As Short
            pwrs = Db.OpenRecordset(pw1, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            ' Only the zero versus non-zero result of the dynaset count is used.
            pwcount = pwrs.RecordCount


            If pwcount > 0 Then
                ' A GST-applicable product on a type 2 series (bill of supply) needs a Yes from
                ' the user unless the parameter allows it.
                If InvType = 2 Then
                    If paraCheckValue = 0 Then
                        Dim pwmsg As String = "Bill Series: " & pf & Chr(13) & _
                        "Only Exempted Tax (Zero Rated) Product Is Allowed In Bill Of Supply." & _
                        Chr(13) & Chr(13) & "Do You Want To Continue?"
                        If MsgBox(pwmsg, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "GST APPLICABLE Product Found") = MsgBoxResult.No Then
                            TextPrd.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            Else
                If InvType = 1 Then 'Gst Applicable Product
                    If paraCheckValue = 0 Then
                        Dim bilmsg As String = "Bill Series: " & pf & Chr(13) & _
                        "Only Gst Applicable Product Is Allowed In Tax Invoice Type Bill Series." & _
                        Chr(13) & Chr(13) & "Do You Want To Continue?"
                        ' A stored decision from an earlier "don't show again" answer skips the
                        ' dialog; an empty value means the user must be asked.
                        Dim exemptedDecision As String = saleExemptedProductDecision
                        If exemptedDecision = String.Empty Then
                            Dim dontShowAgain As Boolean = False
                            exemptedDecision = ShowCustomMessageWithDontShowAgain(bilmsg, "Exempted Product Found", dontShowAgain, New String(1) {"Yes", "No"})


                            ' When dontShowAgain is True after the dialog, the decision is forced
                            ' to Yes whatever button was pressed, kept in
                            ' saleExemptedProductDecision and saved, so later lines pass without
                            ' asking.
                            If dontShowAgain = True Then
                                exemptedDecision = "Yes"
                                saleExemptedProductDecision = "Yes"
                                SaveSaleExemptedProductDecision("Yes")
                            End If
                        End If


                        ' The comparison ignores case; any answer other than Yes, including an
                        ' empty one, stops the line and returns focus to the product.
                        If String.Equals(exemptedDecision, "Yes", StringComparison.OrdinalIgnoreCase) = False Then
                            TextPrd.Focus()
                            Exit Sub
                        End If
                        'End Code for allow Exempted inovice
                    End If
                End If
            End If
            pwrs.Close()

        End If

        'code for duplicate product 20/07/2012
        Dim dupProd As Short = 0
        ' Only a positive ALLOWDUPLICATEPROD value is read: 1 asks before allowing a repeat, 2
        ' refuses it, and a missing row leaves dupProd 0 so repeats are not checked at all.
        Dim dproduct() As DataRow = GetParameter2DataTable("fieldname1='ALLOWDUPLICATEPROD' AND FIELDVALUE1>0")
        If dproduct.Length > 0 Then dupProd = dproduct(0).Item("fieldvalue1")


        If pmsGSTActive Then
            ' The HSN text in txtCommon(6) is later stored in grid column 44; ASKFOREMPTYHSN
            ' decides what an empty one does: 1 informs and continues, 2 asks, 3 blocks.
            If txtCommon(6).Text.Trim = "" Then
                Dim askHSN1rows As Short
                Dim askHsn1msg As String
                Dim askHSN() As DataRow = GetParameter2DataTable("fieldname1='ASKFOREMPTYHSN' AND FIELDVALUE1>0")
                askHSN1rows = askHSN.Length
                If askHSN1rows > 0 Then
                    If askHSN(0).Item("fieldvalue1") = 1 Then
                        MsgBox("Selected Product Has No HSN Code.", MsgBoxStyle.Information, "PMS")
                    ElseIf askHSN(0).Item("fieldvalue1") = 2 Then
                        askHsn1msg = "Selected Product Has No HSN No. Do You Want To Continue Without HSN Code?"
                        If MsgBox(askHsn1msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "PMS") = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    ElseIf askHSN(0).Item("fieldvalue1") = 3 Then
                        MsgBox("Selected Product Has No HSN Code. Can Not Proceed.", MsgBoxStyle.Information, "PMS")
                        Exit Sub
                    End If
                End If
            End If

        End If
        c.Append("3: " & Format(Now(), "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        'code for duplicate product 20/07/2012
        If dupProd <> 0 Then

            ds = TextPrd.Text
            ' Matching is on the product name in column 0; with setting 1 a single Yes ends the
            ' scan, so a later copy of the same name is not asked about again.
            For st = 0 To ListGrid.Rows - 1
                If ds = ListGrid.get_TextMatrix(st, 0) Then
                    If dupProd = 1 Then
                        exmsg = "Product Name: " + ds + " has allready added!" & Chr(13) & "Do you want to allow Duplicate Product?"
                        If MsgBox(exmsg, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Duplicate Product Found") = MsgBoxResult.No Then
                            TextPrd.Focus()
                            Exit Sub
                        End If
                        Exit For
                    ElseIf dupProd = 2 Then
                        exmsg = "Product Name: " + ds + " has allready added!" & Chr(13) & "Can not allow to add Duplicate Product."
                        MsgBox(exmsg, MsgBoxStyle.Question, "Duplicate Product Found")
                        TextPrd.Focus()
                        Exit Sub
                    End If
                End If
            Next
        End If
        'end code

        CheckPrBth = 0
        pl = pb
        pb = 0
        ' The taxplan1 index must be active before the tax plan Seek further down.
        Mytable70.Index = "taxplan1"
        Mytable8.Index = "product1"

        asValidateQuantityPerfixA()
        ' The product code lives in TextPrd.AccessibleDescription; a name with no positive code
        ' means no product was picked from the list.
        smult1 = Val(TextPrd.AccessibleDescription)
        If TextPrd.Text.Trim.Length = 0 Or Val(smult1) <= 0 Then
            TextPrd.Focus()
            Exit Sub
        End If
        If Trim(Text13.Text) = "" Then
            MsgBox("Batch No is required!")
            TextPrd.Focus()
            Exit Sub
        End If
        tm = 0
        ' Quantity, free and the third quantity are later written to grid columns 4, 5 and 6;
        ' their sum must be positive.
        tm = Val(Text23.Text) + Val(Text19.Text) + Val(Text45.Text)
        If tm <= 0 Then
            MsgBox("Quantity must not be zero!")
            Text23.Focus()
            Exit Sub
        End If


        ' A scheme in Text42 and a free quantity in Text19 cannot be given together.
        If Text42.Text.Trim.Length > 0 And Val(Text19.Text) > 0 Then
            MsgBox("Please Check Scheme & Free is Simultaneously !!!")
            Text19.Focus()
            Exit Sub
        End If
        ' Flat and discount together only raise a warning; processing continues.
        If Val(Text21.Text) > 0 And Val(Text32.Text) > 0 Then
            MsgBox("Please Check Flat & Discount is Simultaneously !!!")
        End If
        '
        smult1 = Val(TextPrd.AccessibleDescription)
        tp = 0
        ts = New DataTable
        ' The Product table is filled on demand when empty, then filtered by product code; tt
        ' (group name) feeds the negative stock and gross limit checks, and tp (minimum) feeds
        ' asCheckMinimumQty.
        If Product.Rows.Count = 0 Then JKProductThreadTsk()
        ts = pmsReturnDataFromDatatable(Product, "pno1=" & smult1.ToString, "")
        tt = ""
        If ts.Rows.Count > 0 Then
            tt = ts.Rows(0).Item("groupname").ToString
            tp = ts.Rows(0).Item("minimum").ToString
            ' For a product flagged nodiscount, any non-zero discount field blocks the line;
            ' Text32 is checked first only when multidiscount is off (and is cleared), then again
            ' for all setups with focus sent to the multi-discount box when that mode is on.
            If Val(ts.Rows(0).Item("nodiscount").ToString) > 0 Then
                If Mytable328.Fields("multidiscount").Value = 0 Then
                    If Val(Text32.Text) <> 0 Then
                        MsgBox("No Discount Product !" & Chr(13) & "Can not Give Discount !!")
                        Text32.Text = ""
                        Text32.Focus()
                        Exit Sub
                    End If
                End If
                If Val(Text225.Text) <> 0 Then
                    MsgBox("No Discount Product !" & Chr(13) & "Can not Give Discount !!")
                    Text225.Focus()
                    Exit Sub
                End If
                If Val(Text224.Text) <> 0 Then
                    MsgBox("No Discount Product !" & Chr(13) & "Can not Give Discount !!")
                    Text224.Focus()
                    Exit Sub
                End If
                If Val(Text32.Text) <> 0 Then
                    MsgBox("No Discount Product !" & Chr(13) & "Can not Give Discount !!")
                    If Mytable328.Fields("multidiscount").Value > 0 Then
                        txtDiscCommon(4).Focus()
                    Else
                        Text32.Focus()
                    End If
                    Exit Sub
                End If
                If Text59.Visible = True And Val(Text59.Text) <> 0 Then
                    MsgBox("No Discount Product !" & Chr(13) & "Can not Give Discount !!")
                    Text59.Focus()
                    Exit Sub
                End If
                If Text24.Visible = True And Val(Text24.Text) <> 0 Then
                    MsgBox("No Discount Product !" & Chr(13) & "Can not Give Discount !!")
                    Text24.Focus()
                    Exit Sub
                End If
                If Val(Text53.Text) <> 0 Then
                    MsgBox("No Discount Product !" & Chr(13) & "Can not Give Discount !!")
                    Text53.Focus()
                    Exit Sub
                End If
            End If
        End If

        ' Text225 and Text224 cannot both be non-zero; the line stops without a message.
        If Val(Text225.Text) > 0 And Val(Text224.Text) > 0 Then
            Text225.Focus()
            Exit Sub
        End If

        ' Text225 is taken per unit: md * mm is the total, which is converted to a without-tax
        ' amount and shown in Text222 as a percentage of rate times quantity. Example: rate 100,
        ' quantity 10, Text225 5 gives 50; if the conversion returns 40, then 40 / (100 * 10) *
        ' 100 = 4, shown as "4.00".
        If Val(Text225.Text) <> 0 Then
            [on] = Val(Text8.Text)
            mm = Val(Text23.Text)
            md = Val(Text225.Text)
            it = SK_ModExtraReport_2.Sk_RateWithoutTax_250310(md * mm, Combo10.Text, Val(Text43.Text))
            it = Val(it)
            is1 = (it / ([on] * mm)) * 100
            Text222.Text = Format(is1, "########0.00##")
        End If

        If Val(Text224.Text) <> 0 Then
            c.Append("4: " & Format(Now(), "dd/MM/yy hh:mm:ss tt") & vbCrLf)
            ' Unlike Text225, Text224 is taken as a total for the line: if 50 converts to 40 with
            ' rate 100 and quantity 10, Text222 again shows "4.00".
            it = SK_ModExtraReport_2.Sk_RateWithoutTax_250310(Val(Text224.Text), Combo10.Text, Val(Text43.Text))
            c.Append("5: " & Format(Now(), "dd/MM/yy hh:mm:ss tt") & vbCrLf)
            [on] = Val(Text8.Text)
            mm = Val(Text23.Text)
            md = Val(it)
            is1 = ((md) / ([on] * mm)) * 100
            Text222.Text = Format(is1, "########0.00##")
        End If

        '19/03/02
        If Val(Text32.Text) > 100 Or Val(Text32.Text) < -100 Then
            txtDiscCommon(4).Focus()
            MessageBox.Show("Discount must be between (-1 To -100) OR (1 To 100).")
            Exit Sub
        End If
        'end
        If Mytable328.Fields("multidiscount").Value <> 0 Then
            ' With multidiscount on, Text32 is replaced by the combined discount that
            ' dmCalculateMultiDiscountBasedOnPlan works out from the sale plan and the four
            ' discount boxes 4 to 7.
            Text32.Text = dmCalculateMultiDiscountBasedOnPlan(Me, txtSalePlan.Text, Val(txtDiscCommon(4).Text), Val(txtDiscCommon(5).Text), Val(txtDiscCommon(6).Text), Val(txtDiscCommon(7).Text))
        End If

        ''check quantity purchased
        Dim stoppurnegative As Double = 0
        vk = New DataTable

        ' The batch stock checks run only when negativebilling is off for this setup.
        If Mytable328.Fields("negativebilling").Value = False Then
            ' The product's group can allow negative stock; a value of -1 (Access True) jumps to
            ' jump1, skipping the batch and godown stock checks and leaving vk to be loaded later.
            rs = Db.OpenRecordset("select allownegativestock from [group] where groupname = '" & Replace(tt, "'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            stoppurnegative = 0
            ra = 0
            ra = rs.RecordCount
            If ra > 0 Then
                stoppurnegative = rs.Fields("allownegativestock").Value
            End If

            If stoppurnegative = -1 Then GoTo jump1

            asStpurchk = TextPrd.Text
            If asStpurchk = "" Then TextPrd.Focus() : Exit Sub
            smult1 = Val(TextPrd.AccessibleDescription)
            smult2 = Text13.Text.Trim
            asQtypur = Val(Text23.Text) + Val(Text19.Text) + Val(Text45.Text)
            ' dtProdBatch caches all stock rows of one product and is reloaded only when it is
            ' empty or holds another product; vk then keeps just the row for the chosen batch.
            If dtProdBatch.Rows.Count = 0 Then
                dtProdBatch = pmsFillDataTable("select * from stock where pno1=" & smult1.ToString,
                                               ADOStrcnn)
            ElseIf dtProdBatch.Rows(0)("pno1") <> smult1 Then
                dtProdBatch = pmsFillDataTable("select * from stock where pno1=" & smult1.ToString,
                                               ADOStrcnn)
            End If
            vk = pmsReturnDataFromDatatable(dtProdBatch, "pno1=" & smult1.ToString &
                                            " and batchno='" & smult2.Trim & "'", "")

            ''added on 18/5/2023
            c.Append("6: " & Format(Now(), "dd/MM/yy hh:mm:ss tt") & vbCrLf)
            ' When an existing bill is being modified, the quantity already saved on this invoice
            ' for this product and batch is added to the stock, so the bill's own quantities count
            ' as available again.
            If Command2.Text = "&Modify" Then
                Dim billNoForQty As String = Text5.Text.Trim
                ex = Db.OpenRecordset("select sum(quantity+freequantity+repqty) as qas1 from saledetail where ((pno1=" & smult1.ToString & " and batchno='" & Replace(smult2, "'", "''") & "') and invno='" & Replace(billNoForQty.Trim, "'", "''") & "')", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If IsDBNull(ex.Fields("qas1").Value) = False Then
                    pl = ex.Fields("qas1").Value
                End If
            Else
                pl = 0
            End If
            ' Available stock pn is the batch quantity plus that saved quantity, rounded to two
            ' decimals.
            pn = vk.Rows(0).Item("quantity") + pl
            pn = Val(Format(pn, "########0.00"))

            ''''minimum code 3 sep 2014
            Select Case asCheckMinimumQty(tp, pn, Val(Text23.Text) + Val(Text19.Text) + Val(Text45.Text), ListGrid, TextPrd.Text, Text13.Text)
                Case 1
                    Text23.Focus()
                    Exit Sub
            End Select
            ''''end minimum code 3 sept 2014
            Dim totstock_asval1 As String = ""
            Dim summed_qty As String = ""
            'for check on 27/08/2014 for more visible decimal
            totstock_asval1 = ""
            Dim as_val1() As String = Nothing
            summed_qty = ""
            Dim as_val2() As String = Nothing
            Dim totstock_asval2 As Double = 0
            Dim summed_qty_asval2 As Double = 0
            '**************
            summed_qty = Convert.ToString(asQtypur)
            totstock_asval1 = pn
            totstock_asval2 = Val(pn)
            summed_qty_asval2 = Val(summed_qty)
            ' The entered total is cut to the number of decimals the stock value shows before
            ' comparing. Example: stock 4.5 and entered 4.56 become 4.5 and 4.5, so the line
            ' passes.
            If totstock_asval1.Contains(".") Then
                as_val1 = Split(totstock_asval1, ".")
                If summed_qty.Contains(".") Then
                    as_val2 = Split(summed_qty, ".")
                    If as_val2(1).Length > as_val1(1).Length Then
                        summed_qty_asval2 = Val(Convert.ToString(as_val2(0) & "." & as_val2(1).Substring(0, as_val1(1).Length)))
                    End If
                End If
            End If

            ' Entered quantity exceeds stock for this batch.
            If totstock_asval2 < summed_qty_asval2 Then

                ' When the grid already has rows, the prompts below are skipped and the combined
                ' check at jump decides.
                If ListGrid.Rows > 0 Then
                    GoTo jump
                End If
                Dim msgsaleordr As String = ""
                ' OPENORDERIFSTOCKNILL picks the reaction: 1 offers a sale order with the quantity
                ' cut to stock, 2 generates a sale order for the shortage, any other value either
                ' splits across batches (when dmSaleBatchAuto is 1) or shows Negative Billing, and
                ' a missing row shows Negative Billing.
                Dim parmRowsonegative() As DataRow = GetParameter2DataTable("FIELDNAME1='OPENORDERIFSTOCKNILL'")
                Dim saleordinj As Integer = 0
                saleordinj = parmRowsonegative.Length
                If saleordinj > 0 Then
                    If parmRowsonegative(0).Item("fieldvalue1") = 1 Then
                        Dim msgsaleord1 As String = ""
                        msgsaleord1 = "Stock of current Batch/Product is Nill or Less [Current Stock Qty: " & pn & ", Entered (Inovice) Qty: " & asQtypur & ", Difference: " & asQtypur - pn & " ]!" & Chr(13) & "Do you want to make an new Order?"
                        If MsgBox(msgsaleord1, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            ' The quantity is cut to available stock, never below zero; a
                            ' fractional value is shown with up to two decimals (3.456 becomes
                            ' "3.46"), a whole one as is.
                            asQty2 = pn
                            '''new code
                            If asQty2 < 0 Then asQty2 = 0
                            If Int(asQty2) <> asQty2 Then
                                Text23.Text = Format(asQty2, "########0.0#")
                            Else
                                Text23.Text = asQty2
                            End If
                            MDIForm1.mnusaleord_Click(Nothing, New System.EventArgs)
                            Exit Sub
                        End If
                    ElseIf parmRowsonegative(0).Item("fieldvalue1") = 2 Then
                        Dim msgsaleord1 As String
                        msgsaleord1 = "Stock of current Batch/Product is Nill or Less [Current Stock Qty: " & pn & ", Entered (Inovice) Qty: " & asQtypur & ", Difference: " & asQtypur - pn & " ]!" & Chr(13) & "Do you want to make an new Order?"
                        If MsgBox(msgsaleord1, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            ' The new order is for the shortage only: entered 12 against stock 10
                            ' orders 2.
                            dmGenerateNewSaleOrderFromSale(Me, (CDbl(asQtypur) - CDbl(pn)))
                            Exit Sub
                        End If

                        '''end code
                    Else
                        If dmSaleBatchAuto = 1 Then
                            dr = Val(txtPcode.Text)
                            asEventDate = Format(CDate(Text6.Text), "dd/MM/yyyy")
                            '''new auto code
                            DistributionGridResize(Me)
                            ' The batch helper receives ListGrid and the entry controls, and the
                            ' jump to jump2 skips the row write that follows.
                            ret = dmSetSaleDetailGridWithNewBatch(Me, dr, asEventDate, db, Text20, Text12, Text40, Text32, Text52, Text14, ListGrid, "SALE", Combo18, 0, Combo25.Text)
                            GoTo jump2
                            ''end code new

                        End If
                        MsgBox("Negative Billing !!!!!")
                    End If
                Else
                    MsgBox("Negative Billing !!!!!")
                End If
                ' Reached when no order was made: free and third quantities are cleared and the
                ' quantity is cut to stock, after which the user must press the button again.
                Text19.Clear()
                Text45.Clear()
                asQty2 = pn
                '''new code
                If asQty2 < 0 Then asQty2 = 0
                If Int(asQty2) <> asQty2 Then
                    Text23.Text = Format(asQty2, "########0.0#")
                    Text19.Clear()
                Else
                    Text23.Text = asQty2
                    Text19.Clear()
                End If
                ' The multi-unit control is kept in step: its quantity text becomes "<first
                ' unit>=<qty>:<second unit>=0", built from its column names with underscores
                ' removed.
                If sectorId = 5 Or useMultiUnit = 1 Then                              ''for pms allign a plus code
                    PmsUCMultiUnit1.txtQty.Text = (Replace(PmsUCMultiUnit1.dg.Columns(1).Name, "_", "") & "=" &
                                               Text23.Text & ":" &
                                              Replace(PmsUCMultiUnit1.dg.Columns(2).Name, "_", "") & "=0")
                    PmsUCMultiUnit1.dg.Rows(2).Cells(1).Value = Text23.Text
                    PmsUCMultiUnit1.dg.Rows(2).Cells(2).Value = 0
                    PmsUCMultiUnit1.txtFree.Text = ""
                End If
                ''end code
                c.Append("7:  " & Format(Now(), "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                ' When the general discount applies, the first discount is put back into both
                ' discount boxes.
                If lblGeneralDiscount.Text = "YES" Then
                    If asFirstDisForSale > 0 Then
                        Text32.Text = asFirstDisForSale
                        txtDiscCommon(4).Text = asFirstDisForSale
                    End If

                End If
                Text23.Focus()
                Exit Sub
            End If
' Sums the three quantity columns of every grid row with the same product code (column 23) and
' batch (column 1), so quantities already on the bill count against the same stock.
jump:
            ''****
            q1 = ListGrid.Rows
            cy = 0
            cx = 0
            While cy < q1
                ct = ListGrid.get_TextMatrix(CInt(cy), 0)
                dt = Len(ct)
                For cn = dt To 1 Step -1
                    If Mid(ct, cn, 1) = " " Then
                        Exit For
                    End If

                Next cn

                ch = Val(ListGrid.get_TextMatrix(CInt(cy), 23))
                cb = ListGrid.get_TextMatrix(CInt(cy), 1)
                If (smult1 = ch) And (smult2 = cb) Then
                    cx = cx + Val(ListGrid.get_TextMatrix(CInt(cy), 4)) + Val(ListGrid.get_TextMatrix(CInt(cy), 5)) + Val(ListGrid.get_TextMatrix(CInt(cy), 6))
                End If
                cy += 1
            End While
            totstock_asval1 = ""
            as_val1 = Nothing
            summed_qty = ""
            as_val2 = Nothing
            totstock_asval2 = 0
            summed_qty_asval2 = 0

            '**************

            summed_qty = Convert.ToString(asQtypur + cx)
            totstock_asval2 = Val(pn)
            summed_qty_asval2 = Val(summed_qty)
            totstock_asval1 = pn
            If totstock_asval1.Contains(".") Then
                as_val1 = Split(totstock_asval1, ".")
                If summed_qty.Contains(".") Then
                    as_val2 = Split(summed_qty, ".")
                    If as_val2(1).Length > as_val1(1).Length Then
                        summed_qty_asval2 = Val(Convert.ToString(as_val2(0) & "." & as_val2(1).Substring(0, as_val1(1).Length)))
                    End If
                End If
            End If
            If totstock_asval2 < summed_qty_asval2 Then
                MsgBox("Negative Billing")
                Text19.Clear()
                Text45.Clear()
                Text23.Text = pn - cx
                If sectorId = 5 Or useMultiUnit = 1 Then                              ''for pms allign a plus code
                    PmsUCMultiUnit1.txtQty.Text = (Replace(PmsUCMultiUnit1.dg.Columns(1).Name, "_", "") & "=" &
                                               Text23.Text & ":" &
                                              Replace(PmsUCMultiUnit1.dg.Columns(2).Name, "_", "") & "=0")
                    PmsUCMultiUnit1.dg.Rows(2).Cells(1).Value = Text23.Text
                    PmsUCMultiUnit1.dg.Rows(2).Cells(2).Value = 0
                    PmsUCMultiUnit1.txtFree.Text = ""
                    PmsUCMultiUnit1.txtMRpl.Text = ""
                End If

                ' The discount boxes are reset to the first general discount or to zero after the
                ' quantity is cut.
                If lblGeneralDiscount.Text = "YES" Then
                    If asFirstDisForSale > 0 Then
                        Text32.Text = asFirstDisForSale.ToString
                        txtDiscCommon(4).Text = asFirstDisForSale
                    Else
                        Text32.Text = 0
                        txtDiscCommon(4).Text = 0
                        Text32.Text = "0"
                        txtDiscCommon(4).Text = "0"
                    End If
                Else
                    Text32.Text = "0"
                    txtDiscCommon(4).Text = "0"
                End If
                Text23.Focus()
                Exit Sub
            End If
        End If

        ' With godowns in use and the combo enabled, an empty godown falls back to the combo's Tag
        ' before being required.
        If Mytable328.Fields("godown").Value = True And Combo16.Enabled Then
            If Combo16.Text.Trim.Length = 0 Then
                If Combo16.Tag IsNot Nothing Then Combo16.Text = Combo16.Tag
            End If
            If Combo16.Text.Trim.Length = 0 Then
                MsgBox("Please Select The Godown")
                Combo16.Focus()
                Exit Sub
            End If
        End If
        '''update 04.01 change 18.01.2023


        If pmsIxvalinEnt Then
            If Mytable328.Fields("GodNegative").Value = False And Mytable328.Fields("godown").Value = True Then
                by = 0
                smult1 = Val(TextPrd.AccessibleDescription)
                smult2 = Text13.Text.Trim
                If Trim(Combo16.Text) <> "" Then
                    bt = StockPno1BatchGodown(Val(smult1), Trim(smult2), Trim(Combo16.Text))
                    ' In this branch cx is the sum left by the jump loop, or 0 when the batch
                    ' checks were skipped.
                    If bt < Val(Text23.Text) + Val(Text19.Text) + Val(Text45.Text) + cx Then
                        MsgBox("Stock in Godown " & Combo16.Text & Chr(13) & "  Stock = " & bt - cx, MsgBoxStyle.Information)
                        Text23.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Else
            If Mytable328.Fields("GodNegative").Value = False And Mytable328.Fields("godown").Value = True Then
                by = 0
                smult1 = Val(TextPrd.AccessibleDescription)
                smult2 = Text13.Text.Trim
                ' Godown quantity is taken for the product and bill date only, without batch; on a
                ' modified bill the quantity already saved on this invoice is added back below.
                bt = PmsUtl.Sk_ProdGodownQty(Val(TextPrd.AccessibleDescription), Combo16.Text, CDate(Text6.Text))

                c.Append("8: " & Format(Now(), "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                If Command2.Text = "&Modify" Then
                    Dim billNoForQty As String = Text5.Text.Trim
                    ' LTrim removes the leading space Str puts before a positive number.
                    ex = Db.OpenRecordset("select sum(quantity+freequantity+repqty) as qas1 from saledetail where ((pno1=" & LTrim(Str(smult1)) & " and batchno='" & Replace(smult2, "'", "''") & "') and invno='" & Replace(LTrim(billNoForQty), "'", "''") & "')", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If IsDBNull(ex.Fields("qas1").Value) = False Then
                        by = ex.Fields("qas1").Value
                    End If
                    bt = bt + by
                End If
                'end

                '''code for issue occur in duplicate product
                q1 = ListGrid.Rows
                cy = 0
                cx = 0
                While cy < q1


                    bg = ListGrid.get_TextMatrix(CInt(cy), 23) 'asPNO
                    cb = ListGrid.get_TextMatrix(CInt(cy), 1) '   'asBatchTextValue
                    ' The same product and batch match as in the jump loop, recomputed because
                    ' this path does not pass through it.
                    If (smult1 = bg) And (smult2 = cb) Then
                        cx = cx + Val(ListGrid.get_TextMatrix(CInt(cy), 4)) + Val(ListGrid.get_TextMatrix(CInt(cy), 5)) + Val(ListGrid.get_TextMatrix(CInt(cy), 6))
                    End If
                    cy += 1
                End While


                If bt < Val(Text23.Text) + Val(Text19.Text) + Val(Text45.Text) + cx Then
                    '''end code add cx

                    MsgBox("Stock Negative in Godown " & Combo16.Text & Chr(13) & "  Stock = " & bt - cx, MsgBoxStyle.Information)
                    Text23.Focus()
                    Exit Sub
                End If
            End If
        End If

        ''update 04.01 change
        '****
jump1:
        asStpurchk = TextPrd.Text
        If asStpurchk = "" Then TextPrd.Focus() : Exit Sub
        smult1 = Val(TextPrd.AccessibleDescription)
        smult2 = Text13.Text.Trim


        '''Code for Stop Sale if Purchase date is less than Sale Bill Date
        '*** if-loop added on 21/12/2013 to prevent stoppurchase with product having 0 qty in purchase
        If dmStopSaleBeforePur > 0 Then
            ' With dmStopSaleBeforePur on, a result of 1 means the batch's purchase date is later
            ' than the bill date in Text6.
            If dmStopSaleBeforePurchase(smult1, Text13.Text, Text6.Text) = 1 Then
                MsgBox("Product: " & TextPrd.Text & "  And " & batchName() & ": " & Text13.Text & Chr(13) & ", Purchase Date is Later Than Sale Date.", MsgBoxStyle.Information)
                TextPrd.Focus()
                Exit Sub
            End If
        End If
        'end

        '***getting the value of  dtProdBatch =all stock values 
        'using one bye one data value from datatable for better performance
        If vk.Rows.Count = 0 Then ''if condtn added on 18-sep-2023
            If dtProdBatch.Rows.Count = 0 Then
                dtProdBatch = pmsFillDataTable("select * from stock where pno1=" & smult1.ToString,
                                               ADOStrcnn)
            ElseIf dtProdBatch.Rows(0)("pno1") <> smult1 Then
                dtProdBatch = pmsFillDataTable("select * from stock where pno1=" & smult1.ToString,
                                               ADOStrcnn)
            End If

            vk = pmsReturnDataFromDatatable(dtProdBatch, "pno1=" & smult1.ToString &
                                                    " and batchno='" & smult2.Trim & "'", "")
        End If



        ''''************new code 10/28/2010
        If Mytable328.Fields("useexpdate").Value = True Then
            Dim iexpmsg As Integer = 0
            iexpmsg = vk.Rows.Count
            If iexpmsg > 0 Then
                If IsDate(vk.Rows(0).Item("expdate")) Then
                    If vk.Rows(0).Item("expdate") <= Today Then
                        MsgBox("Expiry Can Not Be Sold.")
                        TextPrd.Focus()
                        Exit Sub
                    ElseIf vk.Rows(0).Item("expdate") <= Now.AddDays(Mytable328.Fields("nearexpirydays").Value) Then
                        If Mytable328.Fields("defaultmboxcancel").Value = True Then
                            asMsgRes = MsgBox("Please Check The Expiry For This Batch !!! Expiry is " & Format(vk.Rows(0).Item("expdate"), "MM/yyyy"), MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2)
                        Else
                            asMsgRes = MsgBox("Please Check The Expiry For This Batch !!! Expiry is " & Format(vk.Rows(0).Item("expdate"), "MM/yyyy"), MsgBoxStyle.OkCancel)
                        End If
                        If asMsgRes = MsgBoxResult.Cancel Then
                            Text23.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If
        ''----
        asStpurchk = ""
        ''*** schme in sale  from purchas*****
        asStpurchk = vk.Rows(0).Item("scheme").ToString
        ai = Text42.Text.Trim
        If asStpurchk = "0" Then
            asStpurchk = ""
        End If
        If Mytable328.Fields("msgboxonschemerni").Value = True Then
            If asStpurchk <> "" Then
                If ai = "" Then
                    ' The scheme is split at "+": "10+1" gives q1 = 10 and cy = 1, and is1 = 1 /
                    ' 10 times the quantity, so quantity 20 gives 2.
                    y = InStr(asStpurchk, "+")
                    x = asStpurchk.Trim.Length
                    q1 = Val(Mid(asStpurchk, 1, y - 1))
                    cy = Val(Mid(asStpurchk, y + 1, x))
                    bx = Val(Text23.Text)
                    by = Val(Text19.Text)
                    is1 = (cy / q1) * bx
                    If Mytable328.Fields("defaultmboxcancel").Value = True Then asMsgRes = MsgBox("Please Check The Free For This Batch !!! " & asStpurchk, MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2) Else asMsgRes = MsgBox("Please Check The Free For This Batch !!! " & asStpurchk, MsgBoxStyle.OkCancel)
                    If asMsgRes = MsgBoxResult.Cancel Then
                        Command1.Focus()
                        Exit Sub
                    End If
                Else
                    ' A scheme typed in Text42 must equal the batch scheme once spaces are
                    ' removed, so "10 + 1" matches "10+1".
                    ai = Replace(ai, " ", "")
                    If ai <> asStpurchk Then
                        MsgBox("Scheme must not mismatch! Please check the scheme: " & vbCrLf & "Product Scheme: " & asStpurchk & vbCrLf & "Scheme after change: " & ai, MsgBoxStyle.Critical, "Scheme Mismatched")
                        Text23.Focus() : Exit Sub
                    End If
                End If
            End If
        End If


        ' Checked again because earlier steps may have cut or cleared quantities.
        If Trim(TextPrd.Text) = "" Or Val(Text23.Text) + Val(Text19.Text) + Val(Text45.Text) <= 0 Then
            MsgBox("Product Column Or Quantity Column Can not be Zero!") : Text23.Focus() : Exit Sub
        End If
        If Trim(Text13.Text) = "" Then MsgBox("Please Enter The Batch No.") : Text13.Focus() : Exit Sub

        '''' Tax Pllan Check
        If Combo10.Text.Trim.Length > 0 Then
            ' The tax plan must exist in Mytable70 through the taxplan1 index set earlier; a blank
            ' plan is refused too.
            Mytable70.Seek("=", Combo10.Text.Trim)
            If Mytable70.NoMatch Then
                MsgBox("Please Enter The Valid Tax Plan")
                Combo10.Focus() : Exit Sub
            End If
        ElseIf Combo10.Text.Trim.Length = 0 Then
            MsgBox("Please Select The Tax Plan")
            Combo10.Focus()
            Exit Sub
        End If

        'code to handled skip validation for those who not have tax details start 2 nov 2013
        Dim allowZero As Short = 0
        ' Only a positive ALLOWZERORATE value is read; without it a positive quantity needs a
        ' positive rate.
        Dim catZero() As DataRow = GetParameter2DataTable("fieldname1='ALLOWZERORATE' AND FIELDVALUE1>0")
        allowZero = catZero.Length
        If allowZero > 0 Then allowZero = catZero(0).Item("fieldvalue1")
        If allowZero = 0 Then
            If Val(Text23.Text) > 0 Then
                If Val(Text8.Text) <= 0 Then MsgBox("Please Enter The Rate") : Text8.Focus() : Exit Sub
            End If
        End If
        'end 2 nov 2013
        '***** For negative billing
        If Mytable328.Fields("negativebilling").Value = False Then


            Dim rsfecount As Short = 0
            ' A result of 2 means the free quantity does not fit what was purchased for this
            ' batch, and focus goes to the free field.
            rsfecount = asCheckFreeQuantityAccordingToPurchaseDoneOfBatch(Val(TextPrd.AccessibleDescription.ToString), Text13.Text, Val(Text19.Text))

            If rsfecount = 2 Then
                Text19.Focus()
                Exit Sub
            End If
        End If

        '21/03/2003 code start for checking Mrp>Netrate
        If Val(Text43.Text) <> 0 Then
            ' Runs only when an MRP is given and it is below the net rate; COMPAREMRPNETRATE 1
            ' asks, 2 blocks, and any other value or a missing row lets the line through.
            If Val(Text43.Text) < Val(Text16.Text) Then
                Dim parmRowCountmrpnetrate() As DataRow = GetParameter2DataTable("FIELDNAME1='COMPAREMRPNETRATE'")
                Dim paraCheckValue1 As Short = 0
                paraCheckValue1 = parmRowCountmrpnetrate.Length
                If paraCheckValue1 > 0 Then
                    If parmRowCountmrpnetrate(0).Item("fieldvalue1") = 1 Then
                        m2 = "MRP is less than Net Rate. (MRP: " & Text43.Text & " and NetRate: " & Text16.Text & ")" & Chr(13) & "Do you want to continue?"
                        If MsgBox(m2, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                            Text8.Focus()
                            Exit Sub
                        End If
                    ElseIf parmRowCountmrpnetrate(0).Item("fieldvalue1") = 2 Then
                        m2 = "MRP is less than Net Rate. (MRP: " & Text43.Text & " and NetRate: " & Text16.Text & ")" & Chr(13) & "Can not proceed."
                        MsgBox(m2, MsgBoxStyle.Critical)
                        Text8.Focus()
                        Exit Sub
                    End If
                End If
            End If
        End If
        '21/03/2003 code start for checking Mrp>Netrate

        asStpurchk = TextPrd.Text
        If asStpurchk = "" Then TextPrd.Focus() : Exit Sub
        smult1 = Val(TextPrd.AccessibleDescription)
        smult2 = Text13.Text.Trim
        ' asStpurchk now holds the rate; bx is rate times quantity, by the Text44 amount taken off
        ' before the percentage discount.
        asStpurchk = Val(Text8.Text)
        asQtypur = Val(Text23.Text)
        ech = Val(Text19.Text)
        bx = asStpurchk * asQtypur
        by = Val(Text44.Text)
        bz = Val(Text32.Text)
        bc = Val(Text33.Text)
        If bz <> 0 Then
            ' The discount amount is rounded to two decimals. Example: rate 50, quantity 10,
            ' Text44 20, discount 10% gives (500 - 20) * 10 / 100 = 48.00; adding Text59 and
            ' Text53 of 2 in total makes Text33 "50.00".
            bf = Format((((bx - by) * bz) / 100), "########0.00")
        Else
            bl = 0
            bf = bl
        End If


        If Val(Text59.Text) <> 0 Or Val(Text53.Text) <> 0 Then
            bf = Format((Val(bf) + Val(Text59.Text) + Val(Text53.Text)), "#######0.00")
        End If
        Text33.Text = Format(bf, "########0.00")

        fh = 0
        ' Text22 is used when non-zero, otherwise the MRP, as the price basis passed to the tax
        ' calculation.
        If Val(Text22.Text) <> 0 Then
            cp = Val(Text22.Text)
        Else
            cp = Val(Text43.Text)

        End If
        c.Append("9: " & Format(Now(), "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        spd = Val(Text53.Text) + Val(Text59.Text)
        ' fh comes back from TaxCal_NET and is added to the gross; xp is also passed on to
        ' pmsSetTaxDetails after the row is written.
        fh = pms.TaxCal_NET(Val(Text8.Text), cp, Val(Text23.Text), Val(Text19.Text), CSng(Val(Text32.Text)), Combo10.Text, 0, 0, 0, spd, Val(Text41.Text), 0, 0, xp, True)

        ' Net sale rate per unit counts free units too. Example: gross 500, fh 45, discount 50,
        ' quantity 10, free 1 gives 495 / 11 = 45; acc is fh per unit, so gs - acc is the net
        ' without tax.
        gs = ((bx + fh) - bf) / (asQtypur + ech)
        gs = Format(gs, "########0.00##")
        gs = Val(gs)


        acc = 0
        acc = fh / (asQtypur + ech)


        'Code from Purchase Entry  Checking Through Sale Profit Control Para
        If Mytable328.Fields("SaleProfitControl").Value = 4 Then

        Else
            If vk.Rows(0).Item("netrate") >= gs And gs <> 0 Then
                '''code for direct stop at net rate
                If Mytable328.Fields("defaultmboxcancel").Value = True Then
                    asMsgRes = MsgBox("                                            Warning !!!" & Chr(13) & _
                  "                               Please Check The Sale Rate  !" & Chr(13) & _
                   "Purchase Net :" & Format(Val(vk.Rows(0).Item("netrate").ToString), "########0.00") & "   Sale Net :" & Format(gs, "########0.00") & "    Sale Net Without Tax: " & Format(gs - acc, "#######0.00"), MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2)
                Else
                    asMsgRes = MsgBox("                                            Warning !!!" & Chr(13) & _
                    "                               Please Check The Sale Rate  !" & Chr(13) & _
                     "Purchase Net :" & Format(Val(vk.Rows(0).Item("netrate").ToString), "########0.00") & "   Sale Net :" & Format(gs, "########0.00") & "    Sale Net Without Tax: " & Format(gs - acc, "#######0.00"), MsgBoxStyle.OkCancel)
                End If
                If asMsgRes = MsgBoxResult.Cancel Then
                    If asMsgRes = MsgBoxResult.Cancel Then
                        If Mytable328.Fields("stoponrate").Value = True Then
                            Text8.Focus()
                        Else
                            Text23.Focus()
                        End If
                        Exit Sub
                    Else
                        Exit Sub
                    End If
                End If
                '**** end code on 08 sept 2014 for net rate check
            End If
        End If
        DistributionCalTotal(Me)

        c.Append("10: " & Format(Now(), "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        If tm <= 0 Then Text23.Focus() : Exit Sub

        'addition for Group Wise Gross Limit
        bi = 0
        bi = Val(Text17.Text)
        bh = TextParty.Text
        If bh = "" Then
            MsgBox("Party Not Found")
            TextParty.Focus() : Exit Sub
        End If
        bk = 0
        ' The party code is the text after the last space of the party name: "ABC TRADERS 125"
        ' gives 125; with no space the whole text goes through Val.
        cn = bh.LastIndexOf(" ") + 1
        bk = Val(bh.Substring(cn))

        For ms As Short = 0 To ListGrid.Rows - 1
            Dim aqq As Microsoft.Office.Interop.Access.Dao.Recordset
            ' One product lookup per grid row to read its group.
            aqq = Db.OpenRecordset("select product.groupname from product where pno1 = " & Val(ListGrid.get_TextMatrix(ms, 23)), Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            Dim bd As String = ""
            bd = aqq.Fields("groupname").Value
            If bd = tt Then
                bi = bi + Val(ListGrid.get_TextMatrix(ms, 11))
            End If
            aqq.Close()
        Next

        Dim grosslimit As String
        grosslimit = ""
        ' An empty result means the limit is not exceeded; any text is shown and stops the line.
        grosslimit = asCheckGroupWiseProductGross(tt, bk, bi, Text5.Text, Text6.Text, "SALE", 0, 0)
        If grosslimit <> "" Then
            MsgBox(grosslimit, MsgBoxStyle.Information, "Group Wise Gross Limit")
            Text23.Focus() : Exit Sub
        End If
        c.Append("11: " & Format(Now(), "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        Dim asProdQtyLimitMsg As String = ""
        bh = TextParty.Text

        If bh = "" Then
            MsgBox("Party Not Found")
            TextParty.Focus() : Exit Sub
        End If
        bk = 0
        cn = bh.LastIndexOf(" ") + 1
        bk = Val(bh.Substring(cn))


        ' Only main quantities count here: this line's quantity plus column 4 of every grid row
        ' with the same product code, in any batch.
        Dim AddingQty As Double = 0
        '******currently adding qty().
        AddingQty = Val(Text23.Text)
        For mr As Short = 0 To ListGrid.Rows - 1
            If Val(ListGrid.get_TextMatrix(mr, 23)) = Val(TextPrd.AccessibleDescription) Then
                AddingQty += Val(ListGrid.get_TextMatrix(mr, 4))
            End If
        Next
        asProdQtyLimitMsg = asCheckInvDailyMonthlyProductQuantityLimits(TextPrd.Text, CInt(Val(TextPrd.AccessibleDescription)), bk, AddingQty, Text5.Text, Text6.Text, "SALE")

        c.Append("12: " & Format(Now(), "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        If asProdQtyLimitMsg <> "" Then
            MsgBox(asProdQtyLimitMsg, MsgBoxStyle.Information, "Party Wise Product Quantity Limit")
            Text23.Focus() : Exit Sub
        End If

        '***********
        If dmHoldStockForParty_SaleOrder(Me) Then Text23.Focus() : Exit Sub
        '*******************
        'Code For Addition of Gst Type on 02 Feb 2011
        'Addition of Code single line On 02 Feb 2011 For Remove Focus
        Text32.ReadOnly = False
        Text225.ReadOnly = False
        Text224.ReadOnly = False
        Text222.ReadOnly = False
        Text223.ReadOnly = False
        Text59.ReadOnly = False
        Text24.ReadOnly = False
        Text53.ReadOnly = False
        'Code For Addition of Gst Type on 02 Feb 2011
        DistributionGridResize(Me)
        ListGrid.ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarBoth
        aa = Val(Text23.Text) + Val(Text19.Text) + Val(Text45.Text)


        ' Receives the total of the three quantities before the row is written.
        asUpdateFakeStockQuantity((CInt(Val(TextPrd.AccessibleDescription))), Text13.Text, aa, 2)


        ' An empty Text27 appends a row (only for a positive total); otherwise Text27 holds the
        ' index of the grid row being edited, which is overwritten in place.
        If Trim(Text27.Text) = "" Then
            If aa <= 0 Then Text23.Focus() : Exit Sub
            ListGrid.Rows = ListGrid.Rows + 1
            iss = ListGrid.Rows - 1
        Else
            iss = Val(Text27.Text)
        End If
        ' The column positions are relied on elsewhere in this handler: 0 name, 1 batch, 4 to 6
        ' quantities, 11 amount, 23 product code, 24 position.
        ListGrid.set_TextMatrix(iss, 0, TextPrd.Text)
        ListGrid.set_TextMatrix(iss, 1, Text13.Text)
        ListGrid.set_TextMatrix(iss, 2, Format(Val(Text43.Text), "########0.00"))
        ListGrid.set_TextMatrix(iss, 3, DecimalUpto24(Text8))
        ListGrid.set_TextMatrix(iss, 4, Val(Text23.Text))
        ListGrid.set_TextMatrix(iss, 5, Val(Text19.Text))
        ListGrid.set_TextMatrix(iss, 6, Val(Text45.Text))
        ListGrid.set_TextMatrix(iss, 7, Format(Val(Text32.Text), "########0.00##"))
        ListGrid.set_TextMatrix(iss, 8, Format(Val(Text9.Text), "########0.00"))
        ListGrid.set_TextMatrix(iss, 9, Combo10.Text)
        ListGrid.set_TextMatrix(iss, 10, Val(Text16.Text))
        ListGrid.set_TextMatrix(iss, 11, DecimalUpto24(Text17))
        ListGrid.set_TextMatrix(iss, 12, Format(Val(Text15.Text), "########0.00##"))

        ListGrid.set_TextMatrix(iss, 13, Format(Val(Text59.Text), "########0.00"))
        ListGrid.set_TextMatrix(iss, 14, Format(Val(Text33.Text), "########0.00"))
        ListGrid.set_TextMatrix(iss, 15, Combo16.Text)
        ListGrid.set_TextMatrix(iss, 16, Format(Val(Text35.Text), "########0.00"))
        ListGrid.set_TextMatrix(iss, 17, Text1.Text)
        ListGrid.set_TextMatrix(iss, 18, DecimalUpto24(Text41))
        ListGrid.set_TextMatrix(iss, 19, DecimalUpto24(Text21))
        ListGrid.set_TextMatrix(iss, 20, Text51.Text)
        ListGrid.set_TextMatrix(iss, 21, Text42.Text)
        ListGrid.set_TextMatrix(iss, 22, Format(Val(Text28.Text), "########0.00##"))
        ListGrid.set_TextMatrix(iss, 23, Val(TextPrd.AccessibleDescription))
        ' Position column 24: a new bill keeps the row index; a modified bill uses txtProdPos when
        ' set, otherwise the previous row's position plus one, so 7 gives 8.
        Dim lval_pos As Integer = iss
        If Command2.Text = "&Accept" Then
        ElseIf Command2.Text = "&Modify" Then
            If txtProdPos.Text <> "" Then
                lval_pos = CInt(txtProdPos.Text)
            Else
                lval_pos = CInt(ListGrid.get_TextMatrix(iss - 1, 24))
                lval_pos = lval_pos + 1
            End If
        End If
        'end auto position in detail

        txtProdPos.Text = ""

        ListGrid.set_TextMatrix(iss, 24, lval_pos)  ''end
        ''''end position code
        ListGrid.set_TextMatrix(iss, 25, Format(Val(Text53.Text), "########0.00"))
        ListGrid.set_TextMatrix(iss, 26, Format(Val(Text54.Text), "########0.00"))
        ListGrid.set_TextMatrix(iss, 27, Val(Text44.Text))
        ListGrid.set_TextMatrix(iss, 33, Val(Text34.Text))
        ListGrid.set_TextMatrix(iss, 34, Textprddetail.Text)
        ListGrid.set_TextMatrix(iss, 28, DecimalUpto24(Text24))
        ListGrid.set_TextMatrix(iss, 29, Format(Val(Text22.Text), "########0.00"))
        ListGrid.set_TextMatrix(iss, 30, Val(Text224.Text))
        ListGrid.set_TextMatrix(iss, 31, Val(Text225.Text))
        ListGrid.set_TextMatrix(iss, 32, Label14.Text)
        ' A positive Label14 marks the row as PACK, otherwise SALE.
        If Val(Label14.Text) > 0 Then
            ListGrid.set_TextMatrix(iss, 36, "PACK")
        Else
            ListGrid.set_TextMatrix(iss, 36, "SALE")
        End If
        ListGrid.set_TextMatrix(iss, 37, txtBatchToPrint2.Text)
        Dim saleSalsPID As Integer = 0
        ' Only with salespersonshow 2 are the sales person's name and the id from Cutting(Combo18)
        ' stored; otherwise an empty name and "0".
        If Mytable328.Fields("salespersonshow").Value = 2 Then
            saleSalsPID = Cutting(Combo18)
            ListGrid.set_TextMatrix(iss, 38, Combo18.Text)
            ListGrid.set_TextMatrix(iss, 39, saleSalsPID)
        Else
            ListGrid.set_TextMatrix(iss, 38, "")
            ListGrid.set_TextMatrix(iss, 39, "0")
        End If

        ListGrid.set_TextMatrix(iss, 41, Format(Val(txtDoInclusiveDiscount.Text), "########0.00##"))
        ListGrid.set_TextMatrix(iss, 42, Text51.Tag)

        Dim asSplPlan As String = ""
        ' A special plan is stored as "first:second" from txtCommon(0) and (1) when the first is
        ' positive, so 5 and 2 give "5:2".
        If Val(txtCommon(0).Text) > 0 Then
            asSplPlan = Val(txtCommon(0).Text).ToString.Trim & ":" & (Val(txtCommon(1).Text)).ToString.Trim
            ListGrid.set_TextMatrix(iss, 43, asSplPlan)
        Else
            ListGrid.set_TextMatrix(iss, 43, "")
        End If
        ListGrid.set_TextMatrix(iss, 44, txtCommon(6).Text)
        ListGrid.set_TextMatrix(iss, 45, txtCommon(6).Tag.ToString)
        ListGrid.set_TextMatrix(iss, 46, Val(txtDiscCommon(4).Text))
        ListGrid.set_TextMatrix(iss, 47, Val(txtDiscCommon(12).Text))
        ListGrid.set_TextMatrix(iss, 48, Val(txtDiscCommon(5).Text))
        ListGrid.set_TextMatrix(iss, 49, Val(txtDiscCommon(13).Text))
        ListGrid.set_TextMatrix(iss, 50, Val(txtDiscCommon(6).Text))
        ListGrid.set_TextMatrix(iss, 51, Val(txtDiscCommon(14).Text))
        ListGrid.set_TextMatrix(iss, 52, Val(txtDiscCommon(7).Text))
        ListGrid.set_TextMatrix(iss, 53, Val(txtDiscCommon(15).Text))
        ListGrid.set_TextMatrix(iss, 54, Val(txtDiscCommon(0).Text))
        ListGrid.set_TextMatrix(iss, 55, Val(txtDiscCommon(1).Text))
        ListGrid.set_TextMatrix(iss, 56, Val(txtDiscCommon(2).Text))
        ListGrid.set_TextMatrix(iss, 57, Val(txtDiscCommon(3).Text))
        ListGrid.set_TextMatrix(iss, 58, txtQuotNoDe.Text)

        ' Status column 59 is empty on a new bill; on a modified bill a row marked "D" becomes "M"
        ' and any other row "N".
        If Command2.Text = "&Accept" Then '24/09/2002
            ListGrid.set_TextMatrix(iss, 59, "")
        Else
            'For Modify Record status change
            If ListGrid.get_TextMatrix(iss, 59) = "D" Then
                ListGrid.set_TextMatrix(iss, 59, "M")
            Else
                ListGrid.set_TextMatrix(iss, 59, "N")
            End If
        End If

        ''Code FOr Expiry Print On 05 Feb 2011
        'saleexpprint
        If UseDateInDMY Then
            If IsDate(txtExpPrint.Text) Then
                ListGrid.set_TextMatrix(iss, 60, txtExpPrint.Text)
            Else
                ListGrid.set_TextMatrix(iss, 60, "")
            End If
        Else
            ' Without DMY dates the expiry text is treated as month and year, and is tested by
            ' putting "01/" in front; text that fails the test is stored empty.
            If IsDate("01/" & txtExpPrint.Text) Then
                ListGrid.set_TextMatrix(iss, 60, txtExpPrint.Text)
            Else
                ListGrid.set_TextMatrix(iss, 60, "")
            End If
        End If

        ListGrid.set_TextMatrix(iss, 61, Val(lblOrderQty.Text))
        ' A positive sales person id is also written to the current Mytable5 record.
        If saleSalsPID > 0 Then Mytable5.Fields("salespersonno").Value = saleSalsPID

        ' In multi-unit mode the quantity columns are rewritten as the number followed by the
        ' per-unit text from the multi-unit data; Val still reads the leading number, so the stock
        ' sums above keep working.
        If sectorId = 5 Or useMultiUnit = 1 Then
            Dim clsMultiUnit As New pmsClsMultiUnit_UC
            Dim getMultiUnits As String = String.Empty
            clsMultiUnit.dmAddMultiUnit(PmsUCMultiUnit1, dtMUnitSale, Val(TextPrd.AccessibleDescription), Text13.Text, lval_pos, lblPack.Text, "Q")
            getMultiUnits = clsMultiUnit.getTabStripQtyInfo(dtMUnitSale, CInt(TextPrd.AccessibleDescription), Text13.Text, lval_pos, "Q")
            ListGrid.set_TextMatrix(iss, 4, Val(Text23.Text) & getMultiUnits)
            getMultiUnits = clsMultiUnit.getTabStripQtyInfo(dtMUnitSale, CInt(TextPrd.AccessibleDescription), Text13.Text, lval_pos, "F")
            ListGrid.set_TextMatrix(iss, 5, Val(Text19.Text) & getMultiUnits)
            getMultiUnits = clsMultiUnit.getTabStripQtyInfo(dtMUnitSale, CInt(TextPrd.AccessibleDescription), Text13.Text, lval_pos, "R")
            ListGrid.set_TextMatrix(iss, 6, Val(Text45.Text) & getMultiUnits)
        End If   ''for pms allign a Preplus code
' Target of the automatic batch split, which skips the row write.
jump2:
        ListGrid.set_ColAlignment(0, 1) 'MSH2
        ListGrid.set_ColAlignment(1, 1) 'MSH2
        ListGrid.set_ColAlignment(10, 1) 'MSH2
        ListGrid.Refresh()
        ' Scrolls so the written row is in view.
        If Not ListGrid.get_RowIsVisible(iss) Then ListGrid.TopRow = iss - 1
        c.Append("13: " & Format(Now(), "dd/MM/yy hh:mm:ss tt") & vbCrLf)

        ' These run before the entry fields are cleared, because the tax details are keyed by
        ' invoice, party, product, batch and the row position lval_pos.
        TotalQtyCalList_Grid(3, Label19, ListGrid, dmSaleShowTotalCase)
        SaleTaxClassification(Me)
        pmsSetTaxDetails(pmsFrmTaxDetail_SALE, "SALE", Text5.Text.Trim, TextParty.Text, TextPrd.Text, Val(TextPrd.AccessibleDescription), Text13.Text, lval_pos, xp)
        c.Append("14: " & Format(Now(), "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        ' The scheme routine runs only for appended rows, not for an edited one.
        If Trim(Text27.Text) = "" Then
            DistributionSchemeChangeAyur1(Me)
        End If
        ' Both flags are taken before the product code is cleared, since the second compares the
        ' pending most-frequent product with the current code.
        Dim addProdPending As Boolean = mfpAddProductPending
        Dim addProdPendingItem As Boolean = mfpAddProductPending AndAlso mfpAddProductCode = Val(TextPrd.AccessibleDescription)

        'Below routine stores code of added item from most frequent product in FrequentProductsClass.addedproductLst collections.
        asRemoveAddedProductsFromFrequentProduct(Me, Val(TextPrd.AccessibleDescription), 0)
        c.Append("15: " & Format(Now(), "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        ''''ENDED CODE FOR DISTRIBUTION SALE 02/12/2O02
        DistributionCalTotal(Me)
        c.Append("16: " & Format(Now(), "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        ' The product name and Text9 are kept for the LED display before the fields are cleared.
        Dim tsetp As String = ""
        Dim tsetp1 As String = ""
        tsetp = TextPrd.Text
        tsetp1 = Text9.Text
        txtDoInclusiveDiscount.Text = ""
        TextPrd.Text = ""
        ' With the code reset to 0, the product check at the top fails until a new product is
        ' picked.
        TextPrd.AccessibleDescription = Val("0")
        Text13.Text = ""
        Text8.Text = ""
        Text8.Tag = ""
        txtCommon(2).Text = ""
        txtCommon(2).Tag = ""
        Text23.Text = ""
        Text16.Text = ""
        Text17.Text = ""
        Text9.Text = ""
        Text19.Text = ""
        Text45.Text = ""
        Text224.Text = "0"
        Text225.Text = "0"
        Label14.Text = ""
        If less <> 0 Then
            Text32.Text = less.ToString.Trim
        Else
            Text32.Text = "0.00"
        End If
        Text15.Text = "0"
        Text28.Text = ""
        Text59.Text = ""
        Text53.Text = ""
        Text33.Text = ""
        Text35.Text = ""
        Text54.Text = ""
        Text41.Text = ""
        Text21.Text = ""
        Text42.Text = ""
        Text43.Text = ""
        Text22.Text = ""
        Combo10.Text = ""
        If Combo16.Enabled = True Then
            Combo16.Text = ""
        End If
        Text32.Text = "0.00"
        Text15.Text = "0"
        Text28.Text = ""
        Text51.Text = ""
        Text51.Tag = ""
        Textprddetail.Text = ""
        Label69.Text = "Box(Unit)"
        Text1.Text = ""
        Text44.Text = ""
        Text34.Text = ""
        Text24.Text = ""
        Text7.Text = ""
        Text222.Text = ""
        Text223.Text = ""
        Text27.Text = ""
        _FLX1_7.Clear()
        _FLX1_7.Visible = False
        txtCommon(0).Text = ""
        txtCommon(1).Text = ""
        txtDiscCommon(4).Text = "0.00"
        txtDiscCommon(5).Text = "0.00"
        txtDiscCommon(6).Text = "0.00"
        txtDiscCommon(7).Text = "0.00"
        txtDiscCommon(0).Text = "0.00"
        txtDiscCommon(1).Text = "0.00"
        txtDiscCommon(2).Text = "0.00"
        txtDiscCommon(3).Text = "0.00"
        txtQuotNoDe.Clear()
        txtProdPos.Clear()
        Prodmodi_List = 0 '03/11/2002
        Frame2.Visible = False
        Label16.Visible = False
        Label17.Visible = False
        Label7.Visible = False
        Label13.Visible = False
        Label14.Visible = False
        Label15.Visible = False
        Label20.Visible = False
        Label18.Visible = False
        Label61.Visible = False
        Label60.Visible = False
        Label24.Visible = False
        Label21.Visible = False
        Label26.Visible = False
        Label25.Visible = False
        Label72(0).Visible = False
        Label73(0).Visible = False
        lblGeneralDiscount.Text = ""
        lblScheme1.Text = ""
        Label300.Text = ""
        Label86.Text = ""
        txtBatchToPrint2.Text = ""
        lblCurRate(19).Text = "0.00"
        lblTotCases(2).Text = ""
        lblTotCases(0).Text = ""
        Label86.Text = ""
        lblWeight.Text = "Wt.:"
        lblWeight.Tag = ""
        txtExpPrint.Text = ""
        lblOrderQty.Text = ""

        InsertKeyPressedOnProductBrowser = 0

        c.Append("17: " & Format(Now(), "dd/MM/yy hh:mm:ss tt") & vbCrLf)

        DistributionCalTotal(Me)

        c.Append("18: " & Format(Now(), "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        Dim wc, wd As String
        wc = ""
        wd = ""
        ' First LED line: up to 10 characters of the name, ":" and Text9, padded with spaces to
        ' 20; "PARACETAMOL 500" with "12.50" gives "PARACETAMO:12.50" plus 4 spaces. Longer text
        ' is not cut.
        wc = Trim(Strings.Left(tsetp, 10)) & ":" & tsetp1
        st = 0
        st = Len(wc)
        xy = 0
        xy = 20 - st
        If xy > 0 Then
            wc = wc & New String(" "c, xy)
        End If

        wd = "Gross: " + Text14.Text

        ' The serial control goes through a local variable and is assigned back after the display
        ' call.
        Dim nmsgcom As AxMSCommLib.AxMSComm
        nmsgcom = MSComm1
        asDisplayInfoOnLED(nmsgcom, wc, wd)
        MSComm1 = nmsgcom

        c.Append("19: " & Format(Now(), "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        ' lval 0 means normal entry: the grid scrolls to its last row and focus returns to the
        ' product box, or to the most-frequent grid when the product came from there.
        If lval = 0 Then
            ListGrid.ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
            ListGrid.Row = ListGrid.Rows - 1
            ListGrid.TopRow = ListGrid.Row
        End If
        c.Append("20: " & Format(Now(), "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        ' A positive lval means the line was edited from the grid, so focus goes back to that grid
        ' row and any pending most-frequent add is cleared.
        If lval > 0 Then
            If addProdPending Then asClearMfpAddPending()

            ListGrid.BringToFront()
            ListGrid.Row = iss
            ListGrid.Focus()

        Else
            ' For a product added from the most-frequent list, the panel is shown again and its
            ' grid focused for the next pick.
            If addProdPendingItem Then
                prodPos = -1
                asClearMfpAddPending()

                If pnlMostFreqPrd.Visible = False Then
                    pnlMostFreqPrd.Visible = True
                End If
                dgMFP.Focus()
            Else
                If addProdPending Then asClearMfpAddPending()
                prodPos = -1
                TextPrd.Focus()
            End If

        End If
        c.Append("21: " & Format(Now(), "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        ' lval is reset so the next line is treated as normal entry.
        lval = 0
1:
        Exit Sub

L3:
        ' Continues with the statement after the one that raised the error.
        Resume Next
        'new code end 30 / 10 / 2013
    End Sub

End Class
