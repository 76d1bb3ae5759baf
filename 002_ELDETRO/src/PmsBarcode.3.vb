' Builds a label print file for purchase or transfer-in documents by filling a text template with
' item values, then opens the print dialog. BarCodePrintLabelPurchase4444 reads two layout records
' named by the caller and checks the document and item filters through BuildSqlInList. It then
' loads the template lines and, for each detail row, copies the template and overwrites the
' configured lines with barcode, code, name, batch, manufacturer, rate and quantity text before
' writing it out. Nearly every substitution keeps a template line up to its last comma and appends
' the value, so the template supplies everything before the value. The template is read and closed
' before the output file is opened, and the output is closed before its existence is checked and
' the dialog shown.
Imports pmsCommonNet4v2.ReportConstant
Imports pmsCommonNet4v2.pmsv2
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module PmsBarcode
    ''' <summary>
    ''' Takes the layout record name, a comma-separated list of document serial numbers and an
    ''' optional comma-separated pno1 filter. P_Type "1" selects the purchase tables and any other
    ''' value the transfer-in tables, and a non-zero R_Qty replaces every row's quantity. It ends
    ''' with no output when the layout row is missing, either list fails to parse, no header
    ''' matches, the template is blank or absent, or TryAssignUniqueBarcodePrintFile returns False.
    ''' No value is assigned to the function result.
    ''' </summary>
    Public Function BarCodePrintLabelPurchase4444(RecNm As String, P_Sno As String, ByVal Pno1 As String, P_Type As String, R_Qty As Integer)
        ' With On Error Resume Next, a statement that raises a runtime error is skipped and
        ' execution continues with the next statement. A variable whose assignment failed keeps
        ' the value it held before.
        On Error Resume Next
        ' Variables declared without As are Object, so their comparisons, arithmetic and string
        ' joins are resolved by late-bound conversion at run time.
        Dim MfgRecordName
        Dim MfgPrintStyle
        Dim MfgCount
        Dim HeadTable
        Dim DetailTable
        Dim TemplateFile
        Dim LineCount
        Dim ReadFlag
        Dim CurSno
        Dim N
        Dim Page2Pos
        Dim Page2PosLine
        Dim Pno
        Dim PName
        Dim PrdPno
        Dim MfgText
        Dim BatchNo
        Dim Qty
        Dim Mrp
        Dim SaleRate
        Dim SnoCol
        Dim BarCodeStr
        Dim J
        Dim CurLNo
        Dim CurLPrntStr
        Dim Pos
        Dim NewString
        Dim K
        Dim ProductCol
        Dim ProductNameCol
        Dim GetupCol
        Dim TaxCol
        Dim RackCol
        Dim RackPrintName
        Dim BatchCol
        Dim MfgCol
        Dim PrintQty
        Dim QtyCol
        Dim SaleRateCol
        Dim SaleRatePrint
        Dim MrpCol
        Dim MrpPrint
        Dim PCodeCol
        Dim PCodeSize
        Dim CounterLine As Integer = 25
        ' Len4 to Len18 are the field widths given to RSet, and each CodeN holds the zero-padded
        ' product code of that width. Code8 is also reused for the formatted sale rate and MRP.
        Dim Code4 As String
        Dim Len4 As Integer = 4
        Dim Code5 As String
        Dim Len5 As Integer = 5
        Dim Code6 As String
        Dim Len6 As Integer = 6
        Dim Code7 As String
        Dim Len7 As Integer = 7
        Dim Code8 As String
        Dim Len8 As Integer = 8
        Dim Code9 As String
        Dim Len9 As Integer = 9
        Dim Code10 As String
        Dim Len10 As Integer = 10
        Dim Code11 As String
        Dim Len11 As Integer = 11
        Dim Code13 As String
        Dim Len13 As Integer = 13
        Dim Code12 As String
        Dim Len12 As Integer = 12
        Dim Code14 As String
        Dim Len14 As Integer = 14
        Dim Code15 As String
        Dim Len15 As Integer = 15
        Dim Code16 As String
        Dim Len16 As Integer = 16
        Dim Code17 As String
        Dim Len17 As Integer = 17
        Dim Code18 As String
        Dim Len18 As Integer = 18
        ' TxtField keeps the trimmed template lines at indices 1 to LineCount - 1 and is not
        ' changed after loading. TxtUniField is refilled from it for every detail row and receives
        ' the substituted lines that are printed. Index 0 is unused, and each array has slots up
        ' to index 100.
        Dim TxtField(100) As Object
        Dim TxtUniField(100) As Object
        Dim InputLine As String
        Dim CurProductPrintName As String
        Dim GetupText As String
        Dim TaxText As String
        Dim RackText As String
        Dim objProd As String = String.Empty
        ' RsSales holds the header rows. RsComp is reopened for each header and holds that
        ' header's detail rows joined to product.
        Dim RsSales As New ADODB.Recordset
        Dim RsComp As New ADODB.Recordset
        Dim NumberParam(0 To 20) As Integer
        Dim StrParam(0 To 20) As String
        Dim RsSch As New ADODB.Recordset
        Dim rsbarprint As New ADODB.Recordset
        Dim RsBarprint1 As New ADODB.Recordset
        ' rsbarprint reads the layout from distributionparameter: the template file name in line1,
        ' the manufacturer text in line2, the on/off flags such as sno, product, batch, mfg, qty,
        ' salerate, mrp, productcode and page2, and the line number and print size for each.
        ' Apostrophes in the record name are doubled so the name stays inside the SQL literal. A
        ' static cursor makes RecordCount report the real row count.
        rsbarprint.Open("select * from distributionparameter where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        ' RsBarprint1 reads the extra settings from distributionpara: the product code style and
        ' the ProductPrintName, Getup, Rack and TaxCol settings. Most of these are applied only
        ' when RecNm matches the record name found there.
        RsBarprint1.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        Dim RsMfg As ADODB.Recordset
        Dim TemplatePath As String
        Dim ProductCodeStyle As Integer
        ' Without a layout row the user is told and nothing else happens.
        If Not (rsbarprint.RecordCount > 0) Then
            MsgBox("Printing Record Not Found", MsgBoxStyle.Information)
        Else
            ' MfgRecordName and MfgPrintStyle default to an empty name and style 1, and the
            ' distributionpara query below replaces them when a row exists. Later sections compare
            ' RecNm with MfgRecordName, trimmed and case-insensitive, to decide whether the
            ' distributionpara settings apply.
            RsMfg = New ADODB.Recordset
            MfgRecordName = ""
            MfgPrintStyle = 1
            RsMfg.Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            MfgCount = 0
            MfgCount = RsMfg.RecordCount
            If MfgCount > 0 Then
                MfgRecordName = RsMfg.Fields("recordname").Value
                MfgPrintStyle = RsMfg.Fields("MfgPrintStyle").Value
            End If
            ' Both table pairs are read through the same column names: sno on the header, and
            ' pno1, batchno, qtybilled, qtyfree, qtyrepl, mrp, salerate and MfgBy on the detail.
            If P_Type = "1" Then
                HeadTable = "Purchase"
                DetailTable = "purchasedetail"
            Else
                HeadTable = "TransferIn"
                DetailTable = "transferindetail"
            End If
            ' A blank list, an unmatched quote or a non-numeric unquoted entry gives Nothing, and
            ' the function then ends silently with nothing printed. Example: "5, 7" becomes "5,7".
            Dim SnoList As String = BuildSqlInList(P_Sno)
            If SnoList Is Nothing Then
                Exit Function
            End If
            Dim Pno1List As String = ""
            ' An empty Pno1 means every detail row of each document. Otherwise it must parse as
            ' well, or the function ends the same way.
            If Pno1 <> "" Then
                Pno1List = BuildSqlInList(Pno1)
                If Pno1List Is Nothing Then
                    Exit Function
                End If
            End If
            ' Headers are read in ascending numeric order of sno, so labels come out in document
            ' order whatever order P_Sno used. When no header matches, the function ends before
            ' the template is touched.
            RsSales.Open("select  " & HeadTable & ".* from " & HeadTable & " where sno in (" & SnoList & ") order by val(sno)", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            If RsSales.RecordCount > 0 Then
                RsSales.MoveFirst()
            Else
                Exit Function
            End If
            ' The template file name is stored in field line1 of the layout, with surrounding
            ' spaces removed.
            TemplateFile = LTrim(RTrim(rsbarprint.Fields("line1").Value))
            ' A blank name and a missing file both go to ShowBarcodeTemplateConfiguration with a
            ' message and produce no output.
            If TemplateFile = "" Then
                ShowBarcodeTemplateConfiguration(RecNm, "Barcode template file is not configured.")
            Else
                ' The path is built by plain concatenation, so WAreaAppPath must already end with
                ' a path separator for the file to be found.
                TemplatePath = Module1.WAreaAppPath + TemplateFile
                If Not System.IO.File.Exists(TemplatePath) Then
                    ShowBarcodeTemplateConfiguration(RecNm, "Barcode template file '" & TemplateFile & "' was not found.")
                Else
                    ' Template lines are stored from index 1, so after the loop LineCount is one
                    ' more than the number of lines read. This is why every later loop runs from 1
                    ' to LineCount - 1.
                    LineCount = 1
                    ' File number 3 is used for reading, kept apart from number 1, which is used
                    ' for output.
                    FileOpen(3, TemplatePath, OpenMode.Input)
                    ' An empty template file leaves LineCount at 1, so every later line loop runs
                    ' zero times and each detail row writes nothing.
                    Do While Not EOF(3)
                        InputLine = LineInput(3)
                        ' If LineInput returns Nothing, reading stops with a message and keeps the
                        ' lines already read.
                        If IsNothing(InputLine) Then
                            MsgBox("NEW.CMD IS MISSING !!!", MsgBoxStyle.Information)
                            Exit Do
                        End If
                        ReadFlag = 1
                        ' Each line is stored with leading and trailing spaces removed, so
                        ' template indentation never reaches the output.
                        TxtField(LineCount) = LTrim(RTrim(InputLine))
                        LineCount = LineCount + 1
                    Loop
                    ' The template file is closed before the output file is prepared, and TxtField
                    ' is the only copy used from here on.
                    FileClose(3)
                    ' The output file is opened only when TryAssignUniqueBarcodePrintFile returns
                    ' True. Otherwise the function ends with the template already read and closed.
                    If Not TryAssignUniqueBarcodePrintFile() Then
                        Exit Function
                    End If
                    ' Output mode creates or empties the file at WAreaAppPath plus pms.PFile, and
                    ' every label of every document goes into this one file.
                    FileOpen(1, Module1.WAreaAppPath & pms.PFile, OpenMode.Output)
                    If RsSales.RecordCount > 0 Then
                        RsSales.MoveFirst()
                    End If
                    ' Module3.TearOff is called once, after the output file is open and before any
                    ' label line is written.
                    Module3.TearOff()
                    ' ProductCodeStyle starts at 1 and is read again from distributionpara for
                    ' every detail row.
                    ProductCodeStyle = 1
                    ' The outer loop walks the headers and the inner loop walks each header's
                    ' detail rows, and one filled template is written per detail row.
                    Do While Not RsSales.EOF
                        CurSno = RsSales.Fields("sno").Value
                        objProd = ""
                        ' RsComp is reused for every header, so a recordset still open (State 1)
                        ' is closed before the next query opens it.
                        If RsComp.State = 1 Then
                            RsComp.Close()
                        End If
                        ' The detail query left-joins product on pno1, so a detail row with no
                        ' matching product still appears, with null product columns. The header's
                        ' sno has its leading spaces trimmed and its apostrophes doubled. With a
                        ' Pno1 filter, only rows whose pno1 is in the parsed list are kept.
                        If Pno1 = "" Then
                            objProd = "select " & DetailTable & ".*,product.ProductPrintName  As ProductPrintName,product.groupname As groupname,product.pname,product.pno as prdpno,product.mfg,product.Getup,product.Saletax,product.Rack from " & DetailTable & " left join product on " & DetailTable & ".pno1=product.pno1 where sno = '" & Replace(LTrim(CurSno), "'", "''") & "'"
                        Else
                            objProd = "select " & DetailTable & ".*,product.ProductPrintName  As ProductPrintName,product.groupname As groupname,product.pname,product.pno as prdpno,product.mfg,product.Getup,product.Saletax,product.Rack from " & DetailTable & " left join product on " & DetailTable & ".pno1=product.pno1 where sno = '" & Replace(LTrim(CurSno), "'", "''") & "' AND " & DetailTable & ".pno1 in (" & Pno1List & ")"
                        End If
                        RsComp.Open(objProd, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                        ' With no rows the recordset is already at EOF, so the inner loop is
                        ' skipped and that header adds no labels.
                        If RsComp.RecordCount > 0 Then
                            RsComp.MoveFirst()
                        End If
                        Do While Not RsComp.EOF
                            ' Each detail row starts from a fresh copy of the template, so values
                            ' written for the previous row never carry over. Every substitution
                            ' reads from TxtField, so when two fields are set on the same line
                            ' only the later one survives.
                            For N = 1 To LineCount - 1
                                TxtUniField(N) = TxtField(N)
                            Next
                            ' ProductCodeStyle falls back to 1 when distributionpara had no row
                            ' for the record name. Style 1 builds codes and barcodes from the
                            ' detail's pno1 (Pno), and any other style uses the product's pno
                            ' (PrdPno).
                            If RsBarprint1.EOF Then
                                ProductCodeStyle = 1
                            Else
                                ProductCodeStyle = RsBarprint1.Fields("productcodestyle").Value
                            End If
                            Page2Pos = rsbarprint.Fields("page2pos").Value
                            Page2PosLine = 1
                            Page2PosLine = rsbarprint.Fields("page2posline").Value
                            Pno = RsComp.Fields("pno1").Value
                            ' Trailing spaces are removed from the name, the product pno and the
                            ' batch before they are measured, cut or joined into the barcode.
                            PName = RTrim(RsComp.Fields("pname").Value)
                            PrdPno = RTrim(RsComp.Fields("prdpno").Value)
                            MfgText = RTrim(rsbarprint.Fields("mfgprint").Value)
                            BatchNo = RTrim(RsComp.Fields("batchno").Value)
                            ' The product print name, getup, tax and rack values are taken as
                            ' stored. They are cut to their print sizes only in the sections that
                            ' print them.
                            CurProductPrintName = RsComp.Fields("ProductPrintName").Value
                            GetupText = RsComp.Fields("Getup").Value
                            TaxText = RsComp.Fields("SALETAX").Value
                            RackText = ""
                            RackText = RsComp.Fields("Rack").Value
                            ' When RecNm names the distributionpara row, style 2 takes
                            ' product.mfg, style 3 takes the detail's MfgBy, and any other style
                            ' takes line2 of the layout. When the names differ, line2 is used. A
                            ' null product.mfg gives empty text.
                            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(MfgRecordName))) Then
                                If MfgPrintStyle = 2 Then
                                    MfgText = ""
                                    If Not IsDBNull(RsComp.Fields("mfg").Value) Then
                                        MfgText = RTrim(RsComp.Fields("mfg").Value)
                                    Else
                                        MfgText = ""
                                    End If
                                ElseIf MfgPrintStyle = 3 Then
                                    MfgText = ""
                                    If Not IsDBNull(RsComp.Fields("MfgBy").Value) Then
                                        MfgText = LTrim(RTrim(RsComp.Fields("MfgBy").Value))
                                    End If
                                    ' Style 3 falls back to product.mfg when MfgBy is null or
                                    ' blank. Example: MfgBy null and mfg "ABC  " give "ABC".
                                    If MfgText = "" Then
                                        If Not IsDBNull(RsComp.Fields("mfg").Value) Then
                                            MfgText = RTrim(RsComp.Fields("mfg").Value)
                                        Else
                                            MfgText = ""
                                        End If
                                    End If
                                Else
                                    MfgText = RTrim(rsbarprint.Fields("line2").Value)
                                End If
                            Else
                                MfgText = RTrim(rsbarprint.Fields("line2").Value)
                            End If
                            ' A non-zero R_Qty prints that quantity for every detail row. Zero
                            ' uses the row's billed plus free plus replacement quantity; for
                            ' example, 10 billed, 2 free and 0 replaced give 12.
                            If R_Qty <> 0 Then
                                Qty = Val(R_Qty)
                            Else
                                Qty = RsComp.Fields("qtybilled").Value + RsComp.Fields("qtyfree").Value + RsComp.Fields("qtyrepl").Value
                            End If
                            ' MRP and sale rate stay unformatted here. They are formatted to two
                            ' decimals only where they are printed, but the barcode uses Str of
                            ' the raw MRP.
                            Mrp = RsComp.Fields("mrp").Value
                            SaleRate = RsComp.Fields("salerate").Value
                            ' When the layout's sno flag is on, a barcode string is built and
                            ' written on line snocol. Its content depends on barcodeactive in
                            ' pms.Mytable328 and on the product code style.
                            If rsbarprint.Fields("sno").Value = True Then
                                ' Str puts a space before positive numbers, which LTrim removes.
                                ' Value 1 and unlisted values give pno1 alone. 2 gives MRP, a
                                ' space, then pno1, so MRP 25 and pno1 101 give "25 101". 3 gives
                                ' MRP and batch run together, two spaces, then pno1, such as "25B7
                                ' 101". 5, -5 and 6 give batch, a space, then the product pno. 7
                                ' and -7 give the product pno, a space, then batch. 8 gives the
                                ' product pno alone.
                                If ProductCodeStyle = 1 Then
                                    If pms.Mytable328.Fields("barcodeactive").Value = 1 Then
                                        SnoCol = rsbarprint.Fields("snocol").Value
                                        BarCodeStr = LTrim(Str(Pno))
                                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 2 Then
                                        SnoCol = rsbarprint.Fields("snocol").Value
                                        BarCodeStr = LTrim(Str(Mrp)) & " " & LTrim(Str(Pno))
                                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 3 Then
                                        SnoCol = rsbarprint.Fields("snocol").Value
                                        BarCodeStr = LTrim(Str(Mrp)) & LTrim(RTrim(BatchNo)) & "  " & LTrim(Str(Pno))
                                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 5 Then
                                        SnoCol = rsbarprint.Fields("snocol").Value
                                        BarCodeStr = LTrim(RTrim(BatchNo)) & " " & LTrim(RTrim(PrdPno))
                                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = -5 Then
                                        SnoCol = rsbarprint.Fields("snocol").Value
                                        BarCodeStr = LTrim(RTrim(BatchNo)) & " " & LTrim(RTrim(PrdPno))
                                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 6 Then
                                        SnoCol = rsbarprint.Fields("snocol").Value
                                        BarCodeStr = LTrim(RTrim(BatchNo)) & " " & LTrim(RTrim(PrdPno))
                                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 7 Then
                                        SnoCol = rsbarprint.Fields("snocol").Value
                                        BarCodeStr = LTrim(RTrim(PrdPno)) & " " & LTrim(RTrim(BatchNo))
                                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = -7 Then
                                        SnoCol = rsbarprint.Fields("snocol").Value
                                        BarCodeStr = LTrim(RTrim(PrdPno)) & " " & LTrim(RTrim(BatchNo))
                                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 8 Then
                                        SnoCol = rsbarprint.Fields("snocol").Value
                                        BarCodeStr = LTrim(RTrim(PrdPno))
                                    Else
                                        SnoCol = rsbarprint.Fields("snocol").Value
                                        BarCodeStr = LTrim(Str(Pno))
                                    End If
                                    ' The loop visits every template line but acts only on the one
                                    ' whose number equals SnoCol. A SnoCol outside 1 to LineCount
                                    ' - 1 writes nothing.
                                    For J = 1 To LineCount - 1
                                        CurLNo = J
                                        If J = SnoCol Then
                                            CurLPrntStr = TxtField(J)
                                            ' Scanning back from the end finds the last comma. The
                                            ' text up to and including it is kept and the value is
                                            ' appended. Example: "T 10,20,OLD" has its last comma
                                            ' at position 8, so with "ABC" it becomes "T
                                            ' 10,20,ABC". A line with no comma, or an empty line,
                                            ' leaves Pos at 0, so the line becomes the value
                                            ' alone.
                                            For Pos = Len(CurLPrntStr) To 1 Step -1
                                                If Mid(CurLPrntStr, Pos, 1) = "," Then
                                                    Exit For
                                                End If
                                            Next
                                            NewString = Mid(CurLPrntStr, 1, Pos) + BarCodeStr
                                            TxtUniField(J) = NewString
                                            ' With page2 on, the same replacement is repeated
                                            ' Page2Pos times. Each repeat reads its target line
                                            ' from the unmodified template.
                                            If rsbarprint.Fields("page2").Value = True Then
                                                For K = 1 To Page2Pos
                                                    ' CurLNo starts at the base line J and is advanced
                                                    ' before each repeat, so the first repeat lands
                                                    ' Page2PosLine lines below the base.
                                                    CurLNo = CurLNo + Page2PosLine
                                                    ' A repeat that falls beyond the last loaded line is
                                                    ' stored in TxtUniField but never printed, because
                                                    ' output stops at LineCount - 1.
                                                    CurLPrntStr = TxtField(CurLNo)
                                                    For Pos = Len(CurLPrntStr) To 1 Step -1
                                                        If Mid(CurLPrntStr, Pos, 1) = "," Then
                                                            Exit For
                                                        End If
                                                    Next
                                                    NewString = Mid(CurLPrntStr, 1, Pos) + BarCodeStr
                                                    TxtUniField(CurLNo) = NewString
                                                Next
                                            End If
                                        End If
                                    Next
                                Else
                                    ' For other code styles the product pno takes pno1's place. 2
                                    ' gives MRP, a space, then the product pno. 3 gives MRP and
                                    ' batch run together, two spaces, then the product pno. 1 and
                                    ' every other value, including the batch-based ones above,
                                    ' give the product pno alone.
                                    If pms.Mytable328.Fields("barcodeactive").Value = 1 Then
                                        SnoCol = rsbarprint.Fields("snocol").Value
                                        BarCodeStr = LTrim(PrdPno)
                                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 2 Then
                                        SnoCol = rsbarprint.Fields("snocol").Value
                                        BarCodeStr = LTrim(Str(Mrp)) & " " & LTrim(PrdPno)
                                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 3 Then
                                        SnoCol = rsbarprint.Fields("snocol").Value
                                        BarCodeStr = LTrim(Str(Mrp)) & LTrim(RTrim(BatchNo)) & "  " & LTrim(PrdPno)
                                    Else
                                        SnoCol = rsbarprint.Fields("snocol").Value
                                        BarCodeStr = LTrim(PrdPno)
                                    End If
                                    ' The line replacement and page2 repetition are the same as
                                    ' for style 1, and only the barcode text differs.
                                    For J = 1 To LineCount - 1
                                        CurLNo = J
                                        If J = SnoCol Then
                                            CurLPrntStr = TxtField(J)
                                            For Pos = Len(CurLPrntStr) To 1 Step -1
                                                If Mid(CurLPrntStr, Pos, 1) = "," Then
                                                    Exit For
                                                End If
                                            Next
                                            NewString = Mid(CurLPrntStr, 1, Pos) + BarCodeStr
                                            TxtUniField(J) = NewString
                                            If rsbarprint.Fields("page2").Value = True Then
                                                For K = 1 To Page2Pos
                                                    CurLNo = CurLNo + Page2PosLine
                                                    CurLPrntStr = TxtField(CurLNo)
                                                    For Pos = Len(CurLPrntStr) To 1 Step -1
                                                        If Mid(CurLPrntStr, Pos, 1) = "," Then
                                                            Exit For
                                                        End If
                                                    Next
                                                    NewString = Mid(CurLPrntStr, 1, Pos) + BarCodeStr
                                                    TxtUniField(CurLNo) = NewString
                                                Next
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                            ' The product name is cut to productprintsize characters before it
                            ' goes on productcol. Example: size 10 turns "PARACETAMOL 500" into
                            ' "PARACETAMO".
                            If rsbarprint.Fields("product").Value = True Then
                                ProductCol = rsbarprint.Fields("productcol").Value
                                PName = Mid(PName, 1, rsbarprint.Fields("productprintsize").Value)
                                For J = 1 To LineCount - 1
                                    CurLNo = J
                                    If J = ProductCol Then
                                        CurLPrntStr = TxtField(J)
                                        For Pos = Len(CurLPrntStr) To 1 Step -1
                                            If Mid(CurLPrntStr, Pos, 1) = "," Then
                                                Exit For
                                            End If
                                        Next
                                        NewString = Mid(CurLPrntStr, 1, Pos) + PName
                                        TxtUniField(J) = NewString
                                        If rsbarprint.Fields("page2").Value = True Then
                                            For K = 1 To Page2Pos
                                                CurLNo = CurLNo + Page2PosLine
                                                CurLPrntStr = TxtField(CurLNo)
                                                For Pos = Len(CurLPrntStr) To 1 Step -1
                                                    If Mid(CurLPrntStr, Pos, 1) = "," Then
                                                        Exit For
                                                    End If
                                                Next
                                                NewString = Mid(CurLPrntStr, 1, Pos) + PName
                                                TxtUniField(CurLNo) = NewString
                                            Next
                                        End If
                                    End If
                                Next
                            End If
                            ' ProductPrintName, Getup, tax and Rack are printed only when RecNm
                            ' matches the distributionpara record name found earlier, because
                            ' their line numbers come from that record.
                            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(MfgRecordName))) Then
                                If RsBarprint1.Fields("ProductPrintName").Value = True Then
                                    ProductNameCol = RsBarprint1.Fields("ProductPrintNameCol").Value
                                    ' The product print name is cut to ProductPrintNamePrintSize
                                    ' only when Mytable328's productprintname flag is on, and
                                    ' otherwise is printed at full length. The size goes through
                                    ' ToString and Val, so a null or blank size gives 0 and an
                                    ' empty name.
                                    If pms.Mytable328.Fields("productprintname").Value = True Then
                                        CurProductPrintName = Mid(CurProductPrintName, 1, CInt(Val(RsBarprint1.Fields("ProductPrintNamePrintSize").Value.ToString())))
                                    End If
                                    For J = 1 To LineCount - 1
                                        CurLNo = J
                                        If J = ProductNameCol Then
                                            CurLPrntStr = TxtField(J)
                                            For Pos = Len(CurLPrntStr) To 1 Step -1
                                                If Mid(CurLPrntStr, Pos, 1) = "," Then
                                                    Exit For
                                                End If
                                            Next
                                            NewString = Mid(CurLPrntStr, 1, Pos) & CurProductPrintName
                                            TxtUniField(J) = NewString
                                            If rsbarprint.Fields("page2").Value = True Then
                                                For K = 1 To Page2Pos
                                                    CurLNo = CurLNo + Page2PosLine
                                                    CurLPrntStr = TxtField(CurLNo)
                                                    For Pos = Len(CurLPrntStr) To 1 Step -1
                                                        If Mid(CurLPrntStr, Pos, 1) = "," Then
                                                            Exit For
                                                        End If
                                                    Next
                                                    NewString = Mid(CurLPrntStr, 1, Pos) & CurProductPrintName
                                                    TxtUniField(CurLNo) = NewString
                                                Next
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(MfgRecordName))) Then
                                If RsBarprint1.Fields("Getup").Value = True Then
                                    GetupCol = RsBarprint1.Fields("GetupCol").Value
                                    ' GetupSize is converted the same way, so a null or blank size
                                    ' gives 0 and an empty getup text.
                                    GetupText = Mid(GetupText, 1, CInt(Val(RsBarprint1.Fields("GetupSize").Value.ToString())))
                                    For J = 1 To LineCount - 1
                                        CurLNo = J
                                        If J = GetupCol Then
                                            CurLPrntStr = TxtField(J)
                                            For Pos = Len(CurLPrntStr) To 1 Step -1
                                                If Mid(CurLPrntStr, Pos, 1) = "," Then
                                                    Exit For
                                                End If
                                            Next
                                            NewString = Mid(CurLPrntStr, 1, Pos) & GetupText
                                            TxtUniField(J) = NewString
                                            If rsbarprint.Fields("page2").Value = True Then
                                                For K = 1 To Page2Pos
                                                    CurLNo = CurLNo + Page2PosLine
                                                    CurLPrntStr = TxtField(CurLNo)
                                                    For Pos = Len(CurLPrntStr) To 1 Step -1
                                                        If Mid(CurLPrntStr, Pos, 1) = "," Then
                                                            Exit For
                                                        End If
                                                    Next
                                                    NewString = Mid(CurLPrntStr, 1, Pos) & GetupText
                                                    TxtUniField(CurLNo) = NewString
                                                Next
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(MfgRecordName))) Then
                                ' Tax printing is switched by Printtaxtype and sized by
                                ' TaxPrintsize from distributionparameter, while its line number
                                ' TaxCol comes from distributionpara.
                                If rsbarprint.Fields("Printtaxtype").Value = True Then
                                    TaxCol = RsBarprint1.Fields("TaxCol").Value
                                    TaxText = Mid(TaxText, 1, rsbarprint.Fields("TaxPrintsize").Value)
                                    For J = 1 To LineCount - 1
                                        CurLNo = J
                                        If J = TaxCol Then
                                            CurLPrntStr = TxtField(J)
                                            For Pos = Len(CurLPrntStr) To 1 Step -1
                                                If Mid(CurLPrntStr, Pos, 1) = "," Then
                                                    Exit For
                                                End If
                                            Next
                                            NewString = Mid(CurLPrntStr, 1, Pos) & TaxText
                                            TxtUniField(J) = NewString
                                            If rsbarprint.Fields("page2").Value = True Then
                                                For K = 1 To Page2Pos
                                                    CurLNo = CurLNo + Page2PosLine
                                                    CurLPrntStr = TxtField(CurLNo)
                                                    For Pos = Len(CurLPrntStr) To 1 Step -1
                                                        If Mid(CurLPrntStr, Pos, 1) = "," Then
                                                            Exit For
                                                        End If
                                                    Next
                                                    NewString = Mid(CurLPrntStr, 1, Pos) & TaxText
                                                    TxtUniField(CurLNo) = NewString
                                                Next
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(MfgRecordName))) Then
                                If RsBarprint1.Fields("Rack").Value = True Then
                                    RackCol = RsBarprint1.Fields("RackCol").Value
                                    ' The layout's RackPrintName is trimmed and placed straight
                                    ' before the product's rack value with no separator. Example:
                                    ' "Rack:" and "A3" give "Rack:A3".
                                    RackPrintName = LTrim(RTrim(RsBarprint1.Fields("RackPrintName").Value))
                                    For J = 1 To LineCount - 1
                                        CurLNo = J
                                        If J = RackCol Then
                                            CurLPrntStr = TxtField(J)
                                            For Pos = Len(CurLPrntStr) To 1 Step -1
                                                If Mid(CurLPrntStr, Pos, 1) = "," Then
                                                    Exit For
                                                End If
                                            Next
                                            NewString = Mid(CurLPrntStr, 1, Pos) + RackPrintName + RackText
                                            TxtUniField(J) = NewString
                                            If rsbarprint.Fields("page2").Value = True Then
                                                For K = 1 To Page2Pos
                                                    CurLNo = CurLNo + Page2PosLine
                                                    CurLPrntStr = TxtField(CurLNo)
                                                    For Pos = Len(CurLPrntStr) To 1 Step -1
                                                        If Mid(CurLPrntStr, Pos, 1) = "," Then
                                                            Exit For
                                                        End If
                                                    Next
                                                    NewString = Mid(CurLPrntStr, 1, Pos) + RackPrintName + RackText
                                                    TxtUniField(CurLNo) = NewString
                                                Next
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                            If rsbarprint.Fields("batch").Value = True Then
                                BatchCol = rsbarprint.Fields("batchcol").Value
                                ' The batch is cut to batchprintsize here, after the barcode was
                                ' built from the full batch. The barcode can therefore hold more
                                ' batch characters than the printed batch field.
                                BatchNo = Mid(BatchNo, 1, rsbarprint.Fields("batchprintsize").Value)
                                For J = 1 To LineCount - 1
                                    CurLNo = J
                                    If J = BatchCol Then
                                        CurLPrntStr = TxtField(J)
                                        For Pos = Len(CurLPrntStr) To 1 Step -1
                                            If Mid(CurLPrntStr, Pos, 1) = "," Then
                                                Exit For
                                            End If
                                        Next
                                        NewString = Mid(CurLPrntStr, 1, Pos) + BatchNo
                                        TxtUniField(J) = NewString
                                        If rsbarprint.Fields("page2").Value = True Then
                                            For K = 1 To Page2Pos
                                                CurLNo = CurLNo + Page2PosLine
                                                CurLPrntStr = TxtField(CurLNo)
                                                For Pos = Len(CurLPrntStr) To 1 Step -1
                                                    If Mid(CurLPrntStr, Pos, 1) = "," Then
                                                        Exit For
                                                    End If
                                                Next
                                                NewString = Mid(CurLPrntStr, 1, Pos) + BatchNo
                                                TxtUniField(CurLNo) = NewString
                                            Next
                                        End If
                                    End If
                                Next
                            End If
                            ' The manufacturer text is cut to mfgprintsize, then passed with that
                            ' same size to Module2.AlignCentre before it is placed on mfgcol.
                            If rsbarprint.Fields("mfg").Value = True Then
                                MfgCol = rsbarprint.Fields("mfgcol").Value
                                MfgText = Module2.AlignCentre(Mid(MfgText, 1, rsbarprint.Fields("mfgprintsize").Value), rsbarprint.Fields("mfgprintsize").Value)
                                For J = 1 To LineCount - 1
                                    CurLNo = J
                                    If J = MfgCol Then
                                        CurLPrntStr = TxtField(J)
                                        For Pos = Len(CurLPrntStr) To 1 Step -1
                                            If Mid(CurLPrntStr, Pos, 1) = "," Then
                                                Exit For
                                            End If
                                        Next
                                        NewString = Mid(CurLPrntStr, 1, Pos) + MfgText
                                        TxtUniField(J) = NewString
                                        If rsbarprint.Fields("page2").Value = True Then
                                            For K = 1 To Page2Pos
                                                CurLNo = CurLNo + Page2PosLine
                                                CurLPrntStr = TxtField(CurLNo)
                                                For Pos = Len(CurLPrntStr) To 1 Step -1
                                                    If Mid(CurLPrntStr, Pos, 1) = "," Then
                                                        Exit For
                                                    End If
                                                Next
                                                NewString = Mid(CurLPrntStr, 1, Pos) + MfgText
                                                TxtUniField(CurLNo) = NewString
                                            Next
                                        End If
                                    End If
                                Next
                            End If
                            ' With page2 on, each template copy carries its values Page2Pos + 1
                            ' times, so the count is the quantity divided by that, rounded up.
                            ' Example: Qty 7 and Page2Pos 2 give 7 Mod 3 = 1, so Int(7 / 3) + 1 =
                            ' 3, and Qty 6 gives exactly 2. Without page2 the count equals Qty.
                            If rsbarprint.Fields("page2").Value = True Then
                                If Qty Mod (Page2Pos + 1) = 0 Then
                                    PrintQty = Int(Qty / (Page2Pos + 1))
                                Else
                                    PrintQty = Int(Qty / (Page2Pos + 1)) + 1
                                End If
                            Else
                                PrintQty = Qty
                            End If
                            ' The quantity line works differently from the rest. It keeps only the
                            ' first two characters of the template line and appends the count,
                            ' with no comma search and no page2 repetition. Example: template "Q
                            ' 1" and a count of 3 give "Q 3".
                            If rsbarprint.Fields("qty").Value = True Then
                                QtyCol = rsbarprint.Fields("qtycol").Value
                                For J = 1 To LineCount - 1
                                    If J = QtyCol Then
                                        CurLPrntStr = Mid(TxtField(J), 1, 2) & LTrim(Str(PrintQty))
                                        TxtUniField(J) = CurLPrntStr
                                    End If
                                Next
                            End If
                            ' The sale rate is formatted with two decimals and left-justified by
                            ' LSet in 8 characters, padded with spaces or cut to 8. Example: 45.5
                            ' becomes "45.50" and then "45.50   ". The layout's salerateprint text
                            ' is written before it.
                            If rsbarprint.Fields("salerate").Value = True Then
                                SaleRateCol = rsbarprint.Fields("saleratecol").Value
                                SaleRatePrint = rsbarprint.Fields("salerateprint").Value
                                Code8 = LSet(VB6.Format(Val(SaleRate), "#####.00"), Len8)
                                For J = 1 To LineCount - 1
                                    CurLNo = J
                                    If J = SaleRateCol Then
                                        CurLPrntStr = TxtField(J)
                                        For Pos = Len(CurLPrntStr) To 1 Step -1
                                            If Mid(CurLPrntStr, Pos, 1) = "," Then
                                                Exit For
                                            End If
                                        Next
                                        ' CurLNo still equals J at this point, so this writes the
                                        ' base line.
                                        NewString = Mid(CurLPrntStr, 1, Pos) + SaleRatePrint + Code8
                                        TxtUniField(CurLNo) = NewString
                                        If rsbarprint.Fields("page2").Value = True Then
                                            For K = 1 To Page2Pos
                                                CurLNo = CurLNo + Page2PosLine
                                                CurLPrntStr = TxtField(CurLNo)
                                                For Pos = Len(CurLPrntStr) To 1 Step -1
                                                    If Mid(CurLPrntStr, Pos, 1) = "," Then
                                                        Exit For
                                                    End If
                                                Next
                                                NewString = Mid(CurLPrntStr, 1, Pos) + SaleRatePrint + Code8
                                                TxtUniField(CurLNo) = NewString
                                            Next
                                        End If
                                    End If
                                Next
                            End If
                            ' The MRP uses the same formatting as the sale rate, and Code8 is set
                            ' again before use. Example: 1234.5 gives "1234.50 ", while 123456
                            ' formats to nine characters and is cut to "123456.0".
                            If rsbarprint.Fields("mrp").Value = True Then
                                MrpCol = rsbarprint.Fields("mrpcol").Value
                                MrpPrint = rsbarprint.Fields("mrpprint").Value
                                Code8 = LSet(VB6.Format(Val(Mrp), "#####.00"), Len8)
                                For J = 1 To LineCount - 1
                                    CurLNo = J
                                    If J = MrpCol Then
                                        CurLPrntStr = TxtField(J)
                                        For Pos = Len(CurLPrntStr) To 1 Step -1
                                            If Mid(CurLPrntStr, Pos, 1) = "," Then
                                                Exit For
                                            End If
                                        Next
                                        NewString = Mid(CurLPrntStr, 1, Pos) + MrpPrint + Code8
                                        TxtUniField(J) = NewString
                                        If rsbarprint.Fields("page2").Value = True Then
                                            For K = 1 To Page2Pos
                                                CurLNo = CurLNo + Page2PosLine
                                                CurLPrntStr = TxtField(CurLNo)
                                                For Pos = Len(CurLPrntStr) To 1 Step -1
                                                    If Mid(CurLPrntStr, Pos, 1) = "," Then
                                                        Exit For
                                                    End If
                                                Next
                                                NewString = Mid(CurLPrntStr, 1, Pos) + MrpPrint + Code8
                                                TxtUniField(CurLNo) = NewString
                                            Next
                                        End If
                                    End If
                                Next
                            End If
                            ' The product code goes on productcodecol, and its width
                            ' productcodeprintsize selects the zero mask.
                            If rsbarprint.Fields("productcode").Value = True Then
                                PCodeCol = rsbarprint.Fields("productcodecol").Value
                                PCodeSize = rsbarprint.Fields("productcodeprintsize").Value
                                ' Style 1 takes Val of pno1, zero-pads it to the configured width
                                ' of 4 to 10, and right-justifies it in that width with RSet.
                                ' Example: pno1 42 with width 6 gives "000042". RSet keeps only
                                ' the leftmost characters when the formatted code is longer than
                                ' the width.
                                If ProductCodeStyle = 1 Then
                                    For J = 1 To LineCount - 1
                                        CurLNo = J
                                        If J = PCodeCol Then
                                            CurLPrntStr = TxtField(J)
                                            For Pos = Len(CurLPrntStr) To 1 Step -1
                                                If Mid(CurLPrntStr, Pos, 1) = "," Then
                                                    Exit For
                                                End If
                                            Next
                                            If PCodeSize = 4 Then
                                                Code4 = RSet(VB6.Format(Val(Pno), "0000"), Len4)
                                                NewString = Mid(CurLPrntStr, 1, Pos) & Code4
                                                TxtUniField(J) = NewString
                                            ElseIf PCodeSize = 5 Then
                                                Code5 = RSet(VB6.Format(Val(Pno), "00000"), Len5)
                                                NewString = Mid(CurLPrntStr, 1, Pos) & Code5
                                                TxtUniField(J) = NewString
                                            ElseIf PCodeSize = 6 Then
                                                Code6 = RSet(VB6.Format(Val(Pno), "000000"), Len6)
                                                NewString = Mid(CurLPrntStr, 1, Pos) & Code6
                                                TxtUniField(J) = NewString
                                            ElseIf PCodeSize = 7 Then
                                                Code7 = RSet(VB6.Format(Val(Pno), "0000000"), Len7)
                                                NewString = Mid(CurLPrntStr, 1, Pos) & Code7
                                                TxtUniField(J) = NewString
                                            ElseIf PCodeSize = 8 Then
                                                Code8 = RSet(VB6.Format(Val(Pno), "00000000"), Len8)
                                                NewString = Mid(CurLPrntStr, 1, Pos) & Code8
                                                TxtUniField(J) = NewString
                                            ElseIf PCodeSize = 9 Then
                                                Code9 = RSet(VB6.Format(Val(Pno), "000000000"), Len9)
                                                NewString = Mid(CurLPrntStr, 1, Pos) & Code9
                                                TxtUniField(J) = NewString
                                            ElseIf PCodeSize = 10 Then
                                                Code10 = RSet(VB6.Format(Val(Pno), "0000000000"), Len10)
                                                NewString = Mid(CurLPrntStr, 1, Pos) & Code10
                                                TxtUniField(J) = NewString
                                            Else
                                                ' Widths outside 4 to 10 fall back to five digits.
                                                ' Example: width 3 with pno1 42 gives "00042".
                                                Code5 = RSet(VB6.Format(Val(Pno), "00000"), Len5)
                                                NewString = Mid(CurLPrntStr, 1, Pos) & Code5
                                                TxtUniField(J) = NewString
                                            End If
                                            ' The page2 repetition applies the same width rules to
                                            ' every repeated line.
                                            If rsbarprint.Fields("page2").Value = True Then
                                                For K = 1 To Page2Pos
                                                    CurLNo = CurLNo + Page2PosLine
                                                    CurLPrntStr = TxtField(CurLNo)
                                                    For Pos = Len(CurLPrntStr) To 1 Step -1
                                                        If Mid(CurLPrntStr, Pos, 1) = "," Then
                                                            Exit For
                                                        End If
                                                    Next
                                                    If PCodeSize = 4 Then
                                                        Code4 = RSet(VB6.Format(Val(Pno), "0000"), Len4)
                                                        NewString = Mid(CurLPrntStr, 1, Pos) & Code4
                                                        TxtUniField(CurLNo) = NewString
                                                    ElseIf PCodeSize = 5 Then
                                                        Code5 = RSet(VB6.Format(Val(Pno), "00000"), Len5)
                                                        NewString = Mid(CurLPrntStr, 1, Pos) & Code5
                                                        TxtUniField(CurLNo) = NewString
                                                    ElseIf PCodeSize = 6 Then
                                                        Code6 = RSet(VB6.Format(Val(Pno), "000000"), Len6)
                                                        NewString = Mid(CurLPrntStr, 1, Pos) & Code6
                                                        TxtUniField(CurLNo) = NewString
                                                    ElseIf PCodeSize = 7 Then
                                                        Code7 = RSet(VB6.Format(Val(Pno), "0000000"), Len7)
                                                        NewString = Mid(CurLPrntStr, 1, Pos) & Code7
                                                        TxtUniField(CurLNo) = NewString
                                                    ElseIf PCodeSize = 8 Then
                                                        Code8 = RSet(VB6.Format(Val(Pno), "00000000"), Len8)
                                                        NewString = Mid(CurLPrntStr, 1, Pos) & Code8
                                                        TxtUniField(CurLNo) = NewString
                                                    ElseIf PCodeSize = 9 Then
                                                        Code9 = RSet(VB6.Format(Val(Pno), "000000000"), Len9)
                                                        NewString = Mid(CurLPrntStr, 1, Pos) & Code9
                                                        TxtUniField(CurLNo) = NewString
                                                    ElseIf PCodeSize = 10 Then
                                                        Code10 = RSet(VB6.Format(Val(Pno), "0000000000"), Len10)
                                                        NewString = Mid(CurLPrntStr, 1, Pos) & Code10
                                                        TxtUniField(CurLNo) = NewString
                                                    Else
                                                        Code5 = RSet(VB6.Format(Val(Pno), "00000"), Len5)
                                                        NewString = Mid(CurLPrntStr, 1, Pos) & Code5
                                                        TxtUniField(CurLNo) = NewString
                                                    End If
                                                Next
                                            End If
                                        End If
                                    Next
                                Else
                                    ' Other styles pass the product pno text, not a Val of it, to
                                    ' VB6.Format with a zero mask of width 4 to 18, then RSet it
                                    ' to that width.
                                    For J = 1 To LineCount - 1
                                        CurLNo = J
                                        If J = PCodeCol Then
                                            CurLPrntStr = TxtField(J)
                                            For Pos = Len(CurLPrntStr) To 1 Step -1
                                                If Mid(CurLPrntStr, Pos, 1) = "," Then
                                                    Exit For
                                                End If
                                            Next
                                            If PCodeSize = 4 Then
                                                Code4 = RSet(VB6.Format(PrdPno, "0000"), Len4)
                                                NewString = Mid(CurLPrntStr, 1, Pos) & Code4
                                                TxtUniField(J) = NewString
                                            ElseIf PCodeSize = 5 Then
                                                Code5 = RSet(VB6.Format(PrdPno, "00000"), Len5)
                                                NewString = Mid(CurLPrntStr, 1, Pos) & Code5
                                                TxtUniField(J) = NewString
                                            ElseIf PCodeSize = 6 Then
                                                Code6 = RSet(VB6.Format(PrdPno, "000000"), Len6)
                                                NewString = Mid(CurLPrntStr, 1, Pos) & Code6
                                                TxtUniField(J) = NewString
                                            ElseIf PCodeSize = 7 Then
                                                Code7 = RSet(VB6.Format(PrdPno, "0000000"), Len7)
                                                NewString = Mid(CurLPrntStr, 1, Pos) & Code7
                                                TxtUniField(J) = NewString
                                            ElseIf PCodeSize = 8 Then
                                                Code8 = RSet(VB6.Format(PrdPno, "00000000"), Len8)
                                                NewString = Mid(CurLPrntStr, 1, Pos) & Code8
                                                TxtUniField(J) = NewString
                                            ElseIf PCodeSize = 9 Then
                                                Code9 = RSet(VB6.Format(PrdPno, "000000000"), Len9)
                                                NewString = Mid(CurLPrntStr, 1, Pos) & Code9
                                                TxtUniField(J) = NewString
                                            ElseIf PCodeSize = 10 Then
                                                Code10 = RSet(VB6.Format(PrdPno, "0000000000"), Len10)
                                                NewString = Mid(CurLPrntStr, 1, Pos) & Code10
                                                TxtUniField(J) = NewString
                                            ElseIf PCodeSize = 11 Then
                                                Code11 = RSet(VB6.Format(PrdPno, "00000000000"), Len11)
                                                NewString = Mid(CurLPrntStr, 1, Pos) & Code11
                                                TxtUniField(J) = NewString
                                            ElseIf PCodeSize = 12 Then
                                                Code12 = RSet(VB6.Format(PrdPno, "000000000000"), Len12)
                                                NewString = Mid(CurLPrntStr, 1, Pos) & Code12
                                                TxtUniField(J) = NewString
                                            ElseIf PCodeSize = 13 Then
                                                Code13 = RSet(VB6.Format(PrdPno, "0000000000000"), Len13)
                                                NewString = Mid(CurLPrntStr, 1, Pos) & Code13
                                                TxtUniField(J) = NewString
                                            ElseIf PCodeSize = 14 Then
                                                Code14 = RSet(VB6.Format(PrdPno, "00000000000000"), Len14)
                                                NewString = Mid(CurLPrntStr, 1, Pos) & Code14
                                                TxtUniField(J) = NewString
                                            ElseIf PCodeSize = 15 Then
                                                Code15 = RSet(VB6.Format(PrdPno, "000000000000000"), Len15)
                                                NewString = Mid(CurLPrntStr, 1, Pos) & Code15
                                                TxtUniField(J) = NewString
                                            ElseIf PCodeSize = 16 Then
                                                Code16 = RSet(VB6.Format(PrdPno, "0000000000000000"), Len16)
                                                NewString = Mid(CurLPrntStr, 1, Pos) & Code16
                                                TxtUniField(J) = NewString
                                            ElseIf PCodeSize = 17 Then
                                                Code17 = RSet(VB6.Format(PrdPno, "00000000000000000"), Len17)
                                                NewString = Mid(CurLPrntStr, 1, Pos) & Code17
                                                TxtUniField(J) = NewString
                                            ElseIf PCodeSize = 18 Then
                                                Code18 = RSet(VB6.Format(PrdPno, "000000000000000000"), Len18)
                                                NewString = Mid(CurLPrntStr, 1, Pos) & Code18
                                                TxtUniField(J) = NewString
                                            Else
                                                ' Widths outside 4 to 18 append the right-trimmed
                                                ' product pno unchanged, with no padding or cutting.
                                                NewString = Mid(CurLPrntStr, 1, Pos) + PrdPno
                                                TxtUniField(J) = NewString
                                            End If
                                            If rsbarprint.Fields("page2").Value = True Then
                                                For K = 1 To Page2Pos
                                                    CurLNo = CurLNo + Page2PosLine
                                                    CurLPrntStr = TxtField(CurLNo)
                                                    For Pos = Len(CurLPrntStr) To 1 Step -1
                                                        If Mid(CurLPrntStr, Pos, 1) = "," Then
                                                            Exit For
                                                        End If
                                                    Next
                                                    If PCodeSize = 4 Then
                                                        Code4 = RSet(VB6.Format(PrdPno, "0000"), Len4)
                                                        NewString = Mid(CurLPrntStr, 1, Pos) & Code4
                                                        TxtUniField(CurLNo) = NewString
                                                    ElseIf PCodeSize = 5 Then
                                                        Code5 = RSet(VB6.Format(PrdPno, "00000"), Len5)
                                                        NewString = Mid(CurLPrntStr, 1, Pos) & Code5
                                                        TxtUniField(CurLNo) = NewString
                                                    ElseIf PCodeSize = 6 Then
                                                        Code6 = RSet(VB6.Format(PrdPno, "000000"), Len6)
                                                        NewString = Mid(CurLPrntStr, 1, Pos) & Code6
                                                        TxtUniField(CurLNo) = NewString
                                                    ElseIf PCodeSize = 7 Then
                                                        Code7 = RSet(VB6.Format(PrdPno, "0000000"), Len7)
                                                        NewString = Mid(CurLPrntStr, 1, Pos) & Code7
                                                        TxtUniField(CurLNo) = NewString
                                                    ElseIf PCodeSize = 8 Then
                                                        Code8 = RSet(VB6.Format(PrdPno, "00000000"), Len8)
                                                        NewString = Mid(CurLPrntStr, 1, Pos) & Code8
                                                        TxtUniField(CurLNo) = NewString
                                                    ElseIf PCodeSize = 9 Then
                                                        Code9 = RSet(VB6.Format(PrdPno, "000000000"), Len9)
                                                        NewString = Mid(CurLPrntStr, 1, Pos) & Code9
                                                        TxtUniField(CurLNo) = NewString
                                                    ElseIf PCodeSize = 10 Then
                                                        Code10 = RSet(VB6.Format(PrdPno, "0000000000"), Len10)
                                                        NewString = Mid(CurLPrntStr, 1, Pos) & Code10
                                                        TxtUniField(CurLNo) = NewString
                                                    ElseIf PCodeSize = 11 Then
                                                        Code11 = RSet(VB6.Format(PrdPno, "00000000000"), Len11)
                                                        NewString = Mid(CurLPrntStr, 1, Pos) & Code11
                                                        TxtUniField(CurLNo) = NewString
                                                    ElseIf PCodeSize = 12 Then
                                                        Code12 = RSet(VB6.Format(PrdPno, "000000000000"), Len12)
                                                        NewString = Mid(CurLPrntStr, 1, Pos) & Code12
                                                        TxtUniField(CurLNo) = NewString
                                                    ElseIf PCodeSize = 13 Then
                                                        Code13 = RSet(VB6.Format(PrdPno, "0000000000000"), Len13)
                                                        NewString = Mid(CurLPrntStr, 1, Pos) & Code13
                                                        TxtUniField(CurLNo) = NewString
                                                    ElseIf PCodeSize = 14 Then
                                                        Code14 = RSet(VB6.Format(PrdPno, "00000000000000"), Len14)
                                                        NewString = Mid(CurLPrntStr, 1, Pos) & Code14
                                                        TxtUniField(CurLNo) = NewString
                                                    ElseIf PCodeSize = 15 Then
                                                        Code15 = RSet(VB6.Format(PrdPno, "000000000000000"), Len15)
                                                        NewString = Mid(CurLPrntStr, 1, Pos) & Code15
                                                        TxtUniField(CurLNo) = NewString
                                                    ElseIf PCodeSize = 16 Then
                                                        Code16 = RSet(VB6.Format(PrdPno, "0000000000000000"), Len16)
                                                        NewString = Mid(CurLPrntStr, 1, Pos) & Code16
                                                        TxtUniField(CurLNo) = NewString
                                                    ElseIf PCodeSize = 17 Then
                                                        Code17 = RSet(VB6.Format(PrdPno, "00000000000000000"), Len17)
                                                        NewString = Mid(CurLPrntStr, 1, Pos) & Code17
                                                        TxtUniField(CurLNo) = NewString
                                                    ElseIf PCodeSize = 18 Then
                                                        Code18 = RSet(VB6.Format(PrdPno, "000000000000000000"), Len18)
                                                        NewString = Mid(CurLPrntStr, 1, Pos) & Code18
                                                        TxtUniField(CurLNo) = NewString
                                                    Else
                                                        NewString = Mid(CurLPrntStr, 1, Pos) + PrdPno
                                                        TxtUniField(CurLNo) = NewString
                                                    End If
                                                Next
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                            ' Every line of the filled template is written for this detail row, so
                            ' the file gets one complete template per detail row, in header then
                            ' detail order.
                            For J = 1 To LineCount - 1
                                ' Print adds no line end itself. TAB(1) moves to column 1, which
                                ' starts a new output line whenever the previous text left the
                                ' position past column 1, so consecutive template lines are split.
                                Print(1, TAB(1), TxtUniField(J))
                            Next
                            RsComp.MoveNext()
                        Loop
                        RsSales.MoveNext()
                    Loop
                    ' Print never ends a line, so this carriage return ends the last template line
                    ' before the file is closed.
                    Print(1, ControlChars.Cr)
                    FileClose(1)
                    ' The print dialog form is shown only when the output file exists after
                    ' closing. Otherwise the user gets a warning and nothing is printed.
                    If Not System.IO.File.Exists(Module1.WAreaAppPath & pms.PFile) Then
                        MsgBox("Barcode print file could not be created. Printing was cancelled.", MsgBoxStyle.Exclamation, "Barcode Printing")
                    Else
                        ' ShowDialog is modal, so this method returns only after the print dialog
                        ' form closes.
                        My.Forms.PrintDialog.ShowDialog()
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Turns a comma-separated list of numbers and quoted strings into the body of a SQL IN clause,
    ''' or returns Nothing when any item is malformed. Quoted items use ' or " and double their own
    ''' quote to include it, and they come out as single-quoted literals with apostrophes doubled.
    ''' Unquoted items must parse as a decimal and are emitted as written. Example: 12, 'A''B' ,"x"
    ''' becomes 12,'A''B','x'.
    ''' </summary>
    Private Function BuildSqlInList(ByVal ListText As String) As String
        ' A null list is treated like an empty one. Its single empty item then fails the numeric
        ' check and the result is Nothing, and a trailing comma fails the same way.
        Dim Text As String = If(ListText, "")
        Dim Parts As New System.Collections.Generic.List(Of String)
        ' Pos is shared by all items, so the text is walked once from left to right.
        Dim Pos As Integer = 0
        Do
            ' Whitespace before each item is skipped, so spaces after commas are allowed.
            While Pos < Text.Length AndAlso Char.IsWhiteSpace(Text(Pos))
                Pos += 1
            End While
            Dim Item As String
            ' A leading quote starts a quoted item, and only the same quote character can close
            ' it.
            If Pos < Text.Length AndAlso (Text(Pos) = "'"c OrElse Text(Pos) = """"c) Then
                Dim QuoteChar As Char = Text(Pos)
                Dim Value As New System.Text.StringBuilder()
                ' Closed records whether the closing quote was seen before the text ran out.
                Dim Closed As Boolean = False
                Pos += 1
                While Pos < Text.Length
                    If Text(Pos) = QuoteChar Then
                        ' A doubled quote character stands for one literal quote and does not end
                        ' the item. Example: in 'A''B' the pair after A adds one apostrophe.
                        If Pos + 1 < Text.Length AndAlso Text(Pos + 1) = QuoteChar Then
                            Value.Append(QuoteChar)
                            Pos += 2
                        Else
                            Pos += 1
                            Closed = True
                            Exit While
                        End If
                    Else
                        Value.Append(Text(Pos))
                        Pos += 1
                    End If
                End While
                ' Reaching the end of the text without a closing quote makes the whole list
                ' invalid.
                If Not Closed Then
                    Return Nothing
                End If
                ' Apostrophes inside are doubled for SQL, and a double-quoted item is also emitted
                ' in single quotes, so "x" becomes 'x'.
                Item = "'" & Value.ToString().Replace("'", "''") & "'"
            Else
                ' An unquoted item runs to the next comma or the end of the text and is then
                ' trimmed. A value such as 1,000 therefore splits into the two items 1 and 000.
                Dim Start As Integer = Pos
                While Pos < Text.Length AndAlso Text(Pos) <> ","c
                    Pos += 1
                End While
                Dim Raw As String = Text.Substring(Start, Pos - Start).Trim()
                Dim Number As Decimal
                ' Only a leading sign and a decimal point are allowed, so exponents, thousands
                ' separators, currency symbols and inner spaces are rejected. Example: "-3.5"
                ' passes, while "1e3" and "12 34" fail.
                If Not Decimal.TryParse(Raw, System.Globalization.NumberStyles.AllowLeadingSign Or System.Globalization.NumberStyles.AllowDecimalPoint, System.Globalization.CultureInfo.InvariantCulture, Number) Then
                    Return Nothing
                End If
                ' The trimmed text is used, not the parsed number, so "007" stays "007".
                Item = Raw
            End If
            ' Whitespace after an item is skipped before checking for the comma.
            While Pos < Text.Length AndAlso Char.IsWhiteSpace(Text(Pos))
                Pos += 1
            End While
            Parts.Add(Item)
            ' Reaching the end of the text right after an item finishes the list.
            If Pos >= Text.Length Then
                Exit Do
            End If
            ' After a quoted item only whitespace may come before the comma, and any other
            ' character makes the list invalid. Example: 'a'b fails.
            If Text(Pos) <> ","c Then
                Return Nothing
            End If
            Pos += 1
        Loop
        ' Items are joined by commas with no spaces, ready to sit inside the caller's parentheses.
        Return String.Join(",", Parts)
    End Function
End Module
