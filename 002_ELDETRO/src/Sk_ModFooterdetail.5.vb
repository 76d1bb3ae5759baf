' Posts sales-return lines into the footer grid of a billing form, which is passed in late-bound,
' and returns the new footer total. It first removes any rows marked "BY SALES RETURN" and then
' rebuilds them from parallel list boxes that hold a tax name, quantity, free quantity, discount
' percent, rate and MRP for each returned item. In rate mode (P_MrpToMrp = 0) each item adds its
' negative value to a summary row keyed by account code 7. It also adds one row per tax account
' from the Taxplan table. In MRP mode (P_MrpToMrp = 1) the gap between P_SAmount and the summed
' MRP value is split into tax rows and a summary row. Grid column 0 holds the account name, column
' 1 the taxable base, column 3 the amount, column 4 the marker text and column 5 the account code.
Imports ADODB
Imports VB = Microsoft.VisualBasic

Partial Module Sk_ModFooterdetail

    Public Function Sk_AddSRetToFooterDetail_2(ByRef P_Frm As Object, ByRef P_TAXPERLIST As ListBox, ByRef P_QtyList As ListBox, ByRef P_FreeList As ListBox, ByRef P_DISLIST As ListBox, ByRef P_RateList As ListBox, ByRef P_MRPLIST As ListBox, Optional ByRef P_POSTINGINAC As Integer = 0, Optional ByRef P_MrpToMrp As Integer = 0, Optional ByRef P_SAmount As Double = 0) As Object
        ' Any failing statement is skipped and execution moves on. A missing Taxplan field or a
        ' list shorter than P_TAXPERLIST therefore leaves values at their last state instead of
        ' stopping the function.
        On Error Resume Next
        Dim I As Double
        Dim SRetAmt, Tots, GrosTotal, AMOUNT As Double
        Dim RowNo, N, SrowNo, Pcode1 As Integer
        Dim TTots, Xtots, SrCode As Double
        Dim TAXTOT, PERTOT, STOT, TAXONTOT, EXTOT, ExTOnType, Totmrp As Double
        Dim PERCENT, LPERON, LPERONAMT, LPERAMT, FLPERONAMT As Double
        Dim T_AMT, MRPTOT, SURTOT, SRT_AMT As Double
        Dim MRP, Free, DISPER As Double
        Dim SRTaxName As String = String.Empty
        Dim ExCode, tLine As Integer
        Dim tDbName As String = String.Empty
        Dim UnitCode, tAmt As Double
        Dim SqlStr As String = String.Empty
        Dim strSrRet As String = String.Empty
        ' Every grid and textbox access goes through this late-bound reference. The form must
        ' expose MSHFlexGrid1 and Text12, or those statements silently do nothing.
        Dim tbox As Object = P_Frm
        Dim Rect As New Recordset
        With Rect

            ' Old sales-return rows are removed first so that a repeated call rebuilds them
            ' instead of adding to them twice.
            If tbox.MSHFlexGrid1.Rows > 1 Then
                ' The loop walks from the bottom up, so removing a row never shifts an index that
                ' has not been visited yet. Row 0 is the header and is never checked.
                For I = tbox.MSHFlexGrid1.Rows - 1 To 1 Step -1
                    If tbox.MSHFlexGrid1.TextMatrix(I, 4) = "BY SALES RETURN" Then
                        tAmt = tbox.MSHFlexGrid1.TextMatrix(I, 3)
                        tbox.Text12.Text = Val(tbox.Text12.Text) - Val(tAmt)
                        ' The matched row is moved to the last position and the row count is then
                        ' cut by one, which deletes it from the grid.
                        tbox.MSHFlexGrid1.RowPosition(I) = tbox.MSHFlexGrid1.Rows - 1
                        tbox.MSHFlexGrid1.Rows = tbox.MSHFlexGrid1.Rows - 1
                    End If
                Next
            End If
            ' Code 7 identifies the summary sales-return row in column 5. Tax rows are told apart
            ' from it by their own account codes.
            UnitCode = 7


            ' The label written to column 0 of the summary row comes from this lookup for code 7
            ' in the Party table.
            strSrRet = SK_CodeStr("Pname", "Pcode", 7, "Party", pms.G_Con)

            If P_POSTINGINAC > 0 Then


                ' Each pass handles one returned item. The lists are read by the same index I.
                For I = 0 To P_TAXPERLIST.Items.Count - 1

                    SRTaxName = P_TAXPERLIST.GetItemText(P_TAXPERLIST.Items(I))

                    ' Val turns non-numeric or empty list text into 0, so a blank entry counts as
                    ' zero quantity, rate or discount.
                    STOT = Val(P_QtyList.GetItemText(P_QtyList.Items(I)))
                    SRT_AMT = Val(P_RateList.GetItemText(P_RateList.Items(I)))
                    MRP = Val(P_MRPLIST.GetItemText(P_MRPLIST.Items(I)))
                    Free = Val(P_FreeList.GetItemText(P_FreeList.Items(I)))
                    DISPER = Val(P_DISLIST.GetItemText(P_DISLIST.Items(I)))



                    ' Rate mode posts each item separately. Any other mode only adds to an MRP
                    ' total that is handled after the loop.
                    If P_MrpToMrp = 0 Then

                        ' The line value is quantity times rate, negated so that it lowers the
                        ' footer. For example, 2 units at 50 give -100.
                        TTots = Val(STOT) * Val(SRT_AMT) - Val(Xtots)
                        RowNo = 0
                        TTots = -Val(TTots)
                        ' The code looks for an existing summary row marked "BY SALES RETURN" with
                        ' code 7, so that several items add into a single row.
                        For N = 1 To tbox.MSHFlexGrid1.Rows - 1
                            If tbox.MSHFlexGrid1.TextMatrix(N, 4) = "BY SALES RETURN" Then
                                SrCode = Val(tbox.MSHFlexGrid1.TextMatrix(N, 5))
                                If Val(UnitCode) = Val(SrCode) Then
                                    RowNo = N
                                    Exit For
                                End If
                            End If

                        Next N

                        ' With no match, a row is appended at the current row count, which becomes
                        ' the new last index.
                        If RowNo > 0 Then
                            SrowNo = RowNo
                        Else
                            SrowNo = tbox.MSHFlexGrid1.Rows

                            tbox.MSHFlexGrid1.Rows = SrowNo + 1
                        End If
                        T_AMT = -Val(ExTOnType)
                        TAXTOT = -Val(TAXONTOT)

                        tbox.MSHFlexGrid1.TextMatrix(SrowNo, 0) = strSrRet.ToUpper
                        ' Column 3 adds to its current value instead of replacing it, and is then
                        ' reformatted to two decimals.
                        tbox.MSHFlexGrid1.TextMatrix(SrowNo, 3) = Val(tbox.MSHFlexGrid1.TextMatrix(SrowNo, 3)) + Val(TTots)

                        tbox.MSHFlexGrid1.TextMatrix(SrowNo, 3) = Format(Val(tbox.MSHFlexGrid1.TextMatrix(SrowNo, 3)), "########0.00")

                        tbox.MSHFlexGrid1.TextMatrix(SrowNo, 4) = "BY SALES RETURN"
                        tbox.MSHFlexGrid1.TextMatrix(SrowNo, 5) = Val(UnitCode)

                        ' Tax rows are built only when the item has a tax name.
                        If SRTaxName.ToString.Trim <> "" Then

                            ' The Taxplan rows for this tax name are joined to Party to get the
                            ' posting account's name and code. They are read in orderby sequence
                            ' because later rows can tax the running total of earlier ones. Single
                            ' quotes are doubled so the name stays inside the SQL string.
                            tDbName = "Select Party.Pname As Party,Party.Pcode As Pcode,Taxplan.* From Taxplan INNER JOIN Party On Taxplan.Account = Party.Pcode " & _
                                      "Where Taxname = '" & Replace(SRTaxName, "'", "''") & "' Order By [orderby]"

                            ' A static cursor is used so that RecordCount gives a real count that
                            ' can be tested before looping.
                            .Open(tDbName, pms.G_Con, CursorTypeEnum.adOpenStatic)
                            tLine = .RecordCount
                            If tLine > 0 Then
                                While Not .EOF
                                    ' A null or empty Percent is treated as a 0% rate.
                                    If Not IsDBNull(.Fields("Percent").Value) Then
                                        If .Fields("Percent").Value.ToString <> "" Then
                                            PERCENT = .Fields("Percent").Value
                                        Else
                                            PERCENT = 0
                                        End If
                                    Else
                                        PERCENT = 0
                                    End If
                                    ' LessPerOnAmt is the percentage of the base that is taken off
                                    ' before tax. A null or empty value means nothing is taken
                                    ' off.
                                    If Not IsDBNull(.Fields("LessPerOnAmt").Value) Then
                                        If .Fields("LessPerOnAmt").Value.ToString <> "" Then
                                            LPERON = Format(.Fields("LessPerOnAmt").Value, "########0.00")
                                        Else
                                            LPERON = 0
                                        End If
                                    Else
                                        LPERON = 0
                                    End If

                                    ' When TaxonFree is set, free units join the taxable quantity.
                                    ' STOT keeps the enlarged value for the tax rows that follow.
                                    If .Fields("TaxonFree").Value = True Then

                                        STOT = Val(STOT) + Val(Free)
                                    End If

                                    ' CalculateOn 2 together with TaxSur 1 resets the running tax
                                    ' sum, so this row is not charged on the taxes before it.
                                    If .Fields("CalculateOn").Value = "2" And .Fields("TaxSur").Value = "1" Then
                                        SURTOT = 0
                                    End If

                                    ' TaxOnRate picks the base: 1 uses quantity times rate, and 2
                                    ' uses quantity times MRP.
                                    If .Fields("TaxOnRate").Value = "1" Then
                                        ExTOnType = Val(STOT) * Val(SRT_AMT)
                                        Totmrp = Val(STOT) * Val(MRP)
                                        PERTOT = Val(STOT) * Val(SRT_AMT)
                                    ElseIf .Fields("TaxOnRate").Value = "2" Then
                                        ExTOnType = Val(STOT) * Val(MRP)
                                        Totmrp = Val(STOT) * Val(MRP)
                                        PERTOT = Val(STOT) * Val(SRT_AMT)
                                    ' TaxOnRate 3 treats MRP as tax-inclusive and backs the tax
                                    ' out. For example, 2 units at MRP 118 with 18% give 236 / 118
                                    ' × 100 = 200.
                                    ElseIf .Fields("TaxOnRate").Value = "3" Then
                                        LPERAMT = (100 + Val(PERCENT))
                                        LPERONAMT = 0
                                        FLPERONAMT = 0
                                        ExTOnType = Val(STOT) * Val(MRP)
                                        If Val(LPERON) > 0 Then
                                            FLPERONAMT = (Val(ExTOnType) * Val(LPERON)) / 100
                                        End If
                                        If Val(ExTOnType) > 0 Then
                                            If Val(LPERAMT) > 0 Then
                                                LPERONAMT = Val(ExTOnType) / Val(LPERAMT) * 100
                                            End If
                                        End If
                                        ExTOnType = Val(LPERONAMT)

                                        Totmrp = Val(LPERONAMT)
                                        PERTOT = Val(STOT) * Val(SRT_AMT)
                                        TAXONTOT = Val(LPERONAMT)
                                    End If

                                    ' A discount amount is computed only when both the base and
                                    ' the discount percent are positive. Otherwise it is 0.
                                    If Val(ExTOnType) > 0 And Val(DISPER) > 0 Then
                                        Tots = ((Val(ExTOnType) * Val(DISPER)) / 100)
                                    Else
                                        Tots = 0
                                    End If


                                    ' The less-percent cut is rounded to two decimals, because the
                                    ' Format text is assigned back to a Double.
                                    If Val(LPERON) > 0 Then
                                        FLPERONAMT = ((Val(ExTOnType) * Val(LPERON)) / 100)
                                        FLPERONAMT = Format(Val(FLPERONAMT), "########0.00")
                                    End If
                                    ' The cut is taken from the base before tax. For example, a
                                    ' base of 200 with LessPerOnAmt 10 leaves 180.
                                    ExTOnType = Val(ExTOnType) - Val(FLPERONAMT)
                                    ' The discount reduces the base only for rate-based tax rows
                                    ' (TaxOnRate 1) that are marked to apply it before tax
                                    ' (afterbefore = 1).
                                    If .Fields("afterbefore").Value = 1 And .Fields("TaxOnRate").Value = "1" Then
                                        ExTOnType = Val(ExTOnType) - Val(Tots)
                                    End If

                                    ' Tax from earlier Taxplan rows is added to the base, which
                                    ' gives tax on tax.
                                    ExTOnType = Val(ExTOnType) + Val(SURTOT)

                                    ' TaxSur 2 taxes only the earlier taxes and ignores the item
                                    ' value.
                                    If .Fields("TaxSur").Value = 2 Then
                                        ExTOnType = SURTOT
                                    End If
                                    ' The tax amount is base times percent. For example, a base of
                                    ' 200 at 18% gives 36.
                                    TAXONTOT = Val(ExTOnType) * Val(PERCENT) / 100

                                    ' The running tax sum feeds the base of later rows through the
                                    ' SURTOT addition and the TaxSur 2 rule.
                                    SURTOT = Val(SURTOT) + Val(TAXONTOT)

                                    ' Rows that yield zero or negative tax add no grid line.
                                    If Val(TAXONTOT) > 0 Then


                                        ExCode = .Fields("Pcode").Value
                                        RowNo = 0
                                        ' The code looks for an existing sales-return row for this
                                        ' tax account's code, so the same tax from several items
                                        ' adds up on one row.
                                        For N = 1 To tbox.MSHFlexGrid1.Rows - 1
                                            If tbox.MSHFlexGrid1.TextMatrix(N, 4) = "BY SALES RETURN" Then
                                                Pcode1 = Val(tbox.MSHFlexGrid1.TextMatrix(N, 5))
                                                If Val(ExCode) = Val(Pcode1) Then
                                                    RowNo = N
                                                    Exit For
                                                End If
                                            End If
                                        Next N

                                        If RowNo > 0 Then
                                            SrowNo = RowNo

                                        Else
                                            SrowNo = tbox.MSHFlexGrid1.Rows

                                            tbox.MSHFlexGrid1.Rows = SrowNo + 1


                                        End If

                                        ' Both values are negated so the return lowers the footer.
                                        ' The 200 / 36 example adds -200 to column 1 and -36 to
                                        ' column 3.
                                        T_AMT = -Val(ExTOnType)
                                        TAXTOT = -Val(TAXONTOT)
                                        If Not IsDBNull(.Fields("Party").Value) Then
                                            tbox.MSHFlexGrid1.TextMatrix(SrowNo, 0) = .Fields("Party").Value
                                        Else
                                            tbox.MSHFlexGrid1.TextMatrix(SrowNo, 0) = ""
                                        End If
                                        ' Column 1 adds up the taxable base and column 3 adds up
                                        ' the tax, each reformatted to two decimals.
                                        tbox.MSHFlexGrid1.TextMatrix(SrowNo, 1) = Val(tbox.MSHFlexGrid1.TextMatrix(SrowNo, 1)) + Val(T_AMT)
                                        tbox.MSHFlexGrid1.TextMatrix(SrowNo, 1) = Format(Val(tbox.MSHFlexGrid1.TextMatrix(SrowNo, 1)), "########0.00")

                                        tbox.MSHFlexGrid1.TextMatrix(SrowNo, 3) = Val(tbox.MSHFlexGrid1.TextMatrix(SrowNo, 3)) + Val(TAXTOT)
                                        tbox.MSHFlexGrid1.TextMatrix(SrowNo, 3) = Format(Val(tbox.MSHFlexGrid1.TextMatrix(SrowNo, 3)), "########0.00")
                                        tbox.MSHFlexGrid1.TextMatrix(SrowNo, 4) = "BY SALES RETURN"

                                        tbox.MSHFlexGrid1.TextMatrix(SrowNo, 5) = .Fields("Pcode").Value

                                        ' EXTOT adds up the negated tax of rate mode.
                                        EXTOT = Val(EXTOT) + Val(TAXTOT)

                                    End If

                                    .MoveNext()
                                End While
                            End If
                            ' The recordset is closed so the next item can reopen it with a new
                            ' query.
                            If Not Rect Is Nothing Then .Close()


                        End If


                    Else
                        ' MRP mode only adds up quantity times MRP here. Posting happens after all
                        ' items are read.
                        TTots = Val(STOT) * Val(MRP)
                        MRPTOT = Val(MRPTOT) + Val(TTots)
                    End If


                Next I

                ' In MRP mode the difference between the sale amount and the total MRP value is
                ' what gets split into tax and net amounts.
                If P_MrpToMrp = 1 Then
                    ' For example, P_SAmount 500 and MRPTOT 618 give GrosTotal -118.
                    GrosTotal = Val(CStr(P_SAmount)) - Val(MRPTOT)
                    ' SRTaxName still holds the tax name of the last list item, so that single tax
                    ' plan is applied to the whole difference.
                    If SRTaxName.Trim <> "" Then
                        ' The tax is computed on the magnitude of the difference, and the sign is
                        ' applied when the row is written.
                        If Val(GrosTotal) < 0 Then
                            AMOUNT = -Val(GrosTotal)
                        Else
                            AMOUNT = Val(GrosTotal)
                        End If
                        ' This is the same Taxplan-to-Party query as in rate mode, ordered so that
                        ' tax-on-tax rows come after their inputs.
                        SqlStr = "Select Party.Pname As Party,Party.Pcode As Pcode,Taxplan.* From Taxplan INNER JOIN Party On Taxplan.Account = Party.Pcode " & _
                                      "Where Taxname = '" & Replace(SRTaxName, "'", "''") & "' Order By [orderby]"

                        .Open(SqlStr, pms.G_Con, CursorTypeEnum.adOpenStatic)
                        tLine = .RecordCount
                        If tLine > 0 Then
                            While Not .EOF
                                If Not IsDBNull(.Fields("Percent").Value) Then
                                    If .Fields("Percent").Value.ToString <> "" Then
                                        PERCENT = .Fields("Percent").Value
                                    Else
                                        PERCENT = 0
                                    End If
                                Else
                                    PERCENT = 0
                                End If
                                If Not IsDBNull(.Fields("LessPerOnAmt").Value) Then
                                    If .Fields("LessPerOnAmt").Value.ToString <> "" Then
                                        LPERON = Format(.Fields("LessPerOnAmt").Value, "########0.00")
                                    Else
                                        LPERON = 0
                                    End If
                                Else
                                    LPERON = 0
                                End If

                                If .Fields("TaxonFree").Value = True Then

                                    STOT = Val(STOT) + Val(Free)
                                End If
                                If .Fields("CalculateOn").Value = "2" And .Fields("TaxSur").Value = "1" Then
                                    SURTOT = 0
                                End If
                                ' In this mode TaxOnRate 1 and 2 both tax the whole difference.
                                ' The less-percent cut and the discount are not applied to the
                                ' base here.
                                If .Fields("TaxOnRate").Value = "1" Then
                                    ExTOnType = Val(AMOUNT)

                                ElseIf .Fields("TaxOnRate").Value = "2" Then
                                    ExTOnType = Val(AMOUNT)
                                ' TaxOnRate 3 backs the tax out of the difference. For example,
                                ' 118 at 18% gives a base of 100 and a tax of 18.
                                ElseIf .Fields("TaxOnRate").Value = "3" Then
                                    LPERAMT = (100 + Val(PERCENT))
                                    LPERONAMT = 0
                                    FLPERONAMT = 0
                                    ExTOnType = Val(AMOUNT)
                                    If Val(LPERON) > 0 Then
                                        FLPERONAMT = ((Val(ExTOnType) * Val(LPERON)) / 100)
                                    End If
                                    If Val(ExTOnType) > 0 Then
                                        If Val(LPERAMT) > 0 Then
                                            LPERONAMT = Val(ExTOnType) / Val(LPERAMT) * 100
                                        End If
                                    End If
                                    ExTOnType = Val(LPERONAMT)
                                End If
                                ' Earlier tax is added to the base, and TaxSur 2 keeps only that
                                ' earlier tax, as in rate mode.
                                ExTOnType = Val(ExTOnType) + Val(SURTOT)

                                If .Fields("TaxSur").Value = 2 Then
                                    ExTOnType = SURTOT
                                End If
                                TAXONTOT = Val(ExTOnType) * Val(PERCENT) / 100

                                SURTOT = Val(SURTOT) + Val(TAXONTOT)

                                ' Zero tax jumps to the MoveNext label, which skips the row lookup
                                ' and the grid write for this Taxplan row.
                                If Val(TAXONTOT) = 0 Then GoTo FIRSTNEXT

                                ' EXTOT adds up the unsigned tax, which is later subtracted from
                                ' the difference to get the net part.
                                EXTOT = Val(EXTOT) + Val(TAXONTOT)

                                ExCode = .Fields("Pcode").Value
                                RowNo = 0
                                For N = 1 To tbox.MSHFlexGrid1.Rows - 1
                                    If tbox.MSHFlexGrid1.TextMatrix(N, 4) = "BY SALES RETURN" Then
                                        Pcode1 = Val(tbox.MSHFlexGrid1.TextMatrix(N, 5))
                                        If Val(ExCode) = Val(Pcode1) Then
                                            RowNo = N
                                            Exit For
                                        End If
                                    End If

                                Next N

                                ' A matching tax-account row is reused; otherwise a new one is
                                ' appended.
                                If RowNo > 0 Then
                                    SrowNo = RowNo

                                Else
                                    SrowNo = tbox.MSHFlexGrid1.Rows

                                    tbox.MSHFlexGrid1.Rows = SrowNo + 1


                                End If

                                ' The sign follows the difference. A negative GrosTotal makes the
                                ' tax negative, so -118 posts -18 as tax.
                                If Val(GrosTotal) < 0 Then
                                    ExTOnType = -Val(ExTOnType)
                                    TAXONTOT = -Val(TAXONTOT)
                                End If
                                TAXTOT = Val(TAXONTOT)
                                If Not IsDBNull(.Fields("Party").Value) Then
                                    tbox.MSHFlexGrid1.TextMatrix(SrowNo, 0) = .Fields("Party").Value
                                Else
                                    tbox.MSHFlexGrid1.TextMatrix(SrowNo, 0) = ""
                                End If
                                tbox.MSHFlexGrid1.TextMatrix(SrowNo, 1) = Val(tbox.MSHFlexGrid1.TextMatrix(SrowNo, 1)) + Val(T_AMT)
                                tbox.MSHFlexGrid1.TextMatrix(SrowNo, 1) = Format(Val(tbox.MSHFlexGrid1.TextMatrix(SrowNo, 1)), "########0.00")

                                ' Column 3 of the tax-account row takes the signed tax.
                                tbox.MSHFlexGrid1.TextMatrix(SrowNo, 3) = Val(tbox.MSHFlexGrid1.TextMatrix(SrowNo, 3)) + Val(TAXTOT)
                                tbox.MSHFlexGrid1.TextMatrix(SrowNo, 3) = Format(Val(tbox.MSHFlexGrid1.TextMatrix(SrowNo, 3)), "########0.00")
                                tbox.MSHFlexGrid1.TextMatrix(SrowNo, 4) = "BY SALES RETURN"

                                tbox.MSHFlexGrid1.TextMatrix(SrowNo, 5) = .Fields("Pcode").Value

FIRSTNEXT:
                                .MoveNext()
                            End While
                        End If
                        If Not Rect Is Nothing Then .Close()
                        ' A zero difference needs no summary row, so the code jumps past it.
                        If Val(GrosTotal) = 0 Then GoTo NextSco
                        ' EXTOT is rounded to two decimals so the net part matches the rounded tax
                        ' rows.
                        EXTOT = Format(Val(EXTOT), "########0.00")
                        If Val(GrosTotal) < 0 Then
                            TTots = -Val(GrosTotal)
                        Else
                            TTots = Val(GrosTotal)
                        End If
                        ' The net part is the difference minus the tax, with the sign put back. In
                        ' the example, 118 - 18 = 100, which becomes -100, and together with -18
                        ' the rows add up to -118.
                        TTots = Val(TTots) - Val(EXTOT)
                        If Val(GrosTotal) < 0 Then
                            TTots = -Val(TTots)
                        End If
                        ' The net part goes to the summary row with code 7, reusing it if it
                        ' exists and appending it otherwise.
                        RowNo = 0
                        For N = 1 To tbox.MSHFlexGrid1.Rows - 1
                            If tbox.MSHFlexGrid1.TextMatrix(N, 4) = "BY SALES RETURN" Then
                                SrCode = Val(tbox.MSHFlexGrid1.TextMatrix(N, 5))
                                If Val(UnitCode) = Val(SrCode) Then
                                    RowNo = N
                                    Exit For
                                End If
                            End If

                        Next N
                        If RowNo > 0 Then
                            SrowNo = RowNo
                        Else
                            SrowNo = tbox.MSHFlexGrid1.Rows

                            tbox.MSHFlexGrid1.Rows = SrowNo + 1
                        End If
                        tbox.MSHFlexGrid1.TextMatrix(SrowNo, 0) = strSrRet.ToUpper
                        tbox.MSHFlexGrid1.TextMatrix(SrowNo, 3) = Val(tbox.MSHFlexGrid1.TextMatrix(SrowNo, 3)) + Val(TTots)

                        tbox.MSHFlexGrid1.TextMatrix(SrowNo, 3) = Format(Val(tbox.MSHFlexGrid1.TextMatrix(SrowNo, 3)), "########0.00")

                        tbox.MSHFlexGrid1.TextMatrix(SrowNo, 4) = "BY SALES RETURN"
                        tbox.MSHFlexGrid1.TextMatrix(SrowNo, 5) = Val(UnitCode)

NextSco:
                    End If
                End If
            End If

            ' The footer total is the sum of column 3 over every data row, not only the
            ' sales-return rows.
            If tbox.MSHFlexGrid1.Rows > 1 Then
                For I = tbox.MSHFlexGrid1.Rows - 1 To 1 Step -1
                    ' Val turns an empty cell into 0, so blank rows add nothing to the total.
                    tAmt = tbox.MSHFlexGrid1.TextMatrix(I, 3)
                    SRetAmt = Val(SRetAmt) + Val(tAmt)
                Next
            End If

            ' The header row is kept fixed only while at least one data row exists.
            If tbox.MSHFlexGrid1.Rows > 1 Then
                tbox.MSHFlexGrid1.FixedRows = 1
            End If
            ' Text12 is fully overwritten with the new total, which replaces the adjustment made
            ' while the old rows were removed.
            tbox.Text12.Text = Format(Val(SRetAmt), "########0.00")
            Sk_AddSRetToFooterDetail_2 = Format(Val(SRetAmt), "########0.00")

            ' The form reference, the recordset and the local totals are cleared before the
            ' function returns.
            tbox = Nothing
            SRetAmt = 0
            AMOUNT = 0
            GrosTotal = 0
            MRPTOT = 0
            TAXTOT = 0
            I = 0
            N = 0
            tAmt = 0
            TTots = 0
            Xtots = 0
            TAXONTOT = 0
            EXTOT = 0
            PERTOT = 0
            STOT = 0
            ExTOnType = 0
            Totmrp = 0
            PERCENT = 0
            LPERON = 0
            LPERONAMT = 0
            FLPERONAMT = 0
            LPERAMT = 0
            Tots = 0
            Pcode1 = 0
            ExCode = 0
            tLine = 0
            SrowNo = 0
            RowNo = 0
            SrCode = 0
            UnitCode = 0
            MRP = 0
            Free = 0
            DISPER = 0
            SRTaxName = Nothing
            tDbName = Nothing
            T_AMT = 0
            SRT_AMT = 0
            SURTOT = 0
            Rect = Nothing
            strSrRet = Nothing
            SqlStr = Nothing
        End With
    End Function


End Module
