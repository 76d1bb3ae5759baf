' Builds a label-printer job file for stock being labelled. It looks up the label layout for a
' record name and reads a template file into memory. For each stock row that matches the given
' product and batch lists, it writes a copy of the template with product, batch, price, rack, code
' and quantity values spliced into the configured template lines. Field switches, template line
' numbers and print sizes come from the distributionparameter row (Rs1), plus extra options from
' the distributionpara row when the record name matches it. The output goes to a newly named text
' file in WAreaAppPath whose name is kept in PFile, and PrintDialog is then shown.
Option Strict Off
Option Explicit On
Imports ADODB
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module Module3
    ''' <summary>
    ''' Pno1 and batchName are pasted unchanged into SQL IN lists, so each must already be a
    ''' comma-separated list of valid literals, quoted where the column holds text. pQty is the
    ''' label count for every row unless OP_STK is 0, in which case each row's own stock quantity is
    ''' used instead.
    ''' </summary>
    Public Function PrintLabelPurchase301Product(ByVal RecNm As String, ByVal Pno1 As String, ByVal batchName As String, ByVal pQty As Integer, ByVal OP_STK As Integer) As Object
        ' With Resume Next a missing field or an unreadable template raises nothing: the failing
        ' statement is skipped and later steps run with whatever the variables last held, so check
        ' the output file rather than expecting an exception.
        On Error Resume Next
        Dim temppQty As Object
        Dim PPack As Object, CName As Object
        Dim PCode As Object
        ' Printline keeps the template exactly as read, indexed from 1; Printline1 is the per-row
        ' working copy that receives substituted values. Both arrays have an upper bound of 100.
        Dim Printline(100) As Object
        Dim Printline1(100) As Object
        Dim ii As Integer
        Dim tt As ADODB.Recordset
        Dim ts As New ADODB.Recordset
        Dim Pno As Object, Cpbatch As Object
        Dim CPmfg As Object, CPcqty As Object, CPmrp As Object, CPSC As Object, CPTC As Object
        Dim CPmrpPrint As Object, CPsaleratePrint As Object, CPtraderatePrint As Object
        Dim CPmrpS As Object
        Dim tmpProductCode As Object, tmpProductCode1 As String, tmpmcode As Object
        Dim CEanCode As Object
        Dim OLDCPname As String, OLDCPpacking As Object, OLDCPbarcode As Object
        Dim mod2 As Object, QTY1 As String, Ir As Integer
        Dim XN As Integer, T As Integer
        Dim CPprodgroup As Object
        Dim RecPrnname As Object, RecPrnstyle As Object, MaxRecCnt As Object
        Dim MRP1 As Object, SRATE1 As Object, TRATE1 As Object, sqty1 As Object
        Dim Line1 As Object, LineNo As Object, LineNo1 As Object, NewRand As Object
        Dim TmpStr As String
        Dim XVar As Object
        Dim CProdGroup As Object, CrackNo As Object, CPprice As Object
        Dim CPSO As Object, CPItemCode As Object, PRDNAME As Object
        Dim CPRack As Object, CrackNopr As Object
        ' RateWidth pads the sale, trade and MRP values and the 8-wide product code; EanWidth pads
        ' the 13-wide product code.
        Dim RateWidth As Integer = 8
        Dim EanWidth As Integer = 13

        tt = New ADODB.Recordset
        ' Single quotes in RecNm are doubled so the name stays inside the SQL string literal. This
        ' row decides whether the extra distributionpara options (print name, group, rack,
        ' manufacturer source) take effect.
        tt.Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        ' Defaults for when no distributionpara row exists: an empty name, which later trimmed
        ' comparisons match only when RecNm is blank too, and style 1, which takes manufacturer
        ' text from line2.
        RecPrnname = ""
        RecPrnstyle = 1

        MaxRecCnt = 0
        ' A static cursor reports the real row count; a forward-only cursor would report -1 and
        ' this test would fail.
        MaxRecCnt = tt.RecordCount
        If MaxRecCnt > 0 Then
            RecPrnname = tt.Fields("recordname").Value
            RecPrnstyle = tt.Fields("MfgPrintStyle").Value
        End If

        ' Returns before any file is opened when no products are given; the lookup above has
        ' already run.
        If Pno1 = "" Then
            Exit Function
        End If

        Dim Rs1 As New ADODB.Recordset, rsstock As New ADODB.Recordset
        ' Rs1 carries the on/off flag, template line number (the …col fields) and print size for
        ' each label field. rsstock reads the same distributionpara row as tt, but with every
        ' column.
        Rs1.Open("select * from distributionparameter where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        rsstock.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        ' Without a distributionparameter row there is no template or field layout, so the user is
        ' told and nothing is printed.
        If Rs1.RecordCount <= 0 Then
            MsgBox("Printing Record Not Found", MsgBoxStyle.Information)
            Exit Function
        End If

        Dim stqry As String

        ' Each stock row joined to its product yields one label block. Rows are ordered by product
        ' name, so blocks come out alphabetically rather than in the order of Pno1. Stock values
        ' are aliased (qqt, batch1, mrp1 and so on) so they don't collide with product columns of
        ' the same name.
        stqry = "SELECT product.*,stock.quantity as qqt,stock.batchno AS batch1, stock.mrp AS mrp1, stock.salerate as salerate1, stock.traderate as traderate1 FROM stock INNER JOIN product ON stock.pno1 = product.pno1 WHERE stock.batchno IN (" & batchName & ") and stock.pno1 IN (" & Pno1 & ") order by product.pname"
        ts.Open(stqry, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        If ts.RecordCount > 0 Then
            ts.MoveFirst()
        Else

            ' No matching stock means a silent return, unlike the missing-layout case above.
            Exit Function
        End If

        MRP1 = 0
        SRATE1 = 0
        TRATE1 = 0


        ' sqty1 starts as pQty and is replaced per row only when OP_STK is 0.
        sqty1 = pQty
        Line1 = LTrim(RTrim(Rs1.Fields("line1").Value))
        LineNo = 1
        ' The template path is WAreaAppPath joined directly to the trimmed line1 value, so line1
        ' must carry its own leading separator. File number 3 stays open until the end of the
        ' method.
        FileOpen(3, (WAreaAppPath + Line1), OpenMode.Input)
        Do While EOF(3) = False

            TmpStr = LineInput(3)
            LineNo1 = 1
            ' Lines are stored trimmed from index 1. When the loop ends, LineNo is one more than
            ' the number of lines read, which is why every later loop runs 1 To LineNo - 1. For a
            ' three-line template, LineNo ends at 4.
            Printline(CInt(LineNo)) = LTrim(RTrim(TmpStr))
            LineNo = LineNo + 1

        Loop

CheckRand:
        ' Builds the name T<random><day of month>.txt and retries while a file of that name
        ' exists, so an earlier job file is never overwritten. Example: NewRand 4821 on the 9th
        ' gives \T48219.txt.
        NewRand = Int(99999 * Rnd() + 1)
        PFile = "\T" & LTrim(Str(NewRand)) & Now.Day.ToString & ".txt"
        If Dir((WAreaAppPath & PFile)) <> "" Then
            GoTo CheckRand
        End If
        ' File 1 receives the label blocks for every row of the run.
        FileOpen(1, (WAreaAppPath & PFile), OpenMode.Output)
        If ts.RecordCount > 0 Then ts.MoveFirst()
        Do While ts.EOF = False
            ' The working copy is reset from the template on every row, so values substituted for
            ' the previous product don't carry over into lines this row leaves untouched.
            For XVar = 1 To LineNo - 1
                Printline1(CInt(XVar)) = Printline(CInt(XVar))
            Next

            ' Rates are zeroed per row so that, under Resume Next, a failed field read prints 0
            ' rather than the previous product's price.
            MRP1 = 0
            SRATE1 = 0
            TRATE1 = 0

            Pno = ts.Fields("pno1").Value
            ' PPack (page2pos) is the number of extra label copies laid out directly after each
            ' configured line when page2 is on. Each field then fills PPack+1 consecutive template
            ' lines.
            PPack = Rs1.Fields("page2pos").Value
            CName = RTrim(ts.Fields("pname").Value)
            ' OLDCPname is used only by the distributionpara print-name field further down.
            OLDCPname = RTrim(ts.Fields("ProductPrintName").Value)
            PCode = ts.Fields("pno").Value
            CProdGroup = ts.Fields("groupname").Value
            CrackNo = ""

            CrackNo = ts.Fields("Rack").Value

            ' Manufacturer text comes from the product's mfg column only when RecNm matches the
            ' distributionpara row and its style is 2, with null treated as empty. In every other
            ' case the fixed line2 text from the layout is printed.
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecPrnname))) Then
                If RecPrnstyle = 2 Then
                    OLDCPpacking = ""
                    If Not IsDBNull(ts.Fields("mfg").Value) Then
                        OLDCPpacking = RTrim(ts.Fields("mfg").Value)
                    Else
                        OLDCPpacking = ""
                    End If

                Else
                    OLDCPpacking = RTrim(Rs1.Fields("line2").Value)
                End If
            Else
                OLDCPpacking = RTrim(Rs1.Fields("line2").Value)
            End If
            ' CPprice holds the stock batch number, not a price. The barcode uses it in full; it
            ' is cut to batchprintsize later for the batch field.
            CPprice = RTrim(ts.Fields("batch1").Value)

            ' With OP_STK 0 the label count follows stock on hand row by row; otherwise every row
            ' prints pQty labels.
            If OP_STK = 0 Then
                sqty1 = ts.Fields("qqt").Value
            End If

            MRP1 = ts.Fields("mrp1").Value
            SRATE1 = ts.Fields("salerate1").Value
            TRATE1 = ts.Fields("traderate1").Value

            'BarcodeActive
            If Rs1.Fields("sno").Value = True Then
                ' Barcode content follows the barcodeactive parameter. Value 1 and any unlisted
                ' value give pno. Value 2 gives MRP, a space, then pno1. Value 3 gives MRP and
                ' batch with no separator, two spaces, then pno1. Values 5, -5 and 6 give batch
                ' then pno; 7 and -7 give pno then batch. Str puts a leading space before positive
                ' numbers, which LTrim removes. Example in mode 2: MRP1 45 and Pno 1203 give "45
                ' 1203".
                If GetParameterDataTable("barcodeactive", False, 0) = 1 Then '"ITEM CODE"
                    CPSO = Rs1.Fields("snocol").Value
                    CPItemCode = LTrim(PCode)
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 2 Then '"ITEM CODE+MRP"
                    CPSO = Rs1.Fields("snocol").Value
                    CPItemCode = LTrim(Str(MRP1)) & " " & LTrim(Str(Pno))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 3 Then '"ITEM CODE+MRP+BATCH"
                    CPSO = Rs1.Fields("snocol").Value
                    CPItemCode = LTrim(Str(MRP1)) & LTrim(RTrim(CPprice)) & "  " & LTrim(Str(Pno))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 5 Then '"BATCH + ITEM CODE"
                    CPSO = Rs1.Fields("snocol").Value
                    CPItemCode = LTrim(RTrim(CPprice)) & " " & LTrim(RTrim(PCode))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = -5 Then '"BATCH + ITEM CODE"
                    CPSO = Rs1.Fields("snocol").Value
                    CPItemCode = LTrim(RTrim(CPprice)) & " " & LTrim(RTrim(PCode))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 6 Then '"BATCH + ITEM CODE"
                    CPSO = Rs1.Fields("snocol").Value
                    CPItemCode = LTrim(RTrim(CPprice)) & " " & LTrim(RTrim(PCode))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = 7 Then '"ITEM CODE+BATCH"
                    CPSO = Rs1.Fields("snocol").Value
                    CPItemCode = LTrim(RTrim(PCode)) & " " & LTrim(RTrim(CPprice))
                ElseIf GetParameterDataTable("barcodeactive", False, 0) = -7 Then '"ITEM CODE+BATCH"
                    CPSO = Rs1.Fields("snocol").Value
                    CPItemCode = LTrim(RTrim(PCode)) & " " & LTrim(RTrim(CPprice))
                Else
                    CPSO = Rs1.Fields("snocol").Value
                    CPItemCode = LTrim(PCode)
                End If

                ' Every field below follows this pattern: find the template line whose index
                ' equals the configured column and locate its last comma by scanning backwards.
                ' Then keep the text up to that comma and append the new value. If the line has no
                ' comma, the scan ends with T at 0, so nothing of the template line survives
                ' except what is appended.
                For Ir = 1 To LineNo - 1
                    ' A configured column of 0, or one beyond the template's last line, never
                    ' matches, so that field is skipped without any message.
                    If Ir = CPSO Then
                        mod2 = Printline(CInt(Ir))
                        XN = Len(mod2)
                        For T = XN To 1 Step -1
                            If Mid(mod2, T, 1) = "," Then
                                Exit For
                            End If
                        Next
                        ' Left(mod2, Len(mod2) - (Len(mod2) - T)) reduces to Left(mod2, T). For
                        ' the barcode, five more characters after the last comma are kept before
                        ' the item code and a closing quote. Example: with the last comma at
                        ' position 20, the first 25 characters are kept.
                        OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T) + 5) & CPItemCode & Chr(34)
                        Printline1(CInt(Ir)) = OLDCPbarcode

                        If Rs1.Fields("page2").Value = True Then
                            For ii = 1 To PPack 'ROUND
                                ' Advancing Ir inside the For makes the outer loop resume after
                                ' the copies, so each of the PPack following lines gets the same
                                ' value and none is matched again. Those lines must sit directly
                                ' below the configured one.
                                Ir = Ir + 1
                                mod2 = Printline(CInt(Ir))
                                XN = Len(mod2)
                                For T = XN To 1 Step -1
                                    If Mid(mod2, T, 1) = "," Then
                                        Exit For
                                    End If
                                Next
                                OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T) + 5) & CPItemCode & Chr(34)
                                Printline1(CInt(Ir)) = OLDCPbarcode
                            Next
                        End If
                    End If
                Next
            End If

            If Rs1.Fields("product").Value = True Then
                PRDNAME = Rs1.Fields("productcol").Value
                ' CName is cut to productprintsize characters and centred with AlignCentre. The
                ' ProductPrintName column is read only in the innermost branch; the other paths
                ' centre pname.
                If GetParameterDataTable("productprintname", False, 0) = False Then
                    If GetParameterDataTable("productprintname", False, 0) = True Then
                        If Not IsDBNull(ts.Fields("ProductPrintName").Value) Then
                            CName = AlignCentre(Mid(ts.Fields("ProductPrintName").Value, 1, Val(Rs1.Fields("productprintsize").Value.ToString)), Val(Rs1.Fields("productprintsize").Value.ToString))
                        Else
                            CName = AlignCentre(Mid(CName, 1, Val(Rs1.Fields("productprintsize").Value.ToString)), Val(Rs1.Fields("productprintsize").Value.ToString))
                        End If
                    Else
                        CName = AlignCentre(Mid(CName, 1, Val(Rs1.Fields("productprintsize").Value.ToString)), Val(Rs1.Fields("productprintsize").Value.ToString))
                    End If
                Else
                    CName = AlignCentre(Mid(CName, 1, Val(Rs1.Fields("productprintsize").Value.ToString)), Val(Rs1.Fields("productprintsize").Value.ToString))
                End If

                For Ir = 1 To LineNo - 1
                    If Ir = PRDNAME Then
                        mod2 = Printline(CInt(Ir))
                        XN = Len(mod2)
                        For T = XN To 1 Step -1
                            If Mid(mod2, T, 1) = "," Then
                                Exit For
                            End If
                        Next
                        ' Text fields keep the template up to and including the last comma, then
                        ' add the value wrapped in double quotes. Unlike the barcode, nothing
                        ' after the comma is kept.
                        OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T)) & """" & CName & Chr(34)
                        Printline1(CInt(Ir)) = OLDCPbarcode

                        If Rs1.Fields("page2").Value = True Then
                            For ii = 1 To PPack 'ROUND
                                Ir = Ir + 1
                                mod2 = Printline(CInt(Ir))
                                XN = Len(mod2)
                                For T = XN To 1 Step -1
                                    If Mid(mod2, T, 1) = "," Then
                                        Exit For
                                    End If
                                Next
                                OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T)) & """" & CName & Chr(34)
                                Printline1(CInt(Ir)) = OLDCPbarcode
                            Next
                        End If

                    End If
                Next
            End If
            ' Fields configured in distributionpara (print name, group, rack) are filled only when
            ' RecNm matches that row's recordname, compared trimmed and case-insensitively.
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecPrnname))) Then
                If rsstock.Fields("ProductPrintName").Value = True Then
                    CPmrpS = rsstock.Fields("ProductPrintNameCol").Value
                    If GetParameterDataTable("productprintname", False, 0) = True Then
                        ' When the productprintname parameter is off, the print name is written at
                        ' full length and without centring.
                        OLDCPname = AlignCentre(Mid(OLDCPname, 1, Val(rsstock.Fields("ProductPrintNamePrintSize").Value.ToString)), Val(rsstock.Fields("ProductPrintNamePrintSize").Value.ToString))
                    End If
                    For Ir = 1 To LineNo - 1
                        If Ir = CPmrpS Then
                            mod2 = Printline(CInt(Ir))
                            XN = Len(mod2)
                            For T = XN To 1 Step -1
                                If Mid(mod2, T, 1) = "," Then
                                    Exit For
                                End If
                            Next
                            OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T)) & """" & OLDCPname & """"
                            Printline1(CInt(Ir)) = OLDCPbarcode

                            If Rs1.Fields("page2").Value = True Then
                                For ii = 1 To PPack 'ROUND
                                    Ir = Ir + 1
                                    mod2 = Printline(CInt(Ir))
                                    XN = Len(mod2)
                                    For T = XN To 1 Step -1
                                        If Mid(mod2, T, 1) = "," Then
                                            Exit For
                                        End If
                                    Next
                                    OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T)) & """" & OLDCPname & """"
                                    Printline1(CInt(Ir)) = OLDCPbarcode
                                Next
                            End If
                        End If
                    Next
                End If
            End If

            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecPrnname))) Then
                If rsstock.Fields("Prodgroup").Value = True Then
                    CPprodgroup = rsstock.Fields("ProdgroupCol").Value
                    ' The group name is cut to ProdgroupPrintsize characters but not centred.
                    CProdGroup = Mid(CProdGroup, 1, rsstock.Fields("ProdgroupPrintsize").Value)
                    For Ir = 1 To LineNo - 1
                        If Ir = CPprodgroup Then
                            mod2 = Printline(CInt(Ir))
                            XN = Len(mod2)
                            For T = XN To 1 Step -1
                                If Mid(mod2, T, 1) = "," Then
                                    Exit For
                                End If
                            Next
                            OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T)) & """" & CProdGroup & Chr(34)
                            Printline1(CInt(Ir)) = OLDCPbarcode
                            If Rs1.Fields("page2").Value = True Then
                                For ii = 1 To PPack 'ROUND
                                    Ir = Ir + 1
                                    mod2 = Printline(CInt(Ir))
                                    XN = Len(mod2)
                                    For T = XN To 1 Step -1
                                        If Mid(mod2, T, 1) = "," Then
                                            Exit For
                                        End If
                                    Next
                                    OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T)) & """" & CProdGroup & Chr(34)
                                    Printline1(CInt(Ir)) = OLDCPbarcode
                                Next
                            End If

                        End If
                    Next
                End If
            End If

            If Rs1.Fields("batch").Value = True Then
                CPbatch = Rs1.Fields("batchcol").Value
                ' Truncating only now, after the barcode step, means the barcode carries the full
                ' batch while the batch field shows at most batchprintsize characters.
                CPprice = Mid(CPprice, 1, Rs1.Fields("batchprintsize").Value)
                For Ir = 1 To LineNo - 1
                    If Ir = CPbatch Then
                        mod2 = Printline(CInt(Ir))
                        XN = Len(mod2)
                        For T = XN To 1 Step -1
                            If Mid(mod2, T, 1) = "," Then
                                Exit For
                            End If
                        Next
                        OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T)) & """" & CPprice & Chr(34)
                        Printline1(CInt(Ir)) = OLDCPbarcode
                        If Rs1.Fields("page2").Value = True Then
                            For ii = 1 To PPack 'ROUND
                                Ir = Ir + 1
                                mod2 = Printline(CInt(Ir))
                                XN = Len(mod2)
                                For T = XN To 1 Step -1
                                    If Mid(mod2, T, 1) = "," Then
                                        Exit For
                                    End If
                                Next
                                OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T)) & """" & CPprice & Chr(34)
                                Printline1(CInt(Ir)) = OLDCPbarcode
                            Next
                        End If

                    End If
                Next
            End If


            If Rs1.Fields("mfg").Value = True Then
                CPmfg = Rs1.Fields("mfgcol").Value

                ' Whichever manufacturer source was chosen above, the text is cut to mfgprintsize
                ' and centred.
                OLDCPpacking = AlignCentre(Mid(OLDCPpacking, 1, Val(Rs1.Fields("mfgprintsize").Value.ToString)), Val(Rs1.Fields("mfgprintsize").Value.ToString))
                For Ir = 1 To LineNo - 1
                    If Ir = CPmfg Then
                        mod2 = Printline(CInt(Ir))
                        XN = Len(mod2)
                        For T = XN To 1 Step -1
                            If Mid(mod2, T, 1) = "," Then
                                Exit For
                            End If
                        Next
                        OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T)) & """" & OLDCPpacking & Chr(34)
                        Printline1(CInt(Ir)) = OLDCPbarcode

                        If Rs1.Fields("page2").Value = True Then
                            For ii = 1 To PPack 'ROUND
                                Ir = Ir + 1
                                mod2 = Printline(CInt(Ir))
                                XN = Len(mod2)
                                For T = XN To 1 Step -1
                                    If Mid(mod2, T, 1) = "," Then
                                        Exit For
                                    End If
                                Next
                                OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T)) & """" & OLDCPpacking & Chr(34)
                                Printline1(CInt(Ir)) = OLDCPbarcode
                            Next
                        End If

                    End If
                Next
            End If

            If Rs1.Fields("page2").Value = True Then
                ' With page2, one printed row carries PPack+1 labels, so the print count is the
                ' label count divided by PPack+1, rounded up. Example: 7 labels with PPack 2: 7
                ' Mod 3 is 1, so Int(7/3)+1 gives 3. Without page2 the count is used as is.
                If ((sqty1 Mod (PPack + 1)) = 0) Then
                    temppQty = Int(sqty1 / (PPack + 1))
                Else
                    temppQty = Int(sqty1 / (PPack + 1)) + 1
                End If

            Else
                temppQty = sqty1
            End If


            If Rs1.Fields("qty").Value = True Then
                CPcqty = Rs1.Fields("qtycol").Value
                For Ir = 1 To LineNo - 1
                    If Ir = CPcqty Then
                        mod2 = Printline(CInt(Ir))
                        XN = Len(mod2)
                        For T = XN To 1 Step -1
                            If Mid(mod2, T, 1) = "," Then
                                Exit For
                            End If
                        Next
                        If Rs1.Fields("page2").Value = True Then
                            ' The quantity goes straight after the last comma with no quotes. Only
                            ' the configured line is written; no PPack copies are filled for it.
                            OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T)) & LTrim(RTrim(temppQty))
                        Else
                            OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T)) & LTrim(RTrim(sqty1))
                        End If
                        Printline1(CInt(Ir)) = OLDCPbarcode

                    End If
                Next
            End If


            If Rs1.Fields("mrp").Value = True Then
                CPmrp = Rs1.Fields("mrpcol").Value
                CPmrpPrint = Rs1.Fields("mrpprint").Value
                ' MRP is formatted with two decimals and left-justified in RateWidth, while the
                ' sale and trade rates below are right-justified. Example: 45.5 becomes "45.50",
                ' which LSet pads to "45.50   ".
                QTY1 = LSet(VB6.Format(Val(MRP1), "#####.00"), RateWidth)


                'START: MRP PRINTING COLUMN

                For Ir = 1 To LineNo - 1

                    If Ir = CPmrp Then

                        mod2 = Printline(CInt(Ir))
                        XN = Len(mod2)
                        For T = XN To 1 Step -1
                            If Mid(mod2, T, 1) = "," Then
                                Exit For
                            End If
                        Next
                        ' The mrpprint caption is joined to the padded value with no separator,
                        ' unlike the sale and trade rates, which get one space.
                        OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T)) & Chr(34) & CPmrpPrint + QTY1 & Chr(34)

                        Printline1(CInt(Ir)) = OLDCPbarcode

                        If Rs1.Fields("page2").Value = True Then
                            For ii = 1 To PPack 'ROUND
                                Ir = Ir + 1
                                mod2 = Printline(CInt(Ir))
                                XN = Len(mod2)
                                For T = XN To 1 Step -1
                                    If Mid(mod2, T, 1) = "," Then
                                        Exit For
                                    End If
                                Next
                                OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T)) & Chr(34) & CPmrpPrint + QTY1 & Chr(34)
                                Printline1(CInt(Ir)) = OLDCPbarcode
                            Next

                        End If

                    End If

                Next 'LINENO

                'End MRP Printing Column

            End If


            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecPrnname))) Then
                If rsstock.Fields("Rack").Value = True Then
                    CPRack = rsstock.Fields("RackCol").Value
                    CrackNopr = LTrim(RTrim(rsstock.Fields("RackPrintName").Value))
                    For Ir = 1 To LineNo - 1
                        If Ir = CPRack Then
                            mod2 = Printline(CInt(Ir))
                            XN = Len(mod2)
                            For T = XN To 1 Step -1
                                If Mid(mod2, T, 1) = "," Then
                                    Exit For
                                End If
                            Next

                            ' The RackPrintName caption is prefixed directly to the product's Rack
                            ' value.
                            OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T)) & """" & CrackNopr + CrackNo & Chr(34)
                            Printline1(CInt(Ir)) = OLDCPbarcode
                            If Rs1.Fields("page2").Value = True Then
                                For ii = 1 To PPack 'ROUND
                                    Ir = Ir + 1
                                    mod2 = Printline(CInt(Ir))
                                    XN = Len(mod2)
                                    For T = XN To 1 Step -1
                                        If Mid(mod2, T, 1) = "," Then
                                            Exit For
                                        End If
                                    Next

                                    OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T)) & """" & CrackNopr + CrackNo & Chr(34)
                                    Printline1(CInt(Ir)) = OLDCPbarcode
                                Next
                            End If

                        End If
                    Next
                End If
            End If

            If Rs1.Fields("salerate").Value = True Then
                CPsaleratePrint = Rs1.Fields("salerateprint").Value
                CPSC = Rs1.Fields("saleratecol").Value

                ' RSet right-aligns in RateWidth: 45.5 gives "   45.50". Caption and value are
                ' joined by one space below.
                QTY1 = RSet(VB6.Format(Val(SRATE1), "#####.00"), RateWidth)

                For Ir = 1 To LineNo - 1
                    If Ir = CPSC Then
                        mod2 = Printline(CInt(Ir))
                        XN = Len(mod2)
                        For T = XN To 1 Step -1
                            If Mid(mod2, T, 1) = "," Then
                                Exit For
                            End If
                        Next


                        OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T)) & Chr(34) & CPsaleratePrint & " " & QTY1 & Chr(34)
                        Printline1(CInt(Ir)) = OLDCPbarcode
                        If Rs1.Fields("page2").Value = True Then
                            For ii = 1 To PPack 'ROUND
                                'POINTER MOVED OVER HERE...
                                Ir = Ir + 1
                                mod2 = Printline(CInt(Ir))
                                XN = Len(mod2)
                                For T = XN To 1 Step -1
                                    If Mid(mod2, T, 1) = "," Then
                                        Exit For
                                    End If
                                Next
                                OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T)) & Chr(34) & CPsaleratePrint & " " & QTY1 & Chr(34)
                                Printline1(CInt(Ir)) = OLDCPbarcode
                            Next
                        End If

                    End If
                Next
            End If

            If Rs1.Fields("traderate").Value = True Then
                CPtraderatePrint = Rs1.Fields("traderateprint").Value
                CPTC = Rs1.Fields("traderatecol").Value
                QTY1 = RSet(VB6.Format(Val(TRATE1), "#####.00"), RateWidth)
                For Ir = 1 To LineNo - 1
                    If Ir = CPTC Then
                        mod2 = Printline(CInt(Ir))
                        XN = Len(mod2)
                        For T = XN To 1 Step -1
                            If Mid(mod2, T, 1) = "," Then
                                Exit For
                            End If
                        Next
                        OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T)) & Chr(34) & CPtraderatePrint & " " & QTY1 & Chr(34)
                        Printline1(CInt(Ir)) = OLDCPbarcode
                        If Rs1.Fields("page2").Value = True Then
                            For ii = 1 To PPack 'ROUND
                                'POINTER MOVED OVER HERE...
                                Ir = Ir + 1
                                mod2 = Printline(CInt(Ir))
                                XN = Len(mod2)
                                For T = XN To 1 Step -1
                                    If Mid(mod2, T, 1) = "," Then
                                        Exit For
                                    End If
                                Next
                                OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T)) & Chr(34) & CPtraderatePrint & " " & QTY1 & Chr(34)
                                Printline1(CInt(Ir)) = OLDCPbarcode
                            Next
                        End If

                    End If
                Next
            End If
            'PRINT EANCODE
            CEanCode = ""
            If Rs1.Fields("productcode").Value = True Then
                tmpmcode = Rs1.Fields("productcodecol").Value
                tmpProductCode = Rs1.Fields("productcodeprintsize").Value
                ' Product code layout follows productcodeprintsize. Sizes 13 and 8 format pno with
                ' at least five digits and right-justify it in 13 or 8 characters; any other size
                ' prints pno unchanged. Example: pno 42 at size 13 gives eight spaces then
                ' "00042". Size 8 reuses QTY1, whose rate text has already been written to the
                ' lines above.
                If tmpProductCode = 13 Then
                    tmpProductCode1 = RSet(VB6.Format(PCode, "00000"), EanWidth)
                ElseIf (tmpProductCode = 8) Then
                    QTY1 = RSet(VB6.Format(PCode, "00000"), RateWidth)
                Else
                    CEanCode = PCode
                End If
                For Ir = 1 To LineNo - 1
                    If Ir = tmpmcode Then
                        mod2 = Printline(CInt(Ir))
                        XN = Len(mod2)
                        For T = XN To 1 Step -1
                            If Mid(mod2, T, 1) = "," Then
                                Exit For
                            End If
                        Next
                        If tmpProductCode = 13 Then
                            OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T)) & Chr(34) & tmpProductCode1 & Chr(34)
                        ElseIf (tmpProductCode = 8) Then
                            OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T)) & Chr(34) & QTY1 & Chr(34)
                        Else
                            OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T)) & Chr(34) & CEanCode & Chr(34)
                        End If
                        Printline1(CInt(Ir)) = OLDCPbarcode
                        If Rs1.Fields("page2").Value = True Then
                            For ii = 1 To PPack 'ROUND
                                'POINTER MOVED OVER HERE...
                                Ir = Ir + 1
                                mod2 = Printline(CInt(Ir))
                                XN = Len(mod2)
                                For T = XN To 1 Step -1
                                    If Mid(mod2, T, 1) = "," Then
                                        Exit For
                                    End If
                                Next
                                If tmpProductCode = 13 Then
                                    OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T)) & Chr(34) & tmpProductCode1 & Chr(34)
                                ElseIf (tmpProductCode = 8) Then
                                    OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T)) & Chr(34) & QTY1 & Chr(34)
                                Else
                                    OLDCPbarcode = Left(mod2, Len(mod2) - (Len(mod2) - T)) & Chr(34) & CEanCode & Chr(34)
                                End If
                                Printline1(CInt(Ir)) = OLDCPbarcode
                            Next
                        End If

                    End If
                Next
            End If

            ' The whole working copy for this stock row, including untouched template lines, is
            ' written as one label block, with TAB(1) starting each line at column 1.
            For Ir = 1 To LineNo - 1
                Print(1, TAB(1), Printline1(CInt(Ir)))
            Next

            ts.MoveNext()
        Loop

        ' After all rows a final carriage return is written. Both the template and output files
        ' are then closed, so the job file is complete before the dialog opens.
        Print(1, Chr(13))

        FileClose(3)
        FileClose(1)

        ' ShowDialog is modal, so this method returns only after the user closes the dialog.
        Call PrintDialog.ShowDialog()


    End Function


End Module
