' Saves one voucher from the voucher form into the DAO tables held on pms, as the header row in
' mytable11, account lines in Mytable13, party balances in Mytable3, bill adjustments in
' Mytable335, and extra rows in voucherrevchargedetail and advancetax. The caption of Command1
' picks the mode: "&Modify" seeks the existing header, opens it for edit, and first undoes the old
' detail lines, while "&Accept" starts a new header row. The header fields are then filled from
' frmVhr, the reverse-charge form and the advance form, and the header is committed. Only after
' that are the grid lines reposted to the parties and the bill adjustments written. The shared
' table objects on pms and their current indexes carry state between these steps.
Option Strict Off
Option Explicit On
Imports DateFormatDll
Partial Module P_ModVoucher
    Public Sub VoucherAdd(ByRef frmVhr As Object, ByRef frmAdvance As frmMoneyDetail, ByRef pmsFrmRevChargeVHR As pmsFrmRevChargeVhrObjJK)
        ' With Resume Next, any statement that raises an error is skipped and the routine carries
        ' on, so a failed Seek, field write or Update does not stop the remaining steps.
        On Error Resume Next
        Dim adii, adjla, retrunstatus, adjl, i As Integer
        Dim adj As Object
        Dim mopno As String = String.Empty
        Dim mop As Object
        Dim k As Integer
        Dim mno As String = String.Empty, mno1 As String = String.Empty, mno2 As String = String.Empty
        Dim mrs As Microsoft.Office.Interop.Access.Dao.Recordset
        ' Sets the indexes the later Seek calls rely on: voucher number for the header, "party1"
        ' for numeric party codes and "voucherdetail1" for detail lines; Mytable3 ends on "party1"
        ' here.
        pms.mytable11.Index = "voucher1"
        pms.Mytable.Index = "purchase1"
        pms.Mytable3.Index = "party2"
        pms.Mytable3.Index = "party1"
        pms.Mytable13.Index = "voucherdetail1"
        ' The button caption decides between editing an existing voucher and adding a new one; the
        ' text must match exactly, including the ampersand.
        If frmVhr.Command1.Text = "&Modify" Then
            mno = frmVhr.Text1.Text

            pms.mytable11.Index = "voucher1"
            pms.mytable11.Seek("=", mno)

            If pms.mytable11.NoMatch = True Then
                MsgBox("No. Not Found")
                Exit Sub
            Else

                ' The header stays in edit mode through all the field assignments below until
                ' Update commits it.
                pms.mytable11.Edit()
            End If



            ' Loads every existing detail line of this voucher so its amounts can be taken back
            ' out of the party balances before the lines are rewritten from the grid.
            mrs = pms.Db.OpenRecordset("select voucherdetail.* from voucherdetail where mno ='" & Replace(LTrim(RTrim(mno)), "'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            k = 0
            If mrs.RecordCount > 0 Then
                mrs.MoveFirst()
                Do While Not mrs.EOF
                    mop = Val(mrs.Fields("pcode").Value.ToString)
                    pms.Mytable3.Index = "party1"
                    pms.Mytable3.Seek("=", Val(mop))
                    If pms.Mytable3.NoMatch = False Then
                        pms.Mytable3.Edit()
                        ' This reverses the old posting so the re-posting below does not count it
                        ' twice. For example, a party debit of 500 with an old line of 200 drops
                        ' to 300, and a new grid debit of 250 then brings it to 550.
                        pms.Mytable3.Fields("debit").Value = Val(pms.Mytable3.Fields("debit").Value.ToString) - Val(mrs.Fields("dramount").Value.ToString)
                        pms.Mytable3.Fields("credit").Value = Val(pms.Mytable3.Fields("credit").Value.ToString) - Val(mrs.Fields("cramount").Value.ToString)
                        pms.Mytable3.Update()
                    End If
                    ' The voucherheadadj rows for this voucher number are reopened and all deleted
                    ' on each pass of the detail loop.
                    pms.mytempadj = pms.Db.OpenRecordset("select voucherheadadj.* from voucherheadadj where mno ='" & Replace(LTrim(mno), "'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If pms.mytempadj.RecordCount > 0 Then
                        pms.mytempadj.MoveFirst()
                        Do While Not pms.mytempadj.EOF
                            pms.mytempadj.Delete()
                            pms.mytempadj.MoveNext()
                        Loop
                    End If
                    ' Each old detail line is deleted after its amounts are reversed; the new
                    ' lines are added again from MSHFlexGrid1 further down.
                    mrs.Delete()
                    mrs.MoveNext()
                Loop
            End If
        ElseIf frmVhr.Command1.Text = "&Accept" Then
            If pms.mytable11.RecordCount > 0 Then
                pms.mytable11.MoveLast()
            End If
            ' A new header row starts in add mode and receives the trimmed voucher number as its
            ' key; mno keeps the same value for the child rows.
            pms.mytable11.AddNew()
            pms.mytable11.Fields("mno").Value = LTrim(RTrim(frmVhr.Text1.Text))
            mno = LTrim(RTrim(frmVhr.Text1.Text))
        End If
        ' A blank masked date is stored as Nothing rather than converted, because CDate of an
        ' empty mask would fail.
        If IsMaskDateBlank(frmVhr.Text2) = True Then
            pms.mytable11.Fields("mdate").Value = Nothing
        Else
            pms.mytable11.Fields("mdate").Value = CDate(frmVhr.Text2.Text)
        End If
        pms.mytable11.Fields("numberd").Value = Val(frmVhr.Text10.Text)
        ' Maps the payment mode text, ignoring case and surrounding spaces: CASH to C, CHEQUE to
        ' H, D.DRAFT to D, ECS to E and CARD to R. Any other text leaves mopno at its initial
        ' value.
        If UCase(LTrim(RTrim(frmVhr.Combo1.Text))) = "CASH" Then
            mopno = "C"
        ElseIf UCase(LTrim(RTrim(frmVhr.Combo1.Text))) = "CHEQUE" Then
            mopno = "H"
        ElseIf UCase(LTrim(RTrim(frmVhr.Combo1.Text))) = "D.DRAFT" Then
            mopno = "D"
        ElseIf UCase(LTrim(RTrim(frmVhr.Combo1.Text))) = "ECS" Then
            mopno = "E"
        ElseIf UCase(LTrim(RTrim(frmVhr.Combo1.Text))) = "CARD" Then
            mopno = "R"
        End If
        pms.mytable11.Fields("mop").Value = mopno
        ' Instrument number, dates, payee and bank are written only for the non-cash modes; a cash
        ' voucher leaves these fields as they were.
        If mopno = "H" Or mopno = "D" Or mopno = "E" Or mopno = "R" Then
            pms.mytable11.Fields("mopno").Value = frmVhr.Text11.Text
            If IsMaskDateBlank(frmVhr.Text12) = True Then
                pms.mytable11.Fields("mopdate").Value = Nothing
            Else
                pms.mytable11.Fields("mopdate").Value = CDate(frmVhr.Text12.Text)
            End If
            If IsMaskDateBlank(frmVhr.Text20) = True Then
                pms.mytable11.Fields("cleardate").Value = Nothing
            Else
                pms.mytable11.Fields("cleardate").Value = CDate(frmVhr.Text20.Text)
            End If
            pms.mytable11.Fields("moppay").Value = frmVhr.Text14.Text
            pms.mytable11.Fields("mopbank").Value = frmVhr.Text13.Text
        End If
        pms.mytable11.Fields("noofitem").Value = Val(frmVhr.Text7.Text)
        pms.mytable11.Fields("narration").Value = frmVhr.Text15.Text
        ' The expense radio button marks the voucher state as 2; every other voucher gets 1.
        If frmVhr.Raddexpense.Checked = True Then
            pms.mytable11.Fields("voucherstate").Value = 2
        Else
            pms.mytable11.Fields("voucherstate").Value = 1
        End If
        ' Reverse charge counts only when the voucher is an expense and the reverse-charge form
        ' has it ticked; the same condition drives the next two blocks.
        If frmVhr.Raddexpense.Checked = True And pmsFrmRevChargeVHR.rcmapplicable.Checked = True Then
            pms.mytable11.Fields("ReverseChargeBasis").Value = 1
        Else
            pms.mytable11.Fields("ReverseChargeBasis").Value = 0
        End If
        If frmVhr.Raddexpense.Checked = True And pmsFrmRevChargeVHR.rcmapplicable.Checked = True Then
            '-------------------Reverse Charge Amount
            pms.mytable11.Fields("ReverseChargeBasisamount").Value = Val(frmVhr.txtReverseBasisGross.Text)
        Else
            pms.mytable11.Fields("ReverseChargeBasisamount").Value = 0
        End If

        If frmVhr.Raddexpense.Checked = True And pmsFrmRevChargeVHR.rcmapplicable.Checked = True Then
            ' Format returns text with two decimals, so Val("12.5") is stored as "12.50". Blank
            ' labels give 0 and so "0.00".
            pms.mytable11.Fields("RevTotalAmt").Value = Format(Val(pmsFrmRevChargeVHR.lbltotAmt.Text), "########0.00")
            pms.mytable11.Fields("Revprodtax").Value = Format(Val(pmsFrmRevChargeVHR.lbltaxamt.Text), "########0.00")
            pms.mytable11.Fields("revroundedoff").Value = Format(Val(pmsFrmRevChargeVHR.lblroundedoff.Text), "########0.00")
            pms.mytable11.Fields("Revproddis").Value = Format(Val(pmsFrmRevChargeVHR.lblproddisc.Text), "########0.00")
            pms.mytable11.Fields("RevonAmt").Value = Format(Val(pmsFrmRevChargeVHR.lbonamt.Text), "########0.00")
            ' In the reverse-charge case this overwrites the amount written a few lines above from
            ' txtReverseBasisGross with the gross label of the reverse-charge form.
            pms.mytable11.Fields("ReverseChargeBasisAmount").Value = Format(Val(pmsFrmRevChargeVHR.lblGross.Text), "########0.00")

            '-----------------------------------------Amount Total With Reverse Charge
            '-------------------Taxable Amount
            pms.mytable11.Fields("TotalAmt").Value = Format(Val(pmsFrmRevChargeVHR.lbqltotAmt.Text), "########0.00")
            '----------------------------------------------------------------discount samount
            pms.mytable11.Fields("Proddis").Value = Format(Val(pmsFrmRevChargeVHR.lbqproddisc.Text), "########0.00")
            pms.mytable11.Fields("Roundedoff").Value = Format(Val(pmsFrmRevChargeVHR.lbqroundedoff.Text), "########0.00")
            '--------------------------------------------------------------qty total amount with discount amount
            pms.mytable11.Fields("Vamt").Value = Format(Val(pmsFrmRevChargeVHR.lbvoucheramt.Text), "########0.00")
        ElseIf frmVhr.Raddexpense.Checked = True Then
            '-----------------------------------------Amount Total With Reverse Charge
            '-------------------Taxable Amount
            pms.mytable11.Fields("TotalAmt").Value = Format(Val(pmsFrmRevChargeVHR.lbqltotAmt.Text), "########0.00")
            '----------------------------------------------------------------discount samount
            pms.mytable11.Fields("Proddis").Value = Format(Val(pmsFrmRevChargeVHR.lbqproddisc.Text), "########0.00")
            pms.mytable11.Fields("Roundedoff").Value = Format(Val(pmsFrmRevChargeVHR.lbqroundedoff.Text), "########0.00")
            '--------------------------------------------------------------qty total amount with discount amount
            pms.mytable11.Fields("Vamt").Value = Format(Val(pmsFrmRevChargeVHR.lbvoucheramt.Text), "########0.00")
        Else
            ' A voucher that is not an expense has all its reverse-charge and total amounts
            ' zeroed, so a modified voucher does not keep old figures.
            pms.mytable11.Fields("RevTotalAmt").Value = 0
            pms.mytable11.Fields("Revprodtax").Value = 0
            pms.mytable11.Fields("revroundedoff").Value = 0
            pms.mytable11.Fields("Revproddis").Value = 0
            pms.mytable11.Fields("ReverseChargeBasisAmount").Value = 0
            pms.mytable11.Fields("RevonAmt").Value = 0
            pms.mytable11.Fields("TotalAmt").Value = 0
            pms.mytable11.Fields("Proddis").Value = 0
            pms.mytable11.Fields("Roundedoff").Value = 0
            pms.mytable11.Fields("Vamt").Value = 0
        End If
        ' Called while the header is still open for add or edit, before the reverse-charge rows
        ' are rewritten.
        rKChkExistingVCHRCM()
        Dim SelQStr As String = String.Empty
        Dim UIDNO As String = String.Empty
        Dim SeriesName As String = String.Empty
        Dim CSNO As String = String.Empty
        Dim lMaxUID As Integer
        Dim lRows As Integer
        Dim mrs0 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim mrs1 As Microsoft.Office.Interop.Access.Dao.Recordset
        If frmVhr.Raddexpense.Checked = True Then
            'VRCM
            With pmsFrmRevChargeVHR
                ' Rows are rewritten only when the reverse-charge form reports status 1; otherwise
                ' the existing voucherrevchargedetail rows for this voucher stay as they are.
                If .Lblstatus.Text = 1 Then 'new
                    'generating UID No
                    SelQStr = ""
                    SeriesName = "VRCM"
                    ' An identifier already shown on the form is reused; only when the label is
                    ' empty is a new one generated.
                    If .Label24.Text <> "" Then
                        UIDNO = .Label24.Text
                    Else
                        ' Takes the largest numeric CSNO, or UIDNO where CSNO is null, across the
                        ' table. If that maximum is 41, the new identifier becomes "VRCM42"; with
                        ' no numeric rows it becomes "VRCM1".
                        SelQStr = "select max(val(iif(CSNO is null,iif(UIDNO is null,0,UIDNO),CSNO))) as tot from voucherrevchargedetail where isnumeric(CSNO)=true Or isnumeric(UIDNO)=true"
                        mrs0 = pms.Db.OpenRecordset(SelQStr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If Not IsDBNull(mrs0.Fields("tot").Value) Then
                            UIDNO = SeriesName & (mrs0.Fields("tot").Value + 1)
                        Else
                            UIDNO = SeriesName & 1
                        End If
                        mrs0.Close()
                    End If
                    lMaxUID = 0
                    ' Old reverse-charge rows for this voucher are deleted first, so the recordset
                    ' opened next is empty and is used only to add the rows from the grid.
                    SelQStr = "delete * from voucherrevchargedetail Where sno = '" & Replace(mno, "'", "''") & "' and invtype='VHR'"
                    pms.Db.Execute(SelQStr)
                    SelQStr = "select * from voucherrevchargedetail where sno='" & Replace(mno, "'", "''") & "' and invtype='VHR'"
                    mrs1 = pms.Db.OpenRecordset(SelQStr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    lRows = .RkFlexGrid.Rows - 1
                    For i = 1 To lRows
                        ' Only grid rows with a value in column 12 are saved, so blank rows in
                        ' RkFlexGrid are skipped.
                        If .RkFlexGrid.TextMatrix(i, 12) <> "" Then
                            mrs1.AddNew()
                            mrs1.Fields("sno").Value = mno
                            If IsMaskDateBlank(frmVhr.Text2) = True Then
                                mrs1.Fields("Revdate").Value = Nothing
                            Else
                                mrs1.Fields("Revdate").Value = CDate(frmVhr.Text2.Text)
                            End If
                            mrs1.Fields("invtype").Value = Trim(.RkFlexGrid.TextMatrix(i, 13))
                            mrs1.Fields("pno1").Value = Val(.RkFlexGrid.TextMatrix(i, 12))
                            mrs1.Fields("taxplan").Value = Trim(.RkFlexGrid.TextMatrix(i, 7))
                            mrs1.Fields("taxamt").Value = Val(.RkFlexGrid.TextMatrix(i, 10))
                            mrs1.Fields("batchno").Value = Trim(.RkFlexGrid.TextMatrix(i, 1))
                            mrs1.Fields("quantity").Value = Val(.RkFlexGrid.TextMatrix(i, 4))
                            mrs1.Fields("freequantity").Value = Val(.RkFlexGrid.TextMatrix(i, 5))
                            mrs1.Fields("purchaserate").Value = Val(.RkFlexGrid.TextMatrix(i, 3))
                            ' The grid row number is kept as the product position, so the saved
                            ' rows keep the order of the grid.
                            mrs1.Fields("ProductPos").Value = i
                            mrs1.Fields("ProdPack").Value = Trim(.RkFlexGrid.TextMatrix(i, 2))
                            mrs1.Fields("discountper").Value = Val(.RkFlexGrid.TextMatrix(i, 6))
                            mrs1.Fields("scheme").Value = Trim(.RkFlexGrid.TextMatrix(i, 8))
                            mrs1.Fields("total").Value = Val(.RkFlexGrid.TextMatrix(i, 11))
                            mrs1.Fields("discountamount").Value = Val(.RkFlexGrid.TextMatrix(i, 9))

                            mrs1.Fields("mrp").Value = Val(.RkFlexGrid.TextMatrix(i, 14))
                            mrs1.Fields("gstProdCategory").Value = Val(.RkFlexGrid.TextMatrix(i, 16))
                            mrs1.Fields("onamt").Value = Val(.RkFlexGrid.TextMatrix(i, 17))
                            mrs1.Fields("UIDNO").Value = UIDNO
                            mrs1.Fields("UID").Value = UIDNO
                            mrs1.Fields("SeriesName").Value = SeriesName
                            ' Takes the number back out of the identifier after the series prefix:
                            ' "VRCM42" with the four-letter series gives CSNO 42, the value the
                            ' maximum query above reads next time.
                            mrs1.Fields("CSNO").Value = Val(Mid(LTrim(RTrim(UIDNO)), Len(Trim(SeriesName)) + 1))
                            mrs1.Update(1, 0)
                        End If
                    Next i
                    mrs1.Close()
                End If
            End With
        Else
            ' Vouchers that are not expenses lose any reverse-charge rows stored under their
            ' number.
            SelQStr = "delete * from voucherrevchargedetail Where sno = '" & Replace(mno, "'", "''") & "' and invtype='VHR'"
            pms.Db.Execute(SelQStr)
        End If
        'counting item in purchase billvoucher
        If frmVhr.List1.Items.Count > 0 Then
            ' Flags whether the voucher has any bill-adjustment entries in List1.
            pms.mytable11.Fields("headqtradj").Value = True
        Else
            pms.mytable11.Fields("headqtradj").Value = False
        End If

        If frmVhr.ChkCreditinput.Checked = True Then
            pms.mytable11.Fields("CreditInput").Value = 1
        Else
            pms.mytable11.Fields("CreditInput").Value = 0
        End If

        ' The advance fields are first reset to empty and zero values, so a voucher that no longer
        ' has an advance payment does not keep the old values. They are filled in only when the
        ' box is ticked and the tax amount is above zero.
        If pmsGSTActive = True Then
            pms.mytable11.Fields("isAdvancePayment").Value = 0
            pms.mytable11.Fields("isInterState").Value = 0
            pms.mytable11.Fields("PlaceOfSupply").Value = ""
            pms.mytable11.Fields("StateOfSupply").Value = ""

            pms.mytable11.Fields("ProductCode").Value = 0
            pms.mytable11.Fields("ProductDescription").Value = ""
            pms.mytable11.Fields("TaxPlanAdvance").Value = ""

            pms.mytable11.Fields("AdvanceAmount").Value = 0
            pms.mytable11.Fields("AdvanceTaxOnAmount").Value = 0
            pms.mytable11.Fields("AdvanceTaxAmount").Value = 0

            If frmVhr.cbAdvancePayment.Checked = True And Val(frmAdvance.txtTaxAmount.Text) > 0 Then
                pms.mytable11.Fields("isAdvancePayment").Value = 1
                ' Place and state of supply are stored only for inter-state advances; intra-state
                ' ones keep the empty values set above.
                If frmAdvance.cbInterState.Checked = True Then
                    pms.mytable11.Fields("isInterState").Value = 1
                    pms.mytable11.Fields("PlaceOfSupply").Value = frmAdvance.txtPlaceOfSupply.Text
                    pms.mytable11.Fields("StateOfSupply").Value = frmAdvance.txtSupplyStateCode.Text
                Else
                    pms.mytable11.Fields("isInterState").Value = 0
                End If

                pms.mytable11.Fields("ProductCode").Value = frmAdvance.txtProductCode.Text
                pms.mytable11.Fields("ProductDescription").Value = frmAdvance.txtProductDesc.Text
                pms.mytable11.Fields("TaxPlanAdvance").Value = frmAdvance.txtTaxPlan.Text

                pms.mytable11.Fields("AdvanceAmount").Value = Format(Val(frmAdvance.txtAmount.Text), "###0.00")
                pms.mytable11.Fields("AdvanceTaxOnAmount").Value = Format(Val(frmAdvance.txtOnAmount.Text), "###0.00")
                pms.mytable11.Fields("AdvanceTaxAmount").Value = Format(Val(frmAdvance.txtTaxAmount.Text), "###0.00")

            End If

            ' The advancetax rows for this voucher are always deleted and then rebuilt from the
            ' tax details label, so a modify replaces them rather than adding to them.
            pms.Db.Execute("Delete * from advancetax where invtype='VHR' AND MNO='" & Replace(mno, "'", "''") & "'")
            If frmVhr.cbAdvancePayment.Checked = True And Val(frmAdvance.txtTaxAmount.Text) > 0 Then
                If frmAdvance.lblTaxDetails.Text <> "" Then
                    ' Rows are separated by "|PMS|" and fields by ";", read in the order account,
                    ' percent, on-amount and tax amount. A label holding two such rows inserts two
                    ' advancetax rows.
                    Dim aRows() As String = Split(frmAdvance.lblTaxDetails.Text, "|PMS|")
                    Dim xlr As Integer = LBound(aRows)
                    Dim xur As Integer = UBound(aRows)
                    Dim ixr As Integer
                    Dim abc() As String
                    For ixr = xlr To xur
                        abc = Split(aRows(ixr), ";")
                        Dim sQry As String = String.Empty
                        sQry = "insert into advancetax (invtype,mno,AccountNo,TaxPercent,OnAmount,TaxAmount)" &
                                            "values('VHR','" & Replace(mno, "'", "''") & "'," &
                                    Val(abc(0)) & "," &
                                    Format(Val(abc(1)), "###0.00") & "," &
                                    Format(Val(abc(2)), "###0.00") & "," &
                                    Format(Val(abc(3)), "###0.00") & ")"
                        pms.Db.Execute(sQry)
                    Next ixr
                End If

            End If


        End If
        ' Commits the header, whether it was opened by Edit or AddNew. The detail and adjustment
        ' rows are written only after this.
        pms.mytable11.Update()
        ' mno1 is a string, so the line counter is stored as "1", "2" and so on in field mno2.
        mno1 = 1
        Dim aIndx As Integer
        ' Grid column 1 holds the key looked up through the "party2" index, which differs from the
        ' numeric code that "party1" uses.
        pms.Mytable3.Index = "party2"
        ' Every grid row from 0 to the last is posted. Column 0 is the account type, 2 is the
        ' debit and 3 is the credit.
        For adii = 0 To frmVhr.MSHFlexGrid1.Rows - 1
            pms.Mytable13.AddNew()
            pms.Mytable13.Fields("mno").Value = mno
            pms.Mytable13.Fields("mno2").Value = mno1
            If IsMaskDateBlank(frmVhr.Text2) = True Then
                pms.Mytable13.Fields("mdate").Value = Nothing
            Else
                pms.Mytable13.Fields("mdate").Value = CDate(frmVhr.Text2.Text)
            End If
            pms.Mytable13.Fields("acctype").Value = LTrim(RTrim(CStr(frmVhr.MSHFlexGrid1.TextMatrix(adii, 0))))
            pms.Mytable3.Seek("=", LTrim(RTrim(CStr(frmVhr.MSHFlexGrid1.TextMatrix(adii, 1)))))

            ' When the party is not found, the detail line is still added, but without a party
            ' code or amounts, and no balance changes.
            If pms.Mytable3.NoMatch = False Then
                pms.Mytable13.Fields("pcode").Value = Val(pms.Mytable3.Fields("pcode").Value)
                pms.Mytable13.Fields("dramount").Value = Val(frmVhr.MSHFlexGrid1.TextMatrix(adii, 2))
                pms.Mytable13.Fields("cramount").Value = Val(frmVhr.MSHFlexGrid1.TextMatrix(adii, 3))

                pms.Mytable3.Edit()
                ' Adds the new line's debit and credit to the party totals, the mirror of the
                ' subtraction made in the modify branch.
                pms.Mytable3.Fields("debit").Value = Val(pms.Mytable3.Fields("debit").Value.ToString) + Val(frmVhr.MSHFlexGrid1.TextMatrix(adii, 2))
                pms.Mytable3.Fields("credit").Value = Val(pms.Mytable3.Fields("credit").Value.ToString) + Val(frmVhr.MSHFlexGrid1.TextMatrix(adii, 3))
                pms.Mytable3.Update()
            End If
            pms.Mytable13.Update()
            mno1 = mno1 + 1
        Next adii
        'adjusting of  bill reference
        pms.Mytable3.Index = "party1"
        adii = 1
        adjla = frmVhr.List1.Items.Count()

        ' List1 and List2 run in parallel, so selecting the same index in both lets Cutting read
        ' the List1 entry and List2.Text give the matching head percentage.
        For adjl = 1 To adjla
            pms.Mytable335.AddNew()

            frmVhr.List1.SelectedIndex = adjl - 1
            frmVhr.List2.SelectedIndex = adjl - 1
            pms.Mytable335.Fields("mno").Value = mno
            adj = Cutting(frmVhr.List1)
            pms.Mytable335.Fields("districtno").Value = Val(adj)
            pms.Mytable335.Fields("headper").Value = Val(frmVhr.List2.Text)
            pms.Mytable335.Update()

        Next
        ' The saved bill adjustments for this voucher are passed on with the "&MODIFY" flag
        ' whichever mode was used above.
        Sk_SaveBillAdjDetailDAO(LTrim(RTrim((mno))), _
                      frmVhr.LabelAdj, _
                      SK_ModAdjustBill.ADJ_TYPE.ADJ_VHR, _
                      pms.Db, "&MODIFY")


        ' Resets every local to Nothing before the routine ends.
        adii = Nothing
        adjla = Nothing
        retrunstatus = Nothing
        adjl = Nothing
        adj = Nothing
        i = Nothing
        k = Nothing
        mopno = Nothing
        mop = Nothing
        mno = Nothing
        mno1 = Nothing
        mno2 = Nothing
        mrs = Nothing
    End Sub
End Module
