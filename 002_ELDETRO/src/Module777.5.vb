' Loads a saved quotation into the quotation screen for modification, using the number typed in
' Form33.Text5. If no quotation has that number, it switches the screen to new-entry mode instead.
' DistributionEditReadQ reads the Quotation header through ADO on the shared G_Con connection and
' fills header controls on Form33 and on pmsFrmQuotForm. It looks up the party by pcode, resolves
' GST state names through the DAO database pms.Db, and appends one ListGrid3 row per
' QuotationDetail record. It then loads additional info when that button is visible and always
' calls SalesReturnEditReadQ. It reads and writes the module-level chk, Menu6007, pmsGSTActive and
' G_Con.
Imports ADODB
Imports Microsoft.VisualBasic.ControlChars
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports ELDETRO.Sk_Mod_Req_Globalfunction
Partial Module Module777
    ''' <summary>
    ''' Form33 is the quotation screen and pmsFrmQuotForm carries the dispatch, order and supply
    ''' fields. Both are late bound, so control names are only checked at run time. pmsFrmOInfoQuot
    ''' is passed through to asReadOtherInfoForm untouched.
    ''' </summary>
    Sub DistributionEditReadQ(ByRef pmsFrmOInfoQuot As Object, ByRef pmsFrmQuotForm As Object, ByVal Form33 As Object)
        ' Any statement that raises an error is skipped and execution continues at the next one. A
        ' failed assignment, such as a DBNull value put into a Text property, therefore leaves
        ' that control with whatever it held before.
        On Error Resume Next
        Dim i, pcode As Integer
        Dim invnoQ As String = String.Empty
        Dim invcnt As Integer
        Dim rs As New ADODB.Recordset
        Dim rs1 As New ADODB.Recordset
        Dim rs2 As New ADODB.Recordset
        Dim rs3 As New ADODB.Recordset
        Dim str2 As String = String.Empty
        Dim billcount, strselect As Integer
        Dim strselect1 As String = String.Empty
        Dim strselect2 As String = String.Empty
        Dim strselect3 As String = String.Empty
        billcount = 0
        ' chk is module-level state shared with other code. It is set here and cleared again at
        ' the end of the routine.
        chk = Form33.Text5.Text.Trim
        ' With no quotation number nothing is read, the form mode is left unchanged and
        ' SalesReturnEditReadQ is not called.
        If chk = "" Then
            Exit Sub
        End If
        invnoQ = chk.Trim
        ' Doubles single quotes so the number can sit inside a SQL string literal, for example
        ' O'12 becomes O''12. invnoQ keeps the raw text for the per-row comparison in the detail
        ' loop.
        Dim invnoSql As String = invnoQ.Replace("'", "''")
        strselect1 = "select * from Quotation where Invno='" & invnoSql & "'"
        ' A static cursor gives a real RecordCount, so billcount is the number of quotation
        ' headers with this Invno, and zero means new entry.
        rs.Open(strselect1, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        billcount = rs.RecordCount
        Dim strselect11 As String = String.Empty
        Dim iTemp As Integer
        Dim rs11 As Microsoft.Office.Interop.Access.Dao.Recordset
        ' Read once up front because it decides both the shape of the detail query and whether
        ' column 25 may be overwritten later.
        Dim ProductDetailDescriptionFlag As Boolean = GetParameter2TrueFalse("ProductDetailDes200CharPlus")
        ' Edit mode: every header field is copied from the first matching Quotation row.
        If billcount > 0 Then
            ' Menu6007 is the shared mode value: 202 is set for editing an existing quotation, and
            ' 201 in the else branch for a new one.
            Menu6007 = 202
            Form33.Text = "Quotation Edit"
            Form33.Command4.Text = "Modify &Print"
            Form33.Command2.Text = "&Modify"
            Form33.Text6.Text = Format(rs.Fields("invdate").Value, "dd/MM/yyyy")
            If Not IsDBNull(rs.Fields("pcode").Value) Then
                Form33.Text28.Text = rs.Fields("pcode").Value
            Else
                ' A missing pcode becomes 0, so the party lookup below runs with pcode=0.
                Form33.Text28.Text = 0
            End If
            If Not IsDBNull(rs.Fields("billingon").Value) Then
                Form33.txtbilllingon.Text = rs.Fields("billingon").Value
            Else
                Form33.txtbilllingon.Text = ""
            End If
            ' The caption shows conversion only when convertedinvno is present and non-empty, for
            ' example "Converted: <convertedtype>: <convertedinvno>". Otherwise it is blanked so a
            ' previous quotation's text does not remain.
            If Not IsDBNull(rs.Fields("convertedinvno").Value) Then
                If rs.Fields("convertedinvno").Value <> "" Then
                    Form33.Label22(8).Text = "Converted: " & rs.Fields("convertedtype").Value & ": " & rs.Fields("convertedinvno").Value
                Else
                    Form33.Label22(8).Text = ""
                End If
            Else
                Form33.Label22(8).Text = ""
            End If
            ' Val turns the text back into a number, so a blank or non-numeric Text28 gives pcode
            ' 0.
            pcode = Val(Form33.Text28.Text)
            strselect2 = "select * from party where pcode=" & pcode & ""
            If IsNothing(strselect2) Then strselect2 = ""
            ' This first party read fills Text2 with dlno and Text3 with city. Both are
            ' overwritten later, first by the second party read and then by the quotation's own
            ' address fields.
            rs1.Open(strselect2, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            billcount = rs1.RecordCount
            If billcount > 0 Then
                If Not IsDBNull(rs1.Fields("dlno").Value) Then
                    Form33.Text2.Text = rs1.Fields("dlno").Value
                Else
                    Form33.Text2.Text = ""
                End If
                If Not IsDBNull(rs1.Fields("city").Value) Then
                    Form33.Text3.Text = rs1.Fields("city").Value
                Else
                    Form33.Text3.Text = ""
                End If
                ' The party's billingon is used only when the quotation had none. If the party
                ' value is also DBNull, the assignment fails and the box stays empty.
                If Form33.txtbilllingon.Text = "" Then
                    Form33.txtbilllingon.Text = rs1.Fields("billingon").Value
                End If
            End If
            ' rs1 is closed so the same Recordset object can be reopened for the second party
            ' query after the detail grid is filled.
            rs1.Close()
            If Not IsDBNull(rs.Fields("SeriesName").Value) Then
                Form33.Text83.Text = rs.Fields("SeriesName").Value
            Else
                Form33.Text83.Text = ""
            End If
            If Not IsDBNull(rs.Fields("noitem").Value) Then
                Form33.Text20.Text = rs.Fields("noitem").Value
            Else
                Form33.Text20.Text = 0
            End If
            ' Val of ToString turns a DBNull total into 0, which formats as "0.00". A total of
            ' 1234.5 shows as "1234.50".
            Form33.Text12.Text = Format(Val(rs.Fields("total").Value.ToString), "########0.00")
            If Not IsDBNull(rs.Fields("invnature").Value) Then
                ' The stored invnature is passed through asConvertInvoiceNatureInNumber with mode
                ' 2 before display. It is skipped entirely when null, leaving LabelShow(39) as it
                ' was.
                Form33.LabelShow(39).Text = asConvertInvoiceNatureInNumber(CStr(rs.Fields("invnature").Value), 2)
            End If
            If Not IsDBNull(rs.Fields("rmdate").Value) Then
                pmsFrmQuotForm.txtRMDate.Text = Format(rs.Fields("rmdate").Value, "dd/MM/yyyy")
            Else
                ' "  /  /    " is the empty pattern of the masked date box, used wherever a date
                ' column is null.
                pmsFrmQuotForm.txtRMDate.Text = "  /  /    "
            End If
            If Not IsDBNull(rs.Fields("rmtime").Value) Then
                ' Time is shown as 12-hour with AM/PM, matching the "##:## ??" mask.
                pmsFrmQuotForm.txtRMTime.Text = Format(rs.Fields("rmtime").Value, "hh:mm tt")
            Else
                ' The mask is removed before clearing and then reapplied as "##:## ??". This lets
                ' the time box be set to empty, which the masked box would not take while the mask
                ' is active.
                pmsFrmQuotForm.txtRMTime.mask = ""
                pmsFrmQuotForm.txtRMTime.Text = ""
                pmsFrmQuotForm.txtRMTime.mask = "##:## ??"
            End If
            If Not IsDBNull(rs.Fields("lrno").Value) Then
                pmsFrmQuotForm.Text26.Text = rs.Fields("lrno").Value
            Else
                pmsFrmQuotForm.Text26.Text = ""
            End If
            If Not IsDBNull(rs.Fields("nofcases").Value) Then
                pmsFrmQuotForm.Text25.Text = rs.Fields("nofcases").Value
            Else
                pmsFrmQuotForm.Text25.Text = 0
            End If
            If Not IsDBNull(rs.Fields("lrdate").Value) Then
                pmsFrmQuotForm.Text30.Text = Format(CDate(rs.Fields("lrdate").Value), "dd/MM/yyyy")
            Else
                pmsFrmQuotForm.Text30.Text = "  /  /    "
            End If
            ' Unlike its neighbours, this field has no DBNull check. A null challanno fails the
            ' assignment and txtChallanNo keeps its previous text.
            pmsFrmQuotForm.txtChallanNo.Text = rs.Fields("challanno").Value
            If Not IsDBNull(rs.Fields("challandate").Value) Then
                pmsFrmQuotForm.txtChallanDate.Text = Format(CDate(rs.Fields("challandate").Value), "dd/MM/yyyy")
            Else
                pmsFrmQuotForm.txtChallanDate.Text = "  /  /    "
            End If
            If Not IsDBNull(rs.Fields("bank").Value) Then
                pmsFrmQuotForm.txtBank.Text = rs.Fields("bank").Value
            Else
                pmsFrmQuotForm.txtBank.Text = ""
            End If
            If Not IsDBNull(rs.Fields("orderno").Value) Then
                pmsFrmQuotForm.txtOrderNo.Text = rs.Fields("orderno").Value
            Else
                pmsFrmQuotForm.txtOrderNo.Text = ""
            End If
            ' The order number is mirrored onto the main form's TextOrd after pmsFrmQuotForm has
            ' been set, so both show the same value.
            Form33.TextOrd.Text = pmsFrmQuotForm.txtOrderNo.Text
            If Not IsDBNull(rs.Fields("orderdate").Value) Then
                pmsFrmQuotForm.txtOrderDate.Text = Format(rs.Fields("orderdate").Value, "dd/MM/yyyy")
            Else
                pmsFrmQuotForm.txtOrderDate.Text = "  /  /    "
            End If
            If Not IsDBNull(rs.Fields("sorderby").Value) Then
                pmsFrmQuotForm.txtOrderBy.Text = rs.Fields("sorderby").Value
            Else
                pmsFrmQuotForm.txtOrderBy.Text = ""
            End If
            If Not IsDBNull(rs.Fields("transport").Value) Then
                pmsFrmQuotForm.Text29.Text = rs.Fields("transport").Value
            Else
                pmsFrmQuotForm.Text29.Text = ""
            End If
            If Not IsDBNull(rs.Fields("rdpermit").Value) Then
                pmsFrmQuotForm.txtRDPermit.Text = rs.Fields("rdpermit").Value
            Else
                pmsFrmQuotForm.txtRDPermit.Text = ""
            End If
            If Not IsDBNull(rs.Fields("privatemark").Value) Then
                pmsFrmQuotForm.txtPrivateMark.Text = rs.Fields("privatemark").Value
            Else
                pmsFrmQuotForm.txtPrivateMark.Text = ""
            End If
            If Not IsDBNull(rs.Fields("Intactcase").Value) Then
                pmsFrmQuotForm.txtCaseIntact.Text = rs.Fields("Intactcase").Value
            Else
                pmsFrmQuotForm.txtCaseIntact.Text = 0
            End If
            If Not IsDBNull(rs.Fields("nonintactcase").Value) Then
                pmsFrmQuotForm.txtLoose.Text = rs.Fields("nonintactcase").Value
            Else
                pmsFrmQuotForm.txtLoose.Text = 0
            End If
            If Not IsDBNull(rs.Fields("dstring1").Value) Then
                pmsFrmQuotForm.txtDstring1.Text = rs.Fields("dstring1").Value
            Else
                pmsFrmQuotForm.txtDstring1.Text = ""
            End If
            If Not IsDBNull(rs.Fields("dstring2").Value) Then
                pmsFrmQuotForm.txtDstring2.Text = rs.Fields("dstring2").Value
            Else
                pmsFrmQuotForm.txtDstring2.Text = ""
            End If
            If Not IsDBNull(rs.Fields("otheradj").Value) Then
                Form33.txtExAdj.Text = rs.Fields("otheradj").Value
            Else
                Form33.txtExAdj.Text = ""
            End If
            If Not IsDBNull(rs.Fields("sPlan").Value) Then
                Form33.txtSalePlan.Text = rs.Fields("sPlan").Value
            Else
                Form33.txtSalePlan.Text = ""
            End If
            ' GST supply and delivery fields are loaded only when GST mode is active. They are
            ' cleared first so values from a previously loaded quotation cannot survive a failed
            ' read.
            If pmsGSTActive = True Then
                pmsFrmQuotForm.txtPlaceOfSupply.Text = ""
                pmsFrmQuotForm.txtAddressOfSupply.Text = ""
                pmsFrmQuotForm.txtSupplyStateCode.Text = ""
                pmsFrmQuotForm.txtSupplyState.Text = ""
                If Not IsDBNull(rs.Fields("PLACEOFSUPPLY").Value) Then
                    pmsFrmQuotForm.txtPlaceOfSupply.Text = rs.Fields("PLACEOFSUPPLY").Value
                Else
                    pmsFrmQuotForm.txtPlaceOfSupply.Text = ""
                End If
                If Not IsDBNull(rs.Fields("ADDRESSOFSUPPLY").Value) Then
                    pmsFrmQuotForm.txtAddressOfSupply.Text = rs.Fields("ADDRESSOFSUPPLY").Value
                Else
                    pmsFrmQuotForm.txtAddressOfSupply.Text = ""
                End If
                If Not IsDBNull(rs.Fields("STATECODESUPPLY").Value) Then
                    pmsFrmQuotForm.txtSupplyStateCode.Text = rs.Fields("STATECODESUPPLY").Value
                Else
                    pmsFrmQuotForm.txtSupplyStateCode.Text = ""
                End If
                ' DBNull.ToString gives an empty string, so a null or blank state code skips the
                ' state-name lookup.
                If rs.Fields("STATECODESUPPLY").Value.ToString.Trim <> "" Then
                    strselect11 = "Select * from statemaster where statecode='" & rs.Fields("STATECODESUPPLY").Value.ToString.Replace("'", "''") & "'"
                    ' The state name comes from statemaster through the DAO database rather than
                    ' ADO. For a dynaset, RecordCount is 0 when empty and at least 1 otherwise
                    ' before any MoveLast, so the > 0 test is enough.
                    rs11 = pms.Db.OpenRecordset(strselect11, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    iTemp = rs11.RecordCount
                    If iTemp > 0 Then
                        pmsFrmQuotForm.txtSupplyState.Text = rs11.Fields("statename").Value
                    End If
                    ' The DAO recordset is closed right after use because rs11 is reused for the
                    ' delivery-state lookup below.
                    If rs11 IsNot Nothing Then rs11.Close()
                End If

                ' Delivery fields are cleared up front, but txtDeliveryState is not cleared here.
                ' It is only overwritten when a delivery state lookup finds a row.
                pmsFrmQuotForm.txtPlaceOfDeliveryDiff.Text = ""
                pmsFrmQuotForm.txtDeliveryAddress.Text = ""
                pmsFrmQuotForm.txtDeliveryStateCode.Text = ""
                ' SUPDELIVERYISSAME = 0 means delivery differs from supply. The delivery boxes are
                ' then enabled and filled from the PLACEOFDELIVERY, ADDRESSOFDELIVERY and
                ' DELIVERYSTATE columns. Any other value ticks Check1 and disables them, leaving
                ' them empty.
                If rs.Fields("SUPDELIVERYISSAME").Value = 0 Then
                    pmsFrmQuotForm.Check1.checked = False
                    pmsFrmQuotForm.txtPlaceOfDeliveryDiff.Enabled = True
                    pmsFrmQuotForm.txtDeliveryAddress.Enabled = True
                    pmsFrmQuotForm.txtDeliveryStateCode.Enabled = True
                    pmsFrmQuotForm.txtDeliveryState.Enabled = True
                    If Not IsDBNull(rs.Fields("PLACEOFDELIVERY").Value) Then
                        pmsFrmQuotForm.txtPlaceOfDeliveryDiff.Text = rs.Fields("PLACEOFDELIVERY").Value
                    Else
                        pmsFrmQuotForm.txtPlaceOfDeliveryDiff.Text = ""
                    End If
                    If Not IsDBNull(rs.Fields("ADDRESSOFDELIVERY").Value) Then
                        pmsFrmQuotForm.txtDeliveryAddress.Text = rs.Fields("ADDRESSOFDELIVERY").Value
                    Else
                        pmsFrmQuotForm.txtDeliveryAddress.Text = ""
                    End If
                    If Not IsDBNull(rs.Fields("DELIVERYSTATE").Value) Then
                        pmsFrmQuotForm.txtDeliveryStateCode.Text = rs.Fields("DELIVERYSTATE").Value
                    Else
                        pmsFrmQuotForm.txtDeliveryStateCode.Text = ""
                    End If
                    ' Same lookup as for the supply state, but keyed by DELIVERYSTATE. iTemp is
                    ' reset first so a count from the supply lookup cannot carry over.
                    If rs.Fields("DELIVERYSTATE").Value.ToString.Trim <> "" Then
                        strselect11 = "Select * from statemaster where statecode='" & rs.Fields("DELIVERYSTATE").Value.ToString.Replace("'", "''") & "'"
                        rs11 = pms.Db.OpenRecordset(strselect11, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        iTemp = 0
                        iTemp = rs11.RecordCount
                        If iTemp > 0 Then
                            pmsFrmQuotForm.txtDeliveryState.Text = rs11.Fields("statename").Value
                        End If
                        If rs11 IsNot Nothing Then rs11.Close()
                    End If
                Else
                    pmsFrmQuotForm.Check1.checked = True
                    pmsFrmQuotForm.txtPlaceOfDeliveryDiff.Enabled = False
                    pmsFrmQuotForm.txtDeliveryAddress.Enabled = False
                    pmsFrmQuotForm.txtDeliveryStateCode.Enabled = False
                    pmsFrmQuotForm.txtDeliveryState.Enabled = False
                End If
            End If
            ' invtype 2 shows the inter-state label. Every other value shows the intra-state
            ' label.
            If rs.Fields("invtype").Value = 2 Then
                Form33.LabelShow(36).Text = "Inter-State Supply"
                rs.Fields("invtype").Value = 2
            Else
                Form33.LabelShow(36).Text = "Intra-State Supply"
            End If
            If Not IsDBNull(rs.Fields("cashdiscountper").Value) Then
                Form33.Text11.Text = rs.Fields("cashdiscountper").Value
            Else
                Form33.Text11.Text = 0
            End If
            Form33.Text10.Text = Format(Val(rs.Fields("cashdiscount").Value.ToString), "########0.00")
            ' When RkCheckRemarksMultiline returns 1, remarks are not loaded here at all, so
            ' Text37 keeps its current content.
            If RkCheckRemarksMultiline() = 1 Then
            Else
                Form33.Text37.Text = rs.Fields("remarks").Value
            End If
            If Not IsDBNull(rs.Fields("salespersonno").Value) Then
                Form33.Text46.Text = rs.Fields("salespersonno").Value
            Else
                Form33.Text46.Text = 0
            End If
            Form33.Text57.Text = Format(Val(rs.Fields("masterdis").Value.ToString), "########0.00")
            If Not IsDBNull(rs.Fields("mastertax").Value) Then
                Form33.Text39.Text = rs.Fields("mastertax").Value
            Else
                Form33.Text39.Text = ""
            End If
            If Not IsDBNull(rs.Fields("frieght").Value) Then
                Form33.Text31.Text = rs.Fields("frieght").Value
            Else
                Form33.Text31.Text = 0
            End If
            Form33.Text14.Text = Format(Val(rs.Fields("gross").Value.ToString), "########0.00")
            Form33.Text40.Text = Format(Val(rs.Fields("prodwisetax").Value.ToString), "########0.00")
            Form33.Text4.Text = Format(Val(rs.Fields("prodwisediscount").Value.ToString), "########0.00")
            If Not IsDBNull(rs.Fields("cnoofitem").Value) Then
                Form33.Text67.Text = rs.Fields("cnoofitem").Value
            Else
                Form33.Text67.Text = 0
            End If
            Form33.Text63.Text = Format(Val(rs.Fields("camount").Value.ToString), "#######0.00")
            Form33.Text66.Text = Format(Val(rs.Fields("cprodtax").Value.ToString), "########0.00")
            Form33.Text65.Text = Format(Val(rs.Fields("cproddiscount").Value.ToString), "########0.00")
            Form33.Text64.Text = Format(Val(rs.Fields("cgross").Value.ToString), "########0.00")
            ' invoicetype 1 shows Cash and 2 shows Credit. Any other value leaves Text38
            ' unchanged.
            If rs.Fields("invoicetype").Value = 1 Then
                Form33.Text38.Text = "Cash"
            ElseIf rs.Fields("invoicetype").Value = 2 Then
                Form33.Text38.Text = "Credit"
            End If
            ' This line converts with Val directly rather than through ToString. A DBNull
            ' roundedoff raises an error, so Text52 keeps its previous value.
            Form33.Text52.Text = Format(Val(rs.Fields("roundedoff").Value), "########0.00")
            If Not IsDBNull(rs.Fields("duedate").Value) Then
                Form33.Text18.Text = Format(rs.Fields("duedate").Value, "dd/MM/yyyy")
            Else
                Form33.Text18.Text = "  /  /    "
            End If
            ' Default detail query. It is rebuilt just below depending on the flag.
            str2 = "select * from QuotationDetail where Invno='" & invnoSql & "'"
            If ProductDetailDescriptionFlag Then
                ' With the flag on, each detail row is left-joined to its QUOTATION description on
                ' invno and ProductPos and sorted by ProductPos. Rows without a description still
                ' come back, with a null ProductDetailDescription. Without the flag there is no
                ' ORDER BY, so rows arrive in provider order.
                str2 = "select a.*,b.Description as ProductDetailDescription from (select * from QuotationDetail where Invno='" & invnoSql & "') as a left join (select * from  ProductDetailDescription where RecordType='QUOTATION')  as b on a.invno=b.invno and a.ProductPos=b.ProductPos order by a.ProductPos"
            Else
                str2 = "select * from QuotationDetail where Invno='" & invnoSql & "'"
            End If
            rs2.Open(str2, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            Do While rs2.EOF = False
                ' Rows are appended after whatever the grid already holds, because the grid is not
                ' cleared here. With only a header row, the first detail lands at index 1.
                i = Form33.ListGrid3.Rows
                Form33.ListGrid3.Rows = i + 1
                invcnt = 0
                ' The grid row has already been added, so a record whose invno is not exactly
                ' equal to invnoQ leaves an empty row in the grid.
                If rs2.Fields("invno").Value = invnoQ Then
                    ' Column 0 gets what SK_CodeStr returns for this row's pno1 against the
                    ' product table. Column 14 keeps the raw pno1.
                    Form33.ListGrid3.set_TextMatrix(i, 0, SK_CodeStr("pname", "Pno1", rs2.Fields("pno1").Value, "product", G_Con))
                    Form33.ListGrid3.set_TextMatrix(i, 14, rs2.Fields("pno1").Value)
                    Form33.ListGrid3.set_TextMatrix(i, 5, Val(rs2.Fields("freequantity").Value.ToString))
                    Form33.ListGrid3.set_TextMatrix(i, 4, Val(rs2.Fields("quantity").Value.ToString))
                    Form33.ListGrid3.set_TextMatrix(i, 8, Format(Val(rs2.Fields("amount").Value.ToString), "########0.00"))
                    ' Rate goes through DecimalUpto24Num instead of the fixed two-decimal format
                    ' used for the other money columns.
                    Form33.ListGrid3.set_TextMatrix(i, 3, DecimalUpto24Num(Val(rs2.Fields("rate").Value.ToString)))
                    Form33.ListGrid3.set_TextMatrix(i, 15, Format(Val(rs2.Fields("netrate").Value.ToString), "########0.00"))
                    Form33.ListGrid3.set_TextMatrix(i, 16, Format(Val(rs2.Fields("netamount").Value.ToString), "########0.00"))
                    Form33.ListGrid3.set_TextMatrix(i, 7, Format(Val(rs2.Fields("discountper").Value.ToString), "########0.00"))
                    Form33.ListGrid3.set_TextMatrix(i, 12, Format(Val(rs2.Fields("discountRs").Value.ToString), "########0.00"))
                    Form33.ListGrid3.set_TextMatrix(i, 17, Format(Val(rs2.Fields("discount").Value.ToString), "########0.00"))
                    If Not IsDBNull(rs2.Fields("taxper").Value) Then
                        Form33.ListGrid3.set_TextMatrix(i, 10, rs2.Fields("taxper").Value)
                    Else
                        Form33.ListGrid3.set_TextMatrix(i, 10, "")
                    End If
                    If Not IsDBNull(rs2.Fields("godownname").Value) Then
                        Form33.ListGrid3.set_TextMatrix(i, 13, rs2.Fields("godownname").Value)
                    Else
                        Form33.ListGrid3.set_TextMatrix(i, 13, "")
                    End If
                    Form33.ListGrid3.set_TextMatrix(i, 18, Val(rs2.Fields("tax").Value.ToString))
                    Form33.ListGrid3.set_TextMatrix(i, 19, Val(rs2.Fields("plantaxdis").Value.ToString))
                    If Not IsDBNull(rs2.Fields("batchtoprint").Value) Then
                        Form33.ListGrid3.set_TextMatrix(i, 9, rs2.Fields("batchtoprint").Value)
                    Else
                        Form33.ListGrid3.set_TextMatrix(i, 9, "")
                    End If
                    Form33.ListGrid3.set_TextMatrix(i, 11, Val(rs2.Fields("DisQty").Value.ToString))
                    Form33.ListGrid3.set_TextMatrix(i, 20, Format(Val(rs2.Fields("orgrate").Value.ToString), "########0.00"))
                    Form33.ListGrid3.set_TextMatrix(i, 21, Format(Val(rs2.Fields("flatrate").Value.ToString), "########0.00"))
                    If Not IsDBNull(rs2.Fields("scheme").Value) Then
                        Form33.ListGrid3.set_TextMatrix(i, 22, rs2.Fields("scheme").Value)
                    Else
                        Form33.ListGrid3.set_TextMatrix(i, 22, "")
                    End If
                    If Not IsDBNull(rs2.Fields("batchno").Value) Then
                        Form33.ListGrid3.set_TextMatrix(i, 1, rs2.Fields("batchno").Value)
                    Else
                        Form33.ListGrid3.set_TextMatrix(i, 1, "")
                    End If
                    Form33.ListGrid3.set_TextMatrix(i, 2, Format(Val(rs2.Fields("mrp").Value.ToString), "########0.00"))
                    Form33.ListGrid3.set_TextMatrix(i, 6, Val(rs2.Fields("repqty").Value.ToString))
                    If Not IsDBNull(rs2.Fields("packno").Value) Then
                        Form33.ListGrid3.set_TextMatrix(i, 23, rs2.Fields("packno").Value)
                    Else
                        Form33.ListGrid3.set_TextMatrix(i, 23, "")
                    End If
                    If Not IsDBNull(rs2.Fields("packing").Value) Then
                        Form33.ListGrid3.set_TextMatrix(i, 24, rs2.Fields("packing").Value)
                    Else
                        Form33.ListGrid3.set_TextMatrix(i, 24, "")
                    End If
                    ' Column 25 starts with ProdDetail. The joined description replaces it below
                    ' only when the flag is on and the description is non-null and non-empty.
                    If Not IsDBNull(rs2.Fields("ProdDetail").Value) Then
                        Form33.ListGrid3.set_TextMatrix(i, 25, rs2.Fields("ProdDetail").Value)
                    Else
                        Form33.ListGrid3.set_TextMatrix(i, 25, "")
                    End If
                    If ProductDetailDescriptionFlag Then
                        If Not IsDBNull(rs2.Fields("ProductDetailDescription").Value) Then
                            If Len(rs2.Fields("ProductDetailDescription").Value) > 0 Then
                                Form33.ListGrid3.set_TextMatrix(i, 25, rs2.Fields("ProductDetailDescription").Value)
                            End If
                        End If
                    End If
                    If Not IsDBNull(rs2.Fields("HSNCODE").Value) Then
                        Form33.ListGrid3.set_TextMatrix(i, 26, rs2.Fields("HSNCODE").Value)
                    Else
                        Form33.ListGrid3.set_TextMatrix(i, 26, "")
                    End If

                    If Not IsDBNull(rs2.Fields("TYPEOFHSNCODE").Value) Then
                        Form33.ListGrid3.set_TextMatrix(i, 27, rs2.Fields("TYPEOFHSNCODE").Value)
                    Else
                        Form33.ListGrid3.set_TextMatrix(i, 27, "")
                    End If
                    ' The discount columns interleave with their amounts: 28/30/32/34 hold
                    ' discount1–4 and 29/31/33/35 hold discount1Amt–4Amt. Columns 36–39 hold the
                    ' four conversion values.
                    If Not IsDBNull(rs2.Fields("discount1").Value) Then
                        Form33.ListGrid3.set_TextMatrix(i, 28, rs2.Fields("discount1").Value)
                    Else
                        Form33.ListGrid3.set_TextMatrix(i, 28, "")
                    End If
                    If Not IsDBNull(rs2.Fields("discount2").Value) Then
                        Form33.ListGrid3.set_TextMatrix(i, 30, rs2.Fields("discount2").Value)
                    Else
                        Form33.ListGrid3.set_TextMatrix(i, 30, "")
                    End If
                    If Not IsDBNull(rs2.Fields("discount3").Value) Then
                        Form33.ListGrid3.set_TextMatrix(i, 32, rs2.Fields("discount3").Value)
                    Else
                        Form33.ListGrid3.set_TextMatrix(i, 32, "")
                    End If
                    If Not IsDBNull(rs2.Fields("discount4").Value) Then
                        Form33.ListGrid3.set_TextMatrix(i, 34, rs2.Fields("discount4").Value)
                    Else
                        Form33.ListGrid3.set_TextMatrix(i, 34, "")
                    End If
                    If Not IsDBNull(rs2.Fields("discount1Amt").Value) Then
                        Form33.ListGrid3.set_TextMatrix(i, 29, rs2.Fields("discount1Amt").Value)
                    Else
                        Form33.ListGrid3.set_TextMatrix(i, 29, "")
                    End If
                    If Not IsDBNull(rs2.Fields("discount2Amt").Value) Then
                        Form33.ListGrid3.set_TextMatrix(i, 31, rs2.Fields("discount2Amt").Value)
                    Else
                        Form33.ListGrid3.set_TextMatrix(i, 31, "")
                    End If
                    If Not IsDBNull(rs2.Fields("discount3Amt").Value) Then
                        Form33.ListGrid3.set_TextMatrix(i, 33, rs2.Fields("discount3Amt").Value)
                    Else
                        Form33.ListGrid3.set_TextMatrix(i, 33, "")
                    End If
                    If Not IsDBNull(rs2.Fields("discount4Amt").Value) Then
                        Form33.ListGrid3.set_TextMatrix(i, 35, rs2.Fields("discount4Amt").Value)
                    Else
                        Form33.ListGrid3.set_TextMatrix(i, 35, "")
                    End If
                    If Not IsDBNull(rs2.Fields("Dis1Conv").Value) Then
                        Form33.ListGrid3.set_TextMatrix(i, 36, rs2.Fields("Dis1Conv").Value)
                    Else
                        Form33.ListGrid3.set_TextMatrix(i, 36, "")
                    End If
                    If Not IsDBNull(rs2.Fields("Dis2Conv").Value) Then
                        Form33.ListGrid3.set_TextMatrix(i, 37, rs2.Fields("Dis2Conv").Value)
                    Else
                        Form33.ListGrid3.set_TextMatrix(i, 37, "")
                    End If
                    If Not IsDBNull(rs2.Fields("Dis3Conv").Value) Then
                        Form33.ListGrid3.set_TextMatrix(i, 38, rs2.Fields("Dis3Conv").Value)
                    Else
                        Form33.ListGrid3.set_TextMatrix(i, 38, "")
                    End If
                    If Not IsDBNull(rs2.Fields("Dis4Conv").Value) Then
                        Form33.ListGrid3.set_TextMatrix(i, 39, rs2.Fields("Dis4Conv").Value)
                    Else
                        Form33.ListGrid3.set_TextMatrix(i, 39, "")
                    End If
                    ' Column 40 stores ProductPos, the key also used to match the description
                    ' join.
                    If Not IsDBNull(rs2.Fields("ProductPos").Value) Then
                        Form33.ListGrid3.set_TextMatrix(i, 40, rs2.Fields("ProductPos").Value)
                    Else
                        Form33.ListGrid3.set_TextMatrix(i, 40, "")
                    End If
                End If
                rs2.MoveNext()
                ' The loop condition already stops at EOF. This exit only ends the loop one check
                ' earlier.
                If rs2.EOF = True Then
                    Exit Do
                End If
            Loop
            rs2.Close()
            ' The first row is made fixed only when at least one data row exists beyond it. This
            ' keeps an empty grid from ending up with all rows fixed.
            If Form33.ListGrid3.Rows > 1 Then
                Form33.ListGrid3.FixedRows = 1
            End If
            ' The party code is read again from the header record rather than from Text28. A null
            ' code uses 0, as before.
            If Not IsDBNull(rs.Fields("pcode").Value) Then
                strselect = rs.Fields("pcode").Value
            Else
                strselect = 0
            End If
            strselect3 = "select * from party where pcode=" & strselect & ""
            ' Second party read: Text2 now receives address1, replacing the dlno written by the
            ' first read, and Text3 receives city again.
            rs1.Open(strselect3, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            billcount = rs1.RecordCount
            If billcount > 0 Then
                If Not IsDBNull(rs1.Fields("address1").Value) Then
                    Form33.Text2.Text = rs1.Fields("address1").Value
                Else
                    Form33.Text2.Text = ""
                End If
                If Not IsDBNull(rs1.Fields("city").Value) Then
                    Form33.Text3.Text = rs1.Fields("city").Value
                Else
                    Form33.Text3.Text = ""
                End If
            End If
            rs1.Close()
            ' Additional quotation info is loaded the same way in both edit and entry mode,
            ' whenever its button is visible.
            If Form33.cmdAddlInfo.Visible = True Then
                asReadOtherInfoForm(pmsFrmOInfoQuot, Form33.Text5.Text, "QUOT", 1)
            End If
        Else
            ' New-entry mode: captions switch to Accept, and no header or detail field is filled.
            Menu6007 = 201
            Form33.Text = "Quotation Entry"
            Form33.Command2.Text = "&Accept"
            Form33.Command4.Text = "Accept &Print"
            If Form33.cmdAddlInfo.Visible = True Then
                asReadOtherInfoForm(pmsFrmOInfoQuot, Form33.Text5.Text, "QUOT", 1)
            End If
        End If
        ' Runs in both modes. In edit mode it replaces the party address with the quotation's own
        ' address1/address2. With an empty recordset, reading a field raises an error that is
        ' skipped, so Text2 and Text3 keep what they held.
        Form33.Text2.Text = rs.Fields("address1").Value
        Form33.Text3.Text = rs.Fields("address2").Value
        ' Called in both modes after all quotation fields are loaded, with the same form.
        SalesReturnEditReadQ(Form33)
        ' Locals and the shared chk are reset at the end. Code reading chk after this routine
        ' returns sees Nothing.
        i = 0
        pcode = 0
        invnoQ = Nothing
        invcnt = 0
        rs = Nothing
        rs1 = Nothing
        rs2 = Nothing
        rs3 = Nothing
        str2 = Nothing
        billcount = 0
        chk = Nothing
        strselect11 = Nothing
        iTemp = 0
        rs11 = Nothing
        strselect = 0
        strselect1 = Nothing
        strselect2 = Nothing
        strselect3 = Nothing

    End Sub

End Module
