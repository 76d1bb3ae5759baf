' Resolves what the user typed or scanned into a sale entry's product box into a product and a
' stock batch, then fills the caller's boxes for batch, MRP, rate, quantity, current stock and tax
' plan. SelectProductByBarcode first sorts the text into one of three cases. Empty text, or text
' typed while BarCodeActive is off, goes to the product browser or to a name/number lookup. A
' single token is read as a product code. A "prefix space number" pair is read as a batch or MRP
' plus a product code. Each case checks the product's group for a remark and a stop-billing flag
' before a batch is chosen. With several batches the user picks in asBatchBrowsing_NET until
' asCheckBatchIfSoldBeforePurchaseDate stops returning 2. With one batch the boxes are filled
' directly and the tax plan and inclusive rate are then set. Settings in pms.Mytable328 and the
' shared KbModCommonForAll tables drive the filters and sort orders.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Access
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Collections.Generic
Imports System.Data.OleDb

Partial Public Class clsPmsFormInformations

    ''' <summary>
    ''' The result is True when the lookup runs to the end of any path. It is False when the browser
    ''' is cancelled, the product or its group is blocked, no usable batch is found, or batch choice
    ''' is left to the user; Exit Function without a Return also yields False. The product's pno1
    ''' travels in TextPrd.AccessibleDescription, and every later lookup in this method reads it
    ''' from there.
    ''' </summary>
    Function SelectProductByBarcode(EntryType As String, ByRef JK_ProdForm As Object, ByRef CallingForm As Object, ByRef TextPrd As TextBox, ByRef txtRate As TextBox, ByRef txtBatch As TextBox, ByRef txtQty As TextBox, ByRef txtInvNo As Object, ByRef txtMRP As TextBox, BillingOn As String, billDate As String, BillSeries As String, StateCode As String, ByRef frmBatch As Object, pcode As Long, ByRef P_PrdCount As Long, Optional displayBatch As Boolean = False, Optional ByRef txtCurQty As Object = Nothing, Optional ByRef txtScheme As Object = Nothing, Optional ByRef txtSalePlan As Object = Nothing, Optional ByRef TaxPlan As Object = Nothing, Optional ByRef GodownObject As Object = Nothing, Optional ByRef txtExpPrint As TextBox = Nothing, Optional ByRef txtDoInclusiveDiscount As TextBox = Nothing, Optional ByRef txtPno1Box As TextBox = Nothing, Optional prdLostFocus As Boolean = False, Optional productFilterCriteria As String = "") As Boolean
        ' Any failing statement is skipped and the next one runs, so a path can end with only some
        ' boxes filled instead of raising an error.
        On Error Resume Next

        Dim Prod1 As String
        Dim pCode1 As Integer
        Dim ACTIVE_BARCODE_NET As Int32
        Dim RS1 As Object
        Dim TEMP_RS1 As Object
        Dim sTaxExempted As String
        Dim BarCodeInput As Integer
        Dim BarCodeInput1 As String
        Dim Bar1 As Double
        Dim Bar2 As String
        Dim BarCodeInput2 As Long
        Dim BarCodeText As String
        Dim Sql1 As String
        Dim ClsStk As Double

        Dim mC As Boolean
        Dim rec As Integer

        Dim rPrd As Dao.Recordset
        Dim rPrd2 As System.Data.DataTable
        Dim pb() As System.Data.DataRow
        Dim pbGroup() As System.Data.DataRow

        Dim K_rate As String

        Dim dsProductCode As String
        Dim dts As New DataTable
        Dim K_Prodsel As Integer


        Dim stockQuery As String = String.Empty

        ' These are the only stock columns the prefix-plus-code query returns, so on that path the
        ' rate column named by BillingOn must be one of them.
        Dim Batch_Related_Column As String = " stock.quantity,stock.batchno,stock.mrp,stock.SaleRate,stock.TradeRate,stock.InstRate,stock.PurchaseRate,stock.saletax "
        ' The value stays 0 when BarCodeActive is not above zero, which sends every entry to the
        ' manual lookup below.
        BarCodeInput = 0
        Dim dtp1 As String = "1: " & Format(Now, "hh:mm:ss")
        If pms.Mytable328.Fields("BarCodeActive").Value > 0 Then

            BarCodeInput1 = TextPrd.Text.Trim
            ' This is the one-based position of the last space, or 0 when there is none. For "B12
            ' 105", LastIndexOf gives 3, so BarCodeInput2 is 4, Substring(4) is "105" and Bar1 is
            ' 105.
            BarCodeInput2 = BarCodeInput1.LastIndexOf(" ") + 1

            Bar1 = Val(BarCodeInput1.Substring(BarCodeInput2))
            ' Bar2 is set only when a space exists. Otherwise it stays Nothing and is turned into
            ' "" below so that Trim can be called on it.
            If BarCodeInput2 > 0 Then

                Bar2 = Mid(BarCodeInput1, 1, BarCodeInput2 - 1)

            End If

            If Bar2 Is Nothing Then
                Bar2 = ""

            End If


            ' Both BarCodeActive ranges sort the text the same way: 0 for empty, 2 for a positive
            ' number after a non-blank prefix, and 1 otherwise. For example, "B12 105" gives 2,
            ' while "8901234" and "B12 0" give 1.
            If pms.Mytable328.Fields("BarCodeActive").Value < 5 Then
                If BarCodeInput1 = "" Then
                    BarCodeInput = 0
                Else
                    If Val(Bar1) > 0 And Bar2.Trim <> "" Then
                        BarCodeInput = 2
                    Else
                        BarCodeInput = 1
                    End If
                End If
            Else
                If BarCodeInput1 = "" Then
                    BarCodeInput = 0
                Else
                    If Val(Bar1) > 0 And Bar2.Trim <> "" Then
                        BarCodeInput = 2
                    Else
                        BarCodeInput = 1
                    End If
                End If
            End If

        End If


        If BarCodeInput = 0 Then
            If TextPrd.Text <> "" Then
                Prod1 = TextPrd.Text
                ' AccessibleDescription is reset before the lookup, so an id left over from an
                ' earlier entry is not reused.
                TextPrd.AccessibleDescription = 0
                pms.Mytable8.index = "product3"

                ' This positions Mytable8 on the record whose product3 index key equals the typed
                ' text.
                pms.Mytable8.Seek("=", Prod1)

                If pms.Mytable8.NoMatch = False Then
                End If

            End If

            ' Blank text opens the product browser; any other text is resolved directly in the
            ' Else branch.
            If TextPrd.Text.Trim = "" Then

                ACTIVE_BARCODE_NET = 1
                ACTIVE_BARCODE_NET = pms.Mytable328.Fields("prodselection").Value
                prdLostFocus = False

                ' The browser writes the chosen product into TextPrd, and the code below reads its
                ' pno1 from AccessibleDescription. A return of -1 or 20 ends the call with False,
                ' 0 leads to batch browsing, and 10 leads to automatic batch selection.
                K_Prodsel = Sk_ModSelection.asBrowsProduct(EntryType, Nothing, TextPrd, txtPno1Box, Nothing, txtBatch, P_PrdCount, 1, True, Trim(BillSeries), EntryType, "", pcode, JK_ProdForm, productFilterCriteria)
                prdLostFocus = True
                If K_Prodsel = -1 Or K_Prodsel = 20 Then Exit Function

                ' A blocked product stops the call before any group or batch work is done.
                If pms.PrdBlockCheck(Val(TextPrd.AccessibleDescription)) Then Exit Function

                Dim dbK_Rs As Dao.Recordset
                Dim dbSql As String = ""
                ' The join through groupname applies the product's group settings to this product.
                dbSql = "select SpecialRemarks,stopbilling from [group] inner join product on [group].groupname = product.groupname where product.pno1 = " & Val(TextPrd.AccessibleDescription)
                dbK_Rs = pms.Db.OpenRecordset(dbSql, Dao.RecordsetTypeEnum.dbOpenDynaset)
                Dim k_SpcRemarks As String = ""
                Dim stopBilling As Integer = 0
                Dim GRow As Integer = 0
                GRow = dbK_Rs.RecordCount
                ' When no group row is found, the remark stays empty and stopBilling stays 0, so
                ' the product passes this check.
                If GRow > 0 Then

                    If IsDBNull(dbK_Rs.Fields("specialRemarks").Value) = False Then
                        If dbK_Rs.Fields("specialRemarks").Value <> "" Then k_SpcRemarks = dbK_Rs.Fields("specialRemarks").Value.ToString.Trim
                    End If

                    stopBilling = dbK_Rs.Fields("stopbilling").Value

                End If

                ' A remark is only shown to the user; the stop-billing flag is what ends the call.
                If k_SpcRemarks <> "" Then
                    MsgBox(k_SpcRemarks)
                End If
                If stopBilling > 0 Then
                    MsgBox("Billing of This Product Group Has Been Stopped ")
                    Exit Function
                End If


                ' Only a browser result of 0 reaches the batch loop.
                If K_Prodsel = 0 And K_Prodsel <> 10 Then

                    ' Each pass lets the user pick a batch and then validates it against the bill
                    ' date. A result of 2 clears the batch and repeats the pass; any other value
                    ' accepts the batch. With displayBatch False, the check runs on whatever text
                    ' is already in txtBatch.
                    While (True)
                        If displayBatch = True Then
                            asBatchBrowsing_NET(CallingForm, EntryType, Val(TextPrd.AccessibleDescription), TextPrd, BillingOn, txtBatch, txtQty, txtMRP, txtRate, txtScheme, Nothing, TextPrd, TaxPlan, txtCurQty, pcode, GodownObject, dts, frmBatch, txtExpPrint, 0)
                        Else
                            txtBatch.Focus()
                        End If

                        Dim checkStockBatch As Int16 = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, txtBatch.Text, Val(TextPrd.AccessibleDescription), billDate)
                        If checkStockBatch = 2 Then
                            txtBatch.Text = ""
                        Else
                            Exit While
                        End If
                    End While

                    ' The sale plan and hot information are applied to the form that holds the
                    ' active control of CallingForm's owner.
                    Dim OwnerForm As Form = CallingForm.Owner
                    RS1 = OwnerForm.ActiveControl.FindForm
                    asSetSalePlan(RS1)
                    If pms.Mytable328.Fields("hotinfo").Value = True Then
                        RS1 = OwnerForm.ActiveControl.FindForm
                        DistributionHotInformation(RS1)
                    End If

                End If


                ' A browser result of 10 skips manual batch choice and hands the work to
                ' DistributionAutoBatchSelect.
                If K_Prodsel = 10 Then
                    DistributionAutoBatchSelect(Me)
                End If

            Else

                ' TextPrd goes in through RS1 and is assigned back, so the resolved box is kept
                ' and the returned value ends up in RS1.
                RS1 = TextPrd
                TEMP_RS1 = pms.ProductShowPno1PNameFindTxt(RS1)
                TextPrd = RS1

                RS1 = TEMP_RS1

                If pms.PrdBlockCheck(Val(TextPrd.AccessibleDescription)) Then Exit Function

                Dim dbK_Rs As Dao.Recordset
                Dim dbSql As String = ""
                dbSql = "select SpecialRemarks,stopbilling from [group] inner join product on [group].groupname = product.groupname where product.pno1 = " & Val(TextPrd.AccessibleDescription)
                dbK_Rs = pms.Db.OpenRecordset(dbSql, Dao.RecordsetTypeEnum.dbOpenDynaset)
                Dim k_SpcRemarks As String = ""
                Dim stopBilling As Integer = 0
                Dim GRow As Integer = 0
                GRow = dbK_Rs.RecordCount
                If GRow > 0 Then

                    If IsDBNull(dbK_Rs.Fields("specialRemarks").Value) = False Then
                        If dbK_Rs.Fields("specialRemarks").Value <> "" Then k_SpcRemarks = dbK_Rs.Fields("specialRemarks").Value.ToString.Trim
                    End If

                    stopBilling = dbK_Rs.Fields("stopbilling").Value

                End If

                If k_SpcRemarks <> "" Then
                    MsgBox(k_SpcRemarks)
                End If
                If stopBilling > 0 Then
                    MsgBox("Billing of This Product Group Has Been Stopped ")
                    ' This returns the same False that Exit Function gives on the browser path.
                    Return False
                End If

                While (True)

                    If displayBatch = True Then
                        ' This path always passes "SALE" as the entry type, whereas the browser
                        ' path passes the caller's EntryType.
                        asBatchBrowsing_NET(CallingForm, "SALE", Val(TextPrd.AccessibleDescription), TextPrd, BillingOn, txtBatch, txtQty, txtMRP, txtRate, txtScheme, Nothing, TextPrd, TaxPlan, txtCurQty, pcode, GodownObject, dts, frmBatch, txtExpPrint, 0)
                    Else
                        txtBatch.Focus()
                    End If

                    Dim checkStockBatch As Int16 = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, txtBatch.Text, Val(TextPrd.AccessibleDescription), billDate)
                    If checkStockBatch = 2 Then
                        txtBatch.Text = ""
                    Else
                        Exit While
                    End If
                End While

                Dim OwnerForm As Form = CallingForm.Owner
                RS1 = OwnerForm.ActiveControl.FindForm
                asSetSalePlan(RS1)
                If pms.Mytable328.Fields("hotinfo").Value = True Then
                    RS1 = OwnerForm.ActiveControl.FindForm
                    DistributionHotInformation(RS1)
                End If
            End If
        Else

            If BarCodeInput > 0 Then

                If BarCodeInput = 1 Then

                    ' The whole trimmed text is used as a single product code.
                    BarCodeText = TextPrd.Text
                    sTaxExempted = ""
                    rPrd2 = New System.Data.DataTable

                    ' The shared Product table is loaded when it is missing or empty, so the first
                    ' scan fills it and later scans reuse it.
                    If KbModCommonForAll.Product Is Nothing Then
                        Dim Cmdss1 As String = "PRODUCT"

                        KbModCommonForAll.KbCreateDataTableForAllQueries(Nothing, Cmdss1)
                    Else
                        If KbModCommonForAll.Product.Rows.Count = 0 Then
                            Dim Cmdss1 As String = "PRODUCT"

                            KbModCommonForAll.KbCreateDataTableForAllQueries(Nothing, Cmdss1)
                        End If
                    End If


                    ' The text column pno is tried first, with quotes; pno1 is then tried as a
                    ' number. For example, "8901234" with no pno match is looked up as
                    ' pno1=8901234.
                    pb = KbModCommonForAll.Product.Select("pno='" & BarCodeText.Trim & "'")
                    ' Clone copies only the schema, and only the first match is imported, so rPrd2
                    ' holds at most one product row.
                    rPrd2 = KbModCommonForAll.Product.Clone()
                    If pb.Length > 0 Then
                        rPrd2.ImportRow(pb(0))
                    Else
                        pb = KbModCommonForAll.Product.Select("pno1=" & BarCodeText.Trim)
                        If pb.Length > 0 Then
                            rPrd2.ImportRow(pb(0))
                        End If
                    End If


                    ' Text that equals a product name is refused, so a typed name cannot pass as a
                    ' scanned code. The text is selected so it can be typed over.
                    pb = KbModCommonForAll.Product.Select("pname='" & BarCodeText.Trim & "'")
                    If pb.Length > 0 Then
                        MessageBox.Show("Please Enter Valid Bar Code.")
                        TextPrd.SelectAll()

                        Return False
                    End If

                    ' With no matching row, pCode1 falls back to the numeric value of the text.
                    ' The groupname kept in sTaxExempted is used only to find the group row below.
                    If rPrd2.Rows.Count = 0 Then
                        pCode1 = Val(BarCodeText)
                    Else

                        pCode1 = rPrd2.Rows(0)("pno1")
                        sTaxExempted = rPrd2.Rows(0)("groupname")

                    End If

                    mC = True

                    ' A pCode1 of 0 means the text was neither a known product nor a non-zero
                    ' number. With CREATEPRODIFNOTEXIST set, a product is created from the text
                    ' and the browser is opened. The box is then cleared and False is returned so
                    ' the caller waits for a fresh entry.
                    If pCode1 = 0 Then
                        If CREATEPRODIFNOTEXIST Then
                            asCreateProductFromALT_C(TextPrd.Text)
                            prdLostFocus = False
                            K_Prodsel = asBrowsProduct("SALE", Nothing, TextPrd, txtPno1Box, Nothing, txtBatch, 0, 1, False, "", "SALE", "", 0, JK_ProdForm, productFilterCriteria)
                            prdLostFocus = True
                            TextPrd.Text = ""
                            TextPrd.AccessibleDescription = ""
                            TextPrd.Focus()
                            SelectProductByBarcode = False   ''Createproduct From bar code

                            rPrd.Close()
                            Exit Function

                        Else
                            rPrd.Close()
                            mC = False
                        End If
                    End If

                    If mC = False Then
                        MsgBox("Invalid Entry!" & Chr(13) & Chr(13) & "Possible Causes: " & Chr(13) & "1. Bar Code scanner is not scanning properly." & Chr(13) & "2. The product which you have entered is invalid or not found in product list." & Chr(13) & Chr(13) & "Please try again!", MsgBoxStyle.Information, "Invalid Product")

                        TextPrd.Focus()
                        TextPrd.SelectAll()
                        Return False


                    End If


                    Sql1 = "select  * from [group]"


                    Dim Pdda2 As New OleDb.OleDbDataAdapter


                    ' The group table is loaded only when the cache is empty. Later calls filter
                    ' the cached rows, so group changes saved meanwhile are not seen. Quotes are
                    ' doubled so that group names containing apostrophes still match.
                    If KbModCommonForAll.dtGroup.Rows.Count = 0 Then
                        Pdda2 = New OleDbDataAdapter(Sql1, pms.ADOStrcnn)
                        Pdda2.Fill(KbModCommonForAll.dtGroup)

                        pbGroup = KbModCommonForAll.dtGroup.Select("groupname='" & sTaxExempted.Replace("'", "''") & "'")
                        KbModCommonForAll.dtGroup.TableName = "dtProductGroup"

                    Else
                        pbGroup = KbModCommonForAll.dtGroup.Select("groupname='" & sTaxExempted.Replace("'", "''") & "'")
                    End If
                    Dim k_SpcRemarks As String = ""
                    Dim stopBilling As Integer = 0

                    If pbGroup.Length > 0 Then
                        If pbGroup(0)("specialRemarks").ToString.Trim <> "" Then
                            k_SpcRemarks = pbGroup(0)("specialRemarks").ToString.Trim
                        End If

                        stopBilling = pbGroup(0)("stopbilling")

                    End If

                    If k_SpcRemarks <> "" Then
                        MsgBox(k_SpcRemarks)
                    End If

                    If stopBilling > 0 Then
                        MsgBox("Billing of This Product Group Has Been Stopped.")
                        Return False

                    End If

                    Dim k_rs3 As New DataTable
                    ' The shared batch table is rebuilt on every call, so it holds only the stock
                    ' rows for pCode1 from this read.
                    KbModCommonForAll.dtProdBatch = New System.Data.DataTable


                    KbModCommonForAll.dtProdBatch.TableName = "Batch"

                    Sql1 = "select * from stock where (pno1=" & pCode1.ToString.Trim & ")"


                    Pdda2 = New OleDbDataAdapter(Sql1, pms.ADOStrcnn)
                    Pdda2.Fill(KbModCommonForAll.dtProdBatch)

                    ' diststock picks the filter and sort order. 1 keeps all rows and 2 keeps rows
                    ' with quantity above zero. 3 sorts by oldest entdate first and 4 adds the
                    ' quantity filter to that order. 5 sorts by newest first and 6 adds the
                    ' quantity filter. 7 sorts by earliest expiry and 8 adds the quantity filter.
                    ' Replacing the pno1 filter loses nothing because the table already holds only
                    ' this product's rows. Values outside 1 to 8 keep the pno1 filter and no sort
                    ' order.
                    Dim filterCriteria As String = " pno1 = " & pCode1.ToString.Trim
                    Dim orderByCriteria As String
                    If pms.Mytable328.Fields("diststock").Value = 1 Then


                    ElseIf pms.Mytable328.Fields("diststock").Value = 2 Then
                        filterCriteria = " QUANTITY>0 "
                    ElseIf pms.Mytable328.Fields("diststock").Value = 3 Then
                        orderByCriteria = " entdate asc "
                    ElseIf pms.Mytable328.Fields("diststock").Value = 4 Then
                        filterCriteria = " QUANTITY>0 "
                        orderByCriteria = " entdate asc "
                    ElseIf pms.Mytable328.Fields("diststock").Value = 5 Then

                        orderByCriteria = " entdate DESC "
                    ElseIf pms.Mytable328.Fields("diststock").Value = 6 Then
                        filterCriteria = " QUANTITY>0 "
                        orderByCriteria = " entdate DESC "
                    ElseIf pms.Mytable328.Fields("diststock").Value = 7 Then
                        orderByCriteria = " EXPDATE ASC "
                    ElseIf pms.Mytable328.Fields("diststock").Value = 8 Then
                        filterCriteria = " QUANTITY>0 "
                        orderByCriteria = " EXPDATE ASC "
                    End If

                    ' k_rs3 receives the filtered rows in the chosen order, and its first row is
                    ' the batch used when only one remains.
                    k_rs3 = KbModCommonForAll.dtProdBatch.Clone()

                    pb = KbModCommonForAll.dtProdBatch.Select(filterCriteria, orderByCriteria)
                    For Each dr As DataRow In pb
                        k_rs3.ImportRow(dr)
                    Next


                    Dim Cou As Integer = 0
                    Cou = k_rs3.Rows.Count

                    ' The product is written to the box before any early return, so the resolved
                    ' name shows even when no stock is found.
                    TextPrd.Tag = rPrd2.Rows(0)("pno1")


                    TextPrd.AccessibleDescription = rPrd2.Rows(0)("pno1")
                    TextPrd.Text = rPrd2.Rows(0)("pname")

                    ' No rows after filtering ends the call with False. For example, diststock 2
                    ' with every batch at quantity 0 gives no rows.
                    If k_rs3.Rows.Count = 0 Then
                        TextPrd.Focus()
                        TextPrd.SelectAll()

                        Return False
                    End If

                    ' When batch display is off, the product stays filled in and the batch choice
                    ' is left to the user in txtBatch.
                    If displayBatch = False Then
                        txtBatch.Focus()
                        Return False

                    End If

                    ' Several batches go to the browser; exactly one is filled in directly below.
                    If Cou > 1 Then

                        TextPrd.Tag = rPrd2.Rows(0)("pno1")
                        TextPrd.AccessibleDescription = rPrd2.Rows(0)("pno1")
                        TextPrd.Text = rPrd2.Rows(0)("pname")

                        If pms.PrdBlockCheck(Val(TextPrd.AccessibleDescription)) Then Exit Function
                        While (True)

                            If displayBatch = True Then
                                asBatchBrowsing_NET(CallingForm, "SALE", Val(TextPrd.AccessibleDescription), TextPrd, BillingOn, txtBatch, txtQty, txtMRP, txtRate, txtScheme, Nothing, TextPrd, TaxPlan, txtCurQty, pcode, GodownObject, dts, frmBatch, txtExpPrint, 0)
                            Else

                                txtBatch.Focus()
                            End If

                            Dim checkStockBatch As Int16 = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, txtBatch.Text, Val(TextPrd.AccessibleDescription), billDate)
                            If checkStockBatch = 2 Then
                                txtBatch.Text = ""
                            Else
                                Exit While
                            End If
                        End While

                        RS1 = Me
                        asSetSalePlan(RS1)
                        If pms.Mytable328.Fields("hotinfo").Value = True Then
                            RS1 = Me
                            DistributionHotInformation(RS1)
                        End If

                    Else

                        Dim B1 As Double = 0

                        ' Stock with a fraction is shown with one decimal and whole stock without
                        ' one. For example, 2.75 shows as "2.8" and 3 shows as "3".
                        B1 = CDbl(k_rs3.Compute("sum(quantity)", "").ToString)

                        If Int(B1) <> B1 Then
                            txtCurQty.Text = Format(B1, "########0.0")
                        Else
                            txtCurQty.Text = B1.ToString
                        End If

                        txtBatch.Text = k_rs3.Rows(0).Item("batchno")
                        txtMRP.Text = Format(Val(k_rs3.Rows(0).Item("mrp").ToString), "########0.00")
                        K_rate = ""

                        ' The rate column name comes from BillingOn, or from the party's setting
                        ' when BillingOn is blank. For example, "TradeRate" fills txtRate from
                        ' that batch's TradeRate.
                        If BillingOn.Trim = "" Then
                            K_rate = ModFunctions.PartyBillingOn(pCode)
                        Else
                            K_rate = BillingOn
                        End If

                        txtRate.Text = pms.DecimalUpto24Num(Val(k_rs3.Rows(0).Item(K_rate).ToString))
                        txtQty.Text = "1"


                        TextPrd.Tag = rPrd2.Rows(0)("pno1")
                        TextPrd.AccessibleDescription = rPrd2.Rows(0)("pno1")
                        TextPrd.Text = rPrd2.Rows(0)("pname")



                        ' A batch that fails the bill-date check is cleared and the call returns
                        ' False, so the auto-filled line is not carried forward.
                        Dim checkStockBatch As Int16 = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, txtBatch.Text, Val(TextPrd.AccessibleDescription), billDate)
                        If checkStockBatch = 2 Then
                            txtBatch.Text = ""
                            Return False

                        End If

                        Dim NewTax1 As String

                        ' When tax is not batch-wise, the plan comes from FindRetailTaxTax for
                        ' this product and state. When it is batch-wise, the batch's own saletax
                        ' is used, falling back to FindRetailTaxTax when that value is null or
                        ' blank.
                        If pms.BatchWiseTaxPlan = False Then

                            NewTax1 = FindRetailTaxTax(Me, txtInvNo, txtInvNo, Val(TextPrd.AccessibleDescription), StateCode, 0)
                        Else
                            If IsDBNull(k_rs3.Rows(0).Item("saletax")) = False Then
                                If k_rs3.Rows(0).Item("saletax") <> "" Then
                                    NewTax1 = k_rs3.Rows(0).Item("saletax")
                                Else
                                    NewTax1 = ""
                                End If
                            Else
                                NewTax1 = ""
                            End If
                            If NewTax1 = "" Then
                                NewTax1 = FindRetailTaxTax(Me, txtInvNo, txtInvNo, Val(TextPrd.AccessibleDescription), StateCode, 0)
                            End If

                        End If

                        TaxPlan.Text = NewTax1

                        ' When usepartydetail is set, a non-empty party-specific plan replaces the
                        ' one found above.
                        If pms.Mytable328.Fields("usepartydetail").Value > 0 Then
                            NewTax1 = K_Return_TaxPlan(pCode, TextPrd.AccessibleDescription)
                            If Len(NewTax1) > 0 Then
                                TaxPlan.Text = NewTax1
                            End If
                        End If

                        ' The rate is recalculated as tax-inclusive only when no sale plan is
                        ' shown or filled, so a visible sale plan keeps its own rate.
                        If txtSalePlan.Visible = False Or txtSalePlan.Text = "" Then
                            SaleRateInclusiveRateSale(TaxPlan.Text, txtRate, Val(TextPrd.AccessibleDescription), txtBatch, pcode, Val(txtMRP.Text), Val(txtDoInclusiveDiscount.Text), BillingOn)
                        End If

                        ' For BarCodeActive 4 or 6, the cursor waits in the quantity box.
                        ' Otherwise the preset quantity of 1 stands and Alt+Shift+O is sent to the
                        ' active window.
                        If pms.Mytable328.Fields("BarCodeActive").Value = 4 Or pms.Mytable328.Fields("BarCodeActive").Value = 6 Then
                            txtQty.Focus()
                        Else
                            SendKeys.Send("%+O")


                        End If
                    End If

                ElseIf BarCodeInput = 2 Then

                    ' The text is split again by walking back from its end to the last space. For
                    ' "120.50 345", position 7 holds the space, so Bar1 is 345 and Bar2 is
                    ' "120.50".
                    BarCodeInput1 = TextPrd.Text.Trim
                    Dim BarcodeInput3 As Long
                    BarcodeInput3 = Len(BarCodeInput1)
                    BarCodeInput2 = BarcodeInput3

                    Do While BarCodeInput2 >= 1
                        If Mid(BarCodeInput1, BarCodeInput2, 1) = " " Then
                            Exit Do
                        End If
                        BarCodeInput2 = BarCodeInput2 - 1

                    Loop

                    Bar1 = Val(Mid(BarCodeInput1, BarCodeInput2 + 1, Len(BarCodeInput1)))
                    ' The prefix is trimmed and uppercased before it is used as a batch number or
                    ' MRP.
                    Bar2 = Mid(BarCodeInput1, 1, BarCodeInput2 - 1).Trim.ToUpper

                    Dim dbK_Rs As Dao.Recordset
                    Dim dbSql As String = ""
                    ' On this path the group check takes Bar1 as the product's pno1.
                    dbSql = "Select SpecialRemarks,stopbilling from [group] inner join product On [group].groupname = product.groupname where product.pno1 = " & (Val(Bar1)).ToString.Trim

                    dbK_Rs = pms.Db.OpenRecordset(dbSql, Dao.RecordsetTypeEnum.dbOpenDynaset)
                    Dim k_SpcRemarks As String = ""
                    Dim stopBilling As Integer = 0
                    Dim GRow As Integer = 0
                    GRow = dbK_Rs.RecordCount
                    If GRow > 0 Then

                        If dbK_Rs.Fields("specialRemarks").Value <> "" Then
                            k_SpcRemarks = dbK_Rs.Fields("specialRemarks").Value.ToString.Trim
                        End If

                        stopBilling = dbK_Rs.Fields("stopbilling").Value

                    End If

                    If k_SpcRemarks <> "" Then
                        MsgBox(k_SpcRemarks)
                    End If

                    If stopBilling > 0 Then
                        MsgBox("Billing Of This Product Group Has Been Stopped.")
                        Return False
                    End If

                    ' For BarCodeActive 5 or 6, the prefix is a batch number. Otherwise it must be
                    ' an MRP, so "120.50 345" matches stock with mrp 120.50 and either pno1 345 or
                    ' pno '345'.
                    If pms.Mytable328.Fields("BarCodeActive").Value = 5 Or pms.Mytable328.Fields("BarCodeActive").Value = 6 Then
                        dsProductCode = " (stock.pno1=" & Bar1.ToString.Trim & " And stock.batchno='" & Bar2.Replace("'", "''") & "') or  (product.pno='" & Bar1.ToString.Trim & "' and stock.batchno='" & Bar2.Replace("'", "''") & "')"
                    Else

                        ' A non-numeric prefix is rejected here so that it never reaches the
                        ' numeric mrp comparison.
                        If Not IsNumeric(Bar2) Then
                            MsgBox("Invalid MRP and Product Code combination! Try again!", MsgBoxStyle.Information, "Invalid Input")
                            TextPrd.Focus()
                            TextPrd.SelectAll()
                            Return False
                        End If

                        dsProductCode = " (stock.pno1=" & Bar1.ToString.Trim & " and stock.mrp=" & Bar2.ToString.Trim & ") or (product.pno='" & Bar1.ToString.Trim & "' and stock.mrp=" & Bar2.ToString.Trim & ")"
                    End If
                    ' The diststock values follow the same scheme as the cached-table path,
                    ' written here as SQL WHERE and ORDER BY clauses. Values outside 1 to 8 leave
                    ' stockQuery empty.
                    If pms.Mytable328.Fields("diststock").Value = 1 Then
                        stockQuery = "select " & Batch_Related_Column & ", product.pno from stock inner join product on stock.pno1=product.pno1 where " & dsProductCode

                    ElseIf pms.Mytable328.Fields("diststock").Value = 2 Then
                        stockQuery = "select " & Batch_Related_Column & ", product.pno from stock inner join product on stock.pno1=product.pno1 where " & dsProductCode & " and stock.quantity>0 "
                    ElseIf pms.Mytable328.Fields("diststock").Value = 3 Then
                        stockQuery = "select " & Batch_Related_Column & ",product.pno from stock inner join product on stock.pno1=product.pno1 where " & dsProductCode & " order by stock.entdate asc"
                    ElseIf pms.Mytable328.Fields("diststock").Value = 4 Then
                        stockQuery = "select " & Batch_Related_Column & ",product.pno from stock inner join product on stock.pno1=product.pno1 where " & dsProductCode & " and stock.quantity>0 order by stock.entdate asc"
                    ElseIf pms.Mytable328.Fields("diststock").Value = 5 Then
                        stockQuery = "select " & Batch_Related_Column & ",product.pno from stock inner join product on stock.pno1=product.pno1 where " & dsProductCode & " order by stock.entdate desc"
                    ElseIf pms.Mytable328.Fields("diststock").Value = 6 Then
                        stockQuery = "select " & Batch_Related_Column & ",product.pno from stock  inner join product on stock.pno1=product.pno1 where " & dsProductCode & " and stock.quantity>0  order by stock.entdate desc"
                    ElseIf pms.Mytable328.Fields("diststock").Value = 7 Then
                        stockQuery = "select " & Batch_Related_Column & ",product.pno from stock  inner join product on stock.pno1=product.pno1 where " & dsProductCode & " order by stock.expdate asc"
                    ElseIf pms.Mytable328.Fields("diststock").Value = 8 Then
                        stockQuery = "select " & Batch_Related_Column & ",product.pno from stock  inner join product on stock.pno1=product.pno1 where " & dsProductCode & " and stock.quantity>0 order by stock.expdate asc"

                    End If


                    ' The rows are counted by walking through them because a DAO dynaset's
                    ' RecordCount is reliable only after every row has been visited. MoveFirst
                    ' then returns to the first row for reading.
                    rPrd = pms.Db.OpenRecordset(stockQuery, Dao.RecordsetTypeEnum.dbOpenDynaset)

                    rec = 0

                    Do While rPrd.EOF = False

                        rec = rec + 1
                        rPrd.MoveNext()
                    Loop
                    rPrd.MoveFirst()

                    If rec = 0 Then

                        TextPrd.Focus()
                        TextPrd.SelectAll()
                        Return False

                    End If

                    ' With more than one batch, the product code alone is resolved into TextPrd,
                    ' and the batch browser is opened for that product.
                    If rec > 1 Then
                        TextPrd.Text = Bar1

                        TEMP_RS1 = pms.ProductShowPno1PNameFindTxt(TextPrd, True)

                        RS1 = TEMP_RS1

                        While (True)

                            If displayBatch = True Then
                                asBatchBrowsing_NET(CallingForm, "SALE", Val(TextPrd.AccessibleDescription), TextPrd, BillingOn, txtBatch, txtQty, txtMRP, txtRate, txtScheme, Nothing, TextPrd, TaxPlan, txtCurQty, pcode, GodownObject, dts, frmBatch, txtExpPrint, 0)
                            Else

                                txtBatch.Focus()
                            End If

                            Dim checkStockBatch As Int16 = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, txtBatch.Text, Val(TextPrd.AccessibleDescription), billDate)
                            If checkStockBatch = 2 Then
                                txtBatch.Text = ""
                            Else
                                Exit While
                            End If
                        End While

                        RS1 = Me
                        asSetSalePlan(RS1)
                        If pms.Mytable328.Fields("hotinfo").Value = True Then
                            RS1 = Me
                            DistributionHotInformation(RS1)
                        End If

                    Else


                        rPrd.MoveFirst()

                        ' Stock is summed over every row the query returned for this code and
                        ' prefix.
                        ClsStk = 0
                        Do While rPrd.EOF = False

                            ClsStk = ClsStk + rPrd.Fields("quantity").Value
                            rPrd.MoveNext()
                        Loop


                        If Int(ClsStk) <> ClsStk Then
                            txtCurQty.Text = Format(ClsStk, "########0.0")
                        Else
                            txtCurQty.Text = ClsStk

                        End If

                        ' The first row in the diststock order supplies the batch, MRP and rate.
                        rPrd.MoveFirst()
                        txtBatch.Text = rPrd.Fields("batchno").Value
                        txtMRP.Text = Format(rPrd.Fields("mrp").Value, "########0.00")
                        K_rate = ""

                        If BillingOn.Trim = "" Then
                            K_rate = ModFunctions.PartyBillingOn(pCode)
                        Else
                            K_rate = BillingOn
                        End If

                        ' K_rate has to name a column in Batch_Related_Column, or this read finds
                        ' no field.
                        txtRate.Text = pms.DecimalUpto24Num(Val(rPrd.Fields(K_rate).Value.ToString))
                        txtQty.Text = "1"
                        ' The product is resolved after the batch fields are read, so the
                        ' sale-date check and tax lookup below see its pno1.
                        TextPrd.Text = Bar1
                        TEMP_RS1 = pms.ProductShowPno1PNameFindTxt(TextPrd, True)
                        RS1 = TEMP_RS1

                        Dim checkStockBatch As Int16 = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, txtBatch.Text, Val(TextPrd.AccessibleDescription), billDate)
                        If checkStockBatch = 2 Then
                            txtBatch.Text = ""
                            Return False
                        End If


                        Dim NewTax1 As String
                        ' This tax selection follows the same batch-wise rule as the single-code
                        ' path, reading saletax from the DAO row.
                        If pms.BatchWiseTaxPlan = False Then

                            NewTax1 = FindRetailTaxTax(Me, txtInvNo, txtInvNo, Val(TextPrd.AccessibleDescription), StateCode, 0)
                        Else
                            If IsDBNull(rPrd.Fields("saletax").Value) = False Then
                                If rPrd.Fields("saletax").Value <> "" Then
                                    NewTax1 = rPrd.Fields("saletax").Value
                                Else
                                    NewTax1 = ""
                                End If
                            Else
                                NewTax1 = ""
                            End If

                            If NewTax1 = "" Then
                                NewTax1 = FindRetailTaxTax(Me, txtInvNo, txtInvNo, Val(TextPrd.AccessibleDescription), StateCode, 0)
                            End If

                        End If
                        TaxPlan.Text = NewTax1


                        ' A party-specific plan, when present, overrides the product or batch
                        ' plan.
                        If pms.Mytable328.Fields("usepartydetail").Value > 0 Then
                            NewTax1 = K_Return_TaxPlan(pCode, TextPrd.AccessibleDescription)


                            If Len(NewTax1) > 0 Then
                                TaxPlan.Text = NewTax1
                            End If

                        End If


                        If txtSalePlan.Visible = False Or txtSalePlan.Text = "" Then
                            SaleRateInclusiveRateSale(TaxPlan.Text, txtRate, Val(TextPrd.AccessibleDescription), txtBatch, pcode, Val(txtMRP.Text), Val(txtDoInclusiveDiscount.Text), BillingOn)
                        End If


                        ' This is the same focus rule as the single-code path: BarCodeActive 4 or
                        ' 6 keeps the user in quantity; any other value sends Alt+Shift+O.
                        If pms.Mytable328.Fields("BarCodeActive").Value = 4 Or pms.Mytable328.Fields("BarCodeActive").Value = 6 Then
                            txtQty.Focus()
                        Else
                            SendKeys.Send("%+O")


                        End If

                    End If

                End If
            End If
        End If

        ' This is reached whenever no earlier step stopped the call, including after the batch
        ' browser closes and after focus or keys have been sent.
        Return True


    End Function


End Class
