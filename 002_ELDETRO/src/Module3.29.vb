' Builds a text label-print file for purchased stock by merging product and batch values into a
' line-based template. PrintLabelPurchase203Product reads the label layout from
' distributionparameter, and optionally distributionpara, for the given record name. It loads the
' template file named in that layout's line1 column. For each matching stock row it rewrites
' chosen template lines with that row's barcode text, name, group, batch, manufacturer text,
' quantity and prices. Each product gets a fresh copy of the template, and the filled copy is
' appended to one randomly named .txt file under WAreaAppPath. The layout rows are read before the
' stock rows because their column numbers and print sizes decide which template lines are
' rewritten and how far values are cut.
Imports EldeTro.KbModCommonForAll
Imports System.Data.SqlClient
Imports System.IO.Ports

Imports System.IO.MemoryStream
Imports System.IO.Compression
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.ServiceProcess
Imports ELDETRO.PmsEssDll
Imports ELDETRO.GSTrMdl
Imports Microsoft.VisualBasic.Compatibility
Partial Module Module3

    ''' <summary>
    ''' RecNm selects the layout row. Pno1 and batchName are pasted unchanged inside SQL IN (...)
    ''' lists, so callers pass them already formatted as list text, for example 101,102 and
    ''' 'B1','B2'. pQty is written as the quantity and also sets the row count near the end. No
    ''' return value is assigned, so the caller receives Nothing.
    ''' </summary>
    Function PrintLabelPurchase203Product(ByVal RecNm As String, ByVal Pno1 As String, ByVal batchName As String, ByVal pQty As Integer)

        ' With Resume Next, any runtime error, such as a null column read into a string or a
        ' template line index beyond the buffers, skips only the failing statement, and the
        ' routine carries on with the values it already has.
        On Error Resume Next
        Dim AutoPrintLabel As Object
        Dim VPno, VBatchQty, ValLnRecName, PrintFl As Object
        Dim Pname, pckformat, mrp, srate, trate, productNo1, bat, barcode As Object
        Dim i, j, F1, m, k, f As Object
        Dim Li As Integer = 25
        Dim PrintFileNm As String = String.Empty
        Dim myStr As String = String.Empty
        Dim PbName As String = String.Empty
        Dim RetailLabel, rcd1 As New ADODB.Recordset
        Dim WholeSaleLabel, Rcd2 As New ADODB.Recordset
        Dim BlankPage1 As String = String.Empty
        Dim Pg2Ln As Integer = 4
        Dim pdocname As String = String.Empty
        Dim P1Ln As Integer = 5
        Dim socname As String = String.Empty
        Dim P2Ln As Integer = 6
        Dim P3Ln As Integer = 7
        Dim Pclass As String = String.Empty
        ' P4Ln is the 8-character width that the MRP, sale rate and trade rate amounts are
        ' right-aligned into with RSet.
        Dim P4Ln As Integer = 8
        Dim packingformat As String = String.Empty
        Dim P5Ln As Integer = 9
        Dim vatformat As String = String.Empty
        Dim P6Ln As Integer = 10
        Dim printsize As String = String.Empty
        Dim P7Ln As Integer = 11
        Dim pCodeFx As String = String.Empty
        ' P8Ln is the 13-character width that the zero-padded product code is right-aligned into.
        Dim P8Ln As Integer = 13
        ' Both buffers are indexed from 1 by template line number and hold indices up to 100.
        ' DummyBuffer keeps the unmodified template, and PrintBuffer is the per-product working
        ' copy.
        Dim DummyBuffer(100) As Object
        Dim PrintBuffer(100) As Object
        Dim tmp1 As String = String.Empty
        Dim Rcd3 As New ADODB.Recordset
        Dim AryLn1(20) As Integer
        Dim AryLn2(20) As String
        Dim RecLn1, RecLn2, MISRS As New ADODB.Recordset
        Dim VOCName, rs, tmp As Object
        Dim k1, i1, K2, Qty, BQty, Ln1, function1, I9, myDocspec, mycontrolDoc, function2, y, ReportType, Page2, ReportNo, LNo1, Lq1, pr, Spc As Object
        Dim phone As Object

        BlankPage1 = ""
        ' These defaults apply when distributionpara has no row for RecNm. BlankPage1 stays empty,
        ' so the later RecNm comparisons fail, and manufacturer text then comes from
        ' distributionparameter.line2.
        Pg2Ln = 1
        ' The third Open argument is ADO cursor type 3 (static). That is what lets RecordCount
        ' return the real row count tested below, and the same holds for every recordset opened in
        ' this function.
        RecLn1.Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, 3)
        ReportType = 0

        ReportType = RecLn1.RecordCount
        If ReportType > 0 Then
            BlankPage1 = RecLn1("recordname").Value
            Pg2Ln = RecLn1("MfgPrintStyle").Value
        End If
        Dim rs101, rs102 As New ADODB.Recordset
        ' rs101 supplies the field switches, the template line numbers (the ...col columns) and
        ' the print sizes. rs102 is consulted only for the product-group field, and only when a
        ' distributionpara row exists.
        rs101.Open("select * from distributionparameter where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, 3)
        rs102.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, 3)
        ' Without a distributionparameter row there is no template name or field layout, so the
        ' function stops before opening any file.
        If rs101.RecordCount <= 0 Then
            MsgBox("Printing Record Not Found", MsgBoxStyle.Information)
            Exit Function
        End If

        ' Each result row is one stock batch of one product. It carries all product columns plus
        ' the batch's own MRP, sale rate and trade rate under aliased names so they do not clash
        ' with product columns. Rows are ordered by product name, which sets the label order in
        ' the output.
        Dim qrrow As String = "SELECT product.*,stock.batchno AS batch1, stock.mrp AS mrp1, stock.salerate as salerate1, stock.traderate as traderate1 FROM stock INNER JOIN product ON stock.pno1 = product.pno1 WHERE stock.batchno IN (" & batchName & ") and stock.pno1 IN (" & Pno1 & ") order by product.pname"

        rcd1.Open(qrrow, G_Con, 3)
        ' No matching stock means nothing to print, so the function ends before creating the
        ' output file.
        If rcd1.RecordCount > 0 Then
            rcd1.MoveFirst()
        Else
            Exit Function
        End If

        Qty = pQty
        ' line1 holds the template file name, which is appended directly to WAreaAppPath with no
        ' separator added.
        pCodeFx = LTrim(RTrim(rs101("line1").Value))

        LNo1 = 1
        ' Reads the whole template into DummyBuffer. Afterwards LNo1 is one more than the number
        ' of lines, so 1 To LNo1 - 1 covers every template line; a 12-line template leaves LNo1 =
        ' 13.
        FileOpen(3, WAreaAppPath & pCodeFx, OpenMode.Input)
        Do While Not EOF(3)
            tmp1 = LineInput(3)
            Lq1 = 1
            ' Lines are trimmed on read, so leading and trailing spaces in the template file are
            ' not kept.
            DummyBuffer(LNo1) = LTrim(RTrim(tmp1))
            LNo1 = LNo1 + 1
        Loop
        ' Picks an output name such as \T4821715.txt, made of a random number from 1 to 99999
        ' followed by the day of the month. It retries while a file of that name already exists in
        ' WAreaAppPath.
        Do
            k1 = Int((99999 * Rnd()) + 1)
            PFile = "\T" & LTrim(Str(k1)) & Now.Day.ToString & ".txt"
        Loop While Dir(WAreaAppPath & PFile, FileAttribute.Normal) <> ""

        ' Channel 1 stays open across all products so every filled template lands in the same
        ' file. It is closed only after the loop.
        FileOpen(1, WAreaAppPath & PFile, OpenMode.Output)

        If rcd1.RecordCount > 0 Then
            rcd1.MoveFirst()
        End If
        While Not rcd1.EOF

            ' Restores the untouched template for each product, so substitutions from the previous
            ' row cannot carry over.
            For I9 = 1 To LNo1 - 1
                PrintBuffer(I9) = DummyBuffer(I9)
            Next

            mrp = rcd1("mrp1").Value
            srate = rcd1("salerate1").Value
            trate = rcd1("traderate1").Value
            productNo1 = rcd1("pno1").Value
            Pname = RTrim(rcd1("pname").Value)
            barcode = rcd1("pno").Value
            pckformat = rcd1("groupname").Value
            ' The trimmed, case-insensitive match succeeds only when distributionpara returned a
            ' row for this record. In that case MfgPrintStyle 2 prints the product's own mfg
            ' column, or empty text when it is null. Any other style, or a missing row, falls back
            ' to the fixed line2 text.
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(BlankPage1))) Then
                If Pg2Ln = 2 Then
                    vatformat = ""
                    If IsDBNull(rcd1("mfg").Value) = False Then
                        vatformat = RTrim(rcd1("mfg").Value)
                    Else
                        vatformat = ""
                    End If
                Else
                    vatformat = RTrim(rs101("line2").Value)
                End If
            Else
                vatformat = RTrim(rs101("line2").Value)
            End If

            bat = rcd1("batch1").Value

            ' When the barcode field is on, barcodeactive chooses how the barcode text is built.
            ' Value 1, and any unlisted value, uses pno alone; 2 joins MRP and pno1; 3 joins MRP,
            ' batch and pno1; 5, -5 and 6 put the batch before pno; 7 and -7 put pno before the
            ' batch.
            If rs101("sno").Value = True Then
                If GetParameterDataTable("barcodeactive", False, 0) = 1 Then
                    pbName = rs101("snocol").Value
                    VPno = LTrim(barcode)
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 2 Then
                    pbName = rs101("snocol").Value
                    ' For example, MRP 45 and pno1 101 give "45 101". Str adds a leading space for
                    ' positive numbers, which LTrim removes.
                    VPno = LTrim(Str(mrp)) & " " & LTrim(Str(productNo1))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 3 Then
                    pbName = rs101("snocol").Value
                    ' MRP and batch are joined with no space between them, so MRP 45, batch B7 and
                    ' pno1 101 give "45B7  101".
                    VPno = LTrim(Str(mrp)) & LTrim(RTrim(bat)) & "  " & LTrim(Str(productNo1))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 5 Then
                    pbName = rs101("snocol").Value
                    VPno = LTrim(RTrim(bat)) & " " & LTrim(RTrim(barcode))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = -5 Then
                    pbName = rs101("snocol").Value
                    VPno = LTrim(RTrim(bat)) & " " & LTrim(RTrim(barcode))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 6 Then
                    pbName = rs101("snocol").Value
                    VPno = LTrim(RTrim(bat)) & " " & LTrim(RTrim(barcode))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 7 Then
                    pbName = rs101("snocol").Value
                    VPno = LTrim(RTrim(barcode)) & " " & LTrim(RTrim(bat))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = -7 Then
                    pbName = rs101("snocol").Value
                    VPno = LTrim(RTrim(barcode)) & " " & LTrim(RTrim(bat))
                Else
                    pbName = rs101("snocol").Value
                    VPno = LTrim(barcode)
                End If

                ' Most fields use this substitution. Find the line whose number equals the
                ' configured column, keep everything up to and including its first ';', then
                ' append the value and '|}'. The following line gets the same treatment, and k1 is
                ' advanced past it so the outer loop does not revisit it; the column value
                ' therefore names the first of two consecutive lines.
                For k1 = 1 To LNo1 - 1
                    If k1 = pbName Then
                        PrintFileNm = PrintBuffer(k1)
                        Lq1 = Len(PrintFileNm)
                        ' If the line has no ';', the loop ends with i1 = Len + 1, so Left returns
                        ' the whole line and the value is appended to its end.
                        For i1 = 1 To Lq1
                            Spc = Mid(PrintFileNm, i1, 1)
                            If Spc = ";" Then
                                Exit For
                            End If
                        Next
                        ' For example, the line TEXT 10,5;OLD|} becomes TEXT 10,5;8901234|} when
                        ' VPno is 8901234.
                        myStr = Left(PrintFileNm, i1) & VPno & "|}"
                        PrintBuffer(k1) = myStr
                        k1 = k1 + 1
                        PrintFileNm = PrintBuffer(k1)
                        For i1 = 1 To Len(PrintFileNm)
                            Spc = Mid(PrintFileNm, i1, 1)
                            If Spc = ";" Then
                                Exit For
                            End If
                        Next
                        myStr = Left(PrintFileNm, i1) & VPno & "|}"
                        PrintBuffer(k1) = myStr
                    End If
                Next

            End If

            If rs101("product").Value = True Then
                PbName = rs101("productcol").Value
                ' The name is cut to productprintsize characters before AlignCentre is given the
                ' same width. A 40-character name with size 24 therefore keeps its first 24
                ' characters.
                Pname = Mid(Pname, 1, rs101("productprintsize").Value)
                Pname = AlignCentre(Pname, rs101("productprintsize").Value)
                For k1 = 1 To LNo1 - 1
                    If k1 = PbName Then
                        PrintFileNm = PrintBuffer(k1)
                        For i1 = 1 To Len(PrintFileNm)
                            Spc = Mid(PrintFileNm, i1, 1)
                            If Spc = ";" Then
                                Exit For
                            End If
                        Next
                        myStr = Left(PrintFileNm, i1) & Pname & "|}"
                        PrintBuffer(k1) = myStr
                        k1 = k1 + 1
                        PrintFileNm = PrintBuffer(k1)
                        For i1 = 1 To Len(PrintFileNm)
                            Spc = Mid(PrintFileNm, i1, 1)
                            If Spc = ";" Then
                                Exit For
                            End If
                        Next
                        myStr = Left(PrintFileNm, i1) & Pname & "|}"
                        PrintBuffer(k1) = myStr
                    End If
                Next
            End If


            ' The product-group field is handled only when distributionpara has a row for this
            ' record. Its switch, line number and size come from rs102 rather than rs101.
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(BlankPage1))) Then
                If rs102("Prodgroup").Value = True Then
                    PbName = rs102("ProdgroupCol").Value
                    pckformat = Mid(pckformat, 1, rs102("ProdgroupPrintsize").Value)
                    For k1 = 1 To LNo1 - 1
                        If k1 = PbName Then
                            PrintFileNm = PrintBuffer(k1)
                            function1 = Len(PrintFileNm)
                            ' Scanning backwards finds the last ',' in the line. Everything up to
                            ' and including it is kept, and the quoted value replaces whatever
                            ' followed, unlike the ';' fields.
                            For i1 = function1 To 1 Step -1
                                Spc = Mid(PrintFileNm, i1, 1)
                                If Spc = "," Then
                                    Exit For
                                End If
                            Next
                            ' For example, TEXT 10,40,"x" with group TABLETS becomes TEXT
                            ' 10,40,"TABLETS". The Left expression reduces to Left(line, i1). If
                            ' there is no comma, i1 ends at 0 and the line becomes only the quoted
                            ' value.
                            myStr = (Left(PrintFileNm, Len(PrintFileNm) - (Len(PrintFileNm) - i1))) & """" & pckformat & """"
                            PrintBuffer(k1) = myStr
                            If rs101("page2").Value = True Then
                                For I9 = 1 To Page2
                                    k1 = k1 + 1
                                    PrintFileNm = PrintBuffer(k1)
                                    mycontrolDoc = Len(PrintFileNm)
                                    For i1 = mycontrolDoc To 1 Step -1
                                        Spc = Mid(PrintFileNm, i1, 1)
                                        If Spc = "," Then
                                            Exit For
                                        End If
                                    Next
                                    myStr = (Left(PrintFileNm, Len(PrintFileNm) - (Len(PrintFileNm) - i1))) & """" & pckformat & """"
                                    PrintBuffer(k1) = myStr
                                Next
                            End If
                        End If
                    Next
                End If
            End If
            ' The batch uses the two-line semicolon substitution after being cut to
            ' batchprintsize. Unlike the name, it is not centred.
            If rs101("batch").Value = True Then
                PbName = rs101("batchcol").Value
                bat = Mid(bat, 1, rs101("batchprintsize").Value)
                For k1 = 1 To LNo1 - 1
                    If k1 = PbName Then
                        PrintFileNm = PrintBuffer(k1)
                        For i1 = 1 To Len(PrintFileNm)
                            Spc = Mid(PrintFileNm, i1, 1)
                            If Spc = ";" Then
                                Exit For
                            End If
                        Next
                        myStr = Left(PrintFileNm, i1) & bat & "|}"
                        PrintBuffer(k1) = myStr
                        k1 = k1 + 1
                        PrintFileNm = PrintBuffer(k1)
                        For i1 = 1 To Len(PrintFileNm)
                            Spc = Mid(PrintFileNm, i1, 1)
                            If Spc = ";" Then
                                Exit For
                            End If
                        Next
                        myStr = Left(PrintFileNm, i1) & bat & "|}"
                        PrintBuffer(k1) = myStr
                    End If
                Next
            End If

            ' vatformat was chosen earlier from line2 or the product's mfg column. It is cut and
            ' centred to mfgprintsize, the same way as the product name.
            If rs101("mfg").Value = True Then
                PbName = rs101("mfgcol").Value
                vatformat = Mid(vatformat, 1, rs101("mfgprintsize").Value)
                vatformat = AlignCentre(vatformat, rs101("mfgprintsize").Value)
                For k1 = 1 To LNo1 - 1
                    If k1 = PbName Then
                        PrintFileNm = PrintBuffer(k1)
                        For i1 = 1 To Len(PrintFileNm)
                            Spc = Mid(PrintFileNm, i1, 1)
                            If Spc = ";" Then
                                Exit For
                            End If
                        Next
                        myStr = Left(PrintFileNm, i1) & vatformat & "|}"
                        PrintBuffer(k1) = myStr
                        k1 = k1 + 1
                        PrintFileNm = PrintBuffer(k1)
                        For i1 = 1 To Len(PrintFileNm)
                            Spc = Mid(PrintFileNm, i1, 1)
                            If Spc = ";" Then
                                Exit For
                            End If
                        Next
                        myStr = Left(PrintFileNm, i1) & vatformat & "|}"
                        PrintBuffer(k1) = myStr
                    End If
                Next
            End If

            If rs101("qty").Value = True Then
                PbName = rs101("qtycol").Value
                For k1 = 1 To LNo1 - 1
                    If k1 = PbName Then
                        PrintFileNm = PrintBuffer(k1)
                        For i1 = 1 To Len(PrintFileNm)
                            Spc = Mid(PrintFileNm, i1, 1)
                            If Spc = ";" Then
                                Exit For
                            End If
                        Next
                        ' Qty is pQty unchanged, so every product in this call prints the same
                        ' quantity.
                        myStr = Left(PrintFileNm, i1) & LTrim(RTrim(Qty)) & "|}"
                        PrintBuffer(k1) = myStr
                        k1 = k1 + 1
                        PrintFileNm = PrintBuffer(k1)
                        For i1 = 1 To Len(PrintFileNm)
                            Spc = Mid(PrintFileNm, i1, 1)
                            If Spc = ";" Then
                                Exit For
                            End If
                        Next
                        myStr = Left(PrintFileNm, i1) & LTrim(RTrim(Qty)) & "|}"
                        PrintBuffer(k1) = myStr
                    End If
                Next
            End If

            ' mrpprint holds the caption text placed before the amount. With string operands, +
            ' concatenates, so the caption is joined with no space, whereas the sale rate below
            ' gets one space.
            If rs101("mrp").Value = True Then
                PbName = rs101("mrpcol").Value
                printsize = rs101("mrpprint").Value
                ' For example, MRP 45.5 formats as 45.50, and RSet pads it to the 8-character P4Ln
                ' width as three spaces plus 45.50. A longer result is cut to its first 8
                ' characters by RSet.
                pr = RSet(VB6.Format(Val(mrp), "#####.00"), P4Ln)
                For k1 = 1 To LNo1 - 1
                    If k1 = PbName Then
                        PrintFileNm = PrintBuffer(k1)
                        For i1 = 1 To Len(PrintFileNm)
                            Spc = Mid(PrintFileNm, i1, 1)
                            If Spc = ";" Then
                                Exit For
                            End If
                        Next
                        myStr = Left(PrintFileNm, i1) & printsize + pr & "|}"
                        PrintBuffer(k1) = myStr
                        k1 = k1 + 1
                        PrintFileNm = PrintBuffer(k1)
                        For i1 = 1 To Len(PrintFileNm)
                            Spc = Mid(PrintFileNm, i1, 1)
                            If Spc = ";" Then
                                Exit For
                            End If
                        Next
                        myStr = Left(PrintFileNm, i1) & printsize + pr & "|}"
                        PrintBuffer(k1) = myStr
                    End If
                Next
            End If

            ' The sale rate follows the MRP pattern with its own caption column and a single space
            ' between caption and amount.
            If rs101("salerate").Value = True Then
                PbName = rs101("saleratecol").Value
                printsize = rs101("salerateprint").Value
                pr = RSet(VB6.Format(Val(srate), "#####.00"), P4Ln)
                For k1 = 1 To LNo1 - 1
                    If k1 = PbName Then
                        PrintFileNm = PrintBuffer(k1)
                        For i1 = 1 To Len(PrintFileNm)
                            Spc = Mid(PrintFileNm, i1, 1)
                            If Spc = ";" Then
                                Exit For
                            End If
                        Next
                        myStr = Left(PrintFileNm, i1) & printsize & " " & pr & "|}"
                        PrintBuffer(k1) = myStr
                        k1 = k1 + 1
                        PrintFileNm = PrintBuffer(k1)
                        For i1 = 1 To Len(PrintFileNm)
                            Spc = Mid(PrintFileNm, i1, 1)
                            If Spc = ";" Then
                                Exit For
                            End If
                        Next
                        myStr = Left(PrintFileNm, i1) & printsize & " " & pr & "|}"
                        PrintBuffer(k1) = myStr
                    End If
                Next
            End If

            ' The trade rate uses the comma-and-quotes rewrite instead of the semicolon one. With
            ' caption TR and rate 38, the text after the last comma becomes "TR    38.00".
            If rs101("traderate").Value = True Then
                PbName = rs101("traderatecol").Value
                printsize = rs101("traderateprint").Value
                pr = RSet(VB6.Format(Val(trate), "#####.00"), P4Ln)
                For k1 = 1 To LNo1 - 1
                    If k1 = PbName Then
                        PrintFileNm = PrintBuffer(k1)
                        For i1 = Len(PrintFileNm) To 1 Step -1
                            Spc = Mid(PrintFileNm, i1, 1)
                            If Spc = "," Then
                                Exit For
                            End If
                        Next
                        myStr = (Left(PrintFileNm, Len(PrintFileNm) - (Len(PrintFileNm) - i1))) & """" & printsize & " " & pr & """"
                        PrintBuffer(k1) = myStr
                        If rs101("page2").Value = True Then
                            For I9 = 1 To Page2
                                k1 = k1 + 1
                                PrintFileNm = PrintBuffer(k1)
                                mycontrolDoc = Len(PrintFileNm)
                                For i1 = mycontrolDoc To 1 Step -1
                                    Spc = Mid(PrintFileNm, i1, 1)
                                    If Spc = "," Then
                                        Exit For
                                    End If
                                Next
                                myStr = (Left(PrintFileNm, Len(PrintFileNm) - (Len(PrintFileNm) - i1))) & """" & printsize & " " & pr & """"
                                PrintBuffer(k1) = myStr
                            Next
                        End If
                    End If
                Next
            End If

            If rs101("productcode").Value = True Then
                PbName = rs101("productcodecol").Value
                printsize = rs101("productcodeprintsize").Value
                ' The pno value is zero-padded to at least five digits and right-aligned in 13
                ' characters, so 42 becomes 00042 preceded by eight spaces.
                pr = RSet(VB6.Format(barcode, "00000"), P8Ln)
                For k1 = 1 To LNo1 - 1
                    If k1 = PbName Then
                        PrintFileNm = PrintBuffer(k1)
                        For i1 = 1 To Len(PrintFileNm)
                            Spc = Mid(PrintFileNm, i1, 1)
                            If Spc = ";" Then
                                Exit For
                            End If
                        Next
                        myStr = Left(PrintFileNm, i1) & pr & "|}"
                        PrintBuffer(k1) = myStr
                        k1 = k1 + 1
                        PrintFileNm = PrintBuffer(k1)
                        For i1 = 1 To Len(PrintFileNm)
                            Spc = Mid(PrintFileNm, i1, 1)
                            If Spc = ";" Then
                                Exit For
                            End If
                        Next
                        myStr = Left(PrintFileNm, i1) & pr & "|}"
                        PrintBuffer(k1) = myStr
                    End If
                Next
            End If
            ' K2 is the quantity halved and rounded up: 5 gives 3, 4 gives 2, and 1 gives 1.
            If Qty Mod 2 = 0 Then
                K2 = (Int(Qty / 2))
            Else
                K2 = (Int(Qty / 2)) + 1
            End If
            ' Only the second-to-last template line is changed. The loop simply runs until k1
            ' reaches LNo1 - 2.
            For k1 = 1 To LNo1 - 2
                If k1 = (LNo1 - 2) Then
                    PrintFileNm = PrintBuffer(k1)
                    For i1 = 1 To Len(PrintFileNm)
                        Spc = Mid(PrintFileNm, i1, 1)
                        If Spc = ";" Then
                            Exit For
                        End If
                    Next
                    ' The line keeps its text through the first ';' plus two more characters, then
                    ' gets K2 as four digits and a comma, and resumes at i1 + 8, dropping the five
                    ' characters it replaces. With ';' at position 6 and K2 = 3, characters 1 to 8
                    ' are kept, 0003, is inserted, and the rest starts at character 14.
                    myStr = Left(PrintFileNm, i1 + 2) & VB6.Format(K2, "0000") & "," & Mid(PrintFileNm, i1 + 8)
                    PrintBuffer(k1) = myStr
                End If
            Next
            ' Appends the filled copy of the whole template, so the output holds one complete
            ' template per stock row, in product-name order.
            For k1 = 1 To LNo1 - 1
                Print(1, TAB(1), PrintBuffer(k1))
            Next
            rcd1.MoveNext()
        End While
        ' A final carriage return ends the file. Both the template and output channels are then
        ' closed, so the output file is complete before the dialog is shown.
        Print(1, Chr(13))
        FileClose(3)
        FileClose(1)
        PrintDialog.ShowDialog()
    End Function
End Module
