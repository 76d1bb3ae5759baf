' Rebuilds the "BY SALES RETURN" rows of a form's flex grid from per-item list boxes and returns
' the grid's new column 3 total. It first deletes every existing return row. When posting is on,
' it either posts each item's discounted amount and the tax of each matching Taxplan row
' (P_MrpToMrp = 0), or sums the items' MRP values and posts the difference from P_SAmount, split
' into tax and net parts (P_MrpToMrp = 1). Rows are matched and merged by the code in column 5.
' Column 3 is then summed over every grid row into Text12, and that total is the return value.
Imports ADODB

Partial Module Sk_ModFooterdetail
    Public Function Sk_AddSRetToFooterDetail(ByRef P_Frm As Object, ByRef P_TAXPERLIST As ListBox, ByRef P_QtyList As ListBox, ByRef P_FreeList As ListBox, ByRef P_DISLIST As ListBox, _
ByRef P_RateList As ListBox, ByRef P_MRPLIST As ListBox, ByRef P_AmountList As ListBox, Optional ByRef P_POSTINGINAC As Integer = 0, Optional ByRef P_MrpToMrp As Integer = 0, Optional ByRef P_SAmount As Double = 0) As Object
        ' Any failing statement is skipped silently, such as a shorter list, a missing Taxplan
        ' field or a failed Open. Later steps then run with whatever values the variables still
        ' hold.
        On Error Resume Next
        Dim TotalAmt As Double
        Dim NetDiffAmt As Double
        Dim FinAMount As Double
        Dim TotMrpAmt As Double
        Dim TTAX As Double
        Dim TotalTaxAmt As Double
        Dim TotalNetAmt As Double
        Dim TaxRowCode As Integer
        Dim vTaxCode As Integer
        Dim TaxDisAmt As Double
        Dim TaxAmt As Double
        Dim LessAmt As Double
        Dim BaseAmt As Double
        Dim FinAMountPerc As Double
        Dim RateValue As Double
        Dim MrpValue As Double
        Dim TOTSURCHARGEINBED As Double
        Dim Disper As Double
        Dim Ecessper As Double
        Dim RCOUNT As Integer
        Dim RowNo As Integer
        Dim SRetRowCode As Double
        Dim NicNo As Integer
        Dim RoundUBY As Integer
        Dim NetAmt As Double
        Dim DisAmt As Double
        Dim TAXTotal As Double
        Dim ItemAmt As Double
        Dim DisPerc As Double
        Dim FreeQty As Double
        Dim MrpRate As Double
        Dim Rate As Double
        Dim Qty As Double
        Dim FrtTaxper As Double
        Dim sTAXPER As String = String.Empty
        Dim SRetName As Double
        Dim CellAmt As Double
        Dim I As Integer
        Dim ssql As String = String.Empty
        Dim ssqlMrp As String = String.Empty
        Dim temprs As ADODB.Recordset
        Dim frm As Object

        ' The form is late-bound, so MSHFlexGrid1 and Text12 are resolved only at run time and
        ' must exist on the form passed in.
        frm = P_Frm
        temprs = New ADODB.Recordset

        If frm.MSHFlexGrid1.Rows > 1 Then
            ' The walk runs from the last row upward, so removing a row never shifts the index of
            ' a row still to be visited. Row 0 is never touched.
            For I = frm.MSHFlexGrid1.Rows - 1 To 1 Step -1
                If frm.MSHFlexGrid1.get_TextMatrix(I, 4) = "BY SALES RETURN" Then
                    CellAmt = frm.MSHFlexGrid1.get_TextMatrix(I, 3)

                    ' This running adjustment is replaced at the end, where Text12 is rewritten
                    ' from the sum of the remaining grid rows.
                    frm.Text12.Text = Val(frm.Text12.Text) - Val(CellAmt)
                    ' The matched row is moved to the bottom, and dropping the row count by one
                    ' removes it.
                    frm.MSHFlexGrid1.set_RowPosition(I, frm.MSHFlexGrid1.Rows - 1)
                    frm.MSHFlexGrid1.Rows = frm.MSHFlexGrid1.Rows - 1
                End If
            Next I
        End If

        ' Code 7 identifies the return's own net-amount row in column 5, apart from the tax rows,
        ' which carry their Taxplan account Pcode.
        SRetName = 7
        ' The column 0 label for the code 7 row comes from SK_CodeStr called with code 7 on the
        ' Party table.
        sTAXPER = SK_CodeStr("Pname", "Pcode", 7, "Party", G_Con)

        ' With P_POSTINGINAC at 0, no rows are posted. The function only strips the old return
        ' rows and recomputes the total.
        If P_POSTINGINAC > 0 Then

            For I = 0 To P_TAXPERLIST.Items.Count - 1

                ' The tax name is read into a Double and is later tested for blank and placed into
                ' the SQL text.
                FrtTaxper = P_TAXPERLIST.GetItemText(P_TAXPERLIST.Items(I))
                Qty = Val(P_QtyList.GetItemText(P_QtyList.Items(I)))
                Rate = Val(P_RateList.GetItemText(P_RateList.Items(I)))
                MrpRate = Val(P_MRPLIST.GetItemText(P_MRPLIST.Items(I)))
                FreeQty = Val(P_FreeList.GetItemText(P_FreeList.Items(I)))
                DisPerc = Val(P_DISLIST.GetItemText(P_DISLIST.Items(I)))
                ItemAmt = Val(P_AmountList.GetItemText(P_AmountList.Items(I)))

                ' Mode 0 posts per item. Any other value only adds up MRP values here, and only
                ' mode 1 posts that sum after the loop.
                If P_MrpToMrp = 0 Then
                    TAXTotal = Val(ItemAmt)
                    ' Format returns text, and assigning it back to a Double rounds the amount to
                    ' two decimals. For example, 12.345 becomes 12.35 under Format's rounding. The
                    ' discount below is rounded the same way.
                    TAXTotal = Format(Val(TAXTotal), "########0.00")
                    If Val(TAXTotal) > 0 And Val(DisPerc) > 0 Then
                        DisAmt = Val(TAXTotal) * Val(DisPerc) / 100
                        DisAmt = Format(Val(DisAmt), "########0.00")
                    Else
                        DisAmt = 0
                    End If
                    NetAmt = Val(TAXTotal) - Val(DisAmt)
                    RoundUBY = 0
                    ' Returns reduce the footer, so the net amount is negated. For example, an
                    ' amount of 200 with a 10% discount gives 20 off and posts -180.
                    NetAmt = 0 - Val(NetAmt)
                    ' The first return row whose column 5 equals 7 is reused, so items accumulate
                    ' into one row. If none is found, a row is appended.
                    For NicNo = 1 To frm.MSHFlexGrid1.Rows - 1
                        If frm.MSHFlexGrid1.get_TextMatrix(NicNo, 4) = "BY SALES RETURN" Then
                            SRetRowCode = Val(frm.MSHFlexGrid1.get_TextMatrix(NicNo, 5))
                            If Val(SRetName) = Val(SRetRowCode) Then
                                RoundUBY = NicNo
                                Exit For
                            End If
                        End If
                    Next NicNo
                    If RoundUBY > 0 Then
                        RowNo = RoundUBY
                    Else
                        RowNo = frm.MSHFlexGrid1.Rows
                        frm.MSHFlexGrid1.Rows = RowNo + 1
                    End If
                    frm.MSHFlexGrid1.set_TextMatrix(RowNo, 0, sTAXPER.ToUpper)
                    ' The new amount is added to what the cell already holds, because several
                    ' items land in the same row.
                    frm.MSHFlexGrid1.set_TextMatrix(RowNo, 3, Val(frm.MSHFlexGrid1.get_TextMatrix(RowNo, 3)) + Val(NetAmt))
                    frm.MSHFlexGrid1.set_TextMatrix(RowNo, 3, Format(Val(frm.MSHFlexGrid1.get_TextMatrix(RowNo, 3)), "########0.00"))
                    frm.MSHFlexGrid1.set_TextMatrix(RowNo, 4, "BY SALES RETURN")
                    frm.MSHFlexGrid1.set_TextMatrix(RowNo, 5, Val(SRetName))

                    ' With a blank tax name, only the net amount is posted for this item, and no
                    ' tax rows are added.
                    If FrtTaxper.ToString.Trim <> "" Then

                        ' The tax name is placed straight into the SQL text. Taxplan rows come
                        ' back in [orderby] order, and that order matters because each row's tax
                        ' feeds TOTSURCHARGEINBED for the rows after it.
                        ssql = "Select Party.Pname As Party,Party.Pcode As Pcode,Taxplan.* From Taxplan INNER JOIN Party On Taxplan.Account = Party.Pcode Where Taxname = '" & FrtTaxper & "' Order By [orderby]"

                        ' A static cursor is used so that RecordCount gives a real count. The
                        ' recordset is reopened for each item and closed again below.
                        temprs.Open(ssql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                        RCOUNT = temprs.RecordCount
                        If RCOUNT > 0 Then
                            While (Not temprs.EOF)
                                ' A null or empty Percent counts as 0%, which gives a zero tax, so
                                ' that plan row adds no grid row.
                                If Not IsDBNull(temprs.Fields("Percent").Value) Then
                                    If Not temprs.Fields("Percent").Value.ToString = "" Then
                                        Ecessper = temprs.Fields("Percent").Value
                                    Else
                                        Ecessper = 0
                                    End If
                                Else
                                    Ecessper = 0
                                End If

                                ' LessPerOnAmt is an abatement percentage, rounded to two
                                ' decimals, that is taken off the tax base before tax is charged.
                                If Not IsDBNull(temprs.Fields("LessPerOnAmt").Value) Then
                                    If Not temprs.Fields("LessPerOnAmt").Value.ToString = "" Then
                                        Disper = Format(temprs.Fields("LessPerOnAmt").Value, "########0.00")
                                    Else
                                        Disper = 0
                                    End If
                                Else
                                    Disper = 0
                                End If

                                ' Qty is changed in place, so for a plan row with TaxonFree set,
                                ' the free quantity stays added for every later plan row of this
                                ' item.
                                If temprs.Fields("TaxonFree").Value = True Then
                                    Qty = Val(Qty) + Val(FreeQty)
                                End If

                                ' This rule resets the running total of earlier taxes. Otherwise
                                ' TOTSURCHARGEINBED keeps growing across plan rows and items,
                                ' because it is not cleared per item.
                                If temprs.Fields("CalculateOn").Value = "2" And temprs.Fields("TaxSur").Value = "1" Then
                                    TOTSURCHARGEINBED = 0
                                End If

                                ' TaxOnRate picks the tax base. A value of 1 uses the item amount
                                ' and 2 uses quantity times MRP. Any other value leaves TAXTotal
                                ' as it was.
                                If temprs.Fields("TaxOnRate").Value = "1" Then
                                    TAXTotal = Val(ItemAmt)
                                    MrpValue = Val(Qty) * Val(MrpRate)
                                    RateValue = Val(Qty) * Val(Rate)

                                ElseIf temprs.Fields("TaxOnRate").Value = "2" Then
                                    TAXTotal = Val(Qty) * Val(MrpRate)
                                    MrpValue = Val(Qty) * Val(MrpRate)
                                    RateValue = Val(Qty) * Val(Rate)

                                ElseIf temprs.Fields("TaxOnRate").Value = "3" Then
                                    ' Mode 3 treats MRP as tax-inclusive and strips the tax back
                                    ' out. For example, qty 2 at MRP 118 with Percent 18 gives 236
                                    ' / 118 * 100 = 200 as the base.
                                    FinAMountPerc = 100 + Val(Ecessper)
                                    BaseAmt = 0
                                    LessAmt = 0
                                    TAXTotal = Val(Qty) * Val(MrpRate)

                                    If Val(Disper) > 0 Then
                                        LessAmt = Val(TAXTotal) * Val(Disper) / 100
                                    End If

                                    If Val(TAXTotal) > 0 Then

                                        If Val(FinAMountPerc) > 0 Then
                                            BaseAmt = Val(TAXTotal) / Val(FinAMountPerc) * 100
                                        End If
                                    End If

                                    TAXTotal = Val(BaseAmt)
                                    MrpValue = Val(BaseAmt)
                                    RateValue = Val(Qty) * Val(Rate)
                                    TaxAmt = Val(BaseAmt)

                                End If

                                ' The item's discount on this base is taken off later only for
                                ' after/before value 1 with TaxOnRate 1.
                                If Val(TAXTotal) > 0 And Val(DisPerc) > 0 Then
                                    TaxDisAmt = Val(TAXTotal) * Val(DisPerc) / 100
                                Else
                                    TaxDisAmt = 0
                                End If

                                ' LessAmt is set only when Disper is positive. Otherwise it keeps
                                ' its earlier value, or the zero set in mode 3.
                                If Val(Disper) > 0 Then
                                    LessAmt = Val(TAXTotal) * Val(Disper) / 100
                                    LessAmt = Format(Val(LessAmt), "########0.00")
                                End If

                                TAXTotal = Val(TAXTotal) - Val(LessAmt)

                                If temprs.Fields("afterbefore").Value = 1 And temprs.Fields("TaxOnRate").Value = "1" Then
                                    TAXTotal = Val(TAXTotal) - Val(TaxDisAmt)
                                End If

                                ' Taxes already computed by earlier plan rows are added to the
                                ' base, so a later row is also charged on those taxes.
                                TAXTotal = Val(TAXTotal) + Val(TOTSURCHARGEINBED)

                                ' A TaxSur value of 2 makes the base only the sum of the earlier
                                ' taxes, which gives a surcharge on tax.
                                If temprs.Fields("TaxSur").Value = 2 Then
                                    TAXTotal = TOTSURCHARGEINBED
                                End If

                                ' For example, a base of 200 at 18% gives a tax of 36, which is
                                ' also added to the running total used by the following plan rows.
                                TaxAmt = Val(TAXTotal) * Val(Ecessper) / 100
                                TOTSURCHARGEINBED = Val(TOTSURCHARGEINBED) + Val(TaxAmt)

                                ' A zero or negative tax adds no grid row in this mode.
                                If Val(TaxAmt) > 0 Then
                                    vTaxCode = temprs.Fields("Pcode").Value
                                    RoundUBY = 0

                                    ' Tax rows are keyed by the plan row's account Pcode, so the
                                    ' same tax account from several items merges into one row.
                                    For NicNo = 1 To frm.MSHFlexGrid1.Rows - 1
                                        If frm.MSHFlexGrid1.get_TextMatrix(NicNo, 4) = "BY SALES RETURN" Then
                                            TaxRowCode = CInt(Val(frm.MSHFlexGrid1.get_TextMatrix(NicNo, 5)))

                                            If Val(vTaxCode) = Val(TaxRowCode) Then
                                                RoundUBY = NicNo
                                                Exit For
                                            End If
                                        End If

                                    Next NicNo
                                    If RoundUBY > 0 Then
                                        RowNo = RoundUBY
                                    Else
                                        RowNo = frm.MSHFlexGrid1.Rows
                                        frm.MSHFlexGrid1.Rows = RowNo + 1
                                    End If

                                    ' Both the base and the tax are negated so that the return
                                    ' lowers the totals. The base goes to column 1, and the tax
                                    ' goes to column 3, which is what the final total sums.
                                    TotalNetAmt = 0 - Val(TAXTotal)
                                    TotalTaxAmt = 0 - Val(TaxAmt)

                                    If Not IsDBNull(temprs.Fields("Party").Value) Then
                                        frm.MSHFlexGrid1.set_TextMatrix(RowNo, 0, temprs.Fields("Party").Value)
                                    Else
                                        frm.MSHFlexGrid1.set_TextMatrix(RowNo, 0, "")
                                    End If
                                    frm.MSHFlexGrid1.set_TextMatrix(RowNo, 1, Val(frm.MSHFlexGrid1.get_TextMatrix(RowNo, 1)) + Val(TotalNetAmt))
                                    frm.MSHFlexGrid1.set_TextMatrix(RowNo, 1, Format(Val(frm.MSHFlexGrid1.get_TextMatrix(RowNo, 1)), "########0.00"))
                                    frm.MSHFlexGrid1.set_TextMatrix(RowNo, 3, Val(frm.MSHFlexGrid1.get_TextMatrix(RowNo, 3)) + Val(TotalTaxAmt))
                                    frm.MSHFlexGrid1.set_TextMatrix(RowNo, 3, Format(Val(frm.MSHFlexGrid1.get_TextMatrix(RowNo, 3)), "########0.00"))
                                    frm.MSHFlexGrid1.set_TextMatrix(RowNo, 4, "BY SALES RETURN")
                                    frm.MSHFlexGrid1.set_TextMatrix(RowNo, 5, temprs.Fields("Pcode").Value)
                                    ' TTAX is accumulated here, but the posting after the loop
                                    ' uses it only in mode 1, and this branch does not run in mode
                                    ' 1.
                                    TTAX = Val(TTAX) + Val(TotalTaxAmt)

                                End If

                                temprs.MoveNext()

                            End While
                        End If

                        ' The recordset must be closed before the next item opens it again with a
                        ' new query.
                        If Not (temprs Is Nothing) Then

                            temprs.Close()

                        End If

                    End If
                Else

                    ' In MRP mode, each item adds quantity times MRP and nothing is posted per
                    ' item.
                    NetAmt = Val(Qty) * Val(MrpRate)
                    TotMrpAmt = Val(TotMrpAmt) + Val(NetAmt)

                End If

            Next I

            ' FrtTaxper still holds the last item's tax name, so the whole difference is taxed
            ' under that one plan.
            If P_MrpToMrp = 1 Then

                ' The difference can have either sign. For example, P_SAmount 1000 against an MRP
                ' total of 1180 gives -180.
                FinAMount = Val(P_SAmount) - Val(TotMrpAmt)
                If FrtTaxper.ToString.Trim <> "" Then

                    ' The tax is computed on the absolute difference, and the sign is put back
                    ' when the rows are written.
                    If Val(FinAMount) < 0 Then
                        NetDiffAmt = 0 - Val(FinAMount)
                    Else
                        NetDiffAmt = Val(FinAMount)
                    End If

                    ' This uses the same plan query as per-item mode, but the base here is the
                    ' whole difference and not an item amount.
                    ssqlMrp = "Select Party.Pname As Party,Party.Pcode As Pcode,Taxplan.* From Taxplan INNER JOIN Party On Taxplan.Account = Party.Pcode Where Taxname = '" & FrtTaxper & "' Order By [orderby]"

                    temprs.Open(ssqlMrp, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                    RCOUNT = temprs.RecordCount
                    If RCOUNT > 0 Then
                        While (Not temprs.EOF)
                            If Not IsDBNull(temprs.Fields("Percent").Value) Then
                                If Not temprs.Fields("Percent").Value.ToString = "" Then
                                    Ecessper = temprs.Fields("Percent").Value
                                Else
                                    Ecessper = 0
                                End If
                            Else
                                Ecessper = 0
                            End If

                            If Not IsDBNull(temprs.Fields("LessPerOnAmt").Value) Then
                                If Not temprs.Fields("LessPerOnAmt").Value.ToString = "" Then
                                    Disper = Format(temprs.Fields("LessPerOnAmt").Value, "########0.00")
                                Else
                                    Disper = 0
                                End If
                            Else
                                Disper = 0
                            End If

                            If temprs.Fields("TaxonFree").Value = True Then
                                Qty = Val(Qty) + Val(FreeQty)
                            End If

                            If temprs.Fields("CalculateOn").Value = "2" And temprs.Fields("TaxSur").Value = "1" Then
                                TOTSURCHARGEINBED = 0
                            End If

                            ' TaxOnRate values 1 and 2 both tax the full difference. Value 3
                            ' extracts the tax-exclusive part and applies no abatement here.
                            If temprs.Fields("TaxOnRate").Value = "1" Then
                                TAXTotal = Val(NetDiffAmt)
                            ElseIf temprs.Fields("TaxOnRate").Value = "2" Then
                                TAXTotal = Val(NetDiffAmt)
                            ElseIf temprs.Fields("TaxOnRate").Value = "3" Then
                                FinAMountPerc = 100 + Val(Ecessper)
                                BaseAmt = 0
                                LessAmt = 0
                                TAXTotal = Val(NetDiffAmt)
                                If Val(Disper) > 0 Then
                                    LessAmt = Val(TAXTotal) * Val(Disper) / 100
                                End If
                                If Val(TAXTotal) > 0 Then
                                    If Val(FinAMountPerc) > 0 Then
                                        BaseAmt = Val(TAXTotal) / Val(FinAMountPerc) * 100
                                    End If
                                End If
                                TAXTotal = Val(BaseAmt)
                            End If

                            ' Earlier plan rows' taxes feed into this base the same way as in
                            ' per-item mode, including the TaxSur value 2 override below.
                            TAXTotal = Val(TAXTotal) + Val(TOTSURCHARGEINBED)

                            If temprs.Fields("TaxSur").Value = 2 Then
                                TAXTotal = TOTSURCHARGEINBED
                            End If

                            TaxAmt = Val(TAXTotal) * Val(Ecessper) / 100
                            TOTSURCHARGEINBED = Val(TOTSURCHARGEINBED) + Val(TaxAmt)

                            ' A non-zero test is used here, unlike the per-item branch, although
                            ' the base is already non-negative at this point.
                            If Val(TaxAmt) <> 0 Then

                                TTAX = Val(TTAX) + Val(TaxAmt)

                                vTaxCode = temprs.Fields("Pcode").Value
                                RoundUBY = 0

                                For NicNo = 1 To frm.MSHFlexGrid1.Rows - 1
                                    If frm.MSHFlexGrid1.get_TextMatrix(NicNo, 4) = "BY SALES RETURN" Then
                                        TaxRowCode = CInt(Val(frm.MSHFlexGrid1.get_TextMatrix(NicNo, 5)))

                                        If Val(vTaxCode) = Val(TaxRowCode) Then
                                            RoundUBY = NicNo
                                            Exit For
                                        End If
                                    End If

                                Next NicNo
                                If RoundUBY > 0 Then
                                    RowNo = RoundUBY
                                Else
                                    RowNo = frm.MSHFlexGrid1.Rows
                                    frm.MSHFlexGrid1.Rows = RowNo + 1
                                End If

                                ' A negative difference posts negative base and tax amounts, and a
                                ' positive one posts positive amounts.
                                If Val(FinAMount) < 0 Then
                                    TAXTotal = 0 - Val(TAXTotal)
                                    TaxAmt = 0 - Val(TaxAmt)
                                End If

                                TotalNetAmt = Val(TAXTotal)
                                TotalTaxAmt = Val(TaxAmt)

                                If Not IsDBNull(temprs.Fields("Party").Value) Then
                                    frm.MSHFlexGrid1.set_TextMatrix(RowNo, 0, temprs.Fields("Party").Value)
                                Else
                                    frm.MSHFlexGrid1.set_TextMatrix(RowNo, 0, "")
                                End If
                                frm.MSHFlexGrid1.set_TextMatrix(RowNo, 1, Val(frm.MSHFlexGrid1.get_TextMatrix(RowNo, 1)) + Val(TotalNetAmt))
                                frm.MSHFlexGrid1.set_TextMatrix(RowNo, 1, Format(Val(frm.MSHFlexGrid1.get_TextMatrix(RowNo, 1)), "########0.00"))
                                frm.MSHFlexGrid1.set_TextMatrix(RowNo, 3, Val(frm.MSHFlexGrid1.get_TextMatrix(RowNo, 3)) + Val(TotalTaxAmt))
                                frm.MSHFlexGrid1.set_TextMatrix(RowNo, 3, Format(Val(frm.MSHFlexGrid1.get_TextMatrix(RowNo, 3)), "########0.00"))
                                frm.MSHFlexGrid1.set_TextMatrix(RowNo, 4, "BY SALES RETURN")
                                frm.MSHFlexGrid1.set_TextMatrix(RowNo, 5, temprs.Fields("Pcode").Value)
                            End If

                            temprs.MoveNext()
                        End While

                    End If

                    If Not (temprs Is Nothing) Then

                        temprs.Close()

                    End If

                    ' The remainder after tax goes to the code 7 row, so the tax rows and this row
                    ' add up to the difference. For example, -180 with one 18% inclusive plan
                    ' gives tax -27.46 and net -152.54.
                    If Val(FinAMount) <> 0 Then

                        If Val(FinAMount) < 0 Then
                            NetAmt = 0 - Val(FinAMount)
                        Else
                            NetAmt = Val(FinAMount)
                        End If

                        ' TTAX holds the unsigned taxes posted above, so it is subtracted from the
                        ' magnitude before the sign is put back.
                        NetAmt = Val(NetAmt) - Val(TTAX)
                        If Val(FinAMount) < 0 Then
                            NetAmt = 0 - Val(NetAmt)
                        End If

                        RoundUBY = 0
                        For NicNo = 1 To frm.MSHFlexGrid1.Rows - 1
                            If frm.MSHFlexGrid1.get_TextMatrix(NicNo, 4) = "BY SALES RETURN" Then
                                SRetRowCode = Val(frm.MSHFlexGrid1.get_TextMatrix(NicNo, 5))
                                If Val(SRetName) = Val(SRetRowCode) Then
                                    RoundUBY = NicNo
                                    Exit For
                                End If
                            End If
                        Next NicNo
                        If RoundUBY > 0 Then
                            RowNo = RoundUBY
                        Else
                            RowNo = frm.MSHFlexGrid1.Rows
                            frm.MSHFlexGrid1.Rows = RowNo + 1
                        End If

                        frm.MSHFlexGrid1.set_TextMatrix(RowNo, 0, sTAXPER.ToUpper)
                        frm.MSHFlexGrid1.set_TextMatrix(RowNo, 3, Val(frm.MSHFlexGrid1.get_TextMatrix(RowNo, 3)) + Val(NetAmt))
                        frm.MSHFlexGrid1.set_TextMatrix(RowNo, 3, Format(Val(frm.MSHFlexGrid1.get_TextMatrix(RowNo, 3)), "########0.00"))
                        frm.MSHFlexGrid1.set_TextMatrix(RowNo, 4, "BY SALES RETURN")
                        frm.MSHFlexGrid1.set_TextMatrix(RowNo, 5, Val(SRetName))
                    End If

                End If

            End If

        End If

        ' The total covers every data row in column 3, not just the return rows.
        If frm.MSHFlexGrid1.Rows > 1 Then
            For I = frm.MSHFlexGrid1.Rows - 1 To 1 Step -1
                CellAmt = frm.MSHFlexGrid1.get_TextMatrix(I, 3)
                TotalAmt = Val(TotalAmt) + Val(CellAmt)
            Next I
        End If

        ' The header row is kept fixed only when at least one data row exists, since a fixed row
        ' needs a row below it.
        If frm.MSHFlexGrid1.Rows > 1 Then
            frm.MSHFlexGrid1.FixedRows = 1
        End If

        ' The same two-decimal text is written to Text12 and returned, so the caller and the form
        ' see the same figure.
        frm.Text12.Text = Format(Val(TotalAmt), "########0.00")
        Sk_AddSRetToFooterDetail = Format(Val(TotalAmt), "########0.00")

        ' The locals are cleared after the return value has already been set, so clearing them
        ' does not change what the caller gets.
        frm = Nothing

        TotalAmt = 0
        NetDiffAmt = 0
        FinAMount = 0
        TotMrpAmt = 0
        TTAX = 0
        TotalTaxAmt = 0
        TotalNetAmt = 0
        TaxRowCode = 0
        vTaxCode = 0
        TaxDisAmt = 0
        TaxAmt = 0
        LessAmt = 0
        BaseAmt = 0
        FinAMountPerc = 0
        RateValue = 0
        MrpValue = 0
        TOTSURCHARGEINBED = 0
        Disper = 0
        Ecessper = 0
        RCOUNT = 0
        RowNo = 0
        SRetRowCode = 0
        NicNo = 0
        RoundUBY = 0
        NetAmt = 0
        DisAmt = 0
        TAXTotal = 0
        ItemAmt = 0
        DisPerc = 0
        FreeQty = 0
        MrpRate = 0
        Rate = 0
        Qty = 0
        FrtTaxper = 0
        sTAXPER = Nothing
        SRetName = 0
        CellAmt = 0
        I = 0
        temprs = Nothing
        ssql = Nothing
        ssqlMrp = Nothing

    End Function

End Module
