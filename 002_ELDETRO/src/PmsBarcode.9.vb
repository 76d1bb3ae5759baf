' Builds a printer-ready label file for the items of purchase or transfer-in documents by filling
' a text template with product, batch, price, date and quantity values.
' BarCodePrintLabelPurchase306 reads the layout settings for the record named RecNm from
' distributionparameter (DPara) and distributionpara (Drec), then loads the template named in
' DPara's line1 into strLine. For each document serial and each detail row, it copies the template
' into PrintLine and overwrites the lines whose numbers match the configured column fields. It
' then appends all lines of that label to the output file. When DPara's page2 flag is set, each
' field is also written on a second line offset by page2posline, and the printed quantity is
' divided among the labels across. The output and template files are closed before PrintDialog is
' shown, so the dialog sees a complete file.
Imports System.IO
Imports pmsCommonNet4v2.Pms
Imports System.Data.OleDb
Imports pmsCommonNet4v2.Pms.dbAccess
Imports ADODB
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module PmsBarcode
    ''' <summary>
    ''' RecNm selects the layout record in both parameter tables. P_Sno is a comma-separated serial
    ''' list in SQL form. Pno1, when not blank, is a comma-separated list of product keys that
    ''' limits which items print. P_Type "1" reads purchases and any other value reads transfers in.
    ''' R_Qty, when nonzero, is the label count for every item in place of the document quantity.
    ''' </summary>
    Function BarCodePrintLabelPurchase306(ByVal RecNm As String, ByVal P_Sno As String, ByVal Pno1 As String, ByVal P_Type As String, ByVal R_Qty As Integer)
        ' With Resume Next, a failing statement is skipped and the variable it would have set
        ' keeps its previous value. A missing column or bad conversion below therefore changes the
        ' output silently instead of stopping the print.
        On Error Resume Next
        'R_Qty = 0 means Barcode With QTY Otherwise Vary As Per style Number
        'StyleNo=0 QTY Will Be Purchase Qty(Qtybilled+qtyfree+qtyrepl)
        Dim FirstLine As String
        Dim RowX, ColX
        Dim LineKey, Key
        Dim PrintStyle As Integer
        Dim StyNo, StyCheck, StyleClName, NoOfLines
        Dim MLine1, MLine2, MLine3, MLine6
        Dim TmpTearMsg, StrBuffer, MCnt
        Dim TPos1, TPos2, LineCount, TobefilledLines
        Dim PrintDistParaNm
        Dim ProdClName, PrdNmClName, GeTupClNm, TaxClName, PrdGrpClName, QtyClNm, ProdCodeClNm
        Dim MrpClNm, MrpPrintNm, SRateClNm, TmpSrate, TRateClName, TmpTRate
        Dim MFGDateClnm, MfgDatePrintNm, ExpDateClnm, ExpDatePrintNm
        Dim MRP, SRate, TRate, PrdGrp
        Dim ExpDate, MfgDate, SaleDate, MSaleDate, MfgFg
        Dim BatchClNm, RackClNm, RackLnNm
        Dim VQty, PrintQty
        Dim snofg, tmpText
        Dim TransactionFileName, ReceiveType, Mypath
        ' Len8 and Len13 are the widths used with LSet and RSet for the padded price and product
        ' code texts.
        Dim Len25 As Integer = 25
        Dim Len4 As Integer = 4
        Dim Len5 As Integer = 5
        Dim Len6 As Integer = 6
        Dim Len7 As Integer = 7
        Dim TmpMrp As String
        Dim Len8 As Integer = 8
        Dim Len9 As Integer = 9
        Dim Len10 As Integer = 10
        Dim Len11 As Integer = 11
        Dim TmpCode As String
        Dim Len13 As Integer = 13
        ' strLine keeps the trimmed template lines from index 1 and is never modified after
        ' loading. PrintLine is refilled from it for every label, so values from one item cannot
        ' leak into the next. Both arrays hold at most 100 template lines.
        Dim strLine(100), PrintLine(100)
        Dim PrdNmFg As String, GetupFg As String, TaxFg As String, RackNm As String
        Dim LocTextLine As String = String.Empty
        Dim rsgrid1 As New ADODB.Recordset
        Dim Rec As New ADODB.Recordset
        Dim RangeArray(20) As Integer
        Dim CategoryArray(20) As String
        Dim RsTemp As New ADODB.Recordset
        Dim DPara As New ADODB.Recordset
        Dim Drec As New ADODB.Recordset
        '============OPEN BARCODE FILE IN APP PATH

        DPara.Open("select * from distributionparameter where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, CursorTypeEnum.adOpenStatic)
        ' Drec supplies the per-field settings for print name, getup, tax column, rack and product
        ' group. Only its first row is ever read, because the code never moves through it.
        Drec.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, CursorTypeEnum.adOpenStatic)

        ' Only a missing DPara row stops the print. A missing Drec row is handled by the Drec.EOF
        ' check and the record-name comparisons further down.
        If DPara.RecordCount <= 0 Then
            MsgBox("Printing Record Not Found", MsgBoxStyle.Information)
            Exit Function
        End If
        Dim rscnt As New ADODB.Recordset
        ' Defaults apply when distributionpara has no row for RecNm. TmpDistRecord stays empty, so
        ' the RecNm comparisons below fail for any non-blank name, and every section that reads
        ' Drec is skipped.
        Dim TmpDistRecord As Object = ""
        Dim PrintStylePM As Object = 1

        rscnt.Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, CursorTypeEnum.adOpenStatic)
        Dim TmpCnt As Object = 0
        TmpCnt = rscnt.RecordCount
        If TmpCnt > 0 Then
            TmpDistRecord = rscnt.Fields("recordname").Value
            ' MfgPrintStyle decides where the manufacturer line comes from: 2 uses product.mfg, 3
            ' prefers the detail's MfgBy, and any other value uses DPara line2.
            PrintStylePM = rscnt.Fields("MfgPrintStyle").Value
        End If

        ' ReceiveType names the header table read into rsgrid1, and TransactionFileName names the
        ' matching detail table joined to product.
        If P_Type = "1" Then
            ReceiveType = "Purchase"
            TransactionFileName = "purchasedetail"
        Else
            ReceiveType = "TransferIn"
            TransactionFileName = "transferindetail"
        End If
        ' P_Sno goes into the IN list exactly as passed. Sorting on val(sno) orders serials
        ' numerically, so "10" comes after "9".
        rsgrid1.Open("select  " + ReceiveType + ".* from " + ReceiveType + " where sno in (" & P_Sno & ") order by val(sno)", pms.G_Con, CursorTypeEnum.adOpenStatic)
        If rsgrid1.RecordCount > 0 Then
            rsgrid1.MoveFirst()
        Else
            ' When no header row matches, the function returns before opening the template or the
            ' output file.
            Exit Function
        End If

        ' DPara line1 holds the template file name, which is resolved relative to WAreaAppPath.
        Mypath = LTrim(RTrim(DPara.Fields("line1").Value))

        ' RowX counts from 1, so after loading it is one past the last template line. A 12-line
        ' template leaves RowX = 13, which is why every scan below runs to RowX - 1.
        RowX = 1
        ' The template is validated by TryOpenBarcodeTemplate before it is opened as file number
        ' 3. A False result ends the print with nothing written.
        If Not TryOpenBarcodeTemplate(RecNm, Mypath) Then
            Exit Function
        End If
        FileOpen(3, WAreaAppPath & Mypath, OpenMode.Input)

        Do Until EOF(3)
            FirstLine = LineInput(3)
            ColX = 1
            strLine(RowX) = LTrim(RTrim(FirstLine))
            RowX = RowX + 1
        Loop
        ' The output file name is obtained here, and the output is then opened at WAreaAppPath &
        ' pms.PFile as file number 1. Both file numbers stay open until the end of the function.
        If Not TryAssignUniqueBarcodePrintFile() Then
            Exit Function
        End If

        FileOpen(1, WAreaAppPath & pms.PFile, OpenMode.Output, OpenAccess.Default)

        If rsgrid1.RecordCount > 0 Then
            rsgrid1.MoveFirst()
        End If

        ' TearOff runs once before any label is written. PrintStyle is set again for every detail
        ' row below.
        TearOff() : PrintStyle = 1
        ' The outer loop walks the document headers, and the inner loop walks the detail lines of
        ' each header.
        While rsgrid1.EOF <> True
            snofg = rsgrid1.Fields("sno").Value
            ' Rec is reused for every header, so it is closed first when open (State 1 is
            ' adStateOpen). Reopening an open recordset would fail.
            If Rec.State = 1 Then Rec.Close()

            ' A blank Pno1 prints every detail line of the serial. Otherwise the extra AND clause
            ' keeps only the listed product keys.
            If Pno1 = "" Then
                ' The left join keeps detail rows that have no product match. The product columns
                ' are then null, and the RTrim calls on them below fail and are skipped under
                ' Resume Next.
                LocTextLine = "select " & TransactionFileName & ".*,product.ProductPrintName As ProductPrintName,product.groupname As groupname,product.pname,product.pno as prdpno,product.mfg,product.Getup,product.Saletax,product.Rack from " & TransactionFileName & " left join product on " & TransactionFileName & ".pno1=product.pno1 where sno = '" & Replace(LTrim(snofg), "'", "''") & "'"
                Rec.Open(LocTextLine, pms.G_Con, CursorTypeEnum.adOpenStatic)
            Else
                LocTextLine = "select " & TransactionFileName & ".*,product.ProductPrintName As ProductPrintName,product.groupname As groupname,product.pname,product.pno as prdpno,product.mfg,product.Getup,product.Saletax,product.Rack from " & TransactionFileName & " left join product on " & TransactionFileName & ".pno1=product.pno1 where sno = '" & Replace(LTrim(snofg), "'", "''") & "' AND " & TransactionFileName & ".pno1 in (" & Pno1 & ")"
                Rec.Open(LocTextLine, pms.G_Con, CursorTypeEnum.adOpenStatic)
            End If

            If Rec.RecordCount > 0 Then
                Rec.MoveFirst()
            End If
            While Rec.EOF <> True

                ' The template is copied afresh for each detail row, so lines not configured as
                ' fields print exactly as written in the template.
                For LineKey = 1 To RowX - 1
                    PrintLine(LineKey) = strLine(LineKey)
                Next
                ' PrintStyle is taken from Drec's productcodestyle when a Drec row exists, and is
                ' 1 otherwise.
                If Drec.EOF Then
                    PrintStyle = 1
                Else
                    PrintStyle = Drec.Fields("productcodestyle").Value
                End If
                ' TPos1 (page2pos) is used as the number of extra labels across. It drives the
                ' manufacturer fill and the TPos1 + 1 quantity divisor.
                TPos1 = DPara.Fields("page2pos").Value
                TPos2 = 1
                TPos2 = DPara.Fields("page2posline").Value 'newcriteria
                ' LineCount (page2posline) is the distance from a field's line to the same field's
                ' line on the second label. Most sections write their value at Key + LineCount.
                LineCount = DPara.Fields("page2posline").Value
                ' This width is read again in the product code section. Here it only feeds the
                ' barcode branch, which cuts to 13 characters either way.
                PrintDistParaNm = DPara.Fields("productcodeprintsize").Value
                StyNo = Rec.Fields("pno1").Value
                MLine1 = RTrim(Rec.Fields("pname").Value)
                PrdNmFg = RTrim(Rec.Fields("ProductPrintName").Value)
                GetupFg = RTrim(Rec.Fields("Getup").Value)
                TaxFg = Rec.Fields("SALETAX").Value
                RackNm = ""
                RackNm = Rec.Fields("Rack").Value
                StyCheck = RTrim(Rec.Fields("prdpno").Value)
                ' MLine6 is product.pno, the product number used by the barcode text and the
                ' product code field. StyNo is the detail's pno1 key.
                MLine6 = RTrim(Rec.Fields("prdpno").Value)
                MLine2 = RTrim(DPara.Fields("mfgprint").Value)
                MLine3 = RTrim(Rec.Fields("batchno").Value)

                ' The manufacturer source can change only when RecNm matches the distributionpara
                ' record name. The match ignores case and surrounding spaces.
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(TmpDistRecord))) Then
                    If PrintStylePM = 2 Then
                        MLine2 = ""
                        If Not IsDBNull(Rec.Fields("mfg").Value) Then
                            MLine2 = RTrim(Rec.Fields("mfg").Value)
                        Else
                            MLine2 = ""
                        End If
                    ElseIf PrintStylePM = 3 Then
                        ' Style 3 prefers the detail's MfgBy. It falls back to product.mfg when
                        ' MfgBy is null or blank, and ends up empty when both are missing.
                        MLine2 = ""
                        If Not IsDBNull(Rec.Fields("MfgBy").Value) Then
                            MLine2 = LTrim(RTrim(Rec.Fields("MfgBy").Value))
                        End If
                        If MLine2 = "" Then
                            If Not IsDBNull(Rec.Fields("mfg").Value) Then
                                MLine2 = RTrim(Rec.Fields("mfg").Value)
                            Else
                                MLine2 = ""
                            End If
                        End If
                    Else
                        MLine2 = RTrim(DPara.Fields("line2").Value)
                    End If

                Else
                    MLine2 = RTrim(DPara.Fields("line2").Value)
                End If

                ' A nonzero R_Qty gives every item the same count. Otherwise the count is the sum
                ' of billed, free and replacement quantities, so 10 + 2 + 0 gives 12 labels.
                If R_Qty <> 0 Then
                    VQty = Val(R_Qty)
                Else
                    VQty = Rec.Fields("qtybilled").Value + Rec.Fields("qtyfree").Value + Rec.Fields("qtyrepl").Value
                End If
                MRP = Rec.Fields("mrp").Value
                SRate = Rec.Fields("salerate").Value
                TRate = Rec.Fields("traderate").Value
                PrdGrp = RTrim(Rec.Fields("groupname").Value)
                ' The expiry date is formatted with DPara's expdateformat pattern. The
                ' manufacturing date below uses the same expdateformat column.
                If DPara.Fields("expdate").Value = True Then
                    ExpDate = " "
                    SaleDate = Rec.Fields("expdate").Value
                    ExpDate = VB6.Format(SaleDate, RTrim(DPara.Fields("expdateformat").Value))
                End If
                If DPara.Fields("mfgdate").Value = True Then
                    MfgDate = " "
                    MSaleDate = Rec.Fields("mfgdate").Value
                    MfgDate = VB6.Format(MSaleDate, RTrim(DPara.Fields("expdateformat").Value))
                End If
                ' The sno flag turns on the barcode field. Its text is chosen by Mytable328's
                ' barcodeactive mode, and every mode writes to the line given by snocol.
                If DPara.Fields("sno").Value = True Then

                    ' Mode 1, and any mode without its own branch, puts only the product number in
                    ' the barcode.
                    If pms.Mytable328.Fields("barcodeactive").Value = 1 Then '''FOR ALL ITEM'''  OK
                        StyleClName = DPara.Fields("snocol").Value
                        NoOfLines = LTrim(MLine6)
                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 2 Then '''FOR PRICE ONLY'''  OK

                        StyleClName = DPara.Fields("snocol").Value
                        ' Str puts a leading space before positive numbers, which LTrim removes.
                        ' An MRP of 45.5 and pno1 of 123 give "45.5 123".
                        NoOfLines = LTrim(Str(MRP)) & " " & LTrim(Str(StyNo))


                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 3 Then '''FOR BATCH AND PRICE'''  ok
                        StyleClName = DPara.Fields("snocol").Value
                        ' In this mode the MRP and batch are joined with no separator, and two
                        ' spaces precede pno1. MRP 45.5, batch "B7" and pno1 123 give "45.5B7
                        ' 123".
                        NoOfLines = LTrim(Str(MRP)) & LTrim(RTrim(MLine3)) & "  " & LTrim(Str(StyNo))


                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 5 Then '''FOR ITEM AND BATCH'''

                        StyleClName = DPara.Fields("snocol").Value
                        ' Modes 5, -5 and 6 all produce the batch first and then the product
                        ' number, separated by one space.
                        NoOfLines = LTrim(RTrim(MLine3)) & " " & LTrim(RTrim(MLine6))


                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = -5 Then '''FOR BATCH AND ITEM'''

                        StyleClName = DPara.Fields("snocol").Value
                        NoOfLines = LTrim(RTrim(MLine3)) & " " & LTrim(RTrim(MLine6))


                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 6 Then '''FOR BATCH AND ITEM WITHOUT PRICE '''

                        StyleClName = DPara.Fields("snocol").Value
                        NoOfLines = LTrim(RTrim(MLine3)) & " " & LTrim(RTrim(MLine6))


                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 7 Then '''FOR ITEM AND BATCH'''
                        StyleClName = DPara.Fields("snocol").Value
                        ' Modes 7 and -7 reverse that order, giving the product number first and
                        ' then the batch.
                        NoOfLines = LTrim(RTrim(MLine6)) & " " & LTrim(RTrim(MLine3))

                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = -7 Then '''BATCH AND ITEM'''
                        StyleClName = DPara.Fields("snocol").Value
                        NoOfLines = LTrim(RTrim(MLine6)) & " " & LTrim(RTrim(MLine3))

                    Else
                        StyleClName = DPara.Fields("snocol").Value
                        NoOfLines = LTrim(MLine6)
                    End If

                    ' A template line is rebuilt by keeping the text before its first space and
                    ' replacing the rest with the quoted value. A line such as X10,20 "0000"
                    ' becomes X10,20 "value". Every field line used this way must therefore
                    ' contain a space.
                    For Key = 1 To RowX - 1
                        If Key = StyleClName Then
                            TmpTearMsg = strLine(Key)
                            MCnt = InStr(1, TmpTearMsg, " ")
                            ' Both branches cut the barcode text to its first 13 characters,
                            ' whatever the configured size.
                            If PrintDistParaNm >= 13 Then
                                StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & Left(NoOfLines, 13) & """"
                            Else
                                StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & Left(NoOfLines, 13) & """"
                            End If
                            PrintLine(Key) = StrBuffer

                            ' The second-label copy reuses MCnt from the first line. The two
                            ' template lines must therefore have the same prefix length before
                            ' their first space.
                            If DPara.Fields("page2").Value = True Then
                                TmpTearMsg = strLine(Key + LineCount)
                                If PrintDistParaNm >= 13 Then
                                    StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & Left(NoOfLines, 13) & """"
                                Else
                                    StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & Left(NoOfLines, 13) & """"
                                End If
                                PrintLine(Key + LineCount) = StrBuffer
                            End If
                        End If
                    Next
                End If

                ''PRODUCT PRINTNAME CODE
                If DPara.Fields("product").Value = True Then
                    ProdClName = DPara.Fields("productcol").Value
                    ' The name is first cut to productprintsize characters, then passed to
                    ' AlignCentre with that same width.
                    MLine1 = AlignCentre(Mid(MLine1, 1, DPara.Fields("productprintsize").Value), DPara.Fields("productprintsize").Value)

                    For Key = 1 To RowX - 1
                        If Key = ProdClName Then
                            TmpTearMsg = strLine(Key)
                            MCnt = InStr(1, TmpTearMsg, " ")
                            StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & MLine1 & """"
                            PrintLine(Key) = StrBuffer
                            If DPara.Fields("page2").Value = True Then
                                TmpTearMsg = strLine(Key + LineCount)
                                StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & MLine1 & """"
                                PrintLine(Key + LineCount) = StrBuffer
                            End If
                        End If
                    Next
                End If
                '=== PRODUCT PRINTNAME
                ''TO PRINT PRODUCT PRINT NAME


                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(TmpDistRecord))) Then
                    ' Drec's ProductPrintName flag enables this field, and ProductPrintNameCol
                    ' gives its line.
                    If Drec.Fields("ProductPrintName").Value = True Then
                        PrdNmClName = Drec.Fields("ProductPrintNameCol").Value
                        ' AlignCentre is applied only when Mytable328's productprintname flag is
                        ' set. Otherwise the full trimmed print name is written with no width
                        ' limit.
                        If pms.Mytable328.Fields("productprintname").Value = True Then
                            PrdNmFg = AlignCentre(Mid(PrdNmFg, 1, Val(Drec.Fields("ProductPrintNamePrintSize").Value.ToString)), Val(Drec.Fields("ProductPrintNamePrintSize").Value.ToString))
                        End If
                        For Key = 1 To RowX - 1
                            If Key = PrdNmClName Then
                                TmpTearMsg = strLine(Key)
                                MCnt = InStr(1, TmpTearMsg, " ")
                                StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & PrdNmFg & """"
                                PrintLine(Key) = StrBuffer
                                If DPara.Fields("page2").Value = True Then
                                    TmpTearMsg = strLine(Key + LineCount)  ''if page2 field is in second line

                                    StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & PrdNmFg & """"
                                    PrintLine(Key + LineCount) = StrBuffer
                                End If
                            End If
                        Next
                    End If
                End If

                ''code for getup
                '================================================================================================
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(TmpDistRecord))) Then
                    'GETUP printname/mfg print name 
                    If Drec.Fields("Getup").Value = True Then
                        ' Getup is cut and aligned using Drec's GetupSize. Val(ToString) turns a
                        ' null size into 0.
                        GeTupClNm = Drec.Fields("GetupCol").Value
                        GetupFg = AlignCentre(Mid(GetupFg, 1, Val(Drec.Fields("GetupSize").Value.ToString)), Val(Drec.Fields("GetupSize").Value.ToString))


                        For Key = 1 To RowX - 1
                            If Key = GeTupClNm Then
                                TmpTearMsg = strLine(Key)
                                MCnt = InStr(1, TmpTearMsg, " ")
                                StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & GetupFg & """"
                                PrintLine(Key) = StrBuffer
                                If DPara.Fields("page2").Value = True Then
                                    TmpTearMsg = strLine(Key + LineCount)  '' if page2 is in second line

                                    StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & GetupFg & """"
                                    PrintLine(Key + LineCount) = StrBuffer
                                End If
                            End If
                        Next
                    End If
                    '==========================================================================
                End If

                ''code for tax
                '================================================================================================
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(TmpDistRecord))) Then
                    ' This section mixes both tables. The on/off flag and print size come from
                    ' DPara, while the target line comes from Drec's TaxCol.
                    If DPara.Fields("Printtaxtype").Value = True Then
                        TaxClName = Drec.Fields("TaxCol").Value
                        TaxFg = Mid(TaxFg, 1, DPara.Fields("TaxPrintsize").Value)

                        For Key = 1 To RowX - 1
                            If Key = TaxClName Then
                                TmpTearMsg = strLine(Key)
                                MCnt = InStr(1, TmpTearMsg, " ")
                                StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & TaxFg & """"
                                PrintLine(Key) = StrBuffer
                                If DPara.Fields("page2").Value = True Then
                                    TmpTearMsg = strLine(Key + LineCount)
                                    StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & TaxFg & """"
                                    PrintLine(Key + LineCount) = StrBuffer
                                End If
                            End If
                        Next
                    End If
                End If

                ''code for Rack
                '================================================================================================
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(TmpDistRecord))) Then
                    If Drec.Fields("Rack").Value = True Then
                        RackClNm = Drec.Fields("RackCol").Value
                        ' The rack label from Drec is joined directly to the product's rack value.
                        ' Neither part is cut to a width.
                        RackLnNm = LTrim(RTrim(Drec.Fields("RackPrintName").Value))

                        For Key = 1 To RowX - 1
                            If Key = RackClNm Then
                                TmpTearMsg = strLine(Key)
                                MCnt = InStr(1, TmpTearMsg, " ")
                                StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & RackLnNm + RackNm & """"
                                PrintLine(Key) = StrBuffer
                                If DPara.Fields("page2").Value = True Then
                                    TmpTearMsg = strLine(Key + LineCount)
                                    StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & RackLnNm + RackNm & """"
                                    PrintLine(Key + LineCount) = StrBuffer
                                End If
                            End If
                        Next
                    End If
                End If

                ''code for prodgroup
                '================================================================================================
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(TmpDistRecord))) Then
                    If Drec.Fields("Prodgroup").Value = True Then
                        PrdGrpClName = Drec.Fields("ProdgroupCol").Value
                        ' The group name is cut to Drec's ProdgroupPrintsize but is not aligned.
                        PrdGrp = Mid(PrdGrp, 1, Drec.Fields("ProdgroupPrintsize").Value)
                        For Key = 1 To RowX - 1
                            If Key = PrdGrpClName Then
                                TmpTearMsg = strLine(Key)
                                MCnt = InStr(1, TmpTearMsg, " ")

                                StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & PrdGrp & """"
                                PrintLine(Key) = StrBuffer
                                If DPara.Fields("page2").Value = True Then
                                    TmpTearMsg = strLine(Key + LineCount)
                                    StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & PrdGrp & """"
                                    PrintLine(Key + LineCount) = StrBuffer
                                End If
                            End If
                        Next
                    End If
                End If
                ''batch no 
                If DPara.Fields("batch").Value = True Then
                    BatchClNm = DPara.Fields("batchcol").Value
                    ' The batch number is cut to batchprintsize characters. Because MLine3 is
                    ' overwritten here, later sections see the shortened batch.
                    MLine3 = Mid(MLine3, 1, DPara.Fields("batchprintsize").Value)

                    For Key = 1 To RowX - 1
                        If Key = BatchClNm Then
                            TmpTearMsg = strLine(Key)
                            MCnt = InStr(1, TmpTearMsg, " ")
                            StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & MLine3 & """"
                            PrintLine(Key) = StrBuffer
                            If DPara.Fields("page2").Value = True Then
                                TmpTearMsg = strLine(Key + LineCount)
                                StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & MLine3 & """"
                                PrintLine(Key + LineCount) = StrBuffer
                            End If
                        End If
                    Next
                End If

                '=== BATCH NO

                'manufacture name
                If DPara.Fields("mfg").Value = True Then
                    MfgFg = DPara.Fields("mfgcol").Value
                    ' MLine2 already holds the text chosen by the manufacturer style. It is cut to
                    ' mfgprintsize characters and passed to AlignCentre with that width.
                    MLine2 = AlignCentre(Mid(MLine2, 1, DPara.Fields("mfgprintsize").Value), DPara.Fields("mfgprintsize").Value)

                    For Key = 1 To RowX - 1

                        If Key = MfgFg Then
                            TmpTearMsg = strLine(Key)
                            ' Unlike other fields, the manufacturer line is split at its last
                            ' comma. The loop scans from the end and stops on a comma, or finishes
                            ' with MCnt = 0 when the line has none.
                            For MCnt = Len(TmpTearMsg) To 1 Step -1
                                If Mid(TmpTearMsg, MCnt, 1) = "," Then Exit For
                            Next
                            ' Left(T, Len - (Len - MCnt)) is Left(T, MCnt), which keeps the comma.
                            ' For A10,20,"XX" the last comma is at position 7, giving A10,20,
                            ' "name". With no comma, the result is just the quoted name.
                            StrBuffer = Left(TmpTearMsg, Len(TmpTearMsg) - (Len(TmpTearMsg) - (MCnt))) & " " & """" & MLine2 & """"
                            PrintLine(Key) = StrBuffer
                            If DPara.Fields("page2").Value = True Then
                                ' Page2 here fills the TPos1 lines directly after the field's
                                ' line, not the line at LineCount. Key is advanced inside the
                                ' outer For, so the outer scan continues after the last line
                                ' filled.
                                For TobefilledLines = 1 To TPos1 Step 1
                                    Key = Key + 1
                                    TmpTearMsg = strLine(Key)
                                    For MCnt = Len(TmpTearMsg) To 1 Step -1
                                        If Mid(TmpTearMsg, MCnt, 1) = "," Then Exit For
                                    Next
                                    StrBuffer = Left(TmpTearMsg, Len(TmpTearMsg) - (Len(TmpTearMsg) - (MCnt))) & " " & """" & MLine2 & """"
                                    PrintLine(Key) = StrBuffer
                                Next
                            End If
                        End If
                    Next
                End If

                ' === MFGBY

                If DPara.Fields("page2").Value = True Then  ''if page2 is true divide all purchase qty with page2pos + 1
                    ' With page2, the quantity is shared among TPos1 + 1 labels across and rounded
                    ' up. Twelve items with TPos1 = 1 give 6 prints, and thirteen give 7.
                    If VQty Mod (TPos1 + 1) = 0 Then
                        PrintQty = Int(VQty / (TPos1 + 1))
                    Else
                        PrintQty = Int(VQty / (TPos1 + 1)) + 1
                    End If
                Else
                    PrintQty = VQty
                End If

                'QTY
                If DPara.Fields("qty").Value = True Then
                    QtyClNm = DPara.Fields("qtycol").Value
                    For Key = 1 To RowX - 1
                        If Key = QtyClNm Then
                            TmpTearMsg = strLine(Key)
                            If DPara.Fields("page2").Value = True Then
                                ' With page2, the quantity line keeps only its first two
                                ' characters followed by the rounded print count. This section
                                ' writes no second-label copy.
                                StrBuffer = Left(TmpTearMsg, 2) & LTrim(RTrim(PrintQty))
                            Else
                                StrBuffer = Left(TmpTearMsg, MCnt - 1) & LTrim(RTrim(VQty))
                            End If
                            PrintLine(Key) = StrBuffer
                        End If
                    Next
                End If

                ''code for MRP
                '================================================================================================
                If DPara.Fields("mrp").Value = True Then
                    MrpClNm = DPara.Fields("mrpcol").Value
                    MrpPrintNm = LTrim(RTrim(DPara.Fields("mrpprint").Value))
                    ' The MRP is formatted with two decimals and left-aligned in 8 characters, so
                    ' 45.5 becomes "45.50   ". It follows the mrpprint label with no space between
                    ' them.
                    TmpMrp = LSet(VB6.Format(Val(MRP), "#####.00"), Len8)
                    For Key = 1 To RowX - 1
                        If Key = MrpClNm Then
                            TmpTearMsg = strLine(Key)
                            MCnt = InStr(1, TmpTearMsg, " ")
                            StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & MrpPrintNm & TmpMrp & """"
                            PrintLine(Key) = StrBuffer
                            If DPara.Fields("page2").Value = True Then
                                TmpTearMsg = strLine(Key + LineCount)
                                StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & MrpPrintNm & TmpMrp & """"
                                PrintLine(Key + LineCount) = StrBuffer
                            End If
                        End If
                    Next
                End If

                ' ====   MRP

                ' MFGDATE
                If DPara.Fields("mfgdate").Value = True Then

                    MFGDateClnm = DPara.Fields("mfgdatecol").Value
                    MfgDatePrintNm = LTrim(RTrim(DPara.Fields("mfgdateprint").Value))
                    ' TmpMrp is reused as scratch text for the date values and the 8-wide product
                    ' code, not only for the MRP.
                    TmpMrp = MfgDate

                    For Key = 1 To RowX - 1
                        If Key = MFGDateClnm Then
                            TmpTearMsg = strLine(Key)
                            MCnt = InStr(1, TmpTearMsg, " ")
                            StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & MfgDatePrintNm & TmpMrp & """"
                            PrintLine(Key) = StrBuffer
                            If DPara.Fields("page2").Value = True Then
                                TmpTearMsg = strLine(Key + LineCount)
                                StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & MfgDatePrintNm & TmpMrp & """"
                                PrintLine(Key + LineCount) = StrBuffer
                            End If
                        End If
                    Next
                End If

                'EXP DATE
                If DPara.Fields("expdate").Value = True Then

                    ExpDateClnm = DPara.Fields("expdatecol").Value
                    ExpDatePrintNm = LTrim(RTrim(DPara.Fields("expdateprint").Value))
                    TmpMrp = ExpDate


                    For Key = 1 To RowX - 1
                        If Key = ExpDateClnm Then
                            TmpTearMsg = strLine(Key)
                            MCnt = InStr(1, TmpTearMsg, " ")
                            StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & ExpDatePrintNm & TmpMrp & """"
                            PrintLine(Key) = StrBuffer
                            If DPara.Fields("page2").Value = True Then
                                TmpTearMsg = strLine(Key + LineCount)
                                StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & ExpDatePrintNm & TmpMrp & """"
                                PrintLine(Key + LineCount) = StrBuffer
                            End If
                        End If
                    Next
                End If
                '=== EXP DATE

                'SALERATE
                If DPara.Fields("salerate").Value = True Then
                    SRateClNm = DPara.Fields("saleratecol").Value
                    TmpSrate = DPara.Fields("salerateprint").Value
                    ' The sale rate is right-aligned in 8 characters, so 45.5 becomes "   45.50".
                    ' A space separates it from the salerateprint label.
                    TmpMrp = RSet(VB6.Format(Val(SRate), "#####.00"), Len8)
                    For Key = 1 To RowX - 1
                        If Key = SRateClNm Then
                            TmpTearMsg = strLine(Key)
                            MCnt = InStr(1, TmpTearMsg, " ")
                            StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & TmpSrate & " " & TmpMrp & """"
                            PrintLine(Key) = StrBuffer
                            If DPara.Fields("page2").Value = True Then
                                TmpTearMsg = strLine(Key + LineCount)
                                StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & TmpSrate & " " & TmpMrp & """"
                                PrintLine(Key + LineCount) = StrBuffer
                            End If
                        End If
                    Next
                End If
                '=== SALERATE

                'TRATE
                If DPara.Fields("traderate").Value = True Then
                    TRateClName = DPara.Fields("traderatecol").Value
                    TmpTRate = DPara.Fields("traderateprint").Value
                    TmpMrp = RSet(VB6.Format(Val(TRate), "#####.00"), Len8)
                    For Key = 1 To RowX - 1
                        If Key = TRateClName Then
                            TmpTearMsg = strLine(Key)
                            MCnt = InStr(1, TmpTearMsg, " ")
                            StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & TmpTRate & " " & TmpMrp & """"
                            PrintLine(Key) = StrBuffer
                            If DPara.Fields("page2").Value = True Then
                                ' Every pass of this loop rewrites the same line, Key + LineCount.
                                For TobefilledLines = 1 To TPos1 Step 1
                                    TmpTearMsg = strLine(Key + LineCount)
                                    StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & TmpTRate & " " & TmpMrp & """"
                                    PrintLine(Key + LineCount) = StrBuffer

                                Next
                            End If
                        End If
                    Next
                End If
                '=== TRATE

                'PRODUCT CODE
                tmpText = ""
                If DPara.Fields("productcode").Value = True Then
                    ProdCodeClNm = DPara.Fields("productcodecol").Value
                    PrintDistParaNm = DPara.Fields("productcodeprintsize").Value
                    ' A product code width of 13 pads a numeric product number to five digits and
                    ' right-aligns it in 13 characters, so 42 becomes eight spaces followed by
                    ' "00042". Width 8 does the same within 8 characters, and any other width
                    ' writes the number unchanged.
                    If PrintDistParaNm = 13 Then
                        TmpCode = RSet(VB6.Format(MLine6, "00000"), Len13)
                    ElseIf PrintDistParaNm = 8 Then
                        TmpMrp = RSet(VB6.Format(MLine6, "00000"), Len8)
                    Else
                        tmpText = MLine6
                    End If
                    For Key = 1 To RowX - 1
                        If Key = ProdCodeClNm Then
                            TmpTearMsg = strLine(Key)
                            MCnt = InStr(1, TmpTearMsg, " ")
                            If PrintDistParaNm = 13 Then
                                StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & TmpCode & """"
                            Else
                                If PrintDistParaNm = 8 Then
                                    StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & TmpMrp & """"
                                Else
                                    StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & tmpText & """"
                                End If
                            End If
                            PrintLine(Key) = StrBuffer
                            If DPara.Fields("page2").Value = True Then
                                TmpTearMsg = strLine(Key + LineCount)
                                If PrintDistParaNm = 13 Then
                                    StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & TmpCode & """"
                                Else
                                    If PrintDistParaNm = 8 Then
                                        StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & TmpMrp & """"
                                    Else
                                        StrBuffer = Left(TmpTearMsg, MCnt - 1) & " " & """" & tmpText & """"
                                    End If
                                End If
                                PrintLine(Key + LineCount) = StrBuffer
                            End If
                        End If
                    Next
                End If
                '=== PRODUCT CODE
                For Key = 1 To RowX - 1
                    ' Print adds no line break. TAB(1) moves output to column 1 of a new line
                    ' whenever text is already on the current line, so each template line lands on
                    ' its own line.
                    Print(1, TAB(1), PrintLine(Key))
                Next
                ' All lines of one label are written before moving to the next detail row. Each
                ' row therefore produces one complete template's worth of output.
                Rec.MoveNext() ''while products
            End While
            rsgrid1.MoveNext()
        End While

        ' A final carriage return ends the last written line.
        Print(1, Chr(13))
        FileClose(3)
        FileClose(1)
        ' The output file is closed before PrintDialog is shown, so the dialog works with the
        ' completed label file.
        My.Forms.PrintDialog.ShowDialog()
    End Function
End Module
