' Loads a saved approval/slip (pack) document, chosen by invoice number, into an entry form for
' editing, or switches the form to new-entry mode when no such document exists. Header values come
' from the pack table over the ADO connection G_Con, and state names come from statemaster through
' the DAO database pms.Db. Party and salesperson details come from the cached
' KbModCommonForAll.PartyTableAll, and line items come from packdetail into ListGrid. Three forms
' are filled: myform, the extra transport, order and GST fields on pmsFrmPackForm, and
' pmsFrmOInfoPack. The product-list helpers, multi-unit quantity text, totals and caption all read
' the filled grid, so they run only after the rows are loaded.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Web.Script.Serialization
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports MANTRA.MFS100
Imports System.Security.Cryptography
Imports zlib
Imports System.ServiceProcess


Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Management
Imports System.Math

Partial Module Module333


    ''' <summary>
    ''' Fills the form from the pack row whose invno equals inv. A match means edit mode, with
    ''' "Modify" captions and every field loaded; no match means entry mode, with "Accept" captions
    ''' and a default challan type. myform and pmsFrmPackForm are late-bound, so each control name
    ''' must exist on the forms passed in.
    ''' </summary>
    Public Sub DistributionEditRead_SP(ByVal myform As Object, ByRef inv As Object, ByRef pmsFrmOInfoPack As Form, ByRef pmsFrmPackForm As Object)
        ' With Resume Next, any failing statement is skipped and execution carries on with the
        ' next line. A missing column, a null conversion or an empty lookup therefore leaves that
        ' one control unchanged instead of stopping the load.
        On Error Resume Next
        Dim pcodetext As String = String.Empty
        Dim rno As Integer
        Dim sv As Integer
        Dim svpo As Integer

        Dim Myrs1 As New ADODB.Recordset
        Dim dtData As New DataTable
        Dim Mytable_37 As New ADODB.Recordset
        Dim party As New ADODB.Recordset
        Dim fg As Integer
        fg = 0
        ' Cursor type 3 is a static cursor and lock type 2 is pessimistic; a static cursor gives a
        ' usable RecordCount. Doubling single quotes keeps an invoice number containing an
        ' apostrophe inside the SQL literal.
        Myrs1.Open("select * from pack where invno='" & Replace(inv, "'", "''") & "'", G_Con, 3, 2)
        ' The row count picks the branch: above zero loads an existing document for editing, and
        ' zero prepares a new entry.
        fg = Myrs1.RecordCount
        Dim ordpos As Integer
        Dim mchk As Boolean
        Dim stpass As String

        If fg > 0 Then
            ' These captions are checked again at the end: the form caption reads "Accept" versus
            ' "Modify" from Command2 to choose between the Entry and Edit wording.
            myform.Text = "Approval/Slip Edit"

            myform.Command2.Text = "&Modify"
            myform.Command4.Text = "Modify &Print"
            If Not IsDBNull(Myrs1.Fields("invdate").Value) Then
                ' Dates are shown with two-digit day and month and a four-digit year, separated by
                ' slashes, which is the layout the blank placeholder "  /  /    " uses elsewhere.
                myform.Text6.Text = Format(CDate(Myrs1.Fields("invdate").Value), "dd/MM/yyyy")
            Else
                myform.Text6.Text = ""
            End If
            If IsDBNull(Myrs1.Fields("invtime").Value) Then
                ' The mask is removed while the text is cleared and then restored, so the box ends
                ' up empty but still constrained to the time pattern.
                myform.txtTime.Mask = ""
                myform.txtTime.Text = ""
                myform.txtTime.Mask = "##:## ??"
            Else
                ' A stored time is shown on a 12-hour clock with seconds and an AM/PM marker.
                myform.txtTime.Text = Format(Myrs1.Fields("invtime").Value, "hh:mm:ss tt")
            End If


            If Not IsDBNull(Myrs1.Fields("numberd").Value) Then
                myform.Text56.Text = Myrs1.Fields("numberd").Value
            Else
                myform.Text56.Text = ""
            End If
            If Not IsDBNull(Myrs1.Fields("noitem").Value) Then
                myform.Text20.Text = Myrs1.Fields("noitem").Value
            Else
                myform.Text20.Text = ""
            End If
            ' Val on the text of the field turns a null or empty value into 0, so the pattern
            ' always yields at least one integer digit and two decimals. For example, "12.5"
            ' becomes "12.50" and null becomes "0.00".
            myform.Text12.Text = Format(Val(Myrs1.Fields("total").Value.ToString), "########0.00")
            myform.Text11.Text = Val(Myrs1.Fields("cashdiscountper").Value.ToString)
            myform.Text10.Text = Format(Val(Myrs1.Fields("cashdiscount").Value.ToString), "########0.00")
            ' A discount base of zero or less is shown as an empty box rather than "0.00".
            If Myrs1.Fields("cashdiscounton").Value > 0 Then
                myform.txtDiscountOn.Text = Format(Val(Myrs1.Fields("cashdiscounton").Value.ToString), "#######0.00")
            Else
                myform.txtDiscountOn.Text = ""

            End If
            If Not IsDBNull(Myrs1.Fields("remarks").Value) Then
                myform.Text37.Text = Myrs1.Fields("remarks").Value
            Else
                myform.Text37.Text = ""

            End If
            ' When pcode is null, Text99 keeps whatever it held before; there is no else branch
            ' here.
            If Not IsDBNull(Myrs1.Fields("pcode").Value) Then
                myform.Text99.Text = Myrs1.Fields("pcode").Value
            End If

            If Not IsDBNull(Myrs1.Fields("rmdate").Value) Then
                ' The remaining header fields go onto the companion pack form rather than myform.
                pmsFrmPackForm.txtRMDate.Text = Format(CDate(Myrs1.Fields("rmdate").Value), "dd/MM/yyyy")
            Else
                ' A null date is shown as the empty date layout, not as an empty string.
                pmsFrmPackForm.txtRMDate.Text = "  /  /    "

            End If


            If Not IsDBNull(Myrs1.Fields("rmtime").Value) Then
                pmsFrmPackForm.txtRMTime.Text = Format(Myrs1.Fields("rmtime").Value, "hh:mm tt")
            Else
                ' The mask is cleared and restored around the assignment, so an empty value can be
                ' stored without the time pattern filling it.
                pmsFrmPackForm.txtRMTime.mask = ""
                pmsFrmPackForm.txtRMTime.Text = ""
                pmsFrmPackForm.txtRMTime.mask = "##:## ??"

            End If

            If Not IsDBNull(Myrs1.Fields("lrno").Value) Then
                pmsFrmPackForm.Text26.Text = Myrs1.Fields("lrno").Value.ToString
            Else
                pmsFrmPackForm.Text26.Text = ""
            End If
            If Not IsDBNull(Myrs1.Fields("nofcases").Value) Then
                pmsFrmPackForm.Text25.Text = Myrs1.Fields("nofcases").Value
            Else
                pmsFrmPackForm.Text25.Text = ""
            End If
            If Not IsDBNull(Myrs1.Fields("lrdate").Value) Then
                pmsFrmPackForm.Text30.Text = Format(CDate(Myrs1.Fields("lrdate").Value), "dd/MM/yyyy")
            Else
                pmsFrmPackForm.Text30.Text = "  /  /    "
            End If
            If Not IsDBNull(Myrs1.Fields("challanno").Value) Then
                pmsFrmPackForm.txtChallanNo.Text = Myrs1.Fields("challanno").Value.ToString
            Else
                pmsFrmPackForm.txtChallanNo.Text = ""
            End If
            If Not IsDBNull(Myrs1.Fields("challandate").Value) Then
                pmsFrmPackForm.txtChallanDate.Text = Format(CDate(Myrs1.Fields("challandate").Value), "dd/MM/yyyy")
            Else
                pmsFrmPackForm.txtChallanDate.Text = "  /  /    "
            End If
            If Not IsDBNull(Myrs1.Fields("orderno").Value) Then
                pmsFrmPackForm.txtOrderNo.Text = Myrs1.Fields("orderno").Value.ToString
            Else
                pmsFrmPackForm.txtOrderNo.Text = ""
            End If
            If Not IsDBNull(Myrs1.Fields("orderdate").Value) Then
                pmsFrmPackForm.txtOrderDate.Text = Format(CDate(Myrs1.Fields("orderdate").Value), "dd/MM/yyyy")
            Else
                pmsFrmPackForm.txtOrderDate.Text = "  /  /    "
            End If
            If Not IsDBNull(Myrs1.Fields("sorderby").Value) Then
                pmsFrmPackForm.txtOrderBy.Text = Myrs1.Fields("sorderby").Value.ToString
            Else
                pmsFrmPackForm.txtOrderBy.Text = ""
            End If
            If Not IsDBNull(Myrs1.Fields("dstring1").Value) Then
                pmsFrmPackForm.txtDstring1.Text = Myrs1.Fields("dstring1").Value.ToString
            Else
                pmsFrmPackForm.txtDstring1.Text = ""
            End If
            If Not IsDBNull(Myrs1.Fields("dstring2").Value) Then
                pmsFrmPackForm.txtDstring2.Text = Myrs1.Fields("dstring2").Value.ToString
            Else

                pmsFrmPackForm.txtDstring2.Text = ""
            End If
            If Not IsDBNull(Myrs1.Fields("Intactcase").Value) Then
                pmsFrmPackForm.txtCaseIntact.Text = Myrs1.Fields("Intactcase").Value
            Else
                pmsFrmPackForm.txtCaseIntact.Text = ""
            End If
            If Not IsDBNull(Myrs1.Fields("nonintactcase").Value) Then

                pmsFrmPackForm.txtLoose.Text = Myrs1.Fields("nonintactcase").Value
            Else
                pmsFrmPackForm.txtLoose.Text = ""
            End If
            If Not IsDBNull(Myrs1.Fields("rdpermit").Value) Then
                pmsFrmPackForm.txtRDPermit.Text = Myrs1.Fields("rdpermit").Value.ToString
            Else
                pmsFrmPackForm.txtRDPermit.Text = ""
            End If
            If Not IsDBNull(Myrs1.Fields("privatemark").Value) Then
                pmsFrmPackForm.txtPrivateMark.Text = Myrs1.Fields("privatemark").Value.ToString
            Else
                pmsFrmPackForm.txtPrivateMark.Text = ""

            End If
            ' GST supply and delivery fields are loaded only when GST is active. The supply fields
            ' are blanked first, so values from a previously loaded document cannot remain.
            If pmsGSTActive = True Then

                pmsFrmPackForm.txtPlaceOfSupply.Text = ""
                pmsFrmPackForm.txtAddressOfSupply.Text = ""
                pmsFrmPackForm.txtSupplyStateCode.Text = ""
                pmsFrmPackForm.txtSupplyState.Text = ""
                If Not IsDBNull(Myrs1.Fields("PLACEOFSUPPLY").Value) Then
                    pmsFrmPackForm.txtPlaceOfSupply.Text = Myrs1.Fields("PLACEOFSUPPLY").Value.ToString
                Else
                    pmsFrmPackForm.txtPlaceOfSupply.Text = ""
                End If

                If Not IsDBNull(Myrs1.Fields("ADDRESSOFSUPPLY").Value) Then
                    pmsFrmPackForm.txtAddressOfSupply.Text = Myrs1.Fields("ADDRESSOFSUPPLY").Value.ToString
                Else
                    pmsFrmPackForm.txtAddressOfSupply.Text = ""
                End If

                If Not IsDBNull(Myrs1.Fields("STATECODESUPPLY").Value) Then
                    pmsFrmPackForm.txtSupplyStateCode.Text = Myrs1.Fields("STATECODESUPPLY").Value.ToString
                Else
                    pmsFrmPackForm.txtSupplyStateCode.Text = ""
                End If

                ' The state code entered for supply is resolved to a state name through
                ' statemaster in the DAO database, not through G_Con. A blank code skips the
                ' lookup and leaves the state name empty.
                If Not Myrs1.Fields("STATECODESUPPLY").Value.ToString.Trim = "" Then
                    stpass = "Select * from statemaster where statecode='" & Replace(Myrs1.Fields("STATECODESUPPLY").Value, "'", "''") & "'"
                    Dim Mysupply As Microsoft.Office.Interop.Access.Dao.Recordset
                    Mysupply = pms.Db.OpenRecordset(stpass, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    fg = 0
                    ' Only the first matching statemaster row is read; with no match, the state
                    ' name stays blank from the reset above.
                    fg = Mysupply.RecordCount
                    If fg > 0 Then
                        If Not IsDBNull(Mysupply.Fields("statename").Value) Then
                            pmsFrmPackForm.txtSupplyState.Text = Mysupply.Fields("statename").Value
                        Else
                            pmsFrmPackForm.txtSupplyState.Text = ""
                        End If
                    End If
                    Mysupply.Close()
                End If


                ' The delivery fields are reset before the same-as-supply flag decides whether
                ' they are filled.
                pmsFrmPackForm.txtPlaceOfDeliveryDiff.Text = ""
                pmsFrmPackForm.txtDeliveryAddress.Text = ""
                pmsFrmPackForm.txtDeliveryStateCode.Text = ""

                ' SUPDELIVERYISSAME equal to 0 means delivery differs from supply. In that case
                ' the check box is cleared, the four delivery boxes are enabled, and the stored
                ' delivery values and state name are loaded. Any other value ticks the box and
                ' disables them.
                If Myrs1.Fields("SUPDELIVERYISSAME").Value = 0 Then
                    pmsFrmPackForm.Check1.checked = False
                    pmsFrmPackForm.txtPlaceOfDeliveryDiff.Enabled = True
                    pmsFrmPackForm.txtDeliveryAddress.Enabled = True
                    pmsFrmPackForm.txtDeliveryStateCode.Enabled = True
                    pmsFrmPackForm.txtDeliveryState.Enabled = True

                    If Not IsDBNull(Myrs1.Fields("PLACEOFDELIVERY").Value) Then
                        pmsFrmPackForm.txtPlaceOfDeliveryDiff.Text = Myrs1.Fields("PLACEOFDELIVERY").Value.ToString
                    Else
                        pmsFrmPackForm.txtPlaceOfDeliveryDiff.Text = ""
                    End If

                    If Not IsDBNull(Myrs1.Fields("ADDRESSOFDELIVERY").Value) Then
                        pmsFrmPackForm.txtDeliveryAddress.Text = Myrs1.Fields("ADDRESSOFDELIVERY").Value.ToString
                    Else
                        pmsFrmPackForm.txtDeliveryAddress.Text = ""
                    End If

                    If Not IsDBNull(Myrs1.Fields("DELIVERYSTATE").Value) Then
                        pmsFrmPackForm.txtDeliveryStateCode.Text = Myrs1.Fields("DELIVERYSTATE").Value.ToString
                    Else
                        pmsFrmPackForm.txtDeliveryStateCode.Text = ""
                    End If
                    ' The delivery state name is looked up only when DELIVERYSTATE is non-null and
                    ' not blank after trimming, in the same way as the supply state.
                    If Not IsDBNull(Myrs1.Fields("DELIVERYSTATE").Value) Then
                        If Not Myrs1.Fields("DELIVERYSTATE").Value.ToString.Trim = "" Then
                            stpass = "Select * from statemaster where statecode='" & Replace(Myrs1.Fields("DELIVERYSTATE").Value, "'", "''") & "'"
                            Dim Mysupply As Microsoft.Office.Interop.Access.Dao.Recordset
                            Mysupply = pms.Db.OpenRecordset(stpass, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            fg = 0
                            fg = Mysupply.RecordCount
                            If fg > 0 Then
                                If Not IsDBNull(Mysupply.Fields("statename").Value) Then
                                    pmsFrmPackForm.txtDeliveryState.Text = Mysupply.Fields("statename").Value
                                Else
                                    pmsFrmPackForm.txtDeliveryState.Text = ""
                                End If
                            End If
                            Mysupply.Close()
                        End If

                    End If
                Else
                    pmsFrmPackForm.Check1.checked = True
                    pmsFrmPackForm.txtPlaceOfDeliveryDiff.Enabled = False
                    pmsFrmPackForm.txtDeliveryAddress.Enabled = False
                    pmsFrmPackForm.txtDeliveryStateCode.Enabled = False
                    pmsFrmPackForm.txtDeliveryState.Enabled = False
                End If
            End If

            ' The quotation number is read before the block below, because that block keys its
            ' query on this text box.
            If Not IsDBNull(Myrs1.Fields("quotinvno").Value) Then
                myform.TxtQuotNo.Text = Myrs1.Fields("quotinvno").Value.ToString
            Else
                myform.TxtQuotNo.Text = ""
            End If

            ' When pmsIxvalinEnt is on and the document carries a quotation number, details from
            ' the linked quotation and its order replace several pack-form fields already filled
            ' from the pack row. These include the quotation number and date, quantity, reference
            ' number, order number and date, dstring1, dstring2, permit and private mark.
            If pmsIxvalinEnt = True Then
                If myform.TxtQuotNo.Text.ToString.Length > 0 Then
                    Dim EngQroNo As String = String.Empty
                    Dim EngQrors As New ADODB.Recordset
                    Dim mf1 As Integer
                    EngQroNo = ""
                    mf1 = 0
                    ' Quotation is joined to its detail lines, to OrderIn on the quotation's order
                    ' number, and to OrderIn detail lines. A null Orderno becomes 0 through IIf,
                    ' and VAL converts the text to a number so it can match the numeric SNO. The
                    ' query can return one row per detail combination.
                    EngQroNo = "select Quotation.invno AS QRO,format(Quotation.invdate,'dd/MM/yyyy') AS QRODATE,orderin.sno AS SRONO,Format(orderin.date,'dd/MM/yyyy') as SROdate, orderin.refno AS MRONO,format(OrderIn.Validdate,'dd/MM/yyyy') as MRODATE,(OrderIndetail.quantity+OrderIndetail.Free)  As SROQty,   (QuotationDetail.quantity+QuotationDetail.freequantity) as Qqty,Quotation.RmDate, Quotation.RmTime,Quotation.transport,Quotation.dstring1,Quotation.dstring2,Quotation.rdpermit,Quotation.privatemark" _
                            & " from (((Quotation LEFT JOIN QuotationDetail ON Quotation.INVNO = QuotationDetail.INVNO) LEFT JOIN ORDERIN ON VAL(IIF(Quotation.Orderno is NULL,0,Quotation.Orderno))=ORDERIN.SNO)LEFT JOIN ORDERINDETAIL ON orderin.sno = ORDERINDETAIL.Sno) where Quotation.invno='" & Replace(myform.TxtQuotNo.Text, "'", "''") & "'"


                    EngQrors.Open(EngQroNo, G_Con, 3, 2)
                    ' Only the fields of the first row returned are used, because the recordset is
                    ' never advanced.
                    mf1 = EngQrors.RecordCount

                    If mf1 > 0 Then
                        If Not IsDBNull(EngQrors.Fields("QRO").Value) Then
                            ' The quotation number takes the place of the LR number box, and the
                            ' quotation date takes the place of the LR date box.
                            pmsFrmPackForm.Text26.Text = EngQrors.Fields("QRO").Value
                        Else
                            pmsFrmPackForm.Text26.Text = ""
                        End If
                        If Not IsDBNull(EngQrors.Fields("QRODATE").Value) Then
                            pmsFrmPackForm.Text30.Text = EngQrors.Fields("QRODATE").Value
                        Else
                            pmsFrmPackForm.Text30.Text = ""
                        End If
                        ' Qqty is quotation quantity plus free quantity, computed in the SQL, and
                        ' it is shown in the cases box.
                        If Not IsDBNull(EngQrors.Fields("Qqty").Value) Then
                            pmsFrmPackForm.Text25.Text = EngQrors.Fields("Qqty").Value
                        Else
                            pmsFrmPackForm.Text25.Text = ""
                        End If

                        If Not IsDBNull(EngQrors.Fields("MRONO").Value) Then
                            pmsFrmPackForm.txtChallanNo.Text = EngQrors.Fields("MRONO").Value
                        Else
                            pmsFrmPackForm.txtChallanNo.Text = ""
                        End If
                        If Not IsDBNull(EngQrors.Fields("MRODATE").Value) Then
                            pmsFrmPackForm.txtChallanDate.Text = EngQrors.Fields("MRODATE").Value
                        Else
                            pmsFrmPackForm.txtChallanDate.Text = ""
                        End If

                        ' SROQty (order quantity plus free) is written into both txtBank and
                        ' txtOrderBy.
                        If Not IsDBNull(EngQrors.Fields("SROQty").Value) Then
                            pmsFrmPackForm.txtBank.Text = EngQrors.Fields("SROQty").Value
                        Else
                            pmsFrmPackForm.txtBank.Text = ""
                        End If

                        If Not IsDBNull(EngQrors.Fields("transport").Value) Then
                            pmsFrmPackForm.Text29.Text = EngQrors.Fields("transport").Value
                        Else
                            pmsFrmPackForm.Text29.Text = ""
                        End If
                        If Not IsDBNull(EngQrors.Fields("SRONO").Value) Then
                            pmsFrmPackForm.txtOrderNo.Text = EngQrors.Fields("SRONO").Value
                        Else
                            pmsFrmPackForm.txtOrderNo.Text = ""
                        End If
                        If Not IsDBNull(EngQrors.Fields("SROdate").Value) Then
                            pmsFrmPackForm.txtOrderDate.Text = EngQrors.Fields("SROdate").Value
                        Else
                            pmsFrmPackForm.txtOrderDate.Text = ""
                        End If
                        If Not IsDBNull(EngQrors.Fields("SROQty").Value) Then
                            pmsFrmPackForm.txtOrderBy.Text = EngQrors.Fields("SROQty").Value
                        Else
                            pmsFrmPackForm.txtOrderBy.Text = ""
                        End If
                        If Not IsDBNull(EngQrors.Fields("dstring1").Value) Then
                            pmsFrmPackForm.txtDstring1.Text = EngQrors.Fields("dstring1").Value
                        Else
                            pmsFrmPackForm.txtDstring1.Text = ""
                        End If
                        If Not IsDBNull(EngQrors.Fields("dstring2").Value) Then
                            pmsFrmPackForm.txtDstring2.Text = EngQrors.Fields("dstring2").Value
                        Else
                            pmsFrmPackForm.txtDstring2.Text = ""
                        End If
                        If Not IsDBNull(EngQrors.Fields("rdpermit").Value) Then
                            pmsFrmPackForm.txtRDPermit.Text = EngQrors.Fields("rdpermit").Value
                        Else
                            pmsFrmPackForm.txtRDPermit.Text = ""
                        End If
                        If Not IsDBNull(EngQrors.Fields("privatemark").Value) Then
                            pmsFrmPackForm.txtPrivateMark.Text = EngQrors.Fields("privatemark").Value
                        Else
                            pmsFrmPackForm.txtPrivateMark.Text = ""
                        End If
                    End If
                    ' The quotation recordset is closed and its references cleared before the load
                    ' continues.
                    EngQrors.Close()
                    EngQroNo = Nothing
                    mf1 = Nothing
                    EngQrors = Nothing
                End If
            End If

            If Not IsDBNull(Myrs1.Fields("phone1").Value) Then
                myform.txtMobileNo.Text = Myrs1.Fields("phone1").Value
            Else
                myform.txtMobileNo.Text = ""
            End If



            ' IIf evaluates both arguments, which is harmless here because reading a null field
            ' yields DBNull rather than raising; the result is "" for null.
            myform.PmsUCPatient1.txtHospitalName.Text = IIf(IsDBNull(Myrs1.Fields("HName").Value), "", Myrs1.Fields("HName").Value)
            myform.PmsUCPatient1.txtWard.Text = IIf(IsDBNull(Myrs1.Fields("Ward").Value), "", Myrs1.Fields("Ward").Value)
            myform.PmsUCPatient1.txtRefBy.Text = IIf(IsDBNull(Myrs1.Fields("refbyname").Value), "", Myrs1.Fields("refbyname").Value)
            ' The doctor number is kept in AccessibleDescription, beside the referrer name shown
            ' in the text, so the id travels with the control without a visible box.
            myform.PmsUCPatient1.txtRefBy.AccessibleDescription = IIf(IsDBNull(Myrs1.Fields("Doctorno").Value), "", Myrs1.Fields("Doctorno").Value)
            If Not IsDBNull(Myrs1.Fields("bstno").Value) Then
                myform.Label78.Text = Myrs1.Fields("bstno").Value.ToString
            Else
                myform.Label78.Text = ""
            End If
            ' Label78 shows bstno as text and carries GSTINTYPE in its Tag, so one control holds
            ' both values.
            If Not IsDBNull(Myrs1.Fields("GSTINTYPE").Value) Then
                myform.Label78.Tag = Myrs1.Fields("GSTINTYPE").Value
            Else
                myform.Label78.Tag = ""
            End If
            ' invtype 2 marks inter-state supply; every other value, including 0 or 1, is labelled
            ' intra-state.
            If (Myrs1.Fields("invtype").Value = 2) Then
                myform.Label3(27).Text = "Inter-State Supply"
                Myrs1.Fields("invtype").Value = 2
            Else
                myform.Label3(27).Text = "Intra-State Supply"
            End If

            ' Challan types 1, 2 and 3 map to the three captions; any other value falls back to
            ' "DELIVERY CHALLAN", the same default used in entry mode.
            If Myrs1.Fields("challantype").Value = 1 Then
                myform.txtchallantype.Text = "DELIVERY CHALLAN"
            ElseIf Myrs1.Fields("challantype").Value = 2 Then
                myform.txtchallantype.Text = "CHALLAN FOR JOB WORK"
            ElseIf Myrs1.Fields("challantype").Value = 3 Then
                myform.txtchallantype.Text = "CHALLAN FOR SUPPLY FOR APPROVAL"
            Else
                myform.txtchallantype.Text = "DELIVERY CHALLAN"
            End If
            sv = 0
            ' The salesperson number defaults to 0 when null, so the party lookup below filters on
            ' pcode=0.
            If Not IsDBNull(Myrs1.Fields("salespersonno").Value) Then
                sv = Myrs1.Fields("salespersonno").Value
            Else
                sv = 0

            End If
            ' The cached party table must be filled before pmsReturnDataFromDatatable filters it.
            ' When it is Nothing or has no rows, KbPartyThreadTsk is called with empty filters
            ' first.
            If KbModCommonForAll.PartyTableAll Is Nothing Then
                Dim tmpTableJcAll As DataTable = Nothing
                KbModCommonForAll.KbPartyThreadTsk(tmpTableJcAll, "", 1, "", 0)
            Else

                If KbModCommonForAll.PartyTableAll.Rows.Count = 0 Then
                    Dim tmpTableJcAll As DataTable = Nothing
                    KbModCommonForAll.KbPartyThreadTsk(tmpTableJcAll, "", 1, "", 0)
                End If
            End If
            dtData.Dispose()
            dtData = Nothing
            dtData = New DataTable
            ' The filter is built from the numeric code with no quotes; for example, sv = 12 gives
            ' "pcode=12". The salesperson is stored as a party, so Text46 and Text44 receive its
            ' code and name.
            dtData = KbModCommonForAll.pmsReturnDataFromDatatable(KbModCommonForAll.PartyTableAll, "pcode=" & sv.ToString, "")
            fg = dtData.Rows.Count

            If fg > 0 Then

                If Not IsDBNull(dtData.Rows(0).Item("pcode")) Then
                    myform.Text46.Text = dtData.Rows(0).Item("pcode")
                Else
                    myform.Text46.Text = ""
                End If

                If Not IsDBNull(dtData.Rows(0).Item("pname")) Then
                    myform.Text44.Text = dtData.Rows(0).Item("pname")
                Else
                    myform.Text44.Text = ""
                End If
            End If
            dtData.Dispose()
            dtData = Nothing

            ' Header totals follow the same Val-then-format pattern, so null amounts show as
            ' "0.00". Fields assigned without Val show their raw stored value.
            myform.Text57.Text = Format(Val(Myrs1.Fields("masterdis").Value.ToString), "########0.00")
            If Not IsDBNull(Myrs1.Fields("mastertax").Value) Then
                myform.Text39.Text = Myrs1.Fields("mastertax").Value
            Else
                myform.Text39.Text = ""
            End If
            myform.Text31.Text = Myrs1.Fields("frieght").Value
            myform.Text14.Text = Format(Val(Myrs1.Fields("gross").Value.ToString), "########0.00")
            myform.Text40.Text = Format(Val(Myrs1.Fields("prodwisetax").Value.ToString), "########0.00")
            myform.Text4.Text = Format(Val(Myrs1.Fields("prodwisediscount").Value.ToString), "########0.00")
            myform.Text67.Text = Myrs1.Fields("cnoofitem").Value
            myform.Text63.Text = Format(Val(Myrs1.Fields("camount").Value.ToString), "#######0.00")
            myform.Text66.Text = Format(Val(Myrs1.Fields("cprodtax").Value.ToString), "########0.00")
            myform.Text65.Text = Format(Val(Myrs1.Fields("cproddiscount").Value.ToString), "########0.00")
            myform.Text64.Text = Format(Val(Myrs1.Fields("cgross").Value.ToString), "########0.00")
            ' invoicetype 1 shows Cash and 2 shows Credit; any other value leaves Text36
            ' unchanged.
            If Myrs1.Fields("invoicetype").Value = 1 Then
                myform.Text36.Text = "Cash"
            ElseIf Myrs1.Fields("invoicetype").Value = 2 Then
                myform.Text36.Text = "Credit"
            End If
            myform.Text52.Text = Format(Val(Myrs1.Fields("roundedoff").Value.ToString), "########0.00")

            ' A null due date shows the empty date layout, matching the other date boxes.
            If Not IsDBNull(Myrs1.Fields("duedate").Value) Then
                myform.Text18.Text = Format(CDate(Myrs1.Fields("duedate").Value), "dd/MM/yyyy")
            Else
                myform.Text18.Text = "  /  /    "

            End If
            myform.Label48.Text = IIf(IsDBNull(Myrs1.Fields("con_inv").Value), "", Myrs1.Fields("con_inv").Value)
            myform.Label52.Text = IIf(IsDBNull(Myrs1.Fields("con_invTout").Value), "", Myrs1.Fields("con_invTout").Value)

            myform.Text65.Text = Format(Val(Myrs1.Fields("cproddiscount").Value.ToString), "########0.00")
            myform.txtCommon(3).Text = Format(Val(Myrs1.Fields("poldariamt").Value.ToString), "########0.00")

            ' The shared recordset Mytable302 is rewound to its first record when it has any rows.
            If Mytable302.RecordCount > 0 Then Mytable302.MoveFirst()
            ' The grid is emptied before loading, and one row is added per detail record. Because
            ' of this, ordpos, starting at 0, always equals the index of the row just added.
            myform.ListGrid.Rows = 0
            ' mchk is true only when the Product cache exists and has rows. In that case the
            ' detail query skips the product join, and names come from the cache instead.
            mchk = False
            If KbModCommonForAll.Product IsNot Nothing Then
                If KbModCommonForAll.Product.Rows.Count > 0 Then
                    mchk = True
                End If
            End If
            If mchk = True Then
                ' Details are ordered by productpos, so grid rows follow the stored line order,
                ' and column 14 keeps that position for later lookups.
                Mytable_37.Open("select packdetail.* from packdetail where invno ='" + Replace(LTrim(inv), "'", "''") + "' order by productpos", G_Con, 3, 2)
            Else
                Mytable_37.Open("select product.pname,packdetail.* from packdetail left join product on packdetail.pno1=product.pno1 where packdetail.invno ='" + Replace(LTrim(inv), "'", "''") + "' order by packdetail.productpos", G_Con, 3, 2)
            End If

            ordpos = 0
            Do While Not Mytable_37.EOF
                myform.ListGrid.Rows = myform.ListGrid.Rows + 1
                ' pno1 is kept as a number so it can be used directly in the unquoted DataTable
                ' filter, for example "pno1=345".
                rno = Mytable_37.Fields("pno1").Value
                If mchk = True Then
                    ' When the product is not in the cache, columns 0 and 20 of that row stay
                    ' empty, while the rest of the row still loads.
                    Dim drmain As DataRow() = KbModCommonForAll.Product.Select("pno1=" & rno)
                    If drmain.Length > 0 Then
                        ' Column 20 holds the product number, column 1 the batch and column 14 the
                        ' position. The multi-unit step at the end reads these three columns to
                        ' find each row's unit data.
                        myform.ListGrid.set_TextMatrix(ordpos, 0, drmain(0).Item("pname").ToString)
                        myform.ListGrid.set_TextMatrix(ordpos, 20, drmain(0).Item("pno1").ToString.Trim)
                    End If
                Else
                    myform.ListGrid.set_TextMatrix(ordpos, 0, Mytable_37.Fields("pname").Value)
                    myform.ListGrid.set_TextMatrix(ordpos, 20, Mytable_37.Fields("pno1").Value.ToString.Trim)
                End If
                If Not IsDBNull(Mytable_37.Fields("batchno").Value) Then
                    myform.ListGrid.set_TextMatrix(ordpos, 1, Mytable_37.Fields("batchno").Value)
                Else
                    myform.ListGrid.set_TextMatrix(ordpos, 1, "")
                End If
                myform.ListGrid.set_TextMatrix(ordpos, 21, IIf(IsDBNull(Mytable_37.Fields("ProdDetail").Value), "", Mytable_37.Fields("ProdDetail").Value))
                myform.ListGrid.set_TextMatrix(ordpos, 22, Mytable_37.Fields("batchtoprint").Value)
                If Not IsDBNull(Mytable_37.Fields("ExpToPrint").Value) Then
                    myform.ListGrid.set_TextMatrix(ordpos, 23, Format(CDate(Mytable_37.Fields("ExpToPrint").Value), "MM/yyyy"))
                Else
                    myform.ListGrid.set_TextMatrix(ordpos, 23, "")
                End If
                ' Quantity (4), free quantity (5) and repqty (6) are stored as plain numbers here.
                ' The multi-unit step may later append unit text to them.
                myform.ListGrid.set_TextMatrix(ordpos, 4, (Val(Mytable_37.Fields("quantity").Value.ToString)))
                myform.ListGrid.set_TextMatrix(ordpos, 8, Format(Val(Mytable_37.Fields("amount").Value.ToString), "########0.00"))
                myform.ListGrid.set_TextMatrix(ordpos, 5, IIf(IsDBNull(Val(Mytable_37.Fields("freequantity").Value.ToString)), 0, Mytable_37.Fields("freequantity").Value))
                myform.ListGrid.set_TextMatrix(ordpos, 3, DecimalUpto24Num(Val(Mytable_37.Fields("rate").Value.ToString)))
                myform.ListGrid.set_TextMatrix(ordpos, 7, Mytable_37.Fields("discountper").Value)
                myform.ListGrid.set_TextMatrix(ordpos, 2, Format(Val(Mytable_37.Fields("mrp").Value.ToString), "########0.00"))
                myform.ListGrid.set_TextMatrix(ordpos, 6, Val(Mytable_37.Fields("repqty").Value.ToString))
                myform.ListGrid.set_TextMatrix(ordpos, 9, Format(Val(Mytable_37.Fields("discount").Value.ToString), "########0.00"))
                If Not IsDBNull(Mytable_37.Fields("taxper").Value) Then
                    myform.ListGrid.set_TextMatrix(ordpos, 10, Mytable_37.Fields("taxper").Value)
                Else
                    myform.ListGrid.set_TextMatrix(ordpos, 10, "")
                End If
                myform.ListGrid.set_TextMatrix(ordpos, 11, Val(Mytable_37.Fields("tax").Value.ToString))
                myform.ListGrid.set_TextMatrix(ordpos, 12, Format(Val(Mytable_37.Fields("discountRs").Value.ToString), "#######0.00"))
                ' Column 13 keeps the raw entrytype, and column 24 shows it as SALE when true and
                ' TOUT otherwise.
                myform.ListGrid.set_TextMatrix(ordpos, 13, Mytable_37.Fields("entrytype").Value)
                myform.ListGrid.set_TextMatrix(ordpos, 14, Mytable_37.Fields("productpos").Value)

                myform.ListGrid.set_TextMatrix(ordpos, 15, DecimalUpto24Num(Val(Mytable_37.Fields("flatrate").Value.ToString)))
                myform.ListGrid.set_TextMatrix(ordpos, 16, Val(Mytable_37.Fields("netrate").Value.ToString))
                myform.ListGrid.set_TextMatrix(ordpos, 17, DecimalUpto24Num(Val(Mytable_37.Fields("netamount").Value.ToString)))
                myform.ListGrid.set_TextMatrix(ordpos, 18, IIf(IsDBNull(Mytable_37.Fields("godownname").Value), "", Mytable_37.Fields("godownname").Value))
                myform.ListGrid.set_TextMatrix(ordpos, 19, Mytable_37.Fields("excise").Value)
                If Mytable_37.Fields("entrytype").Value = True Then
                    myform.ListGrid.set_TextMatrix(ordpos, 24, "SALE")
                Else
                    myform.ListGrid.set_TextMatrix(ordpos, 24, "TOUT")
                End If
                myform.ListGrid.set_TextMatrix(ordpos, 25, Mytable_37.Fields("orderno").Value)

                If Not IsDBNull(Mytable_37.Fields("batchtoprint2").Value) Then
                    myform.ListGrid.set_TextMatrix(ordpos, 26, Mytable_37.Fields("batchtoprint2").Value)
                Else
                    myform.ListGrid.set_TextMatrix(ordpos, 26, "")
                End If
                If Not IsDBNull(Mytable_37.Fields("packingrate").Value) Then
                    myform.ListGrid.set_TextMatrix(ordpos, 27, Mytable_37.Fields("packingrate").Value)
                Else
                    myform.ListGrid.set_TextMatrix(ordpos, 27, "")
                End If
                If Not IsDBNull(Mytable_37.Fields("poldari").Value) Then
                    myform.ListGrid.set_TextMatrix(ordpos, 28, Mytable_37.Fields("poldari").Value)
                Else
                    myform.ListGrid.set_TextMatrix(ordpos, 28, "")
                End If
                If Not IsDBNull(Mytable_37.Fields("HSNCODE").Value) Then
                    myform.ListGrid.set_TextMatrix(ordpos, 29, Mytable_37.Fields("HSNCODE").Value.ToString)
                Else
                    myform.ListGrid.set_TextMatrix(ordpos, 29, "")
                End If
                If Not IsDBNull(Mytable_37.Fields("TYPEOFHSNCODE").Value) Then
                    myform.ListGrid.set_TextMatrix(ordpos, 30, Mytable_37.Fields("TYPEOFHSNCODE").Value.ToString)
                Else
                    myform.ListGrid.set_TextMatrix(ordpos, 30, "")
                End If

                ' Columns 34 to 45 carry the four tiered discounts: percent and amount pairs in 34
                ' to 41, and their conversion values in 42 to 45.
                myform.ListGrid.set_TextMatrix(ordpos, 34, Mytable_37.Fields("discount1").Value)
                myform.ListGrid.set_TextMatrix(ordpos, 35, Mytable_37.Fields("discount1Amt").Value)
                myform.ListGrid.set_TextMatrix(ordpos, 36, Mytable_37.Fields("discount2").Value)
                myform.ListGrid.set_TextMatrix(ordpos, 37, Mytable_37.Fields("discount2Amt").Value)
                myform.ListGrid.set_TextMatrix(ordpos, 38, Mytable_37.Fields("discount3").Value)
                myform.ListGrid.set_TextMatrix(ordpos, 39, Mytable_37.Fields("discount3Amt").Value)
                myform.ListGrid.set_TextMatrix(ordpos, 40, Mytable_37.Fields("discount4").Value)
                myform.ListGrid.set_TextMatrix(ordpos, 41, Mytable_37.Fields("discount4Amt").Value)
                myform.ListGrid.set_TextMatrix(ordpos, 42, Mytable_37.Fields("Dis1Conv").Value)
                myform.ListGrid.set_TextMatrix(ordpos, 43, Mytable_37.Fields("Dis2Conv").Value)
                myform.ListGrid.set_TextMatrix(ordpos, 44, Mytable_37.Fields("Dis3Conv").Value)
                myform.ListGrid.set_TextMatrix(ordpos, 45, Mytable_37.Fields("Dis4Conv").Value)

                Mytable_37.MoveNext()
                ' ordpos is advanced after MoveNext, so the next added row lines up with the next
                ' record.
                ordpos = ordpos + 1
                If Mytable_37.EOF Then
                    Exit Do
                End If


            Loop
            ' Setting TopRow to the last index scrolls the grid to show the final line.
            myform.ListGrid.TopRow = myform.ListGrid.Rows - 1

            ' The customer code from the pack header is looked up in the same cached party table
            ' as the salesperson.
            svpo = Myrs1.Fields("pcode").Value
            dtData = Nothing
            dtData = New DataTable
            dtData = KbModCommonForAll.pmsReturnDataFromDatatable(KbModCommonForAll.PartyTableAll, "pcode=" & svpo.ToString, "")
            fg = dtData.Rows.Count

            If fg > 0 Then
                pcodetext = ""

                ' The party caption joins name, city and code, each followed by three spaces and
                ' skipped when empty. For example, name "ABC", city "Town" and code 7 give "ABC
                ' Town   7".
                If dtData.Rows(0).Item("pname").ToString.Length > 0 Then pcodetext = dtData.Rows(0).Item("pname") + "   "
                If dtData.Rows(0).Item("city").ToString.Length > 0 Then pcodetext = pcodetext + dtData.Rows(0).Item("city") + "   "
                If dtData.Rows(0).Item("pcode").ToString.Trim.Length > 0 Then pcodetext = pcodetext + dtData.Rows(0).Item("pcode").ToString.Trim
                myform.TextParty.Text = pcodetext
                If Not IsDBNull(dtData.Rows(0).Item("address1")) Then
                    myform.Text2.Text = dtData.Rows(0).Item("address1").ToString
                Else
                    myform.Text2.Text = ""
                End If
                If Not IsDBNull(dtData.Rows(0).Item("city")) Then
                    myform.Text3.Text = dtData.Rows(0).Item("city").ToString
                Else
                    myform.Text3.Text = ""
                End If
                myform.txtCommon(5).Text = ""
                myform.txtCommon(4).Text = ""
                ' Party state code and state name go into txtCommon(5) and txtCommon(4); both are
                ' cleared first, so a failed assignment leaves them blank.
                myform.txtCommon(5).Text = dtData.Rows(0).Item("statecode")
                myform.txtCommon(4).Text = dtData.Rows(0).Item("statename").ToString
            End If
            ' Bank and transport are read from the pack row here, after the quotation block, so
            ' these two boxes end with the pack's values.
            If Not IsDBNull(Myrs1.Fields("bank").Value) Then
                pmsFrmPackForm.txtBank.Text = Myrs1.Fields("bank").Value.ToString
            Else
                pmsFrmPackForm.txtBank.Text = ""
            End If
            If Not IsDBNull(Myrs1.Fields("transport").Value) Then
                pmsFrmPackForm.Text29.Text = Myrs1.Fields("transport").Value.ToString
            Else
                pmsFrmPackForm.Text29.Text = ""
            End If
            If Not IsDBNull(Myrs1.Fields("billingon").Value) Then
                myform.Text38.Text = Myrs1.Fields("billingon").Value.ToString
            Else
                myform.Text38.Text = ""
            End If
            ' When the pack has no billing-on text, the party's own billingon value is used
            ' instead.
            If myform.Text38.Text.ToString.Trim = "" Then
                myform.Text38.Text = dtData.Rows(0).Item("billingon").ToString
            End If
            dtData.Dispose()
            dtData = Nothing

            ' The product-list grid structure on the pack form is built before it is filled from
            ' myform's grid, so the fill has columns to write into.
            dmAddProductListInDocInfoGridStructurePACK(pmsFrmPackForm)
            dmAddProductListInDocInfoPACK(myform, pmsFrmPackForm)


            ' Multi-unit data for the invoice in Text5 is read into myform.dtMUnitPack. For each
            ' row, the unit text for quantity (Q), free (F) and replacement (R) is then appended
            ' to columns 4, 5 and 6. Val keeps only the leading number of each cell before the
            ' text is appended.
            If sectorId = 5 Or myform.useMultiUnit = 1 Then
                'Dnt Remove this Dim inside condition
                Dim objMultiUnitSP As New pmsClsMultiUnit_UC
                objMultiUnitSP.dmReadMultiUnit(myform.dtMUnitPack, myform.Text5.Text, 1201, 1, False)
                Dim strMUunitInfo As String = String.Empty
                Dim intrw As Integer

                For intrw = 0 To (myform.ListGrid.Rows - 1)
                    strMUunitInfo = objMultiUnitSP.getTabStripQtyInfo(myform.dtMUnitPack, myform.ListGrid.get_TextMatrix(intrw, 20), myform.ListGrid.get_TextMatrix(intrw, 1), myform.ListGrid.get_TextMatrix(intrw, 14), "Q")

                    myform.ListGrid.set_TextMatrix(intrw, 4, Val(myform.ListGrid.get_TextMatrix(intrw, 4)) & strMUunitInfo)

                    strMUunitInfo = objMultiUnitSP.getTabStripQtyInfo(myform.dtMUnitPack, myform.ListGrid.get_TextMatrix(intrw, 20), myform.ListGrid.get_TextMatrix(intrw, 1), myform.ListGrid.get_TextMatrix(intrw, 14), "F")
                    myform.ListGrid.set_TextMatrix(intrw, 5, Val(myform.ListGrid.get_TextMatrix(intrw, 5)) & strMUunitInfo)

                    strMUunitInfo = objMultiUnitSP.getTabStripQtyInfo(myform.dtMUnitPack, myform.ListGrid.get_TextMatrix(intrw, 20), myform.ListGrid.get_TextMatrix(intrw, 1), myform.ListGrid.get_TextMatrix(intrw, 14), "R")
                    myform.ListGrid.set_TextMatrix(intrw, 6, Val(myform.ListGrid.get_TextMatrix(intrw, 6)) & strMUunitInfo)
                Next
            End If

        Else
            ' With no pack row, the form switches to new-entry captions and the default challan
            ' type.
            myform.Text = "Approval/Slip Entry"

            myform.Command2.Text = "&Accept"
            myform.Command4.Text = "Accept &Print"
            myform.txtchallantype.Text = "DELIVERY CHALLAN"

            ' Any RSCOLLECTIONDETAIL rows stored for this invoice number with INVTYPE 'PACK' are
            ' deleted before the new entry begins. The connection is reopened first if closed,
            ' because Execute needs an open connection.
            stpass = "DELETE FROM RSCOLLECTIONDETAIL WHERE INVNO='" & Replace(myform.Text5.Text, "'", "''") & "' AND INVTYPE='PACK'"
            If G_Con.State = ADODB.ObjectStateEnum.adStateClosed Then G_Con.Open()
            G_Con.Execute(stpass)


        End If

        ' Runs in both modes: in edit mode, the pack's own address1 replaces the party address set
        ' earlier, and null gives an empty box.
        myform.Text2.Text = IIf(IsDBNull(Myrs1.Fields("address1").Value), "", Myrs1.Fields("address1").Value)
        ' Additional information is read into pmsFrmOInfoPack only when the form shows its
        ' additional-info button.
        If myform.cmdAddlInfo.Visible = True Then
            asReadOtherInfoForm(pmsFrmOInfoPack, myform.Text5.Text, "PACK", 1)
        End If
        ' Totals are recalculated from the filled grid, and then the quantity summary is written
        ' into Label34.
        DistributionCalTotal_SP(myform)
        Call PmsUtl.TotalQtyCalList_Grid(3, myform.Label34, myform.ListGrid, Nothing)
        Dim str() As String
        ' The summary is split at "R :" and rejoined with a carriage return, so the R part appears
        ' on its own line.
        str = Split(myform.Label34.Text, "R :")

        myform.Label34.Text = str(0) & Chr(13) & "R :" & str(1)
        ' The caption reads "Sale Challan Entry" or "Sale Challan Edit" from Command2's text,
        ' followed by the invoice number and the party caption.
        dmChangeFrmCaption(myform, IIf(myform.Command2.Text = "&Accept", "Sale Challan Entry", "Sale Challan Edit"), "INV NO", " " & myform.Text5.Text, myform.TextParty.Text)

        ' Local variables and recordset references are cleared on exit; the recordsets opened
        ' above are not closed here.
        pcodetext = Nothing
        rno = Nothing
        sv = Nothing
        svpo = Nothing


        Myrs1 = Nothing
        dtData = Nothing
        Mytable_37 = Nothing
        party = Nothing
        fg = Nothing
        ordpos = Nothing
        stpass = Nothing
        str = Nothing

    End Sub
End Module
