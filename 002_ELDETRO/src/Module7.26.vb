' Copies values from the sale form's F2 quantity grid back into the form's entry boxes and chooses
' which of them to apply. When the grid shows a scheme, it finds the scheme this product batch
' came with. That comes from the batch's latest purchase or transfer-in line, or from its opening
' stock, either as stored text or rebuilt from the billed and free quantities. It then compares
' the form's Text43 value with the grid's matching value, and the stock scheme with the grid
' scheme. Where they differ, a custom message box asks which parts to carry over. Rate, discount,
' previous free quantity and scheme end up in named form controls, so the grid must already be
' filled and the form must expose those controls.
Partial Module Module7
    ''' <summary>
    ''' Takes the sale form and the product and batch numbers as text. Nothing is ever assigned to
    ''' the function result, so callers get Nothing and all effects are writes to asFrm.
    ''' </summary>
    Public Function SaleF3Qty(ByRef asFrm As Object, ByRef P_PNo1 As String, ByRef P_Batchno As String)
        ' With Resume Next, any failing step is skipped and execution carries on with variables as
        ' they were. Failing steps include a field read on an empty recordset, a text that will
        ' not convert to Double, or a division by zero. Later branches can therefore run on
        ' defaults such as an empty string or the earliest Date.
        On Error Resume Next
        Dim amtz As Double
        Dim p, dis2 As Double
        Dim dis1 As String
        Dim ps As Integer
        Dim vss As Double
        Dim scta As Double
        Dim Retval As Integer
        Dim scm As Object
        Dim qtybilledx, qtyfreex, rpu, rps, q, i As Double
        Dim pdate As Date
        Dim rs4 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim lsa As Object
        Dim tdate As Date
        Dim rs5 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim lst As Object
        Dim pslz, tslz As Integer
        Dim schemeC, schemeP As String
        Dim ppno1, qty, free As Object
        Dim batchno As String
        Dim rsp, rst, rsss As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim pchk, tchk As Object
        Dim psch As String
        Dim trat, prat, looql, vloop, tlooql, vtloop As Integer
        Dim ts As Double
        Dim scheme, prv_srate, srate, ttaxper, hdisc As String
        Dim qtyx, freex, prv_free, csch, hiss As String
        Dim his As String
        Dim cpqty, pqty, ppfree, pqty1 As String
        ' The grid is read only while the F2 frame is visible. Otherwise every grid value stays
        ' empty, neither prompt can fire, and the last branch writes nothing because each of its
        ' writes tests for a non-empty value.
        If asFrm.asFrameF2.Visible = True Then
            schemeC = asFrm.asGridQtyF2.get_TextMatrix(0, 2)
            ' The literal "No Scheme" in the scheme cell counts as no scheme, which also skips the
            ' stock lookup below.
            If asFrm.asGridQtyF2.get_TextMatrix(1, 2) = "No Scheme" Then
                schemeP = ""
            Else
                schemeP = asFrm.asGridQtyF2.get_TextMatrix(1, 2)
            End If
            qtyx = asFrm.asGridQtyF2.get_TextMatrix(2, 2)
            hdisc = asFrm.asGridQtyF2.get_TextMatrix(4, 2)
            freex = asFrm.asGridQtyF2.get_TextMatrix(3, 2)
            prv_free = asFrm.asGridQtyF2.get_TextMatrix(0, 6)
            ttaxper = asFrm.asGridQtyF2.get_TextMatrix(1, 6)
            prv_srate = asFrm.asGridQtyF2.get_TextMatrix(2, 6)
            his = asFrm.asGridQtyF2.get_TextMatrix(3, 6)
            srate = asFrm.asGridQtyF2.get_TextMatrix(4, 6)
            If Trim(his) <> "" Then
                ' A history cell such as "12(5)" is split at the first "(". Val of "12" goes to
                ' hiss, and Val of "5)" gives 5 because Val stops at the ")". Without a "(", his
                ' is kept whole and hiss stays empty.
                If InStr(his, "(") > 0 Then
                    hiss = Val(Mid(his, 1, InStr(his, "(") - 1))
                    csch = Val(Mid(his, InStr(his, "(") + 1, Len(his) - 1))
                    his = csch
                End If
            End If
            ' Text24 is filled only when the history cell had a "(" part.
            If Trim(hiss) <> "" Then
                asFrm.Text24.Text = hiss
            End If
            If Trim(his) <> "" Then
                asFrm.Text59.Text = his
            End If
            If Trim(srate) <> "" Then
                asFrm.Text53.Text = srate
            End If
            ''''' for scheme
        End If
        ' The batch's stored scheme is looked up only when the grid offers a scheme to compare
        ' against; otherwise scm stays empty.
        If schemeP <> "" Then
            ppno1 = Val(P_PNo1)
            batchno = P_Batchno
            psch = ""
            pslz = 0
            tslz = 0
            ' The opening-stock row is used only when the batch has neither purchase nor
            ' transfer-in lines. Quotes in the batch number are doubled so the SQL string literal
            ' stays intact, and the product number is inserted unquoted as the Val of P_PNo1.
            rsp = pms.Db.OpenRecordset("select prodstockopening.* from prodstockopening where (pno1=" & ppno1.ToString() & " and batchno='" & batchno.Trim().Replace("'", "''") & "')", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            ' Lines are ordered by the numeric value of sno, so MoveLast lands on the
            ' highest-numbered line ("10" after "9") rather than the last in text order.
            rs5 = pms.Db.OpenRecordset("select purchasedetail.* from purchasedetail where (pno1=" & ppno1.ToString.Trim & " and batchno='" & batchno.Trim().Replace("'", "''") & "') order by val(sno)", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            rst = pms.Db.OpenRecordset("select transferindetail.* from transferindetail where (pno1=" & ppno1.ToString.Trim & " and batchno='" & batchno.Trim().Replace("'", "''") & "') order by val(sno)", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rs5.RecordCount > 0 Then
                rs5.MoveLast()
                lst = rs5.Fields("sno").Value
                ' The purchase header date is found by matching that line's sno. pdate keeps its
                ' default, the earliest Date, when there is no line or the date is null.
                rs4 = pms.Db.OpenRecordset("select " & "purchase.sdate as pdate from purchase where sno ='" & lst.ToString.Trim.Replace("'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If IsDBNull(rs4.Fields("pdate").Value) = False Then
                    pdate = rs4.Fields("pdate").Value
                End If
            Else
                ' pslz and tslz flag that no purchase line or no transfer-in line exists. Both
                ' must be set before the opening-stock scheme is used.
                pslz = 1
            End If
            If rst.RecordCount > 0 Then
                rst.MoveLast()
                lsa = rst.Fields("sno").Value
                rsss = pms.Db.OpenRecordset("select " & "transferin.sdate as tdate from transferin where sno ='" & lsa.ToString.Trim.Replace("'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If IsDBNull(rsss.Fields("tdate").Value) = False Then
                    tdate = rsss.Fields("tdate").Value
                End If
            Else
                tslz = 1
            End If

            ' The newer source wins and a tie goes to the purchase. A missing source keeps the
            ' default date, so the other one is chosen. For example, a purchase dated the 5th and
            ' a transfer-in dated the 9th selects the transfer-in line.
            If pdate >= tdate Then
                If rs5.RecordCount > 0 Then
                    rs5.MoveLast()
                End If
                scta = rs5.Fields("taxper").Value
                ' Scheme text stored on the line is taken as it is. Only when it is blank is a
                ' "billed+free" scheme rebuilt from the quantities.
                If Len(rs5.Fields("scheme").Value) > 0 Then
                    psch = rs5.Fields("scheme").Value
                Else
                    If rs5.Fields("qtyfree").Value > 0 Then
                        ' The whole-number reduction runs when either quantity is whole. Int then
                        ' truncates the other one.
                        If Int(rs5.Fields("qtybilled").Value) = rs5.Fields("qtybilled").Value Or Int(rs5.Fields("qtyfree").Value) = rs5.Fields("qtyfree").Value Then
                            qtybilledx = Int(rs5.Fields("qtybilled").Value)
                            qtyfreex = Int(rs5.Fields("qtyfree").Value)
                            If qtybilledx < qtyfreex Then
                                q = qtybilledx
                            Else
                                q = qtyfreex
                            End If
                            ' An exact multiple collapses to n+1, so billed 12 with free 2 gives
                            ' 6+1. Otherwise, divisors from 2 up to the smaller original quantity
                            ' are each tried once in increasing order. For billed 10 with free 4:
                            ' q is 4, i=2 divides both giving 5 and 2, and 3 and 4 divide neither,
                            ' so the result is 5+2.
                            If qtybilledx Mod qtyfreex = 0 Then
                                qtybilledx = qtybilledx / qtyfreex
                                qtyfreex = 1
                            End If
                            rpu = qtybilledx
                            rps = qtyfreex
                            i = 2
                            Do While i <= q
                                If rpu Mod i = 0 And rps Mod i = 0 Then
                                    rpu = rpu / i
                                    rps = rps / i
                                    i = i + 1
                                Else
                                    i = i + 1
                                End If
                            Loop
                        Else
                            ' Fractional quantities are not reduced. Format rounds them to at most
                            ' three decimals, and the text is converted back into the Double
                            ' variables.
                            rpu = Format(rs5.Fields("qtybilled").Value, "#####0.0##")
                            rps = Format(rs5.Fields("qtyfree").Value, "#####0.0##")
                        End If
                    Else
                        rpu = Format(rs5.Fields("qtybilled").Value, "#####0.0##")
                        rps = Format(rs5.Fields("qtyfree").Value, "#####0.0##")
                    End If
                    ' A scheme string is produced only when both parts are positive. A line with
                    ' zero free quantity therefore leaves psch empty.
                    If rpu > 0 And rps > 0 Then
                        psch = rpu.ToString.Trim & "+" & rps.ToString.Trim
                    End If
                End If

            Else
                ' This transfer-in branch repeats the purchase logic on the latest transfer-in
                ' line.
                If rst.RecordCount > 0 Then
                    rst.MoveLast()
                End If
                scta = rst.Fields("taxper").Value
                If Len(rst.Fields("scheme").Value) > 0 Then
                    psch = rst.Fields("scheme").Value
                Else
                    If rst.Fields("qtyfree").Value > 0 Then
                        If Int(rst.Fields("qtybilled").Value) = rst.Fields("qtybilled").Value Or Int(rst.Fields("qtyfree").Value) = rst.Fields("qtyfree").Value Then
                            qtybilledx = Int(rst.Fields("qtybilled").Value)
                            qtyfreex = Int(rst.Fields("qtyfree").Value)
                            If qtybilledx < qtyfreex Then
                                q = qtybilledx
                            Else
                                q = qtyfreex
                            End If
                            If qtybilledx Mod qtyfreex = 0 Then
                                qtybilledx = qtybilledx / qtyfreex
                                qtyfreex = 1
                            End If
                            rpu = qtybilledx
                            rps = qtyfreex
                            i = 2
                            Do While i <= q
                                If rpu Mod i = 0 And rps Mod i = 0 Then
                                    rpu = rpu / i
                                    rps = rps / i
                                    i = i + 1
                                Else
                                    i = i + 1
                                End If
                            Loop
                        Else
                            rpu = Format(rst.Fields("qtybilled").Value, "#####0.0##")
                            rps = Format(rst.Fields("qtyfree").Value, "#####0.0##")
                        End If
                        ' Here the positivity test sits inside the free-quantity check. A zero
                        ' free quantity still leaves psch empty, the same result as the purchase
                        ' branch.
                        If rpu > 0 And rps > 0 Then
                            psch = rpu.ToString.Trim & "+" & rps.ToString.Trim
                        End If
                    End If
                End If
            End If
            ' With no purchase and no transfer-in lines, the opening-stock scheme is used.
            ' Otherwise the derived psch is used, which may be empty.
            If pslz = 1 And tslz = 1 Then
                scm = rsp.Fields("scheme").Value
            Else
                scm = psch
            End If
        End If

        ' The first check compares Text43 with the grid's (1,6) cell. The message describes these
        ' as the current and previous MRP. It prompts only when the grid value is non-blank,
        ' Text43 is non-zero, and their Val values differ; when it prompts, the scheme check below
        ' is not made at all.
        If Val(asFrm.Text43.Text) <> Val(ttaxper) And ttaxper <> "" And Val(asFrm.Text43.Text) <> 0 Then
            ' The returned number selects what is applied. Answers 1 to 5 are acted on, and any
            ' other answer leaves the form as it is.
            Retval = AS_ShowCustomeMsgBox_150711("Previous Mrp is Different from Current Mrp! " & vbCrLf & vbCrLf & "Continue ?", "Yes,Ratio Rate " & vbCrLf & "&& Scheme, Ratio Rate,Rate Only,Scheme Only,No", enmMsgBoxImage.MsgInformation, enmMsgBoxType.MsgOnTop, "", 1, "SALE")
            ' Answers 1 to 4 carry over the grid discount and previous free quantity. Answer 5
            ' skips both and applies only the scheme.
            If Retval = 1 Or Retval = 2 Or Retval = 3 Or Retval = 4 Then
                If Val(hdisc) <> 0 Then
                    ' When multidiscount in pms.Mytable328 is non-zero, the discount text is
                    ' spread at "+" over txtDiscCommon(4) to (7) for two to four parts. A single
                    ' value fills none of those boxes but still reaches Text32 and Text222.
                    If pms.Mytable328.Fields("multidiscount").Value <> 0 Then
                        dis1 = hdisc
                        dis2 = 0
                        ts = 0
                        ps = 0
                        asFrm.Frame1(2).Visible = True
                        asFrm.Frame1(3).Visible = True
                        asFrm.Frame1(3).BringToFront()
                        If Split(hdisc, "+").Length = 2 Then
                            asFrm.txtDiscCommon(4).Text = Split(hdisc, "+").GetValue(0)
                            asFrm.txtDiscCommon(5).Text = Split(hdisc, "+").GetValue(1)
                        ElseIf Split(hdisc, "+").Length = 3 Then
                            asFrm.txtDiscCommon(4).Text = Split(hdisc, "+").GetValue(0)
                            asFrm.txtDiscCommon(5).Text = Split(hdisc, "+").GetValue(1)
                            asFrm.txtDiscCommon(6).Text = Split(hdisc, "+").GetValue(2)
                        ElseIf Split(hdisc, "+").Length = 4 Then
                            asFrm.txtDiscCommon(4).Text = Split(hdisc, "+").GetValue(0)
                            asFrm.txtDiscCommon(5).Text = Split(hdisc, "+").GetValue(1)
                            asFrm.txtDiscCommon(6).Text = Split(hdisc, "+").GetValue(2)
                            asFrm.txtDiscCommon(7).Text = Split(hdisc, "+").GetValue(3)
                        End If
                        ' Text222 gets the part before the first "+" and Text223 the rest, so
                        ' "10+5" gives 10 and 5. Without a "+", the whole value goes to Text222
                        ' and 0 to Text223.
                        ps = InStr(dis1, "+")
                        If ps > 0 Then
                            dis2 = Mid(dis1, 1, ps - 1)
                            ts = Mid(dis1, ps + 1)
                        Else
                            dis2 = dis1
                            ts = 0
                        End If
                        asFrm.Text32.Text = hdisc
                        asFrm.Text222.Text = dis2
                        asFrm.Text223.Text = ts
                    Else
                        ' A single discount is written to Text32 with two fixed decimals and up to
                        ' four in all, so 7.5 becomes "7.50".
                        If Val(hdisc) <> 0 Then
                            asFrm.Text32.Text = Format(Val(hdisc), "########0.00##")
                        End If
                    End If
                End If
                ' The previous free value replaces Combo10's text only when it is not blank.
                If Len(LTrim(RTrim(prv_free))) > 0 Then
                    asFrm.Combo10.Text = prv_free
                End If
            End If
            ' Answer 1 takes the grid rate unchanged and the scheme. Answer 4 takes only the
            ' unchanged rate.
            If Retval = 1 Then
                If Val(qtyx) > 0 Then asFrm.Text8.Text = DecimalUpto24Num(qtyx)
                ' The scheme is written only when it has the "billed+free" form with a "+". Focus
                ' then moves to Text42 so it can be edited.
                If InStr(schemeP, "+") > 0 Then
                    asFrm.Text42.Text = schemeP
                    asFrm.Text42.Focus()
                End If

            ElseIf Retval = 2 Then
                ' The ratio rate scales the grid rate by the new value over the old: p = qtyx ×
                ' Text43 ÷ ttaxper. For example, qtyx 50, ttaxper 100 and Text43 120 give amtz 50
                ' and p 60. Answer 2 adds the scheme and answer 3 does not.
                amtz = Val(qtyx) / Val(ttaxper) * 100
                p = Val(asFrm.Text43.Text) / 100 * amtz
                asFrm.Text8.Text = DecimalUpto24Num(p)
                If InStr(schemeP, "+") > 0 Then
                    asFrm.Text42.Text = schemeP
                    asFrm.Text42.Focus()
                End If
            ElseIf Retval = 3 Then
                amtz = Val(qtyx) / Val(ttaxper) * 100
                p = Val(asFrm.Text43.Text) / 100 * amtz
                asFrm.Text8.Text = DecimalUpto24Num(p)
            ElseIf Retval = 4 Then
                If Val(qtyx) > 0 Then asFrm.Text8.Text = DecimalUpto24Num(qtyx)

            ElseIf Retval = 5 Then
                ' Answer 5 applies the scheme alone and leaves rate, discount and free quantity
                ' untouched.
                If InStr(schemeP, "+") > 0 Then
                    asFrm.Text42.Text = schemeP
                    asFrm.Text42.Focus()
                End If

            End If
        Else
            ' This is reached only when the first check did not prompt. It prompts when the
            ' trimmed stock scheme differs from the grid scheme, and the grid scheme is non-empty
            ' and does not start with "NO" in any case. An empty stock scheme also counts as
            ' different, so a batch bought without free goods prompts for "5+2".
            If LTrim(RTrim(scm)) <> LTrim(RTrim(schemeP)) And schemeP <> "" And Mid(UCase(LTrim(schemeP)), 1, 2) <> "NO" Then
                Retval = AS_ShowCustomeMsgBox_150711("Previous Scheme is Different from Current Scheme! " & vbCrLf & vbCrLf & "Continue ? ", "Yes,Rate Only,Scheme" & vbCrLf & "Only,No", enmMsgBoxImage.MsgInformation, enmMsgBoxType.MsgOnTop, "", 1, "SALE")
                ' Answers 1 to 3 carry over discount and previous free quantity. Any other answer
                ' leaves the form unchanged.
                If Retval = 1 Or Retval = 2 Or Retval = 3 Then
                    If Val(hdisc) <> 0 Then
                        If pms.Mytable328.Fields("multidiscount").Value <> 0 Then
                            asFrm.Frame1(2).Visible = True
                            asFrm.Frame1(3).Visible = True
                            asFrm.Frame1(3).BringToFront()
                            If Split(hdisc, "+").Length = 2 Then
                                asFrm.txtDiscCommon(4).Text = Split(hdisc, "+").GetValue(0)
                                asFrm.txtDiscCommon(5).Text = Split(hdisc, "+").GetValue(1)
                            ElseIf Split(hdisc, "+").Length = 3 Then
                                asFrm.txtDiscCommon(4).Text = Split(hdisc, "+").GetValue(0)
                                asFrm.txtDiscCommon(5).Text = Split(hdisc, "+").GetValue(1)
                                asFrm.txtDiscCommon(6).Text = Split(hdisc, "+").GetValue(2)
                            ElseIf Split(hdisc, "+").Length = 4 Then
                                asFrm.txtDiscCommon(4).Text = Split(hdisc, "+").GetValue(0)
                                asFrm.txtDiscCommon(5).Text = Split(hdisc, "+").GetValue(1)
                                asFrm.txtDiscCommon(6).Text = Split(hdisc, "+").GetValue(2)
                                asFrm.txtDiscCommon(7).Text = Split(hdisc, "+").GetValue(3)
                            End If

                            dis1 = hdisc
                            dis2 = 0
                            ts = 0
                            ps = 0
                            ps = InStr(dis1, "+")
                            If ps > 0 Then
                                dis2 = Mid(dis1, 1, ps - 1)
                                ts = Mid(dis1, ps + 1)
                            Else
                                dis2 = dis1
                                ts = 0
                            End If
                            asFrm.Text32.Text = hdisc
                            asFrm.Text222.Text = dis2
                            asFrm.Text223.Text = ts
                        Else
                            If Val(hdisc) <> 0 Then
                                asFrm.Text32.Text = Format(Val(hdisc), "########0.00##")
                            End If
                        End If
                    End If
                    If Len(LTrim(RTrim(prv_free))) > 0 Then asFrm.Combo10.Text = prv_free
                End If

                ' Answer 1 applies rate and scheme, answer 2 only the rate, and answer 3 only the
                ' scheme.
                If Retval = 1 Then
                    If Val(qtyx) > 0 Then asFrm.Text8.Text = DecimalUpto24Num(qtyx)
                    If InStr(schemeP, "+") > 0 Then
                        asFrm.Text42.Text = schemeP
                        asFrm.Text42.Focus()
                    End If
                ElseIf Retval = 2 Then
                    If Val(qtyx) > 0 Then asFrm.Text8.Text = DecimalUpto24Num(qtyx)
                ElseIf Retval = 3 Then
                    If InStr(schemeP, "+") > 0 Then
                        asFrm.Text42.Text = schemeP
                        asFrm.Text42.Focus()
                    End If
                End If
            Else
                ' With no conflict, everything is applied without asking: rate, discount, previous
                ' free quantity and scheme, each only when its grid value is present.
                If Val(qtyx) > 0 Then asFrm.Text8.Text = DecimalUpto24Num(Val(qtyx))

                If Val(hdisc) <> 0 Then
                    If pms.Mytable328.Fields("multidiscount").Value <> 0 Then
                        asFrm.Frame1(2).Visible = True
                        asFrm.Frame1(3).Visible = True
                        asFrm.Frame1(3).BringToFront()
                        If Split(hdisc, "+").Length = 2 Then
                            asFrm.txtDiscCommon(4).Text = Split(hdisc, "+").GetValue(0)
                            asFrm.txtDiscCommon(5).Text = Split(hdisc, "+").GetValue(1)
                        ElseIf Split(hdisc, "+").Length = 3 Then
                            asFrm.txtDiscCommon(4).Text = Split(hdisc, "+").GetValue(0)
                            asFrm.txtDiscCommon(5).Text = Split(hdisc, "+").GetValue(1)
                            asFrm.txtDiscCommon(6).Text = Split(hdisc, "+").GetValue(2)
                        ElseIf Split(hdisc, "+").Length = 4 Then
                            asFrm.txtDiscCommon(4).Text = Split(hdisc, "+").GetValue(0)
                            asFrm.txtDiscCommon(5).Text = Split(hdisc, "+").GetValue(1)
                            asFrm.txtDiscCommon(6).Text = Split(hdisc, "+").GetValue(2)
                            asFrm.txtDiscCommon(7).Text = Split(hdisc, "+").GetValue(3)
                        End If

                        dis1 = hdisc
                        dis2 = 0
                        ts = 0
                        ps = 0
                        ps = InStr(dis1, "+")
                        If ps > 0 Then
                            dis2 = Mid(dis1, 1, ps - 1)
                            ts = Mid(dis1, ps + 1)
                        Else
                            dis2 = dis1
                            ts = 0
                        End If
                        asFrm.Text32.Text = hdisc
                        asFrm.Text222.Text = dis2
                        asFrm.Text223.Text = ts
                    Else
                        If Val(hdisc) <> 0 Then
                            asFrm.Text32.Text = Format(Val(hdisc), "########0.00##")
                        End If
                    End If
                End If
                If Len(LTrim(RTrim(prv_free))) > 0 Then asFrm.Combo10.Text = prv_free
                If InStr(schemeP, "+") > 0 Then
                    asFrm.Text42.Text = schemeP
                    asFrm.Text42.Focus()
                End If
            End If
        End If

        ' The function ends here with its result still Nothing.
        Exit Function
    End Function


End Module
