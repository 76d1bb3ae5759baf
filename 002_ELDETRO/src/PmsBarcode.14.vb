' Builds a printer label file for purchased stock. For each matching stock batch of the chosen
' products, it copies a text label template and splices product, batch, price, tax, rack and code
' values into configured template lines. It then appends the block to an output file and shows the
' print dialog once all rows are done. Settings come from two tables keyed by the record name:
' distributionparameter gives the template file, line numbers, print sizes and on/off switches,
' and distributionpara adds optional fields that apply only when its record name matches. Template
' lines are read once into TmpFile, and each stock row starts again from a fresh copy in TFile.
' When the page2 switch is set, each value is also written into a second copy that sits WPrnStyle
' lines further down the template.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Imports ADOX
Imports ADODB
Imports Newtonsoft
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Imports PmsPartyMofication
Imports Microsoft.Office.Interop

Partial Module PmsBarcode

    ''' <summary>
    ''' RecNm selects the label setup. Pno1 and batchName are comma-separated SQL literal lists
    ''' spliced into IN clauses, and pQty is the label count requested per stock row. Every exit
    ''' before the output file is opened leaves nothing written for printing.
    ''' </summary>
    Public Function BarCodePrintLabelPurchase305Product(ByVal RecNm As String, ByVal Pno1 As String, ByVal batchName As String, ByVal pQty As Integer)
        ' Any runtime error, such as a missing column or a null field, skips to the next
        ' statement, so one bad field leaves its template line unchanged instead of stopping the
        ' run.
        On Error Resume Next
        Const BAddr As Integer = 25
        Dim WTmpData, DBMsg, temp, tp1, temp3, str4, BillPrnt, Rent1, price, BData, Rcd, batchstr, brandstr, qrystr
        Dim Cnt As Integer, Rcd1 As Integer, Rcd2, MaxQty As Integer
        Dim tp, tp2, tp55, temp1, temp4, temp7, ch, Bcode, WBarcode, WTmpName, MRPStr, MRPCol, NewStrName, Dno, prodcode, ProdQty, DdRack, WPlace1, Dtp, Dplace, Dmaxqty, DdBatch, DMfg, DDue
        Const WMrp As Integer = 4
        Const WRate As Integer = 5
        Const Wsale As Integer = 6
        Const Orderdate As Integer = 7
        ' Used as the width that prices and eight-character product codes are right-aligned into,
        ' so 45.5 formats as 45.50 and is padded with three leading spaces.
        Const WVat As Integer = 8
        Const WPartyName As Integer = 9
        Const WDesp As Integer = 10
        Const WBillno As Integer = 11
        ' Width for thirteen-character product codes: ptype 42 formats as 00042 and is padded with
        ' eight leading spaces.
        Const Pn As Integer = 13
        ' Template lines are stored from index 1, so TmpFile and TFile hold at most 100 template
        ' lines.
        Dim TmpFile(100), TFile(100), WTmps, WBillDate, WVatNo, WPlace, WPrnName, WPhone, WPrnStyle As String
        Dim ptype
        Dim WChallan As String
        Dim xs As ADODB.Recordset = New ADODB.Recordset
        Dim rs, drs, pcd, drs1 As ADODB.Recordset
        rs = New ADODB.Recordset
        drs = New ADODB.Recordset
        drs1 = New ADODB.Recordset

        pcd = New ADODB.Recordset
        Dim Dtm, distname, Dpara As String
        Dtm = ""
        ' Rcd defaults to 1; only an MfgPrintStyle of 2 in distributionpara switches the mfg text
        ' to the product's own mfg column.
        Rcd = 1
        ' Single quotes in RecNm are doubled so the name can sit inside the quoted literal. Dtm
        ' stays empty when no row matches, which turns off every field that depends on
        ' distributionpara.
        xs.Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        BData = 0
        BData = xs.RecordCount
        If BData > 0 Then
            Dtm = xs.Fields("recordname").Value
            Rcd = xs.Fields("MfgPrintStyle").Value
        End If

        ' An empty product list ends the run before the setup queries are made.
        If Pno1 = "" Then Exit Function

        Dim Myctab16 As New ADODB.Recordset
        Dim Myctab18 As New ADODB.Recordset
        Dim distcmd As ADODB.Recordset = New ADODB.Recordset

        ' Myctab16 (distributionparameter) supplies the template name and most field switches,
        ' while Myctab18 (distributionpara) supplies print name, getup, tax line, rack and product
        ' group settings.
        Myctab16.Open("select * from distributionparameter where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        Myctab18.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        ' Without a distributionparameter row there is no template to load, so the user is told
        ' and nothing is printed.
        If Myctab16.RecordCount <= 0 Then
            MsgBox("Printing Record Not Found", MsgBoxStyle.Information)
            Exit Function
        End If
        ' Both lists go into the IN clauses as they are. Each must be a non-blank comma-separated list of
        ' quoted strings or plain numbers, otherwise nothing is printed.
        If Trim(batchName & "") = "" OrElse Not IsSqlLiteralList(batchName) OrElse Not IsSqlLiteralList(Pno1) Then
            Exit Function
        End If
        ' Each stock row for a listed batch and product yields one label block, ordered by product
        ' name. The stock prices are aliased so they are read apart from any product column with
        ' the same name.
        qrystr = "SELECT product.*,stock.batchno AS batch1, stock.mrp AS mrp1, stock.salerate as salerate1, stock.traderate as traderate1 FROM stock INNER JOIN product ON stock.pno1 = product.pno1 WHERE stock.batchno IN (" & batchName & ") and stock.pno1 IN (" & Pno1 & ") order by product.pname"
        drs.Open(qrystr, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        ' No matching stock rows means there is nothing to print.
        If drs.RecordCount > 0 Then
            drs.MoveFirst()
        Else
            Exit Function
        End If
        Rcd1 = 0
        Rcd2 = 0
        str4 = 0
        ' MaxQty keeps the requested count for every row; ProdQty is derived from it further down.
        MaxQty = pQty
        ' The line1 column names the template file, which is read relative to WAreaAppPath.
        distname = LTrim(RTrim(Myctab16.Fields("line1").Value))
        temp3 = 1

        ' The template is loaded only after TryOpenBarcodeTemplate returns True for this record
        ' and file name.
        If Not TryOpenBarcodeTemplate(RecNm, distname) Then
            Exit Function
        End If
        ' After this loop temp3 is one past the last stored template line, which is why every
        ' later loop runs 1 To temp3 - 1; a three-line template leaves temp3 at 4.
        FileOpen(3, WAreaAppPath & distname, OpenMode.Input)
        While Not EOF(3)
            WTmpData = LineInput(3)
            Rent1 = 1
            TmpFile(temp3) = LTrim(RTrim(WTmpData))
            temp3 = temp3 + 1
        End While

        ' The output file named by pms.PFile is opened only after TryAssignUniqueBarcodePrintFile
        ' returns True.
        If Not TryAssignUniqueBarcodePrintFile() Then
            Exit Function
        End If

        FileOpen(1, WAreaAppPath & pms.PFile, OpenMode.Output)

        If drs.RecordCount > 0 Then
            drs.MoveFirst()
        End If

        If drs.RecordCount > 0 Then
            drs.MoveFirst()
        End If

        ' One pass per stock row: reset TFile, read the row's values, splice each enabled field
        ' into its template line, then write the whole block.
        While Not drs.EOF()
            ' Every splice below reads the untouched TmpFile line and writes TFile. If two fields
            ' point at the same template line, only the later field's text survives.
            For temp = 1 To (temp3 - 1)
                TFile(temp) = TmpFile(temp)
            Next
            Rcd1 = 0
            Rcd2 = 0
            str4 = 0
            Bcode = drs.Fields("pno1").Value
            ' page2pos (WChallan) is the count of extra copies used by the quantity split and the
            ' mfg block. page2posline (WPrnStyle) is the line distance from a field's line to its
            ' line in the second copy.
            WChallan = Myctab16.Fields("page2pos").Value
            WPrnStyle = Myctab16.Fields("page2posline").Value
            ' WTmps is the product name, WTmpData the print name, WTmpName the getup and WVatNo
            ' the sale-tax text; each is trimmed on the right and later cut to its print size.
            WTmps = RTrim(drs.Fields("pname").Value)
            WTmpData = RTrim(drs.Fields("ProductPrintName").Value)
            WTmpName = RTrim(drs.Fields("Getup").Value)
            WVatNo = drs.Fields("SALETAX").Value
            tp1 = ""
            tp1 = drs.Fields("Rack").Value
            ptype = drs.Fields("pno").Value
            WPrnName = drs.Fields("groupname").Value
            ' distributionpara settings apply only when its record name equals RecNm, ignoring
            ' case and surrounding spaces. With MfgPrintStyle 2 the mfg text comes from the
            ' product row, and a null gives an empty string; otherwise it comes from the line2
            ' column.
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(CStr(Dtm)))) Then
                If Rcd = 2 Then
                    WPlace = ""
                    If Not IsDBNull(drs.Fields("mfg").Value) Then
                        WPlace = RTrim(drs.Fields("mfg").Value)
                    Else
                        WPlace = ""
                    End If
                Else
                    WPlace = RTrim(Myctab16.Fields("line2").Value)
                End If
            Else
                WPlace = RTrim(Myctab16.Fields("line2").Value)
            End If

            ' WPhone holds the batch number, price the stock MRP, brandstr the sale rate and
            ' batchstr the trade rate.
            WPhone = RTrim(drs.Fields("batch1").Value)
            price = drs.Fields("mrp1").Value
            brandstr = drs.Fields("salerate1").Value
            batchstr = drs.Fields("traderate1").Value

            ' A barcode is added only when the sno switch is set; snocol gives the template line
            ' that receives it.
            If Myctab16.Fields("sno").Value = True Then

                ' barcodeactive chooses how the barcode text is built. Mode 2 with price 120 and
                ' product number 45 gives "120 45", because Str adds a leading space that LTrim
                ' removes. Values 5, -5 and 6 give batch then pno, 7 and -7 give pno then batch,
                ' and 1 or any unlisted value gives the pno alone.
                If pms.Mytable328.Fields("barcodeactive").Value = 1 Then
                    Cnt = Myctab16.Fields("snocol").Value
                    WBarcode = LTrim(ptype)

                ElseIf pms.Mytable328.Fields("barcodeactive").Value = 2 Then
                    Cnt = Myctab16.Fields("snocol").Value
                    WBarcode = LTrim(Str(price)) & " " & LTrim(Str(Bcode))

                ElseIf pms.Mytable328.Fields("barcodeactive").Value = 3 Then
                    Cnt = Myctab16.Fields("snocol").Value
                    WBarcode = LTrim(Str(price)) & LTrim(RTrim(WPhone)) & "  " & LTrim(Str(Bcode))

                ElseIf pms.Mytable328.Fields("barcodeactive").Value = 5 Then
                    Cnt = Myctab16.Fields("snocol").Value
                    WBarcode = LTrim(RTrim(WPhone)) & " " & LTrim(RTrim(ptype))

                ElseIf pms.Mytable328.Fields("barcodeactive").Value = -5 Then
                    Cnt = Myctab16.Fields("snocol").Value
                    WBarcode = LTrim(RTrim(WPhone)) & " " & LTrim(RTrim(ptype))

                ElseIf pms.Mytable328.Fields("barcodeactive").Value = 6 Then
                    Cnt = Myctab16.Fields("snocol").Value
                    WBarcode = LTrim(RTrim(WPhone)) & " " & LTrim(RTrim(ptype))

                ElseIf pms.Mytable328.Fields("barcodeactive").Value = 7 Then
                    Cnt = Myctab16.Fields("snocol").Value
                    WBarcode = LTrim(RTrim(ptype)) & " " & LTrim(RTrim(WPhone))
                ElseIf pms.Mytable328.Fields("barcodeactive").Value = -7 Then
                    Cnt = Myctab16.Fields("snocol").Value
                    WBarcode = LTrim(RTrim(ptype)) & " " & LTrim(RTrim(WPhone))
                Else
                    Cnt = Myctab16.Fields("snocol").Value
                    WBarcode = LTrim(ptype)
                End If

                ' Only the template line whose index equals snocol is edited; the loop just finds
                ' it.
                For temp = 1 To (temp3 - 1)
                    If temp = Cnt Then
                        temp4 = TmpFile(temp)
                        ' Unlike the other fields, the barcode insert starts five characters after
                        ' ^FD, so the two characters following that marker stay in the template.
                        ' The text from there up to just before ^FS is replaced by at most the
                        ' first 13 characters of WBarcode.
                        tp = InStr(1, temp4, "^FD")
                        If tp > 0 Then
                            tp = tp + 5
                            ch = InStr(tp, temp4, "^FS")
                            If ch > 0 Then ch = ch - 1
                        End If
                        ' Both branches build the same text, so MRPStr has no effect on the
                        ' barcode.
                        If MRPStr >= 13 Then
                            temp7 = Left(temp4, tp - 1) & Left(WBarcode, 13) & Mid$(temp4, ch + 1, Len(temp4) - ch)
                        Else
                            temp7 = Left(temp4, tp - 1) & Left(WBarcode, 13) & Mid$(temp4, ch + 1, Len(temp4) - ch)
                        End If
                        TFile(temp) = temp7
                        ' The second copy reuses tp and ch from the first line, so its template
                        ' line must have ^FD and ^FS at the same positions.
                        If Myctab16.Fields("page2").Value = True Then

                            temp4 = TmpFile(temp + WPrnStyle)
                            If MRPStr >= 13 Then
                                temp7 = Left(temp4, tp - 1) & Left(WBarcode, 13) & Mid$(temp4, ch + 1, Len(temp4) - ch)
                            Else
                                temp7 = Left(temp4, tp - 1) & Left(WBarcode, 13) & Mid$(temp4, ch + 1, Len(temp4) - ch)
                            End If
                            TFile(temp + WPrnStyle) = temp7
                        End If
                    End If
                Next temp

            End If
            ' The product name is cut to productprintsize characters and centred by AlignCentre in
            ' that width before insertion.
            If Myctab16.Fields("product").Value = True Then
                Dno = Myctab16.Fields("productcol").Value
                tp55 = Mid(WTmps, 1, Myctab16.Fields("productprintsize").Value)
                NewStrName = AlignCentre(tp55, Myctab16.Fields("productprintsize").Value)
                WTmps = NewStrName



                For temp = 1 To (temp3 - 1)

                    If temp = Dno Then
                        temp4 = TmpFile(temp)
                        ' For a line ^FO50,50^FDOLD^FS, ^FD is found at 9, so tp becomes 12 (the
                        ' first data character) and ch becomes 14 (the last). Left keeps
                        ' ^FO50,50^FD and Mid keeps ^FS, so OLD is replaced by WTmps. Every later
                        ' field uses the same splice.
                        tp = InStr(1, temp4, "^FD")
                        If tp > 0 Then
                            tp = tp + 3
                            ch = InStr(tp, temp4, "^FS")
                            If ch > 0 Then ch = ch - 1
                        End If
                        temp7 = Left(temp4, tp - 1) & WTmps & Mid$(temp4, ch + 1, Len(temp4) - ch)
                        TFile(temp) = temp7

                        If Myctab16.Fields("page2").Value = True Then

                            temp4 = TmpFile(temp + WPrnStyle)
                            temp7 = Left(temp4, tp - 1) & WTmps & Mid$(temp4, ch + 1, Len(temp4) - ch)
                            TFile(temp + WPrnStyle) = temp7
                        End If
                    End If
                Next temp
            End If
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(CStr(Dtm)))) Then
                If Myctab18.Fields("ProductPrintName").Value = True Then
                    Dno = Myctab18.Fields("ProductPrintNameCol").Value
                    ' The print name is cut and centred only when the productprintname switch in
                    ' pms.Mytable328 is on; otherwise the right-trimmed ProductPrintName is
                    ' inserted at full length.
                    If pms.Mytable328.Fields("productprintname").Value = True Then tp55 = Mid(WTmpData, 1, Val(Myctab18.Fields("ProductPrintNamePrintSize").Value)) : NewStrName = AlignCentre(tp55, Val(Myctab18.Fields("ProductPrintNamePrintSize").Value)) : WTmpData = NewStrName

                    For temp = 1 To (temp3 - 1)
                        If temp = Dno Then
                            temp4 = TmpFile(temp)
                            tp = InStr(1, temp4, "^FD")
                            If tp > 0 Then
                                tp = tp + 3
                                ch = InStr(tp, temp4, "^FS")
                                If ch > 0 Then ch = ch - 1
                            End If
                            temp7 = Left(temp4, tp - 1) & WTmpData & Mid$(temp4, ch + 1, Len(temp4) - ch)
                            TFile(temp) = temp7

                            If Myctab16.Fields("page2").Value = True Then
                                temp4 = TmpFile(temp + WPrnStyle)
                                temp7 = Left(temp4, tp - 1) & WTmpData & Mid$(temp4, ch + 1, Len(temp4) - ch)
                                TFile(temp + WPrnStyle) = temp7
                            End If
                        End If
                    Next temp
                End If
            End If
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(CStr(Dtm)))) Then
                If Myctab18.Fields("Getup").Value = True Then
                    Dno = Myctab18.Fields("GetupCol").Value
                    ' The getup text is always cut to GetupSize characters and centred in that
                    ' width, with Val turning a non-numeric size into 0.
                    tp55 = Mid(WTmpName, 1, Val(Myctab18.Fields("GetupSize").Value)) : NewStrName = AlignCentre(tp55, Val(Myctab18.Fields("GetupSize").Value)) : WTmpName = NewStrName

                    For temp = 1 To (temp3 - 1)
                        If temp = Dno Then
                            temp4 = TmpFile(temp)
                            tp = InStr(1, temp4, "^FD")
                            If tp > 0 Then
                                tp = tp + 3
                                ch = InStr(tp, temp4, "^FS")
                                If ch > 0 Then ch = ch - 1
                            End If
                            temp7 = Left(temp4, tp - 1) & WTmpName & Mid$(temp4, ch + 1, Len(temp4) - ch)
                            TFile(temp) = temp7

                            If Myctab16.Fields("page2").Value = True Then
                                temp4 = TmpFile(temp + WPrnStyle)
                                temp7 = Left(temp4, tp - 1) & WTmpName & Mid$(temp4, ch + 1, Len(temp4) - ch)
                                TFile(temp + WPrnStyle) = temp7
                            End If
                        End If
                    Next temp
                End If
            End If
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(CStr(Dtm)))) Then
                ' The tax switch and print size come from distributionparameter but the line
                ' number comes from distributionpara, so both records must be set up. SALETAX is
                ' cut to TaxPrintsize characters without centring.
                If Myctab16.Fields("Printtaxtype").Value = True Then
                    Dtp = Myctab18.Fields("TaxCol").Value
                    WVatNo = Mid(WVatNo, 1, Myctab16.Fields("TaxPrintsize").Value)

                    For temp = 1 To (temp3 - 1)
                        If temp = Dtp Then
                            temp4 = TmpFile(temp)
                            tp = InStr(1, temp4, "^FD")
                            If tp > 0 Then
                                tp = tp + 3
                                ch = InStr(tp, temp4, "^FS")
                                If ch > 0 Then ch = ch - 1
                            End If
                            temp7 = Left(temp4, tp - 1) & WVatNo & Mid$(temp4, ch + 1, Len(temp4) - ch)
                            TFile(temp) = temp7

                            If Myctab16.Fields("page2").Value = True Then
                                temp4 = TmpFile(temp + WPrnStyle)
                                temp7 = Left(temp4, tp - 1) & WVatNo & Mid$(temp4, ch + 1, Len(temp4) - ch)
                                TFile(temp + WPrnStyle) = temp7
                            End If
                        End If
                    Next temp
                End If
            End If
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(CStr(Dtm)))) Then
                If Myctab18.Fields("Rack").Value = True Then
                    Dplace = Myctab18.Fields("RackCol").Value
                    ' The rack line prints RackPrintName, trimmed, followed directly by the
                    ' product's Rack value.
                    WPlace1 = Myctab18.Fields("RackPrintName").Value

                    For temp = 1 To (temp3 - 1)
                        If temp = Dplace Then
                            temp4 = TmpFile(temp)
                            tp = InStr(1, temp4, "^FD")
                            If tp > 0 Then
                                tp = tp + 3
                                ch = InStr(tp, temp4, "^FS")
                                If ch > 0 Then ch = ch - 1
                            End If
                            temp7 = Left(temp4, tp - 1) & LTrim(RTrim(WPlace1)) + tp1 & Mid$(temp4, ch + 1, Len(temp4) - ch)
                            TFile(temp) = temp7

                            If Myctab16.Fields("page2").Value = True Then
                                temp4 = TmpFile(temp + WPrnStyle)
                                temp7 = Left(temp4, tp - 1) & LTrim(RTrim(WPlace1)) + tp1 & Mid$(temp4, ch + 1, Len(temp4) - ch)
                                TFile(temp + WPrnStyle) = temp7
                            End If
                        End If
                    Next temp
                End If
            End If
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(CStr(Dtm)))) Then
                If Myctab18.Fields("Prodgroup").Value = True Then
                    DdRack = Myctab18.Fields("ProdgroupCol").Value
                    ' The product group name is cut to ProdgroupPrintsize characters and inserted
                    ' without centring.
                    WPrnName = Mid(WPrnName, 1, Myctab18.Fields("ProdgroupPrintsize").Value)

                    For temp = 1 To (temp3 - 1)
                        If temp = DdRack Then
                            temp4 = TmpFile(temp)
                            tp = InStr(1, temp4, "^FD")
                            If tp > 0 Then
                                tp = tp + 3
                                ch = InStr(tp, temp4, "^FS")
                                If ch > 0 Then ch = ch - 1
                            End If
                            temp7 = Left(temp4, tp - 1) & WPrnName & Mid$(temp4, ch + 1, Len(temp4) - ch)
                            TFile(temp) = temp7

                            If Myctab16.Fields("page2").Value = True Then
                                temp4 = TmpFile(temp + WPrnStyle)
                                temp7 = Left(temp4, tp - 1) & WPrnName & Mid$(temp4, ch + 1, Len(temp4) - ch)
                                TFile(temp + WPrnStyle) = temp7
                            End If

                        End If
                    Next temp
                End If
            End If
            ' Batch printing depends only on distributionparameter, so it works even when no
            ' distributionpara record matches.
            If Myctab16.Fields("batch").Value = True Then
                DdBatch = Myctab16.Fields("batchcol").Value
                WPhone = Mid(WPhone, 1, Myctab16.Fields("batchprintsize").Value)

                For temp = 1 To (temp3 - 1)
                    If temp = DdBatch Then
                        temp4 = TmpFile(temp)
                        tp = InStr(1, temp4, "^FD")
                        If tp > 0 Then
                            tp = tp + 3
                            ch = InStr(tp, temp4, "^FS")
                            If ch > 0 Then ch = ch - 1
                        End If
                        temp7 = Left(temp4, tp - 1) & WPhone & Mid$(temp4, ch + 1, Len(temp4) - ch)
                        TFile(temp) = temp7

                        If Myctab16.Fields("page2").Value = True Then
                            temp4 = TmpFile(temp + WPrnStyle)
                            temp7 = Left(temp4, tp - 1) & WPhone & Mid$(temp4, ch + 1, Len(temp4) - ch)
                            TFile(temp + WPrnStyle) = temp7
                        End If

                    End If
                Next temp
            End If
            If Myctab16.Fields("mfg").Value = True Then

                DdRack = Myctab16.Fields("mfgcol").Value
                ' The mfg text is cut and centred to mfgprintsize, using the source chosen by
                ' MfgPrintStyle above.
                tp55 = Mid(WPlace, 1, Myctab16.Fields("mfgprintsize").Value)
                NewStrName = AlignCentre(tp55, Myctab16.Fields("mfgprintsize").Value)
                WPlace = NewStrName

                For temp = 1 To (temp3 - 1)
                    If temp = DdRack Then
                        temp4 = TmpFile(temp)
                        ' This line is edited by a different rule: everything after the last comma
                        ' is replaced by WPlace in double quotes. A line ending in ,"OLD" keeps
                        ' all text through that comma and ends with the new text in quotes. With
                        ' no comma the loop leaves tp at 0, so the whole line becomes just the
                        ' quoted text.
                        For tp = Len(temp4) To 1 Step -1
                            If Mid(temp4, tp, 1) = "," Then Exit For
                        Next
                        temp7 = Left(temp4, Len(temp4) - (Len(temp4) - tp)) & """" & WPlace & Chr(34)
                        TFile(temp) = temp7

                        If Myctab16.Fields("page2").Value = True Then
                            ' For page2 the loop variable temp itself is advanced, so the next
                            ' WChallan template lines get the same edit and the outer loop then
                            ' continues after them.
                            For temp1 = 1 To WChallan
                                temp = temp + 1
                                temp4 = TmpFile(temp)
                                For tp = Len(temp4) To 1 Step -1
                                    If Mid(temp4, tp, 1) = "," Then Exit For
                                Next
                                temp7 = Left(temp4, Len(temp4) - (Len(temp4) - tp)) & """" & WPlace & Chr(34)
                                TFile(temp) = temp7
                            Next temp1
                        End If

                    End If
                Next temp
            End If

            If Myctab16.Fields("page2").Value = True Then
                ' The requested labels are split over WChallan + 1 copies and rounded up. For
                ' example, 5 labels with one extra copy give 5 Mod 2 = 1, so ProdQty = Int(2.5) +
                ' 1 = 3.
                If MaxQty Mod (WChallan + 1) = 0 Then
                    ProdQty = Int(MaxQty / (WChallan + 1))
                Else
                    ProdQty = Int(MaxQty / (WChallan + 1)) + 1
                End If
            Else
                ProdQty = MaxQty
            End If

            If Myctab16.Fields("qty").Value = True Then


                Dmaxqty = Myctab16.Fields("qtycol").Value
                For temp = 1 To (temp3 - 1)
                    If temp = Dmaxqty Then
                        temp4 = TmpFile(temp)
                        ' The count between ^PQ and the next comma is replaced, so ^PQ10,0,1,Y
                        ' with a count of 5 becomes ^PQ5,0,1,Y. The comma search starts one
                        ' character after the first digit.
                        tp = InStr(1, temp4, "^PQ")
                        If tp > 0 Then
                            tp = tp + 3
                            ch = InStr(tp + 1, temp4, ",")
                        End If


                        ' With page2 the split ProdQty is printed; otherwise the full MaxQty is
                        ' printed.
                        If Myctab16.Fields("page2").Value = True Then
                            temp7 = Left(temp4, tp - 1) & LTrim(RTrim(ProdQty)) & Mid$(temp4, ch)
                        Else
                            temp7 = Left(temp4, tp - 1) & LTrim(RTrim(MaxQty)) & Mid$(temp4, ch)
                        End If

                        TFile(temp) = temp7
                    End If
                Next temp
            End If


            ' MRP prints as the mrpprint caption followed by the stock MRP, formatted with two
            ' decimals and right-aligned in eight characters. Positions use tp1 and tp2 here
            ' because tp holds the formatted price.
            If Myctab16.Fields("mrp").Value = True Then
                MRPCol = Myctab16.Fields("mrpcol").Value
                MRPStr = RTrim(LTrim(Myctab16.Fields("mrpprint").Value))
                tp = RSet(VB6.Format(Val(price), "#####.00"), WVat)
                For temp = 1 To (temp3 - 1)
                    If temp = MRPCol Then
                        temp4 = TmpFile(temp)
                        tp1 = InStr(1, temp4, "^FD")
                        If tp1 > 0 Then
                            tp1 = tp1 + 3
                            tp2 = InStr(tp1, temp4, "^FS")
                            If tp2 > 0 Then tp2 = tp2 - 1
                        End If
                        temp7 = Left(temp4, tp1 - 1) & MRPStr & tp & Mid$(temp4, tp2 + 1, Len(temp4) - tp2)
                        TFile(temp) = temp7

                        If Myctab16.Fields("page2").Value = True Then
                            temp4 = TmpFile(temp + WPrnStyle)
                            temp7 = Left(temp4, tp1 - 1) & MRPStr & tp & Mid$(temp4, tp2 + 1, Len(temp4) - tp2)
                            TFile(temp + WPrnStyle) = temp7
                        End If
                    End If
                Next temp
            End If

            ' The manufacture and expiry date blocks use the same caption-plus-value splice,
            ' taking their values from DMfg and DDue.
            If Myctab16.Fields("mfgdate").Value = True Then
                MRPCol = Myctab16.Fields("mfgdatecol").Value
                MRPStr = RTrim(LTrim(Myctab16.Fields("mfgdateprint").Value))
                tp = DMfg
                For temp = 1 To (temp3 - 1)
                    If temp = MRPCol Then
                        temp4 = TmpFile(temp)
                        tp1 = InStr(1, temp4, "^FD")
                        If tp1 > 0 Then
                            tp1 = tp1 + 3
                            tp2 = InStr(tp1, temp4, "^FS")
                            If tp2 > 0 Then tp2 = tp2 - 1
                        End If
                        temp7 = Left(temp4, tp1 - 1) & MRPStr & tp & Mid$(temp4, tp2 + 1, Len(temp4) - tp2)
                        TFile(temp) = temp7

                        If Myctab16.Fields("page2").Value = True Then
                            temp4 = TmpFile(temp + WPrnStyle)
                            temp7 = Left(temp4, tp1 - 1) & MRPStr & tp & Mid$(temp4, tp2 + 1, Len(temp4) - tp2)
                            TFile(temp + WPrnStyle) = temp7
                        End If
                    End If
                Next temp
            End If
            If Myctab16.Fields("expdate").Value = True Then
                MRPCol = Myctab16.Fields("expdatecol").Value
                MRPStr = RTrim(LTrim(Myctab16.Fields("expdateprint").Value))
                tp = DDue
                For temp = 1 To (temp3 - 1)
                    If temp = MRPCol Then
                        temp4 = TmpFile(temp)
                        tp1 = InStr(1, temp4, "^FD")
                        If tp1 > 0 Then
                            tp1 = tp1 + 3
                            tp2 = InStr(tp1, temp4, "^FS")
                            If tp2 > 0 Then tp2 = tp2 - 1
                        End If
                        temp7 = Left(temp4, tp1 - 1) & MRPStr & tp & Mid$(temp4, tp2 + 1, Len(temp4) - tp2)
                        TFile(temp) = temp7

                        If Myctab16.Fields("page2").Value = True Then
                            temp4 = TmpFile(temp + WPrnStyle)
                            temp7 = Left(temp4, tp1 - 1) & MRPStr & tp & Mid$(temp4, tp2 + 1, Len(temp4) - tp2)
                            TFile(temp + WPrnStyle) = temp7
                        End If
                    End If
                Next temp
            End If
            ' Sale and trade rates put one space between caption and amount. The trade rate passes
            ' through Val first, so a non-numeric value prints as .00.
            If Myctab16.Fields("salerate").Value = True Then

                MRPCol = Myctab16.Fields("saleratecol").Value
                MRPStr = Myctab16.Fields("salerateprint").Value
                tp = RSet(VB6.Format(brandstr, "#####.00"), WVat)
                For temp = 1 To (temp3 - 1)
                    If temp = MRPCol Then
                        temp4 = TmpFile(temp)
                        tp1 = InStr(1, temp4, "^FD")
                        If tp1 > 0 Then
                            tp1 = tp1 + 3
                            tp2 = InStr(tp1, temp4, "^FS")
                            If tp2 > 0 Then tp2 = tp2 - 1
                        End If
                        temp7 = Left(temp4, tp1 - 1) & MRPStr & " " & tp & Mid$(temp4, tp2 + 1, Len(temp4) - tp2)
                        TFile(temp) = temp7

                        If Myctab16.Fields("page2").Value = True Then

                            temp4 = TmpFile(temp + WPrnStyle)
                            temp7 = Left(temp4, tp1 - 1) & MRPStr & " " & tp & Mid$(temp4, tp2 + 1, Len(temp4) - tp2)
                            TFile(temp + WPrnStyle) = temp7
                        End If
                    End If
                Next temp
            End If

            If Myctab16.Fields("traderate").Value = True Then
                MRPCol = Myctab16.Fields("traderatecol").Value
                MRPStr = Myctab16.Fields("traderateprint").Value
                tp = RSet(VB6.Format(Val(batchstr), "#####.00"), WVat)
                For temp = 1 To (temp3 - 1)
                    If temp = MRPCol Then
                        temp4 = TmpFile(temp)
                        tp1 = InStr(1, temp4, "^FD")
                        If tp1 > 0 Then
                            tp1 = tp1 + 3
                            tp2 = InStr(tp1, temp4, "^FS")
                            If tp2 > 0 Then tp2 = tp2 - 1
                        End If
                        temp7 = Left(temp4, tp1 - 1) & MRPStr & " " & tp & Mid$(temp4, tp2 + 1, Len(temp4) - tp2)
                        TFile(temp) = temp7

                        If Myctab16.Fields("page2").Value = True Then
                            For temp1 = 1 To WChallan
                                temp4 = TmpFile(temp + WPrnStyle)
                                temp7 = Left(temp4, tp1 - 1) & MRPStr & " " & tp & Mid$(temp4, tp2 + 1, Len(temp4) - tp2)
                                TFile(temp + WPrnStyle) = temp7
                            Next temp1
                        End If
                    End If
                Next temp
            End If
            prodcode = ""
            ' A print size of 13 or 8 zero-pads ptype to five digits and right-aligns it in that
            ' width, so 42 becomes 00042 in 13 or 8 characters. Any other size inserts ptype
            ' unchanged. The size-13 text is kept in temp1 and the size-8 text in tp.
            If Myctab16.Fields("productcode").Value = True Then
                MRPCol = Myctab16.Fields("productcodecol").Value
                MRPStr = Myctab16.Fields("productcodeprintsize").Value
                If MRPStr = 13 Then
                    temp1 = RSet(VB6.Format(ptype, "00000"), Pn)
                ElseIf MRPStr = 8 Then
                    tp = RSet(VB6.Format(ptype, "00000"), WVat)
                Else
                    prodcode = ptype
                End If

                For temp = 1 To (temp3 - 1)
                    If temp = MRPCol Then
                        temp4 = TmpFile(temp)
                        tp1 = InStr(1, temp4, "^FD")
                        If tp1 > 0 Then
                            tp1 = tp1 + 3
                            tp2 = InStr(tp1, temp4, "^FS")
                            If tp2 > 0 Then tp2 = tp2 - 1
                        End If
                        ' This first assignment is always replaced by one of the three branches
                        ' that follow.
                        temp7 = Left(temp4, tp1 - 1) & WTmps & Mid$(temp4, tp2 + 1, Len(temp4) - tp2)
                        If MRPStr = 13 Then
                            temp7 = Left(temp4, tp1 - 1) & temp1 & Mid$(temp4, tp2 + 1, Len(temp4) - tp2)
                        ElseIf MRPStr = 8 Then
                            temp7 = Left(temp4, tp1 - 1) & tp & Mid$(temp4, tp2 + 1, Len(temp4) - tp2)
                        Else
                            temp7 = Left(temp4, tp1 - 1) & prodcode & Mid$(temp4, tp2 + 1, Len(temp4) - tp2)
                        End If
                        TFile(temp) = temp7

                        If Myctab16.Fields("page2").Value = True Then
                            temp4 = TmpFile(temp + WPrnStyle)
                            If MRPStr = 13 Then
                                temp7 = Left(temp4, tp1 - 1) & temp1 & Mid$(temp4, tp2 + 1, Len(temp4) - tp2)
                            ElseIf MRPStr = 8 Then
                                temp7 = Left(temp4, tp1 - 1) & tp & Mid$(temp4, tp2 + 1, Len(temp4) - tp2)
                            Else
                                temp7 = Left(temp4, tp1 - 1) & prodcode & Mid$(temp4, tp2 + 1, Len(temp4) - tp2)
                            End If
                            TFile(temp + WPrnStyle) = temp7
                        End If
                    End If
                Next
            End If

            ' The edited block for this stock row is appended to the output file, one template
            ' line per output line.
            For temp = 1 To (temp3 - 1)
                Print(1, TAB(1), TFile(temp))

            Next temp
            drs.MoveNext()
        End While
        'PRINTING

        Print(1, Chr(13))
        FileClose(3)
        FileClose(1)
        PrintDialog.ShowDialog()

    End Function

End Module
