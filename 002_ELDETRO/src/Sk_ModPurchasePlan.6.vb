' Works out sale, trade, institution and MRP rates for one product from the purchase figures
' passed in, following the rules of a named purchase plan, and writes each result into its text
' box. Per-product overrides from dmDetectPlanDetailType are parsed first; when one is present it
' replaces the plan's base-rate name, sign and percentage for that rate. The Purchaseplan row then
' decides which of the four rate steps run. Each step picks a base rate from the arguments,
' adjusts it for scheme, discount, excise, KOT or the product's pmargin, then adds or subtracts a
' percentage. The steps share one set of working variables, so each step resets them before use.
Option Strict Off
Option Explicit On

Imports ADODB
Partial Module Sk_ModPurchasePlan
    ''' <summary>
    ''' Results leave only through the text boxes, because no return value is ever assigned and the
    ''' caller gets Nothing back. P_Pno feeds both the override lookup and the product margin query,
    ''' where it is used as a number. P_Mrpbox defaults to Nothing, so a caller whose plan or
    ''' overrides switch on the MRP step must pass a box. Otherwise the write to it fails and is
    ''' skipped.
    ''' </summary>
    Public Function Sk_RateAsPurPlanbyStock(ByRef P_Plan As Object, ByRef P_Pno As Object, ByRef P_BATCH As Object, ByRef P_PRATE As Object, ByRef P_Pnet As Object,
                                         ByRef P_Mrp As Object, ByRef P_SRATE As Object, ByRef P_TRATE As Object, ByRef P_Irate As Object, ByRef P_Sbox As TextBox,
                                         ByRef P_Tbox As TextBox, ByRef P_Ibox As TextBox, Optional ByRef P_EXCISE As Double = 0, Optional ByRef P_DISPER As Double = 0,
                                         Optional ByRef P_Qty As Double = 0, Optional ByRef p_free As Double = 0, Optional ByRef P_Scheme As String = "",
                                         Optional ByRef P_KOt As Double = 0, Optional ByRef P_Mrpbox As TextBox = Nothing) As Object

        ' Any runtime error jumps to ErrHand, whose Resume Next continues at the statement after
        ' the failing one. A bad override segment, a failed query or a missing text box therefore
        ' skips just that statement. Later steps still run with whatever values were already set.
        On Error GoTo ErrHand

        ' Reused for the product pmargin lookups done by the margin-based rate names in every
        ' step.
        Dim Mbf_rsPLANDETAIL As New Recordset
        ' Holds the single plan row whose cal flags and rate-type columns decide which steps run
        ' and how.
        Dim Mbf_RsPurchasePlan As New Recordset
        Dim Mbf_SqlStr As String
        ' Mbf_Irate1 and the other ...1 rates are never assigned in this function, so they keep
        ' their default of 0. The "base differs from comparison" test in each step therefore
        ' passes just when the chosen base rate is nonzero.
        Dim Mbf_Irate1 As Double
        Dim Mbf_SRATE1 As Double
        Dim Mbf_DELRATE1 As Double
        Dim Mbf_PURRATE1 As Double
        Dim Mbf_PURNET1 As Double
        Dim Mbf_TRADERATE1 As Double
        Dim Mbf_MRP1 As Double
        ' Mbf_StName carries the base-rate name chosen for the current step. Mbf_RateType is its
        ' sign, "+" or "-", and Mbf_DiscPer its percentage.
        Dim Mbf_StName As String = String.Empty
        Dim Mbf_RateType As String = String.Empty
        ' Mbf_MinusRate is the percentage amount worked out from Mbf_DiscPer. Mbf_VatPer is the
        ' final figure written to the step's box.
        Dim Mbf_DiscPer As Double
        Dim Mbf_MinusRate As Double
        Dim Mbf_VatRate As Double
        Dim Mbf_VatPer As Double
        ' Amount of the trade discount P_DISPER taken off in the PRATE-DIS-SCH-EXDIS rule, rounded
        ' to two decimals before it is subtracted.
        Dim Mbf_Ratediff As Double
        ' Paid and free quantities of the scheme, taken from P_Scheme or, when that is blank, from
        ' P_Qty and p_free.
        Dim MBF_SCHQTY As Double
        Dim MBF_SCHFREE As Double
        ' Margin percentage read from product.pmargin for the margin-based rate names. It stays 0
        ' when the product row is not found.
        Dim MBF_PRATEANDPMATGIN As Double
        Dim mBf_SchArr As Object
        ' Margin amount added on top of the base rate by the PMAR rules.
        Dim mbf_pnetandpmrg As Double
        ' Working rate of the current step. It starts as the chosen argument and picks up each
        ' adjustment in turn.
        Dim mbf_rateperqty As Double


        ' An empty result means there are no overrides, and every step then depends on the plan
        ' row alone. A non-empty result is read as four "::"-separated segments, in the order
        ' sale, trade, institution, MRP.
        Dim mBf_Rstpdetext As String = dmDetectPlanDetailType(P_Pno, P_Plan)
        Dim MSWPTARRMAIN() As String

        ' Each segment splits into a base-rate name (the ext strings) and a percentage (the col
        ' strings). The extc strings receive any leading sign cut off the percentage.
        Dim mBf_Rstpdetext1 As String = String.Empty
        Dim mBf_rstpdetcol1 As String = String.Empty

        Dim mBf_Rstpdetext2 As String = String.Empty
        Dim mBf_rstpdetcol2 As String = String.Empty

        Dim mBf_Rstpdetext3 As String = String.Empty
        Dim mBf_rstpdetcol3 As String = String.Empty

        Dim mBf_Rstpdetext4 As String = String.Empty
        Dim mBf_rstpdetcol4 As String = String.Empty

        Dim mBf_Rstpdetextc1 As String = String.Empty
        Dim mBf_Rstpdetextc2 As String = String.Empty
        Dim mBf_Rstpdetextc3 As String = String.Empty
        Dim mBf_Rstpdetextc4 As String = String.Empty

        ' The code expects four segments, each holding a ":". When one is missing, its indexing
        ' fails and Resume Next skips the assignment. Those pieces then stay empty, and that rate
        ' falls back to the plan row.
        If mBf_Rstpdetext <> "" Then
            ' Split on "::" first, so the single ":" inside each segment is untouched until the
            ' second split.
            MSWPTARRMAIN = Split(mBf_Rstpdetext, "::")
            Dim MSWPTARR1() As String = Split(MSWPTARRMAIN(0), ":")
            Dim MSWPTARR2() As String = Split(MSWPTARRMAIN(1), ":")
            Dim MSWPTARR3() As String = Split(MSWPTARRMAIN(2), ":")
            Dim MSWPTARR4() As String = Split(MSWPTARRMAIN(3), ":")

            ' The first piece of a segment is the base-rate name matched against the names listed
            ' in each step. The second piece is the percentage, possibly signed.
            mBf_Rstpdetext1 = MSWPTARR1(0)
            mBf_rstpdetcol1 = MSWPTARR1(1)

            mBf_Rstpdetext2 = MSWPTARR2(0)
            mBf_rstpdetcol2 = MSWPTARR2(1)

            mBf_Rstpdetext3 = MSWPTARR3(0)
            mBf_rstpdetcol3 = MSWPTARR3(1)

            mBf_Rstpdetext4 = MSWPTARR4(0)
            mBf_rstpdetcol4 = MSWPTARR4(1)

            ' Moves an optional leading sign off the sale percentage. "-7.5" gives sign "-" and
            ' value "7.5"; "10" leaves the sign empty, and the step later treats an empty sign as
            ' "+".
            If Mid(mBf_rstpdetcol1, 1, 1) = "+" Or Mid(mBf_rstpdetcol1, 1, 1) = "-" Then
                mBf_Rstpdetextc1 = Mid(mBf_rstpdetcol1, 1, 1)
                ' Mid from position 2 with the full length as count simply returns everything
                ' after the first character.
                mBf_rstpdetcol1 = Mid(mBf_rstpdetcol1, 2, Len(mBf_rstpdetcol1))
            End If

            ' Same sign handling for the trade segment.
            If Mid(mBf_rstpdetcol2, 1, 1) = "+" Or Mid(mBf_rstpdetcol2, 1, 1) = "-" Then
                mBf_Rstpdetextc2 = Mid(mBf_rstpdetcol2, 1, 1)
                mBf_rstpdetcol2 = Mid(mBf_rstpdetcol2, 2, Len(mBf_rstpdetcol2))
            End If

            ' Same sign handling for the institution segment.
            If Mid(mBf_rstpdetcol3, 1, 1) = "+" Or Mid(mBf_rstpdetcol3, 1, 1) = "-" Then
                mBf_Rstpdetextc3 = Mid(mBf_rstpdetcol3, 1, 1)
                mBf_rstpdetcol3 = Mid(mBf_rstpdetcol3, 2, Len(mBf_rstpdetcol3))
            End If

            ' Same sign handling for the MRP segment.
            If Mid(mBf_rstpdetcol4, 1, 1) = "+" Or Mid(mBf_rstpdetcol4, 1, 1) = "-" Then
                mBf_Rstpdetextc4 = Mid(mBf_rstpdetcol4, 1, 1)
                mBf_rstpdetcol4 = Mid(mBf_rstpdetcol4, 2, Len(mBf_rstpdetcol4))
            End If

        End If

        ' Apostrophes in the plan name are doubled so the name stays a valid SQL string literal.
        ' Both the stored name and the argument are trimmed, so padding on either side does not
        ' stop a match.
        Mbf_SqlStr = "Select * From Purchaseplan Where Ltrim(Rtrim(Name)) = '" & Replace(LTrim(RTrim(P_Plan)), "'", "''") & "'"
        ' A static cursor is used so that RecordCount gives the real row count. With no matching
        ' plan nothing below runs, and every box keeps its current text.
        Mbf_RsPurchasePlan.Open(Mbf_SqlStr, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If Mbf_RsPurchasePlan.RecordCount > 0 Then

            ' The sale step runs when the plan has calsales set to 1 or when a sale override
            ' exists. An override therefore applies even for plans that do not calculate sale
            ' rates.
            If Mbf_RsPurchasePlan.Fields("calsales").Value = 1 Or LTrim(RTrim(mBf_Rstpdetext1)) <> "" Then
                mbf_rateperqty = 0
                Mbf_SRATE1 = 0
                Mbf_RateType = ""
                Mbf_StName = ""
                Mbf_DiscPer = 0
                Mbf_MinusRate = 0
                Mbf_VatPer = 0
                ' With no override, the name, sign and percentage come from the plan's
                ' Saleratetype columns. The percentage is taken only when it is above zero and
                ' otherwise stays 0.
                If LTrim(RTrim(mBf_Rstpdetext1)) = "" Then
                    If Mbf_RsPurchasePlan.Fields("Saleratetype").Value <> "" Then
                        Mbf_StName = Mbf_RsPurchasePlan.Fields("Saleratetype").Value
                    End If
                    If Mbf_RsPurchasePlan.Fields("Saleratetypecal").Value <> "" Then
                        Mbf_RateType = Mbf_RsPurchasePlan.Fields("Saleratetypecal").Value
                    End If

                    If Mbf_RsPurchasePlan.Fields("saleratetypeper").Value > 0 Then
                        ' Format rounds to two decimals and returns text, which Option Strict Off
                        ' converts back into the Double. For example, 12.345 becomes 12.35.
                        Mbf_DiscPer = Format(Mbf_RsPurchasePlan.Fields("saleratetypeper").Value, "########0.00")
                    End If
                Else
                    ' An override wins over the plan columns. A missing sign defaults to "+", and
                    ' Val of a blank or non-numeric percentage gives 0, so such an override only
                    ' picks the base rate.
                    Mbf_StName = mBf_Rstpdetext1
                    Mbf_RateType = IIf(LTrim(RTrim(mBf_Rstpdetextc1)) = "", "+", mBf_Rstpdetextc1)
                    Mbf_DiscPer = Format(Val(mBf_rstpdetcol1), "########0.00")
                End If

                ' Cleared again so that a name matching none of the list below leaves the base at
                ' 0. The step then writes nothing.
                mbf_rateperqty = 0
                Mbf_SRATE1 = 0
                Mbf_MinusRate = 0
                ' Maps the base-rate name to one of the rate arguments. Each test is a plain
                ' string comparison, and a name outside the list selects nothing.
                If Mbf_StName = "PURCHASERATE" Then
                    mbf_rateperqty = P_PRATE
                    Mbf_SRATE1 = Mbf_PURRATE1
                End If

                If Mbf_StName = "PURCHASENET" Then
                    mbf_rateperqty = P_Pnet
                    Mbf_SRATE1 = Mbf_PURNET1
                End If

                If Mbf_StName = "TRADERATE" Then
                    mbf_rateperqty = P_TRATE
                    Mbf_SRATE1 = Mbf_TRADERATE1
                End If

                If Mbf_StName = "INSTRATE" Then
                    mbf_rateperqty = P_Irate
                    Mbf_SRATE1 = Mbf_Irate1
                End If

                If Mbf_StName = "SALERATE" Then
                    mbf_rateperqty = P_SRATE
                    Mbf_SRATE1 = Mbf_DELRATE1
                End If
                If Mbf_StName = "MRP" Then
                    mbf_rateperqty = P_Mrp
                    Mbf_SRATE1 = Mbf_MRP1
                End If
                ' Several names share P_PRATE as their base. They differ only in the adjustments
                ' applied further down.
                If Mbf_StName = "PRATE-DIS-SCH-EXDIS" Then
                    mbf_rateperqty = P_PRATE
                    Mbf_SRATE1 = Mbf_PURRATE1
                End If
                If Mbf_StName = "PRATE+KOT+PMAR" Then
                    mbf_rateperqty = P_PRATE
                    Mbf_SRATE1 = Mbf_PURRATE1
                End If
                If Mbf_StName = "PRATE+KOT" Then
                    mbf_rateperqty = P_PRATE
                    Mbf_SRATE1 = Mbf_PURRATE1
                End If
                If Mbf_StName = "PRATE+PMAR" Then
                    mbf_rateperqty = P_PRATE
                    Mbf_SRATE1 = Mbf_PURRATE1
                End If
                ' PNET+PMAR is the one margin rule that starts from the purchase net rather than
                ' the purchase rate.
                If Mbf_StName = "PNET+PMAR" Then
                    mbf_rateperqty = P_Pnet
                    Mbf_SRATE1 = Mbf_PURNET1
                End If
                ' The comparison value is 0 here, so a zero base rate skips the whole calculation
                ' and the sale box is left as it was.
                If Val(mbf_rateperqty) <> Val(Mbf_SRATE1) Then
                    ' Scheme rule: the rate is spread over paid plus free quantity, the trade
                    ' discount is taken off, and then excise is added.
                    If Mbf_StName = "PRATE-DIS-SCH-EXDIS" Then
                        Mbf_Ratediff = 0
                        Mbf_VatRate = 0
                        ' P_Scheme is read as "paid+free", for example "10+2". Without a "+" the
                        ' free part cannot be indexed, and the free count keeps the value it
                        ' already had.
                        If LTrim(RTrim(P_Scheme)) <> "" Then
                            mBf_SchArr = Split(P_Scheme, "+")
                            MBF_SCHQTY = Val(mBf_SchArr(0))
                            MBF_SCHFREE = Val(mBf_SchArr(1))
                        Else
                            ' With no scheme text, the line's own quantity and free quantity are
                            ' used instead.
                            MBF_SCHQTY = Val(P_Qty)
                            MBF_SCHFREE = Val(p_free)
                        End If
                        If Val(MBF_SCHQTY) > 0 Then
                            If Val(MBF_SCHFREE) > 0 Then
                                ' Both quantities must be positive, which also rules out dividing
                                ' by zero. Base 100 with scheme 10+2 gives 100*10/12 = 83.333,
                                ' rounded on the next line to 83.33.
                                mbf_rateperqty = (Val(mbf_rateperqty) * Val(MBF_SCHQTY)) / (Val(MBF_SCHQTY) + Val(MBF_SCHFREE))
                                mbf_rateperqty = Format(Val(mbf_rateperqty), "########0.00")
                            End If
                        End If
                        ' The discount is rounded before it is subtracted. 5% of 83.33 is 4.1665,
                        ' which becomes 4.17, leaving 79.16.
                        If Val(P_DISPER) > 0 Then
                            If Val(mbf_rateperqty) > 0 Then
                                Mbf_Ratediff = Val(mbf_rateperqty) * Val(P_DISPER) / 100
                                Mbf_Ratediff = Format(Val(Mbf_Ratediff), "########0.00")
                                mbf_rateperqty = Val(mbf_rateperqty) - Val(Mbf_Ratediff)
                            End If
                        End If
                        ' Excise is added after the discount, so the discount never reduces the
                        ' excise part.
                        mbf_rateperqty = Val(mbf_rateperqty) + Val(P_EXCISE)
                    End If
                    ' KOT plus margin rule: excise and P_KOt are added first, and then the product
                    ' margin is applied to that total.
                    If Mbf_StName = "PRATE+KOT+PMAR" Then
                        MBF_PRATEANDPMATGIN = 0
                        ' Str puts a leading space before positive numbers, so it is trimmed. The
                        ' value goes into the query unquoted, as a numeric comparison with pno1.
                        Mbf_rsPLANDETAIL.Open("Select product.pmargin From product Where pno1 = " & LTrim(RTrim(Str(P_Pno))) & "", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        If Mbf_rsPLANDETAIL.RecordCount > 0 Then
                            MBF_PRATEANDPMATGIN = Mbf_rsPLANDETAIL.Fields("pmargin").Value
                        End If
                        Mbf_VatRate = 0
                        Mbf_Ratediff = 0
                        mbf_pnetandpmrg = 0
                        ' Base 100, excise 0 and KOT 10 give 110. A pmargin of 12.5 then adds
                        ' 13.75, for 123.75.
                        mbf_rateperqty = Val(mbf_rateperqty) + Val(P_EXCISE) + Val(P_KOt)
                        If Val(MBF_PRATEANDPMATGIN) > 0 Then
                            If Val(mbf_rateperqty) > 0 Then
                                mbf_pnetandpmrg = (Val(mbf_rateperqty) * Val(MBF_PRATEANDPMATGIN)) / 100
                                ' This format keeps between two and four decimals, so 13.755 stays
                                ' 13.755 while 13.7 becomes 13.70. That is finer than the
                                ' two-decimal rounding used in the scheme rule.
                                mbf_pnetandpmrg = Format(Val(mbf_pnetandpmrg), "########0.00##")
                                mbf_rateperqty = Val(mbf_rateperqty) + Val(mbf_pnetandpmrg)
                            End If
                        End If
                    End If
                    ' Margin rule without KOT: only excise is added before the margin. For
                    ' example, 200 with 10% margin becomes 220.
                    If Mbf_StName = "PRATE+PMAR" Then
                        MBF_PRATEANDPMATGIN = 0
                        Mbf_rsPLANDETAIL.Open("Select product.pmargin From product Where pno1 = " & LTrim(RTrim(Str(P_Pno))) & "", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        If Mbf_rsPLANDETAIL.RecordCount > 0 Then
                            MBF_PRATEANDPMATGIN = Mbf_rsPLANDETAIL.Fields("pmargin").Value
                        End If
                        Mbf_VatRate = 0
                        Mbf_Ratediff = 0
                        mbf_pnetandpmrg = 0
                        mbf_rateperqty = Val(mbf_rateperqty) + Val(P_EXCISE)
                        If Val(MBF_PRATEANDPMATGIN) > 0 Then
                            If Val(mbf_rateperqty) > 0 Then
                                mbf_pnetandpmrg = (Val(mbf_rateperqty) * Val(MBF_PRATEANDPMATGIN)) / 100
                                mbf_pnetandpmrg = Format(Val(mbf_pnetandpmrg), "########0.00##")
                                mbf_rateperqty = Val(mbf_rateperqty) + Val(mbf_pnetandpmrg)
                            End If
                        End If
                    End If
                    ' KOT rule without margin: no product lookup, just base plus excise plus KOT.
                    If Mbf_StName = "PRATE+KOT" Then
                        mbf_rateperqty = Val(mbf_rateperqty) + Val(P_EXCISE) + Val(P_KOt)
                    End If
                    ' Same arithmetic as PRATE+PMAR, but the base is P_Pnet.
                    If Mbf_StName = "PNET+PMAR" Then
                        MBF_PRATEANDPMATGIN = 0
                        Mbf_rsPLANDETAIL.Open("Select product.pmargin From product Where pno1 = " & LTrim(RTrim(Str(P_Pno))) & "", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        If Mbf_rsPLANDETAIL.RecordCount > 0 Then
                            MBF_PRATEANDPMATGIN = Mbf_rsPLANDETAIL.Fields("pmargin").Value
                        End If
                        Mbf_VatRate = 0
                        Mbf_Ratediff = 0
                        mbf_pnetandpmrg = 0
                        mbf_rateperqty = Val(mbf_rateperqty) + Val(P_EXCISE)
                        If Val(MBF_PRATEANDPMATGIN) > 0 Then
                            If Val(mbf_rateperqty) > 0 Then
                                mbf_pnetandpmrg = (Val(mbf_rateperqty) * Val(MBF_PRATEANDPMATGIN)) / 100
                                mbf_pnetandpmrg = Format(Val(mbf_pnetandpmrg), "########0.00##")
                                mbf_rateperqty = Val(mbf_rateperqty) + Val(mbf_pnetandpmrg)
                            End If
                        End If
                    End If

                    ' The percentage applies to the fully adjusted rate, and only when both the
                    ' rate and the percentage are positive. For example, 123.75 at 10% gives
                    ' 12.375.
                    If Val(mbf_rateperqty) > 0 Then
                        If Val(Mbf_DiscPer) > 0 Then
                            Mbf_MinusRate = Val(mbf_rateperqty) * Val(Mbf_DiscPer) / 100
                        End If
                    End If
                    ' "+" marks the amount up and "-" marks it down. With the example above, "-"
                    ' gives 123.75 - 12.375 = 111.375. In this step, any other sign leaves
                    ' Mbf_VatPer at its reset value of 0.
                    If Mbf_RateType = "+" Then
                        Mbf_VatPer = Val(mbf_rateperqty) + Val(Mbf_MinusRate)
                    End If
                    If Mbf_RateType = "-" Then
                        Mbf_VatPer = Val(mbf_rateperqty) - Val(Mbf_MinusRate)
                    End If

                    ' The sale result passes through pms.DecimalUpto24Num before it is shown in
                    ' P_Sbox.
                    P_Sbox.Text = CStr(pms.DecimalUpto24Num(Val(Mbf_VatPer)))
                End If
            End If


            ' Trade step: it runs when caltrade is 1 or a trade override exists. Its working
            ' values are cleared first, because the sale step may have left its own behind.
            If Mbf_RsPurchasePlan.Fields("caltrade").Value = 1 Or LTrim(RTrim(mBf_Rstpdetext2)) <> "" Then

                mbf_rateperqty = 0
                Mbf_SRATE1 = 0
                Mbf_RateType = ""
                Mbf_StName = ""
                Mbf_DiscPer = 0
                Mbf_MinusRate = 0
                Mbf_VatPer = 0

                ' Here the override is tested first, the reverse order of the sale step, with the
                ' same outcome: the override wins over the Traderatetype columns.
                If LTrim(RTrim(mBf_Rstpdetext2)) <> "" Then
                    Mbf_StName = mBf_Rstpdetext2
                    Mbf_RateType = IIf(LTrim(RTrim(mBf_Rstpdetextc2)) = "", "+", mBf_Rstpdetextc2)
                    ' For a trade segment such as "TRADERATE:-5", the name is TRADERATE, the sign
                    ' "-" and the percentage 5.00.
                    Mbf_DiscPer = Format(Val(mBf_rstpdetcol2), "########0.00")
                Else
                    If Mbf_RsPurchasePlan.Fields("Traderatetype").Value <> "" Then
                        Mbf_StName = Mbf_RsPurchasePlan.Fields("Traderatetype").Value
                    End If
                    If Mbf_RsPurchasePlan.Fields("Traderatetypecal").Value <> "" Then
                        Mbf_RateType = Mbf_RsPurchasePlan.Fields("Traderatetypecal").Value
                    End If

                    ' The plan's trade percentage counts only when it is above zero. Otherwise the
                    ' step adds or subtracts nothing.
                    If Mbf_RsPurchasePlan.Fields("Traderatetypeper").Value > 0 Then
                        Mbf_DiscPer = Format(Mbf_RsPurchasePlan.Fields("Traderatetypeper").Value, "########0.00")
                    End If
                End If

                ' Reset before mapping, so only the trade step's own name can choose the base.
                mbf_rateperqty = 0
                Mbf_SRATE1 = 0
                Mbf_MinusRate = 0
                ' The trade step maps names to rate arguments exactly as the sale step does.
                If Mbf_StName = "PURCHASERATE" Then
                    mbf_rateperqty = P_PRATE
                    Mbf_SRATE1 = Mbf_PURRATE1
                End If

                If Mbf_StName = "PURCHASENET" Then
                    mbf_rateperqty = P_Pnet
                    Mbf_SRATE1 = Mbf_PURNET1
                End If

                If Mbf_StName = "TRADERATE" Then
                    mbf_rateperqty = P_TRATE
                    Mbf_SRATE1 = Mbf_TRADERATE1
                End If

                If Mbf_StName = "INSTRATE" Then
                    mbf_rateperqty = P_Irate
                    Mbf_SRATE1 = Mbf_Irate1
                End If

                If Mbf_StName = "SALERATE" Then
                    mbf_rateperqty = P_SRATE
                    Mbf_SRATE1 = Mbf_DELRATE1
                End If
                If Mbf_StName = "MRP" Then
                    mbf_rateperqty = P_Mrp
                    Mbf_SRATE1 = Mbf_MRP1
                End If
                If Mbf_StName = "PRATE-DIS-SCH-EXDIS" Then
                    mbf_rateperqty = P_PRATE
                    Mbf_SRATE1 = Mbf_PURRATE1
                End If
                If Mbf_StName = "PRATE+KOT+PMAR" Then
                    mbf_rateperqty = P_PRATE
                    Mbf_SRATE1 = Mbf_PURRATE1
                End If
                If Mbf_StName = "PRATE+KOT" Then
                    mbf_rateperqty = P_PRATE
                    Mbf_SRATE1 = Mbf_PURRATE1
                End If
                If Mbf_StName = "PRATE+PMAR" Then
                    mbf_rateperqty = P_PRATE
                    Mbf_SRATE1 = Mbf_PURRATE1
                End If
                If Mbf_StName = "PNET+PMAR" Then
                    mbf_rateperqty = P_Pnet
                    Mbf_SRATE1 = Mbf_PURNET1
                End If
                ' A zero base rate, or a name outside the list, skips the trade calculation and
                ' leaves P_Tbox unchanged.
                If Val(mbf_rateperqty) <> Val(Mbf_SRATE1) Then
                    If Mbf_StName = "PRATE-DIS-SCH-EXDIS" Then
                        Mbf_Ratediff = 0
                        Mbf_VatRate = 0
                        ' The scheme text is split again for this step, so every step reads the
                        ' same paid and free figures.
                        If LTrim(RTrim(P_Scheme)) <> "" Then
                            mBf_SchArr = Split(P_Scheme, "+")
                            MBF_SCHQTY = Val(mBf_SchArr(0))
                            MBF_SCHFREE = Val(mBf_SchArr(1))
                        Else
                            MBF_SCHQTY = Val(P_Qty)
                            MBF_SCHFREE = Val(p_free)
                        End If
                        If Val(MBF_SCHQTY) > 0 Then
                            If Val(MBF_SCHFREE) > 0 Then
                                ' Base 60 with scheme 5+1 gives 60*5/6 = 50.00.
                                mbf_rateperqty = (Val(mbf_rateperqty) * Val(MBF_SCHQTY)) / (Val(MBF_SCHQTY) + Val(MBF_SCHFREE))
                                mbf_rateperqty = Format(Val(mbf_rateperqty), "########0.00")
                            End If
                        End If
                        If Val(P_DISPER) > 0 Then
                            If Val(mbf_rateperqty) > 0 Then
                                ' 10% of 50.00 is 5.00, leaving 45.00 before excise.
                                Mbf_Ratediff = Val(mbf_rateperqty) * Val(P_DISPER) / 100
                                Mbf_Ratediff = Format(Val(Mbf_Ratediff), "########0.00")
                                mbf_rateperqty = Val(mbf_rateperqty) - Val(Mbf_Ratediff)
                            End If
                        End If
                        mbf_rateperqty = Val(mbf_rateperqty) + Val(P_EXCISE)
                    End If
                    ' KOT plus margin for the trade rate. The product margin is fetched again for
                    ' this step.
                    If Mbf_StName = "PRATE+KOT+PMAR" Then
                        MBF_PRATEANDPMATGIN = 0
                        Mbf_rsPLANDETAIL.Open("Select product.pmargin From product Where pno1 = " & LTrim(RTrim(Str(P_Pno))) & "", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        If Mbf_rsPLANDETAIL.RecordCount > 0 Then
                            MBF_PRATEANDPMATGIN = Mbf_rsPLANDETAIL.Fields("pmargin").Value
                        End If
                        Mbf_VatRate = 0
                        Mbf_Ratediff = 0
                        mbf_pnetandpmrg = 0
                        ' Excise and KOT come before the margin, so the margin is also charged on
                        ' them.
                        mbf_rateperqty = Val(mbf_rateperqty) + Val(P_EXCISE) + Val(P_KOt)
                        If Val(MBF_PRATEANDPMATGIN) > 0 Then
                            If Val(mbf_rateperqty) > 0 Then
                                mbf_pnetandpmrg = (Val(mbf_rateperqty) * Val(MBF_PRATEANDPMATGIN)) / 100
                                mbf_pnetandpmrg = Format(Val(mbf_pnetandpmrg), "########0.00##")
                                mbf_rateperqty = Val(mbf_rateperqty) + Val(mbf_pnetandpmrg)
                            End If
                        End If
                    End If
                    ' Margin on purchase rate plus excise, without KOT, for the trade rate.
                    If Mbf_StName = "PRATE+PMAR" Then
                        MBF_PRATEANDPMATGIN = 0
                        Mbf_rsPLANDETAIL.Open("Select product.pmargin From product Where pno1 = " & LTrim(RTrim(Str(P_Pno))) & "", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        If Mbf_rsPLANDETAIL.RecordCount > 0 Then
                            MBF_PRATEANDPMATGIN = Mbf_rsPLANDETAIL.Fields("pmargin").Value
                        End If
                        Mbf_VatRate = 0
                        Mbf_Ratediff = 0
                        mbf_pnetandpmrg = 0
                        ' Base 80, excise 4 and margin 25 give 84 + 21 = 105.
                        mbf_rateperqty = Val(mbf_rateperqty) + Val(P_EXCISE)
                        If Val(MBF_PRATEANDPMATGIN) > 0 Then
                            If Val(mbf_rateperqty) > 0 Then
                                mbf_pnetandpmrg = (Val(mbf_rateperqty) * Val(MBF_PRATEANDPMATGIN)) / 100
                                mbf_pnetandpmrg = Format(Val(mbf_pnetandpmrg), "########0.00##")
                                mbf_rateperqty = Val(mbf_rateperqty) + Val(mbf_pnetandpmrg)
                            End If
                        End If
                    End If
                    ' Margin on purchase net plus excise for the trade rate.
                    If Mbf_StName = "PNET+PMAR" Then
                        MBF_PRATEANDPMATGIN = 0
                        Mbf_rsPLANDETAIL.Open("Select product.pmargin From product Where pno1 = " & LTrim(RTrim(Str(P_Pno))) & "", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        If Mbf_rsPLANDETAIL.RecordCount > 0 Then
                            MBF_PRATEANDPMATGIN = Mbf_rsPLANDETAIL.Fields("pmargin").Value
                        End If
                        Mbf_VatRate = 0
                        Mbf_Ratediff = 0
                        mbf_pnetandpmrg = 0
                        mbf_rateperqty = Val(mbf_rateperqty) + Val(P_EXCISE)
                        If Val(MBF_PRATEANDPMATGIN) > 0 Then
                            If Val(mbf_rateperqty) > 0 Then
                                mbf_pnetandpmrg = (Val(mbf_rateperqty) * Val(MBF_PRATEANDPMATGIN)) / 100
                                mbf_pnetandpmrg = Format(Val(mbf_pnetandpmrg), "########0.00##")
                                mbf_rateperqty = Val(mbf_rateperqty) + Val(mbf_pnetandpmrg)
                            End If
                        End If
                    End If
                    ' Straight addition of excise and KOT with no margin, here placed after
                    ' PNET+PMAR. The names are exclusive, so the order of these tests does not
                    ' change the result.
                    If Mbf_StName = "PRATE+KOT" Then
                        mbf_rateperqty = Val(mbf_rateperqty) + Val(P_EXCISE) + Val(P_KOt)
                    End If


                    ' The trade percentage is applied to the adjusted rate when both are positive.
                    If Val(mbf_rateperqty) > 0 Then
                        If Val(Mbf_DiscPer) > 0 Then
                            Mbf_MinusRate = Val(mbf_rateperqty) * Val(Mbf_DiscPer) / 100
                        End If
                    End If
                    ' Unlike the sale and MRP steps, any sign other than "+" or "-" here passes
                    ' the adjusted rate through unchanged instead of giving 0.
                    If Mbf_RateType = "+" Then
                        Mbf_VatPer = Val(mbf_rateperqty) + Val(Mbf_MinusRate)
                    ElseIf Mbf_RateType = "-" Then
                        Mbf_VatPer = Val(mbf_rateperqty) - Val(Mbf_MinusRate)
                    Else
                        Mbf_VatPer = Val(mbf_rateperqty)
                    End If

                    ' The trade result is written to P_Tbox after pms.DecimalUpto24Num.
                    P_Tbox.Text = CStr(pms.DecimalUpto24Num(Val(Mbf_VatPer)))
                End If
            End If

            ' Institution step: it runs when calInst is 1 or an institution override exists.
            If Mbf_RsPurchasePlan.Fields("calInst").Value = 1 Or LTrim(RTrim(mBf_Rstpdetext3)) <> "" Then

                mbf_rateperqty = 0
                Mbf_SRATE1 = 0
                Mbf_RateType = ""
                Mbf_StName = ""
                Mbf_DiscPer = 0
                Mbf_MinusRate = 0
                Mbf_VatPer = 0

                ' The override, when present, supplies the name, sign (default "+") and
                ' percentage. Otherwise the Instratetype columns do.
                If LTrim(RTrim(mBf_Rstpdetext3)) <> "" Then
                    Mbf_StName = mBf_Rstpdetext3
                    Mbf_RateType = IIf(LTrim(RTrim(mBf_Rstpdetextc3)) = "", "+", mBf_Rstpdetextc3)
                    Mbf_DiscPer = Format(Val(mBf_rstpdetcol3), "########0.00")
                Else
                    If Mbf_RsPurchasePlan.Fields("Instratetype").Value <> "" Then
                        Mbf_StName = Mbf_RsPurchasePlan.Fields("Instratetype").Value
                    End If
                    If Mbf_RsPurchasePlan.Fields("Instratetypecal").Value <> "" Then
                        Mbf_RateType = Mbf_RsPurchasePlan.Fields("Instratetypecal").Value
                    End If

                    ' The institution percentage from the plan is taken only when positive.
                    If Mbf_RsPurchasePlan.Fields("Instratetypeper").Value > 0 Then
                        Mbf_DiscPer = Format(Mbf_RsPurchasePlan.Fields("Instratetypeper").Value, "########0.00")
                    End If
                End If

                ' No second reset is made before this mapping. The base and comparison were
                ' already cleared at the start of the step, so an unmatched name still leaves them
                ' at 0.
                If Mbf_StName = "PURCHASERATE" Then
                    mbf_rateperqty = P_PRATE
                    Mbf_SRATE1 = Mbf_PURRATE1
                End If

                If Mbf_StName = "PURCHASENET" Then
                    mbf_rateperqty = P_Pnet
                    Mbf_SRATE1 = Mbf_PURNET1
                End If

                If Mbf_StName = "TRADERATE" Then
                    mbf_rateperqty = P_TRATE
                    Mbf_SRATE1 = Mbf_TRADERATE1
                End If

                If Mbf_StName = "INSTRATE" Then
                    mbf_rateperqty = P_Irate
                    Mbf_SRATE1 = Mbf_Irate1
                End If

                If Mbf_StName = "SALERATE" Then
                    mbf_rateperqty = P_SRATE
                    Mbf_SRATE1 = Mbf_DELRATE1
                End If
                If Mbf_StName = "MRP" Then
                    mbf_rateperqty = P_Mrp
                    Mbf_SRATE1 = Mbf_MRP1
                End If
                ' The scheme rule again starts from the purchase rate for the institution figure.
                If Mbf_StName = "PRATE-DIS-SCH-EXDIS" Then
                    mbf_rateperqty = P_PRATE
                    Mbf_SRATE1 = Mbf_PURRATE1
                End If
                If Mbf_StName = "PRATE+KOT+PMAR" Then
                    mbf_rateperqty = P_PRATE
                    Mbf_SRATE1 = Mbf_PURRATE1
                End If
                If Mbf_StName = "PRATE+KOT" Then
                    mbf_rateperqty = P_PRATE
                    Mbf_SRATE1 = Mbf_PURRATE1
                End If
                If Mbf_StName = "PRATE+PMAR" Then
                    mbf_rateperqty = P_PRATE
                    Mbf_SRATE1 = Mbf_PURRATE1
                End If
                If Mbf_StName = "PNET+PMAR" Then
                    mbf_rateperqty = P_Pnet
                    Mbf_SRATE1 = Mbf_PURNET1
                End If
                ' The institution calculation runs only for a nonzero base rate.
                If Val(mbf_rateperqty) <> Val(Mbf_SRATE1) Then
                    If Mbf_StName = "PRATE-DIS-SCH-EXDIS" Then
                        Mbf_Ratediff = 0
                        Mbf_VatRate = 0
                        ' "paid+free" scheme text wins over P_Qty and p_free for this step too.
                        If LTrim(RTrim(P_Scheme)) <> "" Then
                            mBf_SchArr = Split(P_Scheme, "+")
                            MBF_SCHQTY = Val(mBf_SchArr(0))
                            MBF_SCHFREE = Val(mBf_SchArr(1))
                        Else
                            MBF_SCHQTY = Val(P_Qty)
                            MBF_SCHFREE = Val(p_free)
                        End If
                        If Val(MBF_SCHQTY) > 0 Then
                            If Val(MBF_SCHFREE) > 0 Then
                                ' Base 36 with scheme 3+1 gives 36*3/4 = 27.00.
                                mbf_rateperqty = (Val(mbf_rateperqty) * Val(MBF_SCHQTY)) / (Val(MBF_SCHQTY) + Val(MBF_SCHFREE))
                                mbf_rateperqty = Format(Val(mbf_rateperqty), "########0.00")
                            End If
                        End If
                        If Val(P_DISPER) > 0 Then
                            If Val(mbf_rateperqty) > 0 Then
                                ' 2% of 27.00 is 0.54, leaving 26.46 before excise is added.
                                Mbf_Ratediff = Val(mbf_rateperqty) * Val(P_DISPER) / 100
                                Mbf_Ratediff = Format(Val(Mbf_Ratediff), "########0.00")
                                mbf_rateperqty = Val(mbf_rateperqty) - Val(Mbf_Ratediff)
                            End If
                        End If
                        mbf_rateperqty = Val(mbf_rateperqty) + Val(P_EXCISE)
                    End If
                    ' KOT plus margin for the institution rate, with a fresh pmargin lookup.
                    If Mbf_StName = "PRATE+KOT+PMAR" Then
                        MBF_PRATEANDPMATGIN = 0
                        Mbf_rsPLANDETAIL.Open("Select product.pmargin From product Where pno1 = " & LTrim(RTrim(Str(P_Pno))) & "", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        If Mbf_rsPLANDETAIL.RecordCount > 0 Then
                            MBF_PRATEANDPMATGIN = Mbf_rsPLANDETAIL.Fields("pmargin").Value
                        End If
                        Mbf_VatRate = 0
                        Mbf_Ratediff = 0
                        mbf_pnetandpmrg = 0
                        ' Base 50, excise 2 and KOT 3 give 55. A 20% margin then gives 66.
                        mbf_rateperqty = Val(mbf_rateperqty) + Val(P_EXCISE) + Val(P_KOt)
                        If Val(MBF_PRATEANDPMATGIN) > 0 Then
                            If Val(mbf_rateperqty) > 0 Then
                                mbf_pnetandpmrg = (Val(mbf_rateperqty) * Val(MBF_PRATEANDPMATGIN)) / 100
                                mbf_pnetandpmrg = Format(Val(mbf_pnetandpmrg), "########0.00##")
                                mbf_rateperqty = Val(mbf_rateperqty) + Val(mbf_pnetandpmrg)
                            End If
                        End If
                    End If
                    ' Purchase rate plus excise plus margin for the institution rate.
                    If Mbf_StName = "PRATE+PMAR" Then
                        MBF_PRATEANDPMATGIN = 0
                        Mbf_rsPLANDETAIL.Open("Select product.pmargin From product Where pno1 = " & LTrim(RTrim(Str(P_Pno))) & "", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        If Mbf_rsPLANDETAIL.RecordCount > 0 Then
                            MBF_PRATEANDPMATGIN = Mbf_rsPLANDETAIL.Fields("pmargin").Value
                        End If
                        Mbf_VatRate = 0
                        Mbf_Ratediff = 0
                        mbf_pnetandpmrg = 0
                        mbf_rateperqty = Val(mbf_rateperqty) + Val(P_EXCISE)
                        If Val(MBF_PRATEANDPMATGIN) > 0 Then
                            If Val(mbf_rateperqty) > 0 Then
                                mbf_pnetandpmrg = (Val(mbf_rateperqty) * Val(MBF_PRATEANDPMATGIN)) / 100
                                mbf_pnetandpmrg = Format(Val(mbf_pnetandpmrg), "########0.00##")
                                mbf_rateperqty = Val(mbf_rateperqty) + Val(mbf_pnetandpmrg)
                            End If
                        End If
                    End If
                    ' Purchase net plus excise plus margin for the institution rate.
                    If Mbf_StName = "PNET+PMAR" Then
                        MBF_PRATEANDPMATGIN = 0
                        Mbf_rsPLANDETAIL.Open("Select product.pmargin From product Where pno1 = " & LTrim(RTrim(Str(P_Pno))) & "", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        If Mbf_rsPLANDETAIL.RecordCount > 0 Then
                            MBF_PRATEANDPMATGIN = Mbf_rsPLANDETAIL.Fields("pmargin").Value
                        End If
                        Mbf_VatRate = 0
                        Mbf_Ratediff = 0
                        mbf_pnetandpmrg = 0
                        mbf_rateperqty = Val(mbf_rateperqty) + Val(P_EXCISE)
                        If Val(MBF_PRATEANDPMATGIN) > 0 Then
                            If Val(mbf_rateperqty) > 0 Then
                                mbf_pnetandpmrg = (Val(mbf_rateperqty) * Val(MBF_PRATEANDPMATGIN)) / 100
                                mbf_pnetandpmrg = Format(Val(mbf_pnetandpmrg), "########0.00##")
                                mbf_rateperqty = Val(mbf_rateperqty) + Val(mbf_pnetandpmrg)
                            End If
                        End If
                    End If
                    ' Purchase rate plus excise plus KOT, with no margin, for the institution
                    ' rate.
                    If Mbf_StName = "PRATE+KOT" Then
                        mbf_rateperqty = Val(mbf_rateperqty) + Val(P_EXCISE) + Val(P_KOt)
                    End If
                    ' For example, 66 at 5% gives a percentage amount of 3.3.
                    If Val(mbf_rateperqty) > 0 Then
                        If Val(Mbf_DiscPer) > 0 Then
                            Mbf_MinusRate = Val(mbf_rateperqty) * Val(Mbf_DiscPer) / 100
                        End If
                    End If
                    ' As in the trade step, an unrecognised sign keeps the adjusted rate itself,
                    ' so 66 would be shown as 66.
                    If Mbf_RateType = "+" Then
                        Mbf_VatPer = Val(mbf_rateperqty) + Val(Mbf_MinusRate)
                    ElseIf Mbf_RateType = "-" Then
                        Mbf_VatPer = Val(mbf_rateperqty) - Val(Mbf_MinusRate)
                    Else
                        Mbf_VatPer = Val(mbf_rateperqty)
                    End If

                    ' The institution result goes to P_Ibox after pms.DecimalUpto24Num.
                    P_Ibox.Text = CStr(pms.DecimalUpto24Num(Val(Mbf_VatPer)))
                End If
            End If

            ' MRP step: it runs when calMrp is 1 or an MRP override exists, and it writes to the
            ' optional P_Mrpbox.
            If Mbf_RsPurchasePlan.Fields("calMrp").Value = 1 Or LTrim(RTrim(mBf_Rstpdetext4)) <> "" Then

                mbf_rateperqty = 0
                Mbf_SRATE1 = 0
                Mbf_RateType = ""
                Mbf_StName = ""
                Mbf_DiscPer = 0
                Mbf_MinusRate = 0
                Mbf_VatPer = 0

                ' As in the sale step, the plan's MrpRateType columns are used only when no MRP
                ' override is present.
                If LTrim(RTrim(mBf_Rstpdetext4)) = "" Then

                    If Mbf_RsPurchasePlan.Fields("Mrpratetype").Value <> "" Then
                        Mbf_StName = Mbf_RsPurchasePlan.Fields("Mrpratetype").Value
                    End If
                    If Mbf_RsPurchasePlan.Fields("MrpRateTypeCal").Value <> "" Then
                        Mbf_RateType = Mbf_RsPurchasePlan.Fields("MrpRateTypeCal").Value
                    End If

                    ' A zero or negative MrpRateTypePer leaves the MRP percentage at 0.
                    If Mbf_RsPurchasePlan.Fields("MrpRateTypePer").Value > 0 Then
                        Mbf_DiscPer = Format(Mbf_RsPurchasePlan.Fields("MrpRateTypePer").Value, "########0.00")
                    End If
                Else
                    ' An MRP override such as "MRP:+8" gives the name MRP, sign "+" and percentage
                    ' 8.00.
                    Mbf_StName = mBf_Rstpdetext4
                    Mbf_RateType = IIf(LTrim(RTrim(mBf_Rstpdetextc4)) = "", "+", mBf_Rstpdetextc4)
                    Mbf_DiscPer = Format(Val(mBf_rstpdetcol4), "########0.00")
                End If

                ' Cleared again so that an MRP name outside the list leaves the base at 0 and
                ' nothing is written.
                mbf_rateperqty = 0
                Mbf_SRATE1 = 0
                Mbf_MinusRate = 0
                If Mbf_StName = "PURCHASERATE" Then
                    mbf_rateperqty = P_PRATE
                    Mbf_SRATE1 = Mbf_PURRATE1
                End If

                If Mbf_StName = "PURCHASENET" Then
                    mbf_rateperqty = P_Pnet
                    Mbf_SRATE1 = Mbf_PURNET1
                End If

                If Mbf_StName = "TRADERATE" Then
                    mbf_rateperqty = P_TRATE
                    Mbf_SRATE1 = Mbf_TRADERATE1
                End If

                If Mbf_StName = "INSTRATE" Then
                    mbf_rateperqty = P_Irate
                    Mbf_SRATE1 = Mbf_Irate1
                End If

                If Mbf_StName = "SALERATE" Then
                    mbf_rateperqty = P_SRATE
                    Mbf_SRATE1 = Mbf_DELRATE1
                End If
                ' With MRP as the base, the MRP argument is marked up or down by the percentage
                ' without any other adjustment.
                If Mbf_StName = "MRP" Then
                    mbf_rateperqty = P_Mrp
                    Mbf_SRATE1 = Mbf_MRP1
                End If
                If Mbf_StName = "PRATE-DIS-SCH-EXDIS" Then
                    mbf_rateperqty = P_PRATE
                    Mbf_SRATE1 = Mbf_PURRATE1
                End If
                If Mbf_StName = "PRATE+KOT+PMAR" Then
                    mbf_rateperqty = P_PRATE
                    Mbf_SRATE1 = Mbf_PURRATE1
                End If
                If Mbf_StName = "PRATE+KOT" Then
                    mbf_rateperqty = P_PRATE
                    Mbf_SRATE1 = Mbf_PURRATE1
                End If
                If Mbf_StName = "PRATE+PMAR" Then
                    mbf_rateperqty = P_PRATE
                    Mbf_SRATE1 = Mbf_PURRATE1
                End If
                If Mbf_StName = "PNET+PMAR" Then
                    mbf_rateperqty = P_Pnet
                    Mbf_SRATE1 = Mbf_PURNET1
                End If
                ' A zero MRP base skips the step, so P_Mrpbox keeps its text.
                If Val(mbf_rateperqty) <> Val(Mbf_SRATE1) Then
                    If Mbf_StName = "PRATE-DIS-SCH-EXDIS" Then
                        Mbf_Ratediff = 0
                        Mbf_VatRate = 0
                        ' Scheme figures are read once more for the MRP step.
                        If LTrim(RTrim(P_Scheme)) <> "" Then
                            mBf_SchArr = Split(P_Scheme, "+")
                            MBF_SCHQTY = Val(mBf_SchArr(0))
                            MBF_SCHFREE = Val(mBf_SchArr(1))
                        Else
                            MBF_SCHQTY = Val(P_Qty)
                            MBF_SCHFREE = Val(p_free)
                        End If
                        If Val(MBF_SCHQTY) > 0 Then
                            If Val(MBF_SCHFREE) > 0 Then
                                ' Base 120 with scheme 11+1 gives 120*11/12 = 110.00.
                                mbf_rateperqty = (Val(mbf_rateperqty) * Val(MBF_SCHQTY)) / (Val(MBF_SCHQTY) + Val(MBF_SCHFREE))
                                mbf_rateperqty = Format(Val(mbf_rateperqty), "########0.00")
                            End If
                        End If
                        If Val(P_DISPER) > 0 Then
                            If Val(mbf_rateperqty) > 0 Then
                                ' 3% of 110.00 is 3.30, leaving 106.70 before excise.
                                Mbf_Ratediff = Val(mbf_rateperqty) * Val(P_DISPER) / 100
                                Mbf_Ratediff = Format(Val(Mbf_Ratediff), "########0.00")
                                mbf_rateperqty = Val(mbf_rateperqty) - Val(Mbf_Ratediff)
                            End If
                        End If
                        mbf_rateperqty = Val(mbf_rateperqty) + Val(P_EXCISE)
                    End If
                    ' KOT plus margin for the MRP figure, with its own pmargin lookup.
                    If Mbf_StName = "PRATE+KOT+PMAR" Then
                        MBF_PRATEANDPMATGIN = 0
                        Mbf_rsPLANDETAIL.Open("Select product.pmargin From product Where pno1 = " & LTrim(RTrim(Str(P_Pno))) & "", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        If Mbf_rsPLANDETAIL.RecordCount > 0 Then
                            MBF_PRATEANDPMATGIN = Mbf_rsPLANDETAIL.Fields("pmargin").Value
                        End If
                        Mbf_VatRate = 0
                        Mbf_Ratediff = 0
                        mbf_pnetandpmrg = 0
                        ' Base 90, excise 5 and KOT 5 give 100. A 15% margin then gives 115.
                        mbf_rateperqty = Val(mbf_rateperqty) + Val(P_EXCISE) + Val(P_KOt)
                        If Val(MBF_PRATEANDPMATGIN) > 0 Then
                            If Val(mbf_rateperqty) > 0 Then
                                mbf_pnetandpmrg = (Val(mbf_rateperqty) * Val(MBF_PRATEANDPMATGIN)) / 100
                                mbf_pnetandpmrg = Format(Val(mbf_pnetandpmrg), "########0.00##")
                                mbf_rateperqty = Val(mbf_rateperqty) + Val(mbf_pnetandpmrg)
                            End If
                        End If
                    End If
                    ' Purchase rate plus excise plus margin for the MRP figure.
                    If Mbf_StName = "PRATE+PMAR" Then
                        MBF_PRATEANDPMATGIN = 0
                        Mbf_rsPLANDETAIL.Open("Select product.pmargin From product Where pno1 = " & LTrim(RTrim(Str(P_Pno))) & "", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        If Mbf_rsPLANDETAIL.RecordCount > 0 Then
                            MBF_PRATEANDPMATGIN = Mbf_rsPLANDETAIL.Fields("pmargin").Value
                        End If
                        Mbf_VatRate = 0
                        Mbf_Ratediff = 0
                        mbf_pnetandpmrg = 0
                        mbf_rateperqty = Val(mbf_rateperqty) + Val(P_EXCISE)
                        If Val(MBF_PRATEANDPMATGIN) > 0 Then
                            If Val(mbf_rateperqty) > 0 Then
                                mbf_pnetandpmrg = (Val(mbf_rateperqty) * Val(MBF_PRATEANDPMATGIN)) / 100
                                mbf_pnetandpmrg = Format(Val(mbf_pnetandpmrg), "########0.00##")
                                mbf_rateperqty = Val(mbf_rateperqty) + Val(mbf_pnetandpmrg)
                            End If
                        End If
                    End If
                    ' Purchase rate plus excise plus KOT, with no margin, for the MRP figure.
                    If Mbf_StName = "PRATE+KOT" Then
                        mbf_rateperqty = Val(mbf_rateperqty) + Val(P_EXCISE) + Val(P_KOt)
                    End If
                    ' Purchase net plus excise plus margin for the MRP figure.
                    If Mbf_StName = "PNET+PMAR" Then
                        MBF_PRATEANDPMATGIN = 0
                        Mbf_rsPLANDETAIL.Open("Select product.pmargin From product Where pno1 = " & LTrim(RTrim(Str(P_Pno))) & "", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        If Mbf_rsPLANDETAIL.RecordCount > 0 Then
                            MBF_PRATEANDPMATGIN = Mbf_rsPLANDETAIL.Fields("pmargin").Value
                        End If
                        Mbf_VatRate = 0
                        Mbf_Ratediff = 0
                        mbf_pnetandpmrg = 0
                        mbf_rateperqty = Val(mbf_rateperqty) + Val(P_EXCISE)
                        If Val(MBF_PRATEANDPMATGIN) > 0 Then
                            If Val(mbf_rateperqty) > 0 Then
                                mbf_pnetandpmrg = (Val(mbf_rateperqty) * Val(MBF_PRATEANDPMATGIN)) / 100
                                mbf_pnetandpmrg = Format(Val(mbf_pnetandpmrg), "########0.00##")
                                mbf_rateperqty = Val(mbf_rateperqty) + Val(mbf_pnetandpmrg)
                            End If
                        End If
                    End If

                    ' For example, 115 at 4% gives a percentage amount of 4.6.
                    If Val(mbf_rateperqty) > 0 Then
                        If Val(Mbf_DiscPer) > 0 Then
                            Mbf_MinusRate = Val(mbf_rateperqty) * Val(Mbf_DiscPer) / 100
                        End If
                    End If
                    ' As in the sale step, only "+" or "-" produce a figure. Any other sign leaves
                    ' Mbf_VatPer at 0, and 0.00 is written.
                    If Mbf_RateType = "+" Then
                        Mbf_VatPer = Val(mbf_rateperqty) + Val(Mbf_MinusRate)
                    End If
                    If Mbf_RateType = "-" Then
                        Mbf_VatPer = Val(mbf_rateperqty) - Val(Mbf_MinusRate)
                    End If

                    ' Unlike the other three boxes, the MRP is rounded with Format to two
                    ' decimals, so 119.6 is shown as 119.60.
                    P_Mrpbox.Text = Format(Val(Mbf_VatPer), "########0.00")
                End If
            End If

        End If
        ' Reached on every path through the function, including after skipped errors. This closes
        ' the plan recordset opened at the start.
        Call Mbf_RsPurchasePlan.Close()

        ' Stops normal flow here so that it does not fall into the error handler below.
        Exit Function
ErrHand:
        ' Returns to the statement after the one that raised the error, so the remaining rate
        ' steps still get their chance to run.
        Resume Next
    End Function



End Module
