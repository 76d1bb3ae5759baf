' Builds a barcode label print file for a set of stock batches by merging each stock row into a
' line-based printer template. The distributionparameter row named by RecNm (rss) decides which
' template lines receive which value. The distributionpara row (rpx, plus the BSM/BCM pair) adds
' extra fields, but only when its name matches RecNm. The template is read once into ItemSPO,
' copied into rSpo for each stock row, and selected lines are rewritten before every line is
' written to file 1. After the last row both files are closed and the print dialog form is shown.
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility

Partial Module PmsBarcode

    ''' <summary>
    ''' Pno1 and batchName are placed verbatim inside SQL IN lists, so the caller must pass them
    ''' already formatted as comma-separated literals. pQty is the label quantity for every row
    ''' unless OP_STK is 0; in that case each row's own stock quantity is used instead. No return
    ''' value is assigned, so the written print file is the only result.
    ''' </summary>
    Public Function BarCodePrintLabelPurchase301Product(ByVal RecNm As String, ByVal Pno1 As String, ByVal batchName As String, ByVal pQty As Integer, ByVal OP_STK As Integer)
        ' With On Error Resume Next a failing statement, such as a missing field, a bad conversion
        ' or a file error, is skipped and execution continues with the next one. Partly built or
        ' unchanged template lines can therefore reach the output instead of an exception being
        ' raised.
        On Error Resume Next
        Dim BSM As Object
        Dim BCM As Object
        Dim LISTNULL As Object
        Dim rrs As Object
        Dim mMrp As Object
        Dim RcvQty As Object
        Dim fPQty As Object
        Dim TotOrdQty As Object
        Dim LineStr As Object
        Dim gMfgName As Object
        Dim startlabel As Object
        Dim j As Object
        Dim ProdNo As Object
        Dim spos2 As Object
        Dim pPName As Object
        Dim pBarCode As Object
        Dim x As Object
        Dim z As Object
        Dim MfgLine As Object
        Dim xx1 As Object
        Dim snocolno As Object
        Dim pStr As Object
        Dim pCCount As Object
        Dim ResultSet As Object
        Dim rc As Object
        Dim BodyStr As Object
        Dim i As Object
        Dim al, cx, cy, cTax, cGroup, cBatch, cMfg As Object
        Dim B_Qty As Object
        Dim als, ach, mrpprint, rackrcd, spo4 As Object
        Dim Sale_vc, saleprint, Trade_vc, Tradeprint As Object
        Dim sp, pcol, rcd As Object
        Dim PaperWid As Integer = 25
        Dim SL As Recordset = New Recordset
        Dim sql As Recordset = New Recordset
        Dim LengthLabel As Integer = 4
        Dim heightlabel As Integer = 5
        Dim blankrow As Integer = 6
        Dim leftSPACE As Integer = 7
        Dim pPq As String
        ' noline2brcd is used only as the 8-character width for money values and 8-wide product
        ' codes; defaultorderqty below is used only as the 13-character product code width.
        Dim noline2brcd As Integer = 8
        Dim pdrcd As Integer = 9
        Dim mrprcd As Integer = 10
        Dim leftrcd As Integer = 11
        Dim pCode As String
        Dim defaultorderqty As Integer = 13
        ' Template lines are stored from index 1, so index 0 stays unused. ItemSPO keeps the
        ' template as read, and rSpo is the working copy that is rebuilt for each stock row.
        Dim ItemSPO(100), rSpo(100)
        Dim recordString As String
        Dim rr As Recordset = New Recordset
        Dim rs As Recordset = New Recordset
        Dim col(20) As Integer
        Dim Disc1(20) As String
        Dim rsp As Recordset = New Recordset
        Dim pPNameX, ProdGroup, pSaleTax As String
        Dim rs1 As New Recordset

        ' These defaults apply when distributionpara has no row for RecNm. BSM stays empty, so the
        ' name comparisons below fail for any non-blank RecNm and all rpx-driven fields are
        ' skipped. BCM 1 keeps the manufacturer text from the template settings.
        BSM = ""
        BCM = 1

        ' Doubling single quotes keeps a name that contains an apostrophe a valid SQL literal. The
        ' static cursor makes RecordCount report the real row count rather than -1, which the
        ' check below relies on.
        rs1.Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, -1)
        LISTNULL = 0
        LISTNULL = rs1.RecordCount
        If LISTNULL > 0 Then
            BSM = rs1.Fields("recordname").Value
            BCM = rs1.Fields("MfgPrintStyle").Value
        End If

        ' This check comes after the first query, so a blank product list ends the call before the
        ' stock query would be built with an empty IN list.
        If Pno1 = "" Then Exit Function

        Dim rss As New Recordset
        Dim rpx As New Recordset

        ' Both settings recordsets stay on their first row and are read again for every stock row.
        ' Fields from rpx are used only while the BSM name match holds.
        rss.Open("select * from distributionparameter where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, -1)
        rpx.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, -1)
        If Not rss.RecordCount > 0 Then
            MsgBox("Printing Record Not Found", MsgBoxStyle.Information)
        Else
            ' Joins stock to product so that each result row is one product batch. It carries the
            ' product columns plus the batch's quantity, MRP, sale rate and trade rate under alias
            ' names, and ordering by product name fixes the label order.
            rrs = "SELECT product.*,stock.quantity as qqt,stock.batchno AS batch1, stock.mrp AS mrp1, stock.salerate as salerate1, stock.traderate as traderate1 FROM stock INNER JOIN product ON stock.pno1 = product.pno1 WHERE stock.batchno IN (" & batchName & ") and stock.pno1 IN (" & Pno1 & ") order by product.pname"

            rr.Open(rrs, G_Con, CursorTypeEnum.adOpenStatic, -1)
            If rr.RecordCount > 0 Then
                rr.MoveFirst()
            Else
                Exit Function
            End If
            mMrp = 0
            RcvQty = 0
            fPQty = 0
            ' TotOrdQty starts as pQty and is overwritten per row only when OP_STK is 0. With any
            ' other OP_STK every batch gets the same pQty count.
            TotOrdQty = pQty

            ' line1 of the settings row holds the template file name, which is opened relative to
            ' WAreaAppPath.
            LineStr = LTrim(RTrim(rss.Fields("line1").Value))
            ' gMfgName serves as the next free template slot. After reading, it equals the line
            ' count plus one, which is why every later loop runs to gMfgName - 1.
            gMfgName = 1
            'Barcode Start

            'Open Ap Path And File of Printing
            If Not TryOpenBarcodeTemplate(RecNm, LineStr) Then Exit Function
            ' Each template line is trimmed on both sides before it is stored. A template with N
            ' lines fills ItemSPO(1) through ItemSPO(N).
            FileOpen(3, WAreaAppPath + LineStr, OpenMode.Input)
            While Not EOF(3)
                recordString = LineInput(3)
                startlabel = 1
                ItemSPO(gMfgName) = LTrim(RTrim(recordString))
                gMfgName = gMfgName + 1
            End While

            ' Output goes to file number 1 at WAreaAppPath plus PFile. If the name step reports
            ' failure, nothing is written.
            If Not TryAssignUniqueBarcodePrintFile() Then Exit Function
            FileOpen(1, WAreaAppPath + PFile, OpenMode.Output)

            If rr.RecordCount > 0 Then
                rr.MoveFirst()
            End If
            While Not rr.EOF
                ' Resetting rSpo from the template at the start of each row means a value inserted
                ' for one batch never carries over into the next batch's lines.
                For j = 1 To gMfgName - 1
                    rSpo(j) = ItemSPO(j)
                Next
                mMrp = 0
                RcvQty = 0
                fPQty = 0
                ProdNo = rr.Fields("pno1").Value
                spos2 = rss.Fields("page2pos").Value
                pPName = RTrim(rr.Fields("pname").Value)
                pPNameX = RTrim(rr.Fields("ProductPrintName").Value)
                ProdGroup = RTrim(rr.Fields("Getup").Value)
                pSaleTax = rr.Fields("SALETAX").Value
                pBarCode = rr.Fields("pno").Value
                x = rr.Fields("groupname").Value
                z = ""
                z = rr.Fields("Rack").Value
                '------------------Line 2-----
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(BSM))) Then
                    If BCM = 2 Then
                        MfgLine = ""
                        If Not IsDBNull(rr.Fields("mfg").Value) Then
                            MfgLine = RTrim(rr.Fields("mfg").Value)
                        Else
                            MfgLine = ""
                        End If
                    Else
                        MfgLine = RTrim(rss.Fields("line2").Value)
                    End If
                Else
                    MfgLine = RTrim(rss.Fields("line2").Value)
                End If
                xx1 = RTrim(rr.Fields("batch1").Value)

                ' qqt is the quantity of this stock batch, selected under an alias in the join
                ' above.
                If OP_STK = 0 Then TotOrdQty = rr.Fields("qqt").Value

                mMrp = rr.Fields("mrp1").Value
                RcvQty = rr.Fields("salerate1").Value
                fPQty = rr.Fields("traderate1").Value

                ' pStr, the barcode text, is chosen by the shared Mytable328 barcodeactive value.
                ' Values 1 and unlisted values give pno alone; 2 gives MRP, a space, pno1; 3 gives
                ' MRP, batch, two spaces, pno1. Values 5, -5 and 6 give batch, a space, pno; 7 and
                ' -7 give pno, a space, batch. Example: batch "B12" and pno "4501" under 7 give
                ' "4501 B12". LTrim strips the sign space that Str puts before positive numbers.
                If rss.Fields("sno").Value = True Then
                    If Mytable328.Fields("barcodeactive").Value = 1 Then 'only Pno Barcode
                        snocolno = rss.Fields("snocol").Value
                        pStr = LTrim(pBarCode)
                    ElseIf Mytable328.Fields("barcodeactive").Value = 2 Then 'Mrp & Pno Barcode
                        snocolno = rss.Fields("snocol").Value
                        pStr = LTrim(Str(mMrp)) & " " & LTrim(Str(ProdNo))
                    ElseIf Mytable328.Fields("barcodeactive").Value = 3 Then     'Mrp,batch & pno
                        snocolno = rss.Fields("snocol").Value
                        pStr = LTrim(Str(mMrp)) & LTrim(RTrim(xx1)) & "  " & LTrim(Str(ProdNo))
                    ElseIf Mytable328.Fields("barcodeactive").Value = 5 Then
                        snocolno = rss.Fields("snocol").Value
                        pStr = LTrim(RTrim(xx1)) & " " & LTrim(RTrim(pBarCode))
                    ElseIf Mytable328.Fields("barcodeactive").Value = -5 Then
                        snocolno = rss.Fields("snocol").Value
                        pStr = LTrim(RTrim(xx1)) & " " & LTrim(RTrim(pBarCode))
                    ElseIf Mytable328.Fields("barcodeactive").Value = 6 Then     'Barcode PrintingLine With Batch
                        snocolno = rss.Fields("snocol").Value
                        pStr = LTrim(RTrim(xx1)) & " " & LTrim(RTrim(pBarCode))
                    ElseIf Mytable328.Fields("barcodeactive").Value = 7 Then     'Barcode PrintingLine With Pno & Batch
                        snocolno = rss.Fields("snocol").Value
                        pStr = LTrim(RTrim(pBarCode)) & " " & LTrim(RTrim(xx1))
                    ElseIf Mytable328.Fields("barcodeactive").Value = -7 Then
                        snocolno = rss.Fields("snocol").Value
                        pStr = LTrim(RTrim(pBarCode)) & " " & LTrim(RTrim(xx1))
                    Else
                        'Not 1 or 2 only Pno barcode
                        snocolno = rss.Fields("snocol").Value
                        pStr = LTrim(pBarCode)
                    End If
                    ' Only the template line whose number equals snocol is rewritten. Every block
                    ' below finds its line the same way, by scanning all template lines and
                    ' comparing each index with the configured column number.
                    For pCCount = 1 To gMfgName - 1
                        If pCCount = snocolno Then
                            ResultSet = ItemSPO(pCCount)
                            ' Scans backwards for the last comma. When one is found, rc holds its
                            ' position; when the line has no comma, the loop runs out and leaves
                            ' rc at 0.
                            For rc = Len(ResultSet) To 1 Step -1
                                If Mid(ResultSet, rc, 1) = "," Then Exit For
                            Next
                            ' Len - (Len - rc) + 5 reduces to rc + 5, so the line is kept up to
                            ' its last comma plus five more characters, then the barcode text and
                            ' a closing quote are added. Example: a last comma at position 20
                            ' keeps the first 25 characters. No opening quote is added here, so
                            ' whatever the template has in those five characters stays in front of
                            ' the value.
                            BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc) + 5) & pStr & Chr(34)
                            rSpo(pCCount) = BodyStr
                            ' With page2 set, the spos2 lines directly after the matched line
                            ' receive the same value. Because pCCount is advanced inside this
                            ' loop, the outer For resumes after the last of them. Each of these
                            ' lines is still read from ItemSPO and cut at its own last comma.
                            If rss.Fields("page2").Value = True Then
                                For i = 1 To spos2
                                    pCCount = pCCount + 1
                                    ResultSet = ItemSPO(pCCount)
                                    For rc = Len(ResultSet) To 1 Step -1
                                        If Mid(ResultSet, rc, 1) = "," Then Exit For
                                    Next
                                    BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc) + 5) & pStr & Chr(34)
                                    rSpo(pCCount) = BodyStr
                                Next
                            End If
                        End If
                    Next
                End If

                ' Every block from here keeps each line up to and including its last comma,
                ' because Len - (Len - rc) equals rc, and then adds the value in quotes. Example:
                ' a template line A,10,"old" has its last comma at 5, so it becomes A,10,"NAME".
                ' The product name is first cut to productprintsize characters and passed through
                ' AlignCentre with that same width.
                If rss.Fields("product").Value = True Then
                    al = rss.Fields("productcol").Value
                    If Mytable328.Fields("productprintname").Value = False Then
                        If Mytable328.Fields("productprintname").Value = True Then
                            If Not IsDBNull(rr.Fields("ProductPrintName").Value) Then
                                pPName = AlignCentre(Mid(rr.Fields("ProductPrintName").Value, 1, CInt(Val(rss.Fields("productprintsize").Value.ToString))), CInt(Val(rss.Fields("productprintsize").Value.ToString)))
                            Else
                                pPName = AlignCentre(Mid(pPName, 1, CInt(Val(rss.Fields("productprintsize").Value.ToString))), CInt(Val(rss.Fields("productprintsize").Value.ToString)))
                            End If
                        Else
                            pPName = AlignCentre(Mid(pPName, 1, CInt(Val(rss.Fields("productprintsize").Value.ToString))), CInt(Val(rss.Fields("productprintsize").Value.ToString)))
                        End If
                    Else
                        pPName = AlignCentre(Mid(pPName, 1, CInt(Val(rss.Fields("productprintsize").Value.ToString))), CInt(Val(rss.Fields("productprintsize").Value.ToString)))
                    End If
                    For pCCount = 1 To gMfgName - 1
                        If pCCount = al Then
                            ResultSet = ItemSPO(pCCount)
                            For rc = Len(ResultSet) To 1 Step -1
                                If Mid(ResultSet, rc, 1) = "," Then Exit For
                            Next
                            BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & pPName & Chr(34)
                            rSpo(pCCount) = BodyStr
                            If rss.Fields("page2").Value = True Then
                                For i = 1 To spos2
                                    pCCount = pCCount + 1
                                    ResultSet = ItemSPO(pCCount)
                                    For rc = Len(ResultSet) To 1 Step -1
                                        If Mid(ResultSet, rc, 1) = "," Then Exit For
                                    Next
                                    BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & pPName & Chr(34)
                                    rSpo(pCCount) = BodyStr
                                Next
                            End If
                        End If
                    Next
                End If

                ' The next blocks run only when the settings name matches BSM, and they take their
                ' flags, columns and sizes from distributionpara. If two fields are set to the
                ' same line number, the block that runs later wins, because each rebuilds the line
                ' from ItemSPO and overwrites rSpo. ProductPrintName is cut and passed through
                ' AlignCentre only when Mytable328's productprintname is True; otherwise the
                ' right-trimmed text is used as read.
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(BSM))) Then
                    If rpx.Fields("ProductPrintName").Value = True Then
                        cx = rpx.Fields("ProductPrintNameCol").Value
                        If Mytable328.Fields("productprintname").Value = True Then
                            pPNameX = AlignCentre(Mid(pPNameX, 1, CInt(Val(rpx.Fields("ProductPrintNamePrintSize").Value.ToString))), CInt(Val(rpx.Fields("ProductPrintNamePrintSize").Value.ToString)))
                        End If
                        For pCCount = 1 To gMfgName - 1
                            If pCCount = cx Then
                                ResultSet = ItemSPO(pCCount)
                                For rc = Len(ResultSet) To 1 Step -1
                                    If Mid(ResultSet, rc, 1) = "," Then Exit For
                                Next
                                BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & pPNameX & Chr(34)
                                rSpo(pCCount) = BodyStr
                                If rss.Fields("page2").Value = True Then
                                    For i = 1 To spos2
                                        pCCount = pCCount + 1
                                        ResultSet = ItemSPO(pCCount)
                                        For rc = Len(ResultSet) To 1 Step -1
                                            If Mid(ResultSet, rc, 1) = "," Then Exit For
                                        Next
                                        BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & pPNameX & Chr(34)
                                        rSpo(pCCount) = BodyStr
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If

                ' Getup text is cut to GetupSize characters and passed through AlignCentre at that
                ' width before it is inserted.
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(BSM))) Then
                    If rpx.Fields("Getup").Value = True Then
                        cy = rpx.Fields("GetupCol").Value
                        ProdGroup = AlignCentre(Mid(ProdGroup, 1, CInt(Val(rpx.Fields("GetupSize").Value.ToString))), CInt(Val(rpx.Fields("GetupSize").Value.ToString)))
                        For pCCount = 1 To gMfgName - 1
                            If pCCount = cy Then
                                ResultSet = ItemSPO(pCCount)
                                For rc = Len(ResultSet) To 1 Step -1
                                    If Mid(ResultSet, rc, 1) = "," Then Exit For
                                Next
                                BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & ProdGroup & Chr(34)
                                rSpo(pCCount) = BodyStr
                                If rss.Fields("page2").Value = True Then
                                    For i = 1 To spos2
                                        pCCount = pCCount + 1
                                        ResultSet = ItemSPO(pCCount)
                                        For rc = Len(ResultSet) To 1 Step -1
                                            If Mid(ResultSet, rc, 1) = "," Then Exit For
                                        Next
                                        BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & ProdGroup & Chr(34)
                                        rSpo(pCCount) = BodyStr
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If

                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(BSM))) Then
                    ' The tax field's on/off flag and width come from distributionparameter, but
                    ' its line number comes from distributionpara. Mid cuts the tax text to
                    ' TaxPrintsize characters without padding it.
                    If rss.Fields("Printtaxtype").Value = True Then
                        cTax = rpx.Fields("TaxCol").Value
                        pSaleTax = Mid(pSaleTax, 1, rss.Fields("TaxPrintsize").Value)
                        For pCCount = 1 To gMfgName - 1
                            If pCCount = cTax Then
                                ResultSet = ItemSPO(pCCount)
                                For rc = Len(ResultSet) To 1 Step -1
                                    If Mid(ResultSet, rc, 1) = "," Then Exit For
                                Next
                                BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & pSaleTax & Chr(34)
                                rSpo(pCCount) = BodyStr
                                If rss.Fields("page2").Value = True Then
                                    For i = 1 To spos2
                                        pCCount = pCCount + 1
                                        ResultSet = ItemSPO(pCCount)
                                        For rc = Len(ResultSet) To 1 Step -1
                                            If Mid(ResultSet, rc, 1) = "," Then Exit For
                                        Next
                                        BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & pSaleTax & Chr(34)
                                        rSpo(pCCount) = BodyStr
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If

                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(BSM))) Then
                    If rpx.Fields("Prodgroup").Value = True Then
                        cGroup = rpx.Fields("ProdgroupCol").Value
                        ' The group name read into x is cut to ProdgroupPrintsize characters with
                        ' no centring or padding.
                        x = Mid(x, 1, rpx.Fields("ProdgroupPrintsize").Value)
                        For pCCount = 1 To gMfgName - 1
                            If pCCount = cGroup Then
                                ResultSet = ItemSPO(pCCount)
                                For rc = Len(ResultSet) To 1 Step -1
                                    If Mid(ResultSet, rc, 1) = "," Then Exit For
                                Next
                                BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & x & Chr(34)
                                rSpo(pCCount) = BodyStr
                                If rss.Fields("page2").Value = True Then
                                    For i = 1 To spos2
                                        pCCount = pCCount + 1
                                        ResultSet = ItemSPO(pCCount)
                                        For rc = Len(ResultSet) To 1 Step -1
                                            If Mid(ResultSet, rc, 1) = "," Then Exit For
                                        Next
                                        BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & x & Chr(34)
                                        rSpo(pCCount) = BodyStr
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If

                ' The batch is cut to batchprintsize here. This overwrites xx1 only after the
                ' barcode block has already used the full batch text.
                If rss.Fields("batch").Value = True Then
                    cBatch = rss.Fields("batchcol").Value
                    xx1 = Mid(xx1, 1, rss.Fields("batchprintsize").Value)
                    For pCCount = 1 To gMfgName - 1
                        If pCCount = cBatch Then
                            ResultSet = ItemSPO(pCCount)
                            For rc = Len(ResultSet) To 1 Step -1
                                If Mid(ResultSet, rc, 1) = "," Then Exit For
                            Next
                            BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & xx1 & Chr(34)
                            rSpo(pCCount) = BodyStr
                            If rss.Fields("page2").Value = True Then
                                For i = 1 To spos2
                                    pCCount = pCCount + 1
                                    ResultSet = ItemSPO(pCCount)
                                    For rc = Len(ResultSet) To 1 Step -1
                                        If Mid(ResultSet, rc, 1) = "," Then Exit For
                                    Next
                                    BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & xx1 & Chr(34)
                                    rSpo(pCCount) = BodyStr
                                Next
                            End If
                        End If
                    Next
                End If

                ' MfgLine is whichever text was chosen above, either the product's mfg or line2.
                ' It is cut and passed through AlignCentre at mfgprintsize.
                If rss.Fields("mfg").Value = True Then
                    cMfg = rss.Fields("mfgcol").Value
                    MfgLine = AlignCentre(Mid(MfgLine, 1, CInt(Val(rss.Fields("mfgprintsize").Value.ToString))), CInt(Val(rss.Fields("mfgprintsize").Value.ToString)))
                    For pCCount = 1 To gMfgName - 1
                        If pCCount = cMfg Then
                            ResultSet = ItemSPO(pCCount)
                            For rc = Len(ResultSet) To 1 Step -1
                                If Mid(ResultSet, rc, 1) = "," Then Exit For
                            Next
                            BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & MfgLine & Chr(34)
                            rSpo(pCCount) = BodyStr
                            If rss.Fields("page2").Value = True Then
                                For i = 1 To spos2
                                    pCCount = pCCount + 1
                                    ResultSet = ItemSPO(pCCount)
                                    For rc = Len(ResultSet) To 1 Step -1
                                        If Mid(ResultSet, rc, 1) = "," Then Exit For
                                    Next
                                    BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & MfgLine & Chr(34)
                                    rSpo(pCCount) = BodyStr
                                Next
                            End If
                        End If
                    Next
                End If

                If rss.Fields("page2").Value = True Then
                    ' With page2, each template pass carries spos2 + 1 copies of every field, so
                    ' B_Qty is the quantity divided by spos2 + 1, rounded up. Example: TotOrdQty
                    ' 10 and spos2 2 give 10 Mod 3 = 1, so B_Qty = Int(3.33) + 1 = 4.
                    If TotOrdQty Mod (spos2 + 1) = 0 Then
                        B_Qty = Int(TotOrdQty / (spos2 + 1))
                    Else
                        B_Qty = Int(TotOrdQty / (spos2 + 1)) + 1
                    End If
                Else
                    B_Qty = TotOrdQty
                End If
                ' The quantity is added after the last comma without quotes, and it is not copied
                ' to the page2 lines. With page2 the rounded-up B_Qty is used; otherwise the full
                ' TotOrdQty is used.
                If rss.Fields("qty").Value = True Then
                    als = rss.Fields("qtycol").Value
                    For pCCount = 1 To gMfgName - 1
                        If pCCount = als Then
                            ResultSet = ItemSPO(pCCount)
                            For rc = Len(ResultSet) To 1 Step -1
                                If Mid(ResultSet, rc, 1) = "," Then Exit For
                            Next
                            If rss.Fields("page2").Value = True Then
                                BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & LTrim(RTrim(B_Qty))
                            Else
                                BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & LTrim(RTrim(TotOrdQty))
                            End If
                            rSpo(pCCount) = BodyStr
                        End If
                    Next
                End If

                If rss.Fields("mrp").Value = True Then
                    ach = rss.Fields("mrpcol").Value
                    mrpprint = rss.Fields("mrpprint").Value
                    ' MRP is formatted with two decimals and left-aligned by LSet in an
                    ' 8-character field, then joined to the mrpprint caption with no separator.
                    ' Example: 45 gives "45.00" followed by three spaces. The sale and trade rates
                    ' below are right-aligned by RSet in 8 characters instead and follow their
                    ' caption after a space, e.g. three spaces then "45.00".
                    pPq = LSet(VB6.Format(Val(mMrp), "#####.00"), noline2brcd)

                    For pCCount = 1 To gMfgName - 1
                        If pCCount = ach Then
                            ResultSet = ItemSPO(pCCount)
                            For rc = Len(ResultSet) To 1 Step -1
                                If Mid(ResultSet, rc, 1) = "," Then Exit For
                            Next
                            BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & mrpprint + pPq & Chr(34)
                            rSpo(pCCount) = BodyStr
                            If rss.Fields("page2").Value = True Then
                                For i = 1 To spos2
                                    pCCount = pCCount + 1
                                    ResultSet = ItemSPO(pCCount)
                                    For rc = Len(ResultSet) To 1 Step -1
                                        If Mid(ResultSet, rc, 1) = "," Then Exit For
                                    Next
                                    BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & mrpprint + pPq & Chr(34)
                                    rSpo(pCCount) = BodyStr
                                Next
                            End If
                        End If
                    Next
                End If

                ' The rack line shows the RackPrintName caption from distributionpara immediately
                ' followed by this product's Rack value, with no separator.
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(BSM))) Then
                    If rpx.Fields("Rack").Value = True Then
                        rackrcd = rpx.Fields("RackCol").Value
                        spo4 = LTrim(RTrim(rpx.Fields("RackPrintName").Value))
                        For pCCount = 1 To gMfgName - 1
                            If pCCount = rackrcd Then
                                ResultSet = ItemSPO(pCCount)
                                For rc = Len(ResultSet) To 1 Step -1
                                    If Mid(ResultSet, rc, 1) = "," Then Exit For
                                Next
                                BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & spo4 + z & Chr(34)
                                rSpo(pCCount) = BodyStr
                                If rss.Fields("page2").Value = True Then
                                    For i = 1 To spos2
                                        pCCount = pCCount + 1
                                        ResultSet = ItemSPO(pCCount)
                                        For rc = Len(ResultSet) To 1 Step -1
                                            If Mid(ResultSet, rc, 1) = "," Then Exit For
                                        Next
                                        BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & spo4 + z & Chr(34)
                                        rSpo(pCCount) = BodyStr
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If

                If rss.Fields("salerate").Value = True Then
                    Sale_vc = rss.Fields("saleratecol").Value
                    saleprint = rss.Fields("salerateprint").Value
                    pPq = RSet(VB6.Format(Val(RcvQty), "#####.00"), noline2brcd)

                    For pCCount = 1 To gMfgName - 1
                        If pCCount = Sale_vc Then
                            ResultSet = ItemSPO(pCCount)
                            For rc = Len(ResultSet) To 1 Step -1
                                If Mid(ResultSet, rc, 1) = "," Then Exit For
                            Next
                            BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & saleprint & " " & pPq & Chr(34)
                            rSpo(pCCount) = BodyStr
                            If rss.Fields("page2").Value = True Then
                                For i = 1 To spos2
                                    pCCount = pCCount + 1
                                    ResultSet = ItemSPO(pCCount)
                                    For rc = Len(ResultSet) To 1 Step -1
                                        If Mid(ResultSet, rc, 1) = "," Then Exit For
                                    Next
                                    BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & saleprint & " " & pPq & Chr(34)
                                    rSpo(pCCount) = BodyStr
                                Next
                            End If
                        End If
                    Next
                End If

                If rss.Fields("traderate").Value = True Then
                    Trade_vc = rss.Fields("traderatecol").Value
                    Tradeprint = rss.Fields("traderateprint").Value
                    pPq = RSet(VB6.Format(Val(fPQty), "#####.00"), noline2brcd)

                    For pCCount = 1 To gMfgName - 1
                        If pCCount = Trade_vc Then
                            ResultSet = ItemSPO(pCCount)
                            For rc = Len(ResultSet) To 1 Step -1
                                If Mid(ResultSet, rc, 1) = "," Then Exit For
                            Next
                            BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & Tradeprint & " " & pPq & Chr(34)
                            rSpo(pCCount) = BodyStr
                            If rss.Fields("page2").Value = True Then
                                For i = 1 To spos2
                                    pCCount = pCCount + 1
                                    ResultSet = ItemSPO(pCCount)
                                    For rc = Len(ResultSet) To 1 Step -1
                                        If Mid(ResultSet, rc, 1) = "," Then Exit For
                                    Next
                                    BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & Tradeprint & " " & pPq & Chr(34)
                                    rSpo(pCCount) = BodyStr
                                Next
                            End If
                        End If
                    Next
                End If

                sp = ""
                ' Size 13 or 8 formats a numeric code to at least five digits and right-aligns it
                ' in that width. Example: code 42 with size 13 becomes eight spaces then "00042".
                ' Any other size inserts pno unchanged through sp.
                If rss.Fields("productcode").Value = True Then
                    pcol = rss.Fields("productcodecol").Value
                    rcd = rss.Fields("productcodeprintsize").Value
                    If rcd = 13 Then
                        pCode = RSet(VB6.Format(pBarCode, "00000"), defaultorderqty)
                    ElseIf rcd = 8 Then
                        ' pPq is reused for the 8-wide code. The MRP, sale and trade lines have
                        ' already been built from its earlier values.
                        pPq = RSet(VB6.Format(pBarCode, "00000"), noline2brcd)
                    Else
                        sp = pBarCode
                    End If
                    For pCCount = 1 To gMfgName - 1
                        If pCCount = pcol Then
                            ResultSet = ItemSPO(pCCount)
                            For rc = Len(ResultSet) To 1 Step -1
                                If Mid(ResultSet, rc, 1) = "," Then Exit For
                            Next
                            If rcd = 13 Then
                                BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & pCode & Chr(34)
                            ElseIf rcd = 8 Then
                                BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & pPq & Chr(34)
                            Else
                                BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & sp & Chr(34)
                            End If
                            rSpo(pCCount) = BodyStr
                            If rss.Fields("page2").Value = True Then
                                For i = 1 To spos2
                                    pCCount = pCCount + 1
                                    ResultSet = ItemSPO(pCCount)
                                    For rc = Len(ResultSet) To 1 Step -1
                                        If Mid(ResultSet, rc, 1) = "," Then Exit For
                                    Next
                                    If rcd = 13 Then
                                        BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & pCode & Chr(34)
                                    ElseIf rcd = 8 Then
                                        BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & pPq & Chr(34)
                                    Else
                                        BodyStr = Left(ResultSet, Len(ResultSet) - (Len(ResultSet) - rc)) & Chr(34) & sp & Chr(34)
                                    End If
                                    rSpo(pCCount) = BodyStr
                                Next
                            End If
                        End If
                    Next
                End If

                ' Every template line, changed or not, is written in order for each stock row. The
                ' output therefore holds one complete copy of the template per batch.
                For pCCount = 1 To gMfgName - 1
                    Print(1, TAB(1), rSpo(pCCount))
                Next
                rr.MoveNext()
            End While
            ' A final carriage return follows the last row. Both files are closed before the print
            ' dialog form is shown, so the output file is complete by the time the dialog opens.
            Print(1, Chr(13))
            FileClose(3)
            FileClose(1)
            My.Forms.PrintDialog.ShowDialog()
        End If
    End Function
End Module
