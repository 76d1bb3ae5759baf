' Loads a credit note, chosen by the number typed in Text6, into the credit note form and its
' companion forms, or switches the form to entry mode when that number has no row. In edit mode,
' the header row is read first, with a left join to party for the salesperson. Side lookups
' follow: party city and transport, and statemaster names for the supply and delivery state codes.
' The credit detail rows then fill ListGrid3, and the adjustment grid and additional-info form are
' filled last. Whichever branch runs, the routine then reads adjustvalue rows of type 3 into the
' parallel lists List19 and List20 and fills DGrid1 through Search_Record123. It finally sets the
' journal checkbox from adjustvalue rows of type 51. The shared recordset pms.mytemp is reused,
' first for the detail rows and then for the adjustvalue rows.
Imports Microsoft.Office.Interop.Access.Dao
Imports PMSWNET.Sk_Mod_Req_Globalfunction
Imports PMSWNET.Sk_Frm_Req_Globalfunction
Imports PMSWNET.SK_ModAdjustBillDAO
Imports PMSWNET.SK_ModAdjustBill

Partial Module Module16

    ''' <summary>
    ''' frmCrd is the credit note form and pmsFrmOInfoCdt is passed to asReadOtherInfoForm.
    ''' pmsFrmCdtForm is typed Object, so its transport, LR, order, supply and delivery controls are
    ''' reached late-bound and resolved by name at run time.
    ''' </summary>
    Sub CreditEditRead(ByVal frmCrd As Form12, ByVal pmsFrmOInfoCdt As System.Windows.Forms.Form, ByVal pmsFrmCdtForm As Object)
        ' Under On Error Resume Next, a statement that raises an error is skipped and the next
        ' statement runs, so the routine always reaches its end even when a field read, conversion
        ' or control access fails on the way.
        On Error Resume Next
        Dim mys, mys1 As String
        Dim tmprec As Recordset
        Dim mys22, prevbill, myS2, MultiLineRmkLData As String
        Dim lcount As Integer
        Dim ii, cNT As Integer
        Dim myqry, myqry1 As String
        Dim mytempDAO, mytempDAO1 As Microsoft.Office.Interop.Access.Dao.Recordset, J As Integer
        Dim crre As Integer = 0
        Dim mpid As String = String.Empty
        ' mpid holds the trimmed credit number and is the key for the detail, adjustvalue-type-3
        ' and Search_Record123 lookups below; the type 51 journal lookup uses Text6 untrimmed
        ' instead.
        mpid = frmCrd.Text6.Text.Trim
        Dim strQueryCR As String = String.Empty
        ' The left outer join keeps the credit row even when no party matches salespersonno; SPNO
        ' and SPNAME then come back null. Single quotes in the number are doubled, so O'1 is sent
        ' as 'O''1'.
        strQueryCR = "select credit.*,party.pcode as SPNO,party.pname as SPNAME" & _
        " from credit" & _
        " left outer join party" & _
        " on credit.salespersonno = party.pcode" & _
        " where credit.creditno= '" & LTrim(RTrim(frmCrd.Text6.Text)).Replace("'", "''") & "'"

        tmprec = pms.Db.OpenRecordset(strQueryCR, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        ' For a freshly opened DAO dynaset, RecordCount is 0 when there are no rows and at least 1
        ' otherwise, which is all the > 0 test below needs.
        crre = tmprec.RecordCount

        ' A matching header row puts the form in edit (Modify) mode; no row puts it in entry
        ' (Accept) mode and clears it.
        If crre > 0 Then
            ' Menu12 is set to 8402 only on this edit branch; the entry branch leaves it as it
            ' was.
            pms.Menu12 = 8402
            frmCrd.Text = "Credit Note Edit"

            frmCrd.Command2.Text = "&Modify"
            frmCrd.Command4.Text = "Modify && &Print"

            If Not IsDBNull(tmprec.Fields("pcode").Value) Then
                frmCrd.Text42.Text = tmprec.Fields("pcode").Value
            Else
                frmCrd.Text42.Text = ""
            End If
            Dim ss As Integer
            ' Val turns the party code text into a number for the unquoted pcode comparison:
            ' "00125" becomes 125, and empty or non-numeric text becomes 0, so the lookup then
            ' asks for pcode=0.
            ss = Val(frmCrd.Text42.Text)
            Dim seleQry As String
            seleQry = "select city,transport from party" & _
            " where pcode=" & ss & ""
            If seleQry = Nothing Then seleQry = ""
            Dim tmprec1 As Recordset
            tmprec1 = pms.Db.OpenRecordset(seleQry, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            crre = tmprec1.RecordCount
            ' City and transport come from the party master; when no party row matches, Text2 and
            ' Text29 keep whatever they held before.
            If crre > 0 Then
                If Not IsDBNull(tmprec1.Fields("city").Value) Then
                    frmCrd.Text2.Text = tmprec1.Fields("city").Value
                Else
                    frmCrd.Text2.Text = ""
                End If
                If Not IsDBNull(tmprec1.Fields("transport").Value) Then
                    pmsFrmCdtForm.Text29.Text = tmprec1.Fields("transport").Value
                Else
                    pmsFrmCdtForm.Text29.Text = ""
                End If
            End If
            ' Each side recordset is closed as soon as its values are copied, so only the header
            ' recordset stays open for the field reads that follow.
            If Not tmprec1 Is Nothing Then
                tmprec1.Close()
            End If

            If Not IsDBNull(tmprec.Fields("SeriesName").Value) Then
                frmCrd.Text55.Text = tmprec.Fields("SeriesName").Value
            Else
                frmCrd.Text55.Text = ""
            End If
            ' Dates are shown as day/month/four-digit year; a null creditdate leaves Text1 empty.
            If Not IsDBNull(tmprec.Fields("creditdate").Value) Then
                frmCrd.Text1.Text = Format(CDate(tmprec.Fields("creditdate").Value), "dd/MM/yyyy")
            Else
                frmCrd.Text1.Text = ""
            End If
            If Not IsDBNull(tmprec.Fields("REASONOFRETURN").Value) Then
                frmCrd.txtreasonofreturn.Text = tmprec.Fields("REASONOFRETURN").Value
            Else
                frmCrd.txtreasonofreturn.Text = ""
            End If
            ' PREGST is compared with 1: a value of 1 checks Check2, and any other value clears
            ' it.
            If tmprec.Fields("PREGST").Value = 1 Then
                frmCrd.Check2.Checked = True
            Else
                frmCrd.Check2.Checked = False
            End If
            If Not IsDBNull(tmprec.Fields("address1").Value) Then
                frmCrd.txtAddress1.Text = tmprec.Fields("address1").Value
            Else
                frmCrd.txtAddress1.Text = ""
            End If
            If Not IsDBNull(tmprec.Fields("address2").Value) Then
                frmCrd.txtAddress2.Text = tmprec.Fields("address2").Value
            Else
                frmCrd.txtAddress2.Text = ""
            End If
            ' Each amount goes through ToString, Val and Format with two decimals: 1234.5 shows as
            ' "1234.50", and a null field (its ToString is empty) gives Val 0 and shows "0.00".
            frmCrd.Text5.Text = Format(Val(tmprec.Fields("amount").Value.ToString), "########0.00")
            frmCrd.Text7.Text = Val(tmprec.Fields("noofitem").Value)
            frmCrd.Text17.Text = Format(Val(tmprec.Fields("lessdiscount").Value.ToString), "########0.00")
            frmCrd.Text38.Text = Format(Val(tmprec.Fields("freight").Value.ToString), "########0.00")
            frmCrd.Text37.Text = Format(Val(tmprec.Fields("cashdiscounton").Value.ToString), "########0.00")
            frmCrd.Text36.Text = Format(Val(tmprec.Fields("cashdiscountper").Value.ToString), "########0.00")
            frmCrd.Text35.Text = Format(Val(tmprec.Fields("cashdiscountamt").Value.ToString), "########0.00")
            frmCrd.Text18.Text = Format(Val(tmprec.Fields("prodtax").Value.ToString), "########0.00")
            frmCrd.Text16.Text = Format(Val(tmprec.Fields("gross").Value.ToString), "########0.00")
            frmCrd.Text7.Text = Val(tmprec.Fields("noofitem").Value)

            ' The blank text "  /  /    " keeps the slashes of a dd/MM/yyyy masked box when there
            ' is no date.
            If Not IsDBNull(tmprec.Fields("rmdate").Value) Then
                pmsFrmCdtForm.txtRMDate.Text = Format(CDate(tmprec.Fields("rmdate").Value), "dd/MM/yyyy")
            Else
                pmsFrmCdtForm.txtRMDate.Text = "  /  /    "
            End If

            If Not IsDBNull(tmprec.Fields("rmtime").Value) Then
                ' rmtime is shown on a 12-hour clock with an AM/PM suffix.
                pmsFrmCdtForm.txtRMTime.Text = Format(tmprec.Fields("rmtime").Value, "hh:mm AM/PM")
            Else
                ' The mask is removed before the text is cleared and then restored as "##:## ??",
                ' so the box is emptied and still shows the time pattern.
                pmsFrmCdtForm.txtRMTime.mask = ""
                pmsFrmCdtForm.txtRMTime.Text = ""
                pmsFrmCdtForm.txtRMTime.mask = "##:## ??"
            End If

            If Not IsDBNull(tmprec.Fields("lrno").Value) Then
                pmsFrmCdtForm.Text26.Text = tmprec.Fields("lrno").Value
            Else
                pmsFrmCdtForm.Text26.Text = ""
            End If
            ' This overwrites the transport taken from the party master above, so the credit row's
            ' own transport is what shows; a null here blanks the box even when the party had one.
            If Not IsDBNull(tmprec.Fields("transport").Value) Then
                pmsFrmCdtForm.Text29.Text = tmprec.Fields("transport").Value
            Else
                pmsFrmCdtForm.Text29.Text = ""
            End If
            If Not IsDBNull(tmprec.Fields("nofcases").Value) Then
                pmsFrmCdtForm.Text25.Text = tmprec.Fields("nofcases").Value
            Else
                pmsFrmCdtForm.Text25.Text = ""
            End If
            ' lrdate, challandate and orderdate have no Else branch, so a null value leaves those
            ' boxes with whatever text they already held.
            If Not IsDBNull(tmprec.Fields("lrdate").Value) Then
                pmsFrmCdtForm.Text30.Text = Format(CDate(tmprec.Fields("lrdate").Value), "dd/MM/yyyy")
            End If
            pmsFrmCdtForm.txtChallanNo.Text = (tmprec.Fields("challanno").Value)
            If Not IsDBNull(tmprec.Fields("challandate").Value) Then
                pmsFrmCdtForm.txtChallanDate.Text = Format(CDate(tmprec.Fields("challandate").Value), "dd/MM/yyyy")
            End If
            If Not IsDBNull(tmprec.Fields("bank").Value) Then
                pmsFrmCdtForm.txtBank.Text = tmprec.Fields("bank").Value
            Else
                pmsFrmCdtForm.txtBank.Text = ""
            End If

            ' orderno is shown as its string form; a null field gives empty text.
            If Not IsDBNull(tmprec.Fields("orderno").Value.ToString) Then
                pmsFrmCdtForm.txtOrderNo.Text = tmprec.Fields("orderno").Value.ToString
            Else
                pmsFrmCdtForm.txtOrderNo.Text = 0
            End If

            If Not IsDBNull(tmprec.Fields("orderdate").Value) Then
                pmsFrmCdtForm.txtOrderDate.Text = Format(CDate(tmprec.Fields("orderdate").Value), "dd/MM/yyyy")
            End If

            If Not IsDBNull(tmprec.Fields("sorderby").Value) Then
                pmsFrmCdtForm.txtOrderBy.Text = tmprec.Fields("sorderby").Value
            Else
                pmsFrmCdtForm.txtOrderBy.Text = ""
            End If

            If Not IsDBNull(tmprec.Fields("Intactcase").Value) Then
                pmsFrmCdtForm.txtCaseIntact.Text = tmprec.Fields("Intactcase").Value
            Else
                pmsFrmCdtForm.txtCaseIntact.Text = ""
            End If

            If Not IsDBNull(tmprec.Fields("nonintactcase").Value) Then
                pmsFrmCdtForm.txtLoose.Text = tmprec.Fields("nonintactcase").Value
            Else
                pmsFrmCdtForm.txtLoose.Text = ""
            End If

            If Not IsDBNull(tmprec.Fields("rdpermit").Value) Then
                pmsFrmCdtForm.txtRDPermit.Text = tmprec.Fields("rdpermit").Value
            Else
                pmsFrmCdtForm.txtRDPermit.Text = ""
            End If

            If Not IsDBNull(tmprec.Fields("privatemark").Value) Then
                pmsFrmCdtForm.txtPrivateMark.Text = tmprec.Fields("privatemark").Value
            Else
                pmsFrmCdtForm.txtPrivateMark.Text = ""
            End If
            ' The GST supply and delivery fields are filled only while GST mode is active. They
            ' are cleared first, so values from a previously shown note do not remain when this
            ' note's fields are null.
            If pmsGSTActive = True Then
                pmsFrmCdtForm.txtPlaceOfSupply.Text = ""
                pmsFrmCdtForm.txtAddressOfSupply.Text = ""
                pmsFrmCdtForm.txtSupplyStateCode.Text = ""
                pmsFrmCdtForm.txtSupplyState.Text = ""


                If Not IsDBNull(tmprec.Fields("PLACEOFSUPPLY").Value) Then
                    pmsFrmCdtForm.txtPlaceOfSupply.Text = tmprec.Fields("PLACEOFSUPPLY").Value
                Else
                    pmsFrmCdtForm.txtPlaceOfSupply.Text = ""
                End If

                If Not IsDBNull(tmprec.Fields("ADDRESSOFSUPPLY").Value) Then
                    pmsFrmCdtForm.txtAddressOfSupply.Text = tmprec.Fields("ADDRESSOFSUPPLY").Value
                Else
                    pmsFrmCdtForm.txtAddressOfSupply.Text = ""
                End If

                If Not IsDBNull(tmprec.Fields("STATECODESUPPLY").Value) Then
                    pmsFrmCdtForm.txtSupplyStateCode.Text = tmprec.Fields("STATECODESUPPLY").Value
                Else
                    pmsFrmCdtForm.txtSupplyStateCode.Text = ""
                End If
                ' The supply state name is looked up in statemaster only when the stored state
                ' code is non-blank after trimming; a blank code leaves txtSupplyState empty from
                ' the clearing above.
                If tmprec.Fields("STATECODESUPPLY").Value.ToString.Trim <> "" Then
                    Dim qweryy As String
                    qweryy = "Select * from statemaster where statecode='" & tmprec.Fields("STATECODESUPPLY").Value.ToString.Replace("'", "''") & "'"
                    Dim tmprec2 As Recordset
                    tmprec2 = pms.Db.OpenRecordset(qweryy, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    Dim crre1 As Integer
                    crre1 = tmprec2.RecordCount
                    If crre1 > 0 Then
                        If Not IsDBNull(tmprec2.Fields("statename").Value) Then
                            pmsFrmCdtForm.txtSupplyState.Text = tmprec2.Fields("statename").Value
                        Else
                            pmsFrmCdtForm.txtSupplyState.Text = ""
                        End If

                    End If
                    If Not tmprec2 Is Nothing Then
                        tmprec2.Close()
                    End If
                End If


                pmsFrmCdtForm.txtPlaceOfDeliveryDiff.Text = ""
                pmsFrmCdtForm.txtDeliveryAddress.Text = ""
                pmsFrmCdtForm.txtDeliveryStateCode.Text = ""

                ' SUPDELIVERYISSAME of 0 means delivery differs from supply. In that case Check1
                ' is cleared and the delivery fields are enabled and loaded. Any other value
                ' checks Check1 and disables the delivery fields without loading them.
                If tmprec.Fields("SUPDELIVERYISSAME").Value = 0 Then
                    pmsFrmCdtForm.Check1.checked = False
                    pmsFrmCdtForm.txtPlaceOfDeliveryDiff.Enabled = True
                    pmsFrmCdtForm.txtDeliveryAddress.Enabled = True
                    pmsFrmCdtForm.txtDeliveryStateCode.Enabled = True
                    pmsFrmCdtForm.txtDeliveryState.Enabled = True

                    If Not IsDBNull(tmprec.Fields("PLACEOFDELIVERY").Value) Then
                        pmsFrmCdtForm.txtPlaceOfDeliveryDiff.Text = tmprec.Fields("PLACEOFDELIVERY").Value
                    Else
                        pmsFrmCdtForm.txtPlaceOfDeliveryDiff.Text = ""
                    End If

                    If Not IsDBNull(tmprec.Fields("ADDRESSOFDELIVERY").Value) Then
                        pmsFrmCdtForm.txtDeliveryAddress.Text = tmprec.Fields("ADDRESSOFDELIVERY").Value
                    Else
                        pmsFrmCdtForm.txtDeliveryAddress.Text = ""
                    End If

                    If Not IsDBNull(tmprec.Fields("DELIVERYSTATE").Value) Then
                        pmsFrmCdtForm.txtDeliveryStateCode.Text = tmprec.Fields("DELIVERYSTATE").Value
                    Else
                        pmsFrmCdtForm.txtDeliveryStateCode.Text = ""
                    End If
                    ' The delivery state name is resolved from statemaster the same way as the
                    ' supply state, with quotes in the code doubled.
                    If tmprec.Fields("DELIVERYSTATE").Value.ToString.Trim <> "" Then
                        Dim qweryy As String
                        qweryy = "Select * from statemaster where statecode='" & tmprec.Fields("DELIVERYSTATE").Value.ToString.Replace("'", "''") & "'"
                        Dim tmprec2 As Recordset

                        tmprec2 = pms.Db.OpenRecordset(qweryy, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        Dim crre1 As Integer
                        crre1 = 0
                        crre1 = tmprec2.RecordCount
                        If crre1 > 0 Then
                            If Not IsDBNull(tmprec2.Fields("statename").Value) Then
                                pmsFrmCdtForm.txtDeliveryState.Text = tmprec2.Fields("statename").Value
                            Else
                                pmsFrmCdtForm.txtDeliveryState.Text = ""
                            End If
                        End If
                        If Not tmprec2 Is Nothing Then
                            tmprec2.Close()
                        End If
                    End If
                Else
                    pmsFrmCdtForm.Check1.checked = True
                    pmsFrmCdtForm.txtPlaceOfDeliveryDiff.Enabled = False
                    pmsFrmCdtForm.txtDeliveryAddress.Enabled = False
                    pmsFrmCdtForm.txtDeliveryStateCode.Enabled = False
                    pmsFrmCdtForm.txtDeliveryState.Enabled = False
                End If
            End If

            ' Label65 shows bstno as text and carries GSTINTYPE in its Tag; a null GSTINTYPE
            ' stores 0 in the Tag.
            If Not IsDBNull(tmprec.Fields("bstno").Value) Then
                frmCrd.Label65.Text = (tmprec.Fields("bstno").Value.ToString)
            Else
                frmCrd.Label65.Text = ""
            End If
            If Not IsDBNull(tmprec.Fields("GSTINTYPE").Value) Then
                frmCrd.Label65.Tag = tmprec.Fields("GSTINTYPE").Value
            Else
                frmCrd.Label65.Tag = 0
            End If
            ' An invtype of 2 labels the note Inter-State Supply; every other value, including 0
            ' or 1, labels it Intra-State Supply.
            If tmprec.Fields("invtype").Value = 2 Then
                frmCrd.Label32.Text = "Inter-State Supply"
                tmprec.Fields("invtype").Value = 2
            Else
                frmCrd.Label32.Text = "Intra-State Supply"
            End If
            ' When RkCheckRemarksMultiline returns 1, the remarks2 field is loaded as rich text
            ' into Text19.Rtf; otherwise the plain remarks field goes into Text19.Text.
            If RkCheckRemarksMultiline() = 1 Then
                If Not IsDBNull(tmprec.Fields("remarks2").Value) Then
                    frmCrd.Text19.Rtf = tmprec.Fields("remarks2").Value
                Else
                    frmCrd.Text19.Rtf = ""
                End If
            Else
                If Not IsDBNull(tmprec.Fields("remarks").Value) Then
                    frmCrd.Text19.Text = tmprec.Fields("remarks").Value
                Else
                    frmCrd.Text19.Text = ""
                End If
            End If


            If Not IsDBNull(tmprec.Fields("SPNO").Value) Then
                frmCrd.Text58.Text = tmprec.Fields("SPNO").Value
            Else
                frmCrd.Text58.Text = ""
            End If
            If Not IsDBNull(tmprec.Fields("SPNAME").Value) Then
                frmCrd.txtSalesPerBill.Text = tmprec.Fields("SPNAME").Value
            Else
                frmCrd.txtSalesPerBill.Text = ""
            End If

            ' A postinginaccount value of True checks Check1; any other value clears it.
            If tmprec.Fields("postinginaccount").Value = True Then
                frmCrd.Check1.Checked = True
            Else
                frmCrd.Check1.Checked = False
            End If
            If Not IsDBNull(tmprec.Fields("claimdate").Value) Then
                frmCrd.Text49.Text = Format(CDate(tmprec.Fields("claimdate").Value), "dd/MM/yyyy")
            Else
                frmCrd.Text49.Text = "  /  /    "
            End If

            ' roundedoff, refno and numberd fall back to 0 rather than empty text when null.
            If Not IsDBNull(tmprec.Fields("roundedoff").Value) Then
                frmCrd.Text25.Text = tmprec.Fields("roundedoff").Value
            Else
                frmCrd.Text25.Text = 0
            End If

            If Not IsDBNull(tmprec.Fields("refno").Value) Then
                frmCrd.Text22.Text = tmprec.Fields("refno").Value
            Else
                frmCrd.Text22.Text = 0
            End If

            If Not IsDBNull(tmprec.Fields("numberd").Value) Then
                frmCrd.Text33.Text = tmprec.Fields("numberd").Value
            Else
                frmCrd.Text33.Text = 0
            End If

            ' The patient detail fields are copied without null checks. The doctor number is kept
            ' in the referred-by box's AccessibleDescription, alongside the displayed referring
            ' name.
            frmCrd.PmsUCPatientDetail1.txtHospitalName.Text = tmprec.Fields("HName").Value
            frmCrd.PmsUCPatientDetail1.txtWard.Text = tmprec.Fields("Ward").Value
            frmCrd.PmsUCPatientDetail1.txtRefBy.Text = tmprec.Fields("refbyname").Value
            frmCrd.PmsUCPatientDetail1.txtRefBy.AccessibleDescription = tmprec.Fields("Doctorno").Value

            ' The detail rows are ordered by autoinc, so the grid lists lines in the order they
            ' were stored. Each line carries its own salesperson through the same left join to
            ' party.
            mys = "select creditdetail.*,party.pcode as SPNO,party.pname as SPNAME" & _
                 " from  creditdetail" & _
                 " left outer join party on creditdetail.SalesPersonNo = party.pcode" & _
                 " where creditno ='" & mpid.Trim.Replace("'", "''") & "' order by autoinc"
            ' pms.mytemp is a shared recordset; it is closed after this loop and then reassigned
            ' to the adjustvalue query further down.
            pms.mytemp = pms.Db.OpenRecordset(mys, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If pms.mytemp.RecordCount > 0 Then
                pms.mytemp.MoveFirst()
            End If

            Do While Not pms.mytemp.EOF
                ' Rows is read before it is increased, so lcount is the index of the new row. With
                ' only the header row present, Rows is 1, the line is written at row 1, and Rows
                ' becomes 2.
                lcount = frmCrd.ListGrid3.Rows
                frmCrd.ListGrid3.Rows = lcount + 1
                ' Column 1 gets the product name found by SK_CodeStr from pno1 in the product
                ' table, and column 19 keeps the numeric pno1 itself.
                frmCrd.ListGrid3.set_TextMatrix(lcount, 1, SK_CodeStr("pname", "Pno1", pms.mytemp.Fields("pno1").Value, "product", pms.G_Con))
                frmCrd.ListGrid3.set_TextMatrix(lcount, 19, Val(pms.mytemp.Fields("pno1").Value.ToString))
                frmCrd.ListGrid3.set_TextMatrix(lcount, 5, Val(pms.mytemp.Fields("quantity").Value.ToString))
                frmCrd.ListGrid3.set_TextMatrix(lcount, 6, Val(pms.mytemp.Fields("quantityfree").Value.ToString))
                frmCrd.ListGrid3.set_TextMatrix(lcount, 10, Format(Val(pms.mytemp.Fields("qtyrepl").Value.ToString), "########0.00"))
                frmCrd.ListGrid3.set_TextMatrix(lcount, 11, Format(Val(pms.mytemp.Fields("amount").Value.ToString), "########0.00"))
                If Not IsDBNull(pms.mytemp.Fields("batchtoprint").Value) Then
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 17, pms.mytemp.Fields("batchtoprint").Value)
                Else
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 17, "")
                End If
                If Not IsDBNull(pms.mytemp.Fields("Orgmrp").Value) Then
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 20, pms.mytemp.Fields("Orgmrp").Value)
                Else
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 20, "")
                End If
                If Not IsDBNull(pms.mytemp.Fields("OrgRate").Value) Then
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 31, pms.mytemp.Fields("OrgRate").Value)
                Else
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 31, "")
                End If
                If Not IsDBNull(pms.mytemp.Fields("retinvno").Value) Then
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 21, pms.mytemp.Fields("retinvno").Value)
                Else
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 21, "")
                End If
                If Not IsDBNull(pms.mytemp.Fields("taxamount").Value) Then
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 16, Format(pms.mytemp.Fields("taxamount").Value, "########0.00"))
                Else
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 16, 0)
                End If
                If Not IsDBNull(pms.mytemp.Fields("taxtype").Value) Then
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 15, pms.mytemp.Fields("taxtype").Value)
                Else
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 15, 0)
                End If
                If Not IsDBNull(pms.mytemp.Fields("godownname").Value) Then
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 18, pms.mytemp.Fields("godownname").Value)
                Else
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 18, "")
                End If
                ' The status letter becomes column 0's text: F gives Sale Return, B Breakage, E
                ' Expired and P Price Diff. Any other letter writes nothing to column 0.
                If pms.mytemp.Fields("status").Value = "F" Then
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 0, "Sale Return")
                Else
                    If pms.mytemp.Fields("status").Value = "B" Then
                        frmCrd.ListGrid3.set_TextMatrix(lcount, 0, "Breakage")
                    Else
                        If pms.mytemp.Fields("status").Value = "E" Then
                            frmCrd.ListGrid3.set_TextMatrix(lcount, 0, "Expired")
                        Else
                            If pms.mytemp.Fields("status").Value = "P" Then
                                frmCrd.ListGrid3.set_TextMatrix(lcount, 0, "Price Diff.")
                            End If
                        End If
                    End If
                End If
                ' rate2 is shown with two decimals, while rate1 goes through pms.DecimalUpto24Num
                ' for its own formatting.
                frmCrd.ListGrid3.set_TextMatrix(lcount, 12, Format(Val(pms.mytemp.Fields("rate2").Value.ToString), "########0.00"))
                frmCrd.ListGrid3.set_TextMatrix(lcount, 8, pms.DecimalUpto24Num(pms.mytemp.Fields("rate1").Value))
                If Not IsDBNull(pms.mytemp.Fields("scheme").Value) Then
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 7, pms.mytemp.Fields("scheme").Value)
                Else
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 7, "")
                End If
                If Not IsDBNull(pms.mytemp.Fields("expdate").Value) Then
                    ' The expiry date is shown as full day/month/year when pms.UseDateInDMY is
                    ' true, and as month/year only when it is false; a null expiry writes nothing
                    ' to column 3.
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 3, Format(CDate(pms.mytemp.Fields("expdate").Value), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
                End If

                If Not IsDBNull(pms.mytemp.Fields("batchno").Value) Then
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 2, pms.mytemp.Fields("batchno").Value)
                Else
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 2, "")
                End If
                frmCrd.ListGrid3.set_TextMatrix(lcount, 14, Format(Val(pms.mytemp.Fields("discount").Value.ToString), "########0.00"))
                frmCrd.ListGrid3.set_TextMatrix(lcount, 9, Format(Val(pms.mytemp.Fields("discountper").Value.ToString), "########0.00"))
                frmCrd.ListGrid3.set_TextMatrix(lcount, 4, Format(Val(pms.mytemp.Fields("mrp").Value.ToString), "########0.00"))
                If Not IsDBNull(pms.mytemp.Fields("packing").Value) Then
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 13, pms.mytemp.Fields("packing").Value)
                Else
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 13, "")
                End If
                If Not IsDBNull(pms.mytemp.Fields("retinvdate").Value) Then
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 22, Format(CDate(pms.mytemp.Fields("retinvdate").Value), "dd/MM/yyyy"))
                End If
                If Not IsDBNull(pms.mytemp.Fields("SPNAME").Value) Then
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 23, pms.mytemp.Fields("SPNAME").Value)
                Else
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 23, "")
                End If
                If Not IsDBNull(pms.mytemp.Fields("SPNO").Value) Then
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 24, pms.mytemp.Fields("SPNO").Value)
                Else
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 24, "")
                End If

                If Not IsDBNull(pms.mytemp.Fields("BatchToPrint2").Value) Then
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 26, pms.mytemp.Fields("BatchToPrint2").Value)
                Else
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 26, "")
                End If
                If Not IsDBNull(pms.mytemp.Fields("HSNCODE").Value) Then
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 27, pms.mytemp.Fields("HSNCODE").Value)
                Else
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 27, "")
                End If
                If Not IsDBNull(pms.mytemp.Fields("TYPEOFHSNCODE").Value) Then
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 28, pms.mytemp.Fields("TYPEOFHSNCODE").Value)
                Else
                    frmCrd.ListGrid3.set_TextMatrix(lcount, 28, "")
                End If
                ' ProductPos is copied without a null check, and MoveNext then advances so the
                ' loop ends at EOF after the last line.
                frmCrd.ListGrid3.set_TextMatrix(lcount, 29, pms.mytemp.Fields("ProductPos").Value)
                pms.mytemp.MoveNext()
            Loop
            If Not pms.mytemp Is Nothing Then
                pms.mytemp.Close()
            End If
            ' The header row is made fixed only once at least one data row exists beyond it.
            If frmCrd.ListGrid3.Rows > 1 Then
                frmCrd.ListGrid3.FixedRows = 1
            End If

            '/**************************************Adjustment***********************************/
            frmCrd.LabelAdj.Text = SK_ModAdjustBillDAO.Sk_GetBillAdjDetailDAO(mpid, ADJ_TYPE.ADJ_CDT, pms.Db, 1, frmCrd.Sk_AdjustGrid)
            ' Additional info is read only when the button for it is visible; both branches read
            ' it under the "CDT" key for the number in Text6.
            If frmCrd.cmdAddlInfo.Visible = True Then
                asReadOtherInfoForm(pmsFrmOInfoCdt, frmCrd.Text6.Text, "CDT", 1)
            End If
            '/**************************************Adjustment***********************************/
        Else
            ' Entry mode: the captions switch to Accept, the adjustment grid is hidden, and
            ' CreditClear resets the form before any other info is read.
            frmCrd.Command2.Text = "&Accept"
            frmCrd.Command4.Text = "Accept && &Print"
            frmCrd.Text = "Credit Note Entry"
            frmCrd.Sk_AdjustGrid.Visible = False
            CreditClear(frmCrd)
            If frmCrd.cmdAddlInfo.Visible = True Then
                asReadOtherInfoForm(pmsFrmOInfoCdt, frmCrd.Text6.Text, "CDT", 1)
            End If
        End If

        ' This part runs in both modes. It reads the type 3 adjustvalue rows whose fromno is this
        ' credit number, in orderby order.
        Dim selqry As String
        selqry = "select adjustvalue.* from  adjustvalue" & _
                " where fromno ='" & mpid.Trim.Replace("'", "''") & "' and type =3 order by orderby"
        pms.mytemp = pms.Db.OpenRecordset(selqry, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        ' Any such row shows Command5 and enables Timer1; no rows hides the button and stops the
        ' timer.
        If pms.mytemp.RecordCount > 0 Then
            frmCrd.Command5.Visible = True
            frmCrd.Timer1.Enabled = True
        Else
            frmCrd.Command5.Visible = False
            frmCrd.Timer1.Enabled = False
        End If
        If pms.mytemp.RecordCount > 0 Then
            pms.mytemp.MoveFirst()
            ' Combo7 takes the totype of the first row only; the later rows only fill the lists.
            If Not IsDBNull(pms.mytemp.Fields("totype").Value) Then
                frmCrd.Combo7.Text = pms.mytemp.Fields("totype").Value.ToString.Trim
            Else
                frmCrd.Combo7.Text = 0
            End If
            ' Each adjustvalue row adds its tono to List19 and its amount to List20 in step, so
            ' the same index in both lists refers to the same row; a null in either field adds 0.
            Do While Not pms.mytemp.EOF
                prevbill = ""
                If Not IsDBNull(pms.mytemp.Fields("tono").Value) Then
                    frmCrd.List19.Items.Add(pms.mytemp.Fields("tono").Value)
                Else
                    frmCrd.List19.Items.Add(0)
                End If
                If Not IsDBNull(pms.mytemp.Fields("amount").Value) Then
                    frmCrd.List20.Items.Add(pms.mytemp.Fields("amount").Value)
                Else
                    frmCrd.List20.Items.Add(0)
                End If
                pms.mytemp.MoveNext()
            Loop
            ' Text48 is filled from the header's adjustment field only when adjustvalue rows
            ' exist; otherwise it is left unchanged.
            If Not IsDBNull(tmprec.Fields("adjustment").Value) Then
                frmCrd.Text48.Text = tmprec.Fields("adjustment").Value
            Else
                frmCrd.Text48.Text = ""
            End If

        End If

        ' Search_Record123 fills DGrid1 for the "CDT" type and this credit number.
        Search_Record123(frmCrd.DGrid1, "CDT", mpid)
        myqry1 = String.Empty
        ' chkMakeJrnl is checked when an adjustvalue row of type 51 has totype CREDIT and its tono
        ' equals the number in Text6.
        myqry1 = "select totype from adjustvalue where [type]=51 and totype='CREDIT' AND tono='" & frmCrd.Text6.Text.Replace("'", "''") & "'"
        mytempDAO1 = pms.Db.OpenRecordset(myqry1)
        If mytempDAO1.RecordCount > 0 Then
            frmCrd.chkMakeJrnl.Checked = True
        Else
            frmCrd.chkMakeJrnl.Checked = False
        End If
        If Not mytempDAO1 Is Nothing Then
            mytempDAO1.Close()
        End If
        ' The locals and recordset references are reset before returning; pms.mytemp is not
        ' touched here and still refers to the adjustvalue recordset.
        mytempDAO1 = Nothing
        myqry1 = vbNullString
        myqry = vbNullString
        cNT = Nothing
        tmprec = Nothing
        mys22 = vbNullString
        crre = 0
        mpid = vbNullString
        prevbill = vbNullString
        mys = vbNullString
        lcount = 0
        ii = 0
        myS2 = vbNullString
        MultiLineRmkLData = vbNullString
        J = 0
        mytempDAO = Nothing
    End Sub


End Module
