' Builds a label print file for the purchase or transfer-in documents whose serial numbers are
' passed in. The label layout comes from the distributionparameter row named RecNm. Extra options
' come from the distributionpara row with the same name. The template text file named in the
' layout is read once into an array. Then, for each detail row of each document, a fresh copy of
' the template is edited line by line: configured lines get a barcode, name, group, batch,
' manufacturer, MRP, sale rate, product code or quantity. The copy is printed to a randomly named
' text file, which is closed before the print dialog form is shown.
Option Strict Off
Option Explicit On

Imports System.Globalization
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility

Partial Module Module3

    ''' <summary>
    ''' Turns a comma-separated list into an SQL IN-list body. Items are split on every comma and
    ''' trimmed. Numbers and empty items are kept as they are. Items already wrapped in single
    ''' quotes are unwrapped, unescaped and re-escaped, so they are not doubled twice. Anything else
    ''' is quoted with its apostrophes doubled. For example, "12, ab, 'o''k'" becomes
    ''' "12,'ab','o''k'": "o''k" is unescaped to "o'k" and then escaped back.
    ''' </summary>
    Private Function SqlValueList(list As String) As String
        Dim parts() As String = Split(list, ",")
        Dim d As Double
        For k As Integer = 0 To UBound(parts)
            Dim item As String = Trim(parts(k))
            ' The parse uses the invariant culture with Float style, so "1.5" and "1e3" count as
            ' numbers whatever the machine's locale is.
            If item = "" OrElse Double.TryParse(item, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then
                parts(k) = item
            ElseIf Len(item) >= 2 AndAlso Left(item, 1) = "'" AndAlso Right(item, 1) = "'" Then
                ' Dropping the outer quotes and collapsing '' to ' first means an item the caller
                ' already escaped ends up with single doubling, not quadrupled apostrophes.
                parts(k) = "'" & Replace(Replace(Mid(item, 2, Len(item) - 2), "''", "'"), "'", "''") & "'"
            Else
                parts(k) = "'" & Replace(item, "'", "''") & "'"
            End If
        Next k
        Return Join(parts, ",")
    End Function

    Public Function PrintLabelPurchase302(RecNm As String, P_Sno As String, Pno1 As String, P_Type As String, R_Qty As Integer)
        ' From here on, a runtime error does not stop the function. Execution resumes at the next
        ' statement, so later steps see whatever values were last assigned.
        On Error Resume Next
        Dim RecNm02, MyPara, MyTbl
        ' Of these preset numbers, RateLen (8) is the pad width for rate and 8-wide product code
        ' text, and qtybill (13) is the pad width for 13-wide product code text.
        Dim MyFld3 = "", MyNo3 = 25, BCol = "", BPrnSize = "", BarCodeText = "", MCol = "", MType = "", MTypeNo = 4, PNm = "", Ptype1 = 5, PName = "", PCol = 6
        Dim PPrintName As String = "", PPrintCol = 7, RatePrt As String = "", RateLen = 8, mfgName As String = "", mfgNo = 9, mfg1 As String = "", mfgColNo = 10, diffrentbtrnopno As String = "", mfgPrintNo = 11, Rs1 As String = "", qtybill = 13
        ' LineStg keeps the template lines exactly as read, from index 1 upward. LineStg1 is the
        ' per-row working copy that gets edited and printed.
        Dim LineStg(100) As Object, LineStg1(100) As Object, LineStg2 As String = ""
        Dim rs3 As New Recordset
        Dim rs32 As New Recordset
        Dim Hsno3(20) As Integer
        Dim HpColName3(20) As String
        Dim rstm As New Recordset
        Dim MyArea3, pr3
        Dim str_PprintName As String = ""
        Dim rspara As New Recordset
        ' rspara supplies the on/off flags, template line numbers and print sizes for every field.
        ' Apostrophes in RecNm are doubled before it is embedded in the query.
        rspara.Open("select * from distributionparameter where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, 3, -1)
        Dim rsdistribution As New Recordset
        ' Only the current row of rsdistribution is ever read; the recordset is never moved.
        rsdistribution.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, 3, -1)

        ' With no layout row, nothing is opened or printed.
        If rspara.RecordCount <= 0 Then
            MsgBox("Printing Record Not Found", MsgBoxStyle.Information)
            Exit Function
        End If
        Dim rs0 As New Recordset
        RecNm02 = ""
        Dim rsord As Object = 1
        ' RecNm02 receives the stored recordname. The distributionpara-only options below run only
        ' when RecNm matches it after trimming and ignoring case. When no row exists, RecNm02
        ' stays "" and rsord stays 1.
        rs0.Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, 3, -1)
        Dim RecCnt02
        RecCnt02 = 0
        RecCnt02 = rs0.RecordCount
        If RecCnt02 > 0 Then
            RecNm02 = rs0!recordname
            rsord = rs0!MfgPrintStyle
        End If
        ' A P_Type of "1" selects the purchase header and detail tables; any other value selects
        ' the transfer-in tables.
        If P_Type = "1" Then
            MyArea3 = "Purchase"
            MyPara = "purchasedetail"
        Else
            MyArea3 = "TransferIn"
            MyPara = "transferindetail"
        End If
        ' Header rows for the listed serials are returned in numeric sno order, so "10" follows
        ' "9". If none match, the function returns before any file is created.
        rs3.Open("select  " & MyArea3 & ".* from " & MyArea3 & " where sno in (" & SqlValueList(P_Sno) & ") order by val(sno)", G_Con, 3, -1)
        If rs3.RecordCount > 0 Then
            rs3.MoveFirst()
        Else
            Exit Function
        End If

        Dim rs As String
        ' The layout's line1 field names the template file, relative to WAreaAppPath.
        rs = LTrim(RTrim(rspara!line1))
        Dim i
        i = 1
        ' Each template line is stored trimmed. After the loop, i is one past the last line, which
        ' is why every later loop runs from 1 to i - 1. A 5-line template leaves i = 6.
        FileOpen(3, WAreaAppPath + rs, OpenMode.Input)
        Do While Not EOF(3)
            Dim LineFlag As Object
            LineStg2 = LineInput(3)
            LineFlag = 1
            LineStg(i) = LTrim(RTrim(LineStg2))
            i = i + 1
        Loop
        Dim ra As Object
        Do
            ' The name combines a random number from 1 to 99999 with the day of the month: 4521 on
            ' the 7th gives "\T45217.txt". When that file already exists, its name is shown and
            ' another number is drawn.
            ra = Int((99999 * Rnd()) + 1)
            PFile = "\T" & LTrim(Str(ra)) & Now.Day & ".txt"
            If Dir(WAreaAppPath + PFile) <> "" Then
                MsgBox(PFile)
            Else
                Exit Do
            End If
        Loop
        FileOpen(1, WAreaAppPath + PFile, OpenMode.Output)
        If rs3.RecordCount > 0 Then
            rs3.MoveFirst()
        End If
        ' TearOff runs once, after the output file is open and before any label is written.
        Call TearOff()

        Dim bcolsno, page2pos, page2posline, qty, sno, qtyval, qtycol, productcolno As Object
        Dim mfgPrt, batch, PDNm, BarCodeNo, ProductPrintNameCol, ProdgroupCol, batchno, mfgcol, qtycolno, mrpcol, mrpprint, saleratecol, salerateprint, productcodecol, PrdCode As Object
        Dim bb1 As Object
        Dim j, qq1, pg1 As Integer
        Dim productcodestyle As Integer
        productcodestyle = 1
        ' The outer loop walks the header rows; the inner loop below walks each header's detail
        ' rows. Every detail row produces one full copy of the template.
        While Not rs3.EOF
            Dim pr4, PrdPno1, PName1, mrpurchase, salerate, prKg As Object

            sno = rs3!sno
            If rs32.State = 1 Then rs32.Close()
            ' An empty Pno1 prints every detail line of the serial. Otherwise only the products
            ' whose pno1 is in the list are printed. The product join supplies the print name,
            ' group, name, code (prdpno) and mfg.
            If Pno1 = "" Then
                rs32.Open("select " & MyPara & ".*,ProductPrintName,groupname,product.pname,product.pno as prdpno,mfg from " & MyPara & " left join product on " & MyPara & ".pno1=product.pno1 where sno = '" & Replace(LTrim(sno), "'", "''") & "'", G_Con, 3, -1)
            Else
                rs32.Open("select " & MyPara & ".*,ProductPrintName,groupname,product.pname,product.pno as prdpno,mfg from " & MyPara & " left join product on " & MyPara & ".pno1=product.pno1 where sno = '" & Replace(LTrim(sno), "'", "''") & "' AND " & MyPara & ".pno1 in (" & SqlValueList(Pno1) & ")", G_Con, 3, -1)
            End If
            If rs32.RecordCount > 0 Then
                rs32.MoveFirst()
            End If
            While Not rs32.EOF
                ' The working copy is reset from the pristine template for every row, so values
                ' written for the previous row never carry over.
                For bb1 = 1 To i - 1
                    LineStg1(bb1) = LineStg(bb1)
                Next bb1
                If Not rsdistribution.EOF Then
                    productcodestyle = (rsdistribution!productcodestyle)
                Else
                    productcodestyle = 1
                End If

                ' page2pos is how many lines right after a configured field line receive the same
                ' value when page2 is on. The field loops advance j over those lines, so they are
                ' not matched again.
                page2pos = rspara!page2pos
                page2posline = 1
                page2posline = rspara!page2posline
                PrdPno1 = rs32!pno1
                PName1 = RTrim(rs32!pname)
                str_PprintName = RTrim(rs32!ProductPrintName)
                pr4 = RTrim(rs32!prdpno)
                mfgPrt = RTrim(rspara!mfgprint)
                batch = RTrim(rs32!batchno)
                PDNm = RTrim(rs32!groupname)
                ' The manufacturer text is chosen as follows. With a matching distributionpara
                ' row, style 2 prints the product's mfg. Style 3 prints the detail row's MfgBy,
                ' falling back to the product's mfg when MfgBy is null or blank. Other styles, and
                ' a missing row, print the layout's fixed line2 text.
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecNm02))) Then
                    If rsord = 2 Then 'print  mfg blank
                        mfgPrt = ""
                        If Not IsDBNull(rs32!mfg) Then
                            mfgPrt = RTrim(rs32!mfg)
                        Else
                            mfgPrt = ""
                        End If
                    ElseIf rsord = 3 Then  'print from blank mfgby when mfgby is blank then print mfg
                        mfgPrt = ""
                        If Not IsDBNull(rs32!MfgBy) Then
                            mfgPrt = LTrim(RTrim(rs32!MfgBy))
                        End If
                        If mfgPrt = "" Then
                            If Not IsDBNull(rs32!mfg) Then
                                mfgPrt = RTrim(rs32!mfg)
                            Else

                                mfgPrt = ""
                            End If
                        End If

                    Else
                        mfgPrt = RTrim(rspara!line2)
                    End If
                Else
                    mfgPrt = RTrim(rspara!line2)
                End If
                ' A non-zero R_Qty overrides the row's quantity for every row. Otherwise the row
                ' prints billed, free and replacement quantities added together.
                If R_Qty <> 0 Then
                    qty = Val(R_Qty)
                Else
                    qty = rs32!qtybilled + rs32!qtyfree + rs32!qtyrepl
                End If
                mrpurchase = rs32!mrp
                salerate = rs32!salerate
                ' The barcode content depends on the barcodeactive parameter. With 2, an MRP of
                ' 125.5 and pno1 42 give "125.5 42", because LTrim strips the leading space Str
                ' adds to positive numbers. Values 5, -5 and 6 give batch then product code.
                ' Values 7 and -7 give product code then batch. 1 and any other value give the
                ' product code alone.
                If rspara!sno = True Then
                    If GetParameterDataTable("barcodeactive", False, 0) = 1 Then
                        bcolsno = rspara!snocol
                        BarCodeNo = LTrim((pr4))
                    ElseIf GetParameterDataTable("barcodeactive", False, 0) = 2 Then
                        bcolsno = rspara!snocol
                        BarCodeNo = LTrim(Str(mrpurchase)) + " " + LTrim(Str(PrdPno1))
                    ElseIf GetParameterDataTable("barcodeactive", False, 0) = 3 Then
                        bcolsno = rspara!snocol
                        BarCodeNo = LTrim(Str(mrpurchase)) + LTrim(RTrim(batch)) + "  " + LTrim(Str(PrdPno1))
                    ElseIf GetParameterDataTable("barcodeactive", False, 0) = 5 Then
                        bcolsno = rspara!snocol
                        BarCodeNo = LTrim(RTrim(batch)) + " " + LTrim(RTrim(pr4))
                    ElseIf GetParameterDataTable("barcodeactive", False, 0) = -5 Then
                        bcolsno = rspara!snocol
                        BarCodeNo = LTrim(RTrim(batch)) + " " + LTrim(RTrim(pr4))
                    ElseIf GetParameterDataTable("barcodeactive", False, 0) = 6 Then
                        bcolsno = rspara!snocol
                        BarCodeNo = LTrim(RTrim(batch)) + " " + LTrim(RTrim(pr4))
                    ElseIf GetParameterDataTable("barcodeactive", False, 0) = 7 Then
                        bcolsno = rspara!snocol
                        BarCodeNo = LTrim(RTrim(pr4)) + " " + LTrim(RTrim(batch))
                    ElseIf GetParameterDataTable("barcodeactive", False, 0) = -7 Then
                        bcolsno = rspara!snocol
                        BarCodeNo = LTrim(RTrim(pr4)) + " " + LTrim(RTrim(batch))
                    Else
                        bcolsno = rspara!snocol
                        BarCodeNo = LTrim((pr4))
                    End If

                    ' On the barcode line, the template is kept up to the last comma plus one more
                    ' character, and the barcode and a closing quote are appended. For example,
                    ' A,B,"old" (last comma at position 4) becomes A,B," followed by the code and
                    ' ". A line with no comma leaves qq1 at 0, so only its first character is
                    ' kept.
                    For j = 1 To (i - 1)
                        If j = bcolsno Then
                            qtyval = LineStg(j)
                            For qq1 = Len(qtyval) To 1 Step -1
                                If Mid(qtyval, qq1, 1) = "," Then
                                    Exit For
                                End If
                            Next qq1
                            ' qtycol is assigned only in the product-code block further down. It
                            ' is empty on the first row and holds the previous row's product code
                            ' print size afterwards. When that is 13 or more, the literal !100 is
                            ' inserted after the first 12 barcode characters.
                            If qtycol >= 13 Then
                                LineStg2 = Left(qtyval, (Len(qtyval) - (Len(qtyval) - qq1) + 1)) + Left(BarCodeNo, 12) + "!100" + Mid(BarCodeNo, 13) + Chr(34)
                            Else
                                LineStg2 = Left(qtyval, (Len(qtyval) - (Len(qtyval) - qq1) + 1)) & BarCodeNo & Chr(34)
                            End If
                            LineStg1(j) = LineStg2
                            ' With page2 on, the next page2pos template lines get the same
                            ' barcode, and j is moved past them.
                            If rspara!page2 = True Then
                                For pg1 = 1 To page2pos
                                    j = j + 1
                                    qtyval = LineStg(j)
                                    For qq1 = Len(qtyval) To 1 Step -1

                                        If Mid(qtyval, qq1, 1) = "," Then
                                            Exit For
                                        End If
                                    Next qq1
                                    If qtycol >= 13 Then
                                        LineStg2 = Left(qtyval, (Len(qtyval) - (Len(qtyval) - qq1) + 1)) + Left(BarCodeNo, 12) + "!100" + Mid(BarCodeNo, 13) + Chr(34)
                                    Else
                                        LineStg2 = Left(qtyval, (Len(qtyval) - (Len(qtyval) - qq1) + 1)) & BarCodeNo & Chr(34)
                                    End If
                                    LineStg1(j) = LineStg2
                                Next pg1
                            End If
                        End If
                    Next j
                End If
                ' The branches that use PName1 cut it to productprintsize characters and then
                ' centre it with AlignCentre. With size 10, "PARACETAMOL 500" is cut to
                ' "PARACETAMO" before centring.
                If rspara!product = True Then
                    productcolno = rspara!productcol
                    If GetParameterDataTable("productprintname", False, 0) = False Then
                        If GetParameterDataTable("productprintname", False, 0) = True Then
                            If Len(Mytable8!ProductPrintName) > 0 Then
                                PName1 = Mid(Mytable8!ProductPrintName, 1, rspara!productprintsize)
                                PName1 = AlignCentre(PName1, rspara!productprintsize)
                            Else
                                PName1 = Mid(PName1, 1, rspara!productprintsize)
                                PName1 = AlignCentre(PName1, rspara!productprintsize)
                            End If
                        Else
                            PName1 = Mid(PName1, 1, rspara!productprintsize)
                            PName1 = AlignCentre(PName1, rspara!productprintsize)
                        End If
                    Else
                        PName1 = Mid(PName1, 1, rspara!productprintsize)
                        PName1 = AlignCentre(PName1, rspara!productprintsize)
                    End If

                    For j = 1 To (i - 1)

                        If j = productcolno Then
                            qtyval = LineStg(j)

                            For qq1 = Len(qtyval) To 1 Step -1

                                If Mid(qtyval, qq1, 1) = "," Then
                                    Exit For
                                End If
                            Next qq1
                            ' Unlike the barcode line, the text is kept only through the last
                            ' comma, and both quotes are added here. For example, A,B,"old"
                            ' becomes A,B,"<name>".
                            LineStg2 = Left(qtyval, (Len(qtyval) - (Len(qtyval) - qq1))) & Chr(34) & PName1 & Chr(34)
                            LineStg1(j) = LineStg2
                            If rspara!page2 = True Then
                                For pg1 = 1 To page2pos
                                    j = j + 1
                                    qtyval = LineStg(j)
                                    For qq1 = Len(qtyval) To 1 Step -1

                                        If Mid(qtyval, qq1, 1) = "," Then
                                            Exit For
                                        End If
                                    Next qq1
                                    LineStg2 = Left(qtyval, (Len(qtyval) - (Len(qtyval) - qq1))) & Chr(34) & PName1 & Chr(34)
                                    LineStg1(j) = LineStg2
                                Next pg1
                            End If
                        End If
                    Next j
                End If
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecNm02))) Then
                    ' The product print name is written only when the distributionpara row matches
                    ' and enables it.
                    If rsdistribution!ProductPrintName = True Then
                        ProductPrintNameCol = rsdistribution!ProductPrintNameCol
                        If GetParameterDataTable("productprintname", False, 0) = True Then
                            ' The print name is cut and centred only when the productprintname
                            ' parameter is True. Otherwise the trimmed print name is written at
                            ' full length.
                            str_PprintName = Mid(str_PprintName, 1, rsdistribution!ProductPrintNamePrintSize.ToString)
                            str_PprintName = AlignCentre(str_PprintName, rsdistribution!ProductPrintNamePrintSize.ToString)
                        End If
                        For j = 1 To (i - 1)
                            If j = ProductPrintNameCol Then
                                qtyval = LineStg(j)
                                For qq1 = Len(qtyval) To 1 Step -1
                                    If Mid(qtyval, qq1, 1) = "," Then
                                        Exit For
                                    End If
                                Next qq1
                                LineStg2 = Left(qtyval, (Len(qtyval) - (Len(qtyval) - qq1))) & Chr(34) & str_PprintName & Chr(34)
                                LineStg1(j) = LineStg2
                                If rspara!page2 = True Then
                                    For pg1 = 1 To page2pos
                                        j = j + 1
                                        qtyval = LineStg(j)
                                        For qq1 = Len(qtyval) To 1 Step -1
                                            If Mid(qtyval, qq1, 1) = "," Then
                                                Exit For
                                            End If
                                        Next qq1
                                        LineStg2 = Left(qtyval, (Len(qtyval) - (Len(qtyval) - qq1))) & Chr(34) & str_PprintName & Chr(34)
                                        LineStg1(j) = LineStg2
                                    Next pg1
                                End If
                            End If

                        Next j
                    End If
                End If

                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecNm02))) Then
                    If rsdistribution!Prodgroup = True Then
                        ProdgroupCol = rsdistribution!ProdgroupCol
                        ' The group name is cut to ProdgroupPrintsize characters but, unlike the
                        ' names above, it is not centred.
                        PDNm = Mid(PDNm, 1, rsdistribution!ProdgroupPrintsize)
                        For j = 1 To (i - 1)
                            If j = ProdgroupCol Then
                                qtyval = LineStg(j)
                                For qq1 = Len(qtyval) To 1 Step -1
                                    If Mid(qtyval, qq1, 1) = "," Then
                                        Exit For
                                    End If
                                Next qq1
                                LineStg2 = Left(qtyval, (Len(qtyval) - (Len(qtyval) - qq1))) & Chr(34) & PDNm & Chr(34)
                                LineStg1(j) = LineStg2

                                If rspara!page2 = True Then
                                    For pg1 = 1 To page2pos
                                        j = j + 1
                                        qtyval = LineStg(j)
                                        For qq1 = Len(qtyval) To 1 Step -1
                                            If Mid(qtyval, qq1, 1) = "," Then
                                                Exit For
                                            End If
                                        Next qq1
                                        LineStg2 = Left(qtyval, (Len(qtyval) - (Len(qtyval) - qq1))) & Chr(34) & PDNm & Chr(34)
                                        LineStg1(j) = LineStg2
                                    Next pg1
                                End If
                            End If
                        Next j
                    End If
                End If
                If rspara!batch = True Then
                    batchno = rspara!batchcol
                    ' The batch is cut to batchprintsize characters and is not centred.
                    batch = Mid(batch, 1, rspara!batchprintsize)
                    For j = 1 To (i - 1)
                        If j = batchno Then
                            qtyval = LineStg(j)
                            For qq1 = Len(qtyval) To 1 Step -1
                                If Mid(qtyval, qq1, 1) = "," Then
                                    Exit For
                                End If
                            Next qq1
                            LineStg2 = Left(qtyval, (Len(qtyval) - (Len(qtyval) - qq1))) & Chr(34) & batch & Chr(34)
                            LineStg1(j) = LineStg2
                            If rspara!page2 = True Then
                                For pg1 = 1 To page2pos
                                    j = j + 1
                                    qtyval = LineStg(j)
                                    For qq1 = Len(qtyval) To 1 Step -1
                                        If Mid(qtyval, qq1, 1) = "," Then
                                            Exit For
                                        End If
                                    Next qq1
                                    LineStg2 = Left(qtyval, (Len(qtyval) - (Len(qtyval) - qq1))) & Chr(34) & batch & Chr(34)
                                    LineStg1(j) = LineStg2
                                Next pg1
                            End If
                        End If
                    Next j
                End If
                If rspara!mfg = True Then
                    mfgcol = rspara!mfgcol
                    ' The manufacturer text chosen above is cut to mfgprintsize characters and
                    ' centred.
                    mfgPrt = Mid(mfgPrt, 1, rspara!mfgprintsize)
                    mfgPrt = AlignCentre(mfgPrt, rspara!mfgprintsize)
                    For j = 1 To (i - 1)
                        If j = mfgcol Then
                            qtyval = LineStg(j)
                            For qq1 = Len(qtyval) To 1 Step -1
                                If Mid(qtyval, qq1, 1) = "," Then
                                    Exit For
                                End If
                            Next qq1
                            LineStg2 = Left(qtyval, (Len(qtyval) - (Len(qtyval) - qq1))) & Chr(34) & mfgPrt & Chr(34)
                            LineStg1(j) = LineStg2

                            If rspara!page2 = True Then
                                For pg1 = 1 To page2pos
                                    j = j + 1
                                    qtyval = LineStg(j)
                                    For qq1 = Len(qtyval) To 1 Step -1
                                        If Mid(qtyval, qq1, 1) = "," Then
                                            Exit For
                                        End If
                                    Next qq1
                                    LineStg2 = Left(qtyval, (Len(qtyval) - (Len(qtyval) - qq1))) & Chr(34) & mfgPrt & Chr(34)
                                    LineStg1(j) = LineStg2
                                Next pg1
                            End If
                        End If
                    Next j
                End If
                ' With page2 on, each printed label carries page2pos + 1 copies, so the label
                ' count is qty divided by that number, rounded up. For example, qty 7 with
                ' page2pos 2 gives Int(7/3) + 1 = 3, while qty 6 gives 2.
                If rspara!page2 = True Then
                    If qty Mod (page2pos + 1) = 0 Then
                        prKg = Int(qty / (page2pos + 1))
                    Else
                        prKg = Int(qty / (page2pos + 1)) + 1
                    End If
                Else
                    prKg = qty
                End If


                ' The quantity line differs from the others. The template is kept through its
                ' first "P", and the count is appended without quotes. For example, XYZP1 with a
                ' count of 3 becomes XYZP3. A line without "P" is kept whole, with the count added
                ' at the end. This line is not copied to the page2 lines.
                If rspara!qty = True Then
                    qtycolno = rspara!qtycol
                    For j = 1 To (i - 1)
                        If j = qtycolno Then
                            qtyval = LineStg(j)
                            For qq1 = 1 To Len(qtyval)
                                If Mid(qtyval, qq1, 1) = "P" Then
                                    Exit For
                                End If
                            Next qq1
                            If rspara!page2 = True Then
                                LineStg2 = Left(qtyval, (qq1)) & LTrim(RTrim(prKg))
                            Else
                                LineStg2 = Left(qtyval, (qq1)) & LTrim(RTrim(qty))
                            End If
                            LineStg1(j) = LineStg2
                        End If
                    Next j
                End If
                If rspara!mrp = True Then
                    mrpcol = rspara!mrpcol
                    mrpprint = LTrim(RTrim(rspara!mrpprint))
                    ' "#####.00" turns 125.5 into "125.50". LSet then pads it on the right to 8
                    ' characters, and the mrpprint prefix is joined to it with no space.
                    RatePrt = LSet(VB6.Format(Val(mrpurchase), "#####.00"), RateLen)
                    For j = 1 To (i - 1)
                        If j = mrpcol Then
                            qtyval = LineStg(j)
                            For qq1 = Len(qtyval) To 1 Step -1
                                If Mid(qtyval, qq1, 1) = "," Then
                                    Exit For
                                End If
                            Next qq1
                            LineStg2 = Left(qtyval, (Len(qtyval) - (Len(qtyval) - qq1))) & Chr(34) & mrpprint + RatePrt & Chr(34)
                            LineStg1(j) = LineStg2
                            If rspara!page2 = True Then
                                For pg1 = 1 To page2pos
                                    j = j + 1
                                    qtyval = LineStg(j)
                                    For qq1 = Len(qtyval) To 1 Step -1
                                        If Mid(qtyval, qq1, 1) = "," Then
                                            Exit For
                                        End If
                                    Next qq1
                                    LineStg2 = Left(qtyval, (Len(qtyval) - (Len(qtyval) - qq1))) & Chr(34) & mrpprint + RatePrt & Chr(34)
                                    LineStg1(j) = LineStg2
                                Next pg1
                            End If
                        End If
                    Next j
                End If
                If rspara!salerate = True Then

                    saleratecol = rspara!saleratecol
                    salerateprint = rspara!salerateprint
                    ' The sale rate is right-aligned in 8 characters, so 125.5 becomes "  125.50".
                    ' It follows its prefix after one space.
                    RatePrt = RSet(VB6.Format(Val(salerate), "#####.00"), RateLen)
                    For j = 1 To (i - 1)
                        If j = saleratecol Then
                            qtyval = LineStg(j)

                            For qq1 = Len(qtyval) To 1 Step -1
                                If Mid(qtyval, qq1, 1) = "," Then
                                    Exit For
                                End If
                            Next qq1
                            LineStg2 = Left(qtyval, (Len(qtyval) - (Len(qtyval) - qq1))) & Chr(34) & salerateprint & " " & RatePrt & Chr(34)
                            LineStg1(j) = LineStg2
                            If rspara!page2 = True Then
                                For pg1 = 1 To page2pos
                                    j = j + 1
                                    qtyval = LineStg(j)
                                    For qq1 = Len(qtyval) To 1 Step -1
                                        If Mid(qtyval, qq1, 1) = "," Then
                                            Exit For
                                        End If
                                    Next qq1
                                    LineStg2 = Left(qtyval, (Len(qtyval) - (Len(qtyval) - qq1))) & Chr(34) & salerateprint & " " & RatePrt & Chr(34)
                                    LineStg1(j) = LineStg2
                                Next pg1
                            End If

                        End If
                    Next j
                End If
                PrdCode = ""
                If rspara!productcode = True Then
                    productcodecol = rspara!productcodecol
                    qtycol = rspara!productcodeprintsize
                    ' The product code print size picks the format. With 13, the code is
                    ' zero-padded to five digits and right-aligned in 13 characters ("42" gives
                    ' eight spaces then "00042"). With 8, the same text is right-aligned in 8
                    ' characters in RatePrt. Any other size uses the raw code. The same qtycol
                    ' value decides the barcode split on the next row.
                    Select Case qtycol
                        Case 13
                            Rs1 = RSet(VB6.Format(pr4, "00000"), qtybill)
                        Case 8
                            RatePrt = RSet(VB6.Format(pr4, "00000"), RateLen)
                        Case Else
                            PrdCode = pr4
                    End Select
                    For j = 1 To (i - 1)
                        If j = productcodecol Then
                            qtyval = LineStg(j)
                            For qq1 = Len(qtyval) To 1 Step -1
                                If Mid(qtyval, qq1, 1) = "," Then
                                    Exit For
                                End If
                            Next qq1
                            If qtycol = 13 Then
                                LineStg2 = Left(qtyval, (Len(qtyval) - (Len(qtyval) - qq1))) & Chr(34) & Rs1 & Chr(34)
                            ElseIf qtycol = 8 Then
                                LineStg2 = Left(qtyval, (Len(qtyval) - (Len(qtyval) - qq1))) & Chr(34) & RatePrt & Chr(34)
                            Else
                                LineStg2 = Left(qtyval, (Len(qtyval) - (Len(qtyval) - qq1))) & Chr(34) & PrdCode & Chr(34)
                            End If
                            LineStg1(j) = LineStg2
                            If rspara!page2 = True Then
                                For pg1 = 1 To page2pos
                                    j = j + 1
                                    qtyval = LineStg(j)
                                    For qq1 = Len(qtyval) To 1 Step -1
                                        If Mid(qtyval, qq1, 1) = "," Then
                                            Exit For
                                        End If
                                    Next qq1
                                    If qtycol = 13 Then
                                        LineStg2 = Left(qtyval, (Len(qtyval) - (Len(qtyval) - qq1))) & Chr(34) & Rs1 & Chr(34)
                                    ElseIf qtycol = 8 Then
                                        LineStg2 = Left(qtyval, (Len(qtyval) - (Len(qtyval) - qq1))) & Chr(34) & RatePrt & Chr(34)
                                    Else
                                        LineStg2 = Left(qtyval, (Len(qtyval) - (Len(qtyval) - qq1))) & Chr(34) & PrdCode & Chr(34)
                                    End If
                                    LineStg1(j) = LineStg2
                                Next pg1
                            End If
                        End If
                    Next j
                End If
                ' Every line of the edited copy is written starting at column 1, so each detail
                ' row appends one whole label block to the output file.
                For j = 1 To i - 1
                    Print(1, TAB(1), LineStg1(j))
                Next j
                rs32.MoveNext()
            End While
            rs3.MoveNext()
        End While
        ' Once all rows are written, a final carriage return is printed, and the template file is
        ' closed along with the output file. The print dialog form is shown modally only after
        ' that.
        Print(1, Chr(13))
        FileClose(3)
        FileClose(1)
        My.Forms.PrintDialog.ShowDialog()
    End Function

End Module
