' Builds a label print file for stock batches and then opens the print dialog.
' BarCodePrintLabelPurchase203Product reads the label layout for RecNm from distributionparameter
' and distributionpara. It loads a template file named by that layout and queries stock joined to
' product for the requested batches and products. For each row it copies the template and writes
' each enabled field into the template lines set by the layout. It then sets a count on the
' second-last line and appends the lines to the output file. It relies on the shared connection
' G_Con, the shared recordset Mytable328 and the folder WAreaAppPath.
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility

Partial Module PmsBarcode

    ''' <summary>
    ''' RecNm names the layout record, and pQty is the quantity printed on every label. Pno1 and
    ''' batchName are pasted into SQL IN (...) lists as given, so the caller must pass them already
    ''' comma-separated and quoted as the columns need. The function result stays at the
    ''' vbNullString set below on every path.
    ''' </summary>
    Function BarCodePrintLabelPurchase203Product(ByVal RecNm As String, ByVal Pno1 As String, ByVal batchName As String, pQty As Int32)
        ' A failing statement is skipped and the next one runs, so a field read that throws leaves
        ' its variable holding the previous product's value.
        On Error Resume Next
        Dim Pno1Rs As New ADODB.Recordset
        Dim StockRs As New ADODB.Recordset
        Dim TotatLines As Integer = 0
        Dim TotatColumn As Integer = 0
        Dim LegendPrintLine As Integer = 4, nameprintcol As Integer = 5
        Dim barcodeprintColumn As Integer = 6
        ' MrpPrintColumn is a width, not a template line: each rate is right-aligned with RSet to
        ' 8 characters before printing.
        Dim MrpPrintColumn As Integer = 8, RatePrintstr As String
        Dim salerateprintColumn As Integer = 7, traderateprintColumn As Integer = 9
        Dim WSNORow As Integer = 10, wGetupLine As Integer = 11
        ' Bar keeps the template as read from the file. Bar1 is the per-product copy that receives
        ' the substitutions. Both start at index 1.
        Dim Bar(100), Bar1(100)
        ' wExait is the pad width for the product code, 13 characters.
        Dim wExait As Integer = 13, wbarcodeLine As Integer, wGetUpRow As Integer
        Dim wExpDate As String, wbarcodeCol As Integer, PageLength As Integer = 25, WTaxRow As Integer
        Dim WRackRow As Integer, wQtyRow As Integer, wUnitRow As Integer, WPno
        Dim WProductGroup As Integer, wMfgRow As Integer, talineno As Integer, WBatch
        Dim wmrpRow As Integer, wSalerateRow As Integer, wtraderaterow As Integer, prcnt
        Dim wProductNameRow As Integer, wProductCodeRow As Integer, Wqty As Integer, wmrp As String
        Dim wPname As String, wmfg As String, wrate As String, srate, trate, wpcode, wndays
        Dim WQty1, WQty3, wline1, ltline, wtaxtype, wrack, wbarcode As String, TRt As Integer, wprodgrp As String
        Dim TStr As String, wProductPrintName As String, wGetUp As String, wnamecol As String
        Dim TaxRateStr As String, wCopies As Integer, wbarcodecopies As Integer
        Dim wgstr As Integer, ratestr As Integer, wmfgr As Integer, tradestr As Integer
        Dim TRowVal, TRwsno, TR1Cod As Integer, tlcod As Double, Taxtype As String
        Dim kc As String, mfgstr As String, WNopr1 As Integer, RetName As String, ss As Double, tt As Double
        Dim BranchAdd1 As String, BranchAdd2 As String, I As Integer, part1 As String, part2 As String
        Dim New_Mfg As String, TST1 As Double, StockQty As Double, WGSTSno As Double, WToBatch As String
        Dim WFromBatch As String, TotalBarCodeQty As Double, PrevBatch As String, NewSno As Double, Pno
        BarCodePrintLabelPurchase203Product = vbNullString
        Dim WPgroupCol As Int32, Wv As String
        Dim RackStr As String, RackName As String, WRackCol As Int32, CopyLine, WBatchCol, Wpr1 As Integer
        Dim StockMrp As String, StockSrate As String, StockTrate As String
        Dim WgroupName As String, ProType, CopyCol
        Dim criteria, PageLine, PageLines
        Dim PRateStr1 As String
        Dim tempRs As New ADODB.Recordset
        Dim Tempstockrs As New ADODB.Recordset
        Dim RetValue As Boolean
        ProType = ""
        CopyCol = 1
        ' ProType and CopyCol come from distributionpara. RecNm is doubled on single quotes so it
        ' stays one SQL literal.
        tempRs.Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        criteria = 0
        criteria = tempRs.RecordCount
        ' When no distributionpara row exists, ProType stays empty and CopyCol stays 1. This turns
        ' off every ProType-gated block below.
        If criteria > 0 Then
            ProType = tempRs.Fields.Item("recordname").Value
            CopyCol = tempRs.Fields.Item("MfgPrintStyle").Value
        End If

        Dim mYrs As New ADODB.Recordset
        Dim rs As New ADODB.Recordset

        ' mYrs holds most of the enable flags, template-line numbers and print sizes. rs reads the
        ' same distributionpara row as tempRs and supplies the extra fields.
        mYrs.Open("select * from distributionparameter where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        rs.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        ' Without a distributionparameter row nothing is printed. The jump goes straight to Exit
        ' Function.
        If mYrs.RecordCount <= 0 Then
            MsgBox("Printing Record Not Found", MsgBoxStyle.Information)
            GoTo skipbarcode
        End If

        ' Rows come back sorted by product name, so labels print in name order. The batch1, mrp1,
        ' salerate1 and traderate1 aliases take the stock values rather than the product ones.
        wpcode = "SELECT product.*,stock.batchno AS batch1, stock.mrp AS mrp1, stock.salerate as salerate1, stock.traderate as traderate1 FROM stock INNER JOIN product ON stock.pno1 = product.pno1 WHERE stock.batchno IN (" & batchName & ") and stock.pno1 IN (" & Pno1 & ") order by product.pname"
        Pno1Rs.Open(wpcode, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        ' With no matching stock rows the function returns before any file is opened.
        If Pno1Rs.RecordCount > 0 Then
            Pno1Rs.MoveFirst()
        Else : Exit Function
        End If

        ' One quantity is printed for every product row. It is also halved into NewSno further
        ' down.
        Wqty = pQty

        ' line1 of the layout holds the template file name, which is read relative to
        ' WAreaAppPath.
        wline1 = LTrim(RTrim(mYrs.Fields.Item("line1").Value))
        TotatLines = 1

        ' If TryOpenBarcodeTemplate returns False, the function stops before reading the template.
        If Not TryOpenBarcodeTemplate(RecNm, wline1) Then Exit Function

        ' Each trimmed template line goes into Bar from index 1 up. TotatLines ends one past the
        ' last line: a 6-line file fills Bar(1..6) and leaves TotatLines = 7.
        FileOpen(3, WAreaAppPath & wline1, OpenMode.Input)
        Do While Not EOF(3)
            TStr = LineInput(3)
            TotatColumn = 1
            Bar(TotatLines) = LTrim(RTrim(TStr))
            TotatLines = TotatLines + 1
        Loop
        ' If TryAssignUniqueBarcodePrintFile returns False, nothing is written. Otherwise the
        ' output goes to the file named by PFile.
        If Not TryAssignUniqueBarcodePrintFile() Then Exit Function
        FileOpen(1, WAreaAppPath & PFile, OpenMode.Output)

        If Pno1Rs.RecordCount > 0 Then Pno1Rs.MoveFirst()
        Do While Not Pno1Rs.EOF
            ' Bar1 is reset from the unmodified template for each product, so substitutions from
            ' the previous row do not carry over.
            For CopyLine = 1 To TotatLines - 1
                Bar1(CopyLine) = Bar(CopyLine)
            Next CopyLine
            Dim wmrp1, wsalerate1, wtraderate1
            wmrp1 = Pno1Rs.Fields.Item("mrp1").Value
            wsalerate1 = Pno1Rs.Fields.Item("salerate1").Value
            wtraderate1 = Pno1Rs.Fields.Item("traderate1").Value
            WPno = Pno1Rs.Fields.Item("pno1").Value
            wPname = RTrim(Pno1Rs.Fields.Item("pname").Value)
            wProductPrintName = RTrim(Pno1Rs.Fields.Item("ProductPrintName").Value)
            wGetUp = RTrim(Pno1Rs.Fields.Item("Getup").Value)
            wtaxtype = Pno1Rs.Fields.Item("SALETAX").Value
            ' TaxRateStr actually receives the product's Rack field. It is printed after RackName
            ' in the rack block.
            TaxRateStr = ""
            TaxRateStr = Pno1Rs.Fields.Item("Rack").Value
            Pno = Pno1Rs.Fields.Item("pno").Value
            wprodgrp = Pno1Rs.Fields.Item("groupname").Value
            ' ProType is the recordname read for this same RecNm, so this trimmed,
            ' case-insensitive match holds only when the distributionpara row was found.
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(ProType))) Then
                If CopyCol = 2 Then
                    wmfg = ""
                    ' With MfgPrintStyle 2 the product's own mfg field is used, and a null gives
                    ' an empty string. Any other style prints the layout's fixed line2 text.
                    If Not IsDBNull(Pno1Rs.Fields.Item("mfg").Value) Then wmfg = RTrim(Pno1Rs.Fields.Item("mfg").Value) Else wmfg = ""
                Else
                    wmfg = RTrim(mYrs.Fields.Item("line2").Value)
                End If
            Else
                wmfg = RTrim(mYrs.Fields.Item("line2").Value)
            End If

            WBatch = Pno1Rs.Fields.Item("batch1").Value

            ' Mytable328's barcodeactive value picks how the barcode text is built. Str puts a
            ' leading space before positive numbers, which is why each piece is LTrim'd.
            If mYrs.Fields.Item("sno").Value = True Then
                If Mytable328.Fields.Item("barcodeactive").Value = 1 Then
                    wbarcodeCol = mYrs.Fields.Item("snocol").Value
                    wbarcode = LTrim(Pno)
                ElseIf Mytable328.Fields.Item("barcodeactive").Value = 2 Then
                    wbarcodeCol = mYrs.Fields.Item("snocol").Value
                    ' For example, mrp1 = 120.5 and pno1 = 42 give "120.5 42". Style 3 instead
                    ' joins mrp and batch directly, then adds two spaces before pno1.
                    wbarcode = LTrim(Str(wmrp1)) & " " & LTrim(Str(WPno))
                ElseIf Mytable328.Fields.Item("barcodeactive").Value = 3 Then
                    wbarcodeCol = mYrs.Fields.Item("snocol").Value
                    wbarcode = LTrim(Str(wmrp1)) & LTrim(RTrim(WBatch)) & "  " & LTrim(Str(WPno))
                ElseIf Mytable328.Fields.Item("barcodeactive").Value = 5 Then
                    wbarcodeCol = mYrs.Fields.Item("snocol").Value
                    ' Styles 5, -5 and 6 give batch then pno. Styles 7 and -7 give pno then batch.
                    ' Any unlisted value falls back to pno alone, as style 1 does.
                    wbarcode = LTrim(RTrim(WBatch)) & " " & LTrim(RTrim(Pno))
                ElseIf Mytable328.Fields.Item("barcodeactive").Value = -5 Then
                    wbarcodeCol = mYrs.Fields.Item("snocol").Value
                    wbarcode = LTrim(RTrim(WBatch)) & " " & LTrim(RTrim(Pno))
                ElseIf Mytable328.Fields.Item("barcodeactive").Value = 6 Then
                    wbarcodeCol = mYrs.Fields.Item("snocol").Value
                    wbarcode = LTrim(RTrim(WBatch)) & " " & LTrim(RTrim(Pno))
                ElseIf Mytable328.Fields.Item("barcodeactive").Value = 7 Then
                    wbarcodeCol = mYrs.Fields.Item("snocol").Value
                    wbarcode = LTrim(RTrim(Pno)) & " " & LTrim(RTrim(WBatch))
                ElseIf Mytable328.Fields.Item("barcodeactive").Value = -7 Then
                    wbarcodeCol = mYrs.Fields.Item("snocol").Value
                    wbarcode = LTrim(RTrim(Pno)) & " " & LTrim(RTrim(WBatch))
                Else
                    wbarcodeCol = mYrs.Fields.Item("snocol").Value
                    wbarcode = LTrim(Pno)
                End If

                ' Every field is written the same way. The template line at the configured number
                ' is cut just after its first ";", then the value and "|}" are appended. For
                ' example, "X;old|}" with value 42 becomes "X;42|}". If there is no ";", Wpr1 ends
                ' at Len + 1, so the value is appended to the whole line.
                For TRt = 1 To TotatLines - 1
                    If TRt = wbarcodeCol Then
                        Wv = Bar(TRt)
                        For Wpr1 = 1 To Len(Wv)
                            If Mid(Wv, Wpr1, 1) = ";" Then GoTo F70
                        Next Wpr1
F70:
                        part1 = Left(Wv, Wpr1)
                        part2 = part1 & wbarcode & "|}"
                        Bar1(TRt) = part2
                        ' Each field fills two consecutive template lines. Bumping the loop
                        ' variable makes Next skip past the second line, so it is not matched
                        ' again.
                        TRt = TRt + 1
                        Wv = Bar(TRt)
                        For Wpr1 = 1 To Len(Wv)
                            If Mid(Wv, Wpr1, 1) = ";" Then GoTo F71
                        Next Wpr1
F71:
                        part1 = Left(Wv, Wpr1)
                        part2 = part1 & wbarcode & "|}"
                        Bar1(TRt) = part2
                    End If
                Next TRt
            End If
            ' The product name is cut to productprintsize characters and then passed through
            ' AlignCentre at that same size.
            If mYrs.Fields.Item("product").Value = True Then
                wProductNameRow = mYrs.Fields.Item("productcol").Value
                wPname = Mid(wPname, 1, mYrs.Fields.Item("productprintsize").Value)
                wPname = AlignCentre(wPname, mYrs.Fields.Item("productprintsize").Value)

                For TRt = 1 To TotatLines - 1
                    If TRt = wProductNameRow Then
                        Wv = Bar(TRt)
                        For Wpr1 = 1 To Len(Wv)
                            If Mid(Wv, Wpr1, 1) = ";" Then GoTo F2
                        Next Wpr1
F2:
                        part1 = Left(Wv, Wpr1)
                        part2 = part1 & wPname & "|}"
                        Bar1(TRt) = part2
                        TRt = TRt + 1
                        Wv = Bar(TRt)
                        For Wpr1 = 1 To Len(Wv)
                            If Mid(Wv, Wpr1, 1) = ";" Then GoTo F3
                        Next Wpr1
F3:
                        part1 = Left(Wv, Wpr1)
                        part2 = part1 & wPname & "|}"
                        Bar1(TRt) = part2
                    End If
                Next TRt
            End If

            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(ProType))) Then
                ' The print name is cut and centred only when Mytable328's productprintname flag
                ' is set. Otherwise it is printed at full length.
                If rs.Fields.Item("ProductPrintName").Value = True Then  'ProductPrintName
                    wnamecol = rs.Fields.Item("ProductPrintNameCol").Value
                    If Mytable328.Fields.Item("productprintname").Value = True Then
                        wProductPrintName = Mid(wProductPrintName, 1, Val(rs.Fields.Item("ProductPrintNamePrintSize").Value.ToString))
                        wProductPrintName = AlignCentre(wProductPrintName, Val(rs.Fields.Item("ProductPrintNamePrintSize").Value.ToString))
                    End If
                    For TRt = 1 To TotatLines - 1
                        If TRt = wnamecol Then
                            Wv = Bar(TRt)
                            For Wpr1 = 1 To Len(Wv)
                                If Mid(Wv, Wpr1, 1) = ";" Then GoTo F20
                            Next Wpr1
F20:
                            part1 = Left(Wv, Wpr1)
                            part2 = part1 & wProductPrintName & "|}"
                            Bar1(TRt) = part2
                            TRt = TRt + 1
                            Wv = Bar(TRt)
                            For Wpr1 = 1 To Len(Wv)
                                If Mid(Wv, Wpr1, 1) = ";" Then GoTo F21
                            Next Wpr1
F21:
                            part1 = Left(Wv, Wpr1)
                            part2 = part1 & wProductPrintName & "|}"
                            Bar1(TRt) = part2
                        End If
                    Next TRt
                End If
            End If
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(ProType))) Then
                ' The getup size is read through Val of the field text, so a non-numeric size
                ' gives 0 and Mid then returns an empty string.
                If rs.Fields.Item("Getup").Value = True Then 'Getup
                    wGetUpRow = rs.Fields.Item("GetupCol").Value
                    wGetUp = Mid(wGetUp, 1, Val(rs.Fields.Item("GetupSize").Value.ToString))
                    wGetUp = AlignCentre(wGetUp, Val(rs.Fields.Item("GetupSize").Value.ToString))

                    For TRt = 1 To TotatLines - 1
                        If TRt = wGetUpRow Then
                            Wv = Bar(TRt)
                            For Wpr1 = 1 To Len(Wv)
                                If Mid(Wv, Wpr1, 1) = ";" Then GoTo F30
                            Next Wpr1
F30:
                            part1 = Left(Wv, Wpr1)
                            part2 = part1 & wGetUp & "|}"
                            Bar1(TRt) = part2
                            TRt = TRt + 1
                            Wv = Bar(TRt)
                            For Wpr1 = 1 To Len(Wv)
                                If Mid(Wv, Wpr1, 1) = ";" Then GoTo F31
                            Next Wpr1
F31:
                            part1 = Left(Wv, Wpr1)
                            part2 = part1 & wGetUp & "|}"
                            Bar1(TRt) = part2
                        End If
                    Next TRt
                End If
            End If
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(ProType))) Then
                ' The enable flag and size for tax come from mYrs, but the template line comes
                ' from rs's TaxCol.
                If mYrs.Fields.Item("Printtaxtype").Value = True Then
                    WTaxRow = rs.Fields.Item("TaxCol").Value
                    wtaxtype = Mid(wtaxtype, 1, mYrs.Fields.Item("TaxPrintsize").Value)
                    For TRt = 1 To TotatLines - 1
                        If TRt = WTaxRow Then
                            Wv = Bar(TRt)
                            For Wpr1 = 1 To Len(Wv)
                                If Mid(Wv, Wpr1, 1) = ";" Then GoTo F40
                            Next Wpr1
F40:
                            part1 = Left(Wv, Wpr1)
                            part2 = part1 & wtaxtype & "|}"
                            Bar1(TRt) = part2
                            TRt = TRt + 1
                            Wv = Bar(TRt)
                            For Wpr1 = 1 To Len(Wv)
                                If Mid(Wv, Wpr1, 1) = ";" Then GoTo F41
                            Next Wpr1
F41:
                            part1 = Left(Wv, Wpr1)
                            part2 = part1 & wtaxtype & "|}"
                            Bar1(TRt) = part2
                        End If
                    Next TRt
                End If
            End If
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(ProType))) Then
                ' The rack line prints the layout's RackPrintName label followed directly by the
                ' product's Rack value, with no separator.
                If rs.Fields.Item("Rack").Value = True Then 'Rack
                    WRackCol = rs.Fields.Item("RackCol").Value
                    RackName = LTrim(RTrim(rs.Fields.Item("RackPrintName").Value))
                    For TRt = 1 To TotatLines - 1
                        If TRt = WRackCol Then
                            Wv = Bar(TRt)
                            For Wpr1 = 1 To Len(Wv)
                                If Mid(Wv, Wpr1, 1) = ";" Then GoTo F42
                            Next Wpr1
F42:
                            part1 = Left(Wv, Wpr1)
                            part2 = part1 & RackName + TaxRateStr & "|}"
                            Bar1(TRt) = part2
                            TRt = TRt + 1
                            Wv = Bar(TRt)
                            For Wpr1 = 1 To Len(Wv)
                                If Mid(Wv, Wpr1, 1) = ";" Then GoTo F43
                            Next Wpr1
F43:
                            part1 = Left(Wv, Wpr1)
                            part2 = part1 & RackName + TaxRateStr & "|}"
                            Bar1(TRt) = part2
                        End If
                    Next TRt
                End If
            End If
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(ProType))) Then
                ' Product group uses another line format. Everything up to and including the last
                ' comma is kept, and the value is appended in double quotes.
                If rs.Fields.Item("Prodgroup").Value = True Then 'Prodgroup
                    WPgroupCol = rs.Fields.Item("ProdgroupCol").Value
                    wprodgrp = Mid(wprodgrp, 1, rs.Fields.Item("ProdgroupPrintsize").Value)
                    For TRt = 1 To TotatLines - 1
                        If TRt = WPgroupCol Then
                            Wv = Bar(TRt)
                            ' Scanning backwards stops at the last comma. If there is none, Wpr1
                            ' ends at 0, Left returns an empty string, and the line becomes only
                            ' the quoted value.
                            For Wpr1 = Len(Wv) To 1 Step -1
                                If Mid(Wv, Wpr1, 1) = "," Then GoTo F44
                            Next Wpr1
F44:
                            part1 = Left(Wv, Len(Wv) - (Len(Wv) - Wpr1))
                            part2 = part1 & """" & wprodgrp & Chr(34)
                            Bar1(TRt) = part2
                            ' When page2 is set, the same quoted value is also written into the
                            ' next PageLines template lines, advancing TRt for each one.
                            If mYrs.Fields.Item("page2").Value = True Then
                                For PageLine = 1 To PageLines
                                    TRt = TRt + 1
                                    Wv = Bar(TRt)
                                    For Wpr1 = Len(Wv) To 1 Step -1
                                        If Mid(Wv, Wpr1, 1) = "," Then GoTo F4455
                                    Next Wpr1
F4455:
                                    part1 = Left(Wv, Len(Wv) - (Len(Wv) - Wpr1))
                                    part2 = part1 & """" & wprodgrp & Chr(34)
                                    Bar1(TRt) = part2

                                Next PageLine
                            End If

                        End If
                    Next TRt
                End If
            End If
            ' The batch number from stock is cut to batchprintsize. It is not centred.
            If mYrs.Fields.Item("batch").Value = True Then
                WBatchCol = mYrs.Fields.Item("batchcol").Value
                WBatch = Mid(WBatch, 1, mYrs.Fields.Item("batchprintsize").Value)
                For TRt = 1 To TotatLines - 1
                    If TRt = WBatchCol Then
                        Wv = Bar(TRt)
                        For Wpr1 = 1 To Len(Wv)
                            If Mid(Wv, Wpr1, 1) = ";" Then GoTo F4
                        Next Wpr1
F4:
                        part1 = Left(Wv, Wpr1)
                        part2 = part1 & WBatch & "|}"
                        Bar1(TRt) = part2
                        TRt = TRt + 1
                        Wv = Bar(TRt)
                        For Wpr1 = 1 To Len(Wv)
                            If Mid(Wv, Wpr1, 1) = ";" Then GoTo F5
                        Next Wpr1
F5:
                        part1 = Left(Wv, Wpr1)
                        part2 = part1 & WBatch & "|}"
                        Bar1(TRt) = part2
                    End If
                Next TRt
            End If

            ' wmfg was chosen earlier from either the product or the layout's line2. Here it is
            ' cut and centred to mfgprintsize. WRackRow is reused to hold mfgcol.
            If mYrs.Fields.Item("mfg").Value = True Then
                WRackRow = mYrs.Fields.Item("mfgcol").Value
                wmfg = Mid(wmfg, 1, mYrs.Fields.Item("mfgprintsize").Value)
                wmfg = AlignCentre(wmfg, mYrs.Fields.Item("mfgprintsize").Value)
                For TRt = 1 To TotatLines - 1
                    If TRt = WRackRow Then
                        Wv = Bar(TRt)
                        For Wpr1 = 1 To Len(Wv)
                            If Mid(Wv, Wpr1, 1) = ";" Then GoTo F6
                        Next Wpr1
F6:
                        part1 = Left(Wv, Wpr1)
                        part2 = part1 & wmfg & "|}"
                        Bar1(TRt) = part2
                        TRt = TRt + 1
                        Wv = Bar(TRt)
                        For Wpr1 = 1 To Len(Wv)
                            If Mid(Wv, Wpr1, 1) = ";" Then GoTo F7
                        Next Wpr1
F7:
                        part1 = Left(Wv, Wpr1)
                        part2 = part1 & wmfg & "|}"
                        Bar1(TRt) = part2
                    End If
                Next TRt

            End If


            ' The quantity is the same pQty for every row. LTrim/RTrim turn the integer into its
            ' plain digits.
            If mYrs.Fields.Item("qty").Value = True Then
                wQtyRow = mYrs.Fields.Item("qtycol").Value
                For TRt = 1 To TotatLines - 1
                    If TRt = wQtyRow Then
                        Wv = Bar(TRt)
                        For Wpr1 = 1 To Len(Wv)
                            If Mid(Wv, Wpr1, 1) = ";" Then GoTo F8
                        Next Wpr1
F8:
                        part1 = Left(Wv, Wpr1)
                        part2 = part1 & LTrim(RTrim(Wqty)) & "|}"
                        Bar1(TRt) = part2
                        TRt = TRt + 1
                        Wv = Bar(TRt)
                        For Wpr1 = 1 To Len(Wv)
                            If Mid(Wv, Wpr1, 1) = ";" Then GoTo F9
                        Next Wpr1
F9:
                        part1 = Left(Wv, Wpr1)
                        part2 = part1 & LTrim(RTrim(Wqty)) & "|}"
                        Bar1(TRt) = part2
                    End If
                Next TRt

            End If
            If mYrs.Fields.Item("mrp").Value = True Then
                wmrpRow = mYrs.Fields.Item("mrpcol").Value
                prcnt = mYrs.Fields.Item("mrpprint").Value
                ' VB6.Format with "#####.00" always prints two decimals, and RSet pads on the left
                ' to 8 characters. For example, 45 gives "45.00", which is padded to "   45.00".
                wmrp = RSet(VB6.Format(Val(wmrp1), "#####.00"), MrpPrintColumn)
                For TRt = 1 To TotatLines - 1
                    If TRt = wmrpRow Then
                        Wv = Bar(TRt)
                        For Wpr1 = 1 To Len(Wv)
                            If Mid(Wv, Wpr1, 1) = ";" Then GoTo F10
                        Next Wpr1
F10:
                        part1 = Left(Wv, Wpr1)
                        ' The mrpprint label is joined directly to the padded amount. The padding
                        ' spaces separate them.
                        part2 = part1 & prcnt + wmrp & "|}"
                        Bar1(TRt) = part2
                        TRt = TRt + 1
                        Wv = Bar(TRt)
                        For Wpr1 = 1 To Len(Wv)
                            If Mid(Wv, Wpr1, 1) = ";" Then GoTo F11
                        Next Wpr1
F11:
                        part1 = Left(Wv, Wpr1)
                        part2 = part1 & prcnt + wmrp & "|}"
                        Bar1(TRt) = part2
                    End If
                Next TRt
            End If
            If mYrs.Fields.Item("salerate").Value = True Then 'salerate
                wSalerateRow = mYrs.Fields.Item("saleratecol").Value
                srate = mYrs.Fields.Item("salerateprint").Value
                ' The sale rate reuses wmrp for its formatted amount. Here the label and amount
                ' are joined with an extra space.
                wmrp = RSet(VB6.Format(Val(wsalerate1), "#####.00"), MrpPrintColumn)
                For TRt = 1 To TotatLines - 1
                    If TRt = wSalerateRow Then
                        Wv = Bar(TRt)
                        For Wpr1 = 1 To Len(Wv)
                            If Mid(Wv, Wpr1, 1) = ";" Then GoTo F12
                        Next Wpr1
F12:
                        part1 = Left(Wv, Wpr1)
                        part2 = part1 & srate & " " & wmrp & "|}"
                        Bar1(TRt) = part2
                        TRt = TRt + 1
                        Wv = Bar(TRt)
                        For Wpr1 = 1 To Len(Wv)
                            If Mid(Wv, Wpr1, 1) = ";" Then GoTo F13
                        Next Wpr1
F13:
                        part1 = Left(Wv, Wpr1)
                        part2 = part1 & srate & " " & wmrp & "|}"
                        Bar1(TRt) = part2
                    End If
                Next TRt
            End If

            ' Trade rate uses the quoted format, as product group does. The text between the last
            ' comma and the end is replaced with "label amount" in double quotes.
            If mYrs.Fields.Item("traderate").Value = True Then
                wtraderaterow = mYrs.Fields.Item("traderatecol").Value
                trate = mYrs.Fields.Item("traderateprint").Value
                wmrp = RSet(VB6.Format(Val(wtraderate1), "#####.00"), MrpPrintColumn)
                For TRt = 1 To TotatLines - 1
                    If TRt = wtraderaterow Then
                        Wv = Bar(TRt)
                        For Wpr1 = Len(Wv) To 1 Step -1
                            If Mid(Wv, Wpr1, 1) = "," Then GoTo F14
                        Next Wpr1
F14:
                        part1 = Left(Wv, Len(Wv) - (Len(Wv) - Wpr1))
                        part2 = part1 & """" & trate & " " & wmrp & Chr(34)
                        Bar1(TRt) = part2
                        If mYrs.Fields.Item("page2").Value = True Then
                            For PageLine = 1 To PageLines
                                TRt = TRt + 1
                                Wv = Bar(TRt)
                                For Wpr1 = Len(Wv) To 1 Step -1
                                    If Mid(Wv, Wpr1, 1) = "," Then GoTo F1455
                                Next Wpr1
F1455:
                                part1 = Left(Wv, Len(Wv) - (Len(Wv) - Wpr1))
                                part2 = part1 & """" & trate & " " & wmrp & Chr(34)
                                Bar1(TRt) = part2
                            Next PageLine
                        End If
                    End If
                Next TRt
            End If

            If mYrs.Fields.Item("productcode").Value = True Then
                wProductCodeRow = mYrs.Fields.Item("productcodecol").Value
                wpcode = mYrs.Fields.Item("productcodeprintsize").Value
                ' The product code is pno zero-filled to 5 digits and then right-aligned to 13
                ' characters. For example, pno 42 becomes "00042" with 8 leading spaces.
                PRateStr1 = RSet(VB6.Format(Pno, "00000"), wExait)
                For TRt = 1 To TotatLines - 1
                    If TRt = wProductCodeRow Then
                        Wv = Bar(TRt)
                        For Wpr1 = 1 To Len(Wv)
                            If Mid(Wv, Wpr1, 1) = ";" Then GoTo F120
                        Next Wpr1
F120:
                        part1 = Left(Wv, Wpr1)
                        part2 = part1 & PRateStr1 & "|}"
                        Bar1(TRt) = part2
                        TRt = TRt + 1
                        Wv = Bar(TRt)
                        For Wpr1 = 1 To Len(Wv)
                            If Mid(Wv, Wpr1, 1) = ";" Then GoTo F130
                        Next Wpr1
F130:
                        part1 = Left(Wv, Wpr1)
                        part2 = part1 & PRateStr1 & "|}"
                        Bar1(TRt) = part2

                    End If
                Next TRt

            End If
            ' NewSno is half the quantity, rounded up: Wqty 7 gives Int(3.5) + 1 = 4, and Wqty 8
            ' gives 4.
            If Wqty Mod 2 = 0 Then
                NewSno = Int(Wqty / 2)
            Else
                NewSno = Int(Wqty / 2) + 1
            End If
            ' Only the second-last template line is changed, since the last line sits at
            ' TotatLines - 1. It is rebuilt from Bar, so any field already placed on that line in
            ' Bar1 is overwritten.
            For TRt = 1 To TotatLines - 2
                If TRt = TotatLines - 2 Then
                    Wv = Bar(TRt)
                    For Wpr1 = 1 To Len(Wv)
                        If Mid(Wv, Wpr1, 1) = ";" Then GoTo F120678
                    Next Wpr1
F120678:
                    ' The text is kept up to two characters past the first ";". The next five
                    ' characters are replaced by NewSno as 4 digits plus a comma, so the line
                    ' keeps its length: NewSno 4 inserts "0004,".
                    part2 = Left(Wv, Wpr1 + 2) & VB6.Format(NewSno, "0000") & "," & Mid(Wv, Wpr1 + 8)
                    Bar1(TRt) = part2
                End If
            Next TRt
            ' Every template line is written for each product, in order, so the output holds one
            ' full template per stock row.
            For TRt = 1 To TotatLines - 1
                Print(1, TAB(1), Bar1(TRt))
            Next TRt


            ' The rows were opened with a static cursor, so MoveNext walks the rows read at open
            ' time until EOF ends the loop.
            Pno1Rs.MoveNext()
        Loop

        ' A final carriage return ends the output. Both the template and output files are closed
        ' before the dialog is shown.
        Print(1, Chr(13))
        FileClose(3)
        FileClose(1)

        PrintDialog.ShowDialog()
' This label is reached only when no layout record is found. It skips all file work.
skipbarcode:
        Exit Function
    End Function


End Module
