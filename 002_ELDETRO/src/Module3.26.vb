' Fills a printer template file with product and stock details and writes the result to a uniquely
' named text file under WAreaAppPath, one filled copy of the template for each matching stock row.
' The label layout comes from two tables, both keyed by the record name. distributionparameter
' gives the template file, the on/off switches for each field and the template line for each
' field. distributionpara gives the extra "VAT RPT" settings. For each stock row, a fresh copy of
' the template lines is rewritten field by field and then printed to the output file. PMS.PFile
' keeps the output path, and the print dialog form opens once the file is closed.
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Data.SqlClient
Partial Module Module3
    ''' <summary>
    ''' RecNm selects the label settings. Pno1 and batchName are placed as given inside SQL IN (...)
    ''' lists, so callers pass them as ready-made list items. pQty is the label count used when
    ''' OP_STK is not 0.
    ''' </summary>
    Function PrintLabelPurchase302Product(RecNm As String, Pno1 As String, batchName As String, pQty As Integer, OP_STK As Integer)

        ' With Resume Next, any failing statement is skipped and the routine carries on. A missing
        ' field or a bad conversion therefore leaves the earlier value in place and does not stop
        ' the print.
        On Error Resume Next
        Dim a, b, c, q, bt, bl, wa, wb, wc, wcv, ws, wp, wq, wqq As Object
        Dim i, j, k, m, al, ar, l, n, o, p, r, s, t, u, v, w, x, y, z, ac, ad, ae, af, ah, ai, aj, ak, an, aq, as1, au, av, aw, ay, az, bb, bc, bg, bh, bi, bj, bk, bm, bo, bq, br, bs, bu, bv, bx, by, cc, cd, ce, cf, ci, cj, ck, cm, cp, cq, cr, cs, cu, cv, cw, cz, da, db, de, df, di, dj, dk, dl, dn, dp, dq, ds, dv, er, et, eu, ev, ew, ex As Integer
        Dim fn, fp, fr, ft, fv, fx, fz, gb, gd, gf, fo, id, if1, ig, ih, ii, il, im, in1, io, ip, ir, it, iu, iw, ix, iy, ja, js, md, mm, da1, da2, da3, da4, da5 As String
        Dim mch, Mch1 As String
        Dim TAR1, TAR2, TAR3 As String
        Dim Mediaspecific As String
        Dim tc1 As Integer
        Dim TRDR, TDMP As Object

        Dim Rszdrs As New ADODB.Recordset
        Dim Rszdrs2 As New ADODB.Recordset
        Dim Rszdrs3 As New ADODB.Recordset
        Dim bno As Integer ' barcode no 
        Dim brln As Integer ' barcode start line
        Dim prnBarc As String ' printing of barcode in utility
        Dim BarcodestartNo As Integer ' barcode start tb no
        Dim sTmp As String
        Dim maxTab As Integer
        maxTab = 25
        Dim TabPos(20) As Integer
        Dim TabText(20) As String

        Dim RecName As String
        Dim FNT1TP, FNT2TP, FNT3TP, FNT4TP, FNT5TP, FNT6TP, FNT7TP, FNT8TP, FNT9TP, FNT10TP, FNT11TP, FNT12TP, FNT13TP, FNT14TP As String
        Dim FNT4TR As Integer = 4, FNT5TR As Integer = 5, FNT6TR As Integer = 6, FNT7TR As Integer = 7, FNT8TR As Integer = 8, FNT9TR As Integer = 9, FNT10TR As Integer = 10, FNT11TR As Integer = 11, FNT13TR As Integer = 13
        Dim FNT4 As String = "", FNT5 As String = "", FNT6 As String = "", FNT7 As String = "", FNT8 As String = "", FNT9 As String = "", FNT10 As String = "", FNT11 As String = "", FNT13 As String = ""
        Dim RsDp As New ADODB.Recordset
        Dim Rs As New ADODB.Recordset

        Dim wr, imrp, iSRate, iPTR, Qty, wrunStr, wf, wCnt, TAk, Pno, PGLength, PName, PNum, ProdGroup, Mfg, Batch, Scol, Sno, P4 As Object
        Dim PCol, Mappcol, Pgroupcol, Bcol, Mfgcol, Qcol, Mcol, MRPPrint, Salck, SaleratePrint, Tradeck, TraderatePrint, a1, PCodeCol, ProductCodePrintSize As Object
        Dim ik As Integer
        Dim Mystring As String = ""
        Dim ProdPrintName As String = ""
        ' inrec keeps the template lines as read from disk, starting at index 1. inrec1 is the
        ' working copy that is rewritten and printed for each record. Both arrays have indices up
        ' to 100.
        Dim inrec(100) As Object
        Dim inrec1(100) As Object

        Dim WrunQueryR1 As String
        Dim rsR1 As New ADODB.Recordset

        Dim R1Str As String
        Dim LblType As Object
        R1Str = ""
        Dim R1OK As Boolean

        Dim iQty As Integer
        ' If a distributionpara row exists for this record name, a takes its recordname and
        ' LblType takes its manufacturer print style. Otherwise a stays blank and LblType stays 1.
        rsR1.Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", PMS.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        iQty = 0
        iQty = rsR1.RecordCount
        a = ""
        LblType = 1
        If iQty > 0 Then
            a = rsR1.Fields("recordname").Value
            LblType = rsR1.Fields("MfgPrintStyle").Value
        End If


        Dim arr2 As String
        Dim arr3 As String
        Dim arr4 As String
        Dim arr5 As String
        Dim arr6 As String
        Dim arr7 As String
        Dim arr8 As String
        Dim arr9 As String
        Dim arr10 As String
        Dim arr11 As String
        Dim harr9 As String
        Dim harr10 As String
        Dim harr11 As String

        ' With no product list there is nothing to select, so the routine returns before opening
        ' any file.
        If Pno1 = "" Then
            Exit Function
        End If

        Dim rs2 As New ADODB.Recordset
        Dim rs3 As New ADODB.Recordset

        ' rs2 holds the field switches, template columns and print sizes. rs3 holds the extra VAT
        ' RPT switches for the same record name.
        rs2.Open("select * from distributionparameter where recordname='" & Replace(RecNm, "'", "''") & "'", PMS.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        rs3.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", PMS.G_Con, ADODB.CursorTypeEnum.adOpenStatic)

        ' Without a distributionparameter row there is no template or layout, so the user is told
        ' and nothing is written.
        If rs2.RecordCount <= 0 Then
            MsgBox("Printing Record Not Found", MsgBoxStyle.Information)
            Exit Function
        Else

            Dim rsStr As String

            ' Each joined row is one product batch in stock, with the stock quantity, batch, MRP
            ' and rates aliased so they do not clash with product columns. Rows are ordered by
            ' product name, so the labels come out alphabetically.
            rsStr = "SELECT product.*,stock.quantity as qqt,stock.batchno AS batch1, stock.mrp AS mrp1, stock.salerate as salerate1, stock.traderate as traderate1 FROM stock INNER JOIN product ON stock.pno1 = product.pno1 WHERE stock.batchno IN (" & batchName & ") and stock.pno1 IN (" & Pno1 & ") order by product.pname"

            Rs.Open(rsStr, PMS.G_Con, ADODB.CursorTypeEnum.adOpenStatic)

            ' If no stock rows match, the routine returns silently, before the output file is
            ' created.
            If Rs.RecordCount > 0 Then
                Rs.MoveFirst()
            Else
                Exit Function
            End If
        End If

        imrp = 0
        iSRate = 0
        iPTR = 0
        ' Qty starts as the caller's label count. It is replaced per record by the stock quantity
        ' when OP_STK is 0.
        Qty = pQty ' IN label CASE

        ' line1 names the template file, relative to WAreaAppPath.
        wrunStr = Trim(Trim(rs2.Fields("line1").Value))
        wf = 1

        ' File number 3 is the template. Each line is trimmed and stored from inrec(1) upward, so
        ' after the loop wf is one past the last line index. For example, a 12-line template
        ' leaves wf at 13.
        FileOpen(3, WAreaAppPath + wrunStr, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)

        Do While Not (EOF(3))
            Mystring = LineInput(3)
            wCnt = 1
            inrec(wf) = Trim(Trim(Mystring))
            wf = wf + 1
        Loop

DefaultPNO1:

        ' The output name is "\T", then a random number from 1 to 99999, then the day of the
        ' month. If a file of that name already exists, the code jumps back and draws a new
        ' number.
        TAk = Int((99999) * Rnd() + 1)
        PMS.PFile = "\T" & Trim(Str(TAk)) & Now.Day.ToString & ".txt"
        If Dir(WAreaAppPath & PMS.PFile) <> "" Then
            GoTo DefaultPNO1
        End If

        ' File number 1 receives every filled template copy. It stays open until all records are
        ' done.
        FileOpen(1, WAreaAppPath & PMS.PFile, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)


        If Rs.RecordCount > 0 Then Rs.MoveFirst()

        Do While Not (Rs.EOF) ' Loop for all the record in the database

            ' just clear the print string to be sent on printer
            For ifn As Object = 1 To (wf - 1)
                ' The template is restored before each record, so values written for the previous
                ' product never leak into lines this record does not change.
                inrec1(ifn) = inrec(ifn)
            Next

            imrp = 0
            iSRate = 0
            iPTR = 0

            Pno = Rs.Fields("pno1").Value

            ' page2pos is the number of extra template lines, after each marked line, that repeat
            ' the same field. It is used when the page2 switch is on.
            PGLength = rs2.Fields("page2pos").Value

            PName = RTrim(Rs.Fields("pname").Value)

            ProdPrintName = RTrim(Rs.Fields("ProductPrintName").Value)

            PNum = Rs.Fields("pno").Value
            ProdGroup = Rs.Fields("groupname").Value

            ' check for uncheck vat rep and other rep
            If UCase(LTrim(Trim(RecNm))) = UCase(LTrim(Trim(a))) Then ' code for the VAT RPT 
                ' When the VAT RPT settings apply and the print style is 2, the product's own mfg
                ' text is used, or blank if it is null. In every other case the fixed line2 text
                ' from the layout is used.
                If LblType = 2 Then ' then the mfg style
                    Mfg = ""
                    If Not (IsDBNull(Rs.Fields("mfg").Value)) Then
                        Mfg = RTrim(Rs.Fields("mfg").Value)
                    Else
                        Mfg = ""
                    End If
                Else
                    Mfg = RTrim(rs2.Fields("line2").Value)
                End If
            Else ' normal print
                Mfg = RTrim(rs2.Fields("line2").Value)
            End If

            Batch = RTrim(Rs.Fields("batch1").Value)
            ' OP_STK of 0 means one label per unit in stock, so each row's stock quantity becomes
            ' that product's count.
            If OP_STK = 0 Then Qty = Rs.Fields("qqt").Value
            imrp = Rs.Fields("mrp1").Value
            iSRate = Rs.Fields("salerate1").Value
            iPTR = Rs.Fields("traderate1").Value

            ' The barcode text Sno is built from the barcodeactive parameter. Each ElseIf calls
            ' GetParameterDataTable again rather than reusing one result.
            If rs2.Fields("sno").Value = True Then
                If GetParameterDataTable("barcodeactive", False, 0) = 1 Then
                    Scol = rs2.Fields("snocol").Value
                    ' Mode 1 and any unlisted mode (the final Else) use only the product number
                    ' PNum.
                    Sno = LTrim(PNum)
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 2 Then
                    Scol = rs2.Fields("snocol").Value
                    ' Str puts a leading space before positive numbers, and LTrim removes it. For
                    ' example, an MRP of 50 and pno1 of 7 give "50 7".
                    Sno = LTrim(Str(imrp)) & " " & LTrim(Str(Pno))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 3 Then
                    Scol = rs2.Fields("snocol").Value
                    ' Mode 3 joins MRP and batch with no gap, then adds two spaces and pno1. For
                    ' example, 50, "B1" and 7 give "50B1  7".
                    Sno = LTrim(Str(imrp)) & LTrim(RTrim(Batch)) & "  " & LTrim(Str(Pno))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 5 Then
                    Scol = rs2.Fields("snocol").Value
                    ' Modes 5, -5 and 6 all put the batch first and then the product number. For
                    ' example, batch "B12" and PNum 105 give "B12 105".
                    Sno = LTrim(RTrim(Batch)) & " " & LTrim(RTrim(PNum))

                ElseIf GetParameterDataTable("barcodeactive", False, 0) = -5 Then
                    Scol = rs2.Fields("snocol").Value
                    Sno = LTrim(RTrim(Batch)) & " " & LTrim(RTrim(PNum))

                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 6 Then
                    Scol = rs2.Fields("snocol").Value
                    Sno = LTrim(RTrim(Batch)) & " " & LTrim(RTrim(PNum))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 7 Then
                    Scol = rs2.Fields("snocol").Value
                    ' Modes 7 and -7 reverse that order, so the same values give "105 B12".
                    Sno = LTrim(RTrim(PNum)) & " " & LTrim(RTrim(Batch))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = -7 Then
                    Scol = rs2.Fields("snocol").Value
                    Sno = LTrim(RTrim(PNum)) & " " & LTrim(RTrim(Batch))
                Else
                    Scol = rs2.Fields("snocol").Value
                    Sno = LTrim((PNum))
                End If

                ' The layout stores a template line number for each field. Only the line whose
                ' index equals snocol is rewritten.
                For j = 1 To wf - 1
                    If j = Scol Then ' Scol = Barcode column
                        P4 = inrec(j)
                        n = Len(P4)
                        ' The loop scans backwards for the last comma. If there is none, i ends at
                        ' 0, so the kept prefix becomes empty.
                        For i = n To 1 Step -1
                            If Mid(P4, i, 1) = "," Then Exit For
                        Next i
                        ' ACTIVE BARCODE 

                        ' Print barcode only in single tab
                        ' If tab is more than one take them next
                        ' tab.
                        If ProductCodePrintSize >= 13 Then
                            ' ProductCodePrintSize is only assigned in the product-code block
                            ' further down, so this test sees the value left by the previous
                            ' record. On the 13-or-more path the line keeps everything through the
                            ' character after the last comma. Then come the first 12 characters of
                            ' Sno, the literal "!100", the rest of Sno and a closing quote.
                            P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i) + 1) + Microsoft.VisualBasic.Left(Sno, 12) + "!100" + Mid(Sno, 13) + """"
                        Else
                            ' Left(P4, i + 1) keeps the character after the last comma, so only a
                            ' closing quote is added after Sno.
                            P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i) + 1) & Sno & Chr(34)
                        End If

                        inrec1(j) = P4

                        ' With page2 on, the next page2pos lines get the same value. j is advanced
                        ' inside the For, so those lines are not checked again as the loop
                        ' continues.
                        If (rs2.Fields("page2").Value = True) Then
                            For ik = 1 To PGLength
                                j = j + 1
                                P4 = inrec(j)
                                n = Len(P4)
                                For i = n To 1 Step -1
                                    If Mid(P4, i, 1) = "," Then Exit For
                                Next i
                                If ProductCodePrintSize >= 13 Then
                                    P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i) + 1) + Microsoft.VisualBasic.Left(Sno, 12) + "!100" + Mid(Sno, 13) + """"
                                Else
                                    P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i) + 1) & Sno & Chr(34)
                                End If

                                inrec1(j) = P4
                            Next ik
                        End If

                    End If
                Next j

            End If


            If rs2.Fields("product").Value = True Then
                ' productcol is the template line for the name. The name is cut to
                ' productprintsize characters and centred in that width by AlignCentre before it
                ' is quoted into the line.
                PCol = rs2.Fields("productcol").Value
                If GetParameterDataTable("productprintname", False, 0) = False Then
                    If GetParameterDataTable("productprintname", False, 0) = True Then
                        If Not (IsDBNull(Rs.Fields("ProductPrintName").Value)) Then
                            Pname = AlignCentre(Mid(Rs.Fields("ProductPrintName").Value, 1, rs2.Fields("productprintsize").Value), rs2.Fields("productprintsize").Value)
                        Else
                            Pname = AlignCentre(Mid(PName, 1, rs2.Fields("productprintsize").Value), rs2.Fields("productprintsize").Value)
                        End If
                    Else
                        Pname = AlignCentre(Mid(PName, 1, rs2.Fields("productprintsize").Value), rs2.Fields("productprintsize").Value)
                    End If
                Else
                    Pname = AlignCentre(Mid(PName, 1, rs2.Fields("productprintsize").Value), rs2.Fields("productprintsize").Value)
                End If

                For j = 1 To wf - 1
                    If j = PCol Then
                        P4 = inrec(j)
                        n = Len(P4)
                        For i = n To 1 Step -1
                            If Mid(P4, i, 1) = "," Then Exit For
                        Next i
                        ' Unlike the barcode case, the prefix stops at the last comma itself, and
                        ' the value is wrapped in a new pair of quotes. For example, a template
                        ' line ending in ,"X" with name "ABC" becomes ,"ABC".
                        P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i)) & Chr(34) & Pname & Chr(34)
                        inrec1(j) = P4

                        If (rs2.Fields("page2").Value = True) Then
                            For ik = 1 To PGLength
                                j = j + 1
                                P4 = inrec(j)
                                n = Len(P4)
                                For i = n To 1 Step -1
                                    If Mid(P4, i, 1) = "," Then Exit For
                                Next i
                                P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i)) & Chr(34) & Pname & Chr(34)
                                inrec1(j) = P4
                            Next ik
                        End If
                    End If
                Next j
            End If

            ' Product name code 

            If UCase(LTrim(Trim(RecNm))) = UCase(LTrim(Trim(a))) Then ' code for the VAT RPT 

                ' This switch, and the product group block below, come from distributionpara. They
                ' only apply when the record name matched a distributionpara row, or when both
                ' names are blank.
                If rs3.Fields("ProductPrintName").Value = True Then
                    Mappcol = rs3.Fields("ProductPrintNameCol").Value

                    ' The print name is centred to ProductPrintNamePrintSize only when the
                    ' productprintname parameter is True. Otherwise the right-trimmed
                    ' ProductPrintName column is printed as it is.
                    If GetParameterDataTable("productprintname", False, 0) = True Then
                        ProdPrintName = AlignCentre(Mid(ProdPrintName, 1, rs3.Fields("ProductPrintNamePrintSize").Value.ToString), rs3.Fields("ProductPrintNamePrintSize").Value.ToString)
                    End If

                    For j = 1 To wf - 1
                        If j = Mappcol Then
                            P4 = inrec(j)
                            n = Len(P4)
                            For i = n To 1 Step -1
                                If Mid(P4, i, 1) = "," Then Exit For
                            Next i

                            P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i)) & Chr(34) & ProdPrintName & Chr(34)
                            inrec1(j) = P4

                            If (rs2.Fields("page2").Value = True) Then
                                For ik = 1 To PGLength
                                    j = j + 1
                                    P4 = inrec(j)
                                    n = Len(P4)
                                    For i = n To 1 Step -1
                                        If Mid(P4, i, 1) = "," Then Exit For
                                    Next i
                                    P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i)) & Chr(34) & ProdPrintName & Chr(34)
                                    inrec1(j) = P4
                                Next ik
                            End If
                        End If
                    Next j
                End If
            End If


            If UCase(LTrim(Trim(RecNm))) = UCase(LTrim(Trim(a))) Then ' code for the VAT RPT             
                If rs3.Fields("Prodgroup").Value = True Then
                    Pgroupcol = rs3.Fields("ProdgroupCol").Value
                    ' The group name is cut to ProdgroupPrintsize characters without centring.
                    ProdGroup = Mid(ProdGroup, 1, rs3.Fields("ProdgroupPrintsize").Value)

                    For j = 1 To wf - 1
                        If j = Pgroupcol Then
                            P4 = inrec(j)
                            n = Len(P4)
                            For i = n To 1 Step -1
                                If Mid(P4, i, 1) = "," Then Exit For
                            Next i
                            P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i)) & Chr(34) & ProdGroup & Chr(34)
                            inrec1(j) = P4

                            If (rs2.Fields("page2").Value = True) Then
                                For ik = 1 To PGLength
                                    j = j + 1
                                    P4 = inrec(j)
                                    n = Len(P4)
                                    For i = n To 1 Step -1
                                        If Mid(P4, i, 1) = "," Then Exit For
                                    Next i
                                    P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i)) & Chr(34) & ProdGroup & Chr(34)
                                    inrec1(j) = P4
                                Next ik
                            End If
                        End If
                    Next j
                End If
            End If

            If rs2.Fields("batch").Value = True Then
                Bcol = rs2.Fields("batchcol").Value
                ' The batch is cut to batchprintsize characters. This shortened value is not used
                ' for the barcode, which was already built from the full batch above.
                Batch = Mid(Batch, 1, rs2.Fields("batchprintsize").Value)

                For j = 1 To wf - 1
                    If j = Bcol Then
                        P4 = inrec(j)
                        n = Len(P4)
                        For i = n To 1 Step -1
                            If Mid(P4, i, 1) = "," Then Exit For
                        Next i
                        P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i)) & Chr(34) & Batch & Chr(34)
                        inrec1(j) = P4
                        If (rs2.Fields("page2").Value = True) Then
                            For ik = 1 To PGLength
                                j = j + 1
                                P4 = inrec(j)
                                n = Len(P4)
                                For i = n To 1 Step -1
                                    If Mid(P4, i, 1) = "," Then Exit For
                                Next i
                                P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i)) & Chr(34) & Batch & Chr(34)
                                inrec1(j) = P4
                            Next ik
                        End If
                    End If
                Next j
            End If

            If rs2.Fields("mfg").Value = True Then
                Mfgcol = rs2.Fields("mfgcol").Value
                ' The manufacturer text chosen earlier is cut to mfgprintsize characters and
                ' centred in that width.
                Mfg = AlignCentre(Mid(Mfg, 1, rs2.Fields("mfgprintsize").Value), rs2.Fields("mfgprintsize").Value)
                For j = 1 To wf - 1
                    If j = Mfgcol Then
                        P4 = inrec(j)
                        n = Len(P4)
                        For i = n To 1 Step -1
                            If Mid(P4, i, 1) = "," Then Exit For
                        Next i
                        P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i)) & Chr(34) & Mfg & Chr(34)
                        inrec1(j) = P4

                        If (rs2.Fields("page2").Value = True) Then
                            For ik = 1 To PGLength
                                j = j + 1
                                P4 = inrec(j)
                                n = Len(P4)
                                For i = n To 1 Step -1
                                    If Mid(P4, i, 1) = "," Then Exit For
                                Next i
                                P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i)) & Chr(34) & Mfg & Chr(34)
                                inrec1(j) = P4
                            Next ik
                        End If
                    End If
                Next j
            End If

            If (rs2.Fields("page2").Value = True) Then
                ' With page2 on, one printed row holds page2pos + 1 labels, so the count is
                ' rounded up to whole rows. For example, a qty of 5 with page2pos 2 gives 5 Mod 3
                ' = 2, so Int(5 / 3) + 1 = 2 rows.
                If (Qty Mod (PGLength + 1)) = 0 Then
                    wr = Int(Qty / (PGLength + 1))
                Else
                    wr = Int(Qty / (PGLength + 1)) + 1
                End If
                ' qty is 5 pgl is 2 then qty in single tab
            Else
                wr = Qty
            End If

            ' The quantity line only has its value replaced. It is never repeated for page2 lines.
            If rs2.Fields("qty").Value = True Then
                Qcol = rs2.Fields("qtycol").Value

                For j = 1 To wf - 1
                    If j = Qcol Then
                        P4 = inrec(j)
                        n = Len(P4)
                        For i = n To 1 Step -1
                            If Mid(P4, i, 1) = "," Then Exit For
                        Next i
                        If (rs2.Fields("page2").Value = True) Then
                            ' The count is appended after the last comma with no quotes. It is the
                            ' row count when page2 is on and the label count otherwise.
                            P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i)) + LTrim(RTrim(wr))
                        Else
                            P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i)) + LTrim(RTrim(Qty))
                        End If
                        inrec1(j) = P4
                    End If
                Next j
            End If

            If rs2.Fields("mrp").Value = True Then
                Mcol = rs2.Fields("mrpcol").Value
                MRPPrint = rs2.Fields("mrpprint").Value
                ' The MRP is formatted with two decimals and right-aligned in 8 characters. For
                ' example, 45.5 becomes "45.50" padded to "   45.50", and 0 becomes ".00" padded
                ' to 8 characters.
                FNT8 = RSet(VB6.Format(imrp, "#####.00"), FNT8TR)

                For j = 1 To wf - 1
                    If j = Mcol Then
                        P4 = inrec(j)
                        n = Len(P4)
                        For i = n To 1 Step -1
                            If Mid(P4, i, 1) = "," Then Exit For
                        Next i
                        ' The mrpprint caption is joined to the amount with no space, unlike the
                        ' sale and trade rate captions below.
                        P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i)) & Chr(34) & MRPPrint + FNT8 & Chr(34)
                        inrec1(j) = P4

                        If (rs2.Fields("page2").Value = True) Then
                            For ik = 1 To PGLength
                                j = j + 1
                                P4 = inrec(j)
                                n = Len(P4)
                                For i = n To 1 Step -1
                                    If Mid(P4, i, 1) = "," Then Exit For
                                Next i
                                P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i)) & Chr(34) & MRPPrint + FNT8 & Chr(34)
                                inrec1(j) = P4
                            Next ik
                        End If
                    End If
                Next j
            End If

            If rs2.Fields("salerate").Value = True Then
                Salck = rs2.Fields("saleratecol").Value
                SaleratePrint = rs2.Fields("salerateprint").Value
                ' Val turns the sale rate to a number before formatting, using the same 8-wide,
                ' two-decimal layout as the MRP.
                FNT8 = RSet(VB6.Format(Val(iSRate), "#####.00"), FNT8TR)
                For j = 1 To wf - 1
                    If j = Salck Then
                        P4 = inrec(j)
                        n = Len(P4)
                        For i = n To 1 Step -1
                            If Mid(P4, i, 1) = "," Then Exit For
                        Next i
                        ' The saleprint caption, one space and the formatted rate go into quotes
                        ' after the last comma, on the marked line and any page2 lines.
                        P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i)) & Chr(34) & SaleratePrint & " " & FNT8 & Chr(34)
                        inrec1(j) = P4
                        If (rs2.Fields("page2").Value = True) Then
                            For ik = 1 To PGLength
                                j = j + 1
                                P4 = inrec(j)
                                n = Len(P4)
                                For i = n To 1 Step -1
                                    If Mid(P4, i, 1) = "," Then Exit For
                                Next i
                                P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i)) & Chr(34) & SaleratePrint & " " & FNT8 & Chr(34)
                                inrec1(j) = P4
                            Next ik
                        End If
                    End If
                Next j
            End If

            ' The trade rate follows the same pattern as the sale rate, with its own caption and
            ' column.
            If rs2.Fields("traderate").Value = True Then
                TraderatePrint = rs2.Fields("traderateprint").Value
                Tradeck = rs2.Fields("traderatecol").Value
                FNT8 = RSet(VB6.Format(Val(iPTR), "#####.00"), FNT8TR)
                For j = 1 To wf - 1
                    If j = Tradeck Then
                        P4 = inrec(j)
                        n = Len(P4)
                        For i = n To 1 Step -1
                            If Mid(P4, i, 1) = "," Then Exit For
                        Next i
                        P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i)) & Chr(34) & TraderatePrint & " " & FNT8 & Chr(34)
                        inrec1(j) = P4
                        If (rs2.Fields("page2").Value = True) Then
                            For ik = 1 To PGLength
                                j = j + 1
                                P4 = inrec(j)
                                n = Len(P4)
                                For i = n To 1 Step -1
                                    If Mid(P4, i, 1) = "," Then Exit For
                                Next i
                                P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i)) & Chr(34) & TraderatePrint & " " & FNT8 & Chr(34)
                                inrec1(j) = P4
                            Next ik
                        End If
                    End If
                Next j
            End If

            a1 = ""

            If rs2.Fields("productcode").Value = True Then
                PCodeCol = rs2.Fields("productcodecol").Value
                ProductCodePrintSize = rs2.Fields("productcodeprintsize").Value
                ' A print size of 13 or 8 pads the code to five digits and right-aligns it in 13
                ' or 8 characters. For example, a numeric code of 42 becomes "00042" with 8 or 3
                ' leading spaces. Any other size prints PNum unchanged.
                If ProductCodePrintSize = 13 Then
                    FNT13 = RSet(VB6.Format(PNum, "00000"), FNT13TR)
                ElseIf ProductCodePrintSize = 8 Then
                    FNT8 = RSet(VB6.Format(PNum, "00000"), FNT8TR)
                Else
                    ' a1 is cleared for each record before this point, so sizes 13 and 8 leave it
                    ' blank.
                    a1 = PNum
                End If

                For j = 1 To wf - 1
                    If j = PCodeCol Then
                        P4 = inrec(j)
                        n = Len(P4)
                        For i = n To 1 Step -1
                            If Mid(P4, i, 1) = "," Then Exit For
                        Next i
                        If ProductCodePrintSize = 13 Then
                            P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i)) & Chr(34) & FNT13 & Chr(34)
                        ElseIf ProductCodePrintSize = 8 Then
                            P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i)) & Chr(34) & FNT8 & Chr(34)
                        Else
                            P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i)) & Chr(34) & a1 & Chr(34)
                        End If
                        inrec1(j) = P4

                        If (rs2.Fields("page2").Value = True) Then
                            For ik = 1 To PGLength
                                j = j + 1
                                P4 = inrec(j)
                                n = Len(P4)
                                For i = n To 1 Step -1
                                    If Mid(P4, i, 1) = "," Then Exit For
                                Next i
                                If ProductCodePrintSize = 13 Then
                                    P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i)) & Chr(34) & FNT13 & Chr(34)
                                ElseIf ProductCodePrintSize = 8 Then
                                    P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i)) & Chr(34) & FNT8 & Chr(34)
                                Else
                                    P4 = Microsoft.VisualBasic.Left(P4, Len(P4) - (Len(P4) - i)) & Chr(34) & a1 & Chr(34)
                                End If
                                inrec1(j) = P4
                            Next ik
                        End If
                    End If
                Next j
            End If

            ' Every template line is written in order for this record, changed or not. The output
            ' therefore holds one full template copy per stock row.
            For j = 1 To wf - 1
                Print(1, TAB(1), inrec1(j))
            Next j

            Rs.MoveNext()
        Loop
        ' A final carriage return is written after the last record's lines.
        Print(1, Chr(13))
        FileClose(3)
        ' Both files are closed before the dialog opens, so the output file is complete on disk by
        ' then.
        FileClose(1)


        ' The print dialog opens modally. PMS.PFile still holds the relative name of the file just
        ' written.
        My.Forms.PrintDialog.ShowDialog()

    End Function

End Module
