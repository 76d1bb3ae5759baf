Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop.Access.Dao
Partial Module Module7

    ''' <summary>
    ''' Loads sale invNo for modifying: its lines and header through
    ''' asLoadInvoiceFromInvAndTemplatesForSale, then the date, party, series and the document
    ''' details (LR, transport, cases, challan, order) the header holds, and the totals.
    ''' </summary>
    Public Sub DistributionEditRead(ByVal asFrm As Form3, ByVal invNo As String, ByVal frmFooter As Object, ByVal pmsFrmDist As Object, ByVal pmsFrmOInfo As Object, ByVal frmSaleReturn As Object)
        On Error Resume Next
        Dim rsSale As Recordset = SaleQuery("select * from sale where invno = [p0]", invNo.Trim).OpenRecordset(RecordsetTypeEnum.dbOpenDynaset)
        If rsSale.RecordCount = 0 Then Exit Sub
        asFrm.Text6.Text = Format(rsSale.Fields("invdate").Value, "dd/MM/yyyy")
        asFrm.aschngparty(rsSale.Fields("pcode").Value.ToString)
        If rsSale.Fields("SeriesName").Value.ToString.Trim <> "" Then asFrm.Combo17.Text = rsSale.Fields("SeriesName").Value.ToString.Trim
        asFrm.txtMobileNo.Text = rsSale.Fields("PHONE1").Value.ToString
        asLoadInvoiceFromInvAndTemplatesForSale(asFrm, invNo.Trim, frmSaleReturn, asFrm.pmsFrmTaxDetail_SALE)
        If pmsFrmDist IsNot Nothing Then
            pmsFrmDist.Text26.Text = rsSale.Fields("lrno").Value.ToString
            pmsFrmDist.Text29.Text = rsSale.Fields("transport").Value.ToString
            pmsFrmDist.Text25.Text = rsSale.Fields("nofcases").Value.ToString
            pmsFrmDist.Text30.Text = SaleMaskDate(rsSale.Fields("lrdate").Value)
            pmsFrmDist.txtChallanNo.Text = rsSale.Fields("challanno").Value.ToString
            pmsFrmDist.txtChallanDate.Text = SaleMaskDate(rsSale.Fields("challandate").Value)
            pmsFrmDist.txtBank.Text = rsSale.Fields("bank").Value.ToString
            pmsFrmDist.txtOrderNo.Text = rsSale.Fields("orderno").Value.ToString
            pmsFrmDist.txtOrderDate.Text = SaleMaskDate(rsSale.Fields("orderdate").Value)
            pmsFrmDist.txtOrderBy.Text = rsSale.Fields("sorderby").Value.ToString
            pmsFrmDist.txtRDPermit.Text = rsSale.Fields("rdpermit").Value.ToString
            pmsFrmDist.txtPrivateMark.Text = rsSale.Fields("privatemark").Value.ToString
            pmsFrmDist.txtCaseIntact.Text = rsSale.Fields("Intactcase").Value.ToString
            pmsFrmDist.txtLoose.Text = rsSale.Fields("nonintactcase").Value.ToString
        End If
        rsSale.Close()
        DistributionCalTotal(asFrm)
    End Sub

    ''' <summary>
    ''' Saves the sale in Form3: "&amp;Accept" adds it, "&amp;Modify" first backs out the saved
    ''' one (party posting, stock of its lines, the lines themselves). The header goes to sale, each
    ''' grid line to saledetail with its stock (and godown stock) taken out, and the bill posted to
    ''' the party: debit by the gross, and for Cash also the party's credit and the debit of party
    ''' 1. Passed back: paidAmt, isCurrency (False when the currency denomination was refused or a
    ''' new Credit bill has nothing collected), DuesDetails ("type*value*scheme" of a cash discount
    ''' given in the currency box) and one userLogProduct entry per saved line.
    ''' </summary>
    Public Sub DistributionAdd(ByVal asFrm As Form3, ByVal frmFooter As Object, ByVal pmsFrmDist As Object, ByVal pmsFrmOInfo As Object,
                               ByRef paidAmt As Double, ByRef isCurrency As Boolean, Optional ByRef otherPaidAmn As Object = Nothing,
                               Optional ByVal reserved As Object = Nothing, Optional ByVal paidAmtFromF3 As Double = 0,
                               Optional ByRef DuesDetails As String = "", Optional ByVal frmSaleReturn As Object = Nothing,
                               Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing, Optional ByVal isExAdjBoxOpen As Boolean = False)
        On Error Resume Next
        Dim invNo As String = asFrm.Text5.Text.Trim
        Dim partyCode As Integer = Val(asFrm.txtPcode.Text)
        Dim gross As Double = Val(asFrm.Text14.Text)
        Dim invoiceMode As String = asFrm.Combo9.Text
        Dim collected As Boolean
        Dim rsOld As Recordset
        Dim qty As Double
        Dim row As Integer
        Dim intPlcCashDisc As Integer
        Dim dtValue As Double
        Dim sPlcScCashDisc As String = Nothing
        isCurrency = True

        ' Money already collected against this bill decides whether the currency box is offered
        ' for a Credit bill.
        rsOld = SaleQuery("select invno from rscollectiondetail where invno = [p0] and invtype = 'SALE' and camount > 0", invNo).OpenRecordset(RecordsetTypeEnum.dbOpenDynaset)
        collected = rsOld.RecordCount > 0
        rsOld.Close()
        If pms.Mytable328.Fields("showCurrencyBox").Value > 0 Then
            ' The currency box is offered for a Cash bill or one with money already collected; a
            ' new Credit bill counts as paid in full with the mode kept.
            If collected Or UCase(Trim(invoiceMode)) = "CASH" Then
                Dim doSKInvAmt As Object = New SK_ModInvAmnt
                paidAmt = doSKInvAmt.pmsShowCurrencyBox(G_Con, invNo, gross, pms.Mytable328.Fields("showCurrencyBox").Value, "SALE", paidAmt, partyCode, asFrm.txtMobileNo.Text, asFrm.Command2.Text = "&Accept", intPlcCashDisc, dtValue, sPlcScCashDisc, False)
                If intPlcCashDisc > 0 And dtValue > 0 Then DuesDetails = intPlcCashDisc & "*" & dtValue & "*" & sPlcScCashDisc
                If pms.Mytable328.Fields("showCurrencyBox").Value = 1 Then
                    ' Part payment is allowed: nothing paid or less than the bill is Credit.
                    If paidAmt = 0 Then isCurrency = False
                    invoiceMode = IIf(paidAmt >= gross And paidAmt > 0, "Cash", "Credit")
                ElseIf paidAmt <> gross Then
                    ' Settings 2 and 3 accept only the exact bill amount.
                    MsgBox("Sorry! You must provide Currency Denomination for current Invoice." & vbNewLine &
                           "Invoice will never be accepted/modified untill you provide currency details!" & vbNewLine &
                           "Try again!", MsgBoxStyle.Information, "Currency Denomination Failure")
                    isCurrency = False
                    Exit Sub
                Else
                    invoiceMode = "Cash"
                End If
            Else
                paidAmt = gross
            End If
        ElseIf Val(otherPaidAmn) > 0 Then
            ' An amount handed in by the caller decides the mode against the bill.
            paidAmt = Val(otherPaidAmn)
            invoiceMode = IIf(paidAmt < gross, "Credit", "Cash")
        ElseIf paidAmtFromF3 > 0 Then
            paidAmt = paidAmtFromF3
            invoiceMode = IIf(paidAmt < gross, "Credit", "Cash")
        Else
            paidAmt = gross
        End If
        If Not collected And UCase(Trim(asFrm.Combo9.Text)) = "CREDIT" Then isCurrency = False
        asFrm.Combo9.Text = invoiceMode

        pms.Mytable3.Index = "party1"
        pms.Mytable5.Index = "sale1"
        If asFrm.Command2.Text = "&Modify" Then
            pms.Mytable5.Seek("=", invNo)
            If pms.Mytable5.NoMatch Then
                MsgBox("Invoice Not Found")
                Exit Sub
            End If
            ' The old posting is backed out: the mirror of the posting below.
            SalePostToParty(pms.Mytable5.Fields("pcode").Value, -pms.Mytable5.Fields("gross").Value, pms.Mytable5.Fields("invoicetype").Value = 1)
            ' The old lines give their stock back and are deleted; the grid is saved again whole.
            rsOld = SaleQuery("select pno1, batchno, quantity, freequantity, repqty, packno, godownname, mrp from saledetail where invno = [p0]", invNo).OpenRecordset(RecordsetTypeEnum.dbOpenDynaset)
            Do While Not rsOld.EOF
                qty = Val(rsOld.Fields("quantity").Value & "") + Val(rsOld.Fields("freequantity").Value & "") + Val(rsOld.Fields("repqty").Value & "")
                If Val(rsOld.Fields("packno").Value & "") = 0 Then
                    SaleQuery("update stock set quantity = quantity + [p0] where pno1 = [p1] and batchno = [p2]", qty, rsOld.Fields("pno1").Value, rsOld.Fields("batchno").Value & "").Execute()
                    If rsOld.Fields("godownname").Value & "" <> "" Then PmsUtl.asUpdateGodownStockFromInvoice(rsOld.Fields("godownname").Value, rsOld.Fields("pno1").Value, rsOld.Fields("batchno").Value & "", qty, 1, Val(rsOld.Fields("mrp").Value & ""), "")
                End If
                rsOld.MoveNext()
            Loop
            rsOld.Close()
            SaleQuery("delete * from saledetail where invno = [p0]", invNo).Execute()
            pms.Mytable5.Edit()
        Else
            pms.Mytable5.AddNew()
            pms.Mytable5.Fields("invno").Value = invNo
            pms.Mytable5.Fields("SeriesName").Value = asFrm.Combo17.Text.Trim
            ' csno is the number after the series prefix: series "SA", invoice "SA125" gives 125.
            pms.Mytable5.Fields("csno").Value = Val(Mid(invNo, asFrm.Combo17.Text.Trim.Length + 1))
        End If

        With pms.Mytable5
            .Fields("pcode").Value = partyCode
            .Fields("invdate").Value = CDate(asFrm.Text6.Text)
            If IsDate(asFrm.txtTime.Text) Then .Fields("invtime").Value = CDate(asFrm.txtTime.Text) Else .Fields("invtime").Value = Now
            .Fields("noitem").Value = Val(asFrm.Text20.Text)
            .Fields("duedate").Value = SaleDateOrNull(asFrm.Text18.Text)
            .Fields("billingon").Value = asFrm.Combo25.Text
            .Fields("total").Value = Format(Val(asFrm.Text12.Text), "########0.00")
            .Fields("prodwisetax").Value = Val(asFrm.Text40.Text)
            .Fields("prodwisediscount").Value = Val(asFrm.Text4.Text)
            .Fields("cashdiscounton").Value = Val(asFrm.Text55.Text)
            .Fields("cashdiscountper").Value = Val(asFrm.Text11.Text)
            .Fields("cashdiscount").Value = Val(asFrm.Text10.Text)
            .Fields("frieght").Value = Val(asFrm.Text31.Text)
            .Fields("otheradj").Value = Val(asFrm.ExAText.Text)
            .Fields("numberd").Value = Val(asFrm.Text56.Text)
            .Fields("masterdis").Value = Format(Val(asFrm.Text57.Text), "########0.00")
            .Fields("mastertax").Value = asFrm.Combo14.Text
            .Fields("excisevalue").Value = Val(asFrm.Text79.Text)
            .Fields("bookno").Value = Val(asFrm.Text707.Text)
            .Fields("roundedoff").Value = Format(Val(asFrm.Text52.Text), "########0.00")
            .Fields("remarks").Value = asFrm.Text37.Text
            .Fields("address1").Value = asFrm.Text2.Text
            .Fields("address2").Value = asFrm.Text3.Text
            .Fields("PHONE1").Value = asFrm.txtMobileNo.Text.Trim
            .Fields("HName").Value = asFrm.PmsUCPatient1.txtHospitalName.Text.Trim
            .Fields("Ward").Value = asFrm.PmsUCPatient1.txtWard.Text.Trim
            .Fields("refbyname").Value = asFrm.PmsUCPatient1.txtRefBy.Text.Trim
            .Fields("salespersonno").Value = Val(asFrm.Combo18.SelectedValue & "")
            .Fields("statecode").Value = asFrm.txtCommon(5).Text.Trim
            .Fields("bstno").Value = asFrm.Label65.Text.Trim
            .Fields("invnature").Value = asConvertInvoiceNatureInNumber(asFrm.LabelShow(39).Text, 1)
            .Fields("invoicetype").Value = IIf(asFrm.Combo9.Text = "Cash", 1, 2)
            .Fields("gross").Value = gross
            If pmsFrmDist IsNot Nothing Then
                .Fields("lrno").Value = pmsFrmDist.Text26.Text
                .Fields("transport").Value = pmsFrmDist.Text29.Text
                .Fields("nofcases").Value = Val(pmsFrmDist.Text25.Text)
                .Fields("lrdate").Value = SaleDateOrNull(pmsFrmDist.Text30.Text)
                .Fields("challanno").Value = pmsFrmDist.txtChallanNo.Text.Trim
                .Fields("challandate").Value = SaleDateOrNull(pmsFrmDist.txtChallanDate.Text)
                .Fields("bank").Value = pmsFrmDist.txtBank.Text.Trim
                .Fields("orderno").Value = pmsFrmDist.txtOrderNo.Text.Trim
                .Fields("orderdate").Value = SaleDateOrNull(pmsFrmDist.txtOrderDate.Text)
                .Fields("sorderby").Value = pmsFrmDist.txtOrderBy.Text.Trim
                .Fields("rdpermit").Value = pmsFrmDist.txtRDPermit.Text.Trim
                .Fields("privatemark").Value = pmsFrmDist.txtPrivateMark.Text.Trim
                .Fields("Intactcase").Value = Val(pmsFrmDist.txtCaseIntact.Text)
                .Fields("nonintactcase").Value = Val(pmsFrmDist.txtLoose.Text)
            End If
            If frmSaleReturn IsNot Nothing Then
                .Fields("cnoofitem").Value = Val(frmSaleReturn.txtitem.Text)
                .Fields("camount").Value = Format(Val(frmSaleReturn.txtamount.Text), "########0.00")
                .Fields("cprodtax").Value = Format(Val(frmSaleReturn.txtptax.Text), "########0.00")
                .Fields("cproddiscount").Value = Format(Val(frmSaleReturn.txtpdisc.Text), "########0.00")
                .Fields("cgross").Value = Format(Val(frmSaleReturn.txtcamt.Text), "########0.00")
                .Fields("cotheradj").Value = Format(Val(frmSaleReturn.txtbal.Text), "########0.00")
                .Fields("cMrpRpl").Value = IIf(frmSaleReturn.rbmrpmr.Checked, 1, 0)
            End If
        End With
        SalePostToParty(partyCode, gross, asFrm.Combo9.Text = "Cash")

        ' The lines, in the column order asLoadInvoiceFromInvAndTemplatesForSale reads them back.
        Dim grid As Object = asFrm.ListGrid
        userLogProduct = New List(Of PmsUtl.UserLogModel)
        For row = 0 To asFrm.ListGrid.Rows - 1
            If asFrm.ListGrid.get_TextMatrix(row, 0).ToString.Trim.Length = 0 Then Continue For
            userLogProduct.Add(New PmsUtl.UserLogModel(Val(SaleCell(grid, row, 23)), SaleCell(grid, row, 1), Val(SaleCell(grid, row, 3)), Val(SaleCell(grid, row, 14)), "N", Val(SaleCell(grid, row, 24))))
            With pms.Mytable6
                .AddNew()
                .Fields("invno").Value = invNo
                .Fields("PRODUCTNAME").Value = SaleCell(grid, row, 0)
                .Fields("batchno").Value = SaleCell(grid, row, 1)
                .Fields("mrp").Value = Val(SaleCell(grid, row, 2))
                .Fields("rate").Value = Val(SaleCell(grid, row, 3))
                .Fields("quantity").Value = Val(SaleCell(grid, row, 4))
                .Fields("freequantity").Value = Val(SaleCell(grid, row, 5))
                .Fields("repqty").Value = Val(SaleCell(grid, row, 6))
                .Fields("discountper").Value = Val(SaleCell(grid, row, 7))
                .Fields("amount").Value = Val(SaleCell(grid, row, 8))
                .Fields("taxper").Value = SaleCell(grid, row, 9)
                .Fields("netrate").Value = Val(SaleCell(grid, row, 10))
                .Fields("netamount").Value = Val(SaleCell(grid, row, 11))
                .Fields("lessby").Value = Val(SaleCell(grid, row, 12))
                .Fields("discountrs").Value = Val(SaleCell(grid, row, 13))
                .Fields("discount").Value = Val(SaleCell(grid, row, 14))
                .Fields("godownname").Value = SaleCell(grid, row, 15)
                .Fields("tax").Value = Val(SaleCell(grid, row, 16))
                .Fields("batchtoprint").Value = SaleCell(grid, row, 17)
                .Fields("orgrate").Value = Val(SaleCell(grid, row, 18))
                .Fields("flatrate").Value = Val(SaleCell(grid, row, 19))
                .Fields("packing").Value = SaleCell(grid, row, 20)
                .Fields("scheme").Value = SaleCell(grid, row, 21)
                .Fields("DisRate").Value = Val(SaleCell(grid, row, 22))
                .Fields("pno1").Value = Val(SaleCell(grid, row, 23))
                .Fields("ProductPos").Value = Val(SaleCell(grid, row, 24))
                .Fields("DisForNet").Value = Val(SaleCell(grid, row, 25))
                .Fields("plantaxdis").Value = Val(SaleCell(grid, row, 26))
                .Fields("excise").Value = Val(SaleCell(grid, row, 27))
                .Fields("disqty").Value = Val(SaleCell(grid, row, 28))
                .Fields("orgmrp").Value = Val(SaleCell(grid, row, 29))
                .Fields("rscalamt").Value = Val(SaleCell(grid, row, 30))
                .Fields("rscalamtdis").Value = Val(SaleCell(grid, row, 31))
                .Fields("packno").Value = Val(SaleCell(grid, row, 32))
                .Fields("ProdDetail").Value = SaleCell(grid, row, 34)
                .Fields("schemeparentprodpos").Value = SaleCell(grid, row, 35)
                .Fields("batchtoprint2").Value = SaleCell(grid, row, 37)
                .Fields("SalesPersonNo").Value = Val(SaleCell(grid, row, 39))
                .Fields("doinclusivediscount").Value = Val(SaleCell(grid, row, 41))
                .Fields("packingrate").Value = Val(SaleCell(grid, row, 42))
                .Fields("poldari").Value = SaleCell(grid, row, 43)
                .Fields("HSNCODE").Value = SaleCell(grid, row, 44)
                .Fields("TYPEOFHSNCODE").Value = SaleCell(grid, row, 45)
                .Fields("discount1").Value = Val(SaleCell(grid, row, 46)) : .Fields("discount1Amt").Value = Val(SaleCell(grid, row, 47))
                .Fields("discount2").Value = Val(SaleCell(grid, row, 48)) : .Fields("discount2Amt").Value = Val(SaleCell(grid, row, 49))
                .Fields("discount3").Value = Val(SaleCell(grid, row, 50)) : .Fields("discount3Amt").Value = Val(SaleCell(grid, row, 51))
                .Fields("discount4").Value = Val(SaleCell(grid, row, 52)) : .Fields("discount4Amt").Value = Val(SaleCell(grid, row, 53))
                .Fields("Dis1Conv").Value = Val(SaleCell(grid, row, 54)) : .Fields("Dis2Conv").Value = Val(SaleCell(grid, row, 55))
                .Fields("Dis3Conv").Value = Val(SaleCell(grid, row, 56)) : .Fields("Dis4Conv").Value = Val(SaleCell(grid, row, 57))
                .Fields("quotinvno").Value = SaleCell(grid, row, 58)
                .Fields("orderqty").Value = Val(SaleCell(grid, row, 61))
                .Update()
            End With
            ' Only loose lines (packno 0) take stock here; packed lines left stock with their pack.
            If Val(SaleCell(grid, row, 32)) = 0 Then
                qty = Val(SaleCell(grid, row, 4)) + Val(SaleCell(grid, row, 5)) + Val(SaleCell(grid, row, 6))
                SaleQuery("update stock set quantity = quantity - [p0] where pno1 = [p1] and batchno = [p2]", qty, Val(SaleCell(grid, row, 23)), SaleCell(grid, row, 1)).Execute()
                If SaleCell(grid, row, 15) <> "" Then PmsUtl.asUpdateGodownStockFromInvoice(SaleCell(grid, row, 15), Val(SaleCell(grid, row, 23)), SaleCell(grid, row, 1), qty, 2, Val(SaleCell(grid, row, 2)), "")
            End If
        Next
        ' The return lines taken in the F5 window go under the invoice number (salesreturndetail) and
        ' put their stock back, as TransferOutAdd saves its own window's lines.
        If frmSaleReturn IsNot Nothing Then RK_ReturnF5_Add(asFrm.Text6.Text, frmSaleReturn, "SALE", Nothing)
        ' The header is written last, after the lines and the stock.
        pms.Mytable5.Update()
    End Sub

    ''' <summary>
    ''' Adds amount (negative to back out) to the party's debit; a Cash bill also to the party's
    ''' credit and to the debit of party 1 (cash). An unknown party only gets a message.
    ''' </summary>
    Private Sub SalePostToParty(ByVal partyCode As Object, ByVal amount As Double, ByVal isCash As Boolean)
        pms.Mytable3.Index = "party1"
        pms.Mytable3.Seek("=", partyCode)
        If pms.Mytable3.NoMatch Then
            MsgBox("Invalid Party")
            Exit Sub
        End If
        pms.Mytable3.Edit()
        pms.Mytable3.Fields("debit").Value = Val(pms.Mytable3.Fields("debit").Value & "") + amount
        If isCash Then pms.Mytable3.Fields("credit").Value = Val(pms.Mytable3.Fields("credit").Value & "") + amount
        pms.Mytable3.Update()
        If isCash Then
            pms.Mytable3.Seek("=", 1)
            If Not pms.Mytable3.NoMatch Then
                pms.Mytable3.Edit()
                pms.Mytable3.Fields("debit").Value = Val(pms.Mytable3.Fields("debit").Value & "") + amount
                pms.Mytable3.Update()
            End If
        End If
    End Sub

    ''' <summary>A temporary QueryDef whose [p0], [p1] … take values in order.</summary>
    Friend Function SaleQuery(ByVal sqlText As String, ByVal ParamArray values() As Object) As QueryDef
        Dim qdf As QueryDef = pms.Db.CreateQueryDef("", sqlText)
        For i As Integer = 0 To values.Length - 1
            qdf.Parameters("p" & i.ToString()).Value = values(i)
        Next
        Return qdf
    End Function

    ''' <summary>The text of one item-grid cell.</summary>
    Private Function SaleCell(ByVal grid As Object, ByVal row As Integer, ByVal col As Integer) As String
        Return grid.get_TextMatrix(row, col).ToString
    End Function

    ''' <summary>The date typed in a masked box, or DBNull when it is blank or not a date.</summary>
    Private Function SaleDateOrNull(ByVal text As String) As Object
        If IsDate(text) Then Return CDate(text)
        Return DBNull.Value
    End Function

    ''' <summary>A stored date as dd/MM/yyyy for a masked box; a blank mask for none.</summary>
    Private Function SaleMaskDate(ByVal value As Object) As String
        If IsDBNull(value) OrElse value Is Nothing Then Return "  /  /    "
        Return Format(value, "dd/MM/yyyy")
    End Function
End Module
