' Loads an existing accounting voucher into the voucher form, or switches the form to new-entry
' mode when the voucher number is not found. It seeks the voucher head by number, fills the header
' controls and the debit/credit grid from the detail lines, and fills the reverse-charge form's
' item grid and totals. It also shows bill adjustments and district allocations, and on GST setups
' refreshes the advance-payment form. It shares state with the rest of the module through the
' `pms` tables and database: the current record of `pms.mytable11` supplies every head field read
' below.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop.Access.Dao

Partial Module P_ModVoucher

#Region "Read Voucher File"

    '''<summary>
    ''' Fetch Record from Table and Display Values from Main+Detail Table
    ''' (VoucherHead Table, VoucherDetail Table)
    '''</summary>
    '''<remarks></remarks>
    Public Sub VoucherRecordRead(ByRef frmVhr As Form7JK, ByRef P_Mno As Object, ByRef frmAdvance As frmMoneyDetail, ByRef pmsFrmRevChargeVHR As pmsFrmRevChargeVhrObjJK, Optional ByRef OnlyShowAdv As Object = 0)
        ' Any failing statement is skipped and the next one runs. For example, assigning a null
        ' field to a control's Text fails, and that control keeps whatever it held before.
        On Error Resume Next
        '----------------------------------------------------
        'OnlyShowAdv : Remains -> 0 (by Default value)
        '            1 -> If no Need to Reset ListView 
        '----------------------------------------------------
        Dim NewMNo As String
        Dim I, J As Integer
        Dim HeadPer As Object
        Dim OurDistName As String = String.Empty
        Dim Rs1 As Recordset
        Dim Count1 As Integer
        Dim AccountCode As Object
        Dim MDRamt, MCRamt, AdjTotal, AdjCount As Double
        Dim MONo As Object

        '-----------------------------
        Dim MDRcount As Integer
        Dim MopVal As String = String.Empty
        '-----------------------------
        NewMNo = P_Mno
        ' When OnlyShowAdv is 0, the grid is cleared and the whole head/detail display below runs.
        ' When it is 1, only the GST advance section (the `pmsGSTActive` block) and the
        ' reverse-charge reset in the not-found branch take effect.
        If OnlyShowAdv = 0 Then
            frmVhr.MSHFlexGrid1.ClearStructure() 'FlexGrid Cleared (Remove All Rows)
        End If

        ' Command9.Tag starts at "0". The credit-input and advance-payment checks further down set
        ' it to "1" or back to "0".
        frmVhr.Command9.Tag = "0"

        '-- Setting Current On Tables Associated with this Module Throught Indexing variables.
        pms.Mytable3.Index = "party1" 'In Order to read Account Head Name from Party File
        ' DAO Seek works on the recordset's current index, so each table's index must be set
        ' before any Seek on it. `mytable11` is seeked by voucher number, `Mytable3` by party code
        ' and `Mytable52` by district number.
        pms.mytable11.Index = "voucher1" 'In Order to read/write Accounting Voucher Head Entries
        pms.Mytable13.Index = "voucherdetail1" 'In Order to read/write Accounting Voucher Detail Entries
        pms.Mytable20.Index = "groupaccount1" 'In Order to read Group File
        pms.Mytable52.Index = "district1" 'In Order to read Dist File

        'Passing Next Records for Table
        'Param1-> Option for Seek'"="
        'Param2-> Seek Key of the index
        pms.mytable11.Seek("=", NewMNo)
        Count1 = pms.mytable11.RecordCount

        Dim MstrSNo As Integer, MstrQuery As String = String.Empty, MstrSGrid As String = String.Empty, MstrRTsNo As String = String.Empty
        Dim MitemCountS As Integer, MstrSrNo As String = String.Empty
        If Not pms.mytable11.NoMatch Then


            If OnlyShowAdv = 0 Then
                ' Menu7 is set to 8012 here and to 8011 in the not-found branch, so the two modes
                ' leave different values in it.
                pms.Menu7 = 8012
                frmVhr.Text = "Voucher Edit"
                frmVhr.Command1.Text = "&Modify"

                frmVhr.Command3.Visible = True
                frmVhr.Command3.Text = "Modify &Print"
                frmVhr.Command7.Enabled = True
                frmVhr.Command8.Enabled = True

                Dim mstr As String = String.Empty
                ' Single quotes in the voucher number are doubled so they stay inside the SQL
                ' string literal. The number is also trimmed on both sides, unlike the later
                ' adjustment query, which only trims the left.
                mstr = "select * from voucherdetail where voucherdetail.mno ='" & Replace(LTrim(RTrim(NewMNo)), "'", "''") & "'"
                Rs1 = pms.Db.OpenRecordset(mstr, RecordsetTypeEnum.dbOpenDynaset)
                J = 0
                ' A DAO dynaset's RecordCount is only reliably non-zero when rows exist; it is not
                ' a full count until the last row is visited. The loop therefore walks every
                ' detail row to count them in J and sizes the grid to exactly that many rows.
                MDRcount = Rs1.RecordCount
                If MDRcount > 0 Then
                    Rs1.MoveFirst()
                    Do While Not Rs1.EOF
                        J = J + 1
                        Rs1.MoveNext()
                    Loop
                    frmVhr.MSHFlexGrid1.Rows = J
                End If
                ' The counting loop leaves Rs1 at EOF, so it is rewound here; the grid-fill loop
                ' further down reads from the first detail row.
                If Rs1.RecordCount > 0 Then Rs1.MoveFirst()

                ' A head date that is not a valid date, such as null, falls back to today's date
                ' so the masked date box always holds a dd/MM/yyyy value.
                If IsDate(pms.mytable11.Fields("mdate").Value) Then
                    frmVhr.Text2.Text = Format(CDate(pms.mytable11.Fields("mdate").Value), "dd/MM/yyyy")
                Else
                    frmVhr.Text2.Text = Format(Date.Now, "dd/MM/yyyy")
                End If
                frmVhr.Text10.Text = pms.mytable11.Fields("numberd").Value

                ' The one-letter MOP code maps to the combo text and is kept in MopVal. A code
                ' outside C, H, D, E and R leaves the combo unchanged and MopVal empty, so the
                ' instrument fields below are cleared as for cash.
                If pms.mytable11.Fields("MOP").Value = "C" Then
                    frmVhr.Combo1.Text = "Cash"
                    MopVal = "C"
                ElseIf pms.mytable11.Fields("MOP").Value = "H" Then
                    frmVhr.Combo1.Text = "Cheque"
                    MopVal = "H"
                ElseIf pms.mytable11.Fields("MOP").Value = "D" Then
                    frmVhr.Combo1.Text = "D.Draft"
                    MopVal = "D"
                ElseIf pms.mytable11.Fields("MOP").Value = "E" Then
                    frmVhr.Combo1.Text = "ECS"
                    MopVal = "E"
                ElseIf pms.mytable11.Fields("MOP").Value = "R" Then
                    frmVhr.Combo1.Text = "CARD"
                    MopVal = "R"
                End If
                ' Only non-cash modes (cheque, draft, ECS, card) carry an instrument number,
                ' instrument date, clearing date, payee and bank. Null dates are shown blank
                ' instead of being passed to CDate.
                If MopVal = "H" Or MopVal = "D" Or MopVal = "E" Or MopVal = "R" Then
                    frmVhr.Text11.Text = pms.mytable11.Fields("mopno").Value
                    If IsDBNull(pms.mytable11.Fields("mopdate").Value) Then
                        frmVhr.Text12.Text = ""
                    Else
                        frmVhr.Text12.Text = Format(CDate(pms.mytable11.Fields("mopdate").Value), "dd/MM/yyyy")
                    End If
                    If IsDBNull(pms.mytable11.Fields("cleardate").Value) Then
                        frmVhr.Text20.Text = ""
                    Else
                        frmVhr.Text20.Text = Format(CDate(pms.mytable11.Fields("cleardate").Value), "dd/MM/yyyy")
                    End If
                    frmVhr.Text14.Text = pms.mytable11.Fields("moppay").Value
                    frmVhr.Text13.Text = pms.mytable11.Fields("mopbank").Value
                Else
                    frmVhr.Text11.Text = ""
                    ' Each masked date box has its mask removed, its text emptied, and the
                    ' "##/##/####" mask put back. The box ends up blank but still accepts dates in
                    ' that pattern.
                    frmVhr.Text12.Mask = ""
                    frmVhr.Text12.Text = ""
                    frmVhr.Text12.Mask = "##/##/####"
                    frmVhr.Text20.Mask = ""
                    frmVhr.Text20.Text = ""
                    frmVhr.Text20.Mask = "##/##/####"
                    frmVhr.Text14.Text = ""
                    frmVhr.Text13.Text = ""

                End If

                ' `Val(...ToString)` turns a null field into 0, because DBNull's text is empty.
                ' Format "########0.00" always gives at least one integer digit and two decimals;
                ' for example, 1234.5 shows as 1234.50 and null shows as 0.00.
                pmsFrmRevChargeVHR.lbltotAmt.Text = Format(Val(pms.mytable11.Fields("RevTotalAmt").Value.ToString), "########0.00")
                pmsFrmRevChargeVHR.lbltaxamt.Text = Format(Val(pms.mytable11.Fields("Revprodtax").Value.ToString), "########0.00")
                pmsFrmRevChargeVHR.lblproddisc.Text = Format(Val(pms.mytable11.Fields("Revproddis").Value.ToString), "########0.00")
                ' Excise, discount-on, cash-discount, freight and other-adjustment labels are
                ' zeroed here; the same labels are hidden in the With block below, since vouchers
                ' do not use them.
                pmsFrmRevChargeVHR.lblexcisecs.Text = 0
                pmsFrmRevChargeVHR.lblproddisc.Text = 0
                pmsFrmRevChargeVHR.lbldiscounton.Text = 0
                pmsFrmRevChargeVHR.lbldiscpercent.Text = 0
                pmsFrmRevChargeVHR.lblcashdiscamt.Text = 0
                pmsFrmRevChargeVHR.lblroundedoff.Text = Format(Val(pms.mytable11.Fields("revroundedoff").Value.ToString), "########0.00")
                pmsFrmRevChargeVHR.lblotherAdj.Text = 0
                pmsFrmRevChargeVHR.lblfrieght.Text = 0


                ' A null ReverseChargeBasis means the voucher was saved without reverse-charge
                ' data: the gross box is hidden and the checkbox is left unchecked but editable.
                ' Otherwise the value 1 marks reverse charge as applicable.
                If IsDBNull(pms.mytable11.Fields("ReverseChargeBasis").Value) Then
                    frmVhr.txtReverseBasisGross.Text = ""
                    frmVhr.txtReverseBasisGross.Visible = False
                    pmsFrmRevChargeVHR.rcmapplicable.Checked = False
                    pmsFrmRevChargeVHR.rcmapplicable.Enabled = True
                Else
                    If pms.mytable11.Fields("ReverseChargeBasis").Value = 1 Then
                        pmsFrmRevChargeVHR.rcmapplicable.Checked = True
                    Else
                        pmsFrmRevChargeVHR.rcmapplicable.Checked = False
                    End If
                    ' `voucherstate` 2 selects Raddexpense and 1 selects Radpapur; a null state
                    ' defaults to Radpapur. The state is applied again after the reverse-charge
                    ' block and in the advance-payment section, and whichever runs last decides
                    ' the radio shown.
                    If IsDBNull(pms.mytable11.Fields("voucherstate").Value) = False Then
                        If pms.mytable11.Fields("voucherstate").Value = 2 Then
                            frmVhr.Raddexpense.Checked = True
                        ElseIf pms.mytable11.Fields("voucherstate").Value = 1 Then
                            frmVhr.Radpapur.Checked = True
                        End If
                    Else
                        frmVhr.Radpapur.Checked = True
                    End If
                    ' The basis gross, on-amount and tax boxes with their labels appear only for
                    ' reverse-charge vouchers; otherwise they are hidden and emptied so no stale
                    ' figures remain.
                    If pmsFrmRevChargeVHR.rcmapplicable.Checked Then
                        frmVhr.Label8.Visible = True
                        frmVhr.txtReverseBasisGross.Visible = True
                        frmVhr.txtReverseBasisGross.Text = Format(Val(pms.mytable11.Fields("ReverseChargeBasisamount").Value.ToString), "########0.00")
                        frmVhr.Label20.Visible = True
                        frmVhr.txtonamt.Visible = True
                        frmVhr.txtonamt.Text = Format(Val(pms.mytable11.Fields("RevOnAmt").Value.ToString), "########0.00")
                        frmVhr.Label21.Visible = True
                        frmVhr.Txttaxamt.Visible = True
                        frmVhr.Txttaxamt.Text = Format(Val(pms.mytable11.Fields("Revprodtax").Value.ToString), "########0.00")
                    Else
                        frmVhr.Label8.Visible = False
                        frmVhr.txtReverseBasisGross.Visible = False
                        frmVhr.txtReverseBasisGross.Text = ""
                        frmVhr.Label20.Visible = False
                        frmVhr.txtonamt.Visible = False
                        frmVhr.txtonamt.Text = ""
                        frmVhr.Label21.Visible = False
                        frmVhr.Txttaxamt.Visible = False
                        frmVhr.Txttaxamt.Text = ""
                    End If

                End If

                With pmsFrmRevChargeVHR
                    If pms.mytable11.Fields("ReverseChargeBasis").Value = 1 Then
                        .rcmapplicable.Checked = True
                    Else
                        .rcmapplicable.Checked = False
                    End If
                    ' "VHR" marks the voucher form as the caller. It is the same code used as
                    ' `invtype` when reading `voucherrevchargedetail` below.
                    .lblCallerForm.Text = "VHR"

                    ' Totals are zeroed first so a voucher without reverse-charge lines shows 0
                    ' instead of the previous voucher's figures.
                    .lbltotAmt.Text = 0
                    .lbltaxamt.Text = 0
                    .lblproddisc.Text = 0
                    .lblGross.Text = 0

                    Dim mSno As String
                    Dim mRevChargeCount As Integer
                    Dim mRevPnoQry As String
                    Dim RsRev As Recordset
                    Dim mRevPnoRS As Recordset
                    Dim mRevPnoCount As Integer
                    Dim mRevItemName As String

                    mSno = ""
                    mRevPnoCount = 0
                    mRevChargeCount = 0
                    ' Reverse-charge item lines are matched by `sno` equal to the voucher number
                    ' and `invtype` 'VHR', so lines saved by other callers with the same number
                    ' are excluded.
                    mstr = "select * from voucherrevchargedetail where sno='" & Replace(NewMNo, "'", "''") & "' and invtype='VHR'"
                    RsRev = pms.Db.OpenRecordset(mstr, RecordsetTypeEnum.dbOpenDynaset)
                    mRevChargeCount = RsRev.RecordCount
                    Dim l As Integer
                    If mRevChargeCount > 0 Then
                        ' The UID label takes its value from the first matching line only.
                        If IsDBNull(RsRev.Fields("UID").Value) = False Then
                            .Label24.Text = RsRev.Fields("UID").Value
                        End If
                        Do While RsRev.EOF = False
                            If RsRev.Fields("sno").Value = NewMNo Then
                                ' The grid grows by one row and the line is written to row l-1,
                                ' the row that was last before growing, so one spare row always
                                ' trails the data. For example, with 2 rows on entry, two lines
                                ' are written to rows 1 and 2 and the grid ends at 4 rows.
                                l = .RkFlexGrid.Rows
                                .RkFlexGrid.Rows = l + 1
                                MONo = RsRev.Fields("pno1").Value
                                ' The item name comes from `productServe` by item number, which
                                ' goes into the SQL unquoted as a number. A line whose item is not
                                ' found gets a blank name.
                                mRevPnoQry = "select * from productServe where itemno=" & MONo & ""
                                mRevPnoRS = pms.Db.OpenRecordset(mRevPnoQry, RecordsetTypeEnum.dbOpenDynaset)
                                mRevPnoCount = mRevPnoRS.RecordCount
                                If mRevPnoCount > 0 Then
                                    mRevItemName = mRevPnoRS.Fields("itemname").Value
                                Else
                                    mRevItemName = ""
                                End If
                                ' Column layout: 0 name, 1 batch, 2 pack, 3 rate, 4 quantity, 5
                                ' free quantity, 6 discount %, 7 tax plan, 8 scheme, 9 total, 10
                                ' tax, 11 discount amount, 12 item number, 13 invtype, 14 MRP, 15
                                ' UID number, 16 GST category, 17 on-amount.
                                .RkFlexGrid.set_TextMatrix(l - 1, 0, mRevItemName)
                                .RkFlexGrid.set_TextMatrix(l - 1, 13, RsRev.Fields("invtype").Value)
                                .RkFlexGrid.set_TextMatrix(l - 1, 12, RsRev.Fields("pno1").Value)
                                .RkFlexGrid.set_TextMatrix(l - 1, 7, RsRev.Fields("taxplan").Value)
                                .RkFlexGrid.set_TextMatrix(l - 1, 10, Format(Val(RsRev.Fields("taxamt").Value.ToString), "########0.00"))
                                .RkFlexGrid.set_TextMatrix(l - 1, 1, RsRev.Fields("batchno").Value)
                                .RkFlexGrid.set_TextMatrix(l - 1, 4, Format(Val(RsRev.Fields("quantity").Value.ToString), "########0.00"))
                                .RkFlexGrid.set_TextMatrix(l - 1, 5, Format(Val(RsRev.Fields("freequantity").Value.ToString), "########0.00"))
                                .RkFlexGrid.set_TextMatrix(l - 1, 3, Format(Val(RsRev.Fields("purchaserate").Value.ToString), "########0.00"))
                                .RkFlexGrid.set_TextMatrix(l - 1, 2, RsRev.Fields("ProdPack").Value)
                                .RkFlexGrid.set_TextMatrix(l - 1, 6, Format(Val(RsRev.Fields("discountper").Value.ToString), "########0.00"))
                                .RkFlexGrid.set_TextMatrix(l - 1, 8, RsRev.Fields("scheme").Value)
                                .RkFlexGrid.set_TextMatrix(l - 1, 9, Format(Val(RsRev.Fields("total").Value.ToString), "########0.00"))
                                .RkFlexGrid.set_TextMatrix(l - 1, 11, Format(Val(RsRev.Fields("discountamount").Value.ToString), "########0.00"))

                                .RkFlexGrid.set_TextMatrix(l - 1, 14, RsRev.Fields("mrp").Value)

                                .RkFlexGrid.set_TextMatrix(l - 1, 15, RsRev.Fields("UIDNO").Value)
                                .RkFlexGrid.set_TextMatrix(l - 1, 16, RsRev.Fields("gstProdCategory").Value)
                                .RkFlexGrid.set_TextMatrix(l - 1, 17, RsRev.Fields("onamt").Value)

                                ' Only lines with GST category 1 add their net value, total minus
                                ' discount amount, to the running sum in `lbqgpamt`. For example,
                                ' total 500 with discount 50 adds 450.
                                If RsRev.Fields("gstProdCategory").Value = 1 Then
                                    .lbqgpamt.Text = Val(.lbqgpamt.Text) + Val(Val(RsRev.Fields("total").Value) - Val(RsRev.Fields("discountamount").Value))

                                End If


                            End If
                            RsRev.MoveNext()
                            If RsRev.EOF Then Exit Do
                        Loop

                        ' Dropping the trailing spare row left by the fill loop; in the 2-row
                        ' example the grid goes from 4 to 3 rows. Label13 then shows Rows - 1,
                        ' here 2 lines, which treats row 0 as a header.
                        .RkFlexGrid.Rows = .RkFlexGrid.Rows - 1
                        Dim rows As Integer
                        rows = .RkFlexGrid.Rows - 1
                        .Label13.Text = Val(rows)

                        ' Each head amount is first assigned raw and then reformatted from the
                        ' label's own text, giving two decimals; a null field shows 0.00.
                        .lbvoucheramt.Text = Val(pms.mytable11.Fields("Vamt").Value.ToString)
                        .lbvoucheramt.Text = Format(Val(.lbvoucheramt.Text), "########0.00")
                        .lbqltotAmt.Text = Val(pms.mytable11.Fields("TotalAmt").Value.ToString)
                        .lbqltotAmt.Text = Format(Val(.lbqltotAmt.Text), "########0.00")
                        .lbqproddisc.Text = Val(pms.mytable11.Fields("Proddis").Value.ToString)
                        .lbqproddisc.Text = Format(Val(.lbqproddisc.Text), "########0.00")
                        .lbqroundedoff.Text = pms.mytable11.Fields("Roundedoff").Value
                        .lbqroundedoff.Text = Format(Val(.lbqroundedoff.Text), "########0.00")
                        ' The reverse-charge on-amount, total, tax, discount and gross are shown
                        ' only when reverse charge is applicable; otherwise they keep the zeros
                        ' set above.
                        If pmsFrmRevChargeVHR.rcmapplicable.Checked Then
                            .lbonamt.Text = Val(pms.mytable11.Fields("RevOnAmt").Value.ToString)
                            .lbonamt.Text = Format(Val(.lbonamt.Text), "########0.00")
                            .lbltotAmt.Text = Val(pms.mytable11.Fields("RevTotalAmt").Value.ToString)
                            .lbltotAmt.Text = Format(Val(.lbltotAmt.Text), "########0.00")
                            .lbltaxamt.Text = Val(pms.mytable11.Fields("Revprodtax").Value.ToString)
                            .lbltaxamt.Text = Format(Val(.lbltaxamt.Text), "########0.00")
                            .lblproddisc.Text = Val(pms.mytable11.Fields("Revproddis").Value.ToString)
                            .lblproddisc.Text = Format(Val(.lblproddisc.Text), "###0.00")
                            .lblGross.Text = Val(pms.mytable11.Fields("ReverseChargeBasisAmount").Value.ToString)
                            .lblGross.Text = Format(Val(.lblGross.Text), "###0.00")
                        End If
                    End If
                    RsRev.Close()

                    ' Captions and values for charges that vouchers do not use are hidden.
                    .Label5.Visible = False

                    .lbldiscounton.Visible = False
                    .Line4.Visible = False
                    .Label7.Visible = False

                    .lbldiscpercent.Visible = False
                    .lblcashdiscamt.Visible = False
                    .lblcashdiscounton.Visible = False
                    .Label8.Visible = False
                    .lblexcisecs.Visible = False
                    .Label9.Visible = False
                    .lblfrieght.Visible = False
                    .Label10.Visible = False
                    .lblotherAdj.Visible = False

                End With


                ' Narration defaults to a single space and is replaced only when the head holds a
                ' non-null narration.
                frmVhr.Text7.Text = pms.mytable11.Fields("noofitem").Value
                frmVhr.Text15.Text = " "
                If Not IsDBNull(pms.mytable11.Fields("narration").Value) Then

                    frmVhr.Text15.Text = pms.mytable11.Fields("narration").Value
                End If

                ' Unlike the earlier check, a state other than 1 or 2, or a null state, clears
                ' Radpapur here instead of selecting it.
                If IsDBNull(pms.mytable11.Fields("voucherstate").Value) = False Then
                    If pms.mytable11.Fields("voucherstate").Value = 2 Then
                        frmVhr.Raddexpense.Checked = True
                    ElseIf pms.mytable11.Fields("voucherstate").Value = 1 Then
                        frmVhr.Radpapur.Checked = True
                    Else
                        frmVhr.Radpapur.Checked = False
                    End If
                Else
                    frmVhr.Radpapur.Checked = False
                End If

                'Be Extra Careful While Displaying Adjusted Bill
                ' --------------------------------------------------

                '-- Display The Adjusted Bill Details if Any Adjustment is Made with in this Voucher
                frmVhr.LabelAdj.Text = Sk_GetBillAdjDetailDAO(NewMNo, SK_ModAdjustBill.ADJ_TYPE.ADJ_VHR, pms.Db, 1, frmVhr.Sk_AdjustGrid)

                ' --------------------------------------------------
                I = 0
                MDRamt = 0
                MCRamt = 0
                Do While Rs1.EOF = False
                    frmVhr.MSHFlexGrid1.set_TextMatrix(I, 0, Rs1.Fields("acctype").Value)
                    pms.Mytable3.Seek("=", Val(Rs1.Fields("pcode").Value))
                    If pms.Mytable3.NoMatch = False Then
                        frmVhr.MSHFlexGrid1.set_TextMatrix(I, 1, pms.Mytable3.Fields("pname").Value)
                    End If
                    ' Only the amount matching the line's type is shown, Dr in column 2 and Cr in
                    ' column 3. The comparison is case-insensitive, and any other type shows no
                    ' amount.
                    If UCase(Rs1.Fields("acctype").Value) = "DR" Then
                        frmVhr.MSHFlexGrid1.set_TextMatrix(I, 2, Format(Val(Rs1.Fields("dramount").Value.ToString), "##########0.00"))
                    Else
                        If UCase(Rs1.Fields("acctype").Value) = "CR" Then
                            frmVhr.MSHFlexGrid1.set_TextMatrix(I, 3, Format(Val(Rs1.Fields("cramount").Value.ToString), "##########0.00"))
                        End If
                    End If
                    ' Both totals add both amount fields of every line, whatever its type; null
                    ' amounts count as 0. For example, a Dr 1000 line and a Cr 1000 line give
                    ' 1000.00 in each total.
                    MDRamt = MDRamt + Val(Rs1.Fields("dramount").Value.ToString)
                    MCRamt = MCRamt + Val(Rs1.Fields("cramount").Value.ToString)
                    I = I + 1
                    Rs1.MoveNext()
                Loop

                frmVhr.Text6.Text = Format(MDRamt, "#########0.00")
                frmVhr.Text8.Text = Format(MCRamt, "#########0.00")

                frmVhr.Command1.Enabled = True
                ' This is always true for a found voucher, because Command1 was set to "&Modify"
                ' above, so Modify Print is enabled.
                If frmVhr.Command1.Text = "&Modify" Then frmVhr.Command3.Enabled = True

                ' The district allocations for this voucher are read into the shared
                ' `pms.mytempadj` recordset.
                pms.mytempadj = pms.Db.OpenRecordset("select voucherheadadj.* from voucherheadadj where mno ='" & Replace(LTrim(NewMNo), "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)

                AdjTotal = 0 : AdjCount = 0
                frmVhr.List1.Items.Clear()
                If pms.mytempadj.RecordCount > 0 Then
                    frmVhr.Frame8.Visible = True
                    pms.mytempadj.MoveFirst()
                    Do While pms.mytempadj.EOF = False
                        ' Each allocation's district is looked up by number and listed as "name
                        ' number" with its `headper` beside it. A row whose district is not found
                        ' is left out of both the list and the totals. For example, two found rows
                        ' with 60 and 40 give a count of 2 and a total of 100.
                        AccountCode = pms.mytempadj.Fields("districtno").Value
                        pms.Mytable52.Seek("=", Val(AccountCode))
                        If pms.Mytable52.NoMatch = False Then
                            OurDistName = pms.Mytable52.Fields("districtname").Value + "   " + LTrim(Str(pms.Mytable52.Fields("districtno").Value))
                            HeadPer = pms.mytempadj.Fields("headper").Value
                            frmVhr.List1.Items.Add(OurDistName)
                            frmVhr.List2.Items.Add(HeadPer)
                            AdjCount = AdjCount + 1
                            AdjTotal = AdjTotal + Val(HeadPer)
                        End If
                        pms.mytempadj.MoveNext()
                    Loop
                    frmVhr.Text19.Text = AdjCount
                    frmVhr.Text18.Text = AdjTotal
                Else
                    frmVhr.Frame8.Visible = False
                End If

                ' --------------------------------------------------

                frmVhr.ChkCreditinput.Checked = False

                ' The credit-input checkbox follows the head's `CreditInput` flag. Both branches
                ' set Command9.Tag to "1" before the advance-payment check below sets its final
                ' value.
                If pms.mytable11.Fields("CreditInput").Value = 1 Then
                    frmVhr.ChkCreditinput.Checked = True
                    frmVhr.Command9.Tag = "1"

                Else
                    frmVhr.ChkCreditinput.Checked = False
                    frmVhr.Command9.Tag = "1"
                End If

                ' `isAdvancePayment` is consulted only when `voucherstate` is not null. An advance
                ' voucher sets Tag "1" and ticks the checkbox; every other case sets Tag "0",
                ' clears the checkbox and reapplies the state radios.
                If IsDBNull(pms.mytable11.Fields("voucherstate").Value) = False Then
                    If pms.mytable11.Fields("isAdvancePayment").Value = 1 Then
                        frmVhr.Command9.Tag = "1"
                        frmVhr.cbAdvancePayment.Checked = True
                    Else
                        If IsDBNull(pms.mytable11.Fields("voucherstate").Value) = False Then
                            If pms.mytable11.Fields("voucherstate").Value = 2 Then
                                frmVhr.Raddexpense.Checked = True
                            ElseIf pms.mytable11.Fields("voucherstate").Value = 1 Then
                                frmVhr.Radpapur.Checked = True
                            End If
                        Else
                            frmVhr.Radpapur.Checked = True
                        End If

                        frmVhr.Command9.Tag = "0"
                        frmVhr.cbAdvancePayment.Checked = False
                    End If

                Else
                    If IsDBNull(pms.mytable11.Fields("voucherstate").Value) = False Then
                        If pms.mytable11.Fields("voucherstate").Value = 2 Then
                            frmVhr.Raddexpense.Checked = True
                        ElseIf pms.mytable11.Fields("voucherstate").Value = 1 Then
                            frmVhr.Radpapur.Checked = True
                        End If
                    Else
                        frmVhr.Radpapur.Checked = True
                    End If
                    frmVhr.Command9.Tag = "0"
                    frmVhr.cbAdvancePayment.Checked = False
                End If
            End If

            'if GST Enabled
            If pmsGSTActive And Val(frmAdvance.Tag) = 0 Then
                frmAdvance.txtadvpmt.Text = ""
                frmAdvance.txtPlaceOfSupply.Text = ""
                frmAdvance.txtSupplyState.Text = ""
                frmAdvance.txtSupplyStateCode.Text = ""
                frmAdvance.txtProductName.Text = ""
                frmAdvance.txtProductCode.Text = ""
                frmAdvance.txtProductDesc.Text = ""
                frmAdvance.txtTaxPlan.Text = ""
                frmAdvance.txtAmount.Text = ""
                frmAdvance.txtOnAmount.Text = ""
                frmAdvance.txtTaxAmount.Text = ""
                Dim StrState1 As Integer
                StrState1 = 0
                ' For inter-state supply, the place of supply and state code come from the head,
                ' and the state name is looked up in `statemaster` by the trimmed code; an unknown
                ' code leaves the state name blank.
                If Not IsDBNull(pms.mytable11.Fields("isInterState").Value) Then
                    If pms.mytable11.Fields("isInterState").Value = 1 Then
                        frmAdvance.cbInterState.Checked = True
                        frmAdvance.txtPlaceOfSupply.Text = pms.mytable11.Fields("PlaceOfSupply").Value
                        frmAdvance.txtSupplyStateCode.Text = pms.mytable11.Fields("StateOfSupply").Value
                        Dim mstatedr As Recordset
                        mstatedr = pms.Db.OpenRecordset("Select * from statemaster where statecode='" & Replace(Trim(frmAdvance.txtSupplyStateCode.Text), "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)
                        StrState1 = mstatedr.RecordCount
                        If StrState1 > 0 Then
                            frmAdvance.txtSupplyState.Text = mstatedr.Fields("statename").Value
                        End If
                        mstatedr.Close()
                    Else
                        frmAdvance.cbInterState.Checked = False
                    End If

                Else
                    frmAdvance.cbInterState.Checked = False
                End If

                frmAdvance.txtProductCode.Text = pms.mytable11.Fields("ProductCode").Value
                ' A positive product code is resolved to a product name from `product`, and an
                ' unknown code clears the code box. A code of 0 or less means a free-text product
                ' description is shown instead.
                If pms.mytable11.Fields("ProductCode").Value > 0 Then
                    Dim mPrdt As Recordset = pms.Db.OpenRecordset("Select * from product where PNO1=" & pms.mytable11.Fields("ProductCode").Value, RecordsetTypeEnum.dbOpenDynaset)
                    StrState1 = 0
                    StrState1 = mPrdt.RecordCount

                    If StrState1 > 0 Then
                        frmAdvance.txtProductName.Text = mPrdt.Fields("pname").Value
                    Else
                        frmAdvance.txtProductCode.Text = ""
                    End If
                    mPrdt.Close()
                Else
                    frmAdvance.txtProductDesc.Text = pms.mytable11.Fields("ProductDescription").Value
                End If
                frmAdvance.txtTaxPlan.Text = pms.mytable11.Fields("TaxPlanAdvance").Value
                ' Advance amounts are formatted with "###0.00" only when not null, so a missing
                ' amount keeps the blank set above. The advance amount fills both `txtAmount` and
                ' `txtadvpmt`.
                If Not IsDBNull(pms.mytable11.Fields("AdvanceAmount").Value) Then
                    frmAdvance.txtAmount.Text = Format(pms.mytable11.Fields("AdvanceAmount").Value, "###0.00")
                End If
                If Not IsDBNull(pms.mytable11.Fields("AdvanceTaxOnAmount").Value) Then frmAdvance.txtOnAmount.Text = Format(pms.mytable11.Fields("AdvanceTaxOnAmount").Value, "###0.00")
                If Not IsDBNull(pms.mytable11.Fields("AdvanceTaxAmount").Value) Then frmAdvance.txtTaxAmount.Text = Format(pms.mytable11.Fields("AdvanceTaxAmount").Value, "###0.00")
                If Not IsDBNull(pms.mytable11.Fields("AdvanceAmount").Value) Then frmAdvance.txtadvpmt.Text = Format(pms.mytable11.Fields("AdvanceAmount").Value, "###0.00")
            End If


            ' For an advance-payment voucher Command7 is disabled; otherwise it stays enabled.
            If OnlyShowAdv = 0 Then
                If frmVhr.cbAdvancePayment.Checked = False Then
                    frmVhr.Command7.Enabled = True
                Else
                    frmVhr.Command7.Enabled = False
                End If
            End If


        Else

            ' No voucher with this number exists: reverse charge is unticked and its gross box
            ' hidden. These resets and the hiding below run even when OnlyShowAdv is 1.
            frmVhr.cbReverserChargeBasis.Checked = False
            frmVhr.txtReverseBasisGross.Text = ""
            frmVhr.txtReverseBasisGross.Visible = False

            ' In the full display the form switches to entry mode, with Accept and Accept Print in
            ' place of Modify and Modify Print.
            If OnlyShowAdv = 0 Then
                pms.Menu7 = 8011
                frmVhr.Text = "Voucher Entry"
                frmVhr.Command1.Text = "&Accept"
                frmVhr.Command3.Visible = True
                frmVhr.Command3.Text = "Accept &Print"
            End If

            frmVhr.Label8.Visible = False
            frmVhr.txtReverseBasisGross.Visible = False
            frmVhr.txtReverseBasisGross.Text = ""
            frmVhr.Label20.Visible = False
            frmVhr.txtonamt.Visible = False
            frmVhr.txtonamt.Text = ""
            frmVhr.Label21.Visible = False
            frmVhr.Txttaxamt.Visible = False
            frmVhr.Txttaxamt.Text = ""


        End If


    End Sub


#End Region


End Module
