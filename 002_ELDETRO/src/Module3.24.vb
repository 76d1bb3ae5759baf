' Builds a label print file for chosen product batches. It loads the layout settings for RecNm
' from distributionpara and distributionparameter and reads a printer template file. For each
' joined product/stock row it copies the template and overwrites the lines at the 1-based
' positions held in the layout's *col fields with barcode text, name, group, batch, manufacturer,
' quantity, rates, dates and product code. The filled copies go one after another into a new,
' randomly named text file under WAreaAppPath, and the PrintDialog form is then shown. tst keeps
' the untouched template and spp the copy for the current row. cvt3 and tme carry values from one
' step into later ones, so the order of the field steps matters.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module Module3
    ''' <summary>
    ''' RecNm selects the layout record, Pno1 and batchName are pasted into SQL IN lists, and pQty
    ''' is the number of labels wanted for each row.
    ''' </summary>
    Public Function PrintLabelPurchase306Product(ByVal RecNm As String, ByVal Pno1 As String, ByVal batchName As String, pQty As Integer)
        ' Any failing statement is skipped and execution continues, so a bad setting or template
        ' line usually yields a wrong output line rather than an error.
        On Error Resume Next

        Dim pageWidth As Integer = 25

        Dim Mfg, PrinterName As String
        Dim mspec, chk As String
        Dim Rs7, Rs11 As New ADODB.Recordset
        Dim Code1 As String
        Dim Length As Integer = 4
        Dim Name2 As String
        Dim Length2 As Integer = 5
        Dim head As String
        Dim Length3 As Integer = 6
        Dim Header As String
        Dim Length4 As Integer = 7
        Dim srate As String = ""
        ' rs1 (8) and Len13 (13) are the widths that rates and product codes are right-aligned to
        ' with RSet.
        Dim rs1 As Integer = 8
        Dim TmpHeader As String
        Dim Length5 As Integer = 9
        Dim BrMFG As String
        Dim Length6 As Integer = 10
        Dim class1 As String
        Dim Length13 As Integer = 11
        Dim subcd As String = ""
        Dim Len13 As Integer = 13
        ' Index 0 of tst and spp is never used, because the template lines are stored from index
        ' 1.
        Dim tst(100) As Object
        Dim spp(100) As Object
        Dim strig As String = ""
        Dim abbb1 As New ADODB.Recordset
        Dim PCSPos(20) As Integer
        Dim Dummy1(20) As String
        Dim abb As New ADODB.Recordset

        Dim RecName, Mcode As Object
        Dim Qty, MRP, Batch, x As Object
        Dim Line1 As String
        Dim COUNTER, k, Var1, xp As Object
        Dim Pno, typr1, typr11 As Object
        Dim DsplyName, DisExpense1, DisGroup, MfgDis1, btname As Object
        Dim cvt1, TmpBarName, Qw, Dis1, cvt3, tmp1 As Object
        Dim prodcol, prd, tro4, qwo, mc, hp, mrp2, po, ro, show As Object
        Dim cqty, wqty, mrp1, dcode, R, mfgn, ue, mfgdt, y As Object
        Dim rd, op, expdt, jk, td, rte, jy, yt, rte1, yp As Object
        Dim tme, cod, Prty, dw As Object

        Dim pcm As New ADODB.Recordset
        ' This lookup only supplies RecName and Mcode. When no row exists, RecName stays empty, so
        ' the later RecNm = RecName tests fail and the group field and per-product manufacturer
        ' are skipped.
        pcm.Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        RecName = ""
        Mcode = 1
        Dim bcnt As Object = 0
        bcnt = pcm.RecordCount
        If bcnt > 0 Then
            RecName = pcm.Fields.Item("recordname").Value
            Mcode = pcm.Fields.Item("MfgPrintStyle").Value
        End If
        ' An empty product list ends the function before any file is opened.
        If Pno1 = "" Then
            Exit Function
        End If

        Dim getsize As New ADODB.Recordset
        Dim getrs As New ADODB.Recordset
        ' getsize holds the on/off flags, columns and print sizes of most fields. getrs reads the
        ' same distributionpara row as pcm and is used only for the product group settings.
        getsize.Open("select * from distributionparameter where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        getrs.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If getsize.RecordCount <= 0 Then
            MsgBox("Printing Record Not Found", vbInformation)
            Exit Function
        End If

        Dim abbb As New ADODB.Recordset
        Dim SqlStr As String

        ' batchName and Pno1 are inserted verbatim, so callers must pass comma-separated values
        ' already in SQL form, with strings quoted. Ordering by pname sets the order of the label
        ' blocks in the output file.
        SqlStr = "SELECT product.*,stock.batchno AS batch1, stock.mrp AS mrp1, stock.salerate as salerate1, stock.traderate as traderate1 FROM stock INNER JOIN product ON stock.pno1 = product.pno1 WHERE stock.batchno IN (" & batchName & ") and stock.pno1 IN (" & Pno1 & ") order by product.pname"
        abbb.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If abbb.RecordCount > 0 Then abbb.MoveFirst() Else Exit Function

        Qty = 0
        MRP = 0
        Batch = 0
        x = pQty

        Line1 = LTrim(RTrim(getsize.Fields.Item("line1").Value))

        ' After the read loop, COUNTER is one past the last template line, so every scan below
        ' runs from 1 to COUNTER - 1. A column setting outside that range matches no line, and the
        ' field is then simply not printed.
        COUNTER = 1

        ' File numbers 3 and 1 are fixed, so neither may already be open when this runs.
        FileOpen(3, WAreaAppPath & Line1, OpenMode.Input)

        Do While Not EOF(3)

            strig = LineInput(3)
            k = 1
            tst(COUNTER) = LTrim(RTrim(strig))

            COUNTER = COUNTER + 1

        Loop

G2:
        ' Forms T, a random number and the day of the month, plus .txt, and retries until no such
        ' file exists. PFile is not declared here, so the chosen name stays set after the function
        ' returns.
        Var1 = Int((99999 * Rnd()) + 1)
        PFile = "\T" & LTrim(Str(Var1)) & Date.Now.Day.ToString & ".txt"

        If Dir(WAreaAppPath & PFile) <> "" Then GoTo G2

        FileOpen(1, WAreaAppPath & PFile, OpenMode.Output)

        If abbb.RecordCount > 0 Then abbb.MoveFirst()

        Do While Not abbb.EOF

            ' The working copy is reset from the template for every row, so one product's values
            ' never carry into the next label block.
            For xp = 1 To COUNTER - 1 Step 1
                spp(xp) = tst(xp)
            Next

            Qty = 0
            MRP = 0
            Batch = 0
            Pno = abbb.Fields("pno1").Value
            typr1 = getsize.Fields.Item("page2pos").Value
            typr11 = getsize.Fields.Item("page2posline").Value
            DsplyName = RTrim(abbb.Fields("pname").Value)
            DisExpense1 = abbb.Fields("pno").Value
            DisGroup = abbb.Fields("groupname").Value
            ' When the distributionpara row exists and MfgPrintStyle is 2, the product's own mfg
            ' field is used, with an empty text if it is null. Otherwise the fixed line2 text from
            ' getsize is used.
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecName))) Then
                If Mcode = 2 Then
                    MfgDis1 = ""
                    If IsDBNull(abbb.Fields.Item("mfg").Value) = False Then
                        MfgDis1 = RTrim(abbb.Fields.Item("mfg").Value)
                    Else
                        MfgDis1 = ""
                    End If
                Else
                    MfgDis1 = RTrim(getsize.Fields.Item("line2").Value)
                End If
            Else
                MfgDis1 = RTrim(getsize.Fields.Item("line2").Value)
            End If

            btname = RTrim(abbb.Fields("batch1").Value)

            ' Qty receives the stock MRP, MRP the sale rate and Batch the trade rate. The steps
            ' below use them in that sense.
            Qty = abbb.Fields("mrp1").Value
            MRP = abbb.Fields("salerate1").Value
            Batch = abbb.Fields("traderate1").Value
            ' barcodeactive picks the barcode text. 1 and unknown values give pno. 2 gives MRP and
            ' pno1. 3 gives MRP, batch, two spaces and pno1. 5, -5 and 6 give batch then pno. 7
            ' and -7 give pno then batch. LTrim removes the leading space Str puts on positive
            ' numbers, so MRP 45.5 with pno1 1203 in mode 2 gives 45.5 1203.
            If getsize.Fields.Item("sno").Value = True Then

                If GetParameterDataTable("barcodeactive", False, 0) = 1 Then
                    cvt1 = getsize.Fields.Item("snocol").Value
                    TmpBarName = LTrim(DisExpense1)
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 2 Then
                    cvt1 = getsize.Fields.Item("snocol").Value
                    TmpBarName = LTrim(Str(Qty)) & " " & LTrim(Str(Pno))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 3 Then
                    cvt1 = getsize.Fields.Item("snocol").Value
                    TmpBarName = LTrim(Str(Qty)) & LTrim(RTrim(btname)) & "  " & LTrim(Str(Pno))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 5 Then
                    cvt1 = getsize.Fields.Item("snocol").Value
                    TmpBarName = LTrim(RTrim(btname)) & " " & LTrim(RTrim(DisExpense1))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = -5 Then
                    cvt1 = getsize.Fields.Item("snocol").Value
                    TmpBarName = LTrim(RTrim(btname)) & " " & LTrim(RTrim(DisExpense1))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 6 Then
                    cvt1 = getsize.Fields.Item("snocol").Value
                    TmpBarName = LTrim(RTrim(btname)) & " " & LTrim(RTrim(DisExpense1))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 7 Then
                    cvt1 = getsize.Fields.Item("snocol").Value
                    TmpBarName = LTrim(RTrim(DisExpense1)) & " " & LTrim(RTrim(btname))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = -7 Then
                    cvt1 = getsize.Fields.Item("snocol").Value
                    TmpBarName = LTrim(RTrim(DisExpense1)) & " " & LTrim(RTrim(btname))
                Else
                    cvt1 = getsize.Fields.Item("snocol").Value
                    TmpBarName = LTrim(DisExpense1)
                End If

                ' Only Qw = cvt1 acts. That line keeps its text before the first space and gets a
                ' space plus the first 13 barcode characters in quotes, so P1,2,3 "old" becomes
                ' P1,2,3 "45.5 1203".
                For Qw = 1 To COUNTER - 1 Step 1
                    If Qw = cvt1 Then
                        Dis1 = tst(Qw)

                        cvt3 = InStr(1, Dis1, " ", CompareMethod.Binary)

                        ' Both branches build the same text. tme is set by the product code step
                        ' of the previous row, so it does not change the result here.
                        If tme >= 13 Then
                            tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & Left(TmpBarName, 13) & Chr(34)
                        Else
                            tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & Left(TmpBarName, 13) & Chr(34)
                        End If

                        spp(Qw) = tmp1

                        ' With page2, a second label across the row gets the same field typr11
                        ' lines further on. cvt3 is reused from the first line, so both template
                        ' lines need their first space at the same position.
                        If getsize.Fields.Item("page2").Value = True Then
                            Dis1 = tst(Qw + typr11)

                            If tme >= 13 Then
                                tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & Left(TmpBarName, 13) & Chr(34)
                            Else
                                tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & Left(TmpBarName, 13) & Chr(34)
                            End If

                            spp(Qw + typr11) = tmp1
                        End If

                    End If
                Next
            End If

            If getsize.Fields.Item("product").Value = True Then
                prodcol = getsize.Fields.Item("productcol").Value

                ' The name is cut to productprintsize and passed through AlignCentre at that
                ' width. DsplyName keeps this form for the rest of the row.
                DsplyName = AlignCentre(Mid(DsplyName, 1, getsize.Fields.Item("productprintsize").Value), getsize.Fields.Item("productprintsize").Value)

                For prd = 1 To COUNTER - 1 Step 1
                    If prd = prodcol Then

                        Dis1 = tst(prd)

                        cvt3 = InStr(1, Dis1, " ", CompareMethod.Binary)

                        tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & DsplyName & Chr(34)
                        spp(prd) = tmp1

                        If getsize.Fields.Item("page2").Value = True Then
                            Dis1 = tst(prd + typr11)

                            tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & DsplyName & Chr(34)
                            spp(prd + typr11) = tmp1
                        End If

                    End If
                Next

            End If

            ' The group settings come from getrs rather than getsize. The group name is cut to
            ' ProdgroupPrintsize but not aligned.
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecName))) Then
                If getrs.Fields.Item("Prodgroup").Value = True Then
                    tro4 = getrs.Fields.Item("ProdgroupCol").Value

                    DisGroup = Mid(DisGroup, 1, getrs.Fields.Item("ProdgroupPrintsize").Value)

                    For qwo = 1 To COUNTER - 1 Step 1
                        If qwo = tro4 Then

                            Dis1 = tst(qwo)

                            cvt3 = InStr(1, Dis1, " ", CompareMethod.Binary)

                            tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & DisGroup & Chr(34)
                            spp(qwo) = tmp1

                            If getsize.Fields.Item("page2").Value = True Then
                                Dis1 = tst(qwo + typr11)

                                tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & DisGroup & Chr(34)
                                spp(qwo + typr11) = tmp1
                            End If

                        End If

                    Next

                End If
            End If

            If getsize.Fields.Item("batch").Value = True Then

                mc = getsize.Fields.Item("batchcol").Value
                ' The barcode was already built from the full batch name, so this cut affects only
                ' the batch field.
                btname = Mid(btname, 1, getsize.Fields.Item("batchprintsize").Value)

                For hp = 1 To COUNTER - 1 Step 1
                    If hp = mc Then

                        Dis1 = tst(hp)
                        cvt3 = InStr(1, Dis1, " ", CompareMethod.Binary)

                        tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & btname & Chr(34)
                        spp(hp) = tmp1

                        If getsize.Fields.Item("page2").Value = True Then
                            Dis1 = tst(hp + typr11)
                            tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & btname & Chr(34)
                            spp(hp + typr11) = tmp1
                        End If
                    End If
                Next

            End If

            If getsize.Fields.Item("mfg").Value = True Then

                mrp2 = getsize.Fields.Item("mfgcol").Value

                MfgDis1 = AlignCentre(Mid(MfgDis1, 1, getsize.Fields.Item("mfgprintsize").Value), getsize.Fields.Item("mfgprintsize").Value)

                For po = 1 To COUNTER - 1 Step 1

                    If po = (mrp2) Then

                        Dis1 = tst(po)

                        ' The mfg field is edited differently: the line is kept up to and
                        ' including its last comma, then a quoted value with a leading space is
                        ' added. So A10,20,N,"old" with ACME becomes A10,20,N," ACME". With no
                        ' comma, cvt3 ends at 0 and the whole line is replaced.
                        For cvt3 = Len(Dis1) To 1 Step -1
                            If Mid(Dis1, cvt3, 1) = "," Then Exit For
                        Next cvt3

                        tmp1 = Left(Dis1, Len(Dis1) - (Len(Dis1) - cvt3)) & Chr(34) & " " & MfgDis1 & Chr(34)

                        spp(po) = tmp1
                        If getsize.Fields.Item("page2").Value = True Then

                            ' With page2, the manufacturer goes into the typr1 lines directly
                            ' after mfgcol, not at the typr11 offset, and without the leading
                            ' space. Raising po also advances the outer loop, so the scan resumes
                            ' after the last rewritten line.
                            For ro = 1 To typr1 Step 1
                                po = po + 1
                                Dis1 = tst(po)

                                For cvt3 = Len(Dis1) To 1 Step -1
                                    If Mid(Dis1, cvt3, 1) = "," Then Exit For
                                Next cvt3

                                tmp1 = Left(Dis1, Len(Dis1) - (Len(Dis1) - cvt3)) & Chr(34) & MfgDis1 & Chr(34)
                                spp(po) = tmp1
                            Next
                        End If

                    End If
                Next

            End If

            If getsize.Fields.Item("page2").Value = True Then

                ' With page2, each printed row holds typr1 + 1 labels, so show is pQty divided by
                ' that and rounded up. For pQty 7 and page2pos 2, 7 Mod 3 = 1, so show = Int(7 /
                ' 3) + 1 = 3.
                If (x Mod (typr1 + 1)) = 0 Then
                    show = Int(x / (typr1 + 1))
                Else
                    show = Int(x / (typr1 + 1)) + 1
                End If

            Else
                show = x
            End If

            If getsize.Fields.Item("qty").Value = True Then

                cqty = getsize.Fields.Item("qtycol").Value

                For wqty = 1 To COUNTER - 1 Step 1

                    If wqty = cqty Then

                        Dis1 = tst(wqty)

                        ' With page2, the quantity line keeps only its first two characters and
                        ' then the count, so a line starting AB becomes AB3 for show 3. No
                        ' second-label copy is written.
                        If getsize.Fields.Item("page2").Value = True Then

                            tmp1 = Left(Dis1, 2) & LTrim(RTrim(show))

                        Else
                            ' cvt3 is not recomputed here. It holds the value left by the last
                            ' earlier step that ran for this row, so enabling, disabling or
                            ' reordering those steps changes how much template text is kept.
                            tmp1 = Left(Dis1, cvt3 - 1) & LTrim(RTrim(x))

                        End If

                        spp(wqty) = tmp1
                    End If
                Next

            End If

            If getsize.Fields.Item("mrp").Value = True Then

                mrp1 = getsize.Fields.Item("mrpcol").Value
                dcode = LTrim(RTrim(getsize.Fields.Item("mrpprint").Value))
                ' #####.00 gives two decimals and no leading zero, then RSet pads to 8. So 45.5
                ' becomes "   45.50" and 0.5 becomes ".50" padded. The mrpprint text is placed
                ' directly before it with no space.
                srate = RSet(VB6.Format(Qty, "#####.00"), rs1)

                For R = 1 To COUNTER - 1 Step 1

                    If R = mrp1 Then

                        Dis1 = tst(R)
                        cvt3 = InStr(1, Dis1, " ", CompareMethod.Binary)

                        tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & dcode & srate & Chr(34)

                        spp(R) = tmp1

                        If getsize.Fields.Item("page2").Value = True Then

                            Dis1 = tst(R + typr11)
                            tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & dcode & srate & Chr(34)
                            spp(R + typr11) = tmp1
                        End If

                    End If
                Next

            End If

            If getsize.Fields.Item("mfgdate").Value = True Then

                mfgn = getsize.Fields.Item("mfgdatecol").Value
                ue = LTrim(RTrim(getsize.Fields.Item("mfgdateprint").Value))
                ' mfgdt is never assigned in this function, and neither is expdt below, so these
                ' date lines carry only their print prefix text.
                srate = mfgdt

                For y = 1 To COUNTER - 1 Step 1

                    If y = mfgn Then

                        Dis1 = tst(y)
                        cvt3 = InStr(1, Dis1, " ", CompareMethod.Binary)

                        tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & ue & srate & Chr(34)
                        spp(y) = tmp1

                        If getsize.Fields.Item("page2").Value = True Then

                            Dis1 = tst(y + typr11)
                            tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & ue & srate & Chr(34)
                            spp(y + typr11) = tmp1
                        End If
                    End If

                Next

            End If

            If getsize.Fields.Item("expdate").Value = True Then

                rd = getsize.Fields.Item("expdatecol").Value
                op = LTrim(RTrim(getsize.Fields.Item("expdateprint").Value))
                srate = expdt

                For jk = 1 To COUNTER - 1 Step 1
                    If jk = rd Then

                        Dis1 = tst(jk)
                        cvt3 = InStr(1, Dis1, " ", CompareMethod.Binary)

                        tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & op & srate & Chr(34)
                        spp(jk) = tmp1
                        If getsize.Fields.Item("page2").Value = True Then

                            Dis1 = tst(jk + typr11)
                            tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & op & srate & Chr(34)
                            spp(jk + typr11) = tmp1
                        End If
                    End If

                Next

            End If

            If getsize.Fields.Item("salerate").Value = True Then

                td = getsize.Fields.Item("saleratecol").Value
                rte = getsize.Fields.Item("salerateprint").Value
                ' The sale rate comes from salerate1 through MRP. Unlike the MRP field, the prefix
                ' and the amount are separated by a space.
                srate = RSet(VB6.Format(Val(MRP), "#####.00"), rs1)

                For jy = 1 To COUNTER - 1 Step 1
                    If jy = td Then

                        Dis1 = tst(jy)
                        cvt3 = InStr(1, Dis1, " ", CompareMethod.Binary)

                        tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & rte & " " & srate & Chr(34)
                        spp(jy) = tmp1
                        If getsize.Fields.Item("page2").Value = True Then

                            Dis1 = tst(jy + typr11)
                            tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & rte & " " & srate & Chr(34)
                            spp(jy + typr11) = tmp1
                        End If
                    End If

                Next

            End If

            If getsize.Fields.Item("traderate").Value = True Then

                yt = getsize.Fields.Item("traderatecol").Value
                rte1 = getsize.Fields.Item("traderateprint").Value
                srate = RSet(VB6.Format(Val(Batch), "#####.00"), rs1)

                For yp = 1 To COUNTER - 1 Step 1
                    If yp = yt Then

                        Dis1 = tst(yp)
                        cvt3 = InStr(1, Dis1, " ", CompareMethod.Binary)

                        tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & rte1 & " " & srate & Chr(34)
                        spp(yp) = tmp1

                        If getsize.Fields.Item("page2").Value = True Then

                            ' This writes the same line typr1 times at yp + typr11, which gives
                            ' the same result as a single second-label write.
                            For ro = 1 To typr1 Step 1

                                Dis1 = tst(yp + typr11)
                                tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & rte1 & " " & srate & Chr(34)
                                spp(yp + typr11) = tmp1
                            Next

                        End If
                    End If

                Next

            End If

            cod = ""

            If getsize.Fields.Item("productcode").Value = True Then
                mc = getsize.Fields.Item("productcodecol").Value
                ' tme keeps productcodeprintsize for the rest of this row and into the next row's
                ' barcode step. Sizes 13 and 8 zero-pad pno to five digits and right-align it to
                ' that width, so pno 42 at size 13 becomes eight spaces then 00042. Any other size
                ' prints pno unchanged.
                tme = getsize.Fields.Item("productcodeprintsize").Value
                Select Case tme
                    Case 13
                        subcd = RSet(VB6.Format(DisExpense1, "00000"), Len13)
                    Case 8
                        ' Size 8 reuses srate, which was last holding a rate; it is overwritten
                        ' here before use.
                        srate = RSet(VB6.Format(DisExpense1, "00000"), rs1)
                    Case Else
                        cod = DisExpense1
                End Select

                For Prty = 1 To COUNTER - 1 Step 1
                    If Prty = mc Then

                        Dis1 = tst(Prty)

                        cvt3 = InStr(1, Dis1, " ", CompareMethod.Binary)
                        ' This name text is only a placeholder; the Select below always replaces
                        ' tmp1 before it is stored.
                        tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & DsplyName & Chr(34)

                        Select Case tme
                            Case 13
                                tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & subcd & Chr(34)

                            Case 8
                                tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & srate & Chr(34)

                            Case Else
                                tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & cod & Chr(34)
                        End Select

                        spp(Prty) = tmp1

                        If getsize.Fields.Item("page2").Value = True Then

                            Dis1 = tst(Prty + typr11)

                            Select Case tme
                                Case 13
                                    tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & subcd & Chr(34)

                                Case 8
                                    tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & srate & Chr(34)

                                Case Else
                                    tmp1 = Left(Dis1, cvt3 - 1) & " " & Chr(34) & cod & Chr(34)
                            End Select
                            spp(Prty + typr11) = tmp1

                        End If

                    End If
                Next

            End If

            ' Print adds no line ending. TAB(1) moves to column 1 of the next line whenever output
            ' is past column 1, and that is what separates the template lines in the file.
            For dw = 1 To COUNTER - 1 Step 1
                Print(1, TAB(1), spp(dw))
            Next

            abbb.MoveNext()
        Loop

        ' The last template line has no ending of its own, so a carriage return closes the file's
        ' content.
        Print(1, Chr(13))

        FileClose(3)
        FileClose(1)

        ' Both files are closed before the dialog opens, so the finished print file is complete
        ' when the dialog's code reads it.
        My.Forms.PrintDialog.ShowDialog()

    End Function
End Module
