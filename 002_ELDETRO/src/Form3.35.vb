' Handles the Enter key in the sale form's product box. The typed or scanned text is turned into a
' product and a stock batch, and the batch, MRP, rate, quantity and tax controls are filled from
' that batch. The BarCodeActive setting and the shape of the text choose one of three paths: the
' product browser or a name lookup, a single code looked up in the cached product table, or a
' "prefix number" pair matched against stock by batch number or by MRP. On each path the product
' group's special remark is shown, and a group whose billing is stopped ends the method before any
' batch is chosen. The selected product's pno1 is passed between steps in
' TextPrd.AccessibleDescription, and the diststock setting decides which stock rows count and in
' what order.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop.Access
Imports KBCore.KBCore4
Imports KBInventory.KBModCommonForAll
Imports ICSharpCode


Partial Friend Class Form3
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Returns True when it reaches the end, and that includes any key other than Enter, which does
    ''' nothing here. Early exits return False, either set explicitly or left at the function's
    ''' default value. KeyAscii is passed ByRef but is not changed.
    ''' </summary>
    Public Function asWorkForBarCode(ByRef KeyAscii As Short) As Boolean
        ' Any statement that raises an error is skipped and the next one runs, so a failed lookup,
        ' conversion or recordset move does not stop the method. Variables and controls keep
        ' whatever they held before the failing line.
        On Error Resume Next

        Dim lCount As Integer
        Dim asProductCode, sGroup, sStopBillingRemarks, sPremnant As String
        Dim ispno1Prd As Double
        Dim iListIndex As Integer
        Dim iBillingOn, iStopBilling, iExcise, iAmount, vCount As Integer
        Dim sOutMsg, sSaleTax As String
        Dim rt As Object
        Dim dTmpQTY, dPrdQty As Double
        Dim sProductName As Object
        Dim sTmpMRP, sWhereClause, sMRPFilter As String
        Dim iQty, Tmpt, lProdCode As Object
        Dim rs As Dao.Recordset
        Dim dSaleTax, dTradeDis, dTmp, dCalTradeRate, dTmp2, dPurchaseExcise, dNETExcise As Double
        Dim dTmpMRP, ldtmpMrp, ldPerPrntVal As Double
        Dim alProducts As ArrayList
        Dim iOpt, iProdPerPrnt As Integer
        Dim rstmp As Dao.Recordset
        Dim sProductCode As String
        Dim sProdCostCheck As String
        Dim sFilterProdName As String
        Dim l As Long
        Dim sFilterString As String
        Dim sProdName As String
        Dim sShortName As String
        Dim sql As String
        Dim sPNO1 As Integer
        Dim asSpcRemarks As String
        Dim iStopBillingGrp As Integer
        Dim lGrpLen As Long
        Dim slastBatch, splstString As String
        Dim rstmpFocus As Dao.Recordset
        Dim strproduct As String
        Dim l6 As Long
        Dim sCalledFor As String = String.Empty
        Dim tmpSplitdPerPrnt As Object
        Dim sprodName1, sMrp As String
        Dim iMode As Integer
        Dim Price As String
        Dim strWhere, strOrderBy As String
        Dim dtProductDeatail As DataTable
        Dim dataAdapter As OleDb.OleDbDataAdapter
        Dim drArr() As DataRow
        Dim drProductFocus() As DataRow
        Dim dtProductFocusDetail As DataTable
        Dim strSpecialRemark As String
        Dim sSpecialRemark As String
        Dim rstmpbill As Dao.Recordset
        Dim HPartyCode As Integer
        Dim StrQuery As String
        Dim rs1 As Dao.Recordset
        Dim lPno1, lPartyCode As Long
        Dim sBillingOn As String
        Dim sTmp As String

        Dim i As Integer

        lval = 0

        ' Column list for the stock query in the prefix-number path. Only these columns and
        ' product.pno are selected, so a later rs.Fields(sBillingOn) finds a value only when the
        ' billing-on name matches one of the rate columns listed here.
        sCalledFor = " stock.quantity,stock.batchno,stock.mrp,stock.SaleRate,stock.TradeRate,stock.InstRate,stock.PurchaseRate,stock.saletax "
        iOpt = 0
        Dim iHotSearchCriteria As String = "1: " + Format(Now, "hh:mm:ss")
        ' When BarCodeActive is 0 or less, iOpt stays 0 and the text is treated as a product name
        ' or left for the browser. With a positive setting, the text is split at its last space.
        ' For "B12 1045", LastIndexOf gives 3, so lGrpLen is 4, ispno1Prd is Val("1045") = 1045
        ' and sPremnant is "B12". With no space, lGrpLen is 0, the whole text goes through Val and
        ' sPremnant becomes "".
        If pms.Mytable328.Fields("BarCodeActive").Value > 0 Then
            Price = TextPrd.Text.Trim()
            lGrpLen = CLng(Price.LastIndexOf(" ") + 1)
            ispno1Prd = Val(Price.Substring(lGrpLen))
            If lGrpLen > 0 Then sPremnant = Mid(Price, 1, lGrpLen - 1)
            If sPremnant Is Nothing Then sPremnant = ""
            ' Both ranges of BarCodeActive classify the text the same way. Empty text gives 0. A
            ' positive number after a non-empty prefix gives 2. Anything else gives 1, for example
            ' "1045" alone, or "ABC" where Val gives 0.
            If pms.Mytable328.Fields("BarCodeActive").Value < 5 Then
                If Price = "" Then
                    iOpt = 0

                ElseIf ispno1Prd > 0 And sPremnant.Trim() <> "" Then
                    iOpt = 2
                Else
                    iOpt = 1
                End If
            Else
                If Price = "" Then
                    iOpt = 0

                ElseIf ispno1Prd > 0 And sPremnant.Trim() <> "" Then
                    iOpt = 2
                Else
                    iOpt = 1
                End If

            End If
        End If
        ' Mode 0 covers two cases: the bar-code setting is off, or the box was empty when Enter
        ' was pressed.
        If KeyAscii = 13 And iOpt = 0 Then
            If Not TextPrd.Text = "" Then
                asProductCode = TextPrd.Text
                ' Throughout this method, AccessibleDescription carries the chosen product's pno1
                ' and is read with Val for queries. Setting it to 0 drops the previous selection
                ' before the new lookup.
                TextPrd.AccessibleDescription = 0
                pms.Mytable8.Index = "product3"
                pms.Mytable8.Seek("=", asProductCode)
                If pms.Mytable8.NoMatch = False Then
                End If

            End If
            If TextPrd.Text.Trim = "" Then

                iMode = 1
                iMode = pms.Mytable328.Fields("prodselection").Value
                ' prdLostFocus is False only while the product browser is open and is set back to
                ' True once it returns.
                prdLostFocus = False
                ispno1Prd = Sk_ModSelection.asBrowsProduct("SALE", P_ProdForm, TextPrd, Text70, Nothing, Text13,
                 P_PrdCount, 1, True, Trim(Combo17.Text), "SALE", "", asGetSalePartyCode((TextParty.Text)), JK_ProdForm, productFilterCriteria)
                prdLostFocus = True
                Dim sSpecific As String = "1: " + Format(Now, "hh:mm:ss")
                ' A browser result of -1 or 20 ends the method without touching the batch fields.
                ' The return value stays at its default of False.
                If ispno1Prd = -1 Or ispno1Prd = 20 Then Exit Function
                sSpecific = sSpecific + vbNewLine + "2: " + Format(Now, "hh:mm:ss")

                sSpecific = sSpecific + vbNewLine + "3: " + Format(Now, "hh:mm:ss")


                'CHECK FOR BLOCK PRODUCT

                If pms.PrdBlockCheck(Val(TextPrd.AccessibleDescription)) Then
                    Exit Function
                End If

                sSpecific = sSpecific + vbNewLine + "4: " + Format(Now, "hh:mm:ss")
                ' special remarks of product group
                rstmpbill = pms.Db.OpenRecordset("select SpecialRemarks,stopbilling from [group] inner join product on [group].groupname = product.groupname where product.pno1 = " & Val(TextPrd.AccessibleDescription), Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                sSpecific = sSpecific + vbNewLine + "5: " + Format(Now, "hh:mm:ss")
                ' The remark and stop flag are reset first, so a product with no matching group
                ' row shows nothing and is not stopped.
                sOutMsg = ""
                iStopBilling = 0
                lCount = 0
                lCount = rstmpbill.RecordCount
                If lCount > 0 Then
                    sSpecialRemark = String.Empty
                    ' IIf evaluates both branches, and the null test decides which one is kept. A
                    ' null remark becomes "" and no message box appears.
                    sSpecialRemark = IIf(IsDBNull(rstmpbill.Fields("specialRemarks").Value), "", rstmpbill.Fields("specialRemarks").Value)
                    If sSpecialRemark <> "" Then
                        sOutMsg = rstmpbill.Fields("specialRemarks").Value.ToString().Trim()
                    End If
                    ' Any stopbilling value above zero blocks the product below, after its remark
                    ' has been shown.
                    iStopBilling = rstmpbill.Fields("stopbilling").Value
                End If

                If sOutMsg <> "" Then MsgBox(sOutMsg)
                If iStopBilling > 0 Then
                    MsgBox("Billing of This Product Group Has Been Stopped ")
                    Exit Function
                End If


                ' This test is true only when the browser returned 0. A return of 10 skips this
                ' block and goes to automatic batch selection further down.
                If ispno1Prd = 0 And Not ispno1Prd = 10 Then
                    Do
                        sSpecific = sSpecific + vbNewLine + "6: " + Format(Now, "hh:mm:ss")
                        ' The pno1 in AccessibleDescription must parse as a number above zero.
                        ' Otherwise focus goes back to the product box and nothing is filled.
                        If dmTryGetLongValue(TextPrd.AccessibleDescription, lPno1) = False OrElse lPno1 <= 0 Then
                            TextPrd.Focus()
                            TextPrd.SelectAll()
                            Exit Function
                        End If
                        ' A party code that does not parse sends the user back to the party box,
                        ' because the batch browser needs the party code.
                        If dmTryGetLongValue(TextParty.AccessibleDescription, lPartyCode) = False Then
                            TextParty.Focus()
                            TextParty.SelectAll()
                            Exit Function
                        End If

                        ' The batch browser writes the chosen batch, quantity, MRP, rate, scheme,
                        ' tax and stock into the controls passed to it. The code after this call
                        ' reads those controls.
                        asBatchBrowsing_NET(Me, "SALE", lPno1, TextPrd, Combo25.Text, Text13, Text23, Text43, Text8, Text42, Nothing, TextPrd, Combo10, Text7, lPartyCode, Combo16, dtpara2, frmBatch, txtExpPrint, 0)

                        sSpecific = sSpecific + vbNewLine + "7: " + Format(Now, "hh:mm:ss")

                        ' txtCommon(2) keeps a copy of the rate the browser placed in Text8, with
                        ' its Tag reset to 0.
                        txtCommon(2).Text = Text8.Text
                        txtCommon(2).Tag = 0
                        Dim iCheckSoldBefore As Short = 0

                        'sold date comparison of product's batch
                        iCheckSoldBefore = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, lPno1, Text6.Text)
                        sSpecific = sSpecific + vbNewLine + Format(Now, "hh:mm:ss")

                        ' A result of 2 from the sold-before check clears the batch and reopens
                        ' the browser, so the loop repeats until a batch passes. Any other value
                        ' accepts the batch.
                        If iCheckSoldBefore = 2 Then
                            Text13.Text = ""
                        Else
                            Exit Do
                        End If
                    Loop
                    ' These steps run only after a batch is accepted. They refresh party-dependent
                    ' details and the sale plan, copy the scheme and current rate into their
                    ' labels, and then compute the rate including tax for Label300.
                    PartyDetails_TextPrdLostFocus()
                    asSetSalePlan(Me)
                    lblScheme1.Text = Text42.Text

                    lblCurRate(19).Text = Text8.Text
                    'Calculation and display of the Purchase Excise Amount of the selected product batch
                    If Text44.Visible Then
                        dPurchaseExcise = 0
                        ' Purchase excise is computed from product, batch, tax plan and quantity,
                        ' and only when Text44 is visible.
                        dPurchaseExcise = asGetPurchaseExcise(Val(TextPrd.AccessibleDescription), Text13.Text, Combo10.Text, Val(Text23.Text))
                        Text44.Text = dPurchaseExcise
                    End If
                    'Hot Information
                    If pms.Mytable328.Fields("hotinfo").Value = True Then DistributionHotInformation(Me, False)
                    Label300.Text = Sk_RateWithTax(Val(Text8.Text), Combo10.Text, Text43.Text)
                End If

                ' A browser result of 10 hands batch choice to DistributionAutoBatchSelect instead
                ' of the batch browser.
                If ispno1Prd = 10 Then DistributionAutoBatchSelect(Me)
            Else
                ' Typed text with mode 0 is resolved by ProductShowPno1PNameFindTxt. The checks
                ' after this read the pno1 from AccessibleDescription.
                rt = pms.ProductShowPno1PNameFindTxt(TextPrd, False)
                If pms.PrdBlockCheck(Val(TextPrd.AccessibleDescription)) Then
                    Exit Function
                End If
                rstmpbill = pms.Db.OpenRecordset("select SpecialRemarks,stopbilling from [group] inner join product on [group].groupname = product.groupname where product.pno1 = " & Val(TextPrd.AccessibleDescription), Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

                sOutMsg = ""
                iStopBilling = 0
                lCount = 0

                ' Here the remark is compared with "" only after the null test, so a null remark
                ' leaves sOutMsg empty.
                lCount = rstmpbill.RecordCount
                If lCount > 0 Then
                    If Not IsDBNull(rstmpbill.Fields("specialRemarks").Value) Then
                        If rstmpbill.Fields("specialRemarks").Value <> "" Then
                            sOutMsg = rstmpbill.Fields("specialRemarks").Value.ToString().Trim()
                        End If
                    End If
                    iStopBilling = rstmpbill.Fields("stopbilling").Value
                End If

                If sOutMsg <> "" Then MsgBox(sOutMsg)
                If iStopBilling > 0 Then
                    MsgBox("Billing of This Product Group Has Been Stopped ")
                    asWorkForBarCode = False
                    Exit Function
                End If
                ' Same batch loop as the browser path, except that the party code is converted
                ' with CInt instead of being checked first.
                Do
                    txtFakeFocus.Focus()

                    asBatchBrowsing_NET(Me, "SALE", Val(TextPrd.AccessibleDescription), TextPrd, Combo25.Text, Text13, Text23, Text43, Text8, Text42, Nothing, TextPrd, Combo10, Text7, CInt(TextParty.AccessibleDescription), Combo16, dtpara2, frmBatch, txtExpPrint, 0)

                    txtCommon(2).Text = Text8.Text
                    txtCommon(2).Tag = 0
                    Dim iCheckSoldBefore As Short = 0

                    'sold date comparison of product's batch
                    iCheckSoldBefore = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)

                    If iCheckSoldBefore = 2 Then
                        Text13.Text = ""
                    Else
                        Exit Do
                    End If
                Loop

                PartyDetails_TextPrdLostFocus()
                asSetSalePlan(Me)
                lblScheme1.Text = Text42.Text

                lblCurRate(19).Text = Text8.Text
                'Calculation and display of the Purchase Excise Amount of the selected product batch
                If Text44.Visible Then
                    dPurchaseExcise = asGetPurchaseExcise(Val(TextPrd.AccessibleDescription), Text13.Text, Combo10.Text, Val(Text23.Text))
                    Text44.Text = dPurchaseExcise
                End If
                'Hot Information
                If pms.Mytable328.Fields("hotinfo").Value = True Then DistributionHotInformation(Me, False)

                Label300.Text = Sk_RateWithTax(Val(Text8.Text), Combo10.Text, Text43.Text)
            End If
        ElseIf KeyAscii = 13 And iOpt > 0 Then

            Dim dicProdVal As DataTable
            Dim iPNO1 As Integer
            Dim ldtprodCur As DataTable
            Dim drBatchArr As DataRow()
            Dim dtBacthDistribute As DataTable
            Dim strQueryString As String
            Dim dti As Integer
            Dim dataDapter As OleDb.OleDbDataAdapter
            Dim dtSelectedbacth As DataTable
            Dim strSelect As String
            Dim strSelectOrderBy As String
            Dim drTemp As DataRow
            Dim drTemp1 As DataRow
            ' Mode 1 treats the whole text as one code. It is looked up first as a pno string and
            ' then as a numeric pno1.
            If iOpt = 1 Then

                'find PRODUCT
                sGroup = String.Empty
                sProductCode = TextPrd.Text

                dicProdVal = New DataTable

                ' The shared Product table is built through KbCreateDataTableForAllQueries when it
                ' is missing or empty. Later scans reuse it without touching the database.
                If KbModCommonForAll.Product Is Nothing Then
                    KbModCommonForAll.KbCreateDataTableForAllQueries(Nothing, "PRODUCT", "", 1, "", 0, Nothing, "")
                Else
                    If KbModCommonForAll.Product.Rows.Count = 0 Then
                        KbModCommonForAll.KbCreateDataTableForAllQueries(Nothing, "PRODUCT", "", 1, "", 0, Nothing, "")
                    End If
                End If

                ' An exact pno match wins. Only when it fails is the text tried as a numeric pno1.
                ' If the text is not numeric, that filter raises an error and is skipped, so
                ' drProductFocus stays empty.
                drProductFocus = KbModCommonForAll.Product.Select("pno='" & sProductCode.Trim & "'")
                dtProductFocusDetail = KbModCommonForAll.Product.Clone
                If drProductFocus.Length > 0 Then
                    dtProductFocusDetail.ImportRow(drProductFocus(0))

                Else
                    drProductFocus = KbModCommonForAll.Product.Select("pno1=" & sProductCode.Trim)
                    If drProductFocus.Length > 0 Then
                        dtProductFocusDetail.ImportRow(drProductFocus(0))
                    End If
                End If

                ' Text that equals a product name exactly is rejected as a bar code, even when it
                ' also matched by pno or pno1.
                drProductFocus = KbModCommonForAll.Product.Select("pname='" & sProductCode.Trim & "'")

                If drProductFocus.Length > 0 Then
                    MessageBox.Show("Please Enter Valid Bar Code.")
                    TextPrd.SelectAll()
                    Exit Function
                End If

                ' When no product row was found, the text's numeric value is used as pno1, for
                ' example "ABC" gives 0. The group name is only known when a row was found.
                If dtProductFocusDetail.Rows.Count = 0 Then
                    ispno1Prd = CInt(Val(sProductCode))
                Else
                    ispno1Prd = CInt(dtProductFocusDetail.Rows(0).Item("pno1"))
                    sGroup = dtProductFocusDetail.Rows(0).Item("groupname")
                End If

                Dim IsProductName As Boolean = True
                If ispno1Prd = 0 Then
                    ' CREATEPRODIFNOTEXIST decides what happens to an unknown code. When set, a
                    ' product is created from the typed text, the browser is opened, and the box
                    ' is cleared before returning False. Otherwise the code is reported as
                    ' invalid.
                    If CREATEPRODIFNOTEXIST Then
                        'Create Product if Not EXIST
                        Sk_Mod_Req_Globalfunction.asCreateProductFromALT_C(TextPrd.Text)

                        prdLostFocus = False
                        ispno1Prd = Sk_ModSelection.asBrowsProduct("SALE", P_ProdForm, TextPrd, Text70, Nothing,
                           Text13, 0, 1, False, "", "SALE", "", 0, JK_ProdForm, productFilterCriteria)
                        prdLostFocus = True
                        TextPrd.Text = ""
                        TextPrd.AccessibleDescription = ""
                        TextPrd.Focus()
                        asWorkForBarCode = False
                        rs.Close()
                        Exit Function
                    Else
                        rs.Close()
                        IsProductName = False
                    End If
                End If

                ' The message lists a bad scan or an unknown product as causes. Focus and
                ' selection go back to the product box.
                If IsProductName = False Then
                    MsgBox("Invalid Entry!" + vbCr + vbCr + _
                    "Possible Causes: " + vbCr + _
                    "1. Bar Code scanner is not scanning properly." + vbCr + _
                    "2. The product which you have entered is invalid or not found in product list." _
                    + vbCr + vbCr + "Please try again!", MsgBoxStyle.Information, "Invalid Product")
                    TextPrd.Focus()
                    TextPrd.SelectAll()
                    asWorkForBarCode = False
                    Exit Function
                End If
                Dim drgroup As DataRow()
                Dim sqlGrp As String = "select  * from [group]"
                Dim adap As New OleDb.OleDbDataAdapter
                ' The group table is read into the shared dtGroup the first time it is empty, and
                ' later scans reuse it. Changes to [group] made after that fill are not seen here
                ' unless dtGroup is emptied.
                If KbModCommonForAll.dtGroup.Rows.Count = 0 Then
                    adap = New OleDb.OleDbDataAdapter(sqlGrp, pms.ADOStrcnn)
                    adap.Fill(KbModCommonForAll.dtGroup)
                    drgroup = KbModCommonForAll.dtGroup.Select("groupname='" + sGroup + "'")
                    KbModCommonForAll.dtGroup.TableName = "dtProductGroup"
                Else
                    drgroup = KbModCommonForAll.dtGroup.Select("groupname='" + sGroup + "'")
                End If

                sOutMsg = ""
                iStopBilling = 0

                ' Remark and stop flag come from the cached group row. A group name with no row
                ' leaves both unset, and billing continues.
                If drgroup.Length > 0 Then
                    If drgroup(0)("specialRemarks").ToString().Trim() <> "" Then
                        sOutMsg = drgroup(0)("specialRemarks").ToString().Trim()
                    End If
                    iStopBilling = drgroup(0)("stopbilling")
                End If

                If sOutMsg <> "" Then MsgBox(sOutMsg)

                If iStopBilling > 0 Then
                    MsgBox("Billing of This Product Group Has Been Stopped.")
                    asWorkForBarCode = False
                    Exit Function
                End If


                ' dtProdBatch is replaced by a new table holding every stock row for this pno1.
                ' Any reference to the previous shared table no longer sees the current batches.
                dtBacthDistribute = New DataTable
                KbModCommonForAll.dtProdBatch = New DataTable
                KbModCommonForAll.dtProdBatch.TableName = "Batch"
                strQueryString = "select * from stock where (pno1=" + ispno1Prd.ToString().Trim() + ")"

                dataAdapter = New OleDb.OleDbDataAdapter(strQueryString, pms.ADOStrcnn)
                dataAdapter.Fill(KbModCommonForAll.dtProdBatch)


                ' diststock decides the filter and the order. Values 2, 4, 6 and 8 keep only rows
                ' with quantity above zero. Values 3 and 4 put the oldest entry date first, 5 and
                ' 6 the newest entry date first, and 7 and 8 the earliest expiry first. Value 1
                ' keeps every row of this pno1 in table order.
                strSelect = " pno1 = " + ispno1Prd.ToString().Trim()

                ' Replacing the pno1 filter with QUANTITY>0 does not widen the match, because
                ' dtProdBatch already holds only this product's rows.
                Select Case pms.Mytable328.Fields("diststock").Value

                    Case 1

                    Case 2

                        strSelect = " QUANTITY>0 "

                    Case 3

                        strSelectOrderBy = " entdate asc "
                    Case 4

                        strSelect = " QUANTITY>0 "
                        strSelectOrderBy = " entdate asc "
                    Case 5

                        strSelectOrderBy = " entdate DESC "
                    Case 6

                        strSelect = " QUANTITY>0 "
                        strSelectOrderBy = " entdate DESC "

                    Case 7

                        strSelectOrderBy = " EXPDATE ASC "

                    Case 8
                        strSelect = " QUANTITY>0 "
                        strSelectOrderBy = " EXPDATE ASC "

                End Select

                ' Clone copies only the columns. The selected rows are imported in the chosen
                ' order, so row 0 is the first batch by that order.
                dtSelectedbacth = KbModCommonForAll.dtProdBatch.Clone

                drBatchArr = KbModCommonForAll.dtProdBatch.Select(strSelect, strSelectOrderBy)


                For Each drTemp In drBatchArr
                    dtSelectedbacth.ImportRow(drTemp)

                Next

                i = 0
                i = dtSelectedbacth.Rows.Count


                ' The box now shows the product name, with pno1 in both Tag and
                ' AccessibleDescription, before the batch count is checked.
                TextPrd.Tag = dtProductFocusDetail.Rows(0).Item("pno1")
                TextPrd.AccessibleDescription = dtProductFocusDetail.Rows(0).Item("pno1")
                TextPrd.Text = dtProductFocusDetail.Rows(0).Item("pname")


                ' With no qualifying batch, for example when diststock filters on quantity and all
                ' stock is zero, a four-second warning balloon names the product and False is
                ' returned.
                If dtSelectedbacth.Rows.Count = 0 Then

                    TextPrd.Focus()

                    TextPrd.SelectAll()
                    asWorkForBarCode = False
                    ' The tray icon is hidden and then shown again before the balloon is raised.
                    If NotifyIconCommon.Visible Then NotifyIconCommon.Visible = False
                    NotifyIconCommon.Visible = True
                    NotifyIconCommon.ShowBalloonTip(4000, "SALE", "Product Name: " & dtProductFocusDetail.Rows(0).Item("pname") & " has no Batch(es) Or have Zero Quantity.", ToolTipIcon.Warning)
                    Exit Function


                End If

                ' With more than one qualifying batch, the blocked-product check and the batch
                ' browser loop run as in the other paths.
                If i > 1 Then
                    TextPrd.Tag = dtProductFocusDetail.Rows(0).Item("pno1")
                    TextPrd.AccessibleDescription = dtProductFocusDetail.Rows(0).Item("pno1")
                    TextPrd.Text = dtProductFocusDetail.Rows(0).Item("pname")

                    'CHECK FOR BLOCK PRODUCT
                    If pms.PrdBlockCheck(Val(TextPrd.AccessibleDescription)) Then
                        Exit Function
                    End If

                    Do
                        txtFakeFocus.Focus()

                        asBatchBrowsing_NET(Me, "SALE", Val(TextPrd.AccessibleDescription), TextPrd, Combo25.Text, Text13, Text23, Text43, Text8, Text42, Nothing, TextPrd, Combo10, Text7, CInt(TextParty.AccessibleDescription), Combo16, dtpara2, frmBatch, txtExpPrint, 0)

                        txtCommon(2).Text = Text8.Text
                        txtCommon(2).Tag = 0
                        Dim iCheckSoldBefore As Short = 0

                        'sold date comparison of product's batch
                        iCheckSoldBefore = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)

                        If iCheckSoldBefore = 2 Then
                            Text13.Text = ""
                        Else
                            Exit Do
                        End If
                    Loop
                    PartyDetails_TextPrdLostFocus()
                    asSetSalePlan(Me)
                    lblScheme1.Text = Text42.Text
                    lblCurRate(19).Text = Text8.Text
                    'Calculation and display of the Purchase Excise Amount of the selected product batch
                    If Text44.Visible Then
                        dPurchaseExcise = 0
                        dPurchaseExcise = asGetPurchaseExcise(Val(TextPrd.AccessibleDescription), Text13.Text, Combo10.Text, Val(Text23.Text))
                        Text44.Text = dPurchaseExcise
                    End If
                    'Hot Information
                    If pms.Mytable328.Fields("hotinfo").Value = True Then DistributionHotInformation(Me, False)

                    Label300.Text = Sk_RateWithTax(Val(Text8.Text), Combo10.Text, Text43.Text)

                Else 'auto pick if only one batch
                    dPrdQty = 0
                    ' Compute returns an object; its string form is converted back into the
                    ' Double. With a single batch, the sum equals that batch's quantity.
                    dPrdQty = dtSelectedbacth.Compute("sum(quantity)", "").ToString()

                    ' Whole quantities are shown without decimals and others with one decimal: 12
                    ' shows as "12", and 2.5 shows as "2.5".
                    If Int(dPrdQty) = dPrdQty Then Text7.Text = dPrdQty.ToString() Else Text7.Text = Format(dPrdQty, "########0.0")

                    Text13.Text = dtSelectedbacth.Rows(0).Item("batchno")
                    ' MRP always shows two decimals, so 45 becomes "45.00".
                    Text43.Text = Format(Val(dtSelectedbacth.Rows(0).Item("mrp").ToString()), "########0.00")
                    sBillingOn = ""
                    ' The billing-on name comes from Combo25, or from the party's default when
                    ' Combo25 is blank. It is used as a column name of the stock row to read the
                    ' rate, so it must match a stock column.
                    If Combo25.Text.Trim = "" Then
                        sBillingOn = PartyBillingOn(TextParty)
                    Else
                        sBillingOn = Combo25.Text
                    End If
                    Text8.Text = pms.DecimalUpto24Num(Val(dtSelectedbacth.Rows(0).Item(sBillingOn).ToString))
                    ' The quantity defaults to 1 for an automatically picked batch.
                    Text23.Text = "1"

                    TextPrd.Tag = dtProductFocusDetail.Rows(0).Item("pno1")
                    TextPrd.AccessibleDescription = dtProductFocusDetail.Rows(0).Item("pno1")
                    TextPrd.Text = dtProductFocusDetail.Rows(0).Item("pname")

                    Dim iCheckSoldBefore As Short = 0
                    iCheckSoldBefore = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)

                    ' With no browser on this path, a failed sold-before check clears the batch
                    ' and ends the method instead of retrying.
                    If iCheckSoldBefore = 2 Then
                        Text13.Text = ""
                        Exit Function
                    End If
                    PartyDetails_TextPrdLostFocus()
                    ' When tax plans are not batch-wise, the plan comes from FindRetailTaxTax for
                    ' the product. Otherwise the batch's saletax is used, and FindRetailTaxTax is
                    ' the fallback when that value is null or blank.
                    If pms.BatchWiseTaxPlan = False Then
                        sSaleTax = FindRetailTaxTax(Me, Text5, Text5, Val(TextPrd.AccessibleDescription), txtCommon(5).Text, 0)
                    Else
                        If Not (IsDBNull(dtSelectedbacth.Rows(0).Item("saletax"))) Then
                            If dtSelectedbacth.Rows(0).Item("saletax") <> "" Then
                                sSaleTax = dtSelectedbacth.Rows(0).Item("saletax")
                            Else
                                sSaleTax = ""
                            End If
                        Else
                            sSaleTax = ""
                        End If

                        If sSaleTax = "" Then

                            sSaleTax = FindRetailTaxTax(Me, Text5, Text5, Val(TextPrd.AccessibleDescription), txtCommon(5).Text, 0)

                        End If
                    End If
                    Combo10.Text = sSaleTax
                    ' A positive usepartydetail setting lets a party-specific tax plan override
                    ' the one above, but only when K_Return_TaxPlan returns a non-empty string.
                    If pms.Mytable328.Fields("usepartydetail").Value > 0 Then
                        sTmp = kmdl310308.K_Return_TaxPlan(txtPcode.Text, TextPrd.AccessibleDescription)
                        If Len(sTmp) > 0 Then Combo10.Text = sTmp
                    End If

                    ' The inclusive-rate calculation runs only when no sale plan is shown or
                    ' entered, so a chosen sale plan keeps its rate.
                    If txtSalePlan.Visible = False Or txtSalePlan.Text = "" Then
                        SaleRateInclusiveRateSale(Combo10.Text, Text8, Val(TextPrd.AccessibleDescription), Text13, TextParty, Val(Text43.Text), Val(txtDoInclusiveDiscount.Text), Combo25.Text, 0)
                    End If

                    ' BarCodeActive 4 or 6 leaves the cursor in the quantity box. Other settings
                    ' send Alt+Shift+O through SendKeys to the active window.
                    If pms.Mytable328.Fields("BarCodeActive").Value = 4 Or pms.Mytable328.Fields("BarCodeActive").Value = 6 Then
                        Text23.Focus()
                    Else
                        SendKeys.Send("%+O")
                    End If
                End If


            ElseIf iOpt = 2 Then
                Dim iListCount As Integer
                Dim StrQueryString2 As String
                ' The text is split again at its last space. Mode 2 is reached only with a
                ' non-empty prefix, so a space always exists and the loop stops on it.
                Price = TextPrd.Text.Trim()
                Dim lLen As Long = Len(Price)
                'check for space from end
                For lGrpLen = lLen To 1 Step -1
                    If Mid(Price, lGrpLen, 1) = " " Then
                        Exit For
                    End If
                Next
                'take product code in ispno1Prd
                ispno1Prd = Val(Mid(Price, lGrpLen + 1, Len(Price)))
                ' The prefix is trimmed and upper-cased, giving "B12". It is read as a batch
                ' number or as an MRP, depending on BarCodeActive.
                asProductCode = Mid(Price, 1, lGrpLen - 1).Trim.ToUpper

                ' special remarks of product group
                rstmpbill = pms.Db.OpenRecordset("Select SpecialRemarks,stopbilling from [group] inner join product On [group].groupname = product.groupname where product.pno1 = " & Val(ispno1Prd).ToString().Trim(), Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

                ' Same group check as the other paths, but using the number taken from the scan as
                ' pno1.
                sOutMsg = ""
                iStopBilling = 0
                lCount = 0
                lCount = rstmpbill.RecordCount
                If lCount > 0 Then
                    If rstmpbill.Fields("specialRemarks").Value <> "" Then
                        sOutMsg = rstmpbill.Fields("specialRemarks").Value.ToString().Trim()
                    End If
                    iStopBilling = rstmpbill.Fields("stopbilling").Value
                End If

                If sOutMsg <> "" Then MsgBox(sOutMsg)
                If iStopBilling > 0 Then
                    MsgBox("Billing Of This Product Group Has Been Stopped.")
                    asWorkForBarCode = False
                    Exit Function
                End If

                ' With BarCodeActive 5 or 6, the prefix is a batch number, with single quotes
                ' doubled for the SQL literal. The number is matched against stock.pno1 or against
                ' product.pno as text.
                If pms.Mytable328.Fields("BarCodeActive").Value = 5 Or pms.Mytable328.Fields("BarCodeActive").Value = 6 Then
                    strWhere = " (stock.pno1=" + ispno1Prd.ToString().Trim() + " And stock.batchno='" + Replace(asProductCode, "'", "''") + "') or  (product.pno='" + ispno1Prd.ToString().Trim() + "' and stock.batchno='" + Replace(asProductCode, "'", "''") + "')"
                Else
                    ' For other settings, the prefix must be numeric because it is placed unquoted
                    ' as an MRP value. "45.50 1045" matches stock with mrp 45.50 and pno1 1045, or
                    ' with pno '1045'.
                    If IsNumeric(asProductCode) = False Then
                        MsgBox("Invalid MRP and Product Code combination! Try again!", MsgBoxStyle.Information, "Invalid Input")

                        TextPrd.Focus()
                        TextPrd.SelectAll()
                        asWorkForBarCode = False
                        Exit Function
                    End If

                    strWhere = " (stock.pno1=" + ispno1Prd.ToString().Trim() + " and stock.mrp=" + asProductCode.ToString().Trim() + ") or (product.pno='" + ispno1Prd.ToString().Trim() + "' and stock.mrp=" + asProductCode.ToString().Trim() + ")"

                End If

                ' diststock uses the same meanings as in mode 1. Here they are written into the
                ' SQL as a quantity condition and an ORDER BY instead of a DataTable filter.
                If pms.Mytable328.Fields("diststock").Value = 1 Then
                    StrQueryString = "select " & sCalledFor & ", product.pno from stock inner join product on stock.pno1=product.pno1 where " & strWhere
                ElseIf pms.Mytable328.Fields("diststock").Value = 2 Then
                    StrQueryString = "select " & sCalledFor & ", product.pno from stock inner join product on stock.pno1=product.pno1 where " & strWhere & " and stock.quantity>0 "
                ElseIf pms.Mytable328.Fields("diststock").Value = 3 Then
                    StrQueryString = "select " & sCalledFor & ",product.pno from stock inner join product on stock.pno1=product.pno1 where " & strWhere & " order by stock.entdate asc"
                ElseIf pms.Mytable328.Fields("diststock").Value = 4 Then
                    StrQueryString = "select " & sCalledFor & ",product.pno from stock inner join product on stock.pno1=product.pno1 where " & strWhere & " and stock.quantity>0 order by stock.entdate asc"

                ElseIf pms.Mytable328.Fields("diststock").Value = 5 Then
                    StrQueryString = "select " & sCalledFor & ",product.pno from stock inner join product on stock.pno1=product.pno1 where " & strWhere & " order by stock.entdate desc"

                ElseIf pms.Mytable328.Fields("diststock").Value = 6 Then
                    StrQueryString = "select " & sCalledFor & ",product.pno from stock  inner join product on stock.pno1=product.pno1 where " & strWhere & " and stock.quantity>0  order by stock.entdate desc"
                ElseIf pms.Mytable328.Fields("diststock").Value = 7 Then
                    StrQueryString = "select " & sCalledFor & ",product.pno from stock  inner join product on stock.pno1=product.pno1 where " & strWhere & " order by stock.expdate asc"

                ElseIf pms.Mytable328.Fields("diststock").Value = 8 Then
                    StrQueryString = "select " & sCalledFor & ",product.pno from stock  inner join product on stock.pno1=product.pno1 where " & strWhere & " and stock.quantity>0 order by stock.expdate asc"

                End If

                rs = pms.Db.OpenRecordset(StrQueryString, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                ' The rows are counted by walking the whole recordset, and then the cursor goes
                ' back to the first row.
                iListCount = 0

                'condition for redirection of Barcode
                While rs.EOF = False
                    iListCount = iListCount + 1
                    rs.MoveNext()
                End While

                rs.MoveFirst()

                ' No matching stock row returns False with the text selected for a new scan.
                If iListCount = 0 Then
                    TextPrd.Focus()
                    TextPrd.SelectAll()
                    asWorkForBarCode = False
                    Exit Function

                ElseIf iListCount > 1 Then
                    ' For several matches, the number goes into the box so
                    ' ProductShowPno1PNameFindTxt can resolve it. The batch browser then reads
                    ' pno1 from AccessibleDescription.
                    TextPrd.Text = ispno1Prd
                    rt = pms.ProductShowPno1PNameFindTxt(TextPrd, True)
                    Do
                        txtFakeFocus.Focus()

                        asBatchBrowsing_NET(Me, "SALE", Val(TextPrd.AccessibleDescription), TextPrd, Combo25.Text, Text13, Text23, Text43, Text8, Text42, Nothing, TextPrd, Combo10, Text7, CInt(TextParty.AccessibleDescription), Combo16, dtpara2, frmBatch, txtExpPrint, 0)

                        txtCommon(2).Text = Text8.Text
                        txtCommon(2).Tag = 0
                        Dim iCheckSoldBefore As Short = 0

                        'sold date comparison of product's batch
                        iCheckSoldBefore = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)

                        If iCheckSoldBefore = 2 Then
                            Text13.Text = ""
                        Else
                            Exit Do
                        End If
                    Loop
                    PartyDetails_TextPrdLostFocus()
                    asSetSalePlan(Me)
                    lblScheme1.Text = Text42.Text
                    lblCurRate(19).Text = Text8.Text
                    'Calculation and display of the Purchase Excise Amount of the selected product batch
                    If Text44.Visible Then
                        dPurchaseExcise = 0
                        dPurchaseExcise = asGetPurchaseExcise(Val(TextPrd.AccessibleDescription), Text13.Text, Combo10.Text, Val(Text23.Text))
                        Text44.Text = dPurchaseExcise
                    End If
                    'Hot Information
                    If pms.Mytable328.Fields("hotinfo").Value = True Then DistributionHotInformation(Me, False)

                    Label300.Text = Sk_RateWithTax(Val(Text8.Text), Combo10.Text, Text43.Text)

                Else

                    ' Exactly one row matched, so the quantity sum is that row's quantity. The
                    ' fields below are filled the same way as the single-batch case of mode 1.
                    rs.MoveFirst()
                    dTmpQTY = 0
                    While rs.EOF = False
                        dTmpQTY = dTmpQTY + rs.Fields("quantity").Value
                        rs.MoveNext()
                    End While

                    ' Quantity formatting is the same as in mode 1: whole numbers without
                    ' decimals, otherwise one decimal.
                    If Int(dTmpQTY) = dTmpQTY Then Text7.Text = CStr(dTmpQTY) Else Text7.Text = Format(dTmpQTY, "########0.0")

                    rs.MoveFirst()
                    Text13.Text = rs.Fields("batchno").Value

                    Text43.Text = Format(rs.Fields("mrp").Value, "########0.00")

                    sBillingOn = ""
                    If Combo25.Text.Trim = "" Then
                        sBillingOn = PartyBillingOn(TextParty)
                    Else
                        sBillingOn = Combo25.Text
                    End If
                    ' The rate is read from the stock column named by the billing-on value. That
                    ' value must be one of the rate columns in sCalledFor.
                    Text8.Text = pms.DecimalUpto24Num(Val(rs.Fields(sBillingOn).Value.ToString))
                    Text23.Text = "1"
                    TextPrd.Text = ispno1Prd

                    rt = pms.ProductShowPno1PNameFindTxt(TextPrd, True)

                    Dim iCheckSoldBefore As Short = 0
                    iCheckSoldBefore = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)

                    ' A failed sold-before check clears the batch and ends the method, because no
                    ' browser is offered for a single match.
                    If iCheckSoldBefore = 2 Then
                        Text13.Text = ""

                        Exit Function
                    End If

                    PartyDetails_TextPrdLostFocus()
                    If pms.BatchWiseTaxPlan = False Then
                        sSaleTax = FindRetailTaxTax(Me, Text5, Text5, Val(TextPrd.AccessibleDescription), txtCommon(5).Text, 0)

                    Else

                        If Not (IsDBNull(rs.Fields("saletax").Value)) Then
                            If rs.Fields("saletax").Value <> "" Then
                                sSaleTax = rs.Fields("saletax").Value

                            Else
                                sSaleTax = ""
                            End If
                        Else
                            sSaleTax = ""
                        End If

                        If sSaleTax = "" Then

                            sSaleTax = FindRetailTaxTax(Me, Text5, Text5, Val(TextPrd.AccessibleDescription), txtCommon(5).Text, 0)

                        End If
                    End If
                    Combo10.Text = sSaleTax
                    If pms.Mytable328.Fields("usepartydetail").Value > 0 Then
                        sTmp = kmdl310308.K_Return_TaxPlan(txtPcode.Text, TextPrd.AccessibleDescription)
                        If Len(sTmp) > 0 Then Combo10.Text = sTmp
                    End If

                    If txtSalePlan.Visible = False Or txtSalePlan.Text = "" Then
                        SaleRateInclusiveRateSale(Combo10.Text, Text8, Val(TextPrd.AccessibleDescription), Text13, TextParty, Val(Text43.Text), Val(txtDoInclusiveDiscount.Text), Combo25.Text, 0)
                    End If

                    If pms.Mytable328.Fields("BarCodeActive").Value = 4 Or pms.Mytable328.Fields("BarCodeActive").Value = 6 Then
                        Text23.Focus()
                    Else
                        SendKeys.Send("%+O")
                    End If


                End If

            End If

        End If
        ' Reached only when no branch exited early, including when the key was not Enter.
        asWorkForBarCode = True


    End Function
End Class
