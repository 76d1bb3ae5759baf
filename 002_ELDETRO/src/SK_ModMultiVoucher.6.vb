' Loads a saved multi voucher, looked up by the number typed in Text1, into the voucher form and
' an advance-payment form. It reads the Mjournal header with ADO over G_Con and fills the
' payment-mode, date, narration, remarks and advance-payment fields. When GST is active, it also
' fills the advance form from the same header row, looking up state and product names through the
' DAO Db connection. It then appends matching Mjournaldetail rows to MSHFlexGrid1 and adds them to
' the totals in Label18, Label20 and Label22. Whether a header row is found decides whether the
' main button reads Modify or Accept.
Partial Module SK_ModMultiVoucher
    ''' <summary>
    ''' frmAdvance is late-bound, so its members are resolved at run time. A nonzero OnlyShowAdv
    ''' skips clearing the form, filling the header and loading the grid, and only refreshes the
    ''' advance section. Command11.Tag is still reset to "0" in that case and nothing sets it back
    ''' to "1".
    ''' </summary>
    Public Sub SK_GetMultiVoucherno(ByVal SK_FrmMultiVoucher As SK_FrmMultiVoucher, ByVal frmAdvance As Object, Optional ByVal OnlyShowAdv As Object = 0)
        ' With this in force, any statement that raises an error is skipped and execution
        ' continues with the next one. A missing column or a non-numeric Text14 therefore does not
        ' stop the load part-way.
        On Error Resume Next
        Dim i, rscount As Integer
        Dim rsTemp As ADODB.Recordset
        Dim statecnt As Integer
        Dim statesrs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim sqlstr As String = String.Empty
        Dim sqlstatestr As String = String.Empty
        Dim prodsqlstr As String = String.Empty
        sqlstr = ""
        With SK_FrmMultiVoucher
            If OnlyShowAdv = 0 Then
                .Text3.Text = ""
                .Text12.Text = ""
                .Text4.Text = ""
                .Text5.Text = ""
                .Text6.Text = ""
                .Text37.Text = ""
                .Text36.Text = ""
                .Text35.Text = ""
                .Text34.Text = ""
                .Text28.Text = ""
                .Text29.Text = ""
                .Text30.Text = ""
                .Text31.Text = ""
                .Text32.Text = ""
                .Text33.Text = ""
                ' The mask is removed before Text is blanked and then restored. This lets the box
                ' be emptied rather than held to the date pattern.
                .MaskEdBox2.Mask = ""
                .MaskEdBox2.Text = ""
                .MaskEdBox2.Mask = "##/##/####"
                .MaskEdBox3.Mask = ""
                .MaskEdBox3.Text = ""
                .MaskEdBox3.Mask = "##/##/####"
                .Check1.Checked = False
                .txtMoneyRecieptNo.Text = ""
                .cbAdvancePayment.Checked = False
                frmAdvance.cbInterState.checked = False
                frmAdvance.txtplaceofsupply.Text = ""
                frmAdvance.txtSupplyState.Text = ""
                frmAdvance.txtSupplyStateCode.text = ""
                frmAdvance.txtProductName.Text = ""
                frmAdvance.txtProductCode.Text = ""
                frmAdvance.txtProductDesc.Text = ""
                frmAdvance.txtTaxPlan.Text = ""
                frmAdvance.txtAmount.Text = ""
                frmAdvance.txtOnAmount.Text = ""
                frmAdvance.txtTaxAmount.Text = ""
            End If
            ' Defaults to "0" before the lookup, and is set to "1" further down only for a header
            ' flagged as an advance payment.
            .Command11.Tag = "0"
            rsTemp = New ADODB.Recordset
            sqlstr = ""
            ' Apostrophes are doubled so that a voucher number containing a quote stays inside the
            ' SQL literal. Here Mno is compared exactly, while the detail queries below trim it
            ' first.
            sqlstr = "Select * From Mjournal Where Mno = '" & .Text1.Text.Trim.Replace("'", "''") & "'"
            rsTemp.Open(sqlstr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            ' A static cursor is used so that RecordCount reflects the rows found. Any count above
            ' zero takes the existing-voucher path.
            rscount = rsTemp.RecordCount
            If rscount > 0 Then
                If OnlyShowAdv = 0 Then
                    ' If the stored voucher type differs from the one on screen, it is loaded into
                    ' Text2, validated against Vchtype, and its details are reloaded before the
                    ' caption is rebuilt. Otherwise only the layout for the current type is
                    ' reapplied.
                    If rsTemp.Fields("Type").Value.ToString <> .Text2.Text.Trim Then
                        .Text2.Text = rsTemp.Fields("Type").Value
                        SK_Strvalidate(.Text2, .Text15, "Sno", "Vchname", "Vchtype", G_Con, "")
                        SK_GetVchTypedetail(SK_FrmMultiVoucher)
                        .Text = " MULTI VOUCHER [ " & .Text2.Text.Trim & " ]"
                    Else
                        SK_GetVchTypeDesign(SK_FrmMultiVoucher)
                    End If
                    ' Dates are shown as dd/MM/yyyy, for example a stored date of 5 March 2024
                    ' appears as 05/03/2024.
                    If rsTemp.Fields("Mdate").Value.ToString <> "" Then .MaskEdBox1.Text = Format(CDate(rsTemp.Fields("Mdate").Value), "dd/MM/yyyy")
                    ' The single-letter MOP codes C, H, D and E map to CASH, CHEQUE, DRAFT and
                    ' ECS. Any other code leaves Text3 as it was, which is blank after the reset
                    ' at the top.
                    If rsTemp.Fields("MOP").Value.ToString = "C" Then
                        .Text3.Text = "CASH"
                    End If
                    If rsTemp.Fields("MOP").Value.ToString = "H" Then
                        .Text3.Text = "CHEQUE"
                    End If
                    If rsTemp.Fields("MOP").Value.ToString = "D" Then
                        .Text3.Text = "DRAFT"
                    End If
                    If rsTemp.Fields("MOP").Value.ToString = "E" Then
                        .Text3.Text = "ECS"
                    End If
                    If rsTemp.Fields("mopdate").Value.ToString <> "" Then .MaskEdBox2.Text = Format(CDate(rsTemp.Fields("mopdate").Value), "dd/MM/yyyy")
                    If rsTemp.Fields("MOPno").Value.ToString <> "" Then .Text4.Text = rsTemp.Fields("MOPno").Value
                    If rsTemp.Fields("mopbank").Value.ToString <> "" Then .Text5.Text = rsTemp.Fields("mopbank").Value
                    If rsTemp.Fields("moppay").Value.ToString <> "" Then .Text6.Text = rsTemp.Fields("moppay").Value
                    If rsTemp.Fields("cleardate").Value.ToString <> "" Then .MaskEdBox3.Text = Format(rsTemp.Fields("cleardate").Value, "dd/MM/yyyy")
                    If rsTemp.Fields("narration").Value.ToString <> "" Then .Text12.Text = rsTemp.Fields("narration").Value
                    If rsTemp.Fields("Remarks1").Value.ToString <> "" Then .Text37.Text = rsTemp.Fields("Remarks1").Value
                    If rsTemp.Fields("Remarks2").Value.ToString <> "" Then .Text36.Text = rsTemp.Fields("Remarks2").Value
                    If rsTemp.Fields("Remarks3").Value.ToString <> "" Then .Text35.Text = rsTemp.Fields("Remarks3").Value
                    If rsTemp.Fields("Remarks4").Value.ToString <> "" Then .Text34.Text = rsTemp.Fields("Remarks4").Value
                    If rsTemp.Fields("Remarks5").Value.ToString <> "" Then .Text28.Text = rsTemp.Fields("Remarks5").Value
                    If rsTemp.Fields("Remarks6").Value.ToString <> "" Then .Text29.Text = rsTemp.Fields("Remarks6").Value
                    If rsTemp.Fields("Remarks7").Value.ToString <> "" Then .Text30.Text = rsTemp.Fields("Remarks7").Value
                    If rsTemp.Fields("Remarks8").Value.ToString <> "" Then .Text31.Text = rsTemp.Fields("Remarks8").Value
                    If rsTemp.Fields("Remarks9").Value.ToString <> "" Then .Text32.Text = rsTemp.Fields("Remarks9").Value
                    If rsTemp.Fields("Remarks10").Value.ToString <> "" Then .Text33.Text = rsTemp.Fields("Remarks10").Value
                    ' Unlike the remarks, the receipt number is cleared explicitly when empty, so
                    ' it is cleared even when OnlyShowAdv skipped the reset above.
                    If rsTemp.Fields("refundref").Value.ToString <> "" Then
                        .txtMoneyRecieptNo.Text = rsTemp.Fields("refundref").Value
                    Else
                        .txtMoneyRecieptNo.Text = ""
                    End If
                    .cbAdvancePayment.Checked = False
                    ' The checkbox and Command11.Tag are kept in step: "1" with the box checked
                    ' for a flag of 1, otherwise "0" with it unchecked.
                    If rsTemp.Fields("isAdvancePayment").Value = 1 Then
                        .Command11.Tag = "1"
                        .cbAdvancePayment.Checked = True
                    Else
                        .Command11.Tag = "0"
                        .cbAdvancePayment.Checked = False
                    End If
                    ' A header was found, so the form switches to Modify and enables Command3,
                    ' Command2, Command8 and Command4. The not-found path below sets Accept and
                    ' disables the same four buttons.
                    .Command3.Text = "&Modify"
                    .Command3.Enabled = True : .Command2.Enabled = True : .Command8.Enabled = True : .Command4.Enabled = True
                End If
                ' The advance section is filled only when GST is active and frmAdvance.Tag
                ' evaluates to 0. It is reached only when a header row exists, whatever the value
                ' of OnlyShowAdv.
                If pmsGSTActive And Val(frmAdvance.Tag) = 0 Then
                    frmAdvance.txtadvpmt.Text = ""
                    frmAdvance.txtplaceofsupply.Text = ""
                    frmAdvance.txtSupplyState.Text = ""
                    frmAdvance.txtSupplyStateCode.Text = ""
                    frmAdvance.txtProductName.Text = ""
                    frmAdvance.txtProductCode.Text = ""
                    frmAdvance.txtProductDesc.Text = ""
                    frmAdvance.txtTaxPlan.Text = ""
                    frmAdvance.txtAmount.Text = ""
                    frmAdvance.txtOnAmount.Text = ""
                    frmAdvance.txtTaxAmount.Text = ""
                    statecnt = 0
                    ' Place and state of supply are read only for an inter-state header. For other
                    ' headers, those boxes stay blank from the clearing just above.
                    If Not IsDBNull(rsTemp.Fields("isInterState").Value) Then
                        If rsTemp.Fields("isInterState").Value = 1 Then
                            frmAdvance.cbInterState.Value = True
                            If IsDBNull(rsTemp.Fields("PlaceOfSupply").Value) Then
                                frmAdvance.txtplaceofsupply.Text = ""
                            Else
                                frmAdvance.txtplaceofsupply.Text = rsTemp.Fields("PlaceOfSupply").Value
                            End If
                            If IsDBNull(rsTemp.Fields("StateOfSupply").Value) Then
                                frmAdvance.txtSupplyStateCode.Text = ""
                            Else
                                frmAdvance.txtSupplyStateCode.Text = rsTemp.Fields("StateOfSupply").Value
                            End If
                            ' The state name is looked up through the DAO Db connection rather
                            ' than G_Con. If no statemaster row matches, txtSupplyState stays
                            ' blank.
                            sqlstatestr = "Select * from statemaster where statecode='" & frmAdvance.txtSupplyStateCode.Text.Trim.Replace("'", "''") & "'"
                            statesrs = Db.OpenRecordset(sqlstatestr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            statecnt = statesrs.RecordCount
                            If statecnt > 0 Then frmAdvance.txtSupplyState.Text = statesrs.Fields("statename").Value
                            If statesrs IsNot Nothing Then statesrs.Close()
                        End If
                    End If
                    ' A positive product code is resolved to its name through product.PNO1, and
                    ' the code box is cleared when no product matches. A code of zero or less uses
                    ' the free-text ProductDescription instead.
                    frmAdvance.txtProductCode.Text = rsTemp.Fields("ProductCode").Value
                    If rsTemp.Fields("ProductCode").Value > 0 Then
                        prodsqlstr = "Select * from product where PNO1=" & rsTemp.Fields("ProductCode").Value
                        statesrs = Db.OpenRecordset(prodsqlstr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        statecnt = 0
                        statecnt = statesrs.RecordCount
                        If statecnt > 0 Then
                            If IsDBNull(statesrs.Fields("pname").Value) Then
                                frmAdvance.txtProductName.Text = ""
                            Else
                                frmAdvance.txtProductName.Text = statesrs.Fields("pname").Value
                            End If
                        Else
                            frmAdvance.txtProductCode.Text = ""
                        End If
                        If statesrs IsNot Nothing Then statesrs.Close()
                    Else
                        If IsDBNull(rsTemp.Fields("ProductDescription").Value) Then
                            frmAdvance.txtProductDesc.Text = ""
                        Else
                            frmAdvance.txtProductDesc.Text = rsTemp.Fields("ProductDescription").Value
                        End If
                    End If
                    If IsDBNull(rsTemp.Fields("TaxPlanAdvance").Value) Then
                        frmAdvance.txtTaxPlan.Text = ""
                    Else
                        frmAdvance.txtTaxPlan.Text = rsTemp.Fields("TaxPlanAdvance").Value
                    End If
                    ' Amounts are normalised through Val and shown with two decimals, for example
                    ' a stored 1234.5 becomes "1234.50".
                    If Not IsDBNull(rsTemp.Fields("AdvanceAmount").Value) Then
                        frmAdvance.txtAmount.Text = Format(Val(rsTemp.Fields("AdvanceAmount").Value.ToString), "###0.00")
                    End If
                    If Not IsDBNull(rsTemp.Fields("AdvanceTaxOnAmount").Value) Then
                        frmAdvance.txtOnAmount.Text = Format(Val(rsTemp.Fields("AdvanceTaxOnAmount").Value.ToString), "###0.00")
                    End If
                    If Not IsDBNull(rsTemp.Fields("AdvanceTaxAmount").Value) Then
                        frmAdvance.txtTaxAmount.Text = Format(Val(rsTemp.Fields("AdvanceTaxAmount").Value.ToString), "###0.00")
                    End If
                    ' txtadvpmt shows the same AdvanceAmount value as txtAmount.
                    If Not IsDBNull(rsTemp.Fields("AdvanceAmount").Value) Then frmAdvance.txtadvpmt.Text = Format(Val(rsTemp.Fields("AdvanceAmount").Value.ToString), "###0.00")
                End If
            Else
                If OnlyShowAdv = 0 Then
                    ' No header matches the number, so the layout for the current type is applied
                    ' and the form is set up for a new entry.
                    SK_GetVchTypeDesign(SK_FrmMultiVoucher)
                    .Command3.Text = "&Accept"
                    .Command3.Enabled = False : .Command2.Enabled = False : .Command8.Enabled = False : .Command4.Enabled = False
                End If
            End If
            ' The header recordset is closed before a new Recordset object is opened for the
            ' detail rows.
            rsTemp.Close()
            rscount = 0
            If OnlyShowAdv = 0 Then
                ' Text14 selects which detail rows are loaded: 1 loads CR rows only, 2 loads DR
                ' rows only, and 3 loads all rows. Any other value opens no query, leaves rscount
                ' at 0 and adds nothing to the grid.
                If CDbl(.Text14.Text) = 1 Then
                    If Not rsTemp Is Nothing Then
                        If rsTemp.State = ADODB.ObjectStateEnum.adStateOpen Then
                            rsTemp.Close()
                        End If
                    End If
                    rsTemp = New ADODB.Recordset
                    sqlstr = ""
                    ' Mno and acctype are trimmed on the database side, so values stored with
                    ' padding still match.
                    sqlstr = "Select * From Mjournaldetail Where ltrim(rtrim(Mno)) = '" & .Text1.Text.Trim.Replace("'", "''") & "' And ltrim(rtrim(acctype)) = 'CR'"
                    rsTemp.Open(sqlstr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                    rscount = rsTemp.RecordCount
                ElseIf CDbl(.Text14.Text) = 2 Then
                    If Not rsTemp Is Nothing Then
                        If rsTemp.State = ADODB.ObjectStateEnum.adStateOpen Then
                            rsTemp.Close()
                        End If
                    End If
                    rsTemp = New ADODB.Recordset
                    sqlstr = ""
                    sqlstr = "Select * From Mjournaldetail Where ltrim(rtrim(Mno)) = '" & .Text1.Text.Trim.Replace("'", "''") & "' And ltrim(rtrim(acctype)) = 'DR'"
                    rsTemp.Open(sqlstr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                    rscount = rsTemp.RecordCount
                ElseIf CDbl(.Text14.Text) = 3 Then
                    If Not rsTemp Is Nothing Then
                        If rsTemp.State = ADODB.ObjectStateEnum.adStateOpen Then
                            rsTemp.Close()
                        End If
                    End If
                    rsTemp = New ADODB.Recordset
                    sqlstr = ""
                    sqlstr = "Select * From Mjournaldetail Where ltrim(rtrim(Mno)) = '" & .Text1.Text.Trim.Replace("'", "''") & "' "
                    rsTemp.Open(sqlstr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                    rscount = rsTemp.RecordCount
                End If
                If rscount > 0 Then
                    While Not rsTemp.EOF
                        ' The new row index is the old row count. For example, a grid holding only
                        ' its header row has Rows = 1, so the record goes into row 1 and Rows
                        ' becomes 2.
                        i = .MSHFlexGrid1.Rows
                        .MSHFlexGrid1.Rows = i + 1
                        ' Type 3 uses a five-column layout: account type, party name, credit,
                        ' debit and party code. Types 1 and 2 use three columns: party name, a
                        ' single amount, and party code.
                        If CDbl(.Text14.Text) = 3 Then
                            .MSHFlexGrid1.TextMatrix(i, 0) = rsTemp.Fields("Acctype").Value
                            .MSHFlexGrid1.TextMatrix(i, 1) = SK_CodeStr("Pname", "Pcode", rsTemp.Fields("Pcode").Value, "Party", G_Con)
                            .MSHFlexGrid1.TextMatrix(i, 2) = Format(Val(rsTemp.Fields("Cramount").Value.ToString), "########0.00")
                            .MSHFlexGrid1.TextMatrix(i, 3) = Format(Val(rsTemp.Fields("Dramount").Value.ToString), "########0.00")
                            .MSHFlexGrid1.TextMatrix(i, 4) = rsTemp.Fields("Pcode").Value
                            ' Label18 counts rows, Label20 sums credits and Label22 sums debits.
                            ' All three add onto their current values, so rows loaded here extend
                            ' whatever totals were already shown.
                            .Label18.Text = Val(.Label18.Text) + 1
                            .Label20.Text = Val(.Label20.Text) + Val(.MSHFlexGrid1.TextMatrix(i, 2))
                            .Label20.Text = Format(Val(.Label20.Text), "########0.00")
                            .Label22.Text = Val(.Label22.Text) + Val(.MSHFlexGrid1.TextMatrix(i, 3))
                            .Label22.Text = Format(Val(.Label22.Text), "########0.00")
                            ' Command3 is enabled only while credits equal debits. For example,
                            ' after a CR row of 500 alone the totals are 500.00 against 0.00 and
                            ' the button is disabled. After a matching DR row of 500 the totals
                            ' balance at 500.00 and it is enabled again.
                            If Val(.Label20.Text) = Val(.Label22.Text) Then
                                .Command3.Enabled = True
                            Else
                                .Command3.Enabled = False
                            End If
                        Else
                            ' SK_CodeStr turns the stored Pcode into the Party name for display.
                            ' The raw code is kept in the last column.
                            .MSHFlexGrid1.TextMatrix(i, 0) = SK_CodeStr("Pname", "Pcode", rsTemp.Fields("Pcode").Value, "Party", G_Con)
                            If CDbl(.Text14.Text) = 1 Then
                                .MSHFlexGrid1.TextMatrix(i, 1) = Format(Val(rsTemp.Fields("Cramount").Value.ToString), "########0.00")
                            ElseIf CDbl(.Text14.Text) = 2 Then
                                .MSHFlexGrid1.TextMatrix(i, 1) = Format(Val(rsTemp.Fields("Dramount").Value.ToString), "########0.00")
                            End If
                            .MSHFlexGrid1.TextMatrix(i, 2) = rsTemp.Fields("Pcode").Value
                            .Label18.Text = Val(.Label18.Text) + 1
                            ' For types 1 and 2, the single amount column is summed into Label22
                            ' whether it holds credits or debits, and Command3 is not rechecked
                            ' here.
                            .Label22.Text = Val(.Label22.Text) + Val(.MSHFlexGrid1.TextMatrix(i, 1))
                            .Label22.Text = Format(Val(.Label22.Text), "########0.00")
                        End If
                        rsTemp.MoveNext()
                    End While
                    ' Row 0 is made fixed only once at least one data row exists.
                    If .MSHFlexGrid1.Rows > 1 Then .MSHFlexGrid1.FixedRows = 1
                End If
            End If
            ' This closes whichever recordset is still open, since a detail query may have opened
            ' a new one after the header was closed.
            If Not rsTemp Is Nothing Then
                If rsTemp.State = ADODB.ObjectStateEnum.adStateOpen Then
                    rsTemp.Close()
                End If
            End If
        End With
        ' The locals are reset and the recordset references are released once the recordsets have
        ' been closed.
        i = 0
        rscount = 0
        rsTemp = Nothing
        statecnt = 0
        statesrs = Nothing
        sqlstr = Nothing
        sqlstatestr = Nothing
        prodsqlstr = Nothing
    End Sub
End Module
