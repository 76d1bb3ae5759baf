' Fills the sale form's product details when the product box changes, and runs product and batch
' selection when that box is double-clicked. TextPrd carries the product name in its text and the
' numeric product code in AccessibleDescription. Both handlers read that code to seek the product
' and group tables, the tax lookup and batch browsing. The change handler first supersedes pending
' automatic quantity and rate-detail work. The double-click path blocks products whose group has
' billing stopped before batch selection and rate recalculation.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Math
Imports Newtonsoft.Json.Linq
Partial Friend Class Form3
    Inherits System.Windows.Forms.Form

#Region "Variables"
#End Region

    Public WithEvents tmrLifting As Timer
    Public WithEvents txtExpPrint As System.Windows.Forms.MaskedTextBox

    Private Sub TextPrd_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextPrd.TextChanged

        ' Because L0 does Resume Next, a runtime error in any step skips only that statement and
        ' the rest of the handler still runs.
        On Error GoTo L0
        Dim logStr As String
        logStr = "1: " & Format(Now, "hh:mm:ss")

        ' Raising the version counters and stopping both timers comes before any early exit, so
        ' work scheduled for the previous product is superseded even when the new text is blank.
        autoQtyF2RequestVersion += 1
        tmfQtyF2.Stop()

        autoRateDetailRequestVersion += 1
        If autoRateDetailTimer IsNot Nothing Then autoRateDetailTimer.Stop()
        dmResetHotInformationRequest()


        ' The sale-quantity panel is hidden on every change, including changes that leave early
        ' below.
        PmsSaleQuantityF2F3.AccessibleDescription = ""
        PmsSaleQuantityF2F3.Visible = False
        If pms.NewProductNameFromMasterCalling <> "" Then Exit Sub

        ' Seek uses the current index, so this index must be set before the company seeks on
        ' Mytable3 further down.
        pms.Mytable3.Index = "party1"
        Dim BObj As New pmsCommonNet4.clsSmallUtilities
        Dim partyCode As Long
        logStr = logStr & vbNewLine & "1: " & Format(Now, "hh:mm:ss")
        partyCode = Val(TextParty.AccessibleDescription)
        ' Blank or whitespace-only text clears the item details and stops here.
        If TextPrd.Text.Trim = "" Then
            asClearDetailsItem()
            Exit Sub
        End If
        logStr = logStr & vbNewLine & "3: " & Format(Now, "hh:mm:ss")

        Dim product As String
        Dim productCode As Integer
        Dim compositionText As String
        Dim companyName As String
        product = TextPrd.Text
        If product = "" Then
            ListGrid.Enabled = True
            If Val(pms.ShowCustomerInfo(2)) > 0 Then
                tmrLifting.Start()
                CustInfoObject.asSimilarProductsByComposition(0, pms.G_Con.ConnectionString, tmrLifting)
            End If
            Text70.Text = 0
            If SHOWCREDITPROD Then BObj.asShowPartyProductCreditInfo(pms.G_Con.ConnectionString, FLX1(3), partyCode, 0, "")
            Exit Sub
        End If

        If SHOWCREDITPROD Then BObj.asShowPartyProductCreditInfo(pms.G_Con.ConnectionString, FLX1(3), Val(partyCode), TextPrd.AccessibleDescription, TextPrd.Text)
        logStr = logStr & vbNewLine & "4: " & Format(Now, "hh:mm:ss")

        ' Val of an empty or non-numeric description gives 0, and a zero code stops the handler
        ' below, so typed text without a chosen product fills nothing more.
        productCode = Val(TextPrd.AccessibleDescription)

        If product <> "" Then
            If SHOWPRODRETURNINFOSALE Then asLastInvGross.ProdReturnInfo(Val(partyCode), productCode, _FLX1_7, pms.G_Con.ConnectionString)
        End If
        logStr = logStr & vbNewLine & "5: " & Format(Now, "hh:mm:ss")
        If Val(productCode) = 0 Then
            Exit Sub
        End If
        logStr = logStr & vbNewLine & "6: " & Format(Now, "hh:mm:ss")

        ' The detail block runs only when this seek finds the product code.
        pms.Mytable8.Seek("=", Val(productCode))
        If pms.Mytable8.NoMatch = False Then

            Label69.Text = "Box(Unit) : " & pms.Mytable8.Fields("noofcase").Value

            lblUnitNo.Text = pms.Mytable8.Fields("unit").Value
            ' Str puts a leading space before positive numbers, hence the trims; pack1 10 and
            ' pack2 15 show as "10 X 15".
            lblPack.Text = LTrim(RTrim(Str(pms.Mytable8.Fields("pack1").Value))) & " X " & LTrim(RTrim(Str(pms.Mytable8.Fields("pack2").Value)))
            If pms.Mytable8.Fields("rack").Value.ToString.Trim.Length > 0 Then
                Label49.Text = "Rack: " & pms.Mytable8.Fields("rack").Value
            Else
                Label49.Text = " "
            End If

            Dim TaxValue As String = FindRetailTaxTax(Me, Text5, Text5, Val(TextPrd.AccessibleDescription), txtCommon(5).Text, 0)
            Combo10.Text = TaxValue
            companyName = ""
            compositionText = ""
            ' With the NonPharma setting above zero only the company name is shown. Otherwise the
            ' label reads "P. Name" and the text is built as pname + company + group (pno), for
            ' example "ABC + XYZ + TAB (P1)". The company part is left out when the company seek
            ' finds nothing, giving "ABC + TAB (P1)".
            If pms.Mytable328.Fields("NonPharma").Value > 0 Then
                pms.Mytable3.Seek("=", pms.Mytable8.Fields("company").Value)
                If pms.Mytable3.NoMatch = False Then
                    Label87.Text = "Company"
                    companyName = pms.Mytable3.Fields("pname").Value.ToString.Trim
                Else
                    companyName = ""
                End If
            Else
                Label87.Text = "P. Name"
                compositionText = pms.Mytable8.Fields("pno").Value.ToString.Trim
                companyName = pms.Mytable8.Fields("pname").Value.ToString.Trim

                pms.Mytable3.Seek("=", pms.Mytable8.Fields("company").Value)
                If pms.Mytable3.NoMatch = False Then
                    companyName = companyName + " + " + pms.Mytable3.Fields("pname").Value.ToString.Trim
                End If
                companyName = companyName + " + " + pms.Mytable8.Fields("groupname").Value.ToString.Trim
                companyName = companyName + " (" + compositionText + ")"
            End If
            Label86.Text = companyName

            ' Weight and product type are kept in Tag properties rather than shown.
            lblWeight.Tag = pms.Mytable8.Fields("weight").Value
            txtCommon(6).Text = pms.Mytable8.Fields("prodpack").Value
            txtCommon(6).Tag = pms.Mytable8.Fields("producttype").Value
            ' Automatic Qty F2 is scheduled only when this setting is on, after the earlier
            ' version bump has retired any previous schedule.
            If pms.Mytable328.Fields("saleautoshowqtyf2").Value = True Then
                dmScheduleAutomaticQtyF2()
            End If
        End If
        logStr = logStr & vbNewLine & "7: " & Format(Now, "hh:mm:ss")
        ' The timer is started before it is handed to the similar-products lookup for the current
        ' code.
        If Val(pms.ShowCustomerInfo(2)) > 0 Then
            tmrLifting.Start()
            CustInfoObject.asSimilarProductsByComposition(TextPrd.AccessibleDescription, pms.G_Con.ConnectionString, tmrLifting)
        End If
        logStr = logStr & vbNewLine & "8: " & Format(Now, "hh:mm:ss")

        Exit Sub
L0:
        Resume Next

    End Sub

    Private Sub TextPrd_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextPrd.DoubleClick
        On Error Resume Next
        asClearDetailsItem()
        Dim billStop As Integer
        Dim specialrem1 As String
        Dim Ret_Rs As Object, mycnt As Integer, Batchformstyle As Short, TaxPer As Double
        ' A browse result of -1 or 20 abandons the selection. A result of 0 goes on to batch
        ' selection. Other results skip the batch step but still set CheckPrBth at the end.
        Ret_Rs = Sk_ModSelection.asBrowsProduct("SALE", P_ProdForm, TextPrd, Text70, Nothing, Text13, P_PrdCount, 1, True, Trim(Combo17.Text), "SALE", "", Me.asGetSalePartyCode((TextParty.Text)), JK_ProdForm, productFilterCriteria)
        If Ret_Rs = -1 Or Ret_Rs = 20 Then
            Exit Sub
        End If
        ' Focus goes to the first of these fields that is a tab stop, in this order.
        If Text13.TabStop Then
            Text13.Focus()
        ElseIf Text43.TabStop Then
            Text43.Focus()
        ElseIf Text8.TabStop Then
            Text8.Focus()
        ElseIf Text23.TabStop Then
            Text23.Focus()
        End If
        Check8.Checked = True

        Dim billstopRs As Microsoft.Office.Interop.Access.Dao.Recordset
        ' The group row is found by joining on groupname for the product whose pno1 equals the
        ' selected code, and only the first row is read.
        billstopRs = pms.Db.OpenRecordset("select SpecialRemarks,stopbilling from [group] inner join product on [group].groupname = product.groupname where product.pno1 = " & Val(Me.TextPrd.AccessibleDescription), Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        specialrem1 = ""
        billStop = 0
        mycnt = 0
        mycnt = billstopRs.RecordCount
        If mycnt > 0 Then
            If IsDBNull(billstopRs.Fields("specialRemarks").Value) = False Then
                If billstopRs.Fields("specialRemarks").Value <> "" Then
                    specialrem1 = billstopRs.Fields("specialRemarks").Value.ToString.Trim
                End If
            End If
            billStop = billstopRs.Fields("stopbilling").Value
        End If
        ' Any special remark is shown before the billing-stop check, so it appears even when
        ' billing is then refused.
        If specialrem1 <> "" Then MsgBox(specialrem1)
        If billStop > 0 Then
            MsgBox("Billing of This Product Group Has Been Stopped ")
            Exit Sub
        End If

        If Ret_Rs = 0 Then
' Batch browsing repeats from here for as long as the sold-before-purchase check returns 2, with
' the batch cleared each time.
Reexam:     txtFakeFocus.Focus()
            Sk_Mod_Req_Globalfunction.asBatchBrowsing_NET(Me, "SALE", Val(TextPrd.AccessibleDescription), TextPrd, Combo25.Text, Text13, Text23, Text43, Text8, Text42, Nothing, TextPrd, Combo10, Text7, TextParty.AccessibleDescription, Combo16, dtpara2, frmBatch, txtExpPrint, 0)
            ' The rate chosen in Text8 is copied into txtCommon(2), and its Tag is reset to 0.
            txtCommon(2).Text = Text8.Text
            txtCommon(2).Tag = 0
            Batchformstyle = 0
            Batchformstyle = Sk_ModSelection.asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)
            If Batchformstyle = 2 Then
                Text13.Text = ""
                GoTo Reexam
            End If
            Call PartyDetails_TextPrdLostFocus()
            Call asSetSalePlan(Me)
            lblScheme1.Text = Text42.Text
            ' Excise is looked up only while its field is visible.
            If Text44.Visible Then
                TaxPer = asGetPurchaseExcise(Val(TextPrd.AccessibleDescription), Text13.Text, Combo10.Text, Val(Text23.Text))
                Text44.Text = TaxPer
            End If
            If pms.Mytable328.Fields("hotinfo").Value = True Then Call DistributionHotInformation(Me, False)
            ' The rate with tax is derived from the rate, the tax selection and the value in
            ' Text43.
            Label300.Text = Sk_RateWithTax(Val(Text8.Text), Combo10.Text, Text43.Text)
        End If
        ' The flag is set only on paths that got past the browse-cancel and billing-stop exits.
        CheckPrBth = 1
    End Sub

End Class
