' Copies the settings on the Sk_FrmParaNew form into the Parameter table, then calls
' WriteParameter2New and WriteParameter2New_Net. writeParameterNew opens its own ADO connection
' from ADOStrcnn and loads the whole table into a static recordset. It adds a row when the table
' is empty and otherwise edits the first row. Each control becomes one field: check boxes become
' 1/0 or True/False, combo captions are matched against fixed upper-case phrases to pick a numeric
' code, number boxes go through Val, and blank text boxes become DBNull. Errors are suppressed, so
' a failing step is skipped silently and the later steps, including both follow-up calls, still
' run.
Option Strict Off
Option Explicit On

Partial Module SK_ModParaNew
    ''' <summary>
    ''' Saves the form state to Parameter in one pass and reports nothing back to the caller.
    ''' Sk_FrmParaNew should already be loaded with its controls filled, because each value is read
    ''' straight from a control at the moment of saving.
    ''' </summary>
    Public Sub writeParameterNew()
        ' With errors resumed, a failed open, a mistyped field name or a value the column rejects
        ' skips only that one statement. For example, if MyCon7.Open fails, the recordset calls
        ' and field writes then fail one after another and nothing is saved, yet
        ' WriteParameter2New and WriteParameter2New_Net still run.
        On Error Resume Next

        ' RsCount records whether the table was empty when it was read. It decides both the AddNew
        ' before the writes and the choice of Update or UpdateBatch after them, so it must not
        ' change between those two points.
        Dim RsCount As Integer
        Dim MyCon7 As ADODB.Connection
        Dim myRs7 As ADODB.Recordset
        ' Holds the code picked from CmbMultiDiscount. As a fresh Integer it starts at 0, and it
        ' stays 0 when the caption matches none of the four phrases.
        Dim MultiDisActivate As Integer
        Dim sqlStr7 As String = ""
        ' Sk_FrmParaNew is reached through its default instance, so the values come from the
        ' instance of that form the program has open. The With block spans the whole save,
        ' including closing the recordset and the connection.
        With Sk_FrmParaNew

            ' A new connection and recordset are created on each call and closed before the method
            ' ends, so nothing is held open between saves.
            MyCon7 = New ADODB.Connection
            myRs7 = New ADODB.Recordset
            ' ADOStrcnn is a connection string kept elsewhere in the program. This method uses it
            ' to open and close a private connection rather than borrowing one that is already
            ' open.
            MyCon7.Open(ADOStrcnn)
            sqlStr7 = "Select * From Parameter"
            ' Cursor type 3 is adOpenStatic and lock type 2 is adLockPessimistic. The static
            ' cursor makes RecordCount return the real number of rows rather than -1, and the
            ' empty-table test below depends on that.
            myRs7.Open(sqlStr7, MyCon7, 3, 2)
            RsCount = myRs7.RecordCount
            ' Parameter is treated as a one-row table. With no rows, a blank record is added;
            ' otherwise the writes go to the current record, which after opening is the first row,
            ' and any further rows are left untouched.
            If RsCount = 0 Then
                myRs7.AddNew()
            End If


            ' UCase makes the match ignore case, but the phrase must otherwise be exact, including
            ' the two spaces before DECIMAL. For example, '4 digit after  decimal' stores 4, while
            ' a caption with one space, an empty box or any other text falls through to 2.
            If UCase(.CmbDecimalUpTo.Text) = "3 DIGIT AFTER  DECIMAL" Then
                myRs7.Fields("decimalupto").Value = 3
            Else
                If UCase(.CmbDecimalUpTo.Text) = "4 DIGIT AFTER  DECIMAL" Then
                    myRs7.Fields("decimalupto").Value = 4
                Else
                    If UCase(.CmbDecimalUpTo.Text) = "5 DIGIT AFTER  DECIMAL" Then
                        myRs7.Fields("decimalupto").Value = 5
                    Else
                        If UCase(.CmbDecimalUpTo.Text) = "6 DIGIT AFTER  DECIMAL" Then
                            myRs7.Fields("decimalupto").Value = 6
                        Else

                            ' The fallback also covers an explicit two-digit choice, so 2 is
                            ' stored both for that caption and for any text not listed above.
                            myRs7.Fields("decimalupto").Value = 2
                        End If
                    End If
                End If
            End If
            ' Check boxes are written in two styles here: the integers 1/0 for DisplayInfoBar,
            ' AdjustLock, Usepartydetail, LockInvNo and a few others, and the Booleans True/False
            ' for most of the rest. Each column keeps the style it is given below.
            If .ChkDisplayInfoBar.Checked = True Then
                myRs7.Fields("DisplayInfoBar").Value = 1
            Else
                myRs7.Fields("DisplayInfoBar").Value = 0
            End If


            ' Maps the discount caption to a code: 'NO ACTIVATION' is 0, and 'USE 2/3/4 DISCOUNT'
            ' give 2, 3 and 4. An unmatched caption leaves MultiDisActivate at its starting 0, so
            ' it saves the same as no activation.
            If UCase(.CmbMultiDiscount.Text) = "NO ACTIVATION" Then
                MultiDisActivate = 0
            Else
                If UCase(.CmbMultiDiscount.Text) = "USE 2 DISCOUNT" Then
                    MultiDisActivate = 2
                Else
                    If UCase(.CmbMultiDiscount.Text) = "USE 3 DISCOUNT" Then
                        MultiDisActivate = 3
                    Else
                        If UCase(.CmbMultiDiscount.Text) = "USE 4 DISCOUNT" Then
                            MultiDisActivate = 4
                        End If
                    End If
                End If
            End If
            ' Val(MultiDisActivate.ToString) turns the Integer into text and back into a Double,
            ' so 3 is stored as 3. The round trip does not change the value.
            myRs7.Fields("multidiscount").Value = Val(MultiDisActivate.ToString)

            If .ChkAdJustLock.Checked = True Then
                myRs7.Fields("AdjustLock").Value = 1
            Else
                myRs7.Fields("AdjustLock").Value = 0
            End If

            ' comboascdsc, defaultmboxcancel and Invoiceformatselection are plain Boolean copies
            ' of their check boxes; nothing else on the form affects them.
            If .Chkcomboascdec.Checked = True Then
                myRs7.Fields("comboascdsc").Value = True
            Else
                myRs7.Fields("comboascdsc").Value = False
            End If

            If .Chkdefaultmboxcancel.Checked = True Then
                myRs7.Fields("defaultmboxcancel").Value = True
            Else
                myRs7.Fields("defaultmboxcancel").Value = False
            End If
            If .ChkInvoiceFormatSelection.Checked = True Then
                myRs7.Fields("Invoiceformatselection").Value = True
            Else
                myRs7.Fields("Invoiceformatselection").Value = False
            End If

            ' The check box _ChkPartyPrintName_3 drives AdjustCheck. The other indexed
            ' _ChkPartyPrintName_ controls feed unrelated fields (index 0 Partyprintname, 2
            ' ShowKot, 4 AllowBkDateInvoice), so match them by index and not by the shared name.
            If ._ChkPartyPrintName_3.Checked = True Then
                myRs7.Fields("AdjustCheck").Value = True
            Else
                myRs7.Fields("AdjustCheck").Value = False
            End If
            If .chknegativebilling.Checked = True Then
                myRs7.Fields("negativebilling").Value = True
            Else
                myRs7.Fields("negativebilling").Value = False
            End If
            ' Text settings are trimmed, and a blank result is stored as DBNull rather than an
            ' empty string. A box that holds only spaces therefore clears the column.
            If .TxBatchtoPrint.Text.Trim <> "" Then
                myRs7.Fields("BatchtoPrint").Value = .TxBatchtoPrint.Text.Trim
            Else
                myRs7.Fields("BatchtoPrint").Value = DBNull.Value
            End If
            If .txtBatchPname.Text.Trim <> "" Then
                myRs7.Fields("batchprintname").Value = .txtBatchPname.Text.Trim
            Else
                myRs7.Fields("batchprintname").Value = DBNull.Value
            End If
            ' Val reads the leading number in the text and stops at the first character it cannot
            ' parse. '30 days' stores 30, and 'abc' or an empty box stores 0, so a bad entry
            ' becomes 0 instead of raising an error.
            myRs7.Fields("poutstandingdays").Value = Val(.txtOSDays.Text)
            If .ChkUsePartydetail.Checked = True Then
                myRs7.Fields("Usepartydetail").Value = 1
            Else
                myRs7.Fields("Usepartydetail").Value = 0
            End If
            ' ShowProdQty is the one check box here that stores 2 when ticked, rather than 1 or
            ' True. When unticked it stores 0.
            If .ChkShowProdQty.Checked = True Then
                myRs7.Fields("ShowProdQty").Value = 2
            Else
                myRs7.Fields("ShowProdQty").Value = 0
            End If
            If .Chkmasterlock.Checked = True Then
                myRs7.Fields("masterlock").Value = True
            Else
                myRs7.Fields("masterlock").Value = False
            End If
            ' Opening and closing stock values go through Val, which always uses a period as the
            ' decimal separator whatever the regional settings are. '1250.75' stores 1250.75, and
            ' '1250,75' stores 1250.
            myRs7.Fields("opstockvalue").Value = Val(.txtOpStVal.Text)
            myRs7.Fields("clstockvalue").Value = Val(.txtClStVal.Text)
            ' godown and Godnegative are written independently, so Godnegative is saved as ticked
            ' even when godown is off.
            If .ChkGodown.Checked = True Then
                myRs7.Fields("godown").Value = True
            Else
                myRs7.Fields("godown").Value = False
            End If
            If .ChkGodNegative.Checked = True Then
                myRs7.Fields("Godnegative").Value = True
            Else
                myRs7.Fields("Godnegative").Value = False
            End If
            ' The stopon* flags from here to stoponpartyaddress are each a direct True/False copy
            ' of one check box and do not depend on one another.
            If .chkCcredit.Checked = True Then
                myRs7.Fields("stoponcashcredit").Value = True
            Else
                myRs7.Fields("stoponcashcredit").Value = False
            End If
            ' Only the caption 'ACTIVATE CASH', in any case, sets DefaultCashcredit to True. Any
            ' other choice, including an empty combo, stores False.
            If UCase(.CmbDefaultCashcredit.Text) = "ACTIVATE CASH" Then
                myRs7.Fields("DefaultCashcredit").Value = True
            Else
                myRs7.Fields("DefaultCashcredit").Value = False
            End If
            If .chkMstTax.Checked = True Then
                myRs7.Fields("stoponmastertax").Value = True
            Else
                myRs7.Fields("stoponmastertax").Value = False
            End If
            If .chkSBatch.Checked = True Then
                myRs7.Fields("salestoponbatch").Value = True
            Else
                myRs7.Fields("salestoponbatch").Value = False
            End If
            If .chkRate.Checked = True Then
                myRs7.Fields("stoponrate").Value = True
            Else
                myRs7.Fields("stoponrate").Value = False
            End If
            If .chkFree.Checked = True Then
                myRs7.Fields("stoponfree").Value = True
            Else
                myRs7.Fields("stoponfree").Value = False
            End If
            If .chkReplace.Checked = True Then
                myRs7.Fields("stoponreplace").Value = True
            Else
                myRs7.Fields("stoponreplace").Value = False
            End If
            If .chkstopontax.Checked = True Then
                myRs7.Fields("stopontax").Value = True
            Else
                myRs7.Fields("stopontax").Value = False
            End If
            If .ChkStopOnbillingon.Checked = True Then
                myRs7.Fields("stoponbillingon").Value = True
            Else
                myRs7.Fields("stoponbillingon").Value = False
            End If
            If .ChkStoponPartyAdd.Checked = True Then
                myRs7.Fields("stoponpartyaddress").Value = True
            Else
                myRs7.Fields("stoponpartyaddress").Value = False
            End If
            ' LockInvNo and MrpChangeOnScheme use the 1/0 style, unlike the Boolean flags around
            ' them.
            If .ChkLockInvNo.Checked = True Then
                myRs7.Fields("LockInvNo").Value = 1
            Else
                myRs7.Fields("LockInvNo").Value = 0
            End If
            If .ChkMrpChangeOnScheme.Checked = True Then
                myRs7.Fields("MrpChangeOnScheme").Value = 1
            Else
                myRs7.Fields("MrpChangeOnScheme").Value = 0
            End If
            If .Chkfreecalculationinfraction.Checked = True Then
                myRs7.Fields("freecalculationinfraction").Value = True
            Else
                myRs7.Fields("freecalculationinfraction").Value = False
            End If
            ' Index 4 of the _ChkPartyPrintName_ controls is the one that sets AllowBkDateInvoice.
            If ._ChkPartyPrintName_4.Checked = True Then
                myRs7.Fields("AllowBkDateInvoice").Value = True
            Else
                myRs7.Fields("AllowBkDateInvoice").Value = False
            End If
            ' 'SCHEME FROM PRODUCT' stores 2 and anything else stores 1, so no stored value means
            ' that nothing was selected.
            If UCase(.cmbAutoSchemeSale.Text) = "SCHEME FROM PRODUCT" Then
                myRs7.Fields("autoschemesalefrom").Value = 2
            Else
                myRs7.Fields("autoschemesalefrom").Value = 1
            End If

            ' LockSaleDiscount is 1/0, while the LockSaleRate combo further down uses the codes 3,
            ' 2 and 0.
            If .ChkLockSaleDiscount.Checked = True Then
                myRs7.Fields("LockSaleDiscount").Value = 1
            Else
                myRs7.Fields("LockSaleDiscount").Value = 0
            End If
            ' minimummargin takes the numeric start of txtMinMargin. For example, '12.5%' gives
            ' 12.5, and an empty box gives 0.
            myRs7.Fields("minimummargin").Value = Val(.txtMinMargin.Text)
            If .txtMarginMsg.Text.Trim <> "" Then
                myRs7.Fields("marginmessage").Value = .txtMarginMsg.Text.Trim
            Else
                myRs7.Fields("marginmessage").Value = DBNull.Value
            End If

            ' Rounding codes are 2 for upper, 1 for standard and 0 for anything else. The same
            ' captions and codes are used again for Roundedvaluepur further down.
            If UCase(.cmbRndVal.Text) = "UPPER VALUE ROUNDED" Then
                myRs7.Fields("roundedvalue").Value = 2
            Else
                If UCase(.cmbRndVal.Text) = "STANDARD ROUNDED" Then
                    myRs7.Fields("roundedvalue").Value = 1
                Else
                    myRs7.Fields("roundedvalue").Value = 0
                End If
            End If
            ' These two combos are read with Val, so only a number at the start of the caption is
            ' stored. A caption that begins with letters stores 0.
            myRs7.Fields("saleshowpurchaserate").Value = Val(.cmbSshPurRate.Text)
            myRs7.Fields("saleshownetrate").Value = Val(.cmbSshNetRate.Text)
            ' Profit-control codes are 4, 5 and 6 for the three named captions and 1 for any other
            ' text. This method never writes 2 or 3.
            If UCase(.cmbSpftCtrl.Text) = "NOT SHOW PROFIT MARGIN" Then
                myRs7.Fields("saleprofitcontrol").Value = 4
            Else
                If UCase(.cmbSpftCtrl.Text) = "SHOW PROFIT MARGIN FOR ADMIN" Then
                    myRs7.Fields("saleprofitcontrol").Value = 5
                Else
                    If UCase(.cmbSpftCtrl.Text) = "ALERT MESSAGE SHOW" Then
                        myRs7.Fields("saleprofitcontrol").Value = 6
                    Else

                        myRs7.Fields("saleprofitcontrol").Value = 1
                    End If
                End If
            End If
            ' salespersonshow and SaleDefPcode are free-typed numbers. Input that is not numeric
            ' is saved as 0 with no warning.
            myRs7.Fields("salespersonshow").Value = Val(.Txtshowsaleperson.Text)
            myRs7.Fields("SaleDefPcode").Value = Val(.TxtSaleDefPcode.Text)
            If .chkShSMargin.Checked = True Then
                myRs7.Fields("showsalemargin").Value = True
            Else
                myRs7.Fields("showsalemargin").Value = False
            End If
            ' barcodeactive and billseriessize also come from Val, so typing '1' stores 1 and
            ' leaving the box blank stores 0.
            myRs7.Fields("barcodeactive").Value = Val(.txtbarcodeactive.Text)
            myRs7.Fields("billseriessize").Value = Val(.txtbillseriessize.Text)
            If .ChkSetfocusoninvno.Checked = True Then
                myRs7.Fields("Setfocusoninvno").Value = True
            Else
                myRs7.Fields("Setfocusoninvno").Value = False
            End If
            ' showcurrentbal is 1 for the CTRL+W caption, -1 for 'SHOW CURRENT BALANCE' and 0
            ' otherwise. The comparisons are exact equality, so the longer caption that starts
            ' with the same words cannot match the shorter one.
            If UCase(.CmbCurrentbal.Text) = "SHOW CURRENT BALANCE IF USER PRESS CTRL+W" Then
                myRs7.Fields("showcurrentbal").Value = 1
            Else
                If UCase(.CmbCurrentbal.Text) = "SHOW CURRENT BALANCE" Then
                    myRs7.Fields("showcurrentbal").Value = -1
                Else
                    myRs7.Fields("showcurrentbal").Value = 0
                End If

            End If
            ' Credit-limit codes are 6, 3 and 2 for the three named captions, with 1 as the
            ' fallback. This method never produces 4 or 5.
            If UCase(._cmbDistLock_0.Text) = "CREDIT LIMIT CHECKING WITH SALE" Then
                myRs7.Fields("DistLock").Value = 6
            Else
                If UCase(._cmbDistLock_0.Text) = "AFTER MESSAGE TO LOCKED CREDIT LIMIT OF PARTY" Then
                    myRs7.Fields("DistLock").Value = 3

                Else
                    If UCase(._cmbDistLock_0.Text) = "ALERT MESSAGE TO CREDIT LIMIT OF PARTY" Then
                        myRs7.Fields("DistLock").Value = 2
                    Else
                        myRs7.Fields("DistLock").Value = 1
                    End If
                End If
            End If
            ' Bookno is the numeric start of TxtBookNo. A book number typed with letters in front
            ' is saved as 0.
            myRs7.Fields("Bookno").Value = Val(.TxtBookNo.Text)
            If .ChkSalesextrafield.Checked = True Then
                myRs7.Fields("salesextrafield").Value = True
            Else
                myRs7.Fields("salesextrafield").Value = False
            End If
            If .chkstoponsaleaddress.Checked = True Then
                myRs7.Fields("stoponsaleaddress").Value = True
            Else
                myRs7.Fields("stoponsaleaddress").Value = False
            End If
            If .ChkmessageboxonschemeRNI.Checked = True Then
                myRs7.Fields("msgboxonschemerni").Value = True
            Else
                myRs7.Fields("msgboxonschemerni").Value = False
            End If
            If ._ChkPartyPrintName_2.Checked = True Then
                myRs7.Fields("ShowKot").Value = True
            Else
                myRs7.Fields("ShowKot").Value = False
            End If
            ' LockSaleRate gets 3 or 2 for the two lock captions and 0 otherwise. Unlike the
            ' nearby combos, the fallback here is 0 rather than 1.
            If UCase(._cmbDistLock_3.Text) = "LOCK SALE RATE WITH MANAGER/OPERATOR" Then
                myRs7.Fields("LockSaleRate").Value = 3
            Else
                If UCase(._cmbDistLock_3.Text) = "IN CASE OF MODIFY LOCK SALE RATE" Then
                    myRs7.Fields("LockSaleRate").Value = 2

                Else
                    myRs7.Fields("LockSaleRate").Value = 0
                End If
            End If
            ' stoponorderqty and stoponmaster are written after the sales combos, but like the
            ' other stopon* flags they take only their own check box.
            If .chkOrderQty.Checked = True Then
                myRs7.Fields("stoponorderqty").Value = True
            Else
                myRs7.Fields("stoponorderqty").Value = False
            End If
            If .chkMaster.Checked = True Then
                myRs7.Fields("stoponmaster").Value = True
            Else
                myRs7.Fields("stoponmaster").Value = False
            End If
            If .ChkStoponRsDisinsale.Checked = True Then
                myRs7.Fields("Stoponrsdisinsale").Value = True
            Else
                myRs7.Fields("Stoponrsdisinsale").Value = False
            End If
            If .chkSautoShQtyF2.Checked = True Then
                myRs7.Fields("saleautoshowqtyf2").Value = True
            Else
                myRs7.Fields("saleautoshowqtyf2").Value = False
            End If
            If .chkShSPurDetail.Checked = True Then
                myRs7.Fields("showsalepurchasedetail").Value = True
            Else
                myRs7.Fields("showsalepurchasedetail").Value = False
            End If
            If .ChkStoponBatchToPrint.Checked = True Then
                myRs7.Fields("stoponbatchtoprint").Value = True
            Else
                myRs7.Fields("stoponbatchtoprint").Value = False
            End If
            ' Batch-display captions map to DistStock codes 0, 2 to 8 and 11 to 14, with 1 as the
            ' fallback for unknown text, so 9 and 10 are never written. The caption is not trimmed
            ' here, so trailing spaces in the combo text send it to the fallback.
            If UCase(.cmbDistStock.Text) = "SHOW ONLY STOCK BATCH" Then
                myRs7.Fields("DistStock").Value = 2
            Else
                If UCase(.cmbDistStock.Text) = "SHOW ALL BATCH WITH ALL STOCK FIELDS" Then
                    myRs7.Fields("DistStock").Value = 0
                Else
                    If UCase(.cmbDistStock.Text) = "SHOW ALL BATCH WITH ENTDATE ASC" Then
                        myRs7.Fields("DistStock").Value = 3
                    Else
                        If UCase(.cmbDistStock.Text) = "SHOW ONLY STOCK BATCH WITH ENTDATE ASC" Then
                            myRs7.Fields("DistStock").Value = 4
                        Else
                            If UCase(.cmbDistStock.Text) = "SHOW ALL BATCH WITH ENTDATE DESC" Then
                                myRs7.Fields("DistStock").Value = 5
                            Else
                                If UCase(.cmbDistStock.Text) = "SHOW ONLY STOCK BATCH WITH ENTDATE DESC" Then
                                    myRs7.Fields("DistStock").Value = 6
                                Else
                                    If UCase(.cmbDistStock.Text) = "SHOW ALL BATCH WITH EXPDATE ASC" Then
                                        myRs7.Fields("DistStock").Value = 7
                                    Else
                                        If UCase(.cmbDistStock.Text) = "SHOW ONLY STOCK BATCH WITH EXPDATE ASC" Then
                                            myRs7.Fields("DistStock").Value = 8
                                        Else
                                            If UCase(.cmbDistStock.Text) = "SHOW ALL BATCH WISE ASC ORDER" Then
                                                myRs7.Fields("DistStock").Value = 11
                                            Else
                                                If UCase(.cmbDistStock.Text) = "SHOW ONLY STOCK BATCH WISE ASC ORDER" Then
                                                    myRs7.Fields("DistStock").Value = 12
                                                Else
                                                    If UCase(.cmbDistStock.Text) = "SHOW ALL WITHOUT EXPIRY BATCH" Then
                                                        myRs7.Fields("DistStock").Value = 13
                                                    Else
                                                        If UCase(.cmbDistStock.Text) = "SHOW POSITIVE STOCK WITHOUT EXPIRY" Then
                                                            myRs7.Fields("DistStock").Value = 14
                                                        Else

                                                            ' Used for any caption not in the list, such as an
                                                            ' empty combo, so a cleared selection is saved as 1
                                                            ' rather than left unchanged.
                                                            myRs7.Fields("DistStock").Value = 1
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' From hotinfo through vvisalefalsescheme, each field is a plain True/False copy of
            ' one check box.
            If .chkHotInfo.Checked = True Then
                myRs7.Fields("hotinfo").Value = True
            Else
                myRs7.Fields("hotinfo").Value = False
            End If
            If .chkVPurDis.Checked = True Then
                myRs7.Fields("vvipurchasediscount").Value = True
            Else
                myRs7.Fields("vvipurchasediscount").Value = False
            End If
            If .chkVSaleNet.Checked = True Then
                myRs7.Fields("vvisalenet").Value = True
            Else
                myRs7.Fields("vvisalenet").Value = False
            End If
            If .chkVScheme.Checked = True Then
                myRs7.Fields("vvischeme").Value = True
            Else
                myRs7.Fields("vvischeme").Value = False
            End If
            If .chkVMarginPer.Checked = True Then
                myRs7.Fields("vvimargininper").Value = True
            Else
                myRs7.Fields("vvimargininper").Value = False
            End If
            If .chkVPurNet.Checked = True Then
                myRs7.Fields("vvipurchasenet").Value = True
            Else
                myRs7.Fields("vvipurchasenet").Value = False
            End If
            If .ChkVPurrate.Checked = True Then
                myRs7.Fields("vvipurchaserate").Value = True
            Else
                myRs7.Fields("vvipurchaserate").Value = False
            End If
            ' Chkdiffmarginamount feeds vvimarginamount, and chkDiffMrpTrade feeds
            ' vvidiffmrptotrade. These control names do not follow the chkV pattern of their
            ' neighbours, so find them by field name when editing.
            If .Chkdiffmarginamount.Checked = True Then
                myRs7.Fields("vvimarginamount").Value = True
            Else
                myRs7.Fields("vvimarginamount").Value = False
            End If
            If .chkDiffMrpTrade.Checked = True Then
                myRs7.Fields("vvidiffmrptotrade").Value = True
            Else
                myRs7.Fields("vvidiffmrptotrade").Value = False
            End If
            If .chkVDiffSalePur.Checked = True Then
                myRs7.Fields("vvidiffsaletopurchase").Value = True
            Else
                myRs7.Fields("vvidiffsaletopurchase").Value = False
            End If
            If .chkVDiffMrpSale.Checked = True Then
                myRs7.Fields("vvidiffmrptosale").Value = True
            Else
                myRs7.Fields("vvidiffmrptosale").Value = False
            End If
            If .chkVDiffTradeSale.Checked = True Then
                myRs7.Fields("vvidifftradetosale").Value = True
            Else
                myRs7.Fields("vvidifftradetosale").Value = False
            End If
            If .chkDifSaleNetPurNet.Checked = True Then
                myRs7.Fields("vvidiffsalenettopurchasenet").Value = True
            Else
                myRs7.Fields("vvidiffsalenettopurchasenet").Value = False
            End If
            If .chkVPurNetDis.Checked = True Then
                myRs7.Fields("vvipurchasenetdis").Value = True
            Else
                myRs7.Fields("vvipurchasenetdis").Value = False
            End If
            If .chkvvisalefalsescheme.Checked = True Then
                myRs7.Fields("vvisalefalsescheme").Value = True
            Else
                myRs7.Fields("vvisalefalsescheme").Value = False
            End If
            ' appautoconversion is written as 1/0, while the other App* flags below use
            ' True/False.
            If .ChkAppAutoConversion.Checked = True Then
                myRs7.Fields("appautoconversion").Value = 1
            Else
                myRs7.Fields("appautoconversion").Value = 0
            End If
            ' AppBatchChar is stored trimmed, so leading or trailing spaces typed into
            ' TxtAppBatchChar are not kept, and an all-space entry becomes DBNull.
            If .TxtAppBatchChar.Text.Trim <> "" Then
                myRs7.Fields("AppBatchChar").Value = .TxtAppBatchChar.Text.Trim
            Else
                myRs7.Fields("AppBatchChar").Value = DBNull.Value
            End If
            If .ChkAppDefBillSlip.Checked = True Then
                myRs7.Fields("Appdefbillslip").Value = True
            Else
                myRs7.Fields("Appdefbillslip").Value = False
            End If
            If .ChkStopOnAppbillSlip.Checked = True Then
                myRs7.Fields("StoponAppbillSlip").Value = True
            Else
                myRs7.Fields("StoponAppbillSlip").Value = False
            End If
            If .ChkAppShowBillSlipOption.Checked = True Then
                myRs7.Fields("AppShowbillslipoption").Value = True
            Else
                myRs7.Fields("AppShowbillslipoption").Value = False
            End If
            If .ChkAppBillSlipDeleteafterconv.Checked = True Then
                myRs7.Fields("AppBillSlipDeleteafterconv").Value = True
            Else
                myRs7.Fields("AppBillSlipDeleteafterconv").Value = False
            End If
            If .ChkAppShowdiscountRs.Checked = True Then
                myRs7.Fields("AppShowdiscountRs").Value = True
            Else
                myRs7.Fields("AppShowdiscountRs").Value = False
            End If
            If .ChkAppShowCashDiscount.Checked = True Then
                myRs7.Fields("AppShowCashDiscount").Value = True
            Else
                myRs7.Fields("AppShowCashDiscount").Value = False
            End If
            If .ChkApprateshowautoonqty.Checked = True Then
                myRs7.Fields("Apprateshowautoonqty").Value = True
            Else
                myRs7.Fields("Apprateshowautoonqty").Value = False
            End If
            ' Showtoutsalesperson takes the leading number of Txtshowtoutsaleperson, or 0 for
            ' blank or non-numeric input.
            myRs7.Fields("Showtoutsalesperson").Value = Val(.Txtshowtoutsaleperson.Text)
            If .Chktostoponcashcredit.Checked = True Then
                myRs7.Fields("tstoponcashcredit").Value = True
            Else
                myRs7.Fields("tstoponcashcredit").Value = False
            End If
            If .Chktostoponextrafield.Checked = True Then
                myRs7.Fields("tstoponextrafield").Value = True
            Else
                myRs7.Fields("tstoponextrafield").Value = False
            End If
            If .Chktostoponremarks.Checked = True Then
                myRs7.Fields("tstoponremarks").Value = True
            Else
                myRs7.Fields("tstoponremarks").Value = False
            End If
            ' Uses the same 'ACTIVATE CASH' rule as DefaultCashcredit, but reads its own combo and
            ' writes defaultcashcredittout, so the two defaults can differ.
            If UCase(.CmbDefaultCashCreditTout.Text) = "ACTIVATE CASH" Then
                myRs7.Fields("defaultcashcredittout").Value = True
            Else
                myRs7.Fields("defaultcashcredittout").Value = False
            End If
            If .Chktopostinginaccount.Checked = True Then
                myRs7.Fields("toutpostinginaccount").Value = True
            Else
                myRs7.Fields("toutpostinginaccount").Value = False
            End If
            If .Chktopostinginreport.Checked = True Then
                myRs7.Fields("toutpostinginreport").Value = True
            Else
                myRs7.Fields("toutpostinginreport").Value = False
            End If
            If .Chktostoponmaster.Checked = True Then
                myRs7.Fields("tstoponmaster").Value = True
            Else
                myRs7.Fields("tstoponmaster").Value = False
            End If
            If .Chktostoponrate.Checked = True Then
                myRs7.Fields("tstoponrate").Value = True
            Else
                myRs7.Fields("tstoponrate").Value = False
            End If
            If .Chktostopontax.Checked = True Then
                myRs7.Fields("tstopontax").Value = True
            Else
                myRs7.Fields("tstopontax").Value = False
            End If
            If .Chktostoponbatch.Checked = True Then
                myRs7.Fields("toutstoponbatch").Value = True
            Else
                myRs7.Fields("toutstoponbatch").Value = False
            End If
            If .Chktostoponmastertax.Checked = True Then
                myRs7.Fields("tstoponmastertax").Value = True
            Else
                myRs7.Fields("tstoponmastertax").Value = False
            End If
            If .Chktostoponfree.Checked = True Then
                myRs7.Fields("tstoponfree").Value = True
            Else
                myRs7.Fields("tstoponfree").Value = False
            End If
            If .Chktostoponreplace.Checked = True Then
                ' The column written here is spelled tstopnonreplace, and the assignment must keep
                ' that exact name. Under On Error Resume Next, a field name missing from the table
                ' would be skipped with no message.
                myRs7.Fields("tstopnonreplace").Value = True
            Else
                myRs7.Fields("tstopnonreplace").Value = False
            End If
            If .Chktostoponbatchtoprint.Checked = True Then
                myRs7.Fields("tstoponbatchtoprint").Value = True
            Else
                myRs7.Fields("tstoponbatchtoprint").Value = False
            End If
            If .Chktoschemeautosale.Checked = True Then
                myRs7.Fields("schemeautosale").Value = True
            Else
                myRs7.Fields("schemeautosale").Value = False
            End If
            If .Chktohotinfo.Checked = True Then
                myRs7.Fields("touthotinfo").Value = True
            Else
                myRs7.Fields("touthotinfo").Value = False
            End If
            If .Chktoautoshowqtyf2.Checked = True Then
                myRs7.Fields("toutautoshowqtyf2").Value = True
            Else
                myRs7.Fields("toutautoshowqtyf2").Value = False
            End If
            ' Uses the same captions and codes as DistStock above, but writes to tdiststock and
            ' trims the combo text first, so trailing spaces still match. A change to one list is
            ' not carried over to the other.
            If UCase(.CmbTDistStock.Text.Trim) = "SHOW ONLY STOCK BATCH" Then
                myRs7.Fields("tdiststock").Value = 2
            Else
                If UCase(.CmbTDistStock.Text.Trim) = "SHOW ALL BATCH WITH ALL STOCK FIELDS" Then
                    myRs7.Fields("tdiststock").Value = 0
                Else
                    If UCase(.CmbTDistStock.Text.Trim) = "SHOW ALL BATCH WITH ENTDATE ASC" Then
                        myRs7.Fields("tdiststock").Value = 3
                    Else
                        If UCase(.CmbTDistStock.Text.Trim) = "SHOW ONLY STOCK BATCH WITH ENTDATE ASC" Then
                            myRs7.Fields("tdiststock").Value = 4
                        Else
                            If UCase(.CmbTDistStock.Text.Trim) = "SHOW ALL BATCH WITH ENTDATE DESC" Then
                                myRs7.Fields("tdiststock").Value = 5
                            Else
                                If UCase(.CmbTDistStock.Text.Trim) = "SHOW ONLY STOCK BATCH WITH ENTDATE DESC" Then
                                    myRs7.Fields("tdiststock").Value = 6
                                Else
                                    If UCase(.CmbTDistStock.Text.Trim) = "SHOW ALL BATCH WITH EXPDATE ASC" Then
                                        myRs7.Fields("tdiststock").Value = 7
                                    Else
                                        If UCase(.CmbTDistStock.Text.Trim) = "SHOW ONLY STOCK BATCH WITH EXPDATE ASC" Then
                                            myRs7.Fields("tdiststock").Value = 8
                                        Else
                                            If UCase(.CmbTDistStock.Text.Trim) = "SHOW ALL BATCH WISE ASC ORDER" Then
                                                myRs7.Fields("tdiststock").Value = 11
                                            Else
                                                If UCase(.CmbTDistStock.Text.Trim) = "SHOW ONLY STOCK BATCH WISE ASC ORDER" Then
                                                    myRs7.Fields("tdiststock").Value = 12
                                                Else
                                                    If UCase(.CmbTDistStock.Text.Trim) = "SHOW ALL WITHOUT EXPIRY BATCH" Then
                                                        myRs7.Fields("tdiststock").Value = 13
                                                    Else
                                                        If UCase(.CmbTDistStock.Text.Trim) = "SHOW POSITIVE STOCK WITHOUT EXPIRY" Then
                                                            myRs7.Fields("tdiststock").Value = 14
                                                        Else
                                                            ' The fallback code 1 matches the one DistStock
                                                            ' uses.
                                                            myRs7.Fields("tdiststock").Value = 1
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' stoponcompanypurchase begins the purchase settings; like the stopon* sales flags, it
            ' is a direct Boolean copy.
            If .ChkstopOncompanypur.Checked = True Then
                myRs7.Fields("stoponcompanypurchase").Value = True
            Else
                myRs7.Fields("stoponcompanypurchase").Value = False
            End If
            ' PurrateStyle is 2 only for the excise-rate caption and 1 for anything else.
            If UCase(.CmbPurRateStyle.Text) = "SHOW PURCHASE WITH EXCISE RATE" Then
                myRs7.Fields("PurrateStyle").Value = 2
            Else
                myRs7.Fields("PurrateStyle").Value = 1
            End If
            ' Uses the same rounding captions and codes as roundedvalue: 2 for upper, 1 for
            ' standard, 0 otherwise.
            If UCase(.CmbRoundedValuePur.Text) = "UPPER VALUE ROUNDED" Then
                myRs7.Fields("Roundedvaluepur").Value = 2
            Else
                If UCase(.CmbRoundedValuePur.Text) = "STANDARD ROUNDED" Then
                    myRs7.Fields("Roundedvaluepur").Value = 1
                Else
                    myRs7.Fields("Roundedvaluepur").Value = 0
                End If
            End If
            If .ChkshowSalePurDis.Checked = True Then
                myRs7.Fields("showsalepurchasedis").Value = True
            Else
                myRs7.Fields("showsalepurchasedis").Value = False
            End If
            If .ChkShowSalePurNetDis.Checked = True Then
                myRs7.Fields("showsalepurchasenetdis").Value = True
            Else
                myRs7.Fields("showsalepurchasenetdis").Value = False
            End If
            ' The purchase stop flags up to Purmastcheck are each a direct True/False copy,
            ' written one after another with nothing shared between them.
            If .ChkpurStopOnexp.Checked = True Then
                myRs7.Fields("purstoponexp").Value = True
            Else
                myRs7.Fields("purstoponexp").Value = False
            End If
            If .ChkPurStoponrate.Checked = True Then
                myRs7.Fields("purchasestoponrate").Value = True
            Else
                myRs7.Fields("purchasestoponrate").Value = False
            End If
            If .ChkPstopOnPurrate.Checked = True Then
                myRs7.Fields("pstoponpurchaserate").Value = True
            Else
                myRs7.Fields("pstoponpurchaserate").Value = False
            End If
            If .ChkStopOnPurTax.Checked = True Then
                myRs7.Fields("stoponpurchasetax").Value = True
            Else
                myRs7.Fields("stoponpurchasetax").Value = False
            End If
            If .ChkPautonetcalculation.Checked = True Then
                myRs7.Fields("PAutonetcalculation").Value = True
            Else
                myRs7.Fields("PAutonetcalculation").Value = False
            End If
            If .ChkPurMastCheck.Checked = True Then
                myRs7.Fields("Purmastcheck").Value = True
            Else
                myRs7.Fields("Purmastcheck").Value = False
            End If
            ' Challanautoconversion is stored as 1/0, like appautoconversion, while the challan
            ' bill-slip option right after it is True/False.
            If .ChkChallanAutoConversion.Checked = True Then
                myRs7.Fields("Challanautoconversion").Value = 1
            Else
                myRs7.Fields("Challanautoconversion").Value = 0
            End If
            If .ChkChallanshowbillslipoption.Checked = True Then
                myRs7.Fields("Challanshowbillslipoption").Value = True
            Else
                myRs7.Fields("Challanshowbillslipoption").Value = False
            End If
            ' The tin* and transfer-in flags follow the same one-control-one-field Boolean pattern
            ' as the tout* flags above.
            If .chkStopOnCompanyTin.Checked = True Then
                myRs7.Fields("stoponcompanytin").Value = True
            Else
                myRs7.Fields("stoponcompanytin").Value = False
            End If
            If .chkTinPostingInAccount.Checked = True Then
                myRs7.Fields("tinpostinginaccount").Value = True
            Else
                myRs7.Fields("tinpostinginaccount").Value = False
            End If
            If .chkTinPostingInReport.Checked = True Then
                myRs7.Fields("tinpostinginreport").Value = True
            Else
                myRs7.Fields("tinpostinginreport").Value = False
            End If
            If .chkTinStopOnExp.Checked = True Then
                myRs7.Fields("tinstoponexp").Value = True
            Else
                myRs7.Fields("tinstoponexp").Value = False
            End If
            If .chktStoponTinRate.Checked = True Then
                myRs7.Fields("tstopontinrate").Value = True
            Else
                myRs7.Fields("tstopontinrate").Value = False
            End If
            If .chkTransferInStop.Checked = True Then
                myRs7.Fields("transferinstoponrate").Value = True
            Else
                myRs7.Fields("transferinstoponrate").Value = False
            End If
            If .chkStopOnTransferInTax.Checked = True Then
                myRs7.Fields("stopontransferintax").Value = True
            Else
                myRs7.Fields("stopontransferintax").Value = False
            End If
            ' Product-order codes are 10, 8, 6, 5, 4, 3 and 1 for the named captions and 0 for
            ' anything else, so 2, 7 and 9 are never written. The captions are told apart only by
            ' their exact text.
            If UCase(.CmbProductOrder.Text) = "GROUP WISE PRODUCT PRINT IN DOS" Then
                myRs7.Fields("productorder").Value = 10
            Else
                If UCase(.CmbProductOrder.Text) = "TAX WISE PRODUCT PRINT IN DOS" Then
                    myRs7.Fields("productorder").Value = 8
                Else
                    If UCase(.CmbProductOrder.Text) = "COMPANY WISE PRODUCT PRINT IN DOS" Then
                        myRs7.Fields("productorder").Value = 6
                    Else
                        If UCase(.CmbProductOrder.Text) = "RACK WISE PRODUCT PRINT IN DOS" Then
                            myRs7.Fields("productorder").Value = 5
                        Else
                            If UCase(.CmbProductOrder.Text) = "GODOWN WISE PRODUCT PRINT IN DOS" Then
                                myRs7.Fields("productorder").Value = 4
                            Else
                                If UCase(.CmbProductOrder.Text) = "GROUP BY PRODUCT PRINT IN DOS" Then
                                    myRs7.Fields("productorder").Value = 3
                                Else
                                    If UCase(.CmbProductOrder.Text) = "SORTING ON PRODUCT NAME" Then
                                        myRs7.Fields("productorder").Value = 1
                                    Else
                                        myRs7.Fields("productorder").Value = 0
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' Print destinations map to codes 7 down to 2 for the named captions. 1 is the
            ' fallback, so any other caption, including an empty combo, is saved as 1.
            If UCase(.cmbDefPdestn.Text) = "WINDOWS DRAFT" Then
                myRs7.Fields("defaultprintdestination").Value = 7
            Else
                If UCase(.cmbDefPdestn.Text) = "WINDOWS PRINT" Then
                    myRs7.Fields("defaultprintdestination").Value = 6
                Else
                    If UCase(.cmbDefPdestn.Text) = "PREVIEW IN EDIT MODE (DOS)" Then
                        myRs7.Fields("defaultprintdestination").Value = 5
                    Else
                        If UCase(.cmbDefPdestn.Text) = "APPEND TO FILE" Then
                            myRs7.Fields("defaultprintdestination").Value = 4
                        Else
                            If UCase(.cmbDefPdestn.Text) = "SHOW PRINT PREVIEW (DOS)" Then
                                myRs7.Fields("defaultprintdestination").Value = 3
                            Else
                                If UCase(.cmbDefPdestn.Text) = "PRINT TO FILE" Then
                                    myRs7.Fields("defaultprintdestination").Value = 2
                                Else

                                    myRs7.Fields("defaultprintdestination").Value = 1
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' Only 'CONDENSED TEXT PRINT' gives 2; any other mode is saved as 1.
            If UCase(.cmbDefPmode.Text) = "CONDENSED TEXT PRINT" Then
                myRs7.Fields("defaultprintmode").Value = 2
            Else
                myRs7.Fields("defaultprintmode").Value = 1
            End If
            ' Tear-space counts come from Val, so '3 lines' stores 3 and a blank box stores 0.
            myRs7.Fields("tearspacereport").Value = Val(.txtTearSpaceReport.Text)
            myRs7.Fields("Notearspace").Value = Val(.TxtNoTearSpace.Text)
            If .ChktearoffReport.Checked = True Then
                myRs7.Fields("TearoffReport").Value = True
            Else
                myRs7.Fields("TearoffReport").Value = False
            End If
            If .ChkTearOff.Checked = True Then
                myRs7.Fields("tearoff").Value = True
            Else
                myRs7.Fields("tearoff").Value = False
            End If
            If .ChkPageejectReport.Checked = True Then
                myRs7.Fields("Pageejectreport").Value = True
            Else
                myRs7.Fields("Pageejectreport").Value = False
            End If
            ' Index 0 of the _ChkPartyPrintName_ controls is the one that sets Partyprintname.
            If ._ChkPartyPrintName_0.Checked = True Then
                myRs7.Fields("Partyprintname").Value = True
            Else
                myRs7.Fields("Partyprintname").Value = False
            End If
            ' The tout and tin report words are optional labels: a trimmed value is stored, and a
            ' blank one becomes DBNull.
            If .txTRptWord.Text.Trim <> "" Then
                myRs7.Fields("toutreportword").Value = .txTRptWord.Text.Trim
            Else
                myRs7.Fields("toutreportword").Value = DBNull.Value
            End If
            If .txTinRptWord.Text.Trim <> "" Then
                myRs7.Fields("tinreportword").Value = .txTinRptWord.Text.Trim
            Else
                myRs7.Fields("tinreportword").Value = DBNull.Value
            End If
            ' AutoselectionMR, AutoselectionVR and AutoAdjustment are separate Boolean flags and
            ' are saved even if they contradict one another.
            If .ChkAutoSelectionMR.Checked = True Then
                myRs7.Fields("AutoselectionMR").Value = True
            Else
                myRs7.Fields("AutoselectionMR").Value = False
            End If
            If .ChkAutoSelectionVR.Checked = True Then
                myRs7.Fields("AutoselectionVR").Value = True
            Else
                myRs7.Fields("AutoselectionVR").Value = False
            End If
            If .ChkAutoAdjustment.Checked = True Then
                myRs7.Fields("AutoAdjustment").Value = True
            Else
                myRs7.Fields("AutoAdjustment").Value = False
            End If
            If .TxSaleReportWord.Text.Trim <> "" Then
                myRs7.Fields("SaleReportWord").Value = .TxSaleReportWord.Text.Trim
            Else
                myRs7.Fields("SaleReportWord").Value = DBNull.Value
            End If
            If .TxPurReportWord.Text.Trim <> "" Then
                myRs7.Fields("Purchasereportword").Value = .TxPurReportWord.Text.Trim
            Else
                myRs7.Fields("Purchasereportword").Value = DBNull.Value
            End If
            ' The three ageing limits are saved independently and nothing here checks their order.
            ' For example, '30', '60' and '90' are stored as 30, 60 and 90 exactly as parsed.
            myRs7.Fields("outstandingage1").Value = Val(.txtOSage1.Text)
            myRs7.Fields("outstandingage2").Value = Val(.txtOSage2.Text)
            myRs7.Fields("outstandingage3").Value = Val(.txtOSage3.Text)
            myRs7.Fields("nearexpirydays").Value = Val(.txtExpDays.Text)
            ' UseExpDate and scrollexpiry are stored as separate Booleans, and the scrolldata
            ' choice below is written whether scrollexpiry is ticked or not.
            If .Chkuseexpdate.Checked = True Then
                myRs7.Fields("UseExpDate").Value = True
            Else
                myRs7.Fields("UseExpDate").Value = False
            End If
            If .Chkscrollexpiry.Checked = True Then
                myRs7.Fields("scrollexpiry").Value = True
            Else
                myRs7.Fields("scrollexpiry").Value = False
            End If
            ' scrolldata is set only by a ticked option button. If none of the four is ticked, the
            ' field is not assigned and keeps the value already in the row; if more than one were
            ' ticked, the last one in this order would win.
            If .optScrlData1.Checked = True Then myRs7.Fields("scrolldata").Value = 1
            If .optScrlData2.Checked = True Then myRs7.Fields("scrolldata").Value = 2
            If .optScrlData3.Checked = True Then myRs7.Fields("scrolldata").Value = 3
            If .optScrlData4.Checked = True Then myRs7.Fields("scrolldata").Value = 4
            ' PvtMarkAuto is the numeric start of TxtPvtMarkAuto, and vat below is parsed the same
            ' way, so '12.5' becomes 12.5 and a blank box becomes 0.
            myRs7.Fields("PvtMarkAuto").Value = Val(.TxtPvtMarkAuto.Text)
            If .txtlocaltaxname.Text.Trim <> "" Then
                myRs7.Fields("localtaxname").Value = .txtlocaltaxname.Text.Trim
            Else
                myRs7.Fields("localtaxname").Value = DBNull.Value
            End If
            myRs7.Fields("vat").Value = Val(.txtvat.Text)

            ' The three product unit labels are stored trimmed, and a blank label becomes DBNull.
            If .TxtProdCasesName.Text.Trim <> "" Then
                myRs7.Fields("ProdCasesName").Value = .TxtProdCasesName.Text.Trim
            Else
                myRs7.Fields("ProdCasesName").Value = DBNull.Value
            End If
            If .TxtProdUnitSizeName.Text.Trim <> "" Then
                myRs7.Fields("ProdUnitSizeName").Value = .TxtProdUnitSizeName.Text.Trim
            Else
                myRs7.Fields("ProdUnitSizeName").Value = DBNull.Value
            End If
            If .TxtProdDpackName.Text.Trim <> "" Then
                myRs7.Fields("ProdDpackName").Value = .TxtProdDpackName.Text.Trim
            Else
                myRs7.Fields("ProdDpackName").Value = DBNull.Value
            End If
            ' productprintname and partytaxretailconv are the last Boolean flags; they are written
            ' just before the currency setting and the save.
            If .chkproductprintname.Checked = True Then
                myRs7.Fields("productprintname").Value = True
            Else
                myRs7.Fields("productprintname").Value = False
            End If
            If .chkpartytaxretailconv.Checked = True Then
                myRs7.Fields("partytaxretailconv").Value = True
            Else
                myRs7.Fields("partytaxretailconv").Value = False
            End If
            ' Unlike the other combos, this one is compared case-sensitively after Trim and has no
            ' Else branch. Any other caption, including an empty combo, leaves ShowCurrencyBox
            ' unassigned. Sk_FrmParaNew is named directly here, but it is the same form the With
            ' block uses.
            If Sk_FrmParaNew.CmbCurrencyBox.Text.Trim = "Don't Show" Then
                myRs7.Fields("ShowCurrencyBox").Value = 0
            ElseIf Sk_FrmParaNew.CmbCurrencyBox.Text.Trim = "Show (Not Mandatory)" Then
                myRs7.Fields("ShowCurrencyBox").Value = 1
            ElseIf Sk_FrmParaNew.CmbCurrencyBox.Text.Trim = "Show (Mandatory)" Then
                myRs7.Fields("ShowCurrencyBox").Value = 2
            End If

            ' A row made by AddNew is saved with Update; an existing row is saved with UpdateBatch
            ' limited to the current record, so only the first row's changes are sent. If either
            ' call fails, the error is swallowed and the method goes on to close and return.
            If RsCount = 0 Then myRs7.Update() Else myRs7.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)

            ' State 1 is adStateOpen. The recordset is closed only when it actually opened, so
            ' Close is not called on one that never opened.
            If Not myRs7 Is Nothing Then
                If myRs7.State = 1 Then myRs7.Close()
            End If
            MyCon7.Close()
        End With
        ' The two follow-up writers run after this connection is closed. They run even if the save
        ' above failed, because no error state is checked before calling them.
        WriteParameter2New()
        WriteParameter2New_Net()
        ' Assigning Nothing resets the Integers to 0 and the string to Nothing, and drops this
        ' method's references to the connection and recordset, which were already closed above.
        RsCount = Nothing
        MyCon7 = Nothing
        myRs7 = Nothing
        MultiDisActivate = Nothing
        sqlStr7 = Nothing


    End Sub


End Module
