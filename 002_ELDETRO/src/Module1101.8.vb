' Loads a saved transfer-out bill into its edit screen, or switches the screen to new-entry mode
' when the bill number is not found. The header is found in pms.Mytable1101 by invoice number. The
' party and sales person come from Mytable3, product names from Mytable8, and the detail lines
' from transferoutdetail, read through pms.Db in ProductPos order into ListGrid. The values go to
' three forms: the main form asFrm, the dispatch and GST supply form pmsFrmToutForm, and
' FrmToutReturn for return and MRP-replacement figures. The method changes the Index and current
' record of the shared pms tables, and those changes stay after it returns. The order is header
' fields, then grid rows, then totals and adjustment info, then the replacement balance,
' recalculation and scrolling, all under a resume-next error handler.
Imports Newtonsoft.Json
Imports Microsoft.Office.Interop.Access
Imports System.Data.OleDb
Imports ADODB
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports System.Linq
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic
Imports System.Xml.Serialization
Imports System.Windows.Forms
Imports pmsCommonNet4v2
Partial Module Module1101
    ''' <summary>
    ''' asFrm and FrmToutReturn are late-bound Object parameters, so their control names are
    ''' resolved only at run time. A misspelled control raises an error that the handler below skips
    ''' without any message. pmsFrmOInfoTout receives the additional-info data, pmsFrmToutForm the
    ''' dispatch, supply and delivery fields, and FrmToutReturn the return and replacement figures.
    ''' </summary>
    Public Sub TransferOutEditRead(ByRef asFrm As Object, ByRef invno As Object, ByRef pmsFrmOInfoTout As System.Windows.Forms.Form, ByRef pmsFrmToutForm As pmsFrmDistributionObj, ByRef FrmToutReturn As Object)
        ' Any runtime error jumps to L0, which resumes at the statement after the failing one. A
        ' null or bad field therefore leaves only that control with its earlier text, and loading
        ' carries on; the caller is never told.
        On Error GoTo L0
        Dim i As Integer
        ' RcOldBill is reused for the detail query and then for both adjustvalue queries;
        ' RcTAccount is used only for the statemaster lookups.
        Dim RcOldBill As DAO.Recordset
        Dim T4SqlAdj As String = String.Empty, T5SqlAdj As String = String.Empty, CountAdj As Integer
        Dim TmpProCode As Integer
        Dim RowGrid As Integer
        Dim ProCode As Integer
        Dim ProductName As String = String.Empty
        Dim QrySql As String = String.Empty
        Dim pCode2 As Integer
        Dim sg1 As String = String.Empty
        Dim asSlno As Integer
        Dim RcTAccount As DAO.Recordset
        Dim DeliveryStateCode As String
        Dim AdjBillText As String = String.Empty
        Dim TotMrpVG As Double
        Dim TotMrpWVG As Double
        ' The invoice number passes through the shared pms.chk string. An empty value ends the
        ' method before any table or control is touched.
        pms.chk = invno
        If pms.chk = "" Then Exit Sub
        Dim tmpInvo As String = String.Empty
        tmpInvo = pms.chk
        ' Seek works against the current index, so "sale1" must be set before seeking the number.
        ' A match leaves the header record current for every Fields read below; NoMatch sends
        ' control to the new-entry Else branch.
        pms.Mytable1101.Index = "sale1"

        'temp for newsearch
        pms.Mytable1101.Seek("=", tmpInvo)
        'End temp
        If pms.Mytable1101.NoMatch = False Then
            ' Found: the title and buttons switch to modify wording. Command18.Tag becomes
            ' "Modify" only when PMS_UserLastModify is on; otherwise it keeps its earlier tag.
            asFrm.Text = "T. Sale Edit"
            asFrm.Command2.Text = "&Modify"
            asFrm.Command4.Text = "Modify && &Print"
            If pms.PMS_UserLastModify = True Then
                asFrm.Command18.Tag = "Modify"
            End If

            ' A null series name, like most null text fields below, shows as an empty box instead
            ' of raising a conversion error.
            If Not IsDBNull(pms.Mytable1101.Fields("seriesname").Value) Then
                asFrm.cmbSeriesName.Text = pms.Mytable1101.Fields("seriesname").Value
            Else
                asFrm.cmbSeriesName.Text = ""
            End If
            If Not IsDBNull(pms.Mytable1101.Fields("invdate").Value) Then
                asFrm.Text6.Text = Format(CDate(pms.Mytable1101.Fields("invdate").Value), "dd/MM/yyyy")
            Else
                asFrm.Text6.Text = ""
            End If


            ' A null time empties the masked box. The mask is taken off while the text is cleared
            ' and then restored, so the box ends blank but still takes input in the "##:## ??"
            ' pattern.
            If IsDBNull(pms.Mytable1101.Fields("invtime").Value) = True Then
                asFrm.txtTime.Mask = ""
                asFrm.txtTime.Text = ""
                asFrm.txtTime.Mask = "##:## ??"
            Else
                If Not IsDBNull(pms.Mytable1101.Fields("invtime").Value) Then
                    ' The stored time is shown in 12-hour form with seconds and AM/PM.
                    asFrm.txtTime.Text = Format(pms.Mytable1101.Fields("invtime").Value, "hh:mm:ss tt")
                Else
                    asFrm.txtTime.Text = ""
                End If
            End If


            ' The header's party code is sought through Mytable3's "party1" index. That index
            ' stays set, and the sales-person seeks further down depend on it.
            ProCode = pms.Mytable1101.Fields("pcode").Value
            pms.Mytable3.Index = "party1"
            pms.Mytable3.Seek("=", ProCode)
            If pms.Mytable3.NoMatch = False Then
                If Not IsDBNull(pms.Mytable3.Fields("pname").Value) Then
                    ProductName = pms.Mytable3.Fields("pname").Value
                Else
                    ProductName = ""
                End If
                ' The trimmed party code is kept in three places: Text99,
                ' TextParty.AccessibleDescription (read back through Val when Rk_ReturnRead is
                ' called near the end) and the tail of TextParty's shown text after three spaces.
                sg1 = pms.Mytable3.Fields("pcode").Value.ToString.Trim
                asFrm.Text99.Text = sg1
                asFrm.TextParty.AccessibleDescription = sg1
                asFrm.TextParty.Text = ProductName & "   " & sg1
                ' The address and city from the party master are only provisional. The header's
                ' own address1 and address2 overwrite Text2 and Text3 a few lines below, so the
                ' bill shows the address saved with it.
                If Not IsDBNull(pms.Mytable3.Fields("address1").Value) Then
                    asFrm.Text2.Text = pms.Mytable3.Fields("address1").Value
                Else
                    asFrm.Text2.Text = ""
                End If

                ' The state code and name have no null check. A null raises a conversion error
                ' that is skipped, leaving the box with its previous text.
                asFrm._txtCommon_5.Text = pms.Mytable3.Fields("statecode").Value
                asFrm._txtCommon_4.Text = pms.Mytable3.Fields("[state]").Value

                If Not IsDBNull(pms.Mytable3.Fields("city").Value) Then
                    asFrm.Text3.Text = pms.Mytable3.Fields("city").Value
                Else
                    asFrm.Text3.Text = ""
                End If
            End If
            'For gst
            If Not IsDBNull(pms.Mytable1101.Fields("billingon").Value) Then
                asFrm.Combo25.Text = pms.Mytable1101.Fields("billingon").Value
            Else
                asFrm.Combo25.Text = ""
            End If
            ' When the bill stored no billing basis, the party record's billingon is used instead.
            ' This reads Mytable3's current record, which is the party found above when that seek
            ' matched.
            If asFrm.Combo25.Text.ToString.Trim = "" Then asFrm.Combo25.Text = pms.Mytable3.Fields("billingon").Value
            'end gst
            If Not IsDBNull(pms.Mytable1101.Fields("address1").Value) Then
                asFrm.Text2.Text = pms.Mytable1101.Fields("address1").Value
            Else
                asFrm.Text2.Text = ""
            End If

            If Not IsDBNull(pms.Mytable1101.Fields("address2").Value) Then
                asFrm.Text3.Text = pms.Mytable1101.Fields("address2").Value
            Else
                asFrm.Text3.Text = ""
            End If

            ' Missing numeric header values show as 0. Amounts go through Val and "########0.00",
            ' so a stored 1234.5 shows as "1234.50", with no group separators and at least one
            ' digit before the point.
            If Not IsDBNull(pms.Mytable1101.Fields("noitem").Value) Then
                asFrm.Text20.Text = pms.Mytable1101.Fields("noitem").Value
            Else
                asFrm.Text20.Text = 0
            End If
            If Not IsDBNull(pms.Mytable1101.Fields("total").Value) Then
                asFrm.Text12.Text = Format(Val(pms.Mytable1101.Fields("total").Value), "########0.00")
            Else
                asFrm.Text12.Text = 0
            End If
            If Not IsDBNull(pms.Mytable1101.Fields("cashdiscounton").Value) Then
                asFrm.Text15.Text = Format(Val(pms.Mytable1101.Fields("cashdiscounton").Value), "########0.00")
            Else
                asFrm.Text15.Text = 0
            End If
            If Not IsDBNull(pms.Mytable1101.Fields("cashdiscountper").Value) Then
                ' The cash discount percent and, further down, the freight and rounded-off amount
                ' are copied as stored, without the two-decimal format.
                asFrm.Text11.Text = pms.Mytable1101.Fields("cashdiscountper").Value
            Else
                asFrm.Text11.Text = 0
            End If
            If Not IsDBNull(pms.Mytable1101.Fields("cashdiscount").Value) Then
                asFrm.Text10.Text = Format(Val(pms.Mytable1101.Fields("cashdiscount").Value), "########0.00")
            Else
                asFrm.Text10.Text = 0
            End If
            If Not IsDBNull(pms.Mytable1101.Fields("remarks").Value) Then
                asFrm.Text37.Text = pms.Mytable1101.Fields("remarks").Value
            Else
                asFrm.Text37.Text = ""
            End If

            If Not IsDBNull(pms.Mytable1101.Fields("phone1").Value) Then
                asFrm.txtMobileNo.Text = pms.Mytable1101.Fields("phone1").Value
            Else
                asFrm.txtMobileNo.Text = ""
            End If

            If Not IsDBNull(pms.Mytable1101.Fields("frieght").Value) Then
                asFrm.Text31.Text = pms.Mytable1101.Fields("frieght").Value
            Else
                asFrm.Text31.Text = 0
            End If
            If Not IsDBNull(pms.Mytable1101.Fields("gross").Value) Then
                asFrm.Text14.Text = Format(Val(pms.Mytable1101.Fields("gross").Value), "########0.00")
            Else
                asFrm.Text14.Text = 0
            End If

            ' An empty dispatch date gets the "  /  /    " blank layout rather than an empty
            ' string; the order, challan and LR dates below use "".
            If Not IsDBNull(pms.Mytable1101.Fields("rmdate").Value) Then
                pmsFrmToutForm.txtRMDate.Text = Format(pms.Mytable1101.Fields("rmdate").Value, "dd/MM/yyyy")
            Else
                pmsFrmToutForm.txtRMDate.Text = "  /  /    "
            End If

            ' The dispatch time is shown without seconds, unlike the invoice time; a null takes
            ' the same mask-off, clear, mask-on steps as above.
            If Not IsDBNull(pms.Mytable1101.Fields("rmtime").Value) Then
                pmsFrmToutForm.txtRMTime.Text = Format(pms.Mytable1101.Fields("rmtime").Value, "hh:mm tt")
            Else
                pmsFrmToutForm.txtRMTime.Mask = ""
                pmsFrmToutForm.txtRMTime.Text = ""
                pmsFrmToutForm.txtRMTime.Mask = "##:## ??"
            End If

            If Not IsDBNull(pms.Mytable1101.Fields("lrno").Value) Then
                pmsFrmToutForm.Text26.Text = pms.Mytable1101.Fields("lrno").Value
            Else
                pmsFrmToutForm.Text26.Text = ""
            End If

            If Not IsDBNull(pms.Mytable1101.Fields("transport").Value) Then
                pmsFrmToutForm.Text29.Text = pms.Mytable1101.Fields("transport").Value
            Else
                pmsFrmToutForm.Text29.Text = ""
            End If

            If Not IsDBNull(pms.Mytable1101.Fields("nofcases").Value) Then
                pmsFrmToutForm.Text25.Text = pms.Mytable1101.Fields("nofcases").Value
            Else
                pmsFrmToutForm.Text25.Text = ""
            End If
            If Not IsDBNull(pms.Mytable1101.Fields("lrdate").Value) Then
                pmsFrmToutForm.Text30.Text = Format(CDate(pms.Mytable1101.Fields("lrdate").Value), "dd/MM/yyyy")
            Else
                pmsFrmToutForm.Text30.Text = ""
            End If

            If Not IsDBNull(pms.Mytable1101.Fields("challanno").Value) Then
                pmsFrmToutForm.txtChallanNo.Text = pms.Mytable1101.Fields("challanno").Value
            Else
                pmsFrmToutForm.txtChallanNo.Text = ""
            End If

            If Not IsDBNull(pms.Mytable1101.Fields("challandate").Value) Then
                pmsFrmToutForm.txtChallanDate.Text = Format(CDate(pms.Mytable1101.Fields("challandate").Value), "dd/MM/yyyy")
            Else
                pmsFrmToutForm.txtChallanDate.Text = ""
            End If

            If Not IsDBNull(pms.Mytable1101.Fields("bank").Value) Then
                pmsFrmToutForm.txtBank.Text = pms.Mytable1101.Fields("bank").Value
            Else
                pmsFrmToutForm.txtBank.Text = ""
            End If

            If Not IsDBNull(pms.Mytable1101.Fields("orderno").Value) Then
                pmsFrmToutForm.txtOrderNo.Text = pms.Mytable1101.Fields("orderno").Value
            Else
                pmsFrmToutForm.txtOrderNo.Text = ""
            End If
            If Not IsDBNull(pms.Mytable1101.Fields("orderdate").Value) Then
                pmsFrmToutForm.txtOrderDate.Text = Format(CDate(pms.Mytable1101.Fields("orderdate").Value), "dd/MM/yyyy")
            Else
                pmsFrmToutForm.txtOrderDate.Text = ""
            End If

            If Not IsDBNull(pms.Mytable1101.Fields("sorderby").Value) Then
                pmsFrmToutForm.txtOrderBy.Text = pms.Mytable1101.Fields("sorderby").Value
            Else
                pmsFrmToutForm.txtOrderBy.Text = ""
            End If

            If Not IsDBNull(pms.Mytable1101.Fields("dstring1").Value) Then
                pmsFrmToutForm.txtDstring1.Text = pms.Mytable1101.Fields("dstring1").Value
            Else
                pmsFrmToutForm.txtDstring1.Text = ""
            End If

            If Not IsDBNull(pms.Mytable1101.Fields("dstring2").Value) Then
                pmsFrmToutForm.txtDstring2.Text = pms.Mytable1101.Fields("dstring2").Value
            Else
                pmsFrmToutForm.txtDstring2.Text = ""
            End If
            If Not IsDBNull(pms.Mytable1101.Fields("Intactcase").Value) Then
                pmsFrmToutForm.txtCaseIntact.Text = pms.Mytable1101.Fields("Intactcase").Value
            Else
                pmsFrmToutForm.txtCaseIntact.Text = ""
            End If
            If Not IsDBNull(pms.Mytable1101.Fields("nonintactcase").Value) Then
                pmsFrmToutForm.txtLoose.Text = pms.Mytable1101.Fields("nonintactcase").Value
            Else
                pmsFrmToutForm.txtLoose.Text = ""
            End If
            If Not IsDBNull(pms.Mytable1101.Fields("rdpermit").Value) Then
                pmsFrmToutForm.txtRDPermit.Text = pms.Mytable1101.Fields("rdpermit").Value
            Else
                pmsFrmToutForm.txtRDPermit.Text = ""
            End If
            If Not IsDBNull(pms.Mytable1101.Fields("privatemark").Value) Then
                pmsFrmToutForm.txtPrivateMark.Text = pms.Mytable1101.Fields("privatemark").Value
            Else
                pmsFrmToutForm.txtPrivateMark.Text = ""
            End If
            ' Supply and delivery details are loaded only when GST is active. The four supply
            ' boxes are blanked first, so nothing from a previously loaded bill remains if a read
            ' below fails.
            If pmsGSTActive Then
                pmsFrmToutForm.txtPlaceOfSupply.Text = "" : pmsFrmToutForm.txtAddressOfSupply.Text = "" : pmsFrmToutForm.txtSupplyStateCode.Text = "" : pmsFrmToutForm.txtSupplyState.Text = ""
                If Not IsDBNull(pms.Mytable1101.Fields("PLACEOFSUPPLY").Value) Then
                    pmsFrmToutForm.txtPlaceOfSupply.Text = pms.Mytable1101.Fields("PLACEOFSUPPLY").Value
                Else
                    pmsFrmToutForm.txtPlaceOfSupply.Text = ""
                End If
                If Not IsDBNull(pms.Mytable1101.Fields("ADDRESSOFSUPPLY").Value) Then
                    pmsFrmToutForm.txtAddressOfSupply.Text = pms.Mytable1101.Fields("ADDRESSOFSUPPLY").Value
                Else
                    pmsFrmToutForm.txtAddressOfSupply.Text = ""
                End If
                ' A null STATECODESUPPLY raises an error on this line that is skipped. Its
                ' ToString is then empty, so the state lookup below is not run.
                pmsFrmToutForm.txtSupplyStateCode.Text = pms.Mytable1101.Fields("STATECODESUPPLY").Value
                If Not pms.Mytable1101.Fields("STATECODESUPPLY").Value.ToString.Trim = "" Then
                    ' The state name is read from statemaster by code. Single quotes in the code
                    ' are doubled before being placed in the SQL literal, so A'B is sent as A''B.
                    T5SqlAdj = "Select * from statemaster where statecode='" & Replace(CStr(pms.Mytable1101.Fields("STATECODESUPPLY").Value), "'", "''") & "'"
                    RcTAccount = pms.Db.OpenRecordset(T5SqlAdj, DAO.RecordsetTypeEnum.dbOpenDynaset)
                    ' Only the first matching row's statename is used. When no row matches,
                    ' txtSupplyState keeps the empty text set above.
                    CountAdj = RcTAccount.RecordCount
                    If CountAdj > 0 Then
                        If Not IsDBNull(RcTAccount.Fields("statename").Value) Then
                            pmsFrmToutForm.txtSupplyState.Text = RcTAccount.Fields("statename").Value
                        Else
                            pmsFrmToutForm.txtSupplyState.Text = ""
                        End If
                    End If
                    If Not RcTAccount Is Nothing Then RcTAccount.Close()
                End If

                ' txtDeliveryState is not part of this reset; it gets new text only when a
                ' matching state row is found below.
                pmsFrmToutForm.txtPlaceOfDeliveryDiff.Text = "" : pmsFrmToutForm.txtDeliveryAddress.Text = "" : pmsFrmToutForm.txtDeliveryStateCode.Text = ""

                ' SUPDELIVERYISSAME equal to 0 means a separate delivery place was saved: Check1
                ' is cleared and the four delivery boxes are enabled and filled. Any other value
                ' ticks Check1 and disables them.
                If pms.Mytable1101.Fields("SUPDELIVERYISSAME").Value = 0 Then
                    pmsFrmToutForm.Check1.Checked = False
                    pmsFrmToutForm.txtPlaceOfDeliveryDiff.Enabled = True : pmsFrmToutForm.txtDeliveryAddress.Enabled = True : pmsFrmToutForm.txtDeliveryStateCode.Enabled = True : pmsFrmToutForm.txtDeliveryState.Enabled = True
                    If Not IsDBNull(pms.Mytable1101.Fields("PLACEOFDELIVERY").Value) Then
                        pmsFrmToutForm.txtPlaceOfDeliveryDiff.Text = pms.Mytable1101.Fields("PLACEOFDELIVERY").Value
                    Else
                        pmsFrmToutForm.txtPlaceOfDeliveryDiff.Text = ""
                    End If
                    If Not IsDBNull(pms.Mytable1101.Fields("ADDRESSOFDELIVERY").Value) Then
                        pmsFrmToutForm.txtDeliveryAddress.Text = pms.Mytable1101.Fields("ADDRESSOFDELIVERY").Value
                    Else
                        pmsFrmToutForm.txtDeliveryAddress.Text = ""
                    End If
                    If Not IsDBNull(pms.Mytable1101.Fields("DELIVERYSTATE").Value) Then
                        pmsFrmToutForm.txtDeliveryStateCode.Text = pms.Mytable1101.Fields("DELIVERYSTATE").Value
                    Else
                        pmsFrmToutForm.txtDeliveryStateCode.Text = ""
                    End If

                    ' The trimmed code only decides whether to look up the state; the untrimmed
                    ' field value is what goes into the query.
                    DeliveryStateCode = String.Empty
                    If Not IsDBNull(pms.Mytable1101.Fields("DELIVERYSTATE").Value) Then
                        DeliveryStateCode = pms.Mytable1101.Fields("DELIVERYSTATE").Value.ToString.Trim
                    Else
                        DeliveryStateCode = ""
                    End If
                    If Not DeliveryStateCode = "" Then
                        T5SqlAdj = "Select * from statemaster where statecode='" & Replace(CStr(pms.Mytable1101.Fields("DELIVERYSTATE").Value), "'", "''") & "'"
                        RcTAccount = pms.Db.OpenRecordset(T5SqlAdj, DAO.RecordsetTypeEnum.dbOpenDynaset)
                        CountAdj = 0
                        CountAdj = RcTAccount.RecordCount
                        If CountAdj > 0 Then
                            If Not IsDBNull(RcTAccount.Fields("statename").Value) Then
                                pmsFrmToutForm.txtDeliveryState.Text = RcTAccount.Fields("statename").Value
                            Else
                                pmsFrmToutForm.txtDeliveryState.Text = ""
                            End If
                        End If
                        If Not RcTAccount Is Nothing Then RcTAccount.Close()
                    End If
                Else
                    pmsFrmToutForm.Check1.Checked = True
                    pmsFrmToutForm.txtPlaceOfDeliveryDiff.Enabled = False : pmsFrmToutForm.txtDeliveryAddress.Enabled = False : pmsFrmToutForm.txtDeliveryStateCode.Enabled = False : pmsFrmToutForm.txtDeliveryState.Enabled = False
                End If
            End If

            ' Label65 carries the saved bstno as its text and GSTINTYPE in its Tag, with empty
            ' values for nulls.
            If Not IsDBNull(pms.Mytable1101.Fields("bstno").Value) Then
                asFrm.Label65.Text = pms.Mytable1101.Fields("bstno").Value
            Else
                asFrm.Label65.Text = ""
            End If
            If Not IsDBNull(pms.Mytable1101.Fields("GSTINTYPE").Value) Then
                asFrm.Label65.Tag = pms.Mytable1101.Fields("GSTINTYPE").Value
            Else
                asFrm.Label65.Tag = ""
            End If
            ' invtype 2 labels the bill inter-state, and any other non-null value intra-state. A
            ' null fails the comparison, so the label keeps its previous text.
            If pms.Mytable1101.Fields("invtype").Value = 2 Then asFrm.Label3(27).Text = "Inter-State Supply" Else asFrm.Label3(27).Text = "Intra-State Supply"
            If Not IsDBNull(pms.Mytable1101.Fields("prodwisetax").Value) Then
                asFrm.Text40.Text = Format(Val(pms.Mytable1101.Fields("prodwisetax").Value), "########0.00")
            Else
                asFrm.Text40.Text = 0
            End If
            If Not IsDBNull(pms.Mytable1101.Fields("prodwisediscount").Value) Then
                asFrm.Text4.Text = Format(Val(pms.Mytable1101.Fields("prodwisediscount").Value), "########0.00")
            Else
                asFrm.Text4.Text = 0
            End If
            ' invnature is converted by asConvertInvoiceNatureInNumber with mode 2 for
            ' LabelShow(39). A null nature leaves the label unchanged.
            If Not IsDBNull(pms.Mytable1101.Fields("invnature").Value) Then
                Dim InvTypeName As String = String.Empty
                InvTypeName = pms.Mytable1101.Fields("invnature").Value
                asFrm.LabelShow(39).Text = asConvertInvoiceNatureInNumber(InvTypeName, 2)
            End If

            ' LabelAdj shows the bill-adjustment summary for this number under the transfer-out
            ' adjustment type, read through the DAO database.
            asFrm.LabelAdj.Text = SK_ModAdjustBillDAO.Sk_GetBillAdjDetailDAO(tmpInvo, SK_ModAdjustBill.ADJ_TYPE.ADJ_TOUT, pms.Db, 0, Nothing)
            ' ShowToutSalesPerson -1 or 1 means one sales person for the whole bill, shown in
            ' Combo17. The value 2 is checked per row in the grid loop and stores one per line;
            ' any other value blanks the combo. The parameter is read twice in this test.
            If GetParameterDataTable("ShowToutSalesPerson", False, 0) = -1 Or GetParameterDataTable("ShowToutSalesPerson", False, 0) = 1 Then
                TmpProCode = 0
                TmpProCode = pms.Mytable1101.Fields("salespersonno").Value
                ' This reuses the "party1" index set earlier, so sales persons come from the same
                ' table as parties. After this seek the party record is no longer current.
                pms.Mytable3.Seek("=", TmpProCode)
                If pms.Mytable3.NoMatch = False Then
                    asFrm.Combo17.Text = pms.Mytable3.Fields("pname").Value & "    " & pms.Mytable3.Fields("pcode").Value.ToString.Trim
                Else
                    asFrm.Combo17.Text = ""
                End If
                asFrm.Combo17.Visible = True : asFrm.Label14.Visible = True
            Else
                asFrm.Combo17.Text = ""
            End If

            ' Both posting flags are tested against True, so a null leaves the check boxes as they
            ' were.
            If pms.Mytable1101.Fields("postinginaccount").Value = True Then
                asFrm.Check1.Checked = True
            Else
                asFrm.Check1.Checked = False
            End If
            If pms.Mytable1101.Fields("postinginreport").Value = True Then
                asFrm.Check2.Checked = True
            Else
                asFrm.Check2.Checked = False
            End If
            '---------------------------------
            If pms.Mytable1101.Fields("invoicetype").Value = 1 Then
                asFrm.Combo9.Text = "Cash"
            ElseIf pms.Mytable1101.Fields("invoicetype").Value = 2 Then
                asFrm.Combo9.Text = "Credit"
            End If
            If Not IsDBNull(pms.Mytable1101.Fields("roundedoff").Value) Then
                asFrm.Text52.Text = pms.Mytable1101.Fields("roundedoff").Value
            Else
                asFrm.Text52.Text = 0
            End If

            ' The c-prefixed header fields fill the return form. A missing item count or amount
            ' shows as 0, and amounts use the same two-decimal format as the bill.
            If Not IsDBNull(pms.Mytable1101.Fields("cnoofitem").Value) Then
                FrmToutReturn.txtitem.Text = pms.Mytable1101.Fields("cnoofitem").Value
            Else
                FrmToutReturn.txtitem.Text = 0
            End If

            If Not IsDBNull(pms.Mytable1101.Fields("camount").Value) Then
                FrmToutReturn.txtamount.Text = Format(Val(pms.Mytable1101.Fields("camount").Value), "#######0.00")
            Else
                FrmToutReturn.txtamount.Text = 0
            End If

            If Not IsDBNull(pms.Mytable1101.Fields("cprodtax").Value) Then
                FrmToutReturn.txtptax.Text = Format(Val(pms.Mytable1101.Fields("cprodtax").Value), "########0.00")
            Else
                FrmToutReturn.txtptax.Text = 0
            End If

            If Not IsDBNull(pms.Mytable1101.Fields("cproddiscount").Value) Then
                FrmToutReturn.txtpdisc.Text = Format(Val(pms.Mytable1101.Fields("cproddiscount").Value), "########0.00")
            Else
                FrmToutReturn.txtpdisc.Text = 0
            End If

            If Not IsDBNull(pms.Mytable1101.Fields("cgross").Value) Then
                FrmToutReturn.txtcamt.Text = Format(Val(pms.Mytable1101.Fields("cgross").Value), "########0.00")
            Else
                FrmToutReturn.txtcamt.Text = 0
            End If

            ' txtbal first gets the saved cotheradj, formatted without Val. When MRP replacement
            ' is already selected on the return form, it is recomputed from the grids further
            ' down.
            FrmToutReturn.txtbal.Text = Format(pms.Mytable1101.Fields("cotheradj").Value, "########0.00")

            If Not IsDBNull(pms.Mytable1101.Fields("duedate").Value) Then
                asFrm.Text18.Text = Format(CDate(pms.Mytable1101.Fields("duedate").Value), "dd/MM/yyyy")
            Else
                asFrm.Text18.Text = "  /  /    "
            End If

            If Not IsDBNull(pms.Mytable1101.Fields("excisevalue").Value) Then
                ' The excise value is formatted directly, and the refund amount is copied as
                ' stored, with "0" text for null.
                asFrm.txtExciseValue.Text = Format(pms.Mytable1101.Fields("excisevalue").Value, "########0.00")
            Else
                asFrm.txtExciseValue.Text = 0
            End If

            If Not IsDBNull(pms.Mytable1101.Fields("refundamt").Value) Then
                asFrm.txtRefundAmount.Text = pms.Mytable1101.Fields("refundamt").Value
            Else
                asFrm.txtRefundAmount.Text = "0"
            End If


            ' The patient panel fields have no null checks. A null raises an error that is
            ' skipped, leaving that box's earlier text. The patient name reuses the header's
            ' address1 column.
            asFrm.PmsUCPatient1.txtPatientName.Text = pms.Mytable1101.Fields("address1").Value
            asFrm.PmsUCPatient1.txtHospitalName.Text = pms.Mytable1101.Fields("HName").Value
            asFrm.PmsUCPatient1.txtWard.Text = pms.Mytable1101.Fields("Ward").Value
            asFrm.PmsUCPatient1.txtPatientDetail.Text = pms.Mytable1101.Fields("Pdetail").Value
            asFrm.PmsUCPatient1.txtRefBy.Text = pms.Mytable1101.Fields("refbyname").Value

            ' phone1 is assigned a second time, now without a null check. On null the error is
            ' skipped and the value set earlier stays.
            asFrm.txtMobileNo.Text = pms.Mytable1101.Fields("phone1").Value

            ' Setting zero rows and zero fixed columns empties the grid, so each detail line is
            ' appended from index 0. TransferOutGridResize then lays out the columns before
            ' filling.
            asFrm.ListGrid.Rows = 0
            asFrm.ListGrid.FixedCols = 0
            ' Additional info is read only while its button is visible, keyed by Text5's text and
            ' "TOUT".
            If asFrm.cmdAddlInfo.Visible = True Then
                Call asReadOtherInfoForm(pmsFrmOInfoTout, asFrm.Text5.Text, "TOUT", 1)
            End If
            TransferOutGridResize(asFrm)

            ' The detail lines are ordered by ProductPos, so the grid shows them in saved order;
            ' ProductPos is also kept in column 24.
            i = 0 : RcOldBill = Nothing : QrySql = "select * from transferoutdetail where invno ='" & Replace(tmpInvo, "'", "''") & "' order by ProductPos"

            RcOldBill = pms.Db.OpenRecordset(QrySql, DAO.RecordsetTypeEnum.dbOpenDynaset)
            ' A DAO dynaset's RecordCount counts the rows reached so far. It is nonzero whenever
            ' at least one row exists, which is all this test needs before MoveFirst.
            i = RcOldBill.RecordCount
            If i > 0 Then
                RcOldBill.MoveFirst()
                Do While RcOldBill.EOF = False
                    asSlno = 0
                    ' A null product number becomes 0 before the seek. The product name in column
                    ' 0 and the product number in column 23 are read from Mytable8 after this
                    ' "product1" seek.
                    pCode2 = 0 : If Not IsDBNull(RcOldBill.Fields("pno1").Value) Then pCode2 = RcOldBill.Fields("pno1").Value

                    pms.Mytable8.Index = "product1"
                    pms.Mytable8.Seek("=", pCode2)

                    ' Each detail line adds one grid row, and RowGrid is its zero-based index
                    ' (Rows - 1). The first column's alignment is set again on every row.
                    asFrm.ListGrid.Rows = asFrm.ListGrid.Rows + 1    ' Increment Grid Pointer
                    asFrm.ListGrid.set_ColAlignment(0, 1)
                    With asFrm
                        RowGrid = .ListGrid.Rows - 1    ' Set Grid's Row Position

                        If IsDBNull(pms.Mytable8.Fields("pname").Value) = False Then
                            .ListGrid.set_TextMatrix(RowGrid, 0, pms.Mytable8.Fields("pname").Value)
                        Else
                            .ListGrid.set_TextMatrix(RowGrid, 0, "")
                        End If


                        If IsDBNull(RcOldBill.Fields("batchno").Value) = False Then
                            .ListGrid.set_TextMatrix(RowGrid, 1, RcOldBill.Fields("batchno").Value)
                        Else
                            .ListGrid.set_TextMatrix(RowGrid, 1, "")
                        End If


                        ' ProdDetail is written to column 33 only when it is non-empty.
                        If IsDBNull(RcOldBill.Fields("ProdDetail").Value) = False Then
                            If RcOldBill.Fields("ProdDetail").Value.ToString.Length > 0 Then .ListGrid.set_TextMatrix(RowGrid, 33, RcOldBill.Fields("ProdDetail").Value)
                        End If

                        If IsDBNull(RcOldBill.Fields("ExpToPrint").Value) = False Then
                            ' Expiry is shown as month and year only.
                            .ListGrid.set_TextMatrix(RowGrid, 34, Format(RcOldBill.Fields("ExpToPrint").Value, "MM/yyyy"))
                        Else
                            .ListGrid.set_TextMatrix(RowGrid, 34, "")
                        End If

                        ' Numeric columns use Val(field.ToString). A null field's ToString is
                        ' empty and Val of an empty string is 0, so missing numbers show as 0
                        ' instead of failing.
                        .ListGrid.set_TextMatrix(RowGrid, 2, Format(Val(RcOldBill.Fields("mrp").Value.ToString), "########0.00"))

                        ' Rate, net amount, original rate and flat rate go through
                        ' pms.DecimalUpto24Num instead of a fixed Format pattern.
                        .ListGrid.set_TextMatrix(RowGrid, 3, pms.DecimalUpto24Num(Val(RcOldBill.Fields("rate").Value.ToString)))

                        .ListGrid.set_TextMatrix(RowGrid, 4, Val(RcOldBill.Fields("quantity").Value.ToString))

                        .ListGrid.set_TextMatrix(RowGrid, 5, Val(RcOldBill.Fields("freequantity").Value.ToString))

                        .ListGrid.set_TextMatrix(RowGrid, 6, Val(RcOldBill.Fields("repqty").Value.ToString))

                        .ListGrid.set_TextMatrix(RowGrid, 7, Val(RcOldBill.Fields("discountper").Value.ToString))

                        .ListGrid.set_TextMatrix(RowGrid, 8, Format(Val(RcOldBill.Fields("amount").Value.ToString), "########0.00"))

                        .ListGrid.set_TextMatrix(RowGrid, 9, RcOldBill.Fields("taxper").Value.ToString)

                        ' "########0.00##" keeps at least two and at most four decimals: 12.3
                        ' shows "12.30", 12.3456 stays "12.3456", and 12.34567 rounds to
                        ' "12.3457".
                        .ListGrid.set_TextMatrix(RowGrid, 10, Format(Val(RcOldBill.Fields("netrate").Value.ToString), "########0.00##"))

                        .ListGrid.set_TextMatrix(RowGrid, 11, pms.DecimalUpto24Num(Val(RcOldBill.Fields("netamount").Value.ToString)))

                        .ListGrid.set_TextMatrix(RowGrid, 12, Val(RcOldBill.Fields("lessby").Value.ToString))

                        .ListGrid.set_TextMatrix(RowGrid, 13, Val(RcOldBill.Fields("discountrs").Value.ToString))

                        .ListGrid.set_TextMatrix(RowGrid, 14, Format(Val(RcOldBill.Fields("discount").Value.ToString), "########0.00"))

                        If IsDBNull(RcOldBill.Fields("godownname").Value) = False Then
                            .ListGrid.set_TextMatrix(RowGrid, 15, RcOldBill.Fields("godownname").Value)
                        Else
                            .ListGrid.set_TextMatrix(RowGrid, 15, "")
                        End If

                        .ListGrid.set_TextMatrix(RowGrid, 16, Format(Val(RcOldBill.Fields("tax").Value.ToString), "########0.00"))

                        .ListGrid.set_TextMatrix(RowGrid, 17, RcOldBill.Fields("batchtoprint").Value.ToString)

                        .ListGrid.set_TextMatrix(RowGrid, 18, pms.DecimalUpto24Num(Val(RcOldBill.Fields("orgrate").Value.ToString)))

                        .ListGrid.set_TextMatrix(RowGrid, 19, pms.DecimalUpto24Num(Val(RcOldBill.Fields("flaterate").Value.ToString)))

                        If IsDBNull(RcOldBill.Fields("packing").Value) = False Then
                            .ListGrid.set_TextMatrix(RowGrid, 20, RcOldBill.Fields("packing").Value)
                        Else
                            .ListGrid.set_TextMatrix(RowGrid, 20, "")
                        End If
                        If Not IsDBNull(RcOldBill.Fields("scheme").Value) Then
                            .ListGrid.set_TextMatrix(RowGrid, 21, RcOldBill.Fields("scheme").Value)
                        Else
                            .ListGrid.set_TextMatrix(RowGrid, 21, "")
                        End If

                        .ListGrid.set_TextMatrix(RowGrid, 22, Format(Val(RcOldBill.Fields("DisRate").Value.ToString), "########0.00##"))

                        ' Column 23 takes the product number from the product master record, not
                        ' from the detail row.
                        .ListGrid.set_TextMatrix(RowGrid, 23, Val(pms.Mytable8.Fields("pno1").Value.ToString))

                        .ListGrid.set_TextMatrix(RowGrid, 24, Val(RcOldBill.Fields("ProductPos").Value))

                        ' Columns are written out of order, with 28 (discount quantity) before 25.
                        ' Columns 26, 29 and 45 to 47 are not set in this loop.
                        .ListGrid.set_TextMatrix(RowGrid, 28, Format(Val(RcOldBill.Fields("disQty").Value.ToString), "########0.00##")) 'discQty

                        .ListGrid.set_TextMatrix(RowGrid, 25, Format(Val(RcOldBill.Fields("disfornet").Value.ToString), "########0.00##"))

                        .ListGrid.set_TextMatrix(RowGrid, 30, Val(RcOldBill.Fields("rscalamt").Value.ToString))
                        .ListGrid.set_TextMatrix(RowGrid, 31, Val(RcOldBill.Fields("rscalamtDis").Value.ToString))
                        ' A PackNO above 0 marks a line that came from a pack: column 35 gets
                        ' "PACK" and the pack number goes to both 36 and 32. Other lines are
                        ' tagged "TOUT", with 36 and 32 blank.
                        If RcOldBill.Fields("PackNO").Value > 0 Then
                            .ListGrid.set_TextMatrix(RowGrid, 35, "PACK")
                            If Not IsDBNull(RcOldBill.Fields("packno").Value) Then
                                .ListGrid.set_TextMatrix(RowGrid, 36, RcOldBill.Fields("packno").Value)
                            Else
                                .ListGrid.set_TextMatrix(RowGrid, 36, "")
                            End If
                            If Not IsDBNull(RcOldBill.Fields("packno").Value) Then
                                .ListGrid.set_TextMatrix(RowGrid, 32, RcOldBill.Fields("packno").Value)
                            Else
                                .ListGrid.set_TextMatrix(RowGrid, 32, "")
                            End If
                        Else
                            .ListGrid.set_TextMatrix(RowGrid, 35, "TOUT")
                            .ListGrid.set_TextMatrix(RowGrid, 36, "")
                            .ListGrid.set_TextMatrix(RowGrid, 32, "")
                        End If
                        ' In per-line sales person mode, a positive salespersonno is sought in the
                        ' party table and its name and code go to columns 37 and 38. An unknown
                        ' code gives "" and "0", and a zero code leaves both columns untouched.
                        If GetParameterDataTable("showtoutsalesperson", False, 0) = 2 Then
                            pCode2 = RcOldBill.Fields("salespersonno").Value
                            If pCode2 > 0 Then
                                pms.Mytable3.Index = "party1"
                                pms.Mytable3.Seek("=", pCode2)
                                If pms.Mytable3.NoMatch = False Then
                                    asFrm.ListGrid.set_TextMatrix(RowGrid, 37, pms.Mytable3.Fields("pname").Value)
                                    asFrm.ListGrid.set_TextMatrix(RowGrid, 38, CStr(pCode2))
                                Else
                                    asFrm.ListGrid.set_TextMatrix(RowGrid, 37, "")
                                    asFrm.ListGrid.set_TextMatrix(RowGrid, 38, "0")
                                End If
                            End If
                        End If

                        ' Excise column 27 is filled only while the excise box is visible, with
                        ' "0" for null.
                        If asFrm.txtExcise.Visible = True Then
                            If Not IsDBNull(RcOldBill.Fields("excise").Value) Then
                                .ListGrid.set_TextMatrix(RowGrid, 27, RcOldBill.Fields("excise").Value)
                            Else
                                .ListGrid.set_TextMatrix(RowGrid, 27, "0")
                            End If
                        End If

                        If IsDBNull(RcOldBill.Fields("schemeparentprodpos").Value) = False Then
                            .ListGrid.set_TextMatrix(RowGrid, 39, RcOldBill.Fields("schemeparentprodpos").Value)
                        Else
                            .ListGrid.set_TextMatrix(RowGrid, 39, "")
                        End If

                        If IsDBNull(RcOldBill.Fields("batchtoprint2").Value) = False Then
                            .ListGrid.set_TextMatrix(RowGrid, 40, RcOldBill.Fields("batchtoprint2").Value)
                        Else
                            .ListGrid.set_TextMatrix(RowGrid, 40, "")
                        End If

                        If IsDBNull(RcOldBill.Fields("packingrate").Value) = False Then
                            .ListGrid.set_TextMatrix(RowGrid, 41, RcOldBill.Fields("packingrate").Value)
                        Else
                            .ListGrid.set_TextMatrix(RowGrid, 41, "")
                        End If

                        If IsDBNull(RcOldBill.Fields("poldari").Value) = False Then
                            .ListGrid.set_TextMatrix(RowGrid, 42, RcOldBill.Fields("poldari").Value)
                        Else
                            .ListGrid.set_TextMatrix(RowGrid, 42, "")
                        End If
                        'hsncode

                        If IsDBNull(RcOldBill.Fields("HSNCODE").Value) = False Then
                            .ListGrid.set_TextMatrix(RowGrid, 43, RcOldBill.Fields("HSNCODE").Value)
                        Else
                            .ListGrid.set_TextMatrix(RowGrid, 43, "")
                        End If

                        If IsDBNull(RcOldBill.Fields("TYPEOFHSNCODE").Value) = False Then
                            .ListGrid.set_TextMatrix(RowGrid, 44, RcOldBill.Fields("TYPEOFHSNCODE").Value)
                        Else
                            .ListGrid.set_TextMatrix(RowGrid, 44, "")
                        End If

                        '----discount

                        .ListGrid.set_TextMatrix(RowGrid, 48, Val(RcOldBill.Fields("discount1").Value.ToString))


                        ' Columns 48 to 55 hold four discount rates, each followed by its amount,
                        ' and 56 to 59 hold the four Dis*Conv values. Each null shows as 0 through
                        ' the same Val rule.
                        .ListGrid.set_TextMatrix(RowGrid, 49, Val(RcOldBill.Fields("discount1Amt").Value.ToString))

                        .ListGrid.set_TextMatrix(RowGrid, 50, Val(RcOldBill.Fields("discount2").Value.ToString))

                        .ListGrid.set_TextMatrix(RowGrid, 51, Val(RcOldBill.Fields("discount2Amt").Value.ToString))

                        .ListGrid.set_TextMatrix(RowGrid, 52, Val(RcOldBill.Fields("discount3").Value.ToString))

                        .ListGrid.set_TextMatrix(RowGrid, 53, Val(RcOldBill.Fields("discount3Amt").Value.ToString))

                        .ListGrid.set_TextMatrix(RowGrid, 54, Val(RcOldBill.Fields("discount4").Value.ToString))

                        .ListGrid.set_TextMatrix(RowGrid, 55, Val(RcOldBill.Fields("discount4Amt").Value.ToString))

                        .ListGrid.set_TextMatrix(RowGrid, 56, Val(RcOldBill.Fields("Dis1Conv").Value.ToString))
                        .ListGrid.set_TextMatrix(RowGrid, 57, Val(RcOldBill.Fields("Dis2Conv").Value.ToString))
                        .ListGrid.set_TextMatrix(RowGrid, 58, Val(RcOldBill.Fields("Dis3Conv").Value.ToString))
                        .ListGrid.set_TextMatrix(RowGrid, 59, Val(RcOldBill.Fields("Dis4Conv").Value.ToString))
                        ' Any line with a batchtoprint2 value makes txtBatchToPrint2 visible; this
                        ' method never hides it again.
                        If RcOldBill.Fields("batchtoprint2").Value.ToString <> "" Then
                            asFrm.txtBatchToPrint2.Visible = True
                        End If
                    End With
                    ' Without this MoveNext the EOF test never turns true, and the loop would keep
                    ' rewriting new rows from the first record.
                    RcOldBill.MoveNext()
                Loop

            End If
            If Not RcOldBill Is Nothing Then RcOldBill.Close()

            ' Grid totals go into Label19, with 3 as the first argument and the
            ' dmTransferOutShowTotalCase setting passed along.
            TotalQtyCalList_Grid(3, asFrm.Label19, asFrm.ListGrid, dmTransferOutShowTotalCase)

            ' Sk_BillAdjDetail takes the original invno with type 2 and the pms.G_Con connection,
            ' unlike the DAO-based LabelAdj call above. An empty result clears Label333.
            AdjBillText = Sk_BillAdjDetail(invno, 2, pms.G_Con) 'For Adjusting Bill 
            If AdjBillText <> "" Then
                asFrm.Label333.Text = AdjBillText
            Else
                asFrm.Label333.Text = ""
            End If

            'FOR Lr Show adjustvalue
            CountAdj = 0
            ' adjustvalue rows of type 31 and of type 32 for this bill each add one to CountAdj,
            ' so it ends at 0, 1 or 2. Any nonzero count shows Command5 and starts Timer1;
            ' otherwise both are turned off.
            T4SqlAdj = "select adjustvalue.* from adjustvalue where fromno ='" & Replace(tmpInvo.Trim, "'", "''") & "' and type =31 order by orderby"
            RcOldBill = pms.Db.OpenRecordset(T4SqlAdj, DAO.RecordsetTypeEnum.dbOpenDynaset)
            If RcOldBill.RecordCount > 0 Then CountAdj = CountAdj + 1
            T5SqlAdj = "Select adjustvalue.* from adjustvalue where fromno ='" & Replace(tmpInvo.Trim, "'", "''") & "' and type =32 order by orderby"
            RcOldBill = pms.Db.OpenRecordset(T5SqlAdj, DAO.RecordsetTypeEnum.dbOpenDynaset)
            If RcOldBill.RecordCount > 0 Then CountAdj = CountAdj + 1

            If CountAdj > 0 Then

                asFrm.Command5.Visible = True : asFrm.Timer1.Enabled = True
            Else
                asFrm.Command5.Visible = False : asFrm.Timer1.Enabled = False
            End If


            'For displaying created by, created date time and last modify date and time
            Rk_ReturnRead(asFrm.Text5.Text, "TOUT", asFrm.frmToutF5, Val(asFrm.TextParty.AccessibleDescription), asFrm.Combo9.Text, asFrm.TextParty.Text, asFrm.Command2.Text)
            ' MRP-replacement mode. TotMrpVG sums MRP (column 2) times replacement quantity
            ' (column 6) over ListGrid, TotMrpWVG sums Grid2 column 4 times column 5, and txtbal
            ' becomes the second minus the first. Example: rows 10.50×2 and 5.25×4 give 42.00, and
            ' a Grid2 total of 50.00 gives "8.00". The test uses the radio state from before
            ' cMrpRpl is applied below.
            If FrmToutReturn.rbmrpmr.Checked = True Then
                TotMrpVG = 0
                For asSlno = 0 To asFrm.ListGrid.Rows - 1
                    ' Each step is formatted to two decimals and turned back into a Double, so the
                    ' running total is rounded after every row, not only at the end.
                    TotMrpVG = Format(TotMrpVG + Val(asFrm.ListGrid.get_TextMatrix(asSlno, 2)) * Val(asFrm.ListGrid.get_TextMatrix(asSlno, 6)), "########0.00")
                Next
                FrmToutReturn.txtmrpVG.Text = TotMrpVG
                TotMrpWVG = 0
                For asSlno = 0 To FrmToutReturn.Grid2.Rows.Count - 1
                    TotMrpWVG = Format(TotMrpWVG + Val(FrmToutReturn.Grid2(4, asSlno).Value) * Val(FrmToutReturn.Grid2(5, asSlno).Value), "########0.00")
                Next
                FrmToutReturn.txtmrpGS.Text = TotMrpWVG
                FrmToutReturn.txtbal.Text = Format(Val(FrmToutReturn.txtmrpGS.Text) - Val(FrmToutReturn.txtmrpVG.Text), "########0.00")
            End If


            ' cMrpRpl equal to 1 selects MRP replacement; any other value selects sale-rate
            ' replacement. Both radios are set in each branch so the pair never ends with both
            ' checked.
            If pms.Mytable1101.Fields("cMrpRpl").Value = 1 Then
                FrmToutReturn.rbmrpmr.Checked = True
                FrmToutReturn.rbsalerr.Checked = False
            Else
                FrmToutReturn.rbsalerr.Checked = True
                FrmToutReturn.rbmrpmr.Checked = False
            End If


            If pms.Mytable1101.Fields("csrpostinginaccount").Value = True Then
                FrmToutReturn.cbposting.Checked = True
            Else
                FrmToutReturn.cbposting.Checked = False
            End If

            ' TransferOutCalTotal recomputes the bill totals from the filled grid, so it has to
            ' follow the grid load and the resize.
            asResizeForm(asFrm, True, 0, 0)
            TransferOutCalTotal(asFrm)
            ' Only the vertical scroll bar is kept on the grid.
            asFrm.ListGrid.ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical 'bcoz this scroll bar is acting bad- to solve so force
            'due to data provided this condition is to maintain pointer move to top- put back -11.11.09
            If asFrm.ListGrid.get_RowIsVisible(0) = False Then
                asFrm.ListGrid.TopRow = 0
            Else
                asFrm.ListGrid.Row = asFrm.ListGrid.Rows - 1
                asFrm.ListGrid.TopRow = asFrm.ListGrid.Row
            End If
        Else

            ' Not found: Menu1101 becomes 201 and the form is labelled for a new entry with Accept
            ' buttons. The adjustment text is cleared, and additional info is still read for
            ' Text5's number.
            pms.Menu1101 = 201
            asFrm.Text = "T. Sale Entry"
            asFrm.Command2.Text = "&Accept"
            asFrm.Command4.Text = "Accept && &Print"
            asFrm.Command18.Tag = "Accept"
            asFrm.Label333.Text = ""
            If asFrm.cmdAddlInfo.Visible = True Then
                Call asReadOtherInfoForm(pmsFrmOInfoTout, asFrm.Text5.Text, "TOUT", 1)
            End If


        End If

        ' The locals are reset before leaving, which drops the recordset references. The shared
        ' pms tables keep the index and position set above.
        i = 0 : RcOldBill = Nothing : T5SqlAdj = Nothing : T4SqlAdj = Nothing : CountAdj = 0 : TmpProCode = 0 : RowGrid = 0
        ProCode = 0
        ProductName = Nothing
        QrySql = Nothing
        pCode2 = 0 : sg1 = Nothing : asSlno = 0 : RcTAccount = Nothing : tmpInvo = Nothing : AdjBillText = Nothing

        Exit Sub
L0:
        ' Returns to the statement after the one that failed. Inside the detail loop this
        ' continues with the next column of the same row, so one bad field does not stop the
        ' remaining lines.
        Resume Next
    End Sub

End Module
