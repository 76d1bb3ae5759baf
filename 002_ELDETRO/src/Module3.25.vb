' Builds a label-printer command file for chosen stock batches and then opens the print dialog. A
' template file named in the distributionparameter row is read once into Record. Each
' product/batch row returned by the stock–product join gets a fresh copy in Rec3. Values are
' spliced into the template lines that the settings name. The copy is then appended to a new,
' uniquely named text file under WAreaAppPath. The distributionparameter row decides which fields
' are printed, on which template line and at what size, while the distributionpara row controls
' the product group line and where the manufacturer text comes from.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module Module3
    ''' <summary>
    ''' RecNm selects the settings rows. Pno1 and batchName are placed verbatim inside SQL IN (...)
    ''' lists, so the caller must pass them already comma-separated and quoted as SQL needs. pQty is
    ''' the number of labels wanted for each product/batch row. No path assigns a return value, so
    ''' the caller always gets Nothing.
    ''' </summary>
    Function PrintLabelPurchase305Product(ByVal RecNm As String, ByVal Pno1 As String, ByVal batchName As String, ByVal pQty As Integer)

        Dim MrpGLine, SaleRate, Pname, batch, TradeRate As Object
        Dim Itemno, mrpValue, saleValue, tradeValue, qty, LblFile, PnoVal As Object
        Dim q, rr, cQty, tQty, cb, ch, ctm, rQty As Object
        Dim Snocolm, Snocolno, ProductCol, ProdGroupCol, BatchColNo, cn, fn, cdg, aq As Object
        Dim Toc, mfgcol, MfgDateCol, MfgDateLine, ExpdateCol, ExpDateLine, SaleRateCol, TradeRateCol As Object
        Dim MrpCol, productcodecol, Iname, gb, lq, kx, rate, f1, t As Object
        ' With Resume Next, any failing statement is skipped and the next one runs. A missing
        ' column or a bad template line index therefore leaves the affected variable unchanged
        ' instead of stopping the print.
        On Error Resume Next
        Dim temp As String = String.Empty
        Dim lk As Integer = 25
        Dim ssz As String = String.Empty
        Dim ps As String = String.Empty
        Dim Pat As String = String.Empty
        Dim Pack As String = String.Empty
        Dim rs1 As New ADODB.Recordset
        Dim rs5 As New ADODB.Recordset
        Dim Pno As String = String.Empty
        Dim batchcol As Integer = 4
        Dim Prodcol As String = String.Empty
        Dim Prodprintsize As Integer = 5
        Dim pclass As String = String.Empty
        Dim prcl As Integer = 6
        Dim mrate As String = String.Empty
        Dim mr As Integer = 7
        Dim tprint As String = String.Empty
        Dim trc As Integer = 8
        Dim snocolstr As String = String.Empty
        Dim snc As Integer = 9
        Dim dt As String = String.Empty
        Dim mm As Integer = 10
        Dim rp As String = String.Empty
        Dim prn As Integer = 11

        Dim pme As String = String.Empty
        Dim prv As Integer = 13
        Dim Bno1, Record(100), Rec3(100) As Object
        Dim j As String = String.Empty
        Dim rs2 As New ADODB.Recordset
        Dim rs6 As New ADODB.Recordset
        Dim Prtsize(20) As Integer
        Dim pbtsz(20) As String
        Dim rs4 As New ADODB.Recordset
        Dim rs3 As New ADODB.Recordset
        Dim Bno = ""
        Dim Bno2 = 1
        ' Looks up the distributionpara row for this record name. When it exists, Bno takes the
        ' stored record name and Bno2 the MfgPrintStyle. When it does not exist, Bno stays "" and
        ' Bno2 stays 1.
        rs3.Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        Dim cnt = 0
        cnt = rs3.RecordCount

        ' Because Bno is only filled from a row matching RecNm, the later UCase(RecNm) =
        ' UCase(Bno) tests are in effect "a distributionpara row exists for this record".
        If cnt > 0 Then

            Bno = rs3!recordname
            Bno2 = rs3!MfgPrintStyle

        End If

        ' An empty product list ends the method before any further query runs or any file is
        ' touched.
        If Pno1 = "" Then Return Nothing

        Dim rs101 As New ADODB.Recordset
        Dim rs102 As New ADODB.Recordset


        ' rs101 carries the per-field print settings (flags, template line numbers, print sizes,
        ' captions). Only its current (first) row is read. rs102 re-reads the same
        ' distributionpara row for the product group settings.
        rs101.Open("select * from distributionparameter where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        rs102.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        ' Without a settings row there is no template file name, so the user is told and nothing
        ' is printed.
        If rs101.RecordCount <= 0 Then
            MsgBox("Printing Record Not Found", vbInformation)
            Exit Function
        End If

        ' Joins stock to product on pno1 and aliases the batch and price columns so they do not
        ' clash with product columns of the same name. Rows are ordered by product name, which
        ' fixes the order of labels in the output file.
        Bno1 = "SELECT product.*,stock.batchno AS batch1, stock.mrp AS mrp1, stock.salerate as salerate1, stock.traderate as traderate1" & _
        " FROM stock INNER JOIN product ON stock.pno1 = product.pno1 WHERE stock.batchno IN (" & batchName & ") and stock.pno1 IN (" & Pno1 & ") order by product.pname"

        rs2.Open(Bno1, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        ' No matching stock rows means no output file is created and no dialog is shown.
        If rs2.RecordCount > 0 Then
            rs2.MoveFirst()
        Else
            Exit Function
        End If

        mrpValue = 0
        saleValue = 0
        tradeValue = 0
        tQty = pQty
        LblFile = LTrim(RTrim(rs101!line1))
        ' lq counts template lines plus one, so lines sit in Record(1) to Record(lq - 1). The
        ' arrays hold indices up to 100, which limits the template to 100 lines.
        lq = 1
        FileOpen(3, WAreaAppPath + LblFile, OpenMode.Input)
        While Not EOF(3)
            j = LineInput(3)
            rr = 1
            Record(lq) = LTrim(RTrim(j))
            lq = lq + 1
        End While
lable1:
        ' Picks a random number from 1 to 99999 and appends the day of the month, e.g. q = 4821 on
        ' day 7 gives "\T48217.txt". It jumps back to try another number while a file of that name
        ' already exists in WAreaAppPath. The name stays in pms.PFile after the method ends.
        q = Int((99999 * Rnd()) + 1)
        pms.PFile = "\T" + LTrim(Str(q)) + DateTime.Now.Day.ToString + ".txt"
        If Dir(WAreaAppPath + pms.PFile) <> "" Then GoTo lable1

        FileOpen(1, WAreaAppPath + pms.PFile, OpenMode.Output)

        If rs2.RecordCount > 0 Then rs2.MoveFirst()

        If rs2.RecordCount > 0 Then rs2.MoveFirst()
        While Not rs2.EOF
            ' Rec3 is refilled from the untouched template for every row, so values spliced for
            ' one product never carry over to the next.
            For cQty = 1 To lq - 1
                Rec3(cQty) = Record(cQty)
            Next
            mrpValue = 0
            saleValue = 0
            tradeValue = 0
            PnoVal = rs2!pno1
            ' Toc counts the extra label copies in the template. rate is the line offset from a
            ' field line to its counterpart in the second copy.
            Toc = rs101!page2pos
            rate = rs101!page2posline
            Pname = RTrim(rs2!pname)
            Itemno = rs2!pno
            gb = rs2!groupname
            ' The manufacturer text comes from the product's mfg column only when a
            ' distributionpara row exists and MfgPrintStyle is 2. A null mfg then prints two
            ' spaces. In every other case the fixed text in line2 is used.
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(Bno))) Then
                If Bno2 = 2 Then
                    Iname = "  "
                    If Not IsDBNull(rs2!mfg) Then
                        Iname = RTrim(rs2!mfg)
                    Else
                        Iname = "  "
                    End If

                Else
                    Iname = RTrim(rs101!line2)
                End If
            Else
                Iname = RTrim(rs101!line2)
            End If
            batch = RTrim(rs2!batch1)
            mrpValue = rs2!mrp1
            saleValue = rs2!salerate1
            tradeValue = rs2!traderate1
            ' The barcodeactive parameter chooses the serial text. Modes 5, -5 and 6 give batch
            ' then item number. Modes 7 and -7 give item number then batch. Mode 2 gives MRP then
            ' pno1, and mode 3 gives MRP, batch, two spaces and pno1. Any other mode gives just
            ' the item number. Str puts a leading space before positive numbers, which LTrim
            ' removes.
            If rs101!sno = True Then
                If GetParameterDataTable("barcodeactive", False, 0) = 1 Then
                    Snocolm = rs101!snocol
                    Snocolno = LTrim(Itemno)
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 2 Then
                    Snocolm = rs101!snocol
                    Snocolno = LTrim(Str(mrpValue)) + " " + LTrim(Str(PnoVal))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 3 Then
                    Snocolm = rs101!snocol
                    Snocolno = LTrim(Str(mrpValue)) + LTrim(RTrim(batch)) + "  " + LTrim(Str(PnoVal))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 5 Then
                    Snocolm = rs101!snocol
                    Snocolno = LTrim(RTrim(batch)) + " " + LTrim(RTrim(Itemno))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = -5 Then
                    Snocolm = rs101!snocol
                    Snocolno = LTrim(RTrim(batch)) + " " + LTrim(RTrim(Itemno))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 6 Then
                    Snocolm = rs101!snocol
                    Snocolno = LTrim(RTrim(batch)) + " " + LTrim(RTrim(Itemno))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 7 Then
                    Snocolm = rs101!snocol
                    Snocolno = LTrim(RTrim(Itemno)) + " " + LTrim(RTrim(batch))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = -7 Then
                    Snocolm = rs101!snocol
                    Snocolno = LTrim(RTrim(Itemno)) + " " + LTrim(RTrim(batch))
                Else
                    Snocolm = rs101!snocol
                    Snocolno = LTrim(Itemno)
                End If

                For t = 1 To lq - 1
                    If t = Snocolm Then
                        ctm = Record(t)
                        ' The serial line keeps five characters from the start of ^FD, i.e. ^FD
                        ' plus the two characters that follow it. ch ends just before ^FS, so the
                        ' old data between those points is replaced.
                        cb = InStr(1, ctm, "^FD")
                        If cb > 0 Then
                            cb = cb + 5
                            ch = InStr(cb, ctm, "^FS")
                            If ch > 0 Then ch = ch - 1
                        End If

                        If cn >= 13 Then
                            ' The serial text is cut to its first 13 characters before it is
                            ' spliced in.
                            kx = Left(ctm, cb - 1) + Left(Snocolno, 13) + Mid(ctm, ch + 1, Len(ctm) - ch)
                        Else
                            kx = Left(ctm, cb - 1) + Left(Snocolno, 13) + Mid(ctm, ch + 1, Len(ctm) - ch)
                        End If

                        Rec3(t) = kx
                        ' The second label copy sits rate lines further down. It reuses cb and ch
                        ' from the first copy, so its field must start at the same character
                        ' position.
                        If rs101!page2 = True Then
                            ctm = Record(t + rate)
                            If cn >= 13 Then
                                kx = Left(ctm, cb - 1) + Left(Snocolno, 13) + Mid(ctm, ch + 1, Len(ctm) - ch)
                            Else
                                kx = Left(ctm, cb - 1) + Left(Snocolno, 13) + Mid(ctm, ch + 1, Len(ctm) - ch)
                            End If
                            Rec3(t + rate) = kx
                        End If
                    End If
                Next t
            End If
            ' Only the template line whose number equals productcol is rewritten. A column number
            ' outside 1 to lq - 1 matches no line, and the field is silently left as in the
            ' template.
            If rs101!product = True Then
                ProductCol = rs101!productcol
                ' The name is cut to productprintsize characters and passed with that same width
                ' to AlignCentre.
                Pname = AlignCentre(Mid(Pname, 1, rs101!productprintsize), rs101!productprintsize)
                For t = 1 To lq - 1
                    If t = ProductCol Then
                        ctm = Record(t)
                        ' This is the standard ZPL field splice. For "^FO50,50^FDxxxx^FS", ^FD is
                        ' at 9, so cb = 12, and ^FS is at 16, so ch = 15. Left(ctm, 11) & value &
                        ' Mid(ctm, 16) gives "^FO50,50^FD" & value & "^FS".
                        cb = InStr(1, ctm, "^FD")
                        If cb > 0 Then
                            cb = cb + 3
                            ch = InStr(cb, ctm, "^FS")
                            If ch > 0 Then ch = ch - 1
                        End If
                        kx = Left(ctm, cb - 1) & Pname & Mid(ctm, ch + 1, Len(ctm) - ch)

                        Rec3(t) = kx
                        If rs101!page2 = True Then
                            ctm = Record(t + rate)
                            kx = Left(ctm, cb - 1) & Pname & Mid(ctm, ch + 1, Len(ctm) - ch)
                            Rec3(t + rate) = kx
                        End If
                    End If
                Next t
            End If
            ' The group name line is only filled when a distributionpara row exists and its
            ' Prodgroup flag is set. The group name is cut to ProdgroupPrintsize characters.
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(Bno))) Then
                If rs102!Prodgroup = True Then
                    ProdGroupCol = rs102!ProdgroupCol
                    gb = Mid(gb, 1, rs102!ProdgroupPrintsize)
                    For t = 1 To lq - 1
                        If t = ProdGroupCol Then
                            ctm = Record(t)
                            cb = InStr(1, ctm, "^FD")
                            If cb > 0 Then
                                cb = cb + 3
                                ch = InStr(cb, ctm, "^FS")
                                If ch > 0 Then ch = ch - 1
                            End If
                            kx = Left(ctm, cb - 1) & gb & Mid(ctm, ch + 1, Len(ctm) - ch)

                            Rec3(t) = kx
                            If rs101!page2 = True Then
                                ctm = Record(t + rate)
                                kx = Left(ctm, cb - 1) & gb & Mid(ctm, ch + 1, Len(ctm) - ch)
                                Rec3(t + rate) = kx
                            End If
                        End If
                    Next t
                End If
            End If
            If rs101!batch = True Then
                BatchColNo = rs101!batchcol
                ' The batch number is cut to batchprintsize characters before splicing.
                batch = Mid(batch, 1, rs101!batchprintsize)
                For t = 1 To lq - 1
                    If t = BatchColNo Then
                        ctm = Record(t)
                        cb = InStr(1, ctm, "^FD")
                        If cb > 0 Then
                            cb = cb + 3
                            ch = InStr(cb, ctm, "^FS")
                            If ch > 0 Then ch = ch - 1
                        End If
                        kx = Left(ctm, cb - 1) & batch & Mid(ctm, ch + 1, Len(ctm) - ch)
                        Rec3(t) = kx
                        If rs101!page2 = True Then
                            ctm = Record(t + rate)
                            kx = Left(ctm, cb - 1) & batch & Mid(ctm, ch + 1, Len(ctm) - ch)
                            Rec3(t + rate) = kx
                        End If
                    End If
                Next t
            End If
            If rs101!mfg = True Then
                mfgcol = rs101!mfgcol
                Iname = AlignCentre(Mid(Iname, 1, rs101!mfgprintsize), rs101!mfgprintsize)
                For t = 1 To lq - 1
                    If t = mfgcol Then
                        ctm = Record(t)
                        ' This line uses a different layout from the ^FD fields. It scans back to
                        ' the last comma and keeps everything up to and including it, then appends
                        ' the manufacturer text in double quotes. For example,
                        ' 'A10,20,0,1,1,1,N,"OLD"' becomes 'A10,20,0,1,1,1,N,"NEW"'. With no
                        ' comma, cb ends at 0 and the whole line becomes just the quoted text.
                        For cb = Len(ctm) To 1 Step -1
                            If Mid(ctm, cb, 1) = "," Then Exit For
                        Next
                        kx = Left(ctm, Len(ctm) - (Len(ctm) - cb)) & Chr(34) & Iname & Chr(34)
                        Rec3(t) = kx
                        If rs101!page2 = True Then
                            ' For the second copy this advances t itself, so the Toc lines
                            ' directly after mfgcol each get the same quoted text.
                            For aq = 1 To Toc
                                t = t + 1
                                ctm = Record(t)
                                For cb = Len(ctm) To 1 Step -1
                                    If Mid(ctm, cb, 1) = "," Then Exit For
                                Next
                                kx = Left(ctm, Len(ctm) - (Len(ctm) - cb)) & Chr(34) & Iname & Chr(34)
                                Rec3(t) = kx
                            Next aq
                        End If
                    End If
                Next t
            End If
            If rs101!page2 = True Then
                ' Each printed set holds Toc + 1 labels, so the ^PQ count is pQty divided by Toc +
                ' 1, rounded up. For example, pQty = 10 and Toc = 2 give 10 Mod 3 = 1, so rQty =
                ' Int(3.33) + 1 = 4.
                If ((tQty Mod (Toc + 1)) = 0) Then
                    rQty = Int(tQty / (Toc + 1))
                Else
                    rQty = Int(tQty / (Toc + 1)) + 1
                End If
            Else
                rQty = tQty
            End If
            If rs101!qty = True Then
                qty = rs101!qtycol
                For t = 1 To lq - 1
                    If t = qty Then
                        ctm = Record(t)
                        ' Rewrites the first ^PQ parameter. For "^PQ1,0,1,Y", cb = 4 and ch = 5
                        ' (the first comma), so the result is "^PQ" & count & ",0,1,Y". Only the
                        ' line numbered qtycol is changed, and no second-copy line is touched.
                        cb = InStr(1, ctm, "^PQ")
                        If cb > 0 Then
                            cb = cb + 3
                            ch = InStr(cb + 1, ctm, ",")
                        End If
                        If rs101!page2 = True Then
                            kx = Left(ctm, cb - 1) + LTrim(RTrim(CStr(rQty))) + Mid(ctm, ch)
                        Else
                            kx = Left(ctm, cb - 1) + LTrim(RTrim(CStr(tQty))) + Mid(ctm, ch)
                        End If
                        Rec3(t) = kx
                    End If
                Next t
            End If
            If rs101!mrp = True Then
                MrpCol = rs101!mrpcol
                MrpGLine = LTrim(RTrim(rs101!mrpprint))
                ' The MRP is formatted with two decimals and right-aligned to trc (8) characters.
                ' For example, 45.5 gives "45.50" and then "   45.50". The caption from mrpprint
                ' is placed before it.
                tprint = RSet(VB6.Format(Val(mrpValue), "#####.00"), trc)
                For t = 1 To lq - 1
                    If t = MrpCol Then
                        ctm = Record(t)
                        cb = InStr(1, ctm, "^FD")
                        If cb > 0 Then
                            cb = cb + 3
                            ch = InStr(cb, ctm, "^FS")
                            If ch > 0 Then ch = ch - 1
                        End If
                        kx = Left(ctm, cb - 1) & MrpGLine & tprint & Mid(ctm, ch + 1, Len(ctm) - ch)
                        Rec3(t) = kx
                        If rs101!page2 = True Then
                            ctm = Record(t + rate)
                            kx = Left(ctm, cb - 1) & MrpGLine & tprint & Mid(ctm, ch + 1, Len(ctm) - ch)
                            Rec3(t + rate) = kx
                        End If
                    End If
                Next t
            End If
            If rs101!mfgdate = True Then
                MfgDateCol = rs101!mfgdatecol
                MfgDateLine = LTrim(RTrim(rs101!mfgdateprint))
                ' The date fields use the same ^FD splice, with the trimmed caption from
                ' mfgdateprint followed by the contents of fn.
                tprint = fn
                For t = 1 To lq - 1
                    If t = MfgDateCol Then
                        ctm = Record(t)
                        cb = InStr(1, ctm, "^FD")
                        If cb > 0 Then
                            cb = cb + 3
                            ch = InStr(cb, ctm, "^FS")
                            If ch > 0 Then ch = ch - 1
                        End If
                        kx = Left(ctm, cb - 1) & MfgDateLine & tprint & Mid(ctm, ch + 1, Len(ctm) - ch)
                        Rec3(t) = kx
                        If rs101!page2 = True Then
                            ctm = Record(t + rate)
                            kx = Left(ctm, cb - 1) & MfgDateLine & tprint & Mid(ctm, ch + 1, Len(ctm) - ch)
                            Rec3(t + rate) = kx
                        End If
                    End If
                Next t
            End If

            If rs101!expdate = True Then
                ExpdateCol = rs101!expdatecol
                ExpDateLine = LTrim(RTrim(rs101!expdateprint))
                ' The expiry line is built like the manufacturing date line, from the expdateprint
                ' caption followed by cdg.
                tprint = cdg
                For t = 1 To lq - 1
                    If t = ExpdateCol Then
                        ctm = Record(t)
                        cb = InStr(1, ctm, "^FD")
                        If cb > 0 Then
                            cb = cb + 3
                            ch = InStr(cb, ctm, "^FS")
                            If ch > 0 Then ch = ch - 1
                        End If
                        kx = Left(ctm, cb - 1) & ExpDateLine & tprint & Mid(ctm, ch + 1, Len(ctm) - ch)
                        Rec3(t) = kx
                        If rs101!page2 = True Then
                            ctm = Record(t + rate)
                            kx = Left(ctm, cb - 1) & ExpDateLine & tprint & Mid(ctm, ch + 1, Len(ctm) - ch)
                            Rec3(t + rate) = kx
                        End If
                    End If
                Next t
            End If
            If rs101!salerate = True Then
                SaleRateCol = rs101!saleratecol
                SaleRate = rs101!salerateprint
                ' Sale and trade rates are written as caption, one space, then the amount
                ' formatted like the MRP.
                tprint = RSet(VB6.Format(saleValue, "#####.00"), trc)
                For t = 1 To lq - 1
                    If t = SaleRateCol Then
                        ctm = Record(t)
                        cb = InStr(1, ctm, "^FD")
                        If cb > 0 Then
                            cb = cb + 3
                            ch = InStr(cb, ctm, "^FS")
                            If ch > 0 Then ch = ch - 1
                        End If
                        kx = Left(ctm, cb - 1) & SaleRate & " " & tprint & Mid(ctm, ch + 1, Len(ctm) - ch)
                        Rec3(t) = kx
                        If rs101!page2 = True Then
                            ctm = Record(t + rate)
                            kx = Left(ctm, cb - 1) & SaleRate & " " & tprint & Mid(ctm, ch + 1, Len(ctm) - ch)
                            Rec3(t + rate) = kx
                        End If
                    End If
                Next t
            End If

            If rs101!traderate = True Then
                TradeRateCol = rs101!traderatecol
                TradeRate = rs101!traderateprint
                tprint = RSet(VB6.Format(Val(tradeValue), "#####.00"), trc)

                For t = 1 To lq - 1
                    If t = TradeRateCol Then
                        ctm = Record(t)
                        cb = InStr(1, ctm, "^FD")
                        If cb > 0 Then
                            cb = cb + 3
                            ch = InStr(cb, ctm, "^FS")
                            If ch > 0 Then ch = ch - 1
                        End If
                        kx = Left(ctm, cb - 1) & TradeRate & " " & tprint & Mid(ctm, ch + 1, Len(ctm) - ch)
                        Rec3(t) = kx
                        If rs101!page2 = True Then
                            For aq = 1 To Toc
                                ctm = Record(t + rate)
                                kx = Left(ctm, cb - 1) & TradeRate & " " & tprint & Mid(ctm, ch + 1, Len(ctm) - ch)
                                Rec3(t + rate) = kx
                            Next aq
                        End If
                    End If
                Next t
            End If
            ' f1 is cleared for each row so the plain item number branch never shows the previous
            ' product's code.
            f1 = ""
            If rs101!productcode = True Then
                productcodecol = rs101!productcodecol
                cn = rs101!productcodeprintsize
                ' A print size of 13 pads the item number to five digits and right-aligns it in
                ' prv (13) characters. For example, 42 gives "00042" preceded by eight spaces.
                ' Size 8 right-aligns the same five digits in trc (8) characters. Any other size
                ' uses the item number unchanged.
                If cn = 13 Then
                    pme = RSet(VB6.Format(Itemno, "00000"), prv)
                ElseIf cn = 8 Then
                    tprint = RSet(VB6.Format(Itemno, "00000"), trc)
                Else
                    f1 = Itemno
                End If
                For t = 1 To lq - 1
                    If t = productcodecol Then
                        ctm = Record(t)
                        cb = InStr(1, ctm, "^FD")
                        If cb > 0 Then
                            cb = cb + 3
                            ch = InStr(cb, ctm, "^FS")
                            If ch > 0 Then ch = ch - 1
                        End If
                        kx = Left(ctm, cb - 1) & Pname & Mid(ctm, ch + 1, Len(ctm) - ch)
                        ' The size-specific branch decides what finally lands in the product code
                        ' field. The same choice is applied to the second-copy line.
                        If cn = 13 Then
                            kx = Left(ctm, cb - 1) + pme + Mid(ctm, ch + 1, Len(ctm) - ch)
                        ElseIf cn = 8 Then
                            kx = Left(ctm, cb - 1) + tprint + Mid(ctm, ch + 1, Len(ctm) - ch)
                        Else
                            kx = Left(ctm, cb - 1) & f1 & Mid(ctm, ch + 1, Len(ctm) - ch)
                        End If
                        Rec3(t) = kx
                        If rs101!page2 = True Then
                            ctm = Record(t + rate)
                            If cn = 13 Then
                                kx = Left(ctm, cb - 1) + pme + Mid(ctm, ch + 1, Len(ctm) - ch)
                            ElseIf cn = 8 Then
                                kx = Left(ctm, cb - 1) + tprint + Mid(ctm, ch + 1, Len(ctm) - ch)
                            Else
                                kx = Left(ctm, cb - 1) & f1 & Mid(ctm, ch + 1, Len(ctm) - ch)
                            End If
                            Rec3(t + rate) = kx
                        End If
                    End If
                Next t
            End If
            ' Every template line, changed or not, is written for each stock row. TAB(1) starts
            ' each one at column 1, so the file holds one full command set per product/batch.
            For t = 1 To lq - 1
                Print(1, TAB(1), Rec3(t))
            Next t
            rs2.MoveNext()
        End While
        ' A trailing carriage return is written after the last set. Both file numbers are then
        ' closed so the output is complete before the print dialog opens.
        Print(1, Chr(13))
        FileClose(3)
        FileClose(1)
        My.Forms.PrintDialog.ShowDialog()

    End Function

End Module
