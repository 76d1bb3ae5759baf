' Moves the application's settings between the Sk_FrmPara form and two tables: the single-row
' Parameter table, which holds one column per setting, and Parameter2, which holds one named row
' per extra setting shown in the Rk_FlexGrid1 grid. writeParameter copies every form control into
' the first Parameter row and then calls WriteParameter2 to insert or update each grid row.
' readParameter does the reverse, first creating an empty Parameter row if none exists, and relies
' on the small Get/Set helpers to turn nulls into blank text or unchecked boxes.
' RkAutoUpdatedParameter2 and Rk_DeleteParameterName act on individual Parameter2 rows and keep
' the grid in step. Column names and control-to-column pairings are repeated in the read and write
' routines, so adding or renaming a setting means changing both places. Some routines continue
' past errors; others pause and retry when the error text reports a lock.
Option Strict Off
Option Explicit On
Imports ADODB
Module Sk_ModPara
    ''' <summary>
    ''' Saves the form into Parameter. Because of On Error Resume Next, a missing column, a type
    ''' mismatch or a failed open does not stop the routine: that statement is skipped, later
    ''' assignments still run, WriteParameter2 is still called, and no failure is reported to the
    ''' caller.
    ''' </summary>
    Sub writeParameter()
        On Error Resume Next
        Dim I As Integer
        Dim Con1 As ADODB.Connection
        Dim rs1 As ADODB.Recordset
        Dim mSchemeMode As Integer
        Dim mSql As String = String.Empty
        ' Every control is read through the default instance of Sk_FrmPara, not through a form
        ' passed in, so this must run while that instance holds the values to be saved.
        With Sk_FrmPara
            Con1 = New ADODB.Connection
            rs1 = New ADODB.Recordset

            ' This connection is opened from the ADOStrcnn string and is separate from the shared
            ' G_Con that WriteParameter2 uses.
            Con1.Open(ADOStrcnn)
            mSql = "Select * From Parameter"
            ' The numeric arguments are the ADO constants adOpenStatic (3) and adLockPessimistic
            ' (2). A static cursor makes RecordCount return the real row count, and the next lines
            ' depend on that count.
            rs1.Open(mSql, Con1, 3, 2)
            I = rs1.RecordCount
            If I = 0 Then rs1.AddNew()

            ' Blank text is stored as DBNull rather than as an empty string. readParameter turns
            ' both back into "" through GetStringFieldValue, so the two are indistinguishable on
            ' reload.
            If .TxtMedicinecode.Text.Trim <> "" Then rs1.Fields("Medicinecode").Value = .TxtMedicinecode.Text.Trim Else rs1.Fields("Medicinecode").Value = System.DBNull.Value
            ' Val reads only the leading numeric part of the text, so "12abc" is stored as 12 and
            ' an empty or non-numeric box is stored as 0, never as null.
            rs1.Fields("Usepartydetail").Value = Val(.TxtUsePartydetail.Text)
            rs1.Fields("prodselection").Value = Val(.TxtProdSelection.Text)
            rs1.Fields("decimalupto").Value = Val(.txtDec.Text)
            rs1.Fields("minimummargin").Value = Val(.txtMinMargin.Text)
            If .txtMarginMsg.Text.Trim <> "" Then rs1.Fields("marginmessage").Value = .txtMarginMsg.Text.Trim Else rs1.Fields("marginmessage").Value = System.DBNull.Value
            rs1.Fields("nearexpirydays").Value = Val(.txtExpDays.Text)
            rs1.Fields("poutstandingdays").Value = Val(.txtOSDays.Text)
            rs1.Fields("crstockvalue").Value = Val(.txtCrStVal.Text)
            rs1.Fields("drstockvalue").Value = Val(.txtDrStVal.Text)
            rs1.Fields("opstockvalue").Value = Val(.txtOpStVal.Text)
            rs1.Fields("clstockvalue").Value = Val(.txtClStVal.Text)
            ' For combo boxes too, only a leading number in the displayed text survives Val. An
            ' item whose text does not start with digits is stored as 0, and readParameter later
            ' shows the stored number itself as the combo text.
            rs1.Fields("roundedvalue").Value = Val(.cmbRndVal.Text)

            ' The index of each cmbProdOrder element is tied to a fixed column. readParameter
            ' fills the same indexes from the same columns, so the two mappings must stay aligned
            ' when elements are added or reordered.
            rs1.Fields("productorder").Value = Val(.cmbProdOrder(0).Text)
            rs1.Fields("DisplayInfoBar").Value = Val(.cmbProdOrder(1).Text)
            rs1.Fields("ShowProdQty").Value = Val(.cmbProdOrder(2).Text)
            rs1.Fields("LockInvNo").Value = Val(.cmbProdOrder(3).Text)
            rs1.Fields("ShowRsAmtDis").Value = Val(.cmbProdOrder(4).Text)
            rs1.Fields("AdjustLock").Value = Val(.cmbProdOrder(5).Text)
            rs1.Fields("MrpChangeOnScheme").Value = Val(.cmbProdOrder(6).Text)

            ' Indexes 1 to 4 of the ChkPartyPrintName array hold unrelated flags. Index 0 is saved
            ' further down as Partyprintname. Check boxes are always written as True or False,
            ' never null.
            If .ChkPartyPrintName(1).Checked = True Then rs1.Fields("ProductSelectionGrid").Value = True Else rs1.Fields("ProductSelectionGrid").Value = False
            If .ChkPartyPrintName(2).Checked = True Then rs1.Fields("ShowKot").Value = True Else rs1.Fields("ShowKot").Value = False
            If .ChkPartyPrintName(3).Checked = True Then rs1.Fields("AdjustCheck").Value = True Else rs1.Fields("AdjustCheck").Value = False
            If .ChkPartyPrintName(4).Checked = True Then rs1.Fields("AllowBkDateInvoice").Value = True Else rs1.Fields("AllowBkDateInvoice").Value = False


            ' The three exact display texts map to 0, 1 and 2, and readParameter maps them back.
            ' If the combo text matches none of them, including a difference in case or spacing,
            ' ShowCurrencyBox is not assigned: an existing row keeps its old value and a new row
            ' keeps the column default.
            If Sk_FrmPara.CmbCurrencyBox.Text.Trim = "Don't Show" Then
                rs1.Fields("ShowCurrencyBox").Value = 0
            ElseIf Sk_FrmPara.CmbCurrencyBox.Text.Trim = "Show (Not Mandatory)" Then
                rs1.Fields("ShowCurrencyBox").Value = 1
            ElseIf Sk_FrmPara.CmbCurrencyBox.Text.Trim = "Show (Mandatory)" Then
                rs1.Fields("ShowCurrencyBox").Value = 2
            End If

            If .Chkuseexpdate.Checked = True Then rs1.Fields("UseExpDate").Value = True Else rs1.Fields("UseExpDate").Value = False
            If .Chkscrollexpiry.Checked = True Then rs1.Fields("scrollexpiry").Value = True Else rs1.Fields("scrollexpiry").Value = False
            If .Chkmasterlock.Checked = True Then rs1.Fields("masterlock").Value = True Else rs1.Fields("masterlock").Value = False
            If .Chkcomboascdec.Checked = True Then rs1.Fields("comboascdsc").Value = True Else rs1.Fields("comboascdsc").Value = False
            ' Although it sits among check boxes, showcurrentbal is numeric and parsed from a text
            ' box.
            rs1.Fields("showcurrentbal").Value = Val(.txtshowcurrentbal.Text)
            If .Chkdefaultmboxcancel.Checked = True Then rs1.Fields("defaultmboxcancel").Value = True Else rs1.Fields("defaultmboxcancel").Value = False
            If .Chkfreecalculationinfraction.Checked = True Then rs1.Fields("freecalculationinfraction").Value = True Else rs1.Fields("freecalculationinfraction").Value = False
            If .ChkmessageboxonschemeRNI.Checked = True Then rs1.Fields("msgboxonschemerni").Value = True Else rs1.Fields("msgboxonschemerni").Value = False
            If .ChkNonmovingProduct.Checked = True Then rs1.Fields("nonmovingproduct").Value = True Else rs1.Fields("nonmovingproduct").Value = False
            If .ChkGodown.Checked = True Then rs1.Fields("godown").Value = True Else rs1.Fields("godown").Value = False
            If .ChkInvoiceFormatSelection.Checked = True Then rs1.Fields("Invoiceformatselection").Value = True Else rs1.Fields("Invoiceformatselection").Value = False
            If .ChkAutoSelectionMR.Checked = True Then rs1.Fields("AutoselectionMR").Value = True Else rs1.Fields("AutoselectionMR").Value = False
            If .ChkAutoAdjustment.Checked = True Then rs1.Fields("AutoAdjustment").Value = True Else rs1.Fields("AutoAdjustment").Value = False
            If .ChkAutoSelectionVR.Checked = True Then rs1.Fields("AutoselectionVR").Value = True Else rs1.Fields("AutoselectionVR").Value = False
            If .ChkGodNegative.Checked = True Then rs1.Fields("Godnegative").Value = True Else rs1.Fields("Godnegative").Value = False
            If .ChkPartyPrintName(0).Checked = True Then rs1.Fields("Partyprintname").Value = True Else rs1.Fields("Partyprintname").Value = False

            ' Only the checked radio button sets scrolldata, to 1, 2, 3 or 4. If none is checked,
            ' the column keeps its previous value. readParameter reverses this by finding the
            ' control named optScrlData plus the stored number.
            If .optScrlData1.Checked = True Then rs1.Fields("scrolldata").Value = 1
            If .optScrlData2.Checked = True Then rs1.Fields("scrolldata").Value = 2
            If .optScrlData3.Checked = True Then rs1.Fields("scrolldata").Value = 3
            If .optScrlData4.Checked = True Then rs1.Fields("scrolldata").Value = 4
            If .TxBatchtoPrint.Text.Trim <> "" Then rs1.Fields("BatchtoPrint").Value = .TxBatchtoPrint.Text.Trim Else rs1.Fields("BatchtoPrint").Value = System.DBNull.Value
            If .TxSaleReportWord.Text.Trim <> "" Then rs1.Fields("SaleReportWord").Value = .TxSaleReportWord.Text.Trim Else rs1.Fields("SaleReportWord").Value = System.DBNull.Value
            If .TxPurReportWord.Text.Trim <> "" Then rs1.Fields("Purchasereportword").Value = .TxPurReportWord.Text.Trim Else rs1.Fields("Purchasereportword").Value = System.DBNull.Value
            ' tdiststock and Showtoutsalesperson are numbers parsed with Val, like the other
            ' text-box settings.
            rs1.Fields("tdiststock").Value = Val(.Txttdiststock.Text)
            If .Chktostoponmaster.Checked = True Then rs1.Fields("tstoponmaster").Value = True Else rs1.Fields("tstoponmaster").Value = False
            rs1.Fields("Showtoutsalesperson").Value = Val(.Txtshowtoutsaleperson.Text)
            If .Chktostoponrate.Checked = True Then rs1.Fields("tstoponrate").Value = True Else rs1.Fields("tstoponrate").Value = False
            If .Chktostoponreplace.Checked = True Then rs1.Fields("tstopnonreplace").Value = True Else rs1.Fields("tstopnonreplace").Value = False
            If .Chktostoponcashcredit.Checked = True Then rs1.Fields("tstoponcashcredit").Value = True Else rs1.Fields("tstoponcashcredit").Value = False
            If .Chktostopontax.Checked = True Then rs1.Fields("tstopontax").Value = True Else rs1.Fields("tstopontax").Value = False
            If .Chktostoponmastertax.Checked = True Then rs1.Fields("tstoponmastertax").Value = True Else rs1.Fields("tstoponmastertax").Value = False
            If .Chktostoponextrafield.Checked = True Then rs1.Fields("tstoponextrafield").Value = True Else rs1.Fields("tstoponextrafield").Value = False
            If .Chktostoponremarks.Checked = True Then rs1.Fields("tstoponremarks").Value = True Else rs1.Fields("tstoponremarks").Value = False
            If .Chktostoponfree.Checked = True Then rs1.Fields("tstoponfree").Value = True Else rs1.Fields("tstoponfree").Value = False
            If .Chktostoponbatchtoprint.Checked = True Then rs1.Fields("tstoponbatchtoprint").Value = True Else rs1.Fields("tstoponbatchtoprint").Value = False
            If .Chktodefaultcashcredittout.Checked = True Then rs1.Fields("defaultcashcredittout").Value = True Else rs1.Fields("defaultcashcredittout").Value = False
            If .Chktostoponbatch.Checked = True Then rs1.Fields("toutstoponbatch").Value = True Else rs1.Fields("toutstoponbatch").Value = False
            If .Chktopostinginaccount.Checked = True Then rs1.Fields("toutpostinginaccount").Value = True Else rs1.Fields("toutpostinginaccount").Value = False
            If .Chktopostinginreport.Checked = True Then rs1.Fields("toutpostinginreport").Value = True Else rs1.Fields("toutpostinginreport").Value = False
            If .Chktoautonetcalculation.Checked = True Then rs1.Fields("tautonetcalculation").Value = True Else rs1.Fields("tautonetcalculation").Value = False
            If .Chktohotinfo.Checked = True Then rs1.Fields("touthotinfo").Value = True Else rs1.Fields("touthotinfo").Value = False
            If .Chktoautoshowqtyf2.Checked = True Then rs1.Fields("toutautoshowqtyf2").Value = True Else rs1.Fields("toutautoshowqtyf2").Value = False
            If .Chktoschemeautosale.Checked = True Then rs1.Fields("schemeautosale").Value = True Else rs1.Fields("schemeautosale").Value = False

            ' Print destination and mode are stored as the leading number of the combo text, in
            ' the same way as the other numeric combos.
            rs1.Fields("defaultprintdestination").Value = Val(.cmbDefPdestn.Text)
            rs1.Fields("defaultprintmode").Value = Val(.cmbDefPmode.Text)
            rs1.Fields("tearspacereport").Value = Val(.txtTearSpaceReport.Text)

            ' batchprintname is assigned here and again, from the same text box, in a later group.
            ' The later assignment leaves the same value.
            If .txtBatchPname.Text.Trim <> "" Then rs1.Fields("batchprintname").Value = .txtBatchPname.Text.Trim Else rs1.Fields("batchprintname").Value = System.DBNull.Value
            If .ChkTearOff.Checked = True Then rs1.Fields("tearoff").Value = True Else rs1.Fields("tearoff").Value = False
            If .ChkShowPrintEditMode.Checked = True Then rs1.Fields("showprinteditmode").Value = True Else rs1.Fields("showprinteditmode").Value = False
            If .ChkStoponBatchToPrint.Checked = True Then rs1.Fields("stoponbatchtoprint").Value = True Else rs1.Fields("stoponbatchtoprint").Value = False

            If .ChkCustomHeadReport.Checked = True Then rs1.Fields("customheadreport").Value = True Else rs1.Fields("customheadreport").Value = False
            If .ChktearoffReport.Checked = True Then rs1.Fields("TearoffReport").Value = True Else rs1.Fields("TearoffReport").Value = False

            If .ChkPageejectReport.Checked = True Then rs1.Fields("Pageejectreport").Value = True Else rs1.Fields("Pageejectreport").Value = False
            ' Notearspace is parsed with Val, so blank text becomes 0.
            rs1.Fields("Notearspace").Value = Val(.TxtNoTearSpace.Text)

            If .txTRptWord.Text.Trim <> "" Then rs1.Fields("toutreportword").Value = .txTRptWord.Text.Trim Else rs1.Fields("toutreportword").Value = System.DBNull.Value
            If .txTinRptWord.Text.Trim <> "" Then rs1.Fields("tinreportword").Value = .txTinRptWord.Text.Trim Else rs1.Fields("tinreportword").Value = System.DBNull.Value
            rs1.Fields("reportLessDis").Value = Val(.txtRptLessDis.Text)
            ' The three outstanding-age values are stored independently. No ordering between them
            ' is enforced here.
            rs1.Fields("outstandingage1").Value = Val(.txtOSage1.Text)
            rs1.Fields("outstandingage2").Value = Val(.txtOSage2.Text)
            rs1.Fields("outstandingage3").Value = Val(.txtOSage3.Text)

            ' Challanautoconversion and appautoconversion are numeric settings taken from text
            ' boxes.
            rs1.Fields("Challanautoconversion").Value = Val(.TxtChallanAutoConversion.Text)
            If .ChkChallanshowbillslipoption.Checked = True Then rs1.Fields("Challanshowbillslipoption").Value = True Else rs1.Fields("Challanshowbillslipoption").Value = False

            rs1.Fields("appautoconversion").Value = Val(.TxtAppAutoconversion.Text)
            If .TxtAppBatchChar.Text.Trim <> "" Then rs1.Fields("AppBatchChar").Value = .TxtAppBatchChar.Text.Trim Else rs1.Fields("AppBatchChar").Value = System.DBNull.Value
            If .txtBatchPname.Text.Trim <> "" Then rs1.Fields("batchprintname").Value = .txtBatchPname.Text.Trim Else rs1.Fields("batchprintname").Value = System.DBNull.Value

            If .ChkAppDefBillSlip.Checked = True Then rs1.Fields("Appdefbillslip").Value = True Else rs1.Fields("Appdefbillslip").Value = False
            If .ChkStopOnAppbillSlip.Checked = True Then rs1.Fields("StoponAppbillSlip").Value = True Else rs1.Fields("StoponAppbillSlip").Value = False
            If .ChkAppShowdiscountRs.Checked = True Then rs1.Fields("AppShowdiscountRs").Value = True Else rs1.Fields("AppShowdiscountRs").Value = False
            If .ChkAppShowCashDiscount.Checked = True Then rs1.Fields("AppShowCashDiscount").Value = True Else rs1.Fields("AppShowCashDiscount").Value = False
            If .ChkAppShowBillSlipOption.Checked = True Then rs1.Fields("AppShowbillslipoption").Value = True Else rs1.Fields("AppShowbillslipoption").Value = False
            If .ChkAppBillSlipMultiWindow.Checked = True Then rs1.Fields("Appbillslipmultiwindow").Value = True Else rs1.Fields("Appbillslipmultiwindow").Value = False

            If .ChkAppBillSlipDeleteafterconv.Checked = True Then rs1.Fields("AppBillSlipDeleteafterconv").Value = True Else rs1.Fields("AppBillSlipDeleteafterconv").Value = False
            If .ChkApprateshowautoonqty.Checked = True Then rs1.Fields("Apprateshowautoonqty").Value = True Else rs1.Fields("Apprateshowautoonqty").Value = False

            If .chkTinPostingInReport.Checked = True Then rs1.Fields("tinpostinginreport").Value = True Else rs1.Fields("tinpostinginreport").Value = False
            If .chkStopOnCompanyTin.Checked = True Then rs1.Fields("stoponcompanytin").Value = True Else rs1.Fields("stoponcompanytin").Value = False
            If .chkTinStopOnExp.Checked = True Then rs1.Fields("tinstoponexp").Value = True Else rs1.Fields("tinstoponexp").Value = False
            If .chktStoponTinRate.Checked = True Then rs1.Fields("tstopontinrate").Value = True Else rs1.Fields("tstopontinrate").Value = False
            If .chkTransferInStop.Checked = True Then rs1.Fields("transferinstoponrate").Value = True Else rs1.Fields("transferinstoponrate").Value = False
            If .chkStopOnTransferInTax.Checked = True Then rs1.Fields("stopontransferintax").Value = True Else rs1.Fields("stopontransferintax").Value = False
            If .chkTinPostingInAccount.Checked = True Then rs1.Fields("tinpostinginaccount").Value = True Else rs1.Fields("tinpostinginaccount").Value = False

            ' These purchase settings are numeric even though two of the names read like switches.
            ' Non-numeric text becomes 0.
            rs1.Fields("PurrateStyle").Value = Val(.TxtPurrateStyle.Text)
            rs1.Fields("StoponPurexcise").Value = Val(.TxtStoponpurexcise.Text)
            rs1.Fields("Roundedvaluepur").Value = Val(.TxtRoundedvaluepur.Text)

            If .ChkPautonetcalculation.Checked = True Then rs1.Fields("PAutonetcalculation").Value = True Else rs1.Fields("PAutonetcalculation").Value = False
            If .ChkPurMastCheck.Checked = True Then rs1.Fields("Purmastcheck").Value = True Else rs1.Fields("Purmastcheck").Value = False
            If .ChkstopOncompanypur.Checked = True Then rs1.Fields("stoponcompanypurchase").Value = True Else rs1.Fields("stoponcompanypurchase").Value = False
            If .ChkshowSalePurDis.Checked = True Then rs1.Fields("showsalepurchasedis").Value = True Else rs1.Fields("showsalepurchasedis").Value = False
            If .ChkShowSalePurNetDis.Checked = True Then rs1.Fields("showsalepurchasenetdis").Value = True Else rs1.Fields("showsalepurchasenetdis").Value = False
            If .ChkpurStopOnexp.Checked = True Then rs1.Fields("purstoponexp").Value = True Else rs1.Fields("purstoponexp").Value = False
            If .ChkPurStoponrate.Checked = True Then rs1.Fields("purchasestoponrate").Value = True Else rs1.Fields("purchasestoponrate").Value = False
            If .ChkStopOnPurTax.Checked = True Then rs1.Fields("stoponpurchasetax").Value = True Else rs1.Fields("stoponpurchasetax").Value = False
            If .ChkPstopOnPurrate.Checked = True Then rs1.Fields("pstoponpurchaserate").Value = True Else rs1.Fields("pstoponpurchaserate").Value = False

            ' Each cmbDistLock index goes to a fixed column: 3 to LockSaleRate, 1 to
            ' LockSaleDiscount, 2 to ShowRsCalAmt and 0 to DistLock. readParameter uses the same
            ' index-to-column pairs.
            rs1.Fields("LockSaleRate").Value = Val(.cmbDistLock(3).Text)
            rs1.Fields("LockSaleDiscount").Value = Val(.cmbDistLock(1).Text)
            rs1.Fields("ShowRsCalAmt").Value = Val(.cmbDistLock(2).Text)

            rs1.Fields("SaleDefPcode").Value = Val(.TxtSaleDefPcode.Text)
            rs1.Fields("PvtMarkAuto").Value = Val(.TxtPvtMarkAuto.Text)
            rs1.Fields("Bookno").Value = Val(.TxtBookNo.Text)
            rs1.Fields("DistLock").Value = Val(.cmbDistLock(0).Text)
            rs1.Fields("DistStock").Value = Val(.cmbDistStock.Text)

            rs1.Fields("autoschemesalefrom").Value = Val(.cmbAutoSchemeSale.Text)
            rs1.Fields("saleshowpurchaserate").Value = Val(.cmbSshPurRate.Text)
            rs1.Fields("saleshownetrate").Value = Val(.cmbSshNetRate.Text)
            rs1.Fields("saleprofitcontrol").Value = Val(.cmbSpftCtrl.Text)
            If .chkstopontax.Checked = True Then rs1.Fields("stopontax").Value = True Else rs1.Fields("stopontax").Value = False
            If .chknegativebilling.Checked = True Then rs1.Fields("negativebilling").Value = True Else rs1.Fields("negativebilling").Value = False
            If .chkReplace.Checked = True Then rs1.Fields("stoponreplace").Value = True Else rs1.Fields("stoponreplace").Value = False
            If .chkRate.Checked = True Then rs1.Fields("stoponrate").Value = True Else rs1.Fields("stoponrate").Value = False
            If .chkMaster.Checked = True Then rs1.Fields("stoponmaster").Value = True Else rs1.Fields("stoponmaster").Value = False
            ' threediscount comes from the combo's leading number. On reload it is written back
            ' with SetControlText, which does not trim.
            rs1.Fields("threediscount").Value = Val(.Comb3Disc.Text)

            ' The multi-discount state is recovered from the text of txtCommon(0) by a
            ' case-insensitive comparison with four fixed labels. Any other text leaves
            ' mmultiDiscount at its Integer default of 0, which stores "off". Example: "multi
            ' discount: on (3 disc)" upper-cases to the third label, so 3 is stored.
            Dim mmultiDiscount As Integer
            If .txtCommon(0).Text.ToUpper = "Multi Discount: OFF".ToUpper Then
                mmultiDiscount = 0
            ElseIf .txtCommon(0).Text.ToUpper = "Multi Discount: ON (2 Disc)".ToUpper Then
                mmultiDiscount = 2
            ElseIf .txtCommon(0).Text.ToUpper = "Multi Discount: ON (3 Disc)".ToUpper Then
                mmultiDiscount = 3
            ElseIf .txtCommon(0).Text.ToUpper = "Multi Discount: ON (4 Disc)".ToUpper Then
                mmultiDiscount = 4
            End If
            ' The value round-trips through ToString and Val, so it is stored as 0, 2, 3 or 4.
            ' SetMultiDiscountText turns these numbers back into the same labels.
            rs1.Fields("multidiscount").Value = Val(mmultiDiscount.ToString)

            If .chkMstTax.Checked = True Then rs1.Fields("stoponmastertax").Value = True Else rs1.Fields("stoponmastertax").Value = False
            If .chkShSMargin.Checked = True Then rs1.Fields("showsalemargin").Value = True Else rs1.Fields("showsalemargin").Value = False
            If .chkSBatch.Checked = True Then rs1.Fields("salestoponbatch").Value = True Else rs1.Fields("salestoponbatch").Value = False
            If .chkHotInfo.Checked = True Then rs1.Fields("hotinfo").Value = True Else rs1.Fields("hotinfo").Value = False
            If .chkVSaleNet.Checked = True Then rs1.Fields("vvisalenet").Value = True Else rs1.Fields("vvisalenet").Value = False

            If .chkFree.Checked = True Then rs1.Fields("stoponfree").Value = True Else rs1.Fields("stoponfree").Value = False
            If .chkDisTotal.Checked = True Then rs1.Fields("discountontotal").Value = True Else rs1.Fields("discountontotal").Value = False
            If .chkSautoShQtyF2.Checked = True Then rs1.Fields("saleautoshowqtyf2").Value = True Else rs1.Fields("saleautoshowqtyf2").Value = False
            If .chkVScheme.Checked = True Then rs1.Fields("vvischeme").Value = True Else rs1.Fields("vvischeme").Value = False
            If .chkVPurDis.Checked = True Then rs1.Fields("vvipurchasediscount").Value = True Else rs1.Fields("vvipurchasediscount").Value = False
            If .chkDifSaleNetPurNet.Checked = True Then rs1.Fields("vvidiffsalenettopurchasenet").Value = True Else rs1.Fields("vvidiffsalenettopurchasenet").Value = False
            If .chkVPurNetDis.Checked = True Then rs1.Fields("vvipurchasenetdis").Value = True Else rs1.Fields("vvipurchasenetdis").Value = False
            If .chkVDiffMrpSale.Checked = True Then rs1.Fields("vvidiffmrptosale").Value = True Else rs1.Fields("vvidiffmrptosale").Value = False
            If .chkVPurNet.Checked = True Then rs1.Fields("vvipurchasenet").Value = True Else rs1.Fields("vvipurchasenet").Value = False
            If .chkVDiffTradeSale.Checked = True Then rs1.Fields("vvidifftradetosale").Value = True Else rs1.Fields("vvidifftradetosale").Value = False
            If .chkVDiffSalePur.Checked = True Then rs1.Fields("vvidiffsaletopurchase").Value = True Else rs1.Fields("vvidiffsaletopurchase").Value = False
            If .chkShSPurDetail.Checked = True Then rs1.Fields("showsalepurchasedetail").Value = True Else rs1.Fields("showsalepurchasedetail").Value = False
            If .chkVMarginPer.Checked = True Then rs1.Fields("vvimargininper").Value = True Else rs1.Fields("vvimargininper").Value = False
            If .chkDiffMrpTrade.Checked = True Then rs1.Fields("vvidiffmrptotrade").Value = True Else rs1.Fields("vvidiffmrptotrade").Value = False
            If .chkDefCcredit.Checked = True Then rs1.Fields("DefaultCashcredit").Value = True Else rs1.Fields("DefaultCashcredit").Value = False

            ' discountontotal is written again a few lines below from the same check box, so the
            ' final value is the same.
            rs1.Fields("salespersonshow").Value = Val(.Txtshowsaleperson.Text)
            If .chkDisTotal.Checked = True Then rs1.Fields("discountontotal").Value = True Else rs1.Fields("discountontotal").Value = False
            If .chkOrderQty.Checked = True Then rs1.Fields("stoponorderqty").Value = True Else rs1.Fields("stoponorderqty").Value = False

            If .chkCcredit.Checked = True Then rs1.Fields("stoponcashcredit").Value = True Else rs1.Fields("stoponcashcredit").Value = False
            If .ChkVPurrate.Checked = True Then rs1.Fields("vvipurchaserate").Value = True Else rs1.Fields("vvipurchaserate").Value = False
            If .Chkdiffmarginamount.Checked = True Then rs1.Fields("vvimarginamount").Value = True Else rs1.Fields("vvimarginamount").Value = False
            If .ChkSalesextrafield.Checked = True Then rs1.Fields("salesextrafield").Value = True Else rs1.Fields("salesextrafield").Value = False
            If .ChkSetfocusoninvno.Checked = True Then rs1.Fields("Setfocusoninvno").Value = True Else rs1.Fields("Setfocusoninvno").Value = False
            If .ChkStoponRsDisinsale.Checked = True Then rs1.Fields("Stoponrsdisinsale").Value = True Else rs1.Fields("Stoponrsdisinsale").Value = False

            If .ChkMultiuser.Checked = True Then rs1.Fields("Multiuser").Value = True Else rs1.Fields("Multiuser").Value = False

            If .ChkStoponPartyAdd.Checked = True Then rs1.Fields("stoponpartyaddress").Value = True Else rs1.Fields("stoponpartyaddress").Value = False
            If .ChkStopOnbillingon.Checked = True Then rs1.Fields("stoponbillingon").Value = True Else rs1.Fields("stoponbillingon").Value = False
            ' Five discount totals are parsed separately. A blank box stores 0 rather than null.
            rs1.Fields("discount1total").Value = Val(.TxtDis1.Text)
            rs1.Fields("discount2total").Value = Val(.TxtDis2.Text)
            rs1.Fields("discount3total").Value = Val(.TxtDis3.Text)
            rs1.Fields("discount4total").Value = Val(.TxtDis4.Text)
            rs1.Fields("discount5total").Value = Val(.TxtDis5.Text)

            If .chkbookmultidiscount.Checked = True Then rs1.Fields("bookmultidiscount").Value = True Else rs1.Fields("bookmultidiscount").Value = False
            If .chkdiststoponscheme.Checked = True Then rs1.Fields("diststoponscheme").Value = True Else rs1.Fields("diststoponscheme").Value = False
            If .chkpartytaxretailconv.Checked = True Then rs1.Fields("partytaxretailconv").Value = True Else rs1.Fields("partytaxretailconv").Value = False
            If .chkproductprintname.Checked = True Then rs1.Fields("productprintname").Value = True Else rs1.Fields("productprintname").Value = False

            If .chkstoponsaleaddress.Checked = True Then rs1.Fields("stoponsaleaddress").Value = True Else rs1.Fields("stoponsaleaddress").Value = False
            If .chkvvisalefalsescheme.Checked = True Then rs1.Fields("vvisalefalsescheme").Value = True Else rs1.Fields("vvisalefalsescheme").Value = False

            ' barcodeactive, billseriessize, nonpharma and vat are numbers parsed with Val. Text
            ' such as "yes" becomes 0.
            rs1.Fields("barcodeactive").Value = Val(.txtbarcodeactive.Text)
            rs1.Fields("billseriessize").Value = Val(.txtbillseriessize.Text)
            rs1.Fields("nonpharma").Value = Val(.txtnonpharma.Text)
            rs1.Fields("vat").Value = Val(.txtvat.Text)
            ' The tax and unit names follow the same pattern: trimmed text, or DBNull when blank.
            If .txtcentraltaxname.Text.Trim <> "" Then rs1.Fields("centraltaxname").Value = .txtcentraltaxname.Text.Trim Else rs1.Fields("centraltaxname").Value = System.DBNull.Value
            If .txtlocaltaxname.Text.Trim <> "" Then rs1.Fields("localtaxname").Value = .txtlocaltaxname.Text.Trim Else rs1.Fields("localtaxname").Value = System.DBNull.Value
            If .TxtProdCasesName.Text.Trim <> "" Then rs1.Fields("ProdCasesName").Value = .TxtProdCasesName.Text.Trim Else rs1.Fields("ProdCasesName").Value = System.DBNull.Value
            If .TxtProdUnitSizeName.Text.Trim <> "" Then rs1.Fields("ProdUnitSizeName").Value = .TxtProdUnitSizeName.Text.Trim Else rs1.Fields("ProdUnitSizeName").Value = System.DBNull.Value
            If .TxtProdDpackName.Text.Trim <> "" Then rs1.Fields("ProdDpackName").Value = .TxtProdDpackName.Text.Trim Else rs1.Fields("ProdDpackName").Value = System.DBNull.Value
            If .TxtDiscountPrintName.Text.Trim <> "" Then rs1.Fields("Discount1printname").Value = .TxtDiscountPrintName.Text.Trim Else rs1.Fields("Discount1printname").Value = System.DBNull.Value
            If .TxtReportFilePath.Text.Trim <> "" Then rs1.Fields("ReportFilepath").Value = .TxtReportFilePath.Text.Trim Else rs1.Fields("ReportFilepath").Value = System.DBNull.Value


            ' A row started with AddNew is saved with Update. An existing row is saved with
            ' UpdateBatch limited to the current record, so only that row is sent.
            If I = 0 Then
                rs1.Update()
            Else
                rs1.UpdateBatch(AffectEnum.adAffectCurrent)
            End If

            ' The recordset is closed inside the With block. WriteParameter2 then works only
            ' through G_Con.
            If rs1 Is Nothing = False Then
                If rs1.State = ADODB.ObjectStateEnum.adStateOpen Then
                    rs1.Close()
                End If
            End If

        End With
        ' Parameter2 is saved after Parameter on every call, even when earlier statements were
        ' skipped by Resume Next.
        WriteParameter2()
        I = Nothing
        Con1 = Nothing
        rs1 = Nothing
        mSchemeMode = Nothing
    End Sub
    ''' <summary>
    ''' Saves each data row of Rk_FlexGrid1 into Parameter2, keyed by the name in column 0. Row 0 is
    ''' the header, so the loop starts at 1. Columns 1, 2 and 3 feed FieldValue1, FiledValue2 and
    ''' FiledUsedName; the column names are spelled as in the table. One Recordset object is
    ''' reopened for each row, and any failing step is skipped under Resume Next.
    ''' </summary>
    Public Sub WriteParameter2()
        On Error Resume Next
        Dim rkmtempRcount As ADODB.Recordset
        rkmtempRcount = New ADODB.Recordset
        Dim y As Integer
        Dim RcCount As Integer
        Dim strSql As String
        With Sk_FrmPara
            RcCount = 0
            strSql = ""
            For y = 1 To .Rk_FlexGrid1.Rows - 1
                ' The key is trimmed, upper-cased and has its single quotes doubled so it stays a
                ' valid SQL literal; for example a name with one apostrophe is sent with two. New
                ' rows store the name as typed, not upper-cased, so whether a later lookup finds a
                ' row whose name differs in case depends on the database's text comparison.
                strSql = "select * from Parameter2 where fieldName1='" & .Rk_FlexGrid1.get_TextMatrix(y, 0).Trim.ToUpper.Replace("'", "''") & "'"
                ' Static cursor with pessimistic locking, as in writeParameter, so RecordCount is
                ' exact. A count above zero means an update, otherwise an insert.
                rkmtempRcount.Open(strSql, G_Con, 3, 2)
                RcCount = rkmtempRcount.RecordCount
                If RcCount > 0 Then

                    ' FieldValue1 is filled only while it is null, so an existing numeric value is
                    ' never overwritten here. Changing it for an existing name goes through
                    ' RkAutoUpdatedParameter2. Columns 2 and 3 are always overwritten.
                    If IsDBNull(rkmtempRcount.Fields("FieldValue1").Value) = True Then
                        rkmtempRcount.Fields("FieldValue1").Value = Val(.Rk_FlexGrid1.get_TextMatrix(y, 1))
                    End If

                    rkmtempRcount.Fields("FiledValue2").Value = .Rk_FlexGrid1.get_TextMatrix(y, 2).Trim
                    rkmtempRcount.Fields("FiledUsedName").Value = .Rk_FlexGrid1.get_TextMatrix(y, 3).Trim
                    ' Only the current, first matching record is sent. Other rows with the same
                    ' name are left as they are.
                    rkmtempRcount.UpdateBatch(AffectEnum.adAffectCurrent)
                Else
                    ' For a new row, FieldValue1 is set from grid column 1 only if the new record
                    ' reports it as null. A column default would leave the default in place
                    ' instead.
                    rkmtempRcount.AddNew()

                    rkmtempRcount.Fields("fieldName1").Value = .Rk_FlexGrid1.get_TextMatrix(y, 0).Trim
                    If IsDBNull(rkmtempRcount.Fields("FieldValue1").Value) = True Then

                        rkmtempRcount.Fields("FieldValue1").Value = Val(.Rk_FlexGrid1.get_TextMatrix(y, 1))
                    End If
                    rkmtempRcount.Fields("FiledValue2").Value = .Rk_FlexGrid1.get_TextMatrix(y, 2).Trim
                    rkmtempRcount.Fields("FiledUsedName").Value = .Rk_FlexGrid1.get_TextMatrix(y, 3).Trim
                    rkmtempRcount.Update()

                End If

                ' The recordset is closed at the end of each pass because the same object is
                ' opened again for the next row. Open fails on an object that is still open.
                If rkmtempRcount Is Nothing = False Then

                    If rkmtempRcount.State = ADODB.ObjectStateEnum.adStateOpen Then

                        rkmtempRcount.Close()
                    End If
                End If
            Next y

        End With
        rkmtempRcount = Nothing
        RcCount = Nothing
        strSql = Nothing
        y = Nothing

    End Sub

    ''' <summary>
    ''' Returns the field as trimmed text, or "" when the field object is Nothing, its value is
    ''' DBNull, or it holds only spaces. Example: "  12 " gives "12", and a numeric 0 gives "0", not
    ''' "".
    ''' </summary>
    Public Function GetStringFieldValue(ByVal field As ADODB.Field) As String
        If field Is Nothing Then Return ""
        If Not IsDBNull(field.Value) Then
            Dim v As String = Convert.ToString(field.Value).Trim()
            If v <> "" Then Return v
        End If
        Return ""
    End Function


    ''' <summary>
    ''' Returns False for DBNull. Otherwise it returns the result of comparing the value with True,
    ''' done late-bound because Option Strict is Off. Unlike GetStringFieldValue, it does not check
    ''' for a Nothing field.
    ''' </summary>
    Private Function GetBoolFieldValue(ByVal field As ADODB.Field) As Boolean
        Return (Not IsDBNull(field.Value) AndAlso CBool(field.Value = True))
    End Function

    ''' <summary>
    ''' Looks up a field by name and returns its text through GetStringFieldValue, or "" when the
    ''' lookup gives Nothing.
    ''' </summary>
    Private Function GetFieldValueSafe(rs As ADODB.Recordset, fieldName As String) As String
        If rs.Fields(fieldName) IsNot Nothing Then
            Return GetStringFieldValue(rs.Fields(fieldName))
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Sets the check box from the field using the same null-means-unchecked rule as
    ''' GetBoolFieldValue.
    ''' </summary>
    Private Sub SetCheckboxValue(ByRef chk As CheckBox, ByVal field As ADODB.Field)
        chk.Checked = GetBoolFieldValue(field)
    End Sub

    ''' <summary>
    ''' Sets the text box to the trimmed field text, or "" for a null or missing field.
    ''' </summary>
    Private Sub SetTextboxValue(ByRef txt As TextBox, ByVal field As ADODB.Field)
        txt.Text = GetStringFieldValue(field)
    End Sub

    ''' <summary>
    ''' Sets the combo text to the trimmed field text. The text is assigned directly and is not
    ''' chosen from the list items.
    ''' </summary>
    Private Sub SetComboValue(ByRef cmb As ComboBox, ByVal field As ADODB.Field)
        cmb.Text = GetStringFieldValue(field)
    End Sub

    ''' <summary>
    ''' Unlike the other text helpers, the stored value is assigned without trimming. Nothing,
    ''' DBNull and an empty string all give "". readParameter uses it only for Comb3Disc.
    ''' </summary>
    Private Sub SetControlText(ctrl As Control, fld As ADODB.Field)
        If fld IsNot Nothing AndAlso Not IsDBNull(fld.Value) AndAlso CStr(fld.Value) <> "" Then
            ctrl.Text = fld.Value
        Else
            ctrl.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Loads the form from Parameter. An error whose text reports a lock or "Could not update"
    ''' pauses and retries the same statement; any other error skips to the next statement, so one
    ''' bad column leaves its control unchanged and loading continues.
    ''' </summary>
    Public Sub readParameter()
        On Error GoTo MyErrorHandler
        Dim I As Integer
        Dim Con1 As ADODB.Connection
        Dim rs1 As ADODB.Recordset

        With Sk_FrmPara

            Con1 = New ADODB.Connection
            rs1 = New ADODB.Recordset

            ' Uses its own connection from ADOStrcnn, like writeParameter, with a static cursor so
            ' RecordCount is exact.
            Con1.Open(ADOStrcnn)
            rs1.Open("Select * From Parameter", Con1, 3, 2)
            I = rs1.RecordCount

            ' With an empty table, a blank row is inserted and saved, then the table is reopened
            ' so that RecordCount and the current record reflect the new row. All its columns are
            ' null or default, so the controls come up blank or unchecked.
            If I = 0 Then
                rs1.AddNew()
                rs1.Update()

                If rs1 Is Nothing = False Then

                    If rs1.State = ADODB.ObjectStateEnum.adStateOpen Then

                        rs1.Close()
                    End If
                End If
                rs1 = New ADODB.Recordset
                I = 0

                rs1.Open("Select * From Parameter", Con1, 3, 2)
                I = rs1.RecordCount

            End If

            ' Controls are filled only when a row is available. Otherwise the form keeps whatever
            ' it already shows.
            If I > 0 Then
                ' Text boxes receive trimmed text, with null shown as "". writeParameter stores
                ' blank text back as null, so an empty box survives a save and reload unchanged.
                .TxtMedicinecode.Text = GetStringFieldValue(rs1.Fields("Medicinecode"))
                .TxtUsePartydetail.Text = GetStringFieldValue(rs1.Fields("Usepartydetail"))
                .TxtProdSelection.Text = GetStringFieldValue(rs1.Fields("prodselection"))
                .txtDec.Text = GetStringFieldValue(rs1.Fields("decimalupto"))
                .txtMinMargin.Text = GetStringFieldValue(rs1.Fields("minimummargin"))
                .txtMarginMsg.Text = GetStringFieldValue(rs1.Fields("marginmessage"))
                .txtExpDays.Text = GetStringFieldValue(rs1.Fields("nearexpirydays"))
                .txtOSDays.Text = GetStringFieldValue(rs1.Fields("poutstandingdays"))
                .txtCrStVal.Text = GetStringFieldValue(rs1.Fields("crstockvalue"))
                .txtDrStVal.Text = GetStringFieldValue(rs1.Fields("drstockvalue"))
                .txtOpStVal.Text = GetStringFieldValue(rs1.Fields("opstockvalue"))
                .txtClStVal.Text = GetStringFieldValue(rs1.Fields("clstockvalue"))
                .txtshowcurrentbal.Text = GetStringFieldValue(rs1.Fields("showcurrentbal"))
                .TxBatchtoPrint.Text = GetStringFieldValue(rs1.Fields("BatchtoPrint"))
                .TxSaleReportWord.Text = GetStringFieldValue(rs1.Fields("SaleReportWord"))
                .Txttdiststock.Text = GetStringFieldValue(rs1.Fields("tdiststock"))
                .Txtshowtoutsaleperson.Text = GetStringFieldValue(rs1.Fields("Showtoutsalesperson"))
                .TxtPurrateStyle.Text = GetStringFieldValue(rs1.Fields("PurrateStyle"))
                .TxtStoponpurexcise.Text = GetStringFieldValue(rs1.Fields("StoponPurexcise"))
                .TxtRoundedvaluepur.Text = GetStringFieldValue(rs1.Fields("Roundedvaluepur"))
                .TxtChallanAutoConversion.Text = GetStringFieldValue(rs1.Fields("Challanautoconversion"))
                .TxtAppAutoconversion.Text = GetStringFieldValue(rs1.Fields("appautoconversion"))
                .TxtAppBatchChar.Text = GetStringFieldValue(rs1.Fields("AppBatchChar"))
                .TxtSaleDefPcode.Text = GetStringFieldValue(rs1.Fields("SaleDefPcode"))
                .TxtBookNo.Text = GetStringFieldValue(rs1.Fields("Bookno"))
                .txtbarcodeactive.Text = GetStringFieldValue(rs1.Fields("barcodeactive"))
                .txtbillseriessize.Text = GetStringFieldValue(rs1.Fields("billseriessize"))
                .txtnonpharma.Text = GetStringFieldValue(rs1.Fields("nonpharma"))
                .txtvat.Text = GetStringFieldValue(rs1.Fields("vat"))
                .txtcentraltaxname.Text = GetStringFieldValue(rs1.Fields("centraltaxname"))
                .txtlocaltaxname.Text = GetStringFieldValue(rs1.Fields("localtaxname"))
                .TxtProdCasesName.Text = GetStringFieldValue(rs1.Fields("ProdCasesName"))
                .TxtProdUnitSizeName.Text = GetStringFieldValue(rs1.Fields("ProdUnitSizeName"))
                .TxtProdDpackName.Text = GetStringFieldValue(rs1.Fields("ProdDpackName"))
                .TxtDiscountPrintName.Text = GetStringFieldValue(rs1.Fields("Discount1printname"))
                .TxtReportFilePath.Text = GetStringFieldValue(rs1.Fields("ReportFilepath"))
                .TxPurReportWord.Text = GetStringFieldValue(rs1.Fields("Purchasereportword"))
                .txtTearSpaceReport.Text = GetStringFieldValue(rs1.Fields("tearspacereport"))
                .txtBatchPname.Text = GetStringFieldValue(rs1.Fields("batchprintname"))
                .TxtNoTearSpace.Text = GetStringFieldValue(rs1.Fields("Notearspace"))
                .txTRptWord.Text = GetStringFieldValue(rs1.Fields("toutreportword"))
                .txTinRptWord.Text = GetStringFieldValue(rs1.Fields("tinreportword"))
                .txtRptLessDis.Text = GetStringFieldValue(rs1.Fields("reportLessDis"))
                .txtOSage1.Text = GetStringFieldValue(rs1.Fields("outstandingage1"))
                .txtOSage2.Text = GetStringFieldValue(rs1.Fields("outstandingage2"))
                .txtOSage3.Text = GetStringFieldValue(rs1.Fields("outstandingage3"))
                .TxtStoponpurexcise.Text = GetStringFieldValue(rs1.Fields("StoponPurexcise"))

                .TxtPvtMarkAuto.Text = GetStringFieldValue(rs1.Fields("PvtMarkAuto"))
                .TxtDis1.Text = GetStringFieldValue(rs1.Fields("discount1total"))
                .TxtDis2.Text = GetStringFieldValue(rs1.Fields("discount2total"))
                .TxtDis3.Text = GetStringFieldValue(rs1.Fields("discount3total"))
                .TxtDis4.Text = GetStringFieldValue(rs1.Fields("discount4total"))
                .TxtDis5.Text = GetStringFieldValue(rs1.Fields("discount5total"))

                ' Numeric combo columns are shown as the bare stored number, for example 2 becomes
                ' "2". Val in writeParameter reads it back to the same value.
                .cmbRndVal.Text = GetStringFieldValue(rs1.Fields("roundedvalue"))
                .cmbProdOrder(0).Text = GetStringFieldValue(rs1.Fields("productorder"))
                .cmbProdOrder(1).Text = GetStringFieldValue(rs1.Fields("DisplayInfoBar"))
                .cmbProdOrder(2).Text = GetStringFieldValue(rs1.Fields("ShowProdQty"))
                .cmbProdOrder(3).Text = GetStringFieldValue(rs1.Fields("LockInvNo"))
                .cmbProdOrder(4).Text = GetStringFieldValue(rs1.Fields("ShowRsAmtDis"))
                .cmbProdOrder(5).Text = GetStringFieldValue(rs1.Fields("AdjustLock"))
                .cmbProdOrder(6).Text = GetStringFieldValue(rs1.Fields("MrpChangeOnScheme"))

                .cmbDefPdestn.Text = GetStringFieldValue(rs1.Fields("defaultprintdestination"))
                .cmbDefPmode.Text = GetStringFieldValue(rs1.Fields("defaultprintmode"))

                ' Index 0 pairs with DistLock, 1 with LockSaleDiscount, 2 with ShowRsCalAmt and 3
                ' with LockSaleRate, matching writeParameter.
                .cmbDistLock(0).Text = GetStringFieldValue(rs1.Fields("DistLock"))

                .cmbDistLock(1).Text = GetStringFieldValue(rs1.Fields("LockSaleDiscount"))
                .cmbDistLock(2).Text = GetStringFieldValue(rs1.Fields("ShowRsCalAmt"))  ' cmbDistLock(2)

                .cmbDistLock(3).Text = GetStringFieldValue(rs1.Fields("LockSaleRate"))   ' cmbDistLock(3)

                .cmbDistStock.Text = GetStringFieldValue(rs1.Fields("DistStock"))
                .cmbAutoSchemeSale.Text = GetStringFieldValue(rs1.Fields("autoschemesalefrom"))

                .cmbSshPurRate.Text = GetStringFieldValue(rs1.Fields("saleshowpurchaserate"))

                .cmbSshNetRate.Text = GetStringFieldValue(rs1.Fields("saleshownetrate"))
                .cmbSpftCtrl.Text = GetStringFieldValue(rs1.Fields("saleprofitcontrol"))

                ' A null bit column leaves its check box unchecked, so a freshly inserted row
                ' shows every option off.
                .Chkuseexpdate.Checked = GetBoolFieldValue(rs1.Fields("UseExpDate"))
                .Chkscrollexpiry.Checked = GetBoolFieldValue(rs1.Fields("scrollexpiry"))
                .Chkmasterlock.Checked = GetBoolFieldValue(rs1.Fields("masterlock"))
                .Chkcomboascdec.Checked = GetBoolFieldValue(rs1.Fields("comboascdsc"))
                .Chkdefaultmboxcancel.Checked = GetBoolFieldValue(rs1.Fields("defaultmboxcancel"))
                .Chkfreecalculationinfraction.Checked = GetBoolFieldValue(rs1.Fields("freecalculationinfraction"))
                .ChkmessageboxonschemeRNI.Checked = GetBoolFieldValue(rs1.Fields("msgboxonschemerni"))
                .ChkNonmovingProduct.Checked = GetBoolFieldValue(rs1.Fields("nonmovingproduct"))
                .ChkGodown.Checked = GetBoolFieldValue(rs1.Fields("godown"))
                .ChkInvoiceFormatSelection.Checked = GetBoolFieldValue(rs1.Fields("Invoiceformatselection"))
                .ChkAutoSelectionMR.Checked = GetBoolFieldValue(rs1.Fields("AutoselectionMR"))
                .ChkAutoAdjustment.Checked = GetBoolFieldValue(rs1.Fields("AutoAdjustment"))
                .ChkAutoSelectionVR.Checked = GetBoolFieldValue(rs1.Fields("AutoselectionVR"))
                .ChkGodNegative.Checked = GetBoolFieldValue(rs1.Fields("Godnegative"))   ' ChkGodNegative
                .ChkPartyPrintName(0).Checked = GetBoolFieldValue(rs1.Fields("Partyprintname"))
                .ChkTearOff.Checked = GetBoolFieldValue(rs1.Fields("tearoff")) ' ChkTearOff
                .ChkShowPrintEditMode.Checked = GetBoolFieldValue(rs1.Fields("showprinteditmode")) ' ChkShowPrintEditMode
                .ChkStoponBatchToPrint.Checked = GetBoolFieldValue(rs1.Fields("stoponbatchtoprint"))
                .ChkPartyPrintName(1).Checked = GetBoolFieldValue(rs1.Fields("ProductSelectionGrid"))
                .ChkPartyPrintName(2).Checked = GetBoolFieldValue(rs1.Fields("ShowKot"))
                .ChkPartyPrintName(3).Checked = GetBoolFieldValue(rs1.Fields("AdjustCheck"))
                .ChkPartyPrintName(4).Checked = GetBoolFieldValue(rs1.Fields("AllowBkDateInvoice"))
                .Chktostoponmaster.Checked = GetBoolFieldValue(rs1.Fields("tstoponmaster"))
                .Chktostoponrate.Checked = GetBoolFieldValue(rs1.Fields("tstoponrate"))
                .Chktostoponreplace.Checked = GetBoolFieldValue(rs1.Fields("tstopnonreplace"))
                .Chktostoponcashcredit.Checked = GetBoolFieldValue(rs1.Fields("tstoponcashcredit"))
                .Chktostopontax.Checked = GetBoolFieldValue(rs1.Fields("tstopontax"))
                .Chktostoponmastertax.Checked = GetBoolFieldValue(rs1.Fields("tstoponmastertax"))
                .Chktostoponextrafield.Checked = GetBoolFieldValue(rs1.Fields("tstoponextrafield"))
                .Chktostoponremarks.Checked = GetBoolFieldValue(rs1.Fields("tstoponremarks"))
                .Chktostoponfree.Checked = GetBoolFieldValue(rs1.Fields("tstoponfree"))
                .Chktostoponbatchtoprint.Checked = GetBoolFieldValue(rs1.Fields("tstoponbatchtoprint"))
                .Chktodefaultcashcredittout.Checked = GetBoolFieldValue(rs1.Fields("defaultcashcredittout"))
                .Chktostoponbatch.Checked = GetBoolFieldValue(rs1.Fields("toutstoponbatch"))
                .Chktopostinginaccount.Checked = GetBoolFieldValue(rs1.Fields("toutpostinginaccount"))
                .Chktopostinginreport.Checked = GetBoolFieldValue(rs1.Fields("toutpostinginreport"))
                .Chktoautonetcalculation.Checked = GetBoolFieldValue(rs1.Fields("tautonetcalculation"))
                .Chktohotinfo.Checked = GetBoolFieldValue(rs1.Fields("touthotinfo"))
                .Chktoautoshowqtyf2.Checked = GetBoolFieldValue(rs1.Fields("toutautoshowqtyf2"))
                .Chktoschemeautosale.Checked = GetBoolFieldValue(rs1.Fields("schemeautosale"))
                .ChkCustomHeadReport.Checked = GetBoolFieldValue(rs1.Fields("customheadreport"))
                .ChktearoffReport.Checked = GetBoolFieldValue(rs1.Fields("TearoffReport"))
                .ChkPageejectReport.Checked = GetBoolFieldValue(rs1.Fields("Pageejectreport"))
                .ChkChallanshowbillslipoption.Checked = GetBoolFieldValue(rs1.Fields("Challanshowbillslipoption"))
                .ChkAppDefBillSlip.Checked = GetBoolFieldValue(rs1.Fields("Appdefbillslip"))
                .ChkStopOnAppbillSlip.Checked = GetBoolFieldValue(rs1.Fields("StoponAppbillSlip"))
                .ChkAppShowdiscountRs.Checked = GetBoolFieldValue(rs1.Fields("AppShowdiscountRs"))
                .ChkAppShowCashDiscount.Checked = GetBoolFieldValue(rs1.Fields("AppShowCashDiscount"))
                .ChkAppShowBillSlipOption.Checked = GetBoolFieldValue(rs1.Fields("AppShowbillslipoption"))
                .ChkAppBillSlipMultiWindow.Checked = GetBoolFieldValue(rs1.Fields("Appbillslipmultiwindow"))
                .ChkAppBillSlipDeleteafterconv.Checked = GetBoolFieldValue(rs1.Fields("AppBillSlipDeleteafterconv"))

                .ChkApprateshowautoonqty.Checked = GetBoolFieldValue(rs1.Fields("Apprateshowautoonqty"))
                .chkTinPostingInReport.Checked = GetBoolFieldValue(rs1.Fields("tinpostinginreport"))
                .chkStopOnCompanyTin.Checked = GetBoolFieldValue(rs1.Fields("stoponcompanytin"))
                .chkTinStopOnExp.Checked = GetBoolFieldValue(rs1.Fields("tinstoponexp"))
                .chktStoponTinRate.Checked = GetBoolFieldValue(rs1.Fields("tstopontinrate"))
                .chkTransferInStop.Checked = GetBoolFieldValue(rs1.Fields("transferinstoponrate"))
                .chkStopOnTransferInTax.Checked = GetBoolFieldValue(rs1.Fields("stopontransferintax"))
                .chkTinPostingInAccount.Checked = GetBoolFieldValue(rs1.Fields("tinpostinginaccount"))
                .ChkPautonetcalculation.Checked = GetBoolFieldValue(rs1.Fields("PAutonetcalculation"))
                .ChkPurMastCheck.Checked = GetBoolFieldValue(rs1.Fields("Purmastcheck"))
                .ChkstopOncompanypur.Checked = GetBoolFieldValue(rs1.Fields("stoponcompanypurchase"))
                .ChkshowSalePurDis.Checked = GetBoolFieldValue(rs1.Fields("showsalepurchasedis"))
                .ChkShowSalePurNetDis.Checked = GetBoolFieldValue(rs1.Fields("showsalepurchasenetdis"))
                .ChkpurStopOnexp.Checked = GetBoolFieldValue(rs1.Fields("purstoponexp"))
                .ChkPurStoponrate.Checked = GetBoolFieldValue(rs1.Fields("purchasestoponrate"))
                .ChkStopOnPurTax.Checked = GetBoolFieldValue(rs1.Fields("stoponpurchasetax"))
                .ChkPstopOnPurrate.Checked = GetBoolFieldValue(rs1.Fields("pstoponpurchaserate")) 'pstoponpurchaserate
                .chkstopontax.Checked = GetBoolFieldValue(rs1.Fields("stopontax"))
                .chknegativebilling.Checked = GetBoolFieldValue(rs1.Fields("negativebilling"))
                .chkReplace.Checked = GetBoolFieldValue(rs1.Fields("stoponreplace"))
                .chkRate.Checked = GetBoolFieldValue(rs1.Fields("stoponrate"))
                .chkMaster.Checked = GetBoolFieldValue(rs1.Fields("stoponmaster"))
                .chkMstTax.Checked = GetBoolFieldValue(rs1.Fields("stoponmastertax"))
                .chkShSMargin.Checked = GetBoolFieldValue(rs1.Fields("showsalemargin")) ' chkShSMargin
                .chkSBatch.Checked = GetBoolFieldValue(rs1.Fields("salestoponbatch"))
                .chkHotInfo.Checked = GetBoolFieldValue(rs1.Fields("hotinfo"))
                .chkVSaleNet.Checked = GetBoolFieldValue(rs1.Fields("vvisalenet"))
                .chkFree.Checked = GetBoolFieldValue(rs1.Fields("stoponfree"))
                .chkDisTotal.Checked = GetBoolFieldValue(rs1.Fields("discountontotal"))
                .chkSautoShQtyF2.Checked = GetBoolFieldValue(rs1.Fields("saleautoshowqtyf2"))
                .chkVScheme.Checked = GetBoolFieldValue(rs1.Fields("vvischeme"))
                .chkVPurDis.Checked = GetBoolFieldValue(rs1.Fields("vvipurchasediscount"))
                .chkDifSaleNetPurNet.Checked = GetBoolFieldValue(rs1.Fields("vvidiffsalenettopurchasenet"))
                .chkVPurNetDis.Checked = GetBoolFieldValue(rs1.Fields("vvipurchasenetdis"))
                .chkVDiffMrpSale.Checked = GetBoolFieldValue(rs1.Fields("vvidiffmrptosale"))
                .chkVPurNet.Checked = GetBoolFieldValue(rs1.Fields("vvipurchasenet"))
                .chkVDiffTradeSale.Checked = GetBoolFieldValue(rs1.Fields("vvidifftradetosale"))
                .chkVDiffSalePur.Checked = GetBoolFieldValue(rs1.Fields("vvidiffsaletopurchase"))
                .chkShSPurDetail.Checked = GetBoolFieldValue(rs1.Fields("showsalepurchasedetail"))
                .chkVMarginPer.Checked = GetBoolFieldValue(rs1.Fields("vvimargininper"))
                .chkDiffMrpTrade.Checked = GetBoolFieldValue(rs1.Fields("vvidiffmrptotrade"))
                .chkDefCcredit.Checked = GetBoolFieldValue(rs1.Fields("DefaultCashcredit"))
                .chkOrderQty.Checked = GetBoolFieldValue(rs1.Fields("stoponorderqty"))
                .chkCcredit.Checked = GetBoolFieldValue(rs1.Fields("stoponcashcredit"))
                .ChkVPurrate.Checked = GetBoolFieldValue(rs1.Fields("vvipurchaserate"))
                .Chkdiffmarginamount.Checked = GetBoolFieldValue(rs1.Fields("vvimarginamount"))
                .ChkSalesextrafield.Checked = GetBoolFieldValue(rs1.Fields("salesextrafield"))
                .ChkSetfocusoninvno.Checked = GetBoolFieldValue(rs1.Fields("Setfocusoninvno"))
                .ChkStoponRsDisinsale.Checked = GetBoolFieldValue(rs1.Fields("Stoponrsdisinsale"))
                .ChkMultiuser.Checked = GetBoolFieldValue(rs1.Fields("Multiuser"))
                .ChkStoponPartyAdd.Checked = GetBoolFieldValue(rs1.Fields("stoponpartyaddress"))
                .ChkStopOnbillingon.Checked = GetBoolFieldValue(rs1.Fields("stoponbillingon"))

                .chkbookmultidiscount.Checked = GetBoolFieldValue(rs1.Fields("bookmultidiscount"))
                .chkdiststoponscheme.Checked = GetBoolFieldValue(rs1.Fields("diststoponscheme"))
                .chkpartytaxretailconv.Checked = GetBoolFieldValue(rs1.Fields("partytaxretailconv"))
                .chkproductprintname.Checked = GetBoolFieldValue(rs1.Fields("productprintname"))
                .chkstoponsaleaddress.Checked = GetBoolFieldValue(rs1.Fields("stoponsaleaddress"))
                .chkvvisalefalsescheme.Checked = GetBoolFieldValue(rs1.Fields("vvisalefalsescheme"))

                ' Comb3Disc gets the raw stored value without trimming, through SetControlText.
                SetControlText(.Comb3Disc, rs1.Fields("threediscount"))

                ' Turns the stored multi-discount number back into one of the labels that
                ' writeParameter compares against.
                SetMultiDiscountText(.txtCommon(0), rs1.Fields("multidiscount"))

                .Txtshowsaleperson.Text = GetStringFieldValue(rs1.Fields("salespersonshow"))

                ' scrolldata picks the radio button by building its name. For example, 3 gives
                ' optScrlData3, and Controls.Find with True also searches nested containers. A
                ' value outside 1 to 4, or a missing control, leaves the current selection
                ' unchanged.
                If Not IsDBNull(rs1.Fields("scrolldata").Value) Then
                    Dim scrData As Integer = Val(rs1.Fields("scrolldata").Value)
                    If scrData >= 1 AndAlso scrData <= 4 Then
                        Dim ctrlName As String = "optScrlData" & scrData.ToString
                        Dim arrCtrl As Object = .Controls.Find(ctrlName, True)
                        If arrCtrl.Length > 0 Then
                            If TypeOf arrCtrl(0) Is RadioButton Then
                                CType(arrCtrl(0), RadioButton).Checked = True
                            End If
                        End If
                    End If
                End If

                ' 0, 1 and 2 map back to the three labels that writeParameter recognises. Any
                ' other number leaves the combo text as it was.
                If Not IsDBNull(rs1.Fields("ShowCurrencyBox").Value) Then
                    Select Case Val(rs1.Fields("ShowCurrencyBox").Value)
                        Case 0 : .CmbCurrencyBox.Text = "Don't Show"
                        Case 1 : .CmbCurrencyBox.Text = "Show (Not Mandatory)"
                        Case 2 : .CmbCurrencyBox.Text = "Show (Mandatory)"
                    End Select
                End If

                ' Closing here and again below is harmless because each close is guarded by a
                ' State check.
                If rs1.State = ADODB.ObjectStateEnum.adStateOpen Then rs1.Close()

            End If
            If rs1 Is Nothing = False Then

                If rs1.State = ADODB.ObjectStateEnum.adStateOpen Then

                    rs1.Close()
                End If
            End If
        End With
        I = Nothing
        Con1 = Nothing
        rs1 = Nothing

        Exit Sub
' The error text is matched against lock messages. On a match, the routine sleeps for two seconds
' and Resume re-runs the statement that failed, repeating for as long as the same error recurs.
' Any other error continues with the next statement.
MyErrorHandler:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next

    End Sub

    ''' <summary>
    ''' Maps the stored number to a label: 0 or null gives OFF, 2 or -1 gives two discounts, 3 and 4
    ''' give their counts, and anything else, such as 7, gives OFF. A non-numeric value makes CInt
    ''' raise an error, which is handled by readParameter's handler.
    ''' </summary>
    Private Sub SetMultiDiscountText(txtBox As TextBox, fld As ADODB.Field)
        If IsDBNull(fld.Value) Then
            txtBox.Text = "Multi Discount: OFF"
        Else
            Select Case CInt(fld.Value)
                Case 0 : txtBox.Text = "Multi Discount: OFF"
                Case -1, 2 : txtBox.Text = "Multi Discount: ON (2 Disc)"
                Case 3 : txtBox.Text = "Multi Discount: ON (3 Disc)"
                Case 4 : txtBox.Text = "Multi Discount: ON (4 Disc)"
                Case Else : txtBox.Text = "Multi Discount: OFF"
            End Select
        End If
    End Sub


    ''' <summary>
    ''' Acts only when the grid's current row is named CURRENTLANGUAGE and column 2 is selected. It
    ''' then fills that cell from Parameter2. Errors follow the same lock-retry rule as
    ''' readParameter.
    ''' </summary>
    Public Sub Rk_ShowFontDialogbox()
        On Error GoTo MyErrorHandler
        Dim mstr As String = String.Empty
        Dim MfieldName1 As String = String.Empty
        Dim rkCurrentLanguage As String = String.Empty
        Dim rstmp1 As ADODB.Recordset : rstmp1 = New ADODB.Recordset
        Dim intRow, intCol As Integer
        With Sk_FrmPara
            ' Rows greater than 1 means at least one data row exists below the header. Otherwise
            ' nothing happens.
            If .Rk_FlexGrid1.Rows > 1 Then
                intRow = .Rk_FlexGrid1.Row
                intCol = .Rk_FlexGrid1.Col
                MfieldName1 = .Rk_FlexGrid1.get_TextMatrix(intRow, 0).Trim.ToUpper
                If MfieldName1 = "CURRENTLANGUAGE" Then
                    If .Rk_FlexGrid1.Col = 2 Then
                        ' mstr is still empty at this point, so the cell is always filled from the
                        ' CurrentLanguage row that GetParameter2DataTable returns. If no row comes
                        ' back, the cell is left unchanged.
                        If mstr = "" Then
                            'CurrentLanguage
                            Dim rows() As DataRow = GetParameter2DataTable("FieldName1='CurrentLanguage'", False, 0, False)
                            If rows.Length > 0 Then .Rk_FlexGrid1.set_TextMatrix(intRow, 2, rows(0).Item("FiledValue2").Value)
                        Else
                            .Rk_FlexGrid1.set_TextMatrix(intRow, 2, mstr)
                        End If
                    End If
                End If
            End If
        End With
        mstr = Nothing
        rkCurrentLanguage = Nothing
        rstmp1 = Nothing
        intRow = Nothing
        intCol = Nothing
        MfieldName1 = Nothing
        Exit Sub
MyErrorHandler:
        ' Same retry rule as readParameter: lock errors wait two seconds and repeat the failing
        ' statement; other errors go on to the next statement.
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Sub
    ''' <summary>
    ''' Writes each grid row back to Parameter2 with a direct UPDATE through G_Con. Only names that
    ''' already exist are changed; a name with no row affects nothing and is not inserted. Unlike
    ''' WriteParameter2, this always overwrites FieldValue1.
    ''' </summary>
    Public Sub RkAutoUpdatedParameter2()
        On Error Resume Next
        Dim strSql As String
        Dim i As Integer
        Dim FieldName1 As String
        Dim FieldValue1 As String
        With Sk_FrmPara
            strSql = ""
            For i = 1 To .Rk_FlexGrid1.Rows - 1

                ' The name is compared and sent upper-cased. Column 1 is trimmed before
                ' validation, so " 2 " is accepted as "2".
                FieldName1 = .Rk_FlexGrid1.get_TextMatrix(i, 0).Trim.ToUpper
                FieldValue1 = .Rk_FlexGrid1.get_TextMatrix(i, 1).Trim
                ' QTYDETAILONF2 accepts only 0, 1, 2 or 3. Any other value, such as "5" or "",
                ' skips the whole row, so its columns 2 and 3 are not saved either.
                If FieldName1 = "QTYDETAILONF2" Then
                    If FieldValue1 = "0" Or FieldValue1 = "1" Or FieldValue1 = "2" Or FieldValue1 = "3" Then
                    Else
                        GoTo skipit
                    End If
                End If

                ' FieldValue1 is written unquoted as the Val result, for example "12.5x" becomes
                ' 12.5 and blank becomes 0. The two text columns and the key have their quotes
                ' doubled.
                strSql = "Update Parameter2 set FieldValue1=" & Val(FieldValue1) & ",FiledValue2='" & .Rk_FlexGrid1.get_TextMatrix(i, 2).Trim.Replace("'", "''") & "',FiledUsedName='" & .Rk_FlexGrid1.get_TextMatrix(i, 3).Trim.Replace("'", "''") & "' where fieldName1='" & FieldName1.Replace("'", "''") & "'"
                ' Err is cleared before Execute so that, under Resume Next, Err.Number reflects
                ' only this statement. The cache is synchronised only when the UPDATE raised no
                ' error, with the same three values that were written.
                Err.Clear()
                G_Con.Execute(strSql)
                If Err.Number = 0 Then
                    'ensure that the cache is updated whenever a parameter2 record is updated 
                    pmsSynchronizeParameter2CacheValues(FieldName1, "FieldValue1", Val(FieldValue1), "FiledValue2", .Rk_FlexGrid1.get_TextMatrix(i, 2).Trim, "FiledUsedName", .Rk_FlexGrid1.get_TextMatrix(i, 3).Trim)
                End If
' Target for skipped QTYDETAILONF2 rows. Execution goes straight on to the next grid row.
skipit:
            Next i
        End With
        strSql = Nothing
        i = Nothing
        FieldName1 = Nothing
        FieldValue1 = Nothing
    End Sub


    ''' <summary>
    ''' Key filter for a KeyPress-style handler. It keeps '0', '1', the comma, backspace (8) and
    ''' Enter (13). Any other key code is set to 0 both in the ByRef argument and in the return
    ''' value. Example: '5' (53) is not in the list, so it becomes 0.
    ''' </summary>
    Public Function rK_keyValidate(ByRef Intkeyvalue As Short) As Short
        On Error Resume Next
        Dim mstr As String = String.Empty
        mstr = "01," & Chr(8) & Chr(13)
        If InStr(mstr, Chr(Intkeyvalue)) = 0 Then
            Intkeyvalue = 0
        End If
        rK_keyValidate = Intkeyvalue
        mstr = Nothing
    End Function


    ''' <summary>
    ''' Same filter as rK_keyValidate, widened to every digit 0 to 9 plus the comma, backspace and
    ''' Enter. A letter such as 'A' (65) becomes 0.
    ''' </summary>
    Public Function rkeyValidate(ByRef Intkeyval As Short) As Short
        On Error Resume Next
        Dim mstr As String = String.Empty
        mstr = "0123456789," & Chr(8) & Chr(13)
        If InStr(mstr, Chr(Intkeyval)) = 0 Then
            Intkeyval = 0
        End If
        rkeyValidate = Intkeyval
        mstr = Nothing
    End Function

    ''' <summary>
    ''' Deletes the Parameter2 record named in grid column 0 of row P_Row, then removes that row
    ''' from the grid and updates the count label and the selection. Errors follow the lock-retry
    ''' rule used elsewhere.
    ''' </summary>
    Public Function Rk_DeleteParameterName(ByRef P_Row As Object) As Object
        On Error GoTo MyErrorHandler
        Dim intCount As Integer
        Dim RcCount As Integer
        Dim FieldName1 As String : FieldName1 = String.Empty
        Dim Rs_Temp As ADODB.Recordset

        With Sk_FrmPara
            FieldName1 = .Rk_FlexGrid1.get_TextMatrix(P_Row, 0).Trim.ToUpper
            Rs_Temp = New ADODB.Recordset
            ' Ucase on the column and an upper-cased key make the lookup case-insensitive on both
            ' sides. Quotes are doubled so the key stays a valid SQL literal.
            Rs_Temp.Open("Select * from Parameter2 Where Ucase(fieldName1) = '" & FieldName1.Replace("'", "''") & "'", G_Con, 3, 2)
            RcCount = Rs_Temp.RecordCount

            ' Delete acts on the current record only, so if several rows share the name only the
            ' first found is removed.
            If RcCount > 0 Then
                Rs_Temp.Delete()
            End If

            If Rs_Temp Is Nothing = False Then

                If Rs_Temp.State = ADODB.ObjectStateEnum.adStateOpen Then

                    Rs_Temp.Close()
                End If
            End If

            ' The row is first moved to the last position and then dropped by shrinking Rows by
            ' one, so rows below P_Row shift up by one.
            .Rk_FlexGrid1.set_RowPosition(P_Row, .Rk_FlexGrid1.Rows - 1)

            .Rk_FlexGrid1.Rows = .Rk_FlexGrid1.Rows - 1
            ' The current cell is recoloured only when the current row is a data row, not the
            ' header.
            If .Rk_FlexGrid1.Row > 0 Then .Rk_FlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)

            ' The header row is excluded from the count. For example, 6 grid rows after the delete
            ' give "TOTAL :5".
            intCount = .Rk_FlexGrid1.Rows - 1
            .Label87(4).Text = "TOTAL :" & Val(intCount)

            ' Picks the row to select after the delete. With 5 rows left, deleting row 2 selects
            ' row 2 again, which now holds the former row 3. Deleting row 5 selects row 4, because
            ' 5 is not below 4.
            If P_Row < .Rk_FlexGrid1.Rows - 1 Then
                .Rk_FlexGrid1.Row = P_Row
            Else
                .Rk_FlexGrid1.Row = P_Row - 1
            End If
            .Rk_FlexGrid1.Focus()
        End With
        intCount = Nothing
        RcCount = Nothing
        FieldName1 = Nothing
        Rs_Temp = Nothing
        Exit Function
MyErrorHandler:
        ' Lock errors wait two seconds and retry the failing statement; any other error continues
        ' with the next statement, so the grid can still be updated even if the delete failed.
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function
End Module
