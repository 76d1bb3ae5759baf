' Holds two data-entry routines that work on shared pms tables and forms. MasterRateUpdateCha
' looks up the product chosen on Form21 in the product master and writes back the five rates typed
' on the form. ConvChallanPurchaseInv turns an unconverted purchase challan into a purchase
' invoice. It takes a new number from the purchase series and copies each pending challan line
' into Mytable1. It marks each source line as converted, writes the invoice header into Mytable
' and posts a voucher for invoice type 1. It then flags the challan so that it is not converted
' again. Both routines use On Error Resume Next, so a failing step is skipped and the rest of the
' routine still runs.
Partial Module Module1500
    Public Sub MasterRateUpdateCha(ByRef myform As Form21)
        On Error Resume Next
        Dim pno As Integer
        Dim msg As String
        pms.Mytable8.Index = "product1"
        msg = myform.TextPrd.Text
        ' An empty product box means nothing was chosen. The user is warned and focus is moved
        ' back to the box, and then the next check leaves the sub.
        If msg = "" Then
            MsgBox("First Select The Product")
            myform.TextPrd.Focus()
        End If
        If msg = "" Then Exit Sub
        ' The product number is kept in the text box's AccessibleDescription, not in its text. Val
        ' returns 0 when that value is not numeric, and the seek then looks for product 0.
        pno = Val(myform.TextPrd.AccessibleDescription)
        pms.Mytable8.Seek("=", pno)
        ' Rates are written only when the product exists. If there is no match, the sub ends
        ' without any message.
        If pms.Mytable8.NoMatch = False Then
            pms.Mytable8.Edit()
            pms.Mytable8.Fields("mrp").Value = pms.DecimalUpto24(myform.Text23)
            pms.Mytable8.Fields("purchaserate").Value = pms.DecimalUpto24(myform.Text8)
            pms.Mytable8.Fields("salerate").Value = pms.DecimalUpto24(myform.Text18)
            pms.Mytable8.Fields("traderate").Value = pms.DecimalUpto24(myform.Text4)
            pms.Mytable8.Fields("instrate").Value = pms.DecimalUpto24(myform.Text16)
            ' Commits the edited record. Each rate comes from its own form box after DecimalUpto24
            ' processes it.
            pms.Mytable8.Update(1, False)
            MsgBox("Master Rate Updated")
        End If
    End Sub
    Public Function ConvChallanPurchaseInv(ByRef inv As Object, Optional ByVal pmsFrmTaxDetail_CHAL As pmsFrmTaxDetails = Nothing)
        On Error Resume Next
        Dim u As Integer = 0
        pms.Mytable.Index = "purchase1"
        Dim pno1, pno
        Dim rs_challan As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim rs_challandetail As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim i As Integer
        Dim total, tax, pleftdis, pcgstamt As Double
        Dim discountamount, frt, netamt, invamt As Double
        Dim netrate As Double
        Dim state, tmpLineTaxSr As String
        Dim tstr As String
        Dim newinv
        Dim UserLogList As List(Of PmsUtl.UserLogModel)
        Dim objNewGst As pmsEssGbNetAll = New pmsEssGbNetAll()
        ' The tax helper must be initialised with the connection and login context before it
        ' issues a series number.
        Call objNewGst.Main(pms.ADOStrcnn, pms.ADOStrcnn3, pms.LoginOperator, asLoginDate, asLoginTime, RunFromNode, pms.NOMISSINGINVONCLIENT)
        Dim objtextbox As TextBox = New TextBox()
        ' Asks the helper for the next number in the purchase series dated today. The helper
        ' places the number in a temporary text box, which is read back as newinv.
        Call objNewGst.JK_NewMultiSeriesNo_All(objtextbox, "", Format(Now, "dd/MM/yyyy"), 0, "[purchase]", "sno", "sdate", False, 0, "111111", 1)
        newinv = objtextbox.Text
        ' Confirms the issued number with the helper straight after reading it, before any rows
        ' are written.
        objNewGst.JK_AcceptAll(objtextbox.Text, "[purchase]", "111111")
        state = ""
        ' If the purchase table already holds this number, the function stops before it touches
        ' any challan data.
        pms.Mytable.Seek("=", newinv)
        If pms.Mytable.NoMatch = False Then
            MsgBox("Duplicate Invoice Can Not Be Created !!!")
            Exit Function
        End If
        ' Picks only challans with the given number whose convert flag is still false. Single
        ' quotes are doubled so the value stays a valid SQL literal.
        rs_challan = pms.Db.OpenRecordset("select challan.* from challan where sno='" & Replace(inv & "", "'", "''") & "' and convert =false ", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rs_challan.RecordCount > 0 Then
            rs_challan.MoveFirst()
        End If
        Do While rs_challan.EOF = False
            pno = rs_challan.Fields("sno").Value
            ' Pending lines are those with convqty = 0 and entrytype true. They are read in
            ' productpos order so that invoice lines keep the challan's item order.
            rs_challandetail = pms.Db.OpenRecordset("select challandetail.* from challandetail where sno='" & Replace(pno.ToString.Trim, "'", "''") & "' and convqty =0 and entrytype = true order by productpos", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            ' The counters are cleared for each challan, so each invoice header carries only its
            ' own lines.
            i = 0
            total = 0
            discountamount = 0
            tax = 0
            UserLogList = New List(Of PmsUtl.UserLogModel)
            If rs_challandetail.RecordCount > 0 Then
                rs_challandetail.MoveFirst()
                Do While rs_challandetail.EOF = False
                    pno1 = rs_challandetail.Fields("sno").Value
                    pms.Mytable1.AddNew()
                    pms.Mytable1.Fields("sno").Value = newinv
                    pms.Mytable1.Fields("pno1").Value = rs_challandetail.Fields("pno1").Value
                    pms.Mytable1.Fields("pno2").Value = rs_challandetail.Fields("pno2").Value
                    pms.Mytable1.Fields("qtybilled").Value = rs_challandetail.Fields("qtybilled").Value
                    pms.Mytable1.Fields("total").Value = rs_challandetail.Fields("total").Value
                    ' Running sums of total, tax and discount feed the invoice header and the
                    ' rounded invoice amount.
                    total = total + rs_challandetail.Fields("total").Value
                    pms.Mytable1.Fields("qtyfree").Value = rs_challandetail.Fields("qtyfree").Value
                    pms.Mytable1.Fields("tax").Value = rs_challandetail.Fields("tax").Value
                    tax = tax + rs_challandetail.Fields("tax").Value
                    pms.Mytable1.Fields("discountamount").Value = rs_challandetail.Fields("discountamount").Value
                    discountamount = discountamount + rs_challandetail.Fields("discountamount").Value
                    pms.Mytable1.Fields("discountper").Value = rs_challandetail.Fields("discountper").Value
                    pms.Mytable1.Fields("SchDis").Value = rs_challandetail.Fields("SchDis").Value
                    pms.Mytable1.Fields("purchaserate").Value = rs_challandetail.Fields("purchaserate").Value
                    pms.Mytable1.Fields("salerate").Value = rs_challandetail.Fields("salerate").Value
                    pms.Mytable1.Fields("traderate").Value = rs_challandetail.Fields("traderate").Value
                    pms.Mytable1.Fields("instrate").Value = rs_challandetail.Fields("instrate").Value
                    pms.Mytable1.Fields("scheme").Value = rs_challandetail.Fields("scheme").Value
                    pms.Mytable1.Fields("actualrate").Value = rs_challandetail.Fields("actualrate").Value
                    pms.Mytable1.Fields("batchno").Value = rs_challandetail.Fields("batchno").Value
                    pms.Mytable1.Fields("expdate").Value = rs_challandetail.Fields("expdate").Value
                    pms.Mytable1.Fields("mrp").Value = rs_challandetail.Fields("mrp").Value
                    pms.Mytable1.Fields("qtyrepl").Value = rs_challandetail.Fields("qtyrepl").Value
                    pms.Mytable1.Fields("taxper").Value = rs_challandetail.Fields("taxper").Value
                    pms.Mytable1.Fields("packing").Value = rs_challandetail.Fields("packing").Value
                    pms.Mytable1.Fields("quantityactual").Value = rs_challandetail.Fields("quantityactual").Value
                    pms.Mytable1.Fields("leakage").Value = rs_challandetail.Fields("leakage").Value
                    pms.Mytable1.Fields("short").Value = rs_challandetail.Fields("short").Value
                    pms.Mytable1.Fields("netrate").Value = rs_challandetail.Fields("netrate").Value
                    'gstwork
                    pms.Mytable1.Fields("PRateWExcise").Value = rs_challandetail.Fields("PRateWExcise").Value
                    pms.Mytable1.Fields("Excise").Value = rs_challandetail.Fields("Excise").Value
                    pms.Mytable1.Fields("CstSuffered").Value = rs_challandetail.Fields("CstSuffered").Value
                    pms.Mytable1.Fields("ExciseCstAmt").Value = rs_challandetail.Fields("ExciseCstAmt").Value
                    pms.Mytable1.Fields("FalseScheme").Value = rs_challandetail.Fields("FalseScheme").Value
                    pms.Mytable1.Fields("ProductPos").Value = rs_challandetail.Fields("ProductPos").Value
                    ' Recomputes line tax from the rates, quantities and percentages of the
                    ' challan line. tmpLineTaxSr is then handed to pmsSetTaxDetails for the same
                    ' product, batch and position under the new invoice number.
                    Call pms.TaxCal_NET(rs_challandetail.Fields("purchaserate").Value, rs_challandetail.Fields("mrp").Value, rs_challandetail.Fields("qtybilled").Value, rs_challandetail.Fields("qtyfree").Value, rs_challandetail.Fields("discountper").Value, rs_challandetail.Fields("taxper").Value, 0, 0, 0, 0, rs_challandetail.Fields("actualrate").Value, 0, 0, tmpLineTaxSr, True)
                    pmsSetTaxDetails(pmsFrmTaxDetail_CHAL, "PUR", newinv, "", "", rs_challandetail.Fields("pno1").Value, rs_challandetail.Fields("batchno").Value, rs_challandetail.Fields("ProductPos").Value, tmpLineTaxSr)
                    ' PackNo keeps the challan number on each invoice line, which links the line
                    ' back to its source.
                    pms.Mytable1.Fields("PackNo").Value = inv
                    UserLogList.Add(New PmsUtl.UserLogModel(rs_challandetail.Fields("pno1").Value, rs_challandetail.Fields("batchno").Value, 0.0, Val(rs_challandetail.Fields("discountper").Value), "N", Val(rs_challandetail.Fields("ProductPos").Value)))
                    rs_challandetail.Edit()
                    rs_challandetail.Fields("convqty").Value = rs_challandetail.Fields("qtybilled").Value + rs_challandetail.Fields("qtyfree").Value + rs_challandetail.Fields("qtyrepl").Value
                    rs_challandetail.Fields("Conv_inv").Value = newinv
                    rs_challandetail.Fields("Conv_InvType").Value = "PUR"
                    rs_challandetail.Update(1, False)
                    i = i + 1
                    ' The invoice line is committed only after its source line has been marked
                    ' with the new invoice number and type PUR.
                    pms.Mytable1.Update(1, False)
                    rs_challandetail.MoveNext()
                Loop

            End If
            pcgstamt = 0
            netamt = 0
            invamt = 0
            netrate = 0
            ' A header is written only if at least one line was copied. A challan with no pending
            ' lines produces no invoice.
            If i > 0 Then
                pms.Mytable.AddNew()
                pms.Mytable.Fields("sno").Value = newinv
                pms.Mytable.Fields("sdate").Value = rs_challan.Fields("sdate").Value
                pms.Mytable.Fields("challanno").Value = rs_challan.Fields("sno").Value
                pms.Mytable.Fields("challandate").Value = rs_challan.Fields("sdate").Value
                pms.Mytable.Fields("invno").Value = rs_challan.Fields("invno").Value
                pms.Mytable.Fields("invdate").Value = rs_challan.Fields("invdate").Value
                pms.Mytable.Fields("transport").Value = rs_challan.Fields("transport").Value
                pms.Mytable.Fields("rdpermitno").Value = rs_challan.Fields("rdpermitno").Value
                pms.Mytable.Fields("noofcases").Value = rs_challan.Fields("noofcases").Value
                pms.Mytable.Fields("orderno").Value = rs_challan.Fields("orderno").Value
                pms.Mytable.Fields("orderdate").Value = Format(rs_challan.Fields("orderdate").Value, "dd/MM/yyyy")
                pms.Mytable.Fields("lrno").Value = rs_challan.Fields("lrno").Value
                pms.Mytable.Fields("lrdate").Value = Format(rs_challan.Fields("lrdate").Value, "dd/MM/yyyy")
                pms.Mytable.Fields("duedate").Value = Format(rs_challan.Fields("duedate").Value, "dd/MM/yyyy")
                pms.Mytable.Fields("remarks").Value = rs_challan.Fields("remarks").Value
                pms.Mytable.Fields("pcode").Value = rs_challan.Fields("pcode").Value
                pms.Mytable.Fields("total").Value = total
                pleftdis = 0
                If rs_challan.Fields("cashdiscountper").Value > 0 Then
                    ' Cash discount applies to the net of lines. For example, total 1000, tax 120
                    ' and discount 50 give 1070.
                    pms.Mytable.Fields("cashdiscounton").Value = total + tax - discountamount
                    pleftdis = rs_challan.Fields("cashdiscount").Value
                    pms.Mytable.Fields("cashdiscount").Value = rs_challan.Fields("cashdiscount").Value
                    pms.Mytable.Fields("cashdiscountper").Value = rs_challan.Fields("cashdiscountper").Value
                End If
                pms.Mytable.Fields("noitem").Value = i
                pms.Mytable.Fields("total").Value = total
                pms.Mytable.Fields("prodtax").Value = tax
                pms.Mytable.Fields("proddis").Value = discountamount
                pms.Mytable.Fields("frieght").Value = rs_challan.Fields("frieght").Value


                Dim minvamt As Double
                ' Rounds total + tax − discount + frt − cash discount. frt is only declared in
                ' this function, so it adds 0. For example, 1000 + 120 − 50 + 0 − 20 = 1050.
                ' Math.Round rounds halves to even, so 1050.5 becomes 1050.
                minvamt = Math.Round(total + tax - discountamount + frt - pleftdis)
                pms.Mytable.Fields("gross").Value = minvamt
                pms.Mytable.Fields("invamt").Value = minvamt
                pms.Mytable.Fields("invoicetype").Value = rs_challan.Fields("invoicetype").Value
                pms.Mytable.Update(1, False)
                PmsUtl.WriteUserlog_Thread("Purchase Challan To Purchase Invoice", newinv, "PURCHASE", minvamt, tax, discountamount, rs_challan.Fields("frieght").Value, "", UserLogList, 1, 2101)

                ' An accounting voucher is posted only for invoice type 1, using the same rounded
                ' amount as the header.
                If rs_challan.Fields("invoicetype").Value = 1 Then

                    Call VoucherPurchaseFormAdd(newinv, (rs_challan.Fields("sdate").Value), (rs_challan.Fields("pcode").Value), Math.Round(total + tax - discountamount + frt - pleftdis))

                End If
                tstr = "update challan set convert=true where sno='" & Replace(pno1.ToString.Trim, "'", "''") & "'"
                pms.Db.Execute(tstr)
                ' Records which invoice the challan became. newinv is inserted without quotes, so
                ' the target column takes it as a number.
                tstr = "update challan set con_inv=" & newinv.ToString.Trim & ", Con_InvType='PUR' where sno='" & Replace(pno1.ToString.Trim, "'", "''") & "'"
                pms.Db.Execute(tstr)
                i = 0
                total = 0
                discountamount = 0
                tax = 0
                ' u records that at least one invoice header was written.
                u = 1
            End If

            rs_challan.MoveNext()
            ' Saves the tax detail rows for this invoice number under ACCEPT, passing the current
            ' value of i.
            Call pmsSaveModifyTaxDetails(pmsFrmTaxDetail_CHAL, "ACCEPT", "PUR", newinv, i)
            ' Discards the tax detail form and creates a fresh one for the next challan. If the
            ' form is Nothing, Close raises an error, and On Error Resume Next skips it.
            pmsFrmTaxDetail_CHAL.Close()
            pmsFrmTaxDetail_CHAL = Nothing
            pmsFrmTaxDetail_CHAL = New pmsFrmTaxDetails
        Loop
    End Function
End Module
