' Builds a barcode label print file for purchased stock. It reads a label template and the
' printing parameters stored under RecNm, then works through every stock row that matches the
' given batch and product lists. For each row it copies the template and overwrites the field data
' on selected template lines with that product's values. The distributionparameter row decides
' which fields are printed and on which template line; its *col values are 1-based line numbers.
' StageAL1 keeps the untouched template for the whole run, and StageAL7 is rebuilt from it for
' each product, so edits never pile up across records. The template is read before the output file
' is opened, and the output file is closed before PrintZebraBarcodeOutput is called.
Imports Microsoft.VisualBasic.Compatibility

Partial Module PmsBarcode
    ''' <summary>
    ''' RecNm names the parameter record. Pno1 and batchName are pasted as-is into SQL IN clauses,
    ''' so they must already be comma-separated lists with any string quotes included, e.g.
    ''' batchName "'B01','B02'". pQty is the label count used for every product. No return value is
    ''' assigned, so callers receive Nothing.
    ''' </summary>
    Public Function BarCodeZebraPrintLabelPurchase307Product(RecNm As String, Pno1 As String, batchName As String, pQty As Integer)

        ' With this active, a statement that raises an error is skipped and execution continues on
        ' the next statement. A failed assignment therefore leaves the variable's earlier value in
        ' place instead of stopping the print run.
        On Error Resume Next

        ' Nearly all locals are late-bound Object. Comparisons such as m1 = SnoCol and sums such
        ' as m1 + linestr are resolved at run time from whatever the recordset fields hold.
        Dim StyleRecName, Param, RecCount, strSql As Object
        Dim Mrp, SaleRate, TradeRate, Qty As Object
        Dim addFirstLineInEachBarcode, LineNo, m2, k As Object
        Dim P1, StrLimit, linestr, DCName As Object
        Dim Pname, Pno, ProdgroupCol, N_rececordname, Batch As Object
        Dim SnoCol, tmpstr, m1, tmpp1, int1, int2 As Object
        Dim ProductCodePrintsize, strg, loopcounts As Object
        Dim tmppname, PrintNameCol, GetupCol, tmptaxCol, Rcol, RackRead, ProdGrpCol As Object
        Dim batchcolmerge, Mfgcol, PageLoop, QtySize, qtycol As Object
        Dim MrpCol, tmpMRP, MfgdateCol, tmpMfgDate, mrpPrintSize As Object
        Dim expdatecol, tmpExpDate, ExPmrpPrintSize As Object
        Dim SaleRateCol, tmpSaleRate, TradeRateCol, tmpTradeRate, pf, ProductCodeCol As Object
        ' Width given to RSet for prices and for 8-character product codes. Formatting 125.5 gives
        ' "125.50", which gets two leading spaces to fill 8 characters.
        Dim Modify_Charater_in_line_Size As Integer = 8
        ' Width for 13-character product codes. Pno 42 is formatted as "00042" and then gets 8
        ' leading spaces.
        Dim ProductCodeSize As Integer = 13
        Dim StrMrprate As String
        Dim StrPCode As String
        ' StageAL1 holds the template lines from index 1 and is not changed after loading.
        ' StageAL7 is the per-product working copy that gets printed. Both arrays have indexes 0
        ' to 100.
        Dim StageAL1(100) As Object
        Dim StageAL7(100) As Object
        Dim FLtext1, SClName, TGetup, PrintTaxName, Rackpos As String
        Dim RsTemp As New ADODB.Recordset
        Dim RsStyle As New ADODB.Recordset

        StyleRecName = ""
        Param = 1
        ' Looks up the style row for RecNm. If there is none, StyleRecName stays empty and Param
        ' stays 1. Unless RecNm itself is blank, this skips the style-only fields below and takes
        ' the manufacturer text from line2.
        RsStyle.Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        RecCount = 0
        RecCount = RsStyle.RecordCount
        If RecCount > 0 Then
            StyleRecName = RsStyle.Fields("recordname").Value
            Param = RsStyle.Fields("MfgPrintStyle").Value
        End If

        ' An empty product list ends the call before any file is opened.
        If Pno1 = "" Then
            Exit Function
        End If

        Dim RsTemp_temp As New ADODB.Recordset
        Dim RsTemp1 As New ADODB.Recordset
        ' RsTemp_temp supplies the on/off switches, template line numbers and print sizes. RsTemp1
        ' is the same distributionpara row as RsStyle and supplies the style-only settings. Only
        ' the first row of each is ever read.
        RsTemp_temp.Open("select * from distributionparameter where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        RsTemp1.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic)

        If Not RsTemp_temp.RecordCount > 0 Then
            MsgBox("Printing Record Not Found", MsgBoxStyle.Information)
        Else
            ' Joins each stock batch to its product, giving one row per matching batch, ordered by
            ' product name so label blocks come out alphabetically. The batch's own mrp, salerate
            ' and traderate are aliased with a 1 suffix so they are read apart from the product
            ' columns.
            strSql = "SELECT product.*,stock.batchno AS batch1, stock.mrp AS mrp1, stock.salerate as salerate1, stock.traderate as traderate1 FROM stock INNER JOIN product ON stock.pno1 = product.pno1 WHERE stock.batchno IN (" & batchName & ") and stock.pno1 IN (" & Pno1 & ") order by product.pname"
            RsTemp.Open(strSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            ' With no matching stock rows there is nothing to print, so the call returns before
            ' the template or output file is opened.
            If RsTemp.RecordCount > 0 Then
                RsTemp.MoveFirst()
            Else
                Exit Function
            End If

            Mrp = 0
            SaleRate = 0
            TradeRate = 0
            ' Every product record uses the same pQty; the quantity is not taken from stock.
            Qty = pQty
            ' line1 of the parameter row holds the template file name, which is opened relative to
            ' WAreaAppPath.
            addFirstLineInEachBarcode = LTrim(RTrim(RsTemp_temp.Fields("line1").Value))
            LineNo = 1

            ' When this returns False the run stops here, before file 3 is opened.
            If Not TryOpenBarcodeTemplate(RecNm, addFirstLineInEachBarcode) Then
                Exit Function
            End If

            FileOpen(3, WAreaAppPath + addFirstLineInEachBarcode, OpenMode.Input)

            ' The whole template is loaded first, each line trimmed of outer spaces, so every
            ' product can start again from the untouched lines. Afterwards LineNo is one past the
            ' last line: a 12-line template gives LineNo 13, and every later loop runs 1 To 12.
            While Not EOF(3)
                FLtext1 = LineInput(3)
                m2 = 1
                StageAL1(LineNo) = LTrim(RTrim(FLtext1))
                LineNo = LineNo + 1
            End While

            ' A False result ends the run after the template is read and before anything is
            ' written.
            If Not TryAssignUniqueBarcodePrintFile() Then
                Exit Function
            End If

            ' File 1 is opened for Output, so any earlier content of WAreaAppPath & PFile is
            ' replaced.
            FileOpen(1, WAreaAppPath & PFile, OpenMode.Output)

            If RsTemp.RecordCount > 0 Then
                RsTemp.MoveFirst()
            End If
            If RsTemp.RecordCount > 0 Then
                RsTemp.MoveFirst()
            End If

            ' Each pass builds one label block from the current stock row and writes it to file 1.
            While Not RsTemp.EOF

                ' The working copy is reset from the template for each record. A field that is
                ' switched off keeps the template's own text, and no value from the previous
                ' product can stay on a line.
                For k = 1 To LineNo - 1
                    StageAL7(k) = StageAL1(k)
                Next

                '''>>>>Product Nme
                Mrp = 0
                SaleRate = 0
                TradeRate = 0
                P1 = RsTemp.Fields("pno1").Value
                ' StrLimit gives how many following lines the manufacturer step fills, and
                ' StrLimit + 1 is the quantity divisor. linestr is the line offset to the
                ' duplicated field positions. DCName is how many passes the duplicate loops make.
                StrLimit = RsTemp_temp.Fields("page2pos").Value
                linestr = RsTemp_temp.Fields("page2posline").Value
                DCName = RsTemp_temp.Fields("invoiceprintno").Value

                Pname = RTrim(RsTemp.Fields("pname").Value)
                SClName = RTrim(RsTemp.Fields("ProductPrintName").Value)
                TGetup = RTrim(RsTemp.Fields("Getup").Value)
                PrintTaxName = RsTemp.Fields("SALETAX").Value
                Rackpos = ""
                Rackpos = RsTemp.Fields("Rack").Value
                ' Pno (the pno column) feeds the product code and most barcode styles, while P1
                ' (pno1) appears only in barcode styles 2 and 3. ProdgroupCol holds the group name
                ' text, not a line number; ProdGrpCol below is the line number.
                Pno = RsTemp.Fields("pno").Value
                ProdgroupCol = RsTemp.Fields("groupname").Value

                ' The manufacturer text comes from the product's mfg column (empty when null) only
                ' when the style row matched and MfgPrintStyle is 2. In every other case it is
                ' line2 of the parameter row.
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(StyleRecName))) Then
                    If Param = 2 Then
                        N_rececordname = ""
                        If Not IsDBNull(RsTemp.Fields("mfg").Value) Then
                            N_rececordname = RTrim(RsTemp.Fields("mfg").Value)
                        Else
                            N_rececordname = ""
                        End If
                    Else
                        N_rececordname = RTrim(RsTemp_temp.Fields("line2").Value)
                    End If
                Else
                    N_rececordname = RTrim(RsTemp_temp.Fields("line2").Value)
                End If

                ' Batch and prices come from the stock row, so two batches of one product give two
                ' label blocks, each with its own values.
                Batch = RTrim(RsTemp.Fields("batch1").Value)
                Mrp = RsTemp.Fields("mrp1").Value
                SaleRate = RsTemp.Fields("salerate1").Value
                TradeRate = RsTemp.Fields("traderate1").Value

                '''''>>>>>>>>>>> s.no.

                If RsTemp_temp.Fields("sno").Value = True Then
                    ' barcodeactive picks the barcode text. 1 and any unlisted value give the pno.
                    ' 2 gives MRP, a space and pno1. 3 gives MRP, batch, two spaces and pno1. 5,
                    ' -5 and 6 give batch, space, pno. 7 and -7 give pno, space, batch. Str puts a
                    ' leading space on positive numbers, hence LTrim; MRP 45 and pno1 1203 in
                    ' style 2 give "45 1203".
                    If Mytable328.Fields("barcodeactive").Value = 1 Then
                        SnoCol = RsTemp_temp.Fields("snocol").Value
                        tmpstr = LTrim(Pno)

                    ElseIf Mytable328.Fields("barcodeactive").Value = 2 Then
                        SnoCol = RsTemp_temp.Fields("snocol").Value
                        tmpstr = LTrim(Str(Mrp)) & " " & LTrim(Str(P1))

                    ElseIf Mytable328.Fields("barcodeactive").Value = 3 Then
                        SnoCol = RsTemp_temp.Fields("snocol").Value
                        tmpstr = LTrim(Str(Mrp)) & LTrim(RTrim(Batch)) & "  " & LTrim(Str(P1))

                    ElseIf Mytable328.Fields("barcodeactive").Value = 5 Then
                        SnoCol = RsTemp_temp.Fields("snocol").Value
                        tmpstr = LTrim(RTrim(Batch)) & " " & LTrim(RTrim(Pno))

                    ElseIf Mytable328.Fields("barcodeactive").Value = -5 Then
                        SnoCol = RsTemp_temp.Fields("snocol").Value
                        tmpstr = LTrim(RTrim(Batch)) & " " & LTrim(RTrim(Pno))

                    ElseIf Mytable328.Fields("barcodeactive").Value = 6 Then
                        SnoCol = RsTemp_temp.Fields("snocol").Value
                        tmpstr = LTrim(RTrim(Batch)) & " " & LTrim(RTrim(Pno))

                    ElseIf Mytable328.Fields("barcodeactive").Value = 7 Then
                        SnoCol = RsTemp_temp.Fields("snocol").Value
                        tmpstr = LTrim(RTrim(Pno)) & " " & LTrim(RTrim(Batch))

                    ElseIf Mytable328.Fields("barcodeactive").Value = -7 Then
                        SnoCol = RsTemp_temp.Fields("snocol").Value
                        tmpstr = LTrim(RTrim(Pno)) & " " & LTrim(RTrim(Batch))
                    Else
                        SnoCol = RsTemp_temp.Fields("snocol").Value
                        tmpstr = LTrim(Pno)
                    End If

                    ' The loop edits only the template line whose index equals SnoCol. A value of
                    ' 0, or one past the last line, leaves the template text unchanged.
                    For m1 = 1 To LineNo - 1
                        If m1 = SnoCol Then
                            tmpp1 = StageAL1(m1)
                            ' Splices up to 13 characters of tmpstr between "^FD" and "^FS". int1
                            ' ends 5 past the caret, which only sets where the "^FS" search
                            ' starts; the kept prefix still ends with "^FD". For
                            ' "^BCN,80^FD>:OLD^FS": "^FD" is at 8, int1 = 13, "^FS" is found at
                            ' 16, int2 = 15, and the result is "^BCN,80^FD45 1203^FS".
                            int1 = InStr(1, tmpp1, "^FD")
                            If int1 > 0 Then
                                int1 = int1 + 5
                                int2 = InStr(int1, tmpp1, "^FS")
                                If int2 > 0 Then
                                    int2 = int2 - 1
                                End If
                            End If
                            If ProductCodePrintsize >= 13 Then
                                strg = Left((tmpp1), int1 - 3) & Left((tmpstr), 13) & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                            Else
                                strg = Left((tmpp1), int1 - 3) & Left((tmpstr), 13) & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                            End If
                            StageAL7(m1) = strg
                            If RsTemp_temp.Fields("page2").Value = True Then
                                For loopcounts = 1 To DCName
                                    If loopcounts > 1 Then
                                        tmpp1 = StageAL1(m1 + linestr + linestr)
                                        If ProductCodePrintsize >= 13 Then
                                            strg = Left((tmpp1), int1 - 3) & Left((tmpstr), 13) & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                        Else
                                            strg = Left((tmpp1), int1 - 3) & Left((tmpstr), 13) & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                        End If
                                        StageAL7(m1 + linestr + linestr) = strg
                                    Else
                                        tmpp1 = StageAL1(m1 + linestr)
                                        If ProductCodePrintsize >= 13 Then
                                            strg = Left((tmpp1), int1 - 3) & Left((tmpstr), 13) & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                        Else
                                            strg = Left((tmpp1), int1 - 3) & Left((tmpstr), 13) & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                        End If
                                        StageAL7(m1 + linestr) = strg
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If

                If RsTemp_temp.Fields("product").Value = True Then
                    tmppname = RsTemp_temp.Fields("productcol").Value
                    ' The name is cut to productprintsize characters. A null or blank size becomes
                    ' "" through ToString, Val gives 0, and the name comes out empty.
                    Pname = Mid(Pname, 1, Val(RsTemp_temp.Fields("productprintsize").Value.ToString()))

                    For m1 = 1 To LineNo - 1
                        If m1 = tmppname Then
                            tmpp1 = StageAL1(m1)
                            ' Here int1 is 3 past the caret, so the result is "^FD", the name,
                            ' then the rest from "^FS". "^FO20,20^FDOLD^FS" with Pname
                            ' "PARACETAMOL" becomes "^FO20,20^FDPARACETAMOL^FS".
                            int1 = InStr(1, tmpp1, "^FD")
                            If int1 > 0 Then
                                int1 = int1 + 3
                                int2 = InStr(int1, tmpp1, "^FS")
                                If int2 > 0 Then
                                    int2 = int2 - 1
                                End If
                            End If
                            strg = Left((tmpp1), int1 - 1) & Pname & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                            StageAL7(m1) = strg
                            ' Fills the duplicated positions at linestr and 2 * linestr below,
                            ' reusing the offsets from line m1 as for the barcode field.
                            If RsTemp_temp.Fields("page2").Value = True Then
                                For loopcounts = 1 To DCName
                                    If loopcounts > 1 Then
                                        tmpp1 = StageAL1(m1 + linestr + linestr)
                                        strg = Left((tmpp1), int1 - 1) & Pname & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                        StageAL7(m1 + linestr + linestr) = strg
                                    Else
                                        tmpp1 = StageAL1(m1 + linestr)
                                        strg = Left((tmpp1), int1 - 1) & Pname & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                        StageAL7(m1 + linestr) = strg
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If

                ' The print name, getup, tax, rack and group fields are filled only when RecNm
                ' matched the style row read at the start, ignoring case and outer spaces.
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(StyleRecName))) Then

                    If RsTemp1.Fields("ProductPrintName").Value = True Then
                        PrintNameCol = RsTemp1.Fields("ProductPrintNameCol").Value
                        If Mytable328.Fields("productprintname").Value = True Then
                            ' When the productprintname setting is on, the print name is cut to
                            ' ProductPrintNamePrintSize characters and passed to AlignCentre along
                            ' with that size. Otherwise it is used as read, with only trailing
                            ' spaces removed.
                            SClName = AlignCentre(Mid(SClName, 1, Val(RsTemp1.Fields("ProductPrintNamePrintSize").Value.ToString())), Val(RsTemp1.Fields("ProductPrintNamePrintSize").Value.ToString()))
                        End If

                        For m1 = 1 To LineNo - 1
                            If m1 = PrintNameCol Then
                                tmpp1 = StageAL1(m1)
                                int1 = InStr(1, tmpp1, "^FD")
                                If int1 > 0 Then
                                    int1 = int1 + 3
                                    int2 = InStr(int1, tmpp1, "^FS")
                                    If int2 > 0 Then
                                        int2 = int2 - 1
                                    End If
                                End If
                                strg = Left((tmpp1), int1 - 1) & SClName & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                StageAL7(m1) = strg
                                If RsTemp_temp.Fields("page2").Value = True Then
                                    For loopcounts = 1 To DCName
                                        If loopcounts > 1 Then
                                            tmpp1 = StageAL1(m1 + linestr + linestr)
                                            strg = Left((tmpp1), int1 - 1) & SClName & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                            StageAL7(m1 + linestr + linestr) = strg
                                        Else
                                            tmpp1 = StageAL1(m1 + linestr)
                                            strg = Left((tmpp1), int1 - 1) & SClName & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                            StageAL7(m1 + linestr) = strg
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If

                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(StyleRecName))) Then

                    If RsTemp1.Fields("Getup").Value = True Then
                        GetupCol = RsTemp1.Fields("GetupCol").Value
                        ' The getup text is always cut to GetupSize and passed to AlignCentre with
                        ' that size; the print name depends on a separate setting instead.
                        TGetup = AlignCentre(Mid(TGetup, 1, Val(RsTemp1.Fields("GetupSize").Value.ToString())), Val(RsTemp1.Fields("GetupSize").Value.ToString()))

                        For m1 = 1 To LineNo - 1
                            If m1 = GetupCol Then
                                tmpp1 = StageAL1(m1)
                                int1 = InStr(1, tmpp1, "^FD")
                                If int1 > 0 Then
                                    int1 = int1 + 3
                                    int2 = InStr(int1, tmpp1, "^FS")
                                    If int2 > 0 Then
                                        int2 = int2 - 1
                                    End If
                                End If
                                strg = Left((tmpp1), int1 - 1) & TGetup & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                StageAL7(m1) = strg
                                If RsTemp_temp.Fields("page2").Value = True Then
                                    For loopcounts = 1 To DCName
                                        If loopcounts > 1 Then
                                            tmpp1 = StageAL1(m1 + linestr + linestr)
                                            strg = Left((tmpp1), int1 - 1) & TGetup & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                            StageAL7(m1 + linestr + linestr) = strg
                                        Else
                                            tmpp1 = StageAL1(m1 + linestr)
                                            strg = Left((tmpp1), int1 - 1) & TGetup & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                            StageAL7(m1 + linestr) = strg
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If

                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(StyleRecName))) Then

                    If RsTemp_temp.Fields("Printtaxtype").Value = True Then

                        ' The tax field takes its switch and print size from the parameter row,
                        ' but its template line number from distributionpara (RsTemp1).
                        tmptaxCol = RsTemp1.Fields("TaxCol").Value
                        ' The text printed is the product's SALETAX value cut to TaxPrintsize
                        ' characters.
                        PrintTaxName = Mid(PrintTaxName, 1, (RsTemp_temp.Fields("TaxPrintsize").Value))

                        For m1 = 1 To LineNo - 1
                            If m1 = tmptaxCol Then
                                tmpp1 = StageAL1(m1)
                                int1 = InStr(1, tmpp1, "^FD")
                                If int1 > 0 Then
                                    int1 = int1 + 3
                                    int2 = InStr(int1, tmpp1, "^FS")
                                    If int2 > 0 Then
                                        int2 = int2 - 1
                                    End If
                                End If
                                strg = Left((tmpp1), int1 - 1) & PrintTaxName & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                StageAL7(m1) = strg
                                If RsTemp_temp.Fields("page2").Value = True Then
                                    For loopcounts = 1 To DCName
                                        If loopcounts > 1 Then
                                            tmpp1 = StageAL1(m1 + linestr + linestr)
                                            strg = Left((tmpp1), int1 - 1) & PrintTaxName & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                            StageAL7(m1 + linestr + linestr) = strg
                                        Else
                                            tmpp1 = StageAL1(m1 + linestr)
                                            strg = Left((tmpp1), int1 - 1) & PrintTaxName & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                            StageAL7(m1 + linestr) = strg
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If

                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(StyleRecName))) Then

                    If RsTemp1.Fields("Rack").Value = True Then

                        Rcol = RsTemp1.Fields("RackCol").Value
                        ' The rack label text from distributionpara goes directly before the
                        ' product's own rack value, with no separator: "RACK:" and "A12" print as
                        ' "RACK:A12".
                        RackRead = LTrim(RTrim(RsTemp1.Fields("RackPrintName").Value))
                        For m1 = 1 To LineNo - 1
                            If m1 = Rcol Then
                                tmpp1 = StageAL1(m1)
                                int1 = InStr(1, tmpp1, "^FD")
                                If int1 > 0 Then
                                    int1 = int1 + 3
                                    int2 = InStr(int1, tmpp1, "^FS")
                                    If int2 > 0 Then
                                        int2 = int2 - 1
                                    End If
                                End If
                                strg = Left((tmpp1), int1 - 1) & (RackRead + Rackpos) & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                StageAL7(m1) = strg
                                If RsTemp_temp.Fields("page2").Value = True Then
                                    For loopcounts = 1 To DCName
                                        If loopcounts > 1 Then
                                            tmpp1 = StageAL1(m1 + linestr + linestr)
                                            strg = Left((tmpp1), int1 - 1) & (RackRead + Rackpos) & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                            StageAL7(m1 + linestr + linestr) = strg
                                        Else
                                            tmpp1 = StageAL1(m1 + linestr)
                                            strg = Left((tmpp1), int1 - 1) & (RackRead + Rackpos) & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                            StageAL7(m1 + linestr) = strg
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If

                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(StyleRecName))) Then

                    If RsTemp1.Fields("Prodgroup").Value = True Then
                        ProdGrpCol = RsTemp1.Fields("ProdgroupCol").Value
                        ' The product's group name is cut to ProdgroupPrintsize characters before
                        ' it is inserted on line ProdGrpCol.
                        ProdgroupCol = Mid(ProdgroupCol, 1, RsTemp1.Fields("ProdgroupPrintsize").Value)
                        For m1 = 1 To LineNo - 1
                            If m1 = ProdGrpCol Then
                                tmpp1 = StageAL1(m1)
                                int1 = InStr(1, tmpp1, "^FD")
                                If int1 > 0 Then
                                    int1 = int1 + 3
                                    int2 = InStr(int1, tmpp1, "^FS")
                                    If int2 > 0 Then
                                        int2 = int2 - 1
                                    End If
                                End If
                                strg = Left((tmpp1), int1 - 1) & (ProdgroupCol) & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                StageAL7(m1) = strg
                                If RsTemp_temp.Fields("page2").Value = True Then
                                    For loopcounts = 1 To DCName
                                        If loopcounts > 1 Then
                                            tmpp1 = StageAL1(m1 + linestr + linestr)
                                            strg = Left((tmpp1), int1 - 1) & (ProdgroupCol) & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                            StageAL7(m1 + linestr + linestr) = strg
                                        Else
                                            tmpp1 = StageAL1(m1 + linestr)
                                            strg = Left((tmpp1), int1 - 1) & (ProdgroupCol) & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                            StageAL7(m1 + linestr) = strg
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If

                If RsTemp_temp.Fields("batch").Value = True Then
                    batchcolmerge = RsTemp_temp.Fields("batchcol").Value
                    ' Batch is shortened only here, after it has already gone into the barcode
                    ' text. The barcode can therefore carry more of the full batch than this
                    ' field.
                    Batch = Mid(Batch, 1, RsTemp_temp.Fields("batchprintsize").Value)
                    For m1 = 1 To LineNo - 1
                        If m1 = batchcolmerge Then
                            tmpp1 = StageAL1(m1)
                            int1 = InStr(1, tmpp1, "^FD")
                            If int1 > 0 Then
                                int1 = int1 + 3
                                int2 = InStr(int1, tmpp1, "^FS")
                                If int2 > 0 Then
                                    int2 = int2 - 1
                                End If
                            End If
                            strg = Left((tmpp1), int1 - 1) & Batch & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                            StageAL7(m1) = strg
                            If RsTemp_temp.Fields("page2").Value = True Then
                                For loopcounts = 1 To DCName
                                    If loopcounts > 1 Then
                                        tmpp1 = StageAL1(m1 + linestr + linestr)
                                        strg = Left((tmpp1), int1 - 1) & Batch & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                        StageAL7(m1 + linestr + linestr) = strg
                                    Else
                                        tmpp1 = StageAL1(m1 + linestr)
                                        strg = Left((tmpp1), int1 - 1) & Batch & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                        StageAL7(m1 + linestr) = strg
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If

                If RsTemp_temp.Fields("mfg").Value = True Then

                    Mfgcol = RsTemp_temp.Fields("mfgcol").Value
                    ' The manufacturer text is cut to mfgprintsize and passed to AlignCentre with
                    ' that size.
                    N_rececordname = AlignCentre(Mid(N_rececordname, 1, RsTemp_temp.Fields("mfgprintsize").Value), RsTemp_temp.Fields("mfgprintsize").Value)

                    For m1 = 1 To LineNo - 1
                        If m1 = Mfgcol Then
                            tmpp1 = StageAL1(m1)
                            ' This line is not split at "^FD". The loop finds the last comma, and
                            ' everything after it is replaced by the quoted text. In
                            ' A10,20,0,3,1,1,N,"OLD" the last comma is at 17, so 17 characters are
                            ' kept and the quoted name is appended. With no comma the loop ends at
                            ' int1 = 0 and only the quoted text remains.
                            For int1 = Len(tmpp1) To 1 Step -1
                                If Mid(tmpp1, int1, 1) = "," Then
                                    Exit For
                                End If
                            Next
                            strg = Left(tmpp1, Len(tmpp1) - (Len(tmpp1) - int1)) & Chr(34) & N_rececordname & Chr(34)
                            StageAL7(m1) = strg
                            If RsTemp_temp.Fields("page2").Value = True Then
                                ' With page2 on, the next StrLimit lines after Mfgcol get the same
                                ' treatment. m1 itself is advanced, so the outer loop carries on
                                ' after those lines.
                                For PageLoop = 1 To StrLimit
                                    m1 = m1 + 1
                                    tmpp1 = StageAL1(m1)
                                    For int1 = Len(tmpp1) To 1 Step -1
                                        If Mid(tmpp1, int1, 1) = "," Then
                                            Exit For
                                        End If
                                    Next
                                    strg = Left(tmpp1, Len(tmpp1) - (Len(tmpp1) - int1)) & Chr(34) & N_rececordname & Chr(34)
                                    StageAL7(m1) = strg
                                Next
                            End If
                        End If
                    Next
                End If

                If RsTemp_temp.Fields("page2").Value = True Then
                    ' With page2 on, the quantity is divided by StrLimit + 1 and rounded up. Qty
                    ' 10 with StrLimit 2 gives 10 Mod 3 = 1, so Int(3.33) + 1 = 4; Qty 9 gives
                    ' exactly 3. Without page2, QtySize is Qty.
                    If Qty Mod (StrLimit + 1) = 0 Then
                        QtySize = Int(Qty / (StrLimit + 1))
                    Else
                        QtySize = Int(Qty / (StrLimit + 1)) + 1
                    End If
                Else
                    QtySize = Qty
                End If

                If RsTemp_temp.Fields("qty").Value = True Then

                    qtycol = RsTemp_temp.Fields("qtycol").Value
                    For m1 = 1 To LineNo - 1
                        If m1 = qtycol Then
                            tmpp1 = StageAL1(m1)
                            ' The count is spliced after "^PQ" up to the next comma, searching
                            ' from one character past the old first digit. In "^PQ1,0,1,Y", int1 =
                            ' 4 and the comma is at 5, so Qty 25 gives "^PQ25,0,1,Y".
                            int1 = InStr(1, tmpp1, "^PQ")
                            If int1 > 0 Then
                                int1 = int1 + 3
                                int2 = InStr(int1 + 1, tmpp1, ",")
                            End If
                            If RsTemp_temp.Fields("page2").Value = True Then
                                ' QtySize is printed when page2 is on and the raw pQty otherwise.
                                ' This line is not copied to any duplicated position.
                                strg = Left((tmpp1), int1 - 1) & LTrim(RTrim(QtySize)) & Mid((tmpp1), int2)
                            Else
                                strg = Left((tmpp1), int1 - 1) & LTrim(RTrim(Qty)) & Mid((tmpp1), int2)
                            End If
                            StageAL7(m1) = strg

                        End If
                    Next
                End If

                If RsTemp_temp.Fields("mrp").Value = True Then
                    MrpCol = RsTemp_temp.Fields("mrpcol").Value
                    tmpMRP = LTrim(RTrim(RsTemp_temp.Fields("mrpprint").Value))
                    ' The mrpprint label is followed directly by the price, formatted with two
                    ' decimals and right-aligned to 8 characters: "MRP" and 125.5 give "MRP
                    ' 125.50".
                    StrMrprate = RSet(VB6.Format(Val(Mrp), "#####.00"), Modify_Charater_in_line_Size)
                    For m1 = 1 To LineNo - 1
                        If m1 = MrpCol Then
                            tmpp1 = StageAL1(m1)
                            int1 = InStr(1, tmpp1, "^FD")
                            If int1 > 0 Then
                                int1 = int1 + 3
                                int2 = InStr(int1, tmpp1, "^FS")
                                If int2 > 0 Then
                                    int2 = int2 - 1
                                End If
                            End If
                            strg = Left((tmpp1), int1 - 1) & tmpMRP & StrMrprate & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                            StageAL7(m1) = strg
                            If RsTemp_temp.Fields("page2").Value = True Then
                                For loopcounts = 1 To DCName
                                    If loopcounts > 1 Then
                                        tmpp1 = StageAL1(m1 + linestr + linestr)
                                        strg = Left((tmpp1), int1 - 1) & tmpMRP & StrMrprate & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                        StageAL7(m1 + linestr + linestr) = strg
                                    Else
                                        tmpp1 = StageAL1(m1 + linestr)
                                        strg = Left((tmpp1), int1 - 1) & tmpMRP & StrMrprate & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                        StageAL7(m1 + linestr) = strg
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If

                If RsTemp_temp.Fields("mfgdate").Value = True Then
                    MfgdateCol = RsTemp_temp.Fields("mfgdatecol").Value
                    tmpMfgDate = LTrim(RTrim(RsTemp_temp.Fields("mfgdateprint").Value))
                    ' StrMrprate is reused as a scratch buffer. mrpPrintSize is not assigned in
                    ' this method, so only the mfgdateprint text from the parameter row ends up in
                    ' the field.
                    StrMrprate = mrpPrintSize
                    For m1 = 1 To LineNo - 1
                        If m1 = MfgdateCol Then
                            tmpp1 = StageAL1(m1)
                            int1 = InStr(1, tmpp1, "^FD")
                            If int1 > 0 Then
                                int1 = int1 + 3
                                int2 = InStr(int1, tmpp1, "^FS")
                                If int2 > 0 Then
                                    int2 = int2 - 1
                                End If
                            End If
                            strg = Left((tmpp1), int1 - 1) & tmpMfgDate & StrMrprate & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                            StageAL7(m1) = strg
                            If RsTemp_temp.Fields("page2").Value = True Then
                                For loopcounts = 1 To DCName
                                    If loopcounts > 1 Then
                                        tmpp1 = StageAL1(m1 + linestr + linestr)
                                        strg = Left((tmpp1), int1 - 1) & tmpMfgDate & StrMrprate & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                        StageAL7(m1 + linestr + linestr) = strg
                                    Else
                                        tmpp1 = StageAL1(m1 + linestr)
                                        strg = Left((tmpp1), int1 - 1) & tmpMfgDate & StrMrprate & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                        StageAL7(m1 + linestr) = strg
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If

                If RsTemp_temp.Fields("expdate").Value = True Then
                    expdatecol = RsTemp_temp.Fields("expdatecol").Value
                    tmpExpDate = LTrim(RTrim(RsTemp_temp.Fields("expdateprint").Value))
                    ' ExPmrpPrintSize is likewise not assigned in this method, so the field
                    ' receives only the expdateprint text.
                    StrMrprate = ExPmrpPrintSize
                    For m1 = 1 To LineNo - 1
                        If m1 = expdatecol Then
                            tmpp1 = StageAL1(m1)
                            int1 = InStr(1, tmpp1, "^FD")
                            If int1 > 0 Then
                                int1 = int1 + 3
                                int2 = InStr(int1, tmpp1, "^FS")
                                If int2 > 0 Then
                                    int2 = int2 - 1
                                End If
                            End If
                            strg = Left((tmpp1), int1 - 1) & tmpExpDate & StrMrprate & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                            StageAL7(m1) = strg
                            If RsTemp_temp.Fields("page2").Value = True Then
                                For loopcounts = 1 To DCName
                                    If loopcounts > 1 Then
                                        tmpp1 = StageAL1(m1 + linestr + linestr)
                                        strg = Left((tmpp1), int1 - 1) & tmpExpDate & StrMrprate & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                        StageAL7(m1 + linestr + linestr) = strg
                                    Else
                                        tmpp1 = StageAL1(m1 + linestr)
                                        strg = Left((tmpp1), int1 - 1) & tmpExpDate & StrMrprate & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                        StageAL7(m1 + linestr) = strg
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If

                If RsTemp_temp.Fields("salerate").Value = True Then
                    SaleRateCol = RsTemp_temp.Fields("saleratecol").Value
                    tmpSaleRate = RsTemp_temp.Fields("salerateprint").Value
                    ' The sale rate uses the same 8-character right-aligned format as the MRP,
                    ' with a single space between the salerateprint label and the figure.
                    StrMrprate = RSet(VB6.Format(SaleRate, "#####.00"), Modify_Charater_in_line_Size)
                    For m1 = 1 To LineNo - 1
                        If m1 = SaleRateCol Then
                            tmpp1 = StageAL1(m1)
                            int1 = InStr(1, tmpp1, "^FD")
                            If int1 > 0 Then
                                int1 = int1 + 3
                                int2 = InStr(int1, tmpp1, "^FS")
                                If int2 > 0 Then
                                    int2 = int2 - 1
                                End If
                            End If
                            strg = Left((tmpp1), int1 - 1) & tmpSaleRate & " " & StrMrprate & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                            StageAL7(m1) = strg
                            If RsTemp_temp.Fields("page2").Value = True Then
                                For loopcounts = 1 To DCName
                                    If loopcounts > 1 Then
                                        tmpp1 = StageAL1(m1 + linestr + linestr)
                                        strg = Left((tmpp1), int1 - 1) & tmpSaleRate & " " & StrMrprate & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                        StageAL7(m1 + linestr + linestr) = strg
                                    Else
                                        tmpp1 = StageAL1(m1 + linestr)
                                        strg = Left((tmpp1), int1 - 1) & tmpSaleRate & " " & StrMrprate & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                        StageAL7(m1 + linestr) = strg
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If

                If RsTemp_temp.Fields("traderate").Value = True Then
                    TradeRateCol = RsTemp_temp.Fields("traderatecol").Value
                    tmpTradeRate = RsTemp_temp.Fields("traderateprint").Value
                    ' The trade rate is formatted like the MRP, after a space following the
                    ' traderateprint label.
                    StrMrprate = RSet(VB6.Format(Val(TradeRate), "#####.00"), Modify_Charater_in_line_Size)
                    For m1 = 1 To LineNo - 1
                        If m1 = TradeRateCol Then
                            tmpp1 = StageAL1(m1)
                            int1 = InStr(1, tmpp1, "^FD")
                            If int1 > 0 Then
                                int1 = int1 + 3
                                int2 = InStr(int1, tmpp1, "^FS")
                                If int2 > 0 Then
                                    int2 = int2 - 1
                                End If
                            End If
                            strg = Left((tmpp1), int1 - 1) & tmpTradeRate & " " & StrMrprate & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                            StageAL7(m1) = strg
                            If RsTemp_temp.Fields("page2").Value = True Then
                                ' With page2 on, the text goes to the one line linestr below,
                                ' which is rewritten on each of the StrLimit passes.
                                For PageLoop = 1 To StrLimit
                                    tmpp1 = StageAL1(m1 + linestr)
                                    strg = Left((tmpp1), int1 - 1) & tmpTradeRate & " " & StrMrprate & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                    StageAL7(m1 + linestr) = strg
                                Next
                            End If
                        End If
                    Next
                End If

                ' pf is cleared for every record so a raw code from the previous product cannot
                ' carry over.
                pf = ""
                If RsTemp_temp.Fields("productcode").Value = True Then
                    ProductCodeCol = RsTemp_temp.Fields("productcodecol").Value
                    ProductCodePrintsize = RsTemp_temp.Fields("productcodeprintsize").Value
                    ' Size 13 zero-pads pno to 5 digits and right-aligns it to 13 in StrPCode.
                    ' Size 8 right-aligns the same digits to 8 in StrMrprate. Any other size
                    ' prints pno as read. Pno 42 with size 8 gives "   00042".
                    If ProductCodePrintsize = 13 Then
                        StrPCode = RSet(VB6.Format(Pno, "00000"), ProductCodeSize)
                    ElseIf ProductCodePrintsize = 8 Then
                        StrMrprate = RSet(VB6.Format(Pno, "00000"), Modify_Charater_in_line_Size)
                    Else
                        pf = Pno
                    End If

                    For m1 = 1 To LineNo - 1
                        If m1 = ProductCodeCol Then
                            tmpp1 = StageAL1(m1)
                            int1 = InStr(1, tmpp1, "^FD")
                            If int1 > 0 Then
                                int1 = int1 + 3
                                int2 = InStr(int1, tmpp1, "^FS")
                                If int2 > 0 Then
                                    int2 = int2 - 1
                                End If
                            End If
                            strg = Left((tmpp1), int1 - 1) & Pname & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                            If ProductCodePrintsize = 13 Then
                                strg = Left((tmpp1), int1 - 1) & StrPCode & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                            ElseIf ProductCodePrintsize = 8 Then
                                strg = Left((tmpp1), int1 - 1) & StrMrprate & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                            Else
                                strg = Left((tmpp1), int1 - 1) & pf & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                            End If
                            StageAL7(m1) = strg
                            If RsTemp_temp.Fields("page2").Value = True Then
                                For loopcounts = 1 To DCName
                                    If loopcounts > 1 Then
                                        tmpp1 = StageAL1(m1 + linestr + linestr)
                                        If ProductCodePrintsize = 13 Then
                                            strg = Left((tmpp1), int1 - 1) & StrPCode & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                        ElseIf ProductCodePrintsize = 8 Then
                                            strg = Left((tmpp1), int1 - 1) & StrMrprate & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                        Else
                                            strg = Left((tmpp1), int1 - 1) & pf & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                        End If
                                        StageAL7(m1 + linestr + linestr) = strg
                                    Else
                                        tmpp1 = StageAL1(m1 + linestr)
                                        If ProductCodePrintsize = 13 Then
                                            strg = Left((tmpp1), int1 - 1) & StrPCode & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                        ElseIf ProductCodePrintsize = 8 Then
                                            strg = Left((tmpp1), int1 - 1) & StrMrprate & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                        Else
                                            strg = Left((tmpp1), int1 - 1) & pf & Mid((tmpp1), int2 + 1, Len(tmpp1) - int2)
                                        End If
                                        StageAL7(m1 + linestr) = strg
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If

                ' Every line of this record's working copy is written to file 1 in template order,
                ' with TAB(1) placing each at column 1.
                For m1 = 1 To LineNo - 1
                    Print(1, TAB(1), StageAL7(m1))
                Next

                RsTemp.MoveNext()
            End While
            ' After the last record, a single carriage return ends the output.
            Print(1, Chr(13))
            FileClose(3)
            ' Both files are closed before the print routine runs, so everything written to file 1
            ' is flushed first.
            FileClose(1)
            ' Reached only after a parameter row and at least one stock row were found; every
            ' earlier exit skips printing.
            PrintZebraBarcodeOutput()
        End If
    End Function

End Module
