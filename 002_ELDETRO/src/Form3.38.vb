' Runs the sale-entry product lookup on a form by barcode or by browsing, and fills the current
' detail line with product, batch, stock, MRP, rate and tax plan. asWorkForBarCode_FOR_BATCH is
' the main path: text already in TextPrd is matched against stock.bdesc5, and if that fails to
' give exactly one batch it falls back to the product and batch browsers. Settings come from
' fields of Mytable328 (diststock, prodselection, hotinfo, usepartydetail, BarCodeActive). The
' product number lives in TextPrd.AccessibleDescription and the batch in Text13, and other methods
' read both. The remaining methods clear the line, map settings to flags, and push rate changes
' back to stock.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Access
Imports Microsoft.Office.Interop.Access.Dao
Imports ELDETRO.DataGridViewNumericTextBoxColumn
Imports PMS.Library.WebService
Imports System.Data.SqlClient
Imports Newtonsoft.Json.Linq
Partial Friend Class Form3
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Errors are ignored so that one missing control does not stop the rest of the reset. The
    ''' product number is set back to "0" rather than left empty, because callers read it through
    ''' Val.
    ''' </summary>
    Private Sub asClearSaleBarcodeProductWhenBatchNotFound()
        On Error Resume Next
        Call asClearDetailsItem()

        TextPrd.Text = ""
        TextPrd.Tag = ""
        TextPrd.AccessibleDescription = "0"
        txtPcode.Tag = ""
        Text13.Text = ""
        Text23.Text = ""
        Text7.Text = ""
        Text8.Text = ""
        Text8.Tag = ""
        Text43.Text = ""
        Text42.Text = ""
        Text44.Text = ""
        Text51.Text = ""
        Text51.Tag = ""
        Textprddetail.Text = ""
        txtCommon(2).Text = ""
        txtCommon(2).Tag = ""
        txtCommon(6).Text = ""
        txtCommon(6).Tag = ""
        Combo10.Text = ""
        Label86.Text = ""
        ' The unit caption is set back to its default text, not blanked like the other labels.
        Label69.Text = "Box(Unit)"
        Label300.Text = ""
        Label49.Text = " "
        lblPack.Text = ""
        lblScheme1.Text = ""
        lblCurRate.Item(19).Text = ""

        ' Focus goes back to the product box so the user can scan or type again straight away.
        TextPrd.Focus()

    End Sub

    ''' <summary>
    ''' Returns True for the diststock values that ask for zero-stock batches to be hidden. Among
    ''' these, only 2, 4, 6 and 8 also add the "quantity &gt; 0" filter in the barcode query below.
    ''' </summary>
    Private Function asShouldHideZeroStockBatchForSaleBarcode() As Boolean
        On Error Resume Next
        Select Case Val(Mytable328.Fields("diststock").Value)
            Case 2, 4, 6, 8, 12, 14
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Takes the party code from the text after the last space, so "CITY TRADERS 105" gives 105.
    ''' With no space, LastIndexOf gives -1, t becomes 0 and the whole string goes through Val.
    ''' Empty input and non-numeric endings both give 0.
    ''' </summary>
    Private Function asGetSalePartyCode(ByRef vl As String) As Integer
        On Error Resume Next
        Dim strr As String = vl
        Dim Partycode As Integer
        Dim t As Integer

        If vl = "" Then
            Return 0
        End If

        t = strr.LastIndexOf(" ") + 1
        Partycode = Val(strr.Substring(t))
        Return Partycode
    End Function

    ''' <summary>
    ''' Pushes the line's rates back to stock when the SALEAUTOUPDATERATE parameter is 1 or more. A
    ''' non-zero TradeRate updates only the trade rate and first needs a Yes from the user.
    ''' Otherwise the MRP from Text43 and the rate from Text8 are sent. Answering No exits before
    ''' the date mask box is reset.
    ''' </summary>
    Public Sub asSaleAutoUpdateWithCreateBatchMenthod(Optional ByVal TradeRate As Double = 0)
        On Error Resume Next
        Dim Mcount As Short
        Dim MsgBoxS As DialogResult
        Dim mRow As DataRow()

        Mcount = 0
        MsgBoxS = Nothing

        mRow = GetParameter2DataTable("fieldname1='SALEAUTOUPDATERATE'", False, 0, False)
        Mcount = mRow.Length
        If Mcount > 0 Then
            If mRow(0).Item("fieldvalue1") >= 1 Then
                If TradeRate <> 0 Then
                    MsgBoxS = MessageBox.Show("Are You Sure To Change Trade Rate?", "Sale Entry", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If MsgBoxS = DialogResult.No Then
                        Exit Sub
                    End If
                End If
                If TradeRate <> 0 Then
                    RateChangeStock(TextPrd.AccessibleDescription, Text13.Text, 0, 0, 0, TradeRate, 0, 0, mRow(0).Item("fieldvalue1"))
                Else
                    RateChangeStock(TextPrd.AccessibleDescription, Text13.Text, Val(Text43.Text), Val(Text8.Text), 0, TradeRate, 0, 0, mRow(0).Item("fieldvalue1"))
                End If
                ' Parameter value 4 also creates a batch. The quantity passed is Text23 plus
                ' Text19.
                If mRow(0).Item("fieldvalue1") = 4 Then ' CreateBatch Menthod
                    asCreateBatch(Val(Text70.Text), Text13.Text, Val(Text43.Text), Val(Text8.Text), Val(Text23.Text) + Val(Text19.Text), Combo10.Text, Combo16.Text, Text6.Text, txtMaskBox(0).Text)
                End If
            End If
        End If

        ' Resets the date mask to its blank pattern and hides it and its label, whether or not any
        ' update ran.
        txtMaskBox(0).Text = "  /    "
        txtMaskBox(0).Visible = False
        LabelShow(24).Visible = False

    End Sub

    ''' <summary>
    ''' Returns True only when a product line was filled. Every early exit leaves the default False.
    ''' </summary>
    Public Function asWorkForBarCode_FOR_BATCH() As Boolean
        On Error Resume Next
        lval = 0
        ' The scanned text is saved before the browse path can overwrite TextPrd.
        Dim BatchRate As String = TextPrd.Text
        If TextPrd.Text <> "" Then
            GoTo SearchBarcode
        End If

' Browse path. It is reached when TextPrd is empty, or from the barcode path when a barcode
' matches more than one batch.
LoopBatchList:
        Dim idplus As Integer = 1
        idplus = Mytable328.Fields("prodselection").Value
        prdLostFocus = False
        Dim SQLSTR As String
        Dim nproductname As String
        Dim nnewcode As Integer
        Dim prblock As Boolean
        Dim rowcount As Short
        Dim ix As Short
        Dim bal As Double
        Dim SpecialRemarks As String
        Dim stopbilling As Integer
        Dim nSelect As Integer
        Dim nUnblock As MsgBoxResult

        nSelect = Sk_ModSelection.asBrowsProduct("SALE", P_ProdForm, TextPrd, Text70, Nothing, Text13, P_PrdCount, 1, True, Trim(Combo17.Text), "SALE", "",
                                      asGetSalePartyCode(TextParty.Text), JK_ProdForm, productFilterCriteria)

        prdLostFocus = True

        ' -1 and 20 end the lookup without filling the line.
        Select Case nSelect
            Case -1, 20
                Exit Function
        End Select

        If PrdBlockCheck(Val(TextPrd.AccessibleDescription)) Then Exit Function

        ' Group-level remarks are shown first. A group with stopbilling above 0 then blocks the
        ' product even when the product itself is not blocked.
        Dim reGrp As Recordset = pms.Db.OpenRecordset("select SpecialRemarks,stopbilling from [group] inner join product on [group].groupname = product.groupname where product.pno1 = " & Val(TextPrd.AccessibleDescription), RecordsetTypeEnum.dbOpenDynaset)
        Dim stopbillingGrp As Integer = 0
        Dim SpecialRemarksGrp As String = ""
        Dim recCont As Integer = 0
        recCont = reGrp.RecordCount
        If recCont > 0 Then
            If reGrp.Fields("specialRemarks").Value <> "" Then
                SpecialRemarksGrp = reGrp.Fields("specialRemarks").Value.ToString().Trim()
            End If
            stopbillingGrp = reGrp.Fields("stopbilling").Value
        End If

        If SpecialRemarksGrp <> "" Then
            MsgBox(SpecialRemarksGrp)
        End If

        If stopbillingGrp > 0 Then
            MsgBox("Billing of This Product Group Has Been Stopped ")
            Exit Function
        End If
        ' Selection result 0 means manual batch choice. The batch browser is shown again whenever
        ' the sold-before-purchase-date check returns 2, and that result also clears the batch
        ' number.
        If nSelect = 0 Then
            If nSelect <> 10 Then
                Do
                    asBatchBrowsing_NET(Me, "SALE", Val(TextPrd.AccessibleDescription), TextPrd, Combo25.Text, Text13, Text23, Text43, Text8, Text42, Nothing, TextPrd, Combo10, Text7, Val(TextParty.AccessibleDescription), Combo16,
                                      dtpara2, frmBatch, Me.txtExpPrint, 0)

                    ' The chosen rate is copied into txtCommon(2) with a Tag of 0.
                    txtCommon(2).Text = Text8.Text
                    txtCommon(2).Tag = 0

                    ix = 0
                    ix = Sk_ModSelection.asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)
                    If ix = 2 Then
                        Text13.Text = ""
                    Else
                        Exit Do
                    End If

                Loop

                Call asSetSalePlan(Me)
                lblScheme1.Text = Text42.Text

                'Multi Rate
                lblCurRate.Item(19).Text = Text8.Text

                '================Purchase Excise AND Its Applicable In Batch=================

                If Text44.Visible = True Then
                    bal = 0

                    ' Purchase excise is looked up only when its box is visible, using the
                    ' product, the batch, the tax plan and the quantity.
                    bal = asGetPurchaseExcise(Val(TextPrd.AccessibleDescription), Text13.Text, Combo10.Text, Val(Text23.Text))

                    Text44.Text = bal
                End If

                '====================================================

                ''================== SELECT HOT INFORMATION OF BATCH==========
                If Mytable328.Fields("hotinfo").Value = True Then
                    DistributionHotInformation(Me, False)
                End If

                Label300.Text = Sk_RateWithTax(Val(Text8.Text), Combo10.Text, Text43.Text)

            End If

        End If

        ' Selection result 10 skips the batch dialog and lets DistributionAutoBatchSelect choose
        ' the batch.
        If nSelect = 10 Then
            DistributionAutoBatchSelect(Me)
        End If

        Return True


' Barcode path. The barcode is matched against stock.bdesc5, with quotes doubled so that a quote
' in the scan cannot break the SQL literal.
SearchBarcode:
        SQLSTR = ""
        SQLSTR = "select a.pno1 as ProductNo,a.pname,a.prdblock,b.*, " & _
                 " c.SpecialRemarks,c.stopbilling " & _
                " from (product a inner join stock b on a.pno1=b.pno1) " & _
                " left join [group] c on a.groupname=c.groupname " & _
                " where b.bdesc5='" & Replace(BatchRate, "'", "''") & "'"

        ' diststock 2, 4, 6 and 8 keep only batches with stock. 3 and 4 sort oldest entry first, 5
        ' and 6 newest entry first, 7 and 8 earliest expiry first. Any other value adds nothing.
        If Mytable328.Fields("diststock").Value = 1 Then
            SQLSTR = SQLSTR
        ElseIf Mytable328.Fields("diststock").Value = 2 Then
            SQLSTR = SQLSTR & " and b.quantity > 0"
        ElseIf Mytable328.Fields("diststock").Value = 3 Then
            SQLSTR = SQLSTR & " order by b.entdate asc"
        ElseIf Mytable328.Fields("diststock").Value = 4 Then

            SQLSTR = SQLSTR & " and b.quantity>0 " & _
                              " order by b.entdate asc"

        ElseIf Mytable328.Fields("diststock").Value = 5 Then
            SQLSTR = SQLSTR & " order by b.entdate desc"
        ElseIf Mytable328.Fields("diststock").Value = 6 Then
            SQLSTR = SQLSTR & " and b.quantity > 0 order by b.entdate desc"
        ElseIf Mytable328.Fields("diststock").Value = 7 Then
            SQLSTR = SQLSTR & " order by b.expdate asc"
        ElseIf Mytable328.Fields("diststock").Value = 8 Then
            SQLSTR = SQLSTR & " and b.quantity > 0 order by b.expdate asc"
        End If

        dtProdBatch = New DataTable
        dtProdBatch.TableName = "Stock"
        dtProdBatch = pmsFillDataTable(SQLSTR, ADOStrcnn)

        rowcount = 0
        rowcount = dtProdBatch.Rows.Count

        ' No match returns False and leaves the scanned text in TextPrd.
        If rowcount = 0 Then
            Exit Function
        End If

        ' Several matching batches cannot be told apart by the barcode, so the user chooses
        ' through the browse path.
        If rowcount > 1 Then

            GoTo LoopBatchList

        End If

        nproductname = dtProdBatch.Rows(0).Item("pname")
        nnewcode = dtProdBatch.Rows(0).Item("pno1")
        prblock = False

        ' Any non-zero prdblock counts as blocked. A DBNull becomes an empty string, which Val
        ' turns into 0.
        prblock = Not (Val(dtProdBatch.Rows(0).Item("prdblock").ToString) = 0)

        SpecialRemarks = ""
        stopbilling = 0

        If dtProdBatch.Rows(0).Item("specialRemarks").ToString <> "" Then
            SpecialRemarks = dtProdBatch.Rows(0).Item("specialRemarks").ToString().Trim()
        End If

        stopbilling = dtProdBatch.Rows(0).Item("stopbilling")

        If SpecialRemarks <> "" Then
            MsgBox(SpecialRemarks)
        End If

        If stopbilling > 0 Then
            MsgBox("Billing of This Product Group Has Been Stopped.")
            Return False
        End If

        bal = 0.0
        bal = dtProdBatch.Rows(0).Item("quantity")

        ' Fractional stock is shown with one decimal, for example 2.5 as "2.5". Whole stock is
        ' shown as is, for example 7 as "7".
        If Int(bal) <> bal Then
            Text7.Text = Format(bal, "########0.0")
        Else
            Text7.Text = bal.ToString
        End If

        Text13.Text = dtProdBatch.Rows(0).Item("batchno")
        Text43.Text = Format(dtProdBatch.Rows(0).Item("mrp"), "########0.00")

        Dim lCol As String = ""

        ' The rate column is named by Combo25 when it is filled in, otherwise by PartyBillingOn
        ' for the current party. Going through Val(ToString) turns a DBNull rate into 0.
        If Trim(Combo25.Text) = "" Then
            lCol = PartyBillingOn(TextParty)
        Else
            lCol = Combo25.Text
        End If

        Text8.Text = DecimalUpto24Num(Val(dtProdBatch.Rows(0).Item(lCol).ToString))

        Text23.Text = "1"
        TextPrd.Tag = nnewcode
        TextPrd.AccessibleDescription = nnewcode
        TextPrd.Text = nproductname
        ' A blocked product can be unblocked here. The call still returns False, so the barcode
        ' has to be scanned again.
        If prblock = True Then
            nUnblock = MsgBox("Billing of This Product is Blocked" & Chr(13) & "Un Block it ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2)
            If nUnblock = MsgBoxResult.Yes Then
                pms.Db.Execute("update product set prdblock = false where pno1 =" & nnewcode)
            End If
            Return False
        End If
        ix = 0
        ix = Sk_ModSelection.asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)
        If ix = 2 Then
            Text13.Text = ""
            Exit Function
        End If

        PartyDetails_TextPrdLostFocus()

        Dim s As String
        ' Without batch-wise tax plans, the tax plan comes from FindRetailTaxTax. With them, the
        ' batch's own saletax is used first, and FindRetailTaxTax only when that is null or empty.
        If BatchWiseTaxPlan = False Then
            s = FindRetailTaxTax(Me, Text5, Text5, Val(TextPrd.AccessibleDescription), txtCommon(5).Text, 0)
        Else
            If Not IsDBNull(dtProdBatch.Rows(0).Item("saletax")) Then
                If dtProdBatch.Rows(0).Item("saletax") <> "" Then
                    s = dtProdBatch.Rows(0).Item("saletax")
                Else
                    s = ""
                End If
            Else
                s = ""
            End If
            If s = "" Then
                s = FindRetailTaxTax(Me, Text5, Text5, Val(TextPrd.AccessibleDescription), txtCommon(5).Text, 0)
            End If
        End If
        Combo10.Text = s

        ' When usepartydetail is above 0, a non-empty party-specific plan overrides the plan
        ' chosen above.
        If Mytable328.Fields("usepartydetail").Value > 0 Then
            s = K_Return_TaxPlan(txtPcode.Text, TextPrd.AccessibleDescription)
            If Len(s) > 0 Then
                Combo10.Text = s
            End If
        End If

        ' The inclusive rate is recalculated only when no sale plan is in effect, that is when the
        ' box is hidden or empty.
        If txtSalePlan.Visible = False Or txtSalePlan.Text = "" Then
            SaleRateInclusiveRateSale(Combo10.Text, Text8, Val(TextPrd.AccessibleDescription), Text13, TextParty, Val(Text43.Text), Val(txtDoInclusiveDiscount.Text), Combo25.Text, 0)
        End If

        ' Dropping the joined product and group columns leaves dtProdBatch with only the stock
        ' table's columns.
        dtProdBatch.Columns.Remove("ProductNo")
        dtProdBatch.Columns.Remove("pname")
        dtProdBatch.Columns.Remove("prdblock")
        dtProdBatch.Columns.Remove("specialremarks")
        dtProdBatch.Columns.Remove("stopbilling")

        ' A BarCodeActive value of -8 moves focus to the quantity box. Any other value runs
        ' KeyCommon with "%+O".
        If (Mytable328.Fields("BarCodeActive").Value = -8) Then
            Text23.Focus()
        Else
            Call KeyCommon("%+O")
        End If

        Return True
    End Function


End Class
