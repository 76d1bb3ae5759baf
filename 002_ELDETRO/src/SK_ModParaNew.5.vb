' Fills the parameter settings form from the Parameter table. readParameterNew opens an ADO
' connection with the string in pms.ADOStrcnn and makes sure the table holds at least one row,
' inserting a blank one when it is empty. It then copies each column of the current row into a
' control on the default instance of Sk_FrmParaNew: flag columns become check states, free-text
' columns become text box contents, and numeric code columns become the exact display strings the
' form's combo boxes use. Nothing is written back to the table here. Runtime errors are absorbed
' one statement at a time through Resume Next, so a failing column leaves its own control as it
' was and the remaining columns still load.
Partial Module SK_ModParaNew

    ''' <summary>
    ''' Reads the Parameter table in one pass and pushes every value into the form's controls in a
    ''' fixed order. Each control is set from exactly one column, so adding a setting means adding
    ''' one more If block inside the mcnt &gt; 0 section. The section in the error handler keeps the
    ''' method from ever raising to its caller.
    ''' </summary>
    Public Sub readParameterNew()
        ' Any runtime error jumps to err_Renamed, whose Resume Next sends control to the statement
        ' after the one that failed. A single bad column therefore costs only its own assignment.
        On Error GoTo err_Renamed
        ' The form class name used as a value gives its default instance, so the controls filled
        ' here belong to the same form object that other code shows with Sk_FrmParaNew.Show.
        Dim FrmP As Sk_FrmParaNew = Sk_FrmParaNew
        Dim cn As New ADODB.Connection
        Dim rs As New ADODB.Recordset
        Dim mcnt As Integer
        ' The connection string comes entirely from pms.ADOStrcnn. If Open fails, Resume Next
        ' carries on with an unopened connection and every later database call also fails quietly,
        ' leaving the form's controls unchanged.
        cn.Open(pms.ADOStrcnn)
        ' A static cursor is used because ADO reports a real RecordCount for it, whereas a
        ' forward-only cursor reports -1. The mcnt test below depends on that count.
        rs.Open("Select * From Parameter", cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        ' mcnt drives both branches that follow: zero triggers the blank-row insert, and any
        ' positive count lets the field mapping run.
        mcnt = rs.RecordCount
        ' An empty Parameter table would leave the form with nothing to show. A single row is
        ' created first, so the form always reads from, and later saves to, an existing record.
        If mcnt = 0 Then
            ' AddNew followed by Update inserts one row whose columns take whatever defaults or
            ' nulls the table defines. Those values are what the mapping below then translates
            ' into the form's starting settings.
            rs.AddNew()
            rs.Update()
            ' The recordset must be closed before it can be reopened. State 1 is the ADO open
            ' state, so an already closed recordset is skipped rather than closed twice.
            If rs IsNot Nothing Then
                If rs.State = 1 Then
                    rs.Close()
                End If
            End If
            ' A fresh Recordset object is created so the reopen starts from a clean object rather
            ' than the one used for the insert.
            rs = New ADODB.Recordset
            ' mcnt is zeroed before the reopen. If the reopen or RecordCount then fails under
            ' Resume Next, the count stays 0 and the whole mapping block is skipped instead of
            ' reading from a closed recordset.
            mcnt = 0
            ' Reopening with the same query and cursor reads the row just inserted back from the
            ' database, so its fields hold the stored defaults rather than anything cached in the
            ' insert recordset.
            rs.Open("Select * From Parameter", cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            mcnt = rs.RecordCount
        End If
        ' Only the row under the cursor after Open is read, which is the first one the query
        ' returns. Any further rows in Parameter never reach the form.
        If mcnt > 0 Then
            '--------------------------DYANMICALLY ADDED NEW FILED---------------------------------
            If Val(rs.Fields("decimalupto").Value.ToString) = 3 Then
                FrmP.CmbDecimalUpTo.Text = "3 Digit After  Decimal"
            ElseIf Val(rs.Fields("decimalupto").Value.ToString) = 4 Then
                FrmP.CmbDecimalUpTo.Text = "4 Digit After  Decimal"
            ElseIf Val(rs.Fields("decimalupto").Value.ToString) = 5 Then
                FrmP.CmbDecimalUpTo.Text = "5 Digit After  Decimal"
            ElseIf Val(rs.Fields("decimalupto").Value.ToString) = 6 Then
                FrmP.CmbDecimalUpTo.Text = "6 Digit After  Decimal"
            Else
                FrmP.CmbDecimalUpTo.Text = "2 Digit After  Decimal"
            End If
            ' The raw field value is compared without Val. Both 2 and -1 select the two-discount
            ' option, and every value other than 2, 3, 4 or -1 ends as "No Activation", including
            ' 1 and 5.
            If rs.Fields("multidiscount").Value = 0 Then
                FrmP.CmbMultiDiscount.Text = "No Activation"
            ElseIf rs.Fields("multidiscount").Value = 2 Or rs.Fields("multidiscount").Value = -1 Then
                FrmP.CmbMultiDiscount.Text = "Use 2 Discount"
            ElseIf rs.Fields("multidiscount").Value = 3 Then
                FrmP.CmbMultiDiscount.Text = "Use 3 Discount"
            ElseIf rs.Fields("multidiscount").Value = 4 Then
                FrmP.CmbMultiDiscount.Text = "Use 4 Discount"
            Else
                FrmP.CmbMultiDiscount.Text = "No Activation"
            End If
            ' Only the numeric value 1 checks the box. Through Val(ToString), a null or any other
            ' number, such as 2, leaves it unchecked.
            If Val(rs.Fields("AdjustLock").Value.ToString) = 1 Then
                FrmP.ChkAdJustLock.CheckState = 1
            Else
                FrmP.ChkAdJustLock.CheckState = 0
            End If
            ' Boolean columns all follow this pattern: True sets CheckState to 1, which is
            ' Checked, and anything else sets 0, which is Unchecked. Each box is therefore set
            ' explicitly on every load rather than left with an earlier value.
            If rs.Fields("comboascdsc").Value = True Then
                FrmP.Chkcomboascdec.CheckState = 1
            Else
                FrmP.Chkcomboascdec.CheckState = 0
            End If
            If rs.Fields("defaultmboxcancel").Value = True Then
                FrmP.Chkdefaultmboxcancel.CheckState = 1
            Else
                FrmP.Chkdefaultmboxcancel.CheckState = 0
            End If
            If rs.Fields("Invoiceformatselection").Value = True Then
                FrmP.ChkInvoiceFormatSelection.CheckState = 1
            Else
                FrmP.ChkInvoiceFormatSelection.CheckState = 0
            End If
            ' The AdjustCheck column drives index 3 of the _ChkPartyPrintName_ control group.
            ' Other indexes of that group are fed by different columns further down, so the
            ' control's name does not tell which setting it holds.
            If rs.Fields("AdjustCheck").Value = True Then
                FrmP._ChkPartyPrintName_3.CheckState = 1
            Else
                FrmP._ChkPartyPrintName_3.CheckState = 0
            End If
            If rs.Fields("negativebilling").Value = True Then
                FrmP.chknegativebilling.CheckState = 1
            Else
                FrmP.chknegativebilling.CheckState = 0
            End If
            ' Text columns use a two-level check. A null and an empty string both clear the text
            ' box, so text from an earlier load of the default form never survives when the stored
            ' value is missing.
            If Not IsDBNull(rs.Fields("BatchtoPrint").Value) Then
                If rs.Fields("BatchtoPrint").Value <> "" Then
                    FrmP.TxBatchtoPrint.Text = rs.Fields("BatchtoPrint").Value
                Else
                    FrmP.TxBatchtoPrint.Text = ""
                End If
            Else
                FrmP.TxBatchtoPrint.Text = ""
            End If
            If Not IsDBNull(rs.Fields("batchprintname").Value) Then
                If rs.Fields("batchprintname").Value <> "" Then
                    FrmP.txtBatchPname.Text = rs.Fields("batchprintname").Value
                Else
                    FrmP.txtBatchPname.Text = ""
                End If
            Else
                FrmP.txtBatchPname.Text = ""
            End If
            ' Numeric columns are converted with ToString before the empty test, which lets a
            ' number be compared with "" without a type mismatch. The value itself is then
            ' assigned and shown as text.
            If Not IsDBNull(rs.Fields("poutstandingdays").Value) Then
                If rs.Fields("poutstandingdays").Value.ToString <> "" Then
                    FrmP.txtOSDays.Text = rs.Fields("poutstandingdays").Value
                Else
                    FrmP.txtOSDays.Text = ""
                End If
            Else
                FrmP.txtOSDays.Text = ""
            End If
            ' Usepartydetail is compared to 1 directly, so only a stored 1 checks the box.
            If rs.Fields("Usepartydetail").Value = 1 Then
                FrmP.ChkUsePartydetail.CheckState = 1
            Else
                FrmP.ChkUsePartydetail.CheckState = 0
            End If
            ' This box is checked only when ShowProdQty is 2. A stored 1, 0 or null leaves it
            ' unchecked, so 2 is the on value for this column.
            If Val(rs.Fields("ShowProdQty").Value.ToString) = 2 Then
                FrmP.ChkShowProdQty.CheckState = 1
            Else
                FrmP.ChkShowProdQty.CheckState = 0
            End If


            ' masterlock is a True/False flag shown as a single check box.
            If rs.Fields("masterlock").Value = True Then
                FrmP.Chkmasterlock.CheckState = 1
            Else
                FrmP.Chkmasterlock.CheckState = 0
            End If
            ' The opening and closing stock values are shown exactly as stored, with null and
            ' empty both producing an empty box.
            If Not IsDBNull(rs.Fields("opstockvalue").Value) Then
                If rs.Fields("opstockvalue").Value.ToString <> "" Then
                    FrmP.txtOpStVal.Text = rs.Fields("opstockvalue").Value
                Else
                    FrmP.txtOpStVal.Text = ""
                End If
            Else
                FrmP.txtOpStVal.Text = ""
            End If
            If Not IsDBNull(rs.Fields("clstockvalue").Value) Then
                If rs.Fields("clstockvalue").Value.ToString <> "" Then
                    FrmP.txtClStVal.Text = rs.Fields("clstockvalue").Value
                Else
                    FrmP.txtClStVal.Text = ""
                End If
            Else
                FrmP.txtClStVal.Text = ""
            End If
            ' godown and Godnegative are read as two independent flags; this method does not make
            ' one depend on the other.
            If rs.Fields("godown").Value = True Then
                FrmP.ChkGodown.CheckState = 1
            Else
                FrmP.ChkGodown.CheckState = 0
            End If
            If rs.Fields("Godnegative").Value = True Then
                FrmP.ChkGodNegative.CheckState = 1
            Else
                FrmP.ChkGodNegative.CheckState = 0
            End If
            If rs.Fields("stoponcashcredit").Value = True Then
                FrmP.chkCcredit.CheckState = 1
            Else
                FrmP.chkCcredit.CheckState = 0
            End If
            ' Only True selects "Activate Cash". False falls to "Activate Credit", so credit is
            ' the choice whenever the flag is not set.
            If rs.Fields("DefaultCashcredit").Value = True Then
                FrmP.CmbDefaultCashcredit.Text = "Activate Cash"
            Else
                FrmP.CmbDefaultCashcredit.Text = "Activate Credit"
            End If
            If rs.Fields("stoponmastertax").Value = True Then
                FrmP.chkMstTax.CheckState = 1
            Else
                FrmP.chkMstTax.CheckState = 0
            End If
            If rs.Fields("salestoponbatch").Value = True Then
                FrmP.chkSBatch.CheckState = 1
            Else
                FrmP.chkSBatch.CheckState = 0
            End If
            If rs.Fields("stoponrate").Value = True Then
                FrmP.chkRate.CheckState = 1
            Else
                FrmP.chkRate.CheckState = 0
            End If
            If rs.Fields("stoponfree").Value = True Then
                FrmP.chkFree.CheckState = 1
            Else
                FrmP.chkFree.CheckState = 0
            End If
            If rs.Fields("stoponreplace").Value = True Then
                FrmP.chkReplace.CheckState = 1
            Else
                FrmP.chkReplace.CheckState = 0
            End If
            If rs.Fields("stopontax").Value = True Then
                FrmP.chkstopontax.CheckState = 1
            Else
                FrmP.chkstopontax.CheckState = 0
            End If
            If rs.Fields("stoponpartyaddress").Value = True Then
                FrmP.ChkStoponPartyAdd.CheckState = 1
            Else
                FrmP.ChkStoponPartyAdd.CheckState = 0
            End If

            If rs.Fields("stoponbillingon").Value = True Then
                FrmP.ChkStopOnbillingon.CheckState = 1
            Else
                FrmP.ChkStopOnbillingon.CheckState = 0
            End If
            ' LockInvNo is compared to the number 1 rather than to True, so the column is treated
            ' as a numeric code even though it feeds a check box.
            If rs.Fields("LockInvNo").Value = 1 Then
                FrmP.ChkLockInvNo.CheckState = 1
            Else
                FrmP.ChkLockInvNo.CheckState = 0
            End If
            ' Val converts the stored value before the test, so any value other than 1 unchecks
            ' the box.
            If Val(rs.Fields("MrpChangeOnScheme").Value) = 1 Then
                FrmP.ChkMrpChangeOnScheme.CheckState = 1
            Else
                FrmP.ChkMrpChangeOnScheme.CheckState = 0
            End If
            If rs.Fields("freecalculationinfraction").Value = True Then
                FrmP.Chkfreecalculationinfraction.CheckState = 1
            Else
                FrmP.Chkfreecalculationinfraction.CheckState = 0
            End If
            ' AllowBkDateInvoice drives index 4 of the _ChkPartyPrintName_ group, sharing that
            ' group with the unrelated AdjustCheck, ShowKot and Partyprintname settings.
            If rs.Fields("AllowBkDateInvoice").Value = True Then
                FrmP._ChkPartyPrintName_4.CheckState = 1
            Else
                FrmP._ChkPartyPrintName_4.CheckState = 0
            End If
            ' Code 2 means the scheme comes from the product. Every other value, 0 and 1 included,
            ' shows "Scheme From Stock".
            If Val(rs.Fields("autoschemesalefrom").Value) = 2 Then
                FrmP.cmbAutoSchemeSale.Text = "Scheme From Product"
            Else
                FrmP.cmbAutoSchemeSale.Text = "Scheme From Stock"
            End If
            If Val(rs.Fields("LockSaleDiscount").Value) = 1 Then
                FrmP.ChkLockSaleDiscount.CheckState = 1
            Else
                FrmP.ChkLockSaleDiscount.CheckState = 0
            End If
            ' The minimum margin and its message are loaded as plain text with the same null and
            ' empty handling as the other text fields.
            If Not IsDBNull(rs.Fields("minimummargin").Value) Then
                If rs.Fields("minimummargin").Value.ToString <> "" Then
                    FrmP.txtMinMargin.Text = rs.Fields("minimummargin").Value
                Else
                    FrmP.txtMinMargin.Text = ""
                End If
            Else
                FrmP.txtMinMargin.Text = ""
            End If
            If Not IsDBNull(rs.Fields("marginmessage").Value) Then
                If rs.Fields("marginmessage").Value.ToString <> "" Then
                    FrmP.txtMarginMsg.Text = rs.Fields("marginmessage").Value
                Else
                    FrmP.txtMarginMsg.Text = ""
                End If
            Else
                FrmP.txtMarginMsg.Text = ""
            End If
            ' Three-way code: 2 shows "Upper Value Rounded", 1 shows "Standard Rounded", and
            ' anything else, such as 0 or 3, shows "No Rounded".
            If Val(rs.Fields("roundedvalue").Value) = 2 Then
                FrmP.cmbRndVal.Text = "Upper Value Rounded"
            ElseIf Val(rs.Fields("roundedvalue").Value) = 1 Then
                FrmP.cmbRndVal.Text = "Standard Rounded"
            Else : FrmP.cmbRndVal.Text = "No Rounded"
            End If
            ' The column stores the combo's display text itself rather than a numeric code, so the
            ' value is copied straight into the combo's Text.
            If Not IsDBNull(rs.Fields("saleshowpurchaserate").Value) Then
                If rs.Fields("saleshowpurchaserate").Value.ToString <> "" Then
                    FrmP.cmbSshPurRate.Text = rs.Fields("saleshowpurchaserate").Value
                Else
                    FrmP.cmbSshPurRate.Text = ""
                End If
            Else
                FrmP.cmbSshPurRate.Text = ""
            End If
            ' saleshownetrate is handled the same way, with its stored text copied straight into
            ' the combo.
            If Not IsDBNull(rs.Fields("saleshownetrate").Value) Then
                If rs.Fields("saleshownetrate").Value.ToString <> "" Then
                    FrmP.cmbSshNetRate.Text = rs.Fields("saleshownetrate").Value
                Else
                    FrmP.cmbSshNetRate.Text = ""
                End If
            Else
                FrmP.cmbSshNetRate.Text = ""
            End If
            ' Codes 4, 5 and 6 each have their own text, and every other value, 0 through 3
            ' included, shows "Show Profit Margin". A new option therefore needs its own ElseIf
            ' before the Else.
            If Val(rs.Fields("saleprofitcontrol").Value) = 4 Then
                FrmP.cmbSpftCtrl.Text = "Not Show Profit Margin"
            ElseIf Val(rs.Fields("saleprofitcontrol").Value) = 5 Then
                FrmP.cmbSpftCtrl.Text = "Show Profit Margin For Admin"
            ElseIf Val(rs.Fields("saleprofitcontrol").Value) = 6 Then
                FrmP.cmbSpftCtrl.Text = "Alert Message Show"
            Else : FrmP.cmbSpftCtrl.Text = "Show Profit Margin"
            End If
            ' Unlike the surrounding text fields, this assignment has no null check. A null value
            ' raises an error here that Resume Next passes over, and the text box keeps whatever
            ' it held before.
            FrmP.Txtshowsaleperson.Text = rs.Fields("salespersonshow").Value
            ' SaleDefPcode is shown as text, and null or empty clears the box.
            If Not IsDBNull(rs.Fields("SaleDefPcode").Value) Then
                If rs.Fields("SaleDefPcode").Value.ToString <> "" Then
                    FrmP.TxtSaleDefPcode.Text = rs.Fields("SaleDefPcode").Value
                Else
                    FrmP.TxtSaleDefPcode.Text = ""
                End If
            Else
                FrmP.TxtSaleDefPcode.Text = ""
            End If
            If rs.Fields("showsalemargin").Value = True Then
                FrmP.chkShSMargin.CheckState = 1
            Else
                FrmP.chkShSMargin.CheckState = 0
            End If
            ' barcodeactive and billseriessize are loaded as text, even though they may be
            ' numeric, so the form shows them as they are stored.
            If Not IsDBNull(rs.Fields("barcodeactive").Value) Then
                If rs.Fields("barcodeactive").Value.ToString <> "" Then
                    FrmP.txtbarcodeactive.Text = rs.Fields("barcodeactive").Value
                Else
                    FrmP.txtbarcodeactive.Text = ""
                End If
            Else
                FrmP.txtbarcodeactive.Text = ""
            End If
            If Not IsDBNull(rs.Fields("billseriessize").Value) Then
                If rs.Fields("billseriessize").Value.ToString <> "" Then
                    FrmP.txtbillseriessize.Text = rs.Fields("billseriessize").Value
                Else
                    FrmP.txtbillseriessize.Text = ""
                End If
            Else
                FrmP.txtbillseriessize.Text = ""
            End If
            If rs.Fields("Setfocusoninvno").Value = True Then
                FrmP.ChkSetfocusoninvno.CheckState = 1
            Else
                FrmP.ChkSetfocusoninvno.CheckState = 0
            End If
            ' The code -1 selects plain "Show Current Balance" and 1 selects the Ctrl+W variant.
            ' Any other value, 0 included, selects "Do Not Show Current Balance".
            If Val(rs.Fields("showcurrentbal").Value) = 1 Then
                FrmP.CmbCurrentbal.Text = "Show Current Balance If User Press Ctrl+W"
            ElseIf Val(rs.Fields("showcurrentbal").Value) = -1 Then
                FrmP.CmbCurrentbal.Text = "Show Current Balance"
            Else
                FrmP.CmbCurrentbal.Text = "Do Not Show Current Balance"
            End If
            ' DistLock codes 2, 3 and 6 map to the credit-limit choices. Every other code, such as
            ' 1, 4 or 5, shows "No Restriction" in index 0 of the _cmbDistLock_ combo group.
            If Val(rs.Fields("DistLock").Value) = 2 Then
                FrmP._cmbDistLock_0.Text = "Alert Message To Credit Limit Of Party"
            ElseIf Val(rs.Fields("DistLock").Value) = 3 Then
                FrmP._cmbDistLock_0.Text = "After Message To Locked Credit Limit Of Party"
            ElseIf Val(rs.Fields("DistLock").Value) = 6 Then
                FrmP._cmbDistLock_0.Text = "Credit Limit Checking With Sale"
            Else
                FrmP._cmbDistLock_0.Text = "No Restriction"
            End If
            ' Bookno is copied into TxtBookNo as text, with null and empty both clearing it.
            If Not IsDBNull(rs.Fields("Bookno").Value) Then
                If rs.Fields("Bookno").Value.ToString <> "" Then
                    FrmP.TxtBookNo.Text = rs.Fields("Bookno").Value
                Else
                    FrmP.TxtBookNo.Text = ""
                End If
            Else
                FrmP.TxtBookNo.Text = ""
            End If
            If rs.Fields("salesextrafield").Value = True Then
                FrmP.ChkSalesextrafield.CheckState = 1
            Else
                FrmP.ChkSalesextrafield.CheckState = 0
            End If
            If rs.Fields("stoponsaleaddress").Value = True Then
                FrmP.chkstoponsaleaddress.CheckState = 1
            Else
                FrmP.chkstoponsaleaddress.CheckState = 0
            End If
            If rs.Fields("msgboxonschemerni").Value = True Then
                FrmP.ChkmessageboxonschemeRNI.CheckState = 1
            Else
                FrmP.ChkmessageboxonschemeRNI.CheckState = 0
            End If

            ' ShowKot drives index 2 of the _ChkPartyPrintName_ group.
            If rs.Fields("ShowKot").Value = True Then
                FrmP._ChkPartyPrintName_2.CheckState = 1
            Else
                FrmP._ChkPartyPrintName_2.CheckState = 0
            End If
            ' LockSaleRate is written into index 3 of the same _cmbDistLock_ group used for
            ' DistLock. Codes 3 and 2 select the two locking modes, and any other code shows "NOT
            ' LOCK SALE RATE".
            If Val(rs.Fields("LockSaleRate").Value) = 3 Then
                FrmP._cmbDistLock_3.Text = "Lock Sale Rate With Manager/Operator"
            ElseIf Val(rs.Fields("LockSaleRate").Value) = 2 Then
                FrmP._cmbDistLock_3.Text = "In Case Of Modify Lock Sale Rate"
            Else
                FrmP._cmbDistLock_3.Text = "NOT LOCK SALE RATE"
            End If
            If rs.Fields("stoponorderqty").Value = True Then
                FrmP.chkOrderQty.CheckState = 1
            Else
                FrmP.chkOrderQty.CheckState = 0
            End If
            If rs.Fields("stoponmaster").Value = True Then
                FrmP.chkMaster.CheckState = 1
            Else
                FrmP.chkMaster.CheckState = 0
            End If
            '*****************ADDED ON 20 NOV 2006************************
            If rs.Fields("Stoponrsdisinsale").Value = True Then
                FrmP.ChkStoponRsDisinsale.CheckState = 1
            Else
                FrmP.ChkStoponRsDisinsale.CheckState = 0
            End If
            '************************************************************
            '*****************ADDED ON 20 NOV 2006************************
            If rs.Fields("saleautoshowqtyf2").Value = True Then
                FrmP.chkSautoShQtyF2.CheckState = 1
            Else
                FrmP.chkSautoShQtyF2.CheckState = 0
            End If
            '************************************************************

            '*****************ADDED ON 5 FEB 2011************************
            If rs.Fields("showsalepurchasedetail").Value = True Then
                FrmP.chkShSPurDetail.CheckState = 1
            Else
                FrmP.chkShSPurDetail.CheckState = 0
            End If
            '************************************************************

            If rs.Fields("stoponbatchtoprint").Value = True Then
                FrmP.ChkStoponBatchToPrint.CheckState = 1
            Else
                FrmP.ChkStoponBatchToPrint.CheckState = 0
            End If
            ' Batch-display code table: 0 has its own text, "Show All Batch With All Stock
            ' Fields", so 0 is not the fallback. Codes 1, 9, 10 and anything above 14 fall to
            ' "Show All Batch". For example 8 shows "Show Only Stock Batch With ExpDate Asc". This
            ' same table is repeated below for tdiststock, so a new code must be added to both.
            If Val(rs.Fields("DistStock").Value) = 2 Then
                FrmP.cmbDistStock.Text = "Show Only Stock Batch"
            ElseIf Val(rs.Fields("DistStock").Value) = 0 Then
                FrmP.cmbDistStock.Text = "Show All Batch With All Stock Fields"
            ElseIf Val(rs.Fields("DistStock").Value) = 3 Then
                FrmP.cmbDistStock.Text = "Show All Batch With EntDate Asc"
            ElseIf Val(rs.Fields("DistStock").Value) = 4 Then
                FrmP.cmbDistStock.Text = "Show Only Stock Batch With EntDate Asc"
            ElseIf Val(rs.Fields("DistStock").Value) = 5 Then
                FrmP.cmbDistStock.Text = "Show All Batch With EntDate Desc"
            ElseIf Val(rs.Fields("DistStock").Value) = 6 Then
                FrmP.cmbDistStock.Text = "Show Only Stock Batch With EntDate Desc"
            ElseIf Val(rs.Fields("DistStock").Value) = 7 Then
                FrmP.cmbDistStock.Text = "Show All Batch With ExpDate Asc"
            ElseIf Val(rs.Fields("DistStock").Value) = 8 Then
                FrmP.cmbDistStock.Text = "Show Only Stock Batch With ExpDate Asc"
            ElseIf Val(rs.Fields("DistStock").Value) = 11 Then
                FrmP.cmbDistStock.Text = "Show All Batch Wise Asc Order"
            ElseIf Val(rs.Fields("DistStock").Value) = 12 Then
                FrmP.cmbDistStock.Text = "Show Only Stock Batch Wise Asc Order"
            ElseIf Val(rs.Fields("DistStock").Value) = 13 Then
                FrmP.cmbDistStock.Text = "Show All Without Expiry Batch"
            ElseIf Val(rs.Fields("DistStock").Value) = 14 Then
                FrmP.cmbDistStock.Text = "Show Positive Stock Without Expiry"
            Else : FrmP.cmbDistStock.Text = "Show All Batch"
            End If
            ' hotinfo is a True/False flag loaded into chkHotInfo.
            If rs.Fields("hotinfo").Value = True Then
                FrmP.chkHotInfo.CheckState = 1
            Else
                FrmP.chkHotInfo.CheckState = 0
            End If
            ' The vvi-prefixed columns form a run of independent True/False flags, each feeding
            ' exactly one check box. Their column names and box names do not always match, for
            ' example vvimarginamount feeds Chkdiffmarginamount.
            If rs.Fields("vvipurchasediscount").Value = True Then
                FrmP.chkVPurDis.CheckState = 1
            Else
                FrmP.chkVPurDis.CheckState = 0
            End If
            If rs.Fields("vvisalenet").Value = True Then
                FrmP.chkVSaleNet.CheckState = 1
            Else
                FrmP.chkVSaleNet.CheckState = 0
            End If
            If rs.Fields("vvischeme").Value = True Then
                FrmP.chkVScheme.CheckState = 1
            Else
                FrmP.chkVScheme.CheckState = 0
            End If
            If rs.Fields("vvimargininper").Value = True Then
                FrmP.chkVMarginPer.CheckState = 1
            Else
                FrmP.chkVMarginPer.CheckState = 0
            End If
            If rs.Fields("vvipurchasenet").Value = True Then
                FrmP.chkVPurNet.CheckState = 1
            Else
                FrmP.chkVPurNet.CheckState = 0
            End If
            If rs.Fields("vvipurchaserate").Value = True Then
                FrmP.ChkVPurrate.CheckState = 1
            Else
                FrmP.ChkVPurrate.CheckState = 0
            End If
            If rs.Fields("vvimarginamount").Value = True Then
                FrmP.Chkdiffmarginamount.CheckState = 1
            Else
                FrmP.Chkdiffmarginamount.CheckState = 0
            End If
            If rs.Fields("vvidiffmrptotrade").Value = True Then
                FrmP.chkDiffMrpTrade.CheckState = 1
            Else
                FrmP.chkDiffMrpTrade.CheckState = 0
            End If
            If rs.Fields("vvidiffsaletopurchase").Value = True Then
                FrmP.chkVDiffSalePur.CheckState = 1
            Else
                FrmP.chkVDiffSalePur.CheckState = 0
            End If
            If rs.Fields("vvidiffmrptosale").Value = True Then
                FrmP.chkVDiffMrpSale.CheckState = 1
            Else
                FrmP.chkVDiffMrpSale.CheckState = 0
            End If
            If rs.Fields("vvidifftradetosale").Value = True Then
                FrmP.chkVDiffTradeSale.CheckState = 1
            Else
                FrmP.chkVDiffTradeSale.CheckState = 0
            End If
            If rs.Fields("vvidiffsalenettopurchasenet").Value = True Then
                FrmP.chkDifSaleNetPurNet.CheckState = 1
            Else
                FrmP.chkDifSaleNetPurNet.CheckState = 0
            End If

            ' vvipurchasenetdis and vvisalefalsescheme close the vvi group and follow the same
            ' True-only rule.
            If rs.Fields("vvipurchasenetdis").Value = True Then
                FrmP.chkVPurNetDis.CheckState = 1
            Else
                FrmP.chkVPurNetDis.CheckState = 0
            End If

            If rs.Fields("vvisalefalsescheme").Value = True Then
                FrmP.chkvvisalefalsescheme.CheckState = 1
            Else
                FrmP.chkvvisalefalsescheme.CheckState = 0
            End If

            ' appautoconversion is a numeric flag where only 1 counts as on. Val is applied before
            ' the test, so other values leave the box unchecked.
            If Val(rs.Fields("appautoconversion").Value) = 1 Then
                FrmP.ChkAppAutoConversion.CheckState = 1
            Else
                FrmP.ChkAppAutoConversion.CheckState = 0
            End If
            ' AppBatchChar is compared to "" without ToString, so the column is treated as a text
            ' column; null and empty both clear the box.
            If Not IsDBNull(rs.Fields("AppBatchChar").Value) Then
                If rs.Fields("AppBatchChar").Value <> "" Then
                    FrmP.TxtAppBatchChar.Text = rs.Fields("AppBatchChar").Value
                Else
                    FrmP.TxtAppBatchChar.Text = ""
                End If
            Else
                FrmP.TxtAppBatchChar.Text = ""
            End If
            ' The App-prefixed bill slip options are separate True/False flags, each with its own
            ' check box.
            If rs.Fields("Appdefbillslip").Value = True Then
                FrmP.ChkAppDefBillSlip.CheckState = 1
            Else
                FrmP.ChkAppDefBillSlip.CheckState = 0
            End If
            If rs.Fields("StoponAppbillSlip").Value = True Then
                FrmP.ChkStopOnAppbillSlip.CheckState = 1
            Else
                FrmP.ChkStopOnAppbillSlip.CheckState = 0
            End If
            If rs.Fields("AppShowbillslipoption").Value = True Then
                FrmP.ChkAppShowBillSlipOption.CheckState = 1
            Else
                FrmP.ChkAppShowBillSlipOption.CheckState = 0
            End If
            If rs.Fields("AppBillSlipDeleteafterconv").Value = True Then
                FrmP.ChkAppBillSlipDeleteafterconv.CheckState = 1
            Else
                FrmP.ChkAppBillSlipDeleteafterconv.CheckState = 0
            End If
            If rs.Fields("AppShowdiscountRs").Value = True Then
                FrmP.ChkAppShowdiscountRs.CheckState = 1
            Else
                FrmP.ChkAppShowdiscountRs.CheckState = 0
            End If
            If rs.Fields("AppShowCashDiscount").Value = True Then
                FrmP.ChkAppShowCashDiscount.CheckState = 1
            Else
                FrmP.ChkAppShowCashDiscount.CheckState = 0
            End If
            If rs.Fields("Apprateshowautoonqty").Value = True Then
                FrmP.ChkApprateshowautoonqty.CheckState = 1
            Else
                FrmP.ChkApprateshowautoonqty.CheckState = 0
            End If
            ' Like salespersonshow, this value is assigned with no null check, so a null leaves
            ' the text box with its previous contents after Resume Next.
            FrmP.Txtshowtoutsaleperson.Text = rs.Fields("Showtoutsalesperson").Value
            ' The t-prefixed columns repeat the sale-side stop and display options for the Chkto
            ' controls, and they follow the same True-only rule.
            If rs.Fields("tstoponcashcredit").Value = True Then
                FrmP.Chktostoponcashcredit.CheckState = 1
            Else
                FrmP.Chktostoponcashcredit.CheckState = 0
            End If
            If rs.Fields("tstoponextrafield").Value = True Then
                FrmP.Chktostoponextrafield.CheckState = 1
            Else
                FrmP.Chktostoponextrafield.CheckState = 0
            End If
            If rs.Fields("tstoponremarks").Value = True Then
                FrmP.Chktostoponremarks.CheckState = 1
            Else
                FrmP.Chktostoponremarks.CheckState = 0
            End If
            ' Uses the same cash or credit rule as DefaultCashcredit: only True selects "Activate
            ' Cash".
            If rs.Fields("defaultcashcredittout").Value = True Then
                FrmP.CmbDefaultCashCreditTout.Text = "Activate Cash"
            Else
                FrmP.CmbDefaultCashCreditTout.Text = "Activate Credit"
            End If
            If rs.Fields("toutpostinginaccount").Value = True Then
                FrmP.Chktopostinginaccount.CheckState = 1
            Else
                FrmP.Chktopostinginaccount.CheckState = 0
            End If
            If rs.Fields("toutpostinginreport").Value = True Then
                FrmP.Chktopostinginreport.CheckState = 1
            Else
                FrmP.Chktopostinginreport.CheckState = 0
            End If
            If rs.Fields("tstoponmaster").Value = True Then
                FrmP.Chktostoponmaster.CheckState = 1
            Else
                FrmP.Chktostoponmaster.CheckState = 0
            End If
            If rs.Fields("tstoponrate").Value = True Then
                FrmP.Chktostoponrate.CheckState = 1
            Else
                FrmP.Chktostoponrate.CheckState = 0
            End If
            If rs.Fields("tstopontax").Value = True Then
                FrmP.Chktostopontax.CheckState = 1
            Else
                FrmP.Chktostopontax.CheckState = 0
            End If
            If rs.Fields("toutstoponbatch").Value = True Then
                FrmP.Chktostoponbatch.CheckState = 1
            Else
                FrmP.Chktostoponbatch.CheckState = 0
            End If
            If rs.Fields("tstoponmastertax").Value = True Then
                FrmP.Chktostoponmastertax.CheckState = 1
            Else
                FrmP.Chktostoponmastertax.CheckState = 0
            End If
            If rs.Fields("tstoponfree").Value = True Then
                FrmP.Chktostoponfree.CheckState = 1
            Else
                FrmP.Chktostoponfree.CheckState = 0
            End If
            ' The column read here is named tstopnonreplace, while its box is Chktostoponreplace.
            ' Both names must stay paired if either is renamed.
            If rs.Fields("tstopnonreplace").Value = True Then
                FrmP.Chktostoponreplace.CheckState = 1
            Else
                FrmP.Chktostoponreplace.CheckState = 0
            End If
            If rs.Fields("tstoponbatchtoprint").Value = True Then
                FrmP.Chktostoponbatchtoprint.CheckState = 1
            Else
                FrmP.Chktostoponbatchtoprint.CheckState = 0
            End If
            If rs.Fields("schemeautosale").Value = True Then
                FrmP.Chktoschemeautosale.CheckState = 1
            Else
                FrmP.Chktoschemeautosale.CheckState = 0
            End If
            If rs.Fields("touthotinfo").Value = True Then
                FrmP.Chktohotinfo.CheckState = 1
            Else
                FrmP.Chktohotinfo.CheckState = 0
            End If
            If rs.Fields("toutautoshowqtyf2").Value = True Then
                FrmP.Chktoautoshowqtyf2.CheckState = 1
            Else
                FrmP.Chktoautoshowqtyf2.CheckState = 0
            End If
            ' Uses the same code table as DistStock above: 0 and 2 to 8, and 11 to 14, have their
            ' own texts, and any other code falls to "Show All Batch".
            If Val(rs.Fields("tdiststock").Value) = 2 Then
                FrmP.CmbTDistStock.Text = "Show Only Stock Batch"
            ElseIf Val(rs.Fields("tdiststock").Value) = 0 Then
                FrmP.CmbTDistStock.Text = "Show All Batch With All Stock Fields"
            ElseIf Val(rs.Fields("tdiststock").Value) = 3 Then
                FrmP.CmbTDistStock.Text = "Show All Batch With EntDate Asc"
            ElseIf Val(rs.Fields("tdiststock").Value) = 4 Then
                FrmP.CmbTDistStock.Text = "Show Only Stock Batch With EntDate Asc"
            ElseIf Val(rs.Fields("tdiststock").Value) = 5 Then
                FrmP.CmbTDistStock.Text = "Show All Batch With EntDate Desc"
            ElseIf Val(rs.Fields("tdiststock").Value) = 6 Then
                FrmP.CmbTDistStock.Text = "Show Only Stock Batch With EntDate Desc"
            ElseIf Val(rs.Fields("tdiststock").Value) = 7 Then
                FrmP.CmbTDistStock.Text = "Show All Batch With ExpDate Asc"
            ElseIf Val(rs.Fields("tdiststock").Value) = 8 Then
                FrmP.CmbTDistStock.Text = "Show Only Stock Batch With ExpDate Asc"
            ElseIf Val(rs.Fields("tdiststock").Value) = 11 Then
                FrmP.CmbTDistStock.Text = "Show All Batch Wise Asc Order"
            ElseIf Val(rs.Fields("tdiststock").Value) = 12 Then
                FrmP.CmbTDistStock.Text = "Show Only Stock Batch Wise Asc Order"
            ElseIf Val(rs.Fields("tdiststock").Value) = 13 Then
                FrmP.CmbTDistStock.Text = "Show All Without Expiry Batch"
            ElseIf Val(rs.Fields("tdiststock").Value) = 14 Then
                FrmP.CmbTDistStock.Text = "Show Positive Stock Without Expiry"
            Else : FrmP.CmbTDistStock.Text = "Show All Batch"
            End If
            ' stoponcompanypurchase begins the purchase-side flags, each read independently as
            ' True or False.
            If rs.Fields("stoponcompanypurchase").Value = True Then
                FrmP.ChkstopOncompanypur.CheckState = 1
            Else
                FrmP.ChkstopOncompanypur.CheckState = 0
            End If
            ' Only code 2 selects the excise-rate display. Any other value shows "Show Actual
            ' Rate".
            If Val(rs.Fields("PurrateStyle").Value) = 2 Then
                FrmP.CmbPurRateStyle.Text = "Show Purchase With Excise Rate"
            Else
                FrmP.CmbPurRateStyle.Text = "Show Actual Rate"
            End If
            ' Purchase rounding uses the same three-way codes as sale rounding: 2 shows upper, 1
            ' shows standard, and anything else shows none.
            If Val(rs.Fields("Roundedvaluepur").Value) = 2 Then
                FrmP.CmbRoundedValuePur.Text = "Upper Value Rounded"
            ElseIf Val(rs.Fields("Roundedvaluepur").Value) = 1 Then
                FrmP.CmbRoundedValuePur.Text = "Standard Rounded"
            Else : FrmP.CmbRoundedValuePur.Text = "No Rounded"
            End If
            If rs.Fields("showsalepurchasedis").Value = True Then
                FrmP.ChkshowSalePurDis.CheckState = 1
            Else
                FrmP.ChkshowSalePurDis.CheckState = 0
            End If
            If rs.Fields("showsalepurchasenetdis").Value = True Then
                FrmP.ChkShowSalePurNetDis.CheckState = 1
            Else
                FrmP.ChkShowSalePurNetDis.CheckState = 0
            End If
            If rs.Fields("purstoponexp").Value = True Then
                FrmP.ChkpurStopOnexp.CheckState = 1
            Else
                FrmP.ChkpurStopOnexp.CheckState = 0
            End If
            If rs.Fields("purchasestoponrate").Value = True Then
                FrmP.ChkPurStoponrate.CheckState = 1
            Else
                FrmP.ChkPurStoponrate.CheckState = 0
            End If
            If rs.Fields("pstoponpurchaserate").Value = True Then
                FrmP.ChkPstopOnPurrate.CheckState = 1
            Else
                FrmP.ChkPstopOnPurrate.CheckState = 0
            End If
            If rs.Fields("stoponpurchasetax").Value = True Then
                FrmP.ChkStopOnPurTax.CheckState = 1
            Else
                FrmP.ChkStopOnPurTax.CheckState = 0
            End If
            If rs.Fields("PAutonetcalculation").Value = True Then
                FrmP.ChkPautonetcalculation.CheckState = 1
            Else
                FrmP.ChkPautonetcalculation.CheckState = 0
            End If
            If rs.Fields("Purmastcheck").Value = True Then
                FrmP.ChkPurMastCheck.CheckState = 1
            Else
                FrmP.ChkPurMastCheck.CheckState = 0
            End If
            ' Challanautoconversion is a numeric flag where only 1 checks the box, matching the
            ' handling of appautoconversion.
            If Val(rs.Fields("Challanautoconversion").Value) = 1 Then
                FrmP.ChkChallanAutoConversion.CheckState = 1
            Else
                FrmP.ChkChallanAutoConversion.CheckState = 0
            End If
            If rs.Fields("Challanshowbillslipoption").Value = True Then
                FrmP.ChkChallanshowbillslipoption.CheckState = 1
            Else
                FrmP.ChkChallanshowbillslipoption.CheckState = 0
            End If
            ' The tin-prefixed and transfer-in columns form a parallel set of True/False flags,
            ' each read independently.
            If rs.Fields("stoponcompanytin").Value = True Then
                FrmP.chkStopOnCompanyTin.CheckState = 1
            Else
                FrmP.chkStopOnCompanyTin.CheckState = 0
            End If
            If rs.Fields("tinpostinginaccount").Value = True Then
                FrmP.chkTinPostingInAccount.CheckState = 1
            Else
                FrmP.chkTinPostingInAccount.CheckState = 0
            End If
            If rs.Fields("tinpostinginreport").Value = True Then
                FrmP.chkTinPostingInReport.CheckState = 1
            Else
                FrmP.chkTinPostingInReport.CheckState = 0
            End If
            If rs.Fields("tinstoponexp").Value = True Then
                FrmP.chkTinStopOnExp.CheckState = 1
            Else
                FrmP.chkTinStopOnExp.CheckState = 0
            End If
            If rs.Fields("tstopontinrate").Value = True Then
                FrmP.chktStoponTinRate.CheckState = 1
            Else
                FrmP.chktStoponTinRate.CheckState = 0
            End If
            If rs.Fields("transferinstoponrate").Value = True Then
                FrmP.chkTransferInStop.CheckState = 1
            Else
                FrmP.chkTransferInStop.CheckState = 0
            End If
            If rs.Fields("stopontransferintax").Value = True Then
                FrmP.chkStopOnTransferInTax.CheckState = 1
            Else
                FrmP.chkStopOnTransferInTax.CheckState = 0
            End If
            ' Print-order codes 10, 8, 6, 5, 4, 3 and 1 each have a display text. Values 0, 2, 7,
            ' 9 and anything else unlisted show "Entered By User". For example 6 selects "Company
            ' Wise Product Print In Dos".
            If Val(rs.Fields("productorder").Value) = 10 Then
                FrmP.CmbProductOrder.Text = "Group Wise Product Print In Dos"
            ElseIf Val(rs.Fields("productorder").Value) = 8 Then
                FrmP.CmbProductOrder.Text = "Tax Wise Product Print In Dos"
            ElseIf Val(rs.Fields("productorder").Value) = 6 Then
                FrmP.CmbProductOrder.Text = "Company Wise Product Print In Dos"
            ElseIf Val(rs.Fields("productorder").Value) = 5 Then
                FrmP.CmbProductOrder.Text = "Rack Wise Product Print In Dos"
            ElseIf Val(rs.Fields("productorder").Value) = 4 Then
                FrmP.CmbProductOrder.Text = "Godown Wise Product Print In Dos"
            ElseIf Val(rs.Fields("productorder").Value) = 3 Then
                FrmP.CmbProductOrder.Text = "Group By Product Print In Dos"
            ElseIf Val(rs.Fields("productorder").Value) = 1 Then
                FrmP.CmbProductOrder.Text = "Sorting On Product Name"
            Else : FrmP.CmbProductOrder.Text = "Entered By User"
            End If
            ' Print destination codes run from 7 down to 2. Both 1 and 0, as well as any unlisted
            ' value, select "Print To Dos Printer".
            If Val(rs.Fields("defaultprintdestination").Value) = 7 Then
                FrmP.cmbDefPdestn.Text = "Windows Draft"
            ElseIf Val(rs.Fields("defaultprintdestination").Value) = 6 Then
                FrmP.cmbDefPdestn.Text = "Windows Print"
            ElseIf Val(rs.Fields("defaultprintdestination").Value) = 5 Then
                FrmP.cmbDefPdestn.Text = "Preview In Edit Mode (DOS)"
            ElseIf Val(rs.Fields("defaultprintdestination").Value) = 4 Then
                FrmP.cmbDefPdestn.Text = "Append To File"
            ElseIf Val(rs.Fields("defaultprintdestination").Value) = 3 Then
                FrmP.cmbDefPdestn.Text = "Show Print Preview (DOS)"
            ElseIf Val(rs.Fields("defaultprintdestination").Value) = 2 Then
                FrmP.cmbDefPdestn.Text = "Print To File"
            Else
                FrmP.cmbDefPdestn.Text = "Print To Dos Printer"
            End If
            ' Only 2 selects condensed printing, and everything else selects normal text print.
            If Val(rs.Fields("defaultprintmode").Value) = 2 Then
                FrmP.cmbDefPmode.Text = "Condensed Text Print"
            Else
                FrmP.cmbDefPmode.Text = "Normal Text Print"
            End If
            ' The existence check uses "tearspaceReport" and the assignment uses
            ' "tearspacereport". ADO matches field names without regard to case, so both reach the
            ' same column.
            If Not IsDBNull(rs.Fields("tearspaceReport").Value) Then
                If rs.Fields("tearspaceReport").Value.ToString <> "" Then
                    FrmP.txtTearSpaceReport.Text = rs.Fields("tearspacereport").Value
                Else
                    FrmP.txtTearSpaceReport.Text = ""
                End If
            Else
                FrmP.txtTearSpaceReport.Text = ""
            End If
            If Not IsDBNull(rs.Fields("Notearspace").Value) Then
                If rs.Fields("Notearspace").Value.ToString <> "" Then
                    FrmP.TxtNoTearSpace.Text = rs.Fields("Notearspace").Value
                Else
                    FrmP.TxtNoTearSpace.Text = ""
                End If
            Else
                FrmP.TxtNoTearSpace.Text = ""
            End If
            ' The tear-off and page-eject options are True/False flags, with the report variants
            ' kept in their own columns.
            If rs.Fields("TearoffReport").Value = True Then
                FrmP.ChktearoffReport.CheckState = 1
            Else
                FrmP.ChktearoffReport.CheckState = 0
            End If
            If rs.Fields("tearoff").Value = True Then
                FrmP.ChkTearOff.CheckState = 1
            Else
                FrmP.ChkTearOff.CheckState = 0
            End If
            '--------------
            If rs.Fields("Pageejectreport").Value = True Then
                FrmP.ChkPageejectReport.CheckState = 1
            Else
                FrmP.ChkPageejectReport.CheckState = 0
            End If
            ' Partyprintname drives index 0 of the _ChkPartyPrintName_ group, the index the
            ' group's name refers to.
            If rs.Fields("Partyprintname").Value = True Then
                FrmP._ChkPartyPrintName_0.CheckState = 1
            Else
                FrmP._ChkPartyPrintName_0.CheckState = 0
            End If
            ' The report word columns are compared to "" without ToString, so they are treated as
            ' text columns; null and empty both clear the matching box.
            If Not IsDBNull(rs.Fields("toutreportword").Value) Then
                If rs.Fields("toutreportword").Value <> "" Then
                    FrmP.txTRptWord.Text = rs.Fields("toutreportword").Value
                Else
                    FrmP.txTRptWord.Text = ""
                End If
            Else
                FrmP.txTRptWord.Text = ""
            End If
            If Not IsDBNull(rs.Fields("tinreportword").Value) Then
                If rs.Fields("tinreportword").Value <> "" Then
                    FrmP.txTinRptWord.Text = rs.Fields("tinreportword").Value
                Else
                    FrmP.txTinRptWord.Text = ""
                End If
            Else
                FrmP.txTinRptWord.Text = ""
            End If
            If rs.Fields("AutoselectionMR").Value = True Then
                FrmP.ChkAutoSelectionMR.CheckState = 1
            Else
                FrmP.ChkAutoSelectionMR.CheckState = 0
            End If
            If rs.Fields("AutoselectionVR").Value = True Then
                FrmP.ChkAutoSelectionVR.CheckState = 1
            Else
                FrmP.ChkAutoSelectionVR.CheckState = 0
            End If
            If rs.Fields("AutoAdjustment").Value = True Then
                FrmP.ChkAutoAdjustment.CheckState = 1
            Else
                FrmP.ChkAutoAdjustment.CheckState = 0
            End If
            If Not IsDBNull(rs.Fields("SaleReportWord").Value) Then
                If rs.Fields("SaleReportWord").Value <> "" Then
                    FrmP.TxSaleReportWord.Text = rs.Fields("SaleReportWord").Value
                Else
                    FrmP.TxSaleReportWord.Text = ""
                End If
            Else
                FrmP.TxSaleReportWord.Text = ""
            End If
            If Not IsDBNull(rs.Fields("Purchasereportword").Value) Then
                If rs.Fields("Purchasereportword").Value <> "" Then
                    FrmP.TxPurReportWord.Text = rs.Fields("Purchasereportword").Value
                Else
                    FrmP.TxPurReportWord.Text = ""
                End If
            Else
                FrmP.TxPurReportWord.Text = ""
            End If
            ' The three outstanding-age columns fill three separate boxes. They are loaded
            ' independently, so this method does not check their relative order.
            If Not IsDBNull(rs.Fields("outstandingage1").Value) Then
                If rs.Fields("outstandingage1").Value.ToString <> "" Then
                    FrmP.txtOSage1.Text = rs.Fields("outstandingage1").Value
                Else
                    FrmP.txtOSage1.Text = ""
                End If
            Else
                FrmP.txtOSage1.Text = ""
            End If
            If Not IsDBNull(rs.Fields("outstandingage2").Value) Then
                If rs.Fields("outstandingage2").Value.ToString <> "" Then
                    FrmP.txtOSage2.Text = rs.Fields("outstandingage2").Value
                Else
                    FrmP.txtOSage2.Text = ""
                End If
            Else
                FrmP.txtOSage2.Text = ""
            End If
            If Not IsDBNull(rs.Fields("outstandingage3").Value) Then
                If rs.Fields("outstandingage3").Value.ToString <> "" Then
                    FrmP.txtOSage3.Text = rs.Fields("outstandingage3").Value
                Else
                    FrmP.txtOSage3.Text = ""
                End If
            Else
                FrmP.txtOSage3.Text = ""
            End If
            ' nearexpirydays is shown as text, and null or empty leaves the box blank.
            If Not IsDBNull(rs.Fields("nearexpirydays").Value) Then
                If rs.Fields("nearexpirydays").Value.ToString <> "" Then
                    FrmP.txtExpDays.Text = rs.Fields("nearexpirydays").Value
                Else
                    FrmP.txtExpDays.Text = ""
                End If
            Else
                FrmP.txtExpDays.Text = ""
            End If
            If rs.Fields("UseExpDate").Value = True Then
                FrmP.Chkuseexpdate.CheckState = 1
            Else
                FrmP.Chkuseexpdate.CheckState = 0
            End If
            If rs.Fields("scrollexpiry").Value = True Then
                FrmP.Chkscrollexpiry.CheckState = 1
            Else
                FrmP.Chkscrollexpiry.CheckState = 0
            End If
            ' Four separate tests choose one of four option buttons for codes 1 to 4. Any other
            ' value sets none of them, so the option chosen on an earlier load of the default form
            ' stays selected.
            If rs.Fields("scrolldata").Value = 1 Then
                FrmP.optScrlData1.Checked = True
            End If
            If rs.Fields("scrolldata").Value = 2 Then
                FrmP.optScrlData2.Checked = True
            End If
            If rs.Fields("scrolldata").Value = 3 Then
                FrmP.optScrlData3.Checked = True
            End If
            If rs.Fields("scrolldata").Value = 4 Then
                FrmP.optScrlData4.Checked = True
            End If
            ' PvtMarkAuto is shown as text with the usual null and empty handling.
            If Not IsDBNull(rs.Fields("PvtMarkAuto").Value) Then
                If rs.Fields("PvtMarkAuto").Value.ToString <> "" Then
                    FrmP.TxtPvtMarkAuto.Text = rs.Fields("PvtMarkAuto").Value
                Else
                    FrmP.TxtPvtMarkAuto.Text = ""
                End If
            Else
                FrmP.TxtPvtMarkAuto.Text = ""
            End If
            ' localtaxname is compared to "" without ToString, unlike vat just below, so it is
            ' treated as a text column.
            If Not IsDBNull(rs.Fields("localtaxname").Value) Then
                If rs.Fields("localtaxname").Value <> "" Then
                    FrmP.txtlocaltaxname.Text = rs.Fields("localtaxname").Value
                Else
                    FrmP.txtlocaltaxname.Text = ""
                End If
            Else
                FrmP.txtlocaltaxname.Text = ""
            End If
            If Not IsDBNull(rs.Fields("vat").Value) Then
                If rs.Fields("vat").Value.ToString <> "" Then
                    FrmP.txtvat.Text = rs.Fields("vat").Value
                Else
                    FrmP.txtvat.Text = ""
                End If
            Else
                FrmP.txtvat.Text = ""
            End If

            ' partytaxretailconv is a True/False flag loaded into its own check box.
            If rs.Fields("partytaxretailconv").Value = True Then
                FrmP.chkpartytaxretailconv.CheckState = 1
            Else
                FrmP.chkpartytaxretailconv.CheckState = 0
            End If

            ' The three product caption columns, for cases, unit size and pack, are each copied as
            ' text, so the form shows whatever captions are stored.
            If Not IsDBNull(rs.Fields("ProdCasesName").Value) Then
                If rs.Fields("ProdCasesName").Value <> "" Then
                    FrmP.TxtProdCasesName.Text = rs.Fields("ProdCasesName").Value
                Else
                    FrmP.TxtProdCasesName.Text = ""
                End If
            Else
                FrmP.TxtProdCasesName.Text = ""
            End If

            If Not IsDBNull(rs.Fields("ProdUnitSizeName").Value) Then
                If rs.Fields("ProdUnitSizeName").Value <> "" Then
                    FrmP.TxtProdUnitSizeName.Text = rs.Fields("ProdUnitSizeName").Value
                Else
                    FrmP.TxtProdUnitSizeName.Text = ""
                End If
            Else
                FrmP.TxtProdUnitSizeName.Text = ""
            End If

            If Not IsDBNull(rs.Fields("ProdDpackName").Value) Then
                If rs.Fields("ProdDpackName").Value <> "" Then
                    FrmP.TxtProdDpackName.Text = rs.Fields("ProdDpackName").Value
                Else
                    FrmP.TxtProdDpackName.Text = ""
                End If
            Else
                FrmP.TxtProdDpackName.Text = ""
            End If

            ' productprintname is a True/False flag set explicitly on every load.
            If rs.Fields("productprintname").Value = True Then
                FrmP.chkproductprintname.CheckState = 1
            Else
                FrmP.chkproductprintname.CheckState = 0
            End If

            ' This block writes through Sk_FrmParaNew, which is the same default instance held in
            ' FrmP. There is no Else branch, so a value other than 0, 1 or 2 leaves the combo text
            ' as it was.
            If rs.Fields("ShowCurrencyBox").Value = 0 Then
                Sk_FrmParaNew.CmbCurrencyBox.Text = "Don't Show"
            ElseIf rs.Fields("ShowCurrencyBox").Value = 1 Then
                Sk_FrmParaNew.CmbCurrencyBox.Text = "Show (Not Mandatory)"
            ElseIf rs.Fields("ShowCurrencyBox").Value = 2 Then
                Sk_FrmParaNew.CmbCurrencyBox.Text = "Show (Mandatory)"
            End If

        End If
        ' Cleanup runs after the mapping, or after it is skipped, and closes the recordset only
        ' when it is still open, which is State 1.
        If rs IsNot Nothing Then
            If rs.State = 1 Then
                rs.Close()
            End If
        End If
        ' Clearing the locals drops this method's references to the form and to the ADO objects.
        ' The form itself keeps the values just loaded.
        FrmP = Nothing
        mcnt = Nothing
        cn = Nothing
        rs = Nothing
        ' Exit Sub keeps the normal path from running into the error handler below it.
        Exit Sub
err_Renamed:
        ' Resume Next continues at the statement after the one that failed. Because the handler is
        ' still active, each later error is handled the same way, and the method never reports a
        ' failure to its caller.
        Resume Next
    End Sub

End Module
