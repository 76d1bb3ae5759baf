' Builds a label print file for the stock rows of the given products and batches, using a printer
' command template whose lines are filled in with product, batch, price and code values. Layout
' switches, the line that carries each value and the print widths come from the
' distributionparameter row for RecNm; extra fields (print name, getup, tax, rack, group) and the
' mfg source come from the distributionpara row. The template is read once into PrintToPrinter,
' and each stock row starts again from a fresh copy in PrintToPrinter1, so values never carry over
' from one product to the next. When a second label column is enabled (page2), each value is also
' written into the template line Page2Line lines further down, and the label quantity is divided
' by the labels per row. The filled template is written once per row to the file named by
' pms.PFile, and the print dialog form opens when the file is done.
Imports ADODB
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module PmsBarcode
    ''' <summary>
    ''' Pno1 and batchName go straight into SQL IN lists, so each must already be a comma-separated
    ''' list of SQL literals; pQty is the number of labels wanted for each product row. No value is
    ''' ever assigned to the function name, so callers get Nothing back.
    ''' </summary>
    Public Function BarCodePrintLabelPurchase306Product(ByVal RecNm As String, ByVal Pno1 As String, ByVal batchName As String, ByVal pQty As Integer)
        ' Any runtime error moves on to the next statement, so a failed database read or file call
        ' leaves the variables it was meant to set unchanged and the label is still written.
        On Error Resume Next
        ' These are declared As Object and late bound, so comparisons such as k = BarcodeColm and
        ' the Mod and Int arithmetic below are resolved at run time against whatever the recordset
        ' fields return.
        Dim DpRecName As Object, MfgPrintStyle As Object, DpCount As Object, StrSql As Object, MRP1 As Object, SaleRate1 As Object, TradeRate1 As Object, LabelQty As Object, TemplateFile As Object, LN As Object, j As Object
        Dim ProdPno1 As Object, Page2Pos As Object, Page2Line As Object, Pname As Object, Pno As Object, Grup As Object, MFG As Object, Batchno1 As Object, BarcodeColm As Object, BarcodeText As Object
        Dim k As Object, LineTmp As Object, SpacePos As Object, CodeSize As Object, NewLine As Object, ProductColm As Object, PrintNameColm As Object, GetupColm As Object, TaxColm As Object, RackColm As Object, RackPrnName As Object, GroupColm As Object, BatchColm As Object, MfgColm As Object, LineCnt As Object, PrintQty As Object
        Dim QtyColm As Object, MrpColm As Object, MrpCaption As Object, MfgDatColm As Object, MfgDateCaption As Object, MfgDateValue As Object, ExpDatColm As Object, ExpDateCaption As Object, ExpDateValue As Object, SaleRateColm As Object, SaleRateCaption As Object, TradeRateColm As Object, TradeRateCaption As Object, ProdCode As Object, ProdCodeColm As Object
        ' Width that rates are right-aligned to, e.g. an MRP of 45.5 formats to 45.50 and is
        ' padded to "   45.50".
        Dim RateLen As Integer = 8
        Dim PrnValue As String
        Dim CodeLen As Integer = 13
        Dim CodeValue As String
        ' Indices 1 to 100 hold template lines; PrintToPrinter keeps the unedited template while
        ' PrintToPrinter1 is the working copy for the current label.
        Dim PrintToPrinter(100) As Object, PrintToPrinter1(100) As Object
        Dim TemplateLine As String, PrintName As String, Getup As String, STax As String, Rck As String
        Dim RecSet As New ADODB.Recordset
        Dim MfgRs As New ADODB.Recordset

        ' Defaults used when distributionpara has no row for RecNm: an empty name, so the
        ' extra-field blocks are skipped unless RecNm is also blank, and style 1, so mfg text
        ' comes from line2.
        DpRecName = ""
        MfgPrintStyle = 1
        ' Single quotes in RecNm are doubled so the name stays inside its SQL string literal.
        MfgRs.Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        DpCount = 0
        DpCount = MfgRs.RecordCount
        If DpCount > 0 Then
            DpRecName = MfgRs.Fields("recordname").Value
            MfgPrintStyle = MfgRs.Fields("MfgPrintStyle").Value
        End If

        ' Leaves before any other query, template or output file is touched when no product list
        ' was given.
        If Pno1 = "" Then Exit Function

        Dim DistrPara As New ADODB.Recordset
        Dim DparaRs As New ADODB.Recordset
        ' DistrPara holds the main layout (which fields print, their template lines and widths,
        ' page2 settings); DparaRs is the distributionpara row that holds the extra fields'
        ' switches and lines.
        DistrPara.Open("select * from distributionparameter where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        DparaRs.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)

        ' Without a layout row nothing can be placed, so the user is told and no file is produced.
        If Not (DistrPara.RecordCount > 0) Then
            MsgBox("Printing Record Not Found", MsgBoxStyle.Information)
        Else
            ' Joins each stock row to its product, so one label block is produced per matching
            ' product and batch, ordered by product name; the stock columns are aliased so they do
            ' not clash with product columns of the same name.
            StrSql = "SELECT product.*,stock.batchno AS batch1, stock.mrp AS mrp1, stock.salerate as salerate1, stock.traderate as traderate1 FROM stock INNER JOIN product ON stock.pno1 = product.pno1 WHERE stock.batchno IN (" & batchName & ") and stock.pno1 IN (" & Pno1 & ") order by product.pname"
            RecSet.Open(StrSql, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            ' No matching stock rows ends the function silently, before the template or output
            ' file is opened.
            If RecSet.RecordCount > 0 Then
                RecSet.MoveFirst()
            Else
                Exit Function
            End If

            MRP1 = 0
            SaleRate1 = 0
            TradeRate1 = 0
            LabelQty = pQty
            ' line1 of the layout row holds the template file name, which is read from the
            ' WAreaAppPath folder.
            TemplateFile = LTrim(RTrim(DistrPara.Fields("line1").Value))
            LN = 1
            ' When TryOpenBarcodeTemplate returns False the function stops before the template is
            ' read.
            If Not TryOpenBarcodeTemplate(RecNm, TemplateFile) Then Exit Function
            FileOpen(3, Module1.WAreaAppPath + TemplateFile, OpenMode.Input)
            ' LN ends one past the last line read, so loops from 1 To LN - 1 cover exactly the
            ' template lines; a 3-line template leaves LN at 4.
            While Not EOF(3)
                TemplateLine = LineInput(3)
                PrintToPrinter(LN) = LTrim(RTrim(TemplateLine))
                LN = LN + 1
            End While

            ' When TryAssignUniqueBarcodePrintFile returns False the function stops before any
            ' output file is created.
            If Not TryAssignUniqueBarcodePrintFile() Then Exit Function
            FileOpen(1, Module1.WAreaAppPath & pms.PFile, OpenMode.Output)

            If RecSet.RecordCount > 0 Then RecSet.MoveFirst()
            While Not RecSet.EOF
                ' Restores the working copy from the unedited template so fields filled for the
                ' previous row do not remain.
                For j = 1 To LN - 1
                    PrintToPrinter1(j) = PrintToPrinter(j)
                Next

                MRP1 = 0
                SaleRate1 = 0
                TradeRate1 = 0
                ProdPno1 = RecSet.Fields("pno1").Value
                ' Page2Line is the distance in template lines from a field to its copy in the
                ' second label column; Page2Pos is used below as the number of extra labels per
                ' row.
                Page2Pos = DistrPara.Fields("page2pos").Value
                Page2Line = DistrPara.Fields("page2posline").Value
                Pname = RTrim(RecSet.Fields("pname").Value)
                PrintName = RTrim(RecSet.Fields("ProductPrintName").Value)
                Getup = RTrim(RecSet.Fields("Getup").Value)
                STax = RecSet.Fields("SALETAX").Value
                Rck = ""
                Rck = RecSet.Fields("Rack").Value
                Pno = RecSet.Fields("pno").Value
                Grup = RecSet.Fields("groupname").Value

                ' The record name is compared trimmed and ignoring case, so " abc " matches "ABC".
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(DpRecName))) Then
                    ' Style 2 prints the product's own mfg field (blank when it is null); any
                    ' other style, or no distributionpara row, prints the fixed text in line2 of
                    ' the layout row.
                    If MfgPrintStyle = 2 Then
                        MFG = ""
                        If Not IsDBNull(RecSet.Fields("mfg").Value) Then
                            MFG = RTrim(RecSet.Fields("mfg").Value)
                        Else
                            MFG = ""
                        End If
                    Else
                        MFG = RTrim(DistrPara.Fields("line2").Value)
                    End If
                Else
                    MFG = RTrim(DistrPara.Fields("line2").Value)
                End If

                Batchno1 = RTrim(RecSet.Fields("batch1").Value)
                MRP1 = RecSet.Fields("mrp1").Value
                SaleRate1 = RecSet.Fields("salerate1").Value
                TradeRate1 = RecSet.Fields("traderate1").Value

                ' The barcodeactive setting in pms.Mytable328 picks what goes into the barcode;
                ' modes not listed here, such as 4, fall back to the product number alone, the
                ' same as mode 1.
                If DistrPara.Fields("sno").Value = True Then
                    If pms.Mytable328.Fields("barcodeactive").Value = 1 Then
                        BarcodeColm = DistrPara.Fields("snocol").Value
                        BarcodeText = LTrim(Pno)
                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 2 Then
                        BarcodeColm = DistrPara.Fields("snocol").Value
                        ' Str puts a leading space before positive numbers, which LTrim removes;
                        ' an MRP of 45.5 and pno1 of 120 give "45.5 120".
                        BarcodeText = LTrim(Str(MRP1)) & " " & LTrim(Str(ProdPno1))
                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 3 Then
                        BarcodeColm = DistrPara.Fields("snocol").Value
                        ' No separator between MRP and batch, then two spaces before pno1; MRP
                        ' 45.5, batch B7 and pno1 120 give "45.5B7  120".
                        BarcodeText = LTrim(Str(MRP1)) & LTrim(RTrim(Batchno1)) & "  " & LTrim(Str(ProdPno1))
                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 5 Then
                        BarcodeColm = DistrPara.Fields("snocol").Value
                        ' Modes 5, -5 and 6 all give batch, a space, then the product number.
                        BarcodeText = LTrim(RTrim(Batchno1)) & " " & LTrim(RTrim(Pno))
                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = -5 Then
                        BarcodeColm = DistrPara.Fields("snocol").Value
                        BarcodeText = LTrim(RTrim(Batchno1)) & " " & LTrim(RTrim(Pno))
                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 6 Then
                        BarcodeColm = DistrPara.Fields("snocol").Value
                        BarcodeText = LTrim(RTrim(Batchno1)) & " " & LTrim(RTrim(Pno))
                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 7 Then
                        BarcodeColm = DistrPara.Fields("snocol").Value
                        ' Modes 7 and -7 reverse the order: product number, a space, then the
                        ' batch.
                        BarcodeText = LTrim(RTrim(Pno)) & " " & LTrim(RTrim(Batchno1))
                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = -7 Then
                        BarcodeColm = DistrPara.Fields("snocol").Value
                        BarcodeText = LTrim(RTrim(Pno)) & " " & LTrim(RTrim(Batchno1))
                    Else
                        BarcodeColm = DistrPara.Fields("snocol").Value
                        BarcodeText = LTrim(Pno)
                    End If

                    ' Each template line is taken to start with a command word followed by a
                    ' space; the text before the first space is kept and the quoted value replaces
                    ' the rest of the line.
                    For k = 1 To LN - 1
                        If k = BarcodeColm Then
                            LineTmp = PrintToPrinter(k)
                            SpacePos = InStr(1, LineTmp, " ")
                            ' Both branches cut the barcode text to its first 13 characters, so
                            ' the value of CodeSize does not change the output here.
                            If CodeSize >= 13 Then
                                NewLine = Left(LineTmp, SpacePos - 1) & " """ & Left(BarcodeText, 13) & """"
                            Else
                                NewLine = Left(LineTmp, SpacePos - 1) & " """ & Left(BarcodeText, 13) & """"
                            End If
                            PrintToPrinter1(k) = NewLine
                            If DistrPara.Fields("page2").Value = True Then
                                ' The second-column copy reuses SpacePos found on the first copy,
                                ' so both lines must have a command word of the same length.
                                LineTmp = PrintToPrinter(k + Page2Line)
                                If CodeSize >= 13 Then
                                    NewLine = Left(LineTmp, SpacePos - 1) & " """ & Left(BarcodeText, 13) & """"
                                Else
                                    NewLine = Left(LineTmp, SpacePos - 1) & " """ & Left(BarcodeText, 13) & """"
                                End If
                                PrintToPrinter1(k + Page2Line) = NewLine
                            End If
                        End If
                    Next
                End If

                If DistrPara.Fields("product").Value = True Then
                    ProductColm = DistrPara.Fields("productcol").Value
                    ' The name is cut to productprintsize characters and passed with that width to
                    ' Module2.AlignCentre before it is placed.
                    Pname = Module2.AlignCentre(Mid(Pname, 1, DistrPara.Fields("productprintsize").Value), DistrPara.Fields("productprintsize").Value)
                    For k = 1 To LN - 1
                        If k = ProductColm Then
                            LineTmp = PrintToPrinter(k)
                            SpacePos = InStr(1, LineTmp, " ")
                            NewLine = Left(LineTmp, SpacePos - 1) & " """ & Pname & Chr(34)
                            PrintToPrinter1(k) = NewLine
                            If DistrPara.Fields("page2").Value = True Then
                                LineTmp = PrintToPrinter(k + Page2Line)
                                NewLine = Left(LineTmp, SpacePos - 1) & " """ & Pname & Chr(34)
                                PrintToPrinter1(k + Page2Line) = NewLine
                            End If
                        End If
                    Next
                End If

                ' The print name, getup, tax, rack and group fields are only placed when RecNm
                ' matched the distributionpara record name.
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(DpRecName))) Then
                    If DparaRs.Fields("ProductPrintName").Value = True Then
                        PrintNameColm = DparaRs.Fields("ProductPrintNameCol").Value
                        ' The print name is cut and aligned only when the productprintname switch
                        ' in pms.Mytable328 is on; otherwise the full trimmed print name is
                        ' placed.
                        If pms.Mytable328.Fields("productprintname").Value = True Then
                            PrintName = Module2.AlignCentre(Mid(PrintName, 1, CInt(Val(DparaRs.Fields("ProductPrintNamePrintSize").Value.ToString()))), CInt(Val(DparaRs.Fields("ProductPrintNamePrintSize").Value.ToString())))
                        End If
                        For k = 1 To LN - 1
                            If k = PrintNameColm Then
                                LineTmp = PrintToPrinter(k)
                                SpacePos = InStr(1, LineTmp, " ")
                                NewLine = Left(LineTmp, SpacePos - 1) & " """ & PrintName & """"
                                PrintToPrinter1(k) = NewLine
                                If DistrPara.Fields("page2").Value = True Then
                                    LineTmp = PrintToPrinter(k + Page2Line)
                                    NewLine = Left(LineTmp, SpacePos - 1) & " """ & PrintName & """"
                                    PrintToPrinter1(k + Page2Line) = NewLine
                                End If
                            End If
                        Next
                    End If
                End If

                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(DpRecName))) Then
                    If DparaRs.Fields("Getup").Value = True Then
                        GetupColm = DparaRs.Fields("GetupCol").Value
                        ' Val then CInt turn the stored size into a number even when the field
                        ' holds text; a size of 10 cuts the getup to 10 characters.
                        Getup = Module2.AlignCentre(Mid(Getup, 1, CInt(Val(DparaRs.Fields("GetupSize").Value.ToString()))), CInt(Val(DparaRs.Fields("GetupSize").Value.ToString())))
                        For k = 1 To LN - 1
                            If k = GetupColm Then
                                LineTmp = PrintToPrinter(k)
                                SpacePos = InStr(1, LineTmp, " ")
                                NewLine = Left(LineTmp, SpacePos - 1) & " """ & Getup & """"
                                PrintToPrinter1(k) = NewLine
                                If DistrPara.Fields("page2").Value = True Then
                                    LineTmp = PrintToPrinter(k + Page2Line)
                                    NewLine = Left(LineTmp, SpacePos - 1) & " """ & Getup & """"
                                    PrintToPrinter1(k + Page2Line) = NewLine
                                End If
                            End If
                        Next
                    End If
                End If

                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(DpRecName))) Then
                    If DistrPara.Fields("Printtaxtype").Value = True Then
                        ' The tax line number comes from distributionpara while the on/off switch
                        ' and print width come from distributionparameter.
                        TaxColm = DparaRs.Fields("TaxCol").Value
                        STax = Mid(STax, 1, DistrPara.Fields("TaxPrintsize").Value)
                        For k = 1 To LN - 1
                            If k = TaxColm Then
                                LineTmp = PrintToPrinter(k)
                                SpacePos = InStr(1, LineTmp, " ")
                                NewLine = Left(LineTmp, SpacePos - 1) & " """ & STax & """"
                                PrintToPrinter1(k) = NewLine
                                If DistrPara.Fields("page2").Value = True Then
                                    LineTmp = PrintToPrinter(k + Page2Line)
                                    NewLine = Left(LineTmp, SpacePos - 1) & " """ & STax & """"
                                    PrintToPrinter1(k + Page2Line) = NewLine
                                End If
                            End If
                        Next
                    End If
                End If

                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(DpRecName))) Then
                    If DparaRs.Fields("Rack").Value = True Then
                        RackColm = DparaRs.Fields("RackCol").Value
                        ' The rack caption from the layout is placed directly before the product's
                        ' rack value, with no separator.
                        RackPrnName = LTrim(RTrim(DparaRs.Fields("RackPrintName").Value))
                        For k = 1 To LN - 1
                            If k = RackColm Then
                                LineTmp = PrintToPrinter(k)
                                SpacePos = InStr(1, LineTmp, " ")
                                NewLine = Left(LineTmp, SpacePos - 1) & " """ & (RackPrnName + Rck) & Chr(34)
                                PrintToPrinter1(k) = NewLine
                                If DistrPara.Fields("page2").Value = True Then
                                    LineTmp = PrintToPrinter(k + Page2Line)
                                    NewLine = Left(LineTmp, SpacePos - 1) & " """ & (RackPrnName + Rck) & Chr(34)
                                    PrintToPrinter1(k + Page2Line) = NewLine
                                End If
                            End If
                        Next
                    End If
                End If

                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(DpRecName))) Then
                    If DparaRs.Fields("Prodgroup").Value = True Then
                        GroupColm = DparaRs.Fields("ProdgroupCol").Value
                        ' The group name is cut to ProdgroupPrintsize characters without
                        ' alignment.
                        Grup = Mid(Grup, 1, DparaRs.Fields("ProdgroupPrintsize").Value)
                        For k = 1 To LN - 1
                            If k = GroupColm Then
                                LineTmp = PrintToPrinter(k)
                                SpacePos = InStr(1, LineTmp, " ")
                                NewLine = Left(LineTmp, SpacePos - 1) & " """ & Grup & Chr(34)
                                PrintToPrinter1(k) = NewLine
                                If DistrPara.Fields("page2").Value = True Then
                                    LineTmp = PrintToPrinter(k + Page2Line)
                                    NewLine = Left(LineTmp, SpacePos - 1) & " """ & Grup & Chr(34)
                                    PrintToPrinter1(k + Page2Line) = NewLine
                                End If
                            End If
                        Next
                    End If
                End If

                ' Batch is placed whether or not distributionpara matched; it is cut to
                ' batchprintsize characters.
                If DistrPara.Fields("batch").Value = True Then
                    BatchColm = DistrPara.Fields("batchcol").Value
                    Batchno1 = Mid(Batchno1, 1, DistrPara.Fields("batchprintsize").Value)
                    For k = 1 To LN - 1
                        If k = BatchColm Then
                            LineTmp = PrintToPrinter(k)
                            SpacePos = InStr(1, LineTmp, " ")
                            NewLine = Left(LineTmp, SpacePos - 1) & " """ & Batchno1 & Chr(34)
                            PrintToPrinter1(k) = NewLine
                            If DistrPara.Fields("page2").Value = True Then
                                LineTmp = PrintToPrinter(k + Page2Line)
                                NewLine = Left(LineTmp, SpacePos - 1) & " """ & Batchno1 & Chr(34)
                                PrintToPrinter1(k + Page2Line) = NewLine
                            End If
                        End If
                    Next
                End If

                ' The mfg line keeps its text up to the last comma rather than the first space, so
                ' the template command's numeric parameters stay in place and only the final
                ' quoted text changes.
                If DistrPara.Fields("mfg").Value = True Then
                    MfgColm = DistrPara.Fields("mfgcol").Value
                    MFG = Module2.AlignCentre(Mid(MFG, 1, DistrPara.Fields("mfgprintsize").Value), DistrPara.Fields("mfgprintsize").Value)
                    For k = 1 To LN - 1
                        If k = MfgColm Then
                            LineTmp = PrintToPrinter(k)
                            ' Scans backward for the last comma; if the line has none the loop
                            ' ends with SpacePos at 0 and the whole line becomes just the quoted
                            ' text.
                            For SpacePos = Len(LineTmp) To 1 Step -1
                                If Mid(LineTmp, SpacePos, 1) = "," Then Exit For
                            Next
                            ' Len(LineTmp) - (Len(LineTmp) - SpacePos) equals SpacePos, so the
                            ' comma itself is kept; a line ending in 10,20,"x" becomes 10,20,"
                            ' followed by the mfg text and a closing quote.
                            NewLine = Left(LineTmp, Len(LineTmp) - (Len(LineTmp) - SpacePos)) & """ " & MFG & Chr(34)
                            PrintToPrinter1(k) = NewLine
                            If DistrPara.Fields("page2").Value = True Then
                                ' k is advanced inside the outer For loop, so the following
                                ' Page2Pos lines each get the mfg text and the outer scan
                                ' continues after the last line changed.
                                For LineCnt = 1 To Page2Pos
                                    k = k + 1
                                    LineTmp = PrintToPrinter(k)
                                    For SpacePos = Len(LineTmp) To 1 Step -1
                                        If Mid(LineTmp, SpacePos, 1) = "," Then Exit For
                                    Next
                                    ' On these following lines the opening quote is not followed
                                    ' by a space, unlike the first line.
                                    NewLine = Left(LineTmp, Len(LineTmp) - (Len(LineTmp) - SpacePos)) & """" & MFG & Chr(34)
                                    PrintToPrinter1(k) = NewLine
                                Next
                            End If
                        End If
                    Next
                End If

                If DistrPara.Fields("page2").Value = True Then
                    ' With two labels per row each template print covers Page2Pos + 1 labels, so
                    ' the count is rounded up: 10 labels with Page2Pos 1 give 5 prints, 7 labels
                    ' give Int(3.5) + 1 = 4.
                    If LabelQty Mod (Page2Pos + 1) = 0 Then
                        PrintQty = Int(LabelQty / (Page2Pos + 1))
                    Else
                        PrintQty = Int(LabelQty / (Page2Pos + 1)) + 1
                    End If
                Else
                    PrintQty = LabelQty
                End If

                If DistrPara.Fields("qty").Value = True Then
                    QtyColm = DistrPara.Fields("qtycol").Value
                    For k = 1 To LN - 1
                        If k = QtyColm Then
                            LineTmp = PrintToPrinter(k)
                            If DistrPara.Fields("page2").Value = True Then
                                ' With page2 on, the first two characters of the template line are
                                ' kept and the rounded print count appended; otherwise the label
                                ' quantity follows the text before SpacePos.
                                NewLine = Left(LineTmp, 2) & LTrim(RTrim(PrintQty))
                            Else
                                NewLine = Left(LineTmp, SpacePos - 1) & LTrim(RTrim(LabelQty))
                            End If
                            PrintToPrinter1(k) = NewLine
                        End If
                    Next
                End If

                If DistrPara.Fields("mrp").Value = True Then
                    MrpColm = DistrPara.Fields("mrpcol").Value
                    MrpCaption = LTrim(RTrim(DistrPara.Fields("mrpprint").Value))
                    ' "#####.00" always gives two decimals, and RSet right-aligns the result
                    ' within RateLen characters so prices line up.
                    PrnValue = RSet(VB6.Format(MRP1, "#####.00"), RateLen)
                    For k = 1 To LN - 1
                        If k = MrpColm Then
                            LineTmp = PrintToPrinter(k)
                            SpacePos = InStr(1, LineTmp, " ")
                            ' The MRP caption is followed directly by the padded value, with no
                            ' extra space, unlike the sale and trade rates.
                            NewLine = Left(LineTmp, SpacePos - 1) & " """ & MrpCaption & PrnValue & Chr(34)
                            PrintToPrinter1(k) = NewLine
                            If DistrPara.Fields("page2").Value = True Then
                                LineTmp = PrintToPrinter(k + Page2Line)
                                NewLine = Left(LineTmp, SpacePos - 1) & " """ & MrpCaption & PrnValue & Chr(34)
                                PrintToPrinter1(k + Page2Line) = NewLine
                            End If
                        End If
                    Next
                End If

                ' The date lines place the caption from the layout followed by the text held in
                ' MfgDateValue or ExpDateValue.
                If DistrPara.Fields("mfgdate").Value = True Then
                    MfgDatColm = DistrPara.Fields("mfgdatecol").Value
                    MfgDateCaption = LTrim(RTrim(DistrPara.Fields("mfgdateprint").Value))
                    PrnValue = MfgDateValue
                    For k = 1 To LN - 1
                        If k = MfgDatColm Then
                            LineTmp = PrintToPrinter(k)
                            SpacePos = InStr(1, LineTmp, " ")
                            NewLine = Left(LineTmp, SpacePos - 1) & " """ & MfgDateCaption & PrnValue & Chr(34)
                            PrintToPrinter1(k) = NewLine
                            If DistrPara.Fields("page2").Value = True Then
                                LineTmp = PrintToPrinter(k + Page2Line)
                                NewLine = Left(LineTmp, SpacePos - 1) & " """ & MfgDateCaption & PrnValue & Chr(34)
                                PrintToPrinter1(k + Page2Line) = NewLine
                            End If
                        End If
                    Next
                End If

                If DistrPara.Fields("expdate").Value = True Then
                    ExpDatColm = DistrPara.Fields("expdatecol").Value
                    ExpDateCaption = LTrim(RTrim(DistrPara.Fields("expdateprint").Value))
                    PrnValue = ExpDateValue
                    For k = 1 To LN - 1
                        If k = ExpDatColm Then
                            LineTmp = PrintToPrinter(k)
                            SpacePos = InStr(1, LineTmp, " ")
                            NewLine = Left(LineTmp, SpacePos - 1) & " """ & ExpDateCaption & PrnValue & Chr(34)
                            PrintToPrinter1(k) = NewLine
                            If DistrPara.Fields("page2").Value = True Then
                                LineTmp = PrintToPrinter(k + Page2Line)
                                NewLine = Left(LineTmp, SpacePos - 1) & " """ & ExpDateCaption & PrnValue & Chr(34)
                                PrintToPrinter1(k + Page2Line) = NewLine
                            End If
                        End If
                    Next
                End If

                If DistrPara.Fields("salerate").Value = True Then
                    SaleRateColm = DistrPara.Fields("saleratecol").Value
                    SaleRateCaption = DistrPara.Fields("salerateprint").Value
                    ' Val turns the stock rate into a number before formatting, so a null or
                    ' non-numeric rate prints as 0.00 padded to 8 characters.
                    PrnValue = RSet(VB6.Format(Val(SaleRate1), "#####.00"), RateLen)
                    For k = 1 To LN - 1
                        If k = SaleRateColm Then
                            LineTmp = PrintToPrinter(k)
                            SpacePos = InStr(1, LineTmp, " ")
                            NewLine = Left(LineTmp, SpacePos - 1) & " """ & SaleRateCaption & " " & PrnValue & Chr(34)
                            PrintToPrinter1(k) = NewLine
                            If DistrPara.Fields("page2").Value = True Then
                                LineTmp = PrintToPrinter(k + Page2Line)
                                NewLine = Left(LineTmp, SpacePos - 1) & " """ & SaleRateCaption & " " & PrnValue & Chr(34)
                                PrintToPrinter1(k + Page2Line) = NewLine
                            End If
                        End If
                    Next
                End If

                If DistrPara.Fields("traderate").Value = True Then
                    TradeRateColm = DistrPara.Fields("traderatecol").Value
                    TradeRateCaption = DistrPara.Fields("traderateprint").Value
                    PrnValue = RSet(VB6.Format(Val(TradeRate1), "#####.00"), RateLen)
                    For k = 1 To LN - 1
                        If k = TradeRateColm Then
                            LineTmp = PrintToPrinter(k)
                            SpacePos = InStr(1, LineTmp, " ")
                            NewLine = Left(LineTmp, SpacePos - 1) & " """ & TradeRateCaption & " " & PrnValue & Chr(34)
                            PrintToPrinter1(k) = NewLine
                            If DistrPara.Fields("page2").Value = True Then
                                ' Each pass writes the trade rate to the same line, Page2Line
                                ' lines below the first copy.
                                For LineCnt = 1 To Page2Pos
                                    LineTmp = PrintToPrinter(k + Page2Line)
                                    NewLine = Left(LineTmp, SpacePos - 1) & " """ & TradeRateCaption & " " & PrnValue & Chr(34)
                                    PrintToPrinter1(k + Page2Line) = NewLine
                                Next
                            End If
                        End If
                    Next
                End If

                ' CodeSize set here is read again by the barcode block of the next stock row.
                ProdCode = ""
                If DistrPara.Fields("productcode").Value = True Then
                    ProdCodeColm = DistrPara.Fields("productcodecol").Value
                    CodeSize = DistrPara.Fields("productcodeprintsize").Value
                    ' A print size of 13 or 8 pads the product number with leading zeros to five
                    ' digits and right-aligns it in that width; a numeric Pno of 42 becomes 00042
                    ' preceded by 8 spaces for size 13, or 3 spaces for size 8.
                    If CodeSize = 13 Then
                        CodeValue = RSet(VB6.Format(Pno, "00000"), CodeLen)
                    ElseIf CodeSize = 8 Then
                        PrnValue = RSet(VB6.Format(Pno, "00000"), RateLen)
                    Else
                        ' Any other size places the product number as stored, without padding.
                        ProdCode = Pno
                    End If
                    For k = 1 To LN - 1
                        If k = ProdCodeColm Then
                            LineTmp = PrintToPrinter(k)
                            SpacePos = InStr(1, LineTmp, " ")
                            If CodeSize = 13 Then
                                NewLine = Left(LineTmp, SpacePos - 1) & " """ & CodeValue & """"
                            ElseIf CodeSize = 8 Then
                                NewLine = Left(LineTmp, SpacePos - 1) & " """ & PrnValue & """"
                            Else
                                NewLine = Left(LineTmp, SpacePos - 1) & " """ & ProdCode & Chr(34)
                            End If
                            PrintToPrinter1(k) = NewLine
                            If DistrPara.Fields("page2").Value = True Then
                                LineTmp = PrintToPrinter(k + Page2Line)
                                If CodeSize = 13 Then
                                    NewLine = Left(LineTmp, SpacePos - 1) & " """ & CodeValue & """"
                                ElseIf CodeSize = 8 Then
                                    NewLine = Left(LineTmp, SpacePos - 1) & " """ & PrnValue & """"
                                Else
                                    NewLine = Left(LineTmp, SpacePos - 1) & " """ & ProdCode & Chr(34)
                                End If
                                PrintToPrinter1(k + Page2Line) = NewLine
                            End If
                        End If
                    Next
                End If

                ' The whole filled template is written once per stock row, so the output holds one
                ' complete label command block per product and batch.
                For k = 1 To LN - 1
                    Print(1, TAB(1), PrintToPrinter1(k))
                Next
                RecSet.MoveNext()
            End While
            ' A closing carriage return ends the file before both the template and output files
            ' are closed.
            Print(1, Chr(13))
            FileClose(3)
            FileClose(1)
            ' The print dialog form is shown only after the output file is closed, so it works
            ' from a complete file.
            My.Forms.PrintDialog.ShowDialog()
        End If
    End Function
End Module
