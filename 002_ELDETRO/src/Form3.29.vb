' When the product box on the sale form gets focus, this handler clears the item-entry fields,
' then, if barcode entry is off, gets a product either from the product browser or from a product
' name handed over by the master screen. It then checks the product's group remarks and
' stop-billing flag, runs batch browsing and fills the rate, scheme and excise fields. The product
' code travels in TextPrd.AccessibleDescription and must be set before batch browsing reads it. A
' rejected batch sends control back to Label77 to browse batches again.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop.Access.Dao

Partial Friend Class Form3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its Tag works as a one-shot flag: the value "1" makes the next Enter of TextPrd do nothing
    ''' and clears the flag.
    ''' </summary>
    Public WithEvents dgTopInv As System.Windows.Forms.DataGridView
    Public WithEvents dg As System.Windows.Forms.DataGridView

    Private Sub TextPrd_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles TextPrd.Enter
        On Error GoTo L0
        ' This replaces the handler set on the line above, so a failing statement is skipped and
        ' execution goes on with the next one.
        On Error Resume Next
        Dim rs As Recordset
        If dgTopInv.Tag = "1" Then
            dgTopInv.Tag = ""
            Exit Sub
        End If
        pnlLoading.Visible = False
        ' In modify mode a product that is already filled in is kept, so its item fields stay as
        ' they are.
        If Command2.Text = "&Modify" And TextPrd.Text.Trim() <> "" Then
            Exit Sub
        End If
        ' Clears the previous line's item values so they cannot carry over to the next product.
        Text13.Text = "" 'BATCH
        Text43.Text = "" 'ASKING RATE WITHOUT TAX 
        Text22.Text = "" 'SCHEME
        Text8.Text = "" 'ASKING RATE WITH TAX
        Text23.Text = "" 'QTY
        Text19.Text = "" 'ADDITIONAL QTY
        Text32.Text = "" 'VAT RATE
        Text15.Text = "" 'TOTAL DESC
        Text28.Text = "" 'LESS VAT RATE
        Text1.Text = "" 'CHAPTERNO
        Text222.Text = "" 'MAIN UNIT Silver
        Text223.Text = "" 'SUB UNIT Silver
        Text224.Text = "" 'PACKING STAX Silver
        Text225.Text = "" 'SECONDARY UNIT Silver
        Text45.Text = "" 'PTR
        Text42.Text = "" 'SR SCHEME
        Text28.Text = "" 'MRP
        Text41.Text = "" 'TO QTY
        Label300.Text = "" 'BASIC RATE
        txtDiscCommon.Item(4).Text = "" 'ITEM DISC 1
        txtDiscCommon.Item(5).Text = "" 'ITEM DISC 2
        txtDiscCommon.Item(6).Text = "" 'ITEM DISC 3
        txtDiscCommon.Item(7).Text = "" 'BILL DISC 1
        Text35.Text = "" ' %SCHEME
        Text51.Text = "" 'DYA NO
        Text16.Text = "" ' ITEM DISC
        Text17.Text = "" 'DIS %
        Text9.Text = "" 'FREE QTY
        txtExpPrint.Text = ""
        lblOrderQty.Text = ""
        ' The multi-unit quantity and its row 2 cells are cleared only when a quantity was
        ' entered.
        If PmsUCMultiUnit1.txtQty.Text <> "" Then
            PmsUCMultiUnit1.txtQty.Text = ""
            PmsUCMultiUnit1.dg.Rows(2).Cells(1).Value = ""
            PmsUCMultiUnit1.dg.Rows(2).Cells(2).Value = ""
        End If

        PmsUCMultiUnit1.Visible = False

        ' A positive lval only selects the product text and leaves.
        If lval > 0 Then
            TextPrd.SelectAll()
            Exit Sub
        End If
        Dim b As Integer
        Dim X2 As Integer
        Dim p As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(40)
        Dim CJ, C1 As Short
        TextPrd.SelectAll()
        CJ = 0
        C1 = 0
        ' Command18 follows whatever enabled state Command2 has.
        If (Command2.Enabled) Then Command18.Enabled = True Else Command18.Enabled = False
        PmsSaleQuantityF2F3.Visible = False
        If Check8.Checked = False And Mytable328.Fields("BarCodeActive").Value = 0 Then     'this is code entry if chk box is not checked then from here we lift the item.
            If NewProductNameFromMasterCalling = "" Then
                ' While Check8 stays checked, a later Enter skips this branch.
                Check8.Checked = True

                dmChangeFrmCaption(Me, IIf(Command2.Text = "&Accept", "Sale Entry", "Sale Edit"), "INV NO", " " & Text5.Text, TextParty.Text)
                TextPrd.Text = ""
                TextPrd.AccessibleDescription = ""
                Dim lCount As Integer
                ' The browser writes the product name into TextPrd and the code into its
                ' AccessibleDescription. It returns -1 or 20 to abort, 0 to continue with batch
                ' browsing, and 10 to pick a batch automatically below.
                X2 = Sk_ModSelection.asBrowsProduct("SALE", P_ProdForm, TextPrd, Text70, Nothing, Text13, P_PrdCount, 1, True, Combo17.Text.Trim, "SALE", "", asGetSalePartyCode((TextParty.Text)), JK_ProdForm, productFilterCriteria)
                If X2 = -1 Or X2 = 20 Then Exit Sub
                If PrdBlockCheck(Val(TextPrd.AccessibleDescription)) Then Exit Sub
                ' The query runs only when a code was chosen. Otherwise rs stays Nothing, lCount
                ' stays 0, and neither the remark nor the stop-billing check fires.
                If TextPrd.AccessibleDescription <> "" Then rs = Db.OpenRecordset("select SpecialRemarks,stopbilling from [group] inner join product on [group].groupname = product.groupname where product.pno1 = " & Val(TextPrd.AccessibleDescription))
                Dim X As String = ""
                Dim Y As Integer = 0
                lCount = 0
                If Not rs Is Nothing Then lCount = rs.RecordCount
                If lCount > 0 Then
                    If rs.Fields("specialRemarks").Value.ToString <> "" Then
                        X = rs.Fields("specialRemarks").Value.ToString.Trim
                    End If
                    Y = rs.Fields("stopbilling").Value
                End If
                If X <> "" Then MsgBox(X)
                ' A stopbilling value above 0 on the product's group ends entry before any batch
                ' is picked.
                If Y > 0 Then
                    MsgBox("Billing of This Product Group Has Been Stopped ")
                    Exit Sub
                End If
            Else
                X2 = 0
            End If

            If X2 = 0 Then
                ' The product passed from the master screen is copied in, and both globals are
                ' reset so the handoff is used only once.
                If NewProductNameFromMasterCalling <> "" Then
                    TextPrd.Text = NewProductNameFromMasterCalling
                    TextPrd.AccessibleDescription = NewProductCodeFromMasterCalling
                    Text70.Text = NewProductCodeFromMasterCalling.ToString
                    NewProductNameFromMasterCalling = ""
                    NewProductCodeFromMasterCalling = 0
                    b = 0
                    isProductFromMaster = 1
                    SK_Strvalidate(TextPrd, Text70, "pno1", "pname", "product", G_Con, "")
                End If
' This is the retry point when a batch is rejected further down.
Label77:
                If X2 = 0 Then
                    TextPrd.Focus()
                    TextPrd.SelectAll()
                Else
                    txtFakeFocus.Focus()
                End If

                ' Batch browsing fills the batch, quantity, rates and scheme fields from the
                ' product code.
                If TextPrd.AccessibleDescription <> "" Then
                    Sk_Mod_Req_Globalfunction.asBatchBrowsing_NET(Me, "SALE", Val(TextPrd.AccessibleDescription), TextPrd, Combo25.Text, Text13, Text23, Text43, Text8, Text42, Nothing, TextPrd, Combo10, Text7, CInt(TextParty.AccessibleDescription), Combo16, dtpara2, frmBatch, txtExpPrint, 0)
                End If

                txtCommon.Item(2).Text = Text8.Text : txtCommon.Item(2).Tag = 0

                CJ = 0
                ' A result of 2 clears the batch and jumps back to Label77. Batch browsing then
                ' repeats until a batch gives a different result.
                CJ = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)
                If CJ = 2 Then
                    Text13.Text = ""
                    GoTo Label77
                End If

                PartyDetails_TextPrdLostFocus()
                asSetSalePlan(Me)

                ' Marks this pass as done. X2 can be 10 only when the browser returned 10 and the
                ' block above was skipped; for example, a return of 10 goes straight to the
                ' automatic batch selection.
                X2 = 1
                lblScheme1.Text = Text42.Text

                If Text44.Visible = True Then
                    ' Excise is looked up only while its field is visible, using the product code,
                    ' batch, Combo10 and quantity.
                    Text44.Text = asGetPurchaseExcise(Val(TextPrd.AccessibleDescription), Text13.Text, Combo10.Text, Val(Text23.Text))
                End If
                If Mytable328.Fields("hotinfo").Value = True Then
                    DistributionHotInformation(Me, False)
                End If
                Label300.Text = Sk_RateWithTax(Val(Text8.Text), Combo10.Text, Text43.Text)
            End If
            If X2 = 10 Then DistributionAutoBatchSelect(Me)
            CheckPrBth = 1
        ElseIf Mytable328.Fields("BarCodeActive").Value <> 0 Then
            NewProductNameFromMasterCalling = ""
            NewProductCodeFromMasterCalling = 0
        End If

        ' The customer-info timer starts if any one of the three settings is above zero.
        If Val(ShowCustomerInfo(0)) > 0 Or Val(ShowCustomerInfo(1)) > 0 Or Val(ShowCustomerInfo(2)) > 0 Then
            tmrLifting.Start()
        End If
        Exit Sub
L0:
        Resume Next
    End Sub

End Class
