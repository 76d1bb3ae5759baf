Option Strict Off
Option Explicit On

Imports ADODB
Imports Microsoft.Office.Interop.Access.Dao
Partial Module Module7

    ''' <summary>
    ''' Sets the sale screen up for the next entry or edit, as DistributionLoad does: callFrom 1 is
    ''' a screen opened on a new tab (shown first, its invoice number kept), 0 the reload after a
    ''' save.
    ''' </summary>
    Public Sub DistributionLoad_Init(ByVal asFrm As Form3, Optional ByVal callFrom As Integer = 0, Optional ByVal pmsFrmDist As Object = Nothing)
        DistributionLoad(asFrm, callFrom, pmsFrmDist)
    End Sub

    ''' <summary>
    ''' Fills the Cash / Credit list. The defaultcashcredit setting True starts a bill in Cash, any
    ''' other value in Credit.
    ''' </summary>
    Public Sub P_ComboAddDistribution(ByVal asFrm As Form3)
        On Error Resume Next
        If Not asFrm.Combo9.Items.Contains("Cash") Then asFrm.Combo9.Items.Add("Cash")
        If Not asFrm.Combo9.Items.Contains("Credit") Then asFrm.Combo9.Items.Add("Credit")
        If GetParameterDataTable("defaultcashcredit", False, 0) = True Then
            asFrm.Combo9.Text = "Cash"
        Else
            asFrm.Combo9.Text = "Credit"
        End If
    End Sub

    ''' <summary>
    ''' Gives the item grid its 62 columns (0 to 61, the last the order quantity) before rows are
    ''' added. Rows already in the grid are kept; a grid that already has them is left as it is.
    ''' </summary>
    Public Sub DistributionGridResize(ByVal asFrm As Object)
        On Error Resume Next
        Dim i As Integer
        If asFrm.ListGrid.Cols >= 62 Then Exit Sub
        asFrm.ListGrid.Cols = 62
        asFrm.ListGrid.FixedCols = 0
        asFrm.ListGrid.set_ColWidth(0, 3530)
        asFrm.ListGrid.set_ColAlignment(0, 1)
        asFrm.ListGrid.set_ColWidth(1, 1475)
        asFrm.ListGrid.set_ColAlignment(1, 1)
        For i = 2 To 61
            asFrm.ListGrid.set_ColWidth(i, 1000)
        Next
    End Sub

    ''' <summary>
    ''' Empties the sale screen for the next invoice: party, totals, item grid, discount boxes,
    ''' the return (F5) list and the product line. The party stays when saledefpcode is set.
    ''' </summary>
    Public Sub DistributionClear(ByVal asFrm As Form3)
        ' Any failing step resumes at the next statement, so one bad control never stops the rest
        ' of the reset.
        On Error Resume Next
        Dim i As Integer
        If Val(GetParameterDataTable("saledefpcode", False, 0)) = 0 Then
            asFrm.TextParty.Text = ""
            asFrm.txtPcode.Text = ""
        End If
        asFrm.Text2.Text = "" : asFrm.Text3.Text = "" : asFrm.txtProdPos.Text = ""
        asFrm.ListGrid.Clear()
        asFrm.ListGrid.ClearStructure()
        asFrm.ListGrid.Rows = 0 : asFrm.ListGrid.Cols = 0
        asFrm.Text11.Text = "" : asFrm.Text10.Text = "" : asFrm.Text14.Text = ""
        asFrm.Text18.Mask = "" : asFrm.Text18.Text = "" : asFrm.Text18.Mask = "##/##/####"
        asFrm.Text57.Text = "" : asFrm.Text42.Text = "" : asFrm.Text40.Text = ""
        asFrm.Text4.Text = "" : asFrm.Text31.Text = "" : asFrm.Text12.Text = "" : asFrm.Text15.Text = ""
        asFrm.Text37.Text = "" : asFrm.Label19.Text = "" : asFrm.Text20.Text = "" : asFrm.Text52.Text = ""
        asFrm.txtMobileNo.Text = "" : asFrm.Label333.Text = "" : asFrm.LabelAdj.Text = "" : asFrm.Text34.Text = ""
        asFrm.ConvGrid.Rows = 0 : asFrm.ConvGrid.Cols = 0
        asFrm.TextOrd.Text = ""
        asFrm.txtRefundAmount.Text = "0"
        If GetParameterDataTable("defaultcashcredit", False, 0) = True Then
            asFrm.Combo9.Text = "Cash"
        Else
            asFrm.Combo9.Text = "Credit"
        End If
        asFrm.dtMUnitSale.Rows.Clear()
        asFrm.PmsUCMultiUnit1.txtQty.Clear() : asFrm.PmsUCMultiUnit1.txtFree.Clear() : asFrm.PmsUCMultiUnit1.txtMRpl.Clear()
        Rk_ReturnClear(asFrm.frmSaleF5)
        asFrm.PmsUCPatient1.txtPatientDetail.Clear() : asFrm.PmsUCPatient1.txtHospitalName.Clear() : asFrm.PmsUCPatient1.txtRefBy.Clear() : asFrm.PmsUCPatient1.txtWard.Clear() : asFrm.PmsUCPatient1.txtPatientName.Clear()
        asFrm.Text5.Tag = ""
        ' The product line last: the entry boxes, their discount parts and the margin labels.
        asFrm.TextPrd.Text = "" : asFrm.TextPrd.AccessibleDescription = 0 : asFrm.Text13.Text = "" : asFrm.Textprddetail.Text = ""
        asFrm.Text23.Text = "" : asFrm.Text8.Text = "" : asFrm.Text8.Tag = "" : asFrm.Text54.Text = "" : asFrm.Text55.Text = ""
        asFrm.Text16.Text = "" : asFrm.Text17.Text = "" : asFrm.Text59.Text = ""
        asFrm.Text9.Text = "" : asFrm.Text19.Text = "" : asFrm.Text45.Text = "" : asFrm.Text28.Text = ""
        asFrm.txtMaskBox(0).Mask = "" : asFrm.txtMaskBox(0).Text = "" : asFrm.txtMaskBox(0).Mask = "##/####"
        asFrm.Text32.Text = "" : asFrm.Text33.Text = "" : asFrm.Text35.Text = "" : asFrm.Text41.Text = ""
        asFrm.Text43.Text = "" : asFrm.Combo10.Text = "" : asFrm.Text27.Text = "" : asFrm.Text51.Text = "" : asFrm.Text51.Tag = ""
        asFrm.Text53.Text = "" : asFrm.Text1.Text = "" : asFrm.Label10.Text = ""
        asFrm.txtCommon(0).Text = "" : asFrm.txtCommon(1).Text = "" : asFrm.txtCommon(2).Text = "" : asFrm.txtCommon(2).Tag = 0
        asFrm.Text222.Text = "" : asFrm.Text223.Text = "" : asFrm.Text224.Text = "" : asFrm.Text225.Text = ""
        asFrm.txtBatchToPrint2.Text = "" : asFrm.txtExpPrint.Text = "" : asFrm.lblOrderQty.Text = "" : asFrm.txtQuotNoDe.Text = ""
        For i = 0 To 15
            asFrm.txtDiscCommon(i).Text = ""
        Next
        asFrm.Label46.Text = "Box(Unit)"
        asFrm.Label24.Visible = False : asFrm.Label21.Visible = False : asFrm.Label26.Visible = False : asFrm.Label25.Visible = False
        pms.InsertKeyPressedOnProductBrowser = 0
        asFrm.ListGrid.BringToFront()
    End Sub

    ''' <summary>
    ''' Recomputes the figures of the line being entered (amount Text9, discount Text33, tax
    ''' Text35, net rate Text16 and net amount Text17) and the bill totals, as TransferOutCalTotal
    ''' does for a transfer out. A failing step leaves its field as it was.
    ''' </summary>
    Public Sub DistributionCalTotal(ByVal asFrm As Object)
        On Error Resume Next
        Dim grossAmount, discountAmt, taxAmount, netRate, deficit, billedQty As Double
        Dim inclusiveRate As Double
        asCalculateSaleListGrid(asFrm)
        ' A positive MRP-inclusive rate replaces the typed rate.
        inclusiveRate = MrpInclusiveRate(Val(asFrm.Text43.Text), asFrm.Combo10.Text)
        If inclusiveRate > 0 Then asFrm.Text8.Text = inclusiveRate
        grossAmount = Val(asFrm.Text23.Text) * Val(asFrm.Text8.Text)
        asFrm.Text9.Text = Format(grossAmount, "########0.00")
        ' The four multi-discount parts (txtDiscCommon 8 to 11) are echoed as amounts into 12 to 15.
        For i As Integer = 8 To 11
            asFrm.txtDiscCommon(i + 4).Text = Format(grossAmount * Val(asFrm.txtDiscCommon(i).Text) / 100, "#########0.00")
        Next
        ' Text32 percent of the amount, less the lessby percent in Text15, plus the Rs discount
        ' in Text59: 1000 at 10% less 20% gives 80.00.
        discountAmt = Val(Format(grossAmount * Val(asFrm.Text32.Text) / 100, "#########0.00"))
        If Val(asFrm.Text15.Text) > 0 Then discountAmt = discountAmt - (discountAmt * Val(asFrm.Text15.Text) / 100)
        discountAmt = discountAmt + Val(asFrm.Text59.Text)
        asFrm.Text33.Text = Format(discountAmt, "########0.00")
        taxAmount = TaxCal_NET(Val(asFrm.Text8.Text), Val(asFrm.Text43.Text), Val(asFrm.Text23.Text), Val(asFrm.Text19.Text),
                               Val(asFrm.Text32.Text), asFrm.Combo10.Text, 0, 0, 0, Val(asFrm.Text59.Text), Val(asFrm.Text41.Text), 0, 0, "", False)
        asFrm.Text35.Text = Format(taxAmount, "########0.00")

        DistributionBillTotal(asFrm)

        ' A negative bill with freight in Text31 becomes a refund and the bill shows 0.00.
        If useRefundAmountSale = True Then
            If Val(asFrm.Text14.Text) < 0 And Val(asFrm.Text31.Text) <> 0 Then
                deficit = Val(asFrm.Text14.Text) * -1
                asFrm.txtRefundAmount.Text = Format(deficit, "####0.00")
                asFrm.Text14.Text = "0.00"
            ElseIf Val(asFrm.Text14.Text) > 0 And Val(asFrm.txtRefundAmount.Text) <> 0 Then
                asFrm.txtRefundAmount.Text = Format(0, "####0.00")
            End If
            If Val(asFrm.Text31.Text) = 0 Then asFrm.txtRefundAmount.Text = Format(0, "####0.00")
        Else
            asFrm.txtRefundAmount.Text = Format(0, "####0.00")
        End If

        ' Net rate of the line: (amount + tax - discount) over billed + free quantity, e.g.
        ' 500 + 25 - 25 over 10 + 2 = 41.6667; the net amount is that rate times the quantity.
        If asFrm.TextPrd.Text = "" Then Exit Sub
        billedQty = Val(asFrm.Text23.Text) + Val(asFrm.Text19.Text)
        If billedQty = 0 Then Exit Sub
        netRate = Val(Format((grossAmount + taxAmount - discountAmt) / billedQty, "########0.00##"))
        asFrm.Text16.Text = Format(netRate, "#######0.00##")
        asFrm.Text17.Text = Format(netRate * billedQty, "#######0.00")
    End Sub

    ''' <summary>
    ''' The bill of the sale screen (and of the packing slip, which keeps its total fields) from its amount,
    ''' tax and discount totals (Text12, Text40, Text4): round-off into Text52 and the bill into Text14.
    ''' </summary>
    Public Sub DistributionBillTotal(ByVal asFrm As Object)
        On Error Resume Next
        Dim billTotal, cashDis As Double
        ' Bill: amount + tax - discount, less the cash discount (Text11 percent of Text55 when
        ' given, else of that total), plus freight in Text31.
        billTotal = Val(asFrm.Text12.Text) + Val(asFrm.Text40.Text) - Val(asFrm.Text4.Text)
        If Val(asFrm.Text55.Text) = 0 Then
            cashDis = billTotal * Val(asFrm.Text11.Text) / 100
        Else
            cashDis = Val(asFrm.Text55.Text) * Val(asFrm.Text11.Text) / 100
        End If
        asFrm.Text10.Text = Format(cashDis, "########0.00")
        billTotal = billTotal - cashDis + Val(asFrm.Text31.Text)
        If GetParameterDataTable("RoundedValue", False, 0) = 1 Or GetParameterDataTable("RoundedValue", False, 0) = 2 Then
            asFrm.Text52.Text = Format(Math.Round(billTotal) - billTotal, "########0.00")
        Else
            asFrm.Text52.Text = "0.00"
        End If
        asFrm.Text14.Text = Format(RoundT(billTotal, "RoundedValue"), "########0.00")
    End Sub

    ''' <summary>
    ''' Returns 2 when the invoice must not be saved (the field at fault gets the focus), else 0.
    ''' </summary>
    Public Function DistributionCheck(ByVal asFrm As Form3, ByVal frmFooter As Object, ByVal frmSaleReturn As Object) As Integer
        On Error Resume Next
        Dim strSql As String
        Dim partyCode As Integer
        Dim adjText As String
        Dim limits() As String
        Dim qdf As QueryDef
        Dim rsCheck As Microsoft.Office.Interop.Access.Dao.Recordset
        DistributionCheck = 0

        If asCheckUsedInvoice("sale" & asFrm.Text5.Text, CStr(asFrm.Handle.ToInt32)) = True Then
            MsgBox("Current Invoice is being used by another window or another user!" & vbCr & "Operation denied.", MsgBoxStyle.Information, "Invalid Operation")
            Return 2
        End If
        If DateCheck(asFrm.Text6) > 0 Then Return 2
        If asFrm.Text5.Text.Trim.Length = 0 Then
            MsgBox(IIf(asFrm.Command2.Text = "&Accept", "Please Enter The Invoice No.", "Please Select The Invoice"))
            asFrm.Text5.Focus()
            Return 2
        End If
        ' With AdjustLock on, a bill that has adjustments against it cannot be modified.
        If asFrm.Command2.Text = "&Modify" And GetParameterDataTable("AdjustLock", False, 0) = 1 Then
            adjText = BillAdjDetailCheck(asFrm.Text5.Text, 1, G_Con)
            If adjText <> "" Then
                MsgBox(adjText & vbCr & "Adjustment exists and it can not be modified!", MsgBoxStyle.Information)
                Return 2
            End If
        End If
        ' Unless AllowBkDateInvoice is 4, a new invoice is refused when a sale of the same series
        ' is dated after it.
        If asFrm.Command2.Text = "&Accept" And Val(GetParameterDataTable("AllowBkDateInvoice", False, 0)) <> 4 And IsDate(asFrm.Text6.Text) Then
            If asFrm.Combo17.Visible = True Then
                qdf = pms.Db.CreateQueryDef("", "select invno from sale where invdate > [p0] and seriesname = [p1]")
                qdf.Parameters("p1").Value = asFrm.Combo17.Text.Trim
            Else
                qdf = pms.Db.CreateQueryDef("", "select invno from sale where invdate > [p0]")
            End If
            qdf.Parameters("p0").Value = CDate(asFrm.Text6.Text)
            rsCheck = qdf.OpenRecordset()
            If rsCheck.RecordCount > 0 Then
                rsCheck.Close()
                MsgBox("Sorry! Invoice can not be created on this date!")
                asFrm.Text6.Focus()
                Return 2
            End If
            rsCheck.Close()
        End If
        If Val(asFrm.Text14.Text) < 0 Then
            MsgBox("Bill Amount Can Not Be Negative")
            asFrm.Text14.Focus()
            Return 2
        End If
        partyCode = Val(asFrm.txtPcode.Text)
        If asFrm.TextParty.Text.Trim.Length = 0 Or partyCode = 0 Then
            MsgBox("Invalid Party ! Please Select Party")
            asFrm.TextParty.Focus()
            Return 2
        End If
        If DateFormatDll.Module1.IsMaskDateBlank(asFrm.Text6) = True Then
            MsgBox("Please Enter The Invoice Date")
            asFrm.Text6.Focus()
            Return 2
        End If
        If Val(asFrm.Text20.Text) = 0 Then
            MsgBox("No Item Selected!" & vbCr & "Please Select The Product.")
            asFrm.TextPrd.Focus()
            Return 2
        End If
        ' A blank payment mode is filled with Credit, but the save stops so the user sees it.
        If asFrm.Combo9.Text.Trim.Length = 0 Then
            asFrm.Combo9.Text = "Credit"
            asFrm.Combo9.Focus()
            Return 2
        End If
        ' "mode:limit:count" of today's invoices for the party; mode 1 asks, mode 2 refuses.
        If asFrm.Command2.Text = "&Accept" Then
            strSql = asCheckMaximumInvoiceForParty("sale", asFrm.Text6.Text, partyCode)
            If strSql <> "0:0:0" And strSql <> "" Then
                limits = Split(strSql, ":")
                If Val(limits(0)) > 0 And Val(limits(1)) > 0 And Val(limits(2)) + 1 > Val(limits(1)) Then
                    If Val(limits(0)) = 1 Then
                        If MsgBox("Maximum limit of Invoice for a party in a day (Maximum Invoice/Day for a Party: " & limits(1) & ") has been exceeded." & vbCr & "Do you want to proceed for new one Inovice?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Invoice Exceeded") = MsgBoxResult.No Then Return 2
                    ElseIf Val(limits(0)) = 2 Then
                        MsgBox("Maximum limit of Invoice for a party in a day (Maximum Invoice/Day for a Party: " & limits(1) & ") has been exceeded." & vbCr & "You can not make more invoice for current day for selected party.", MsgBoxStyle.Exclamation, "Invoice Exceeded")
                        Return 2
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' The sale version of dmCalculateMultiDiscountBasedOnPlanPur: the four discount parts of the
    ''' sale plan sPlan, worked on a base of 100 and written as amounts into txtDiscCommon 8 to 11.
    ''' Without a plan row each part applies to what the earlier ones left ("10", "5" gives 14.5);
    ''' a plan row sets, per part, the base it applies to. A plan row with every mode 0 returns 0
    ''' and leaves the boxes alone.
    ''' </summary>
    Public Function dmCalculateMultiDiscountBasedOnPlan(ByVal frmSale As Object, ByVal sPlan As String, ByVal Dis1 As Double, ByVal dis2 As Double, ByVal dis3 As Double, ByVal dis4 As Double) As Double
        On Error Resume Next
        Dim mode2, mode3, mode4 As Integer
        Dim clcDisc1, clcDisc2, clcDisc3, clcDisc4 As Double
        Dim qdf As QueryDef
        Dim rsDiscPlan As Microsoft.Office.Interop.Access.Dao.Recordset
        Const Rate As Double = 100
        qdf = pms.Db.CreateQueryDef("", "select disc1,disc2,disc3,disc4 from saleplan where [name] = [p0]")
        qdf.Parameters("p0").Value = sPlan
        rsDiscPlan = qdf.OpenRecordset()
        If rsDiscPlan.RecordCount = 0 Then
            mode2 = 2 : mode3 = 2 : mode4 = 2
        Else
            rsDiscPlan.MoveFirst()
            If Val(rsDiscPlan.Fields("disc1").Value & "") <= 0 And Val(rsDiscPlan.Fields("disc2").Value & "") <= 0 And Val(rsDiscPlan.Fields("disc3").Value & "") <= 0 And Val(rsDiscPlan.Fields("disc4").Value & "") <= 0 Then Return 0
            mode2 = Val(rsDiscPlan.Fields("disc2").Value & "")
            mode3 = Val(rsDiscPlan.Fields("disc3").Value & "")
            mode4 = Val(rsDiscPlan.Fields("disc4").Value & "")
        End If
        rsDiscPlan.Close()
        clcDisc1 = Dis1 / 100 * Rate
        ' Mode 1 is the full base; any other mode what is left after disc1.
        clcDisc2 = dis2 / 100 * IIf(mode2 = 1, Rate, Rate - clcDisc1)
        ' Mode 1 the full base, 2 after disc1 and disc2, any other after disc1 only.
        clcDisc3 = dis3 / 100 * IIf(mode3 = 1, Rate, IIf(mode3 = 2, Rate - (clcDisc1 + clcDisc2), Rate - clcDisc1))
        ' Mode 1 the full base, 2 after the other three, 3 after disc1, 4 after disc2; others 0.
        Select Case mode4
            Case 1 : clcDisc4 = dis4 / 100 * Rate
            Case 2 : clcDisc4 = dis4 / 100 * (Rate - (clcDisc1 + clcDisc2 + clcDisc3))
            Case 3 : clcDisc4 = dis4 / 100 * (Rate - clcDisc1)
            Case 4 : clcDisc4 = dis4 / 100 * (Rate - clcDisc2)
        End Select
        frmSale.txtDiscCommon(8).Text = clcDisc1
        frmSale.txtDiscCommon(9).Text = clcDisc2
        frmSale.txtDiscCommon(10).Text = clcDisc3
        frmSale.txtDiscCommon(11).Text = clcDisc4
        Return Val(Format(clcDisc1 + clcDisc2 + clcDisc3 + clcDisc4, "########0.00###"))
    End Function

    ''' <summary>
    ''' The tax plan for a sale line of product pno1: saletax when the party's state (stateCode) is
    ''' blank or the company's own, else saletaxRetail, falling back to saletax when that is blank.
    ''' An unknown product gives "".
    ''' </summary>
    Public Function FindRetailTaxTax(ByVal asFrm As Object, ByVal invNoBox As Object, ByVal invNoBox2 As Object, ByVal pno1 As Integer, ByVal stateCode As String, Optional ByVal reserved As Integer = 0) As String
        On Error Resume Next
        Dim qdf As QueryDef
        Dim rsProd As Microsoft.Office.Interop.Access.Dao.Recordset
        FindRetailTaxTax = ""
        qdf = pms.Db.CreateQueryDef("", "select saletax, saletaxRetail from product where pno1 = [p0]")
        qdf.Parameters("p0").Value = pno1
        rsProd = qdf.OpenRecordset()
        If rsProd.RecordCount = 0 Then Exit Function
        If stateCode Is Nothing OrElse stateCode.Trim = "" OrElse stateCode.Trim = pms.Mytable1000.Fields("statecode").Value.ToString.Trim Then
            FindRetailTaxTax = FirstTaxPlan(rsProd, "saletax")
        Else
            FindRetailTaxTax = FirstTaxPlan(rsProd, "saletaxRetail", "saletax")
        End If
        rsProd.Close()
    End Function

    ''' <summary>
    ''' Shows the margin of the line being entered over the batch's purchase net rate, each part
    ''' under its own vvi setting, as HotInformationProfit_SP does for a packing slip. rsStock is
    ''' the batch's open stock row; Nothing reads it here.
    ''' </summary>
    Public Sub HotInformationProfit(ByVal asFrm As Object, ByVal rsStock As Microsoft.Office.Interop.Access.Dao.Recordset)
        On Error Resume Next
        Dim qdf As QueryDef
        Dim saleRate, netRate As Double
        If GetParameterDataTable("hotinfo", False, 0) <> True Then Exit Sub
        If asFrm.TextPrd.Text = "" Then Exit Sub
        If rsStock Is Nothing Then
            qdf = pms.Db.CreateQueryDef("", "select netrate from stock where pno1 = [p0] and batchno = [p1]")
            qdf.Parameters("p0").Value = Val(asFrm.TextPrd.AccessibleDescription)
            qdf.Parameters("p1").Value = asFrm.Text13.Text.ToString.Trim
            rsStock = qdf.OpenRecordset()
        End If
        If rsStock.RecordCount = 0 Then Exit Sub
        netRate = Val(rsStock.Fields("netrate").Value & "")
        ' Sale 100 over net 80 shows 25.00 percent and 20.00 in amount.
        saleRate = Val(Format(Val(asFrm.Text16.Text), "########0.00"))
        If GetParameterDataTable("vvimargininper", False, 0) = True Then
            asFrm.Label24.Visible = True
            asFrm.Label21.Visible = True
            asFrm.Label21.Text = Format((saleRate - netRate) / netRate * 100, "########0.00")
        End If
        If GetParameterDataTable("vvimarginamount", False, 0) = True Then
            asFrm.Label26.Visible = True
            asFrm.Label25.Visible = True
            asFrm.Label25.Text = Format(saleRate - netRate, "########0.00")
        End If
        If GetParameterDataTable("vvisalenet", False, 0) = True Then
            asFrm.Label72(0).Visible = True
            asFrm.Label73(0).Visible = True
            asFrm.Label73(0).Text = Format(saleRate, "########0.00")
        End If
    End Sub
End Module
