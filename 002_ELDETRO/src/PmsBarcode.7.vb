' Builds a text file of label commands for the detail lines of chosen purchase or transfer-in
' entries, and checks the value lists that go into its SQL IN clauses.
' BarCodePrintLabelPurchase302 loads the layout settings for one record name from
' distributionparameter and distributionpara. It reads the template named by the line1 setting,
' then walks each header serial number and each matching detail row. For every row it copies the
' template, overwrites the configured lines with quoted product values, and appends the copy to
' the output file. IsSqlValueList must accept the serial and product lists before they are joined
' into queries, and the print dialog is shown only after the template (file 3) and the output
' (file 1) are closed.
Imports System.Data.OleDb
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.VisualBasic.Compatibility

Partial Module PmsBarcode
    ''' <summary>
    ''' RecNm picks the settings row, P_Sno is a comma list of header serials, Pno1 is an optional
    ''' comma list of pno1 values that narrows the products, P_Type "1" selects purchases and
    ''' anything else transfers-in, and a nonzero R_Qty replaces each row's own quantity. The
    ''' function never assigns its return value, so callers always get Nothing.
    ''' </summary>
    Function BarCodePrintLabelPurchase302(ByVal RecNm As String, ByVal P_Sno As String, ByVal Pno1 As String, ByVal P_Type As String, ByVal R_Qty As Integer) As Object
        ' Every failing statement is skipped and the next one runs. For example, RTrim on a DBNull
        ' field raises a conversion error, the assignment is skipped, and the variable keeps
        ' whatever it held before, possibly from an earlier detail row.
        On Error Resume Next
        Dim PRow As Integer = 25
        Dim TopMargine As Integer = 4
        Dim C3 As Integer = 5
        Dim C4 As Integer = 6
        Dim C5 As Integer = 7
        Dim PCol As String
        ' C6 (8) is the padded width for MRP, sale rate, trade rate and the 8-wide product code,
        ' and C10 (13) is the width for the 13-wide product code.
        Dim C6 As Integer = 8
        Dim C7 As Integer = 9
        Dim C8 As Integer = 10
        Dim C9 As Integer = 11
        Dim SPCol As String
        Dim C10 As Integer = 13
        ' LabelLines keeps the trimmed template from index 1 and is never changed after loading.
        ' PrintLines is the working copy that each detail row rebuilds from it.
        Dim LabelLines(100) As Object
        Dim PrintLines(100) As Object
        Dim LineText As String
        Dim RsTemp As New ADODB.Recordset
        Dim RsTemp1 As New ADODB.Recordset
        Dim ErrorFlag(20) As Integer
        Dim ErrorStr(20) As String
        Dim StrToPrint As String
        Dim PrintPName1, PrintPName2, PrintPName4 As String
        Dim i, CopyNo, PrintRow, PrintProdCode, PrintPName, PrintPrno, PrintMfg, batchno, groupname, MRP, Srate, Trate, ChrPos, ProductPrintSize
        Dim TempStr As String = String.Empty
        Dim Rs1 As New ADODB.Recordset
        Dim Rs2 As New ADODB.Recordset
        ' Rs1 supplies on/off flags, template line numbers (the ...col fields), widths and caption
        ' texts, and Rs2 supplies the further flags read below. Quotes in the record name are
        ' doubled before being placed in the SQL. Static cursors are used so RecordCount gives the
        ' real row count.
        Rs1.Open("select * from distributionparameter where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Rs2.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        With Rs1
            ' Only the distributionparameter row is required. Without it the user is told and the
            ' function stops before any file is opened.
            If .RecordCount > 0 Then
            Else
                MsgBox("Printing Record Not Found", MsgBoxStyle.Information)
                Exit Function
            End If
        End With
        Dim RsMfg As New ADODB.Recordset
        Dim j As Integer
        Dim ProductCodeStyle As Integer
        Dim tstr, tstr1 As Object
        Dim PimRecordName, PimPrintStyle
        PimRecordName = ""
        PimPrintStyle = 1
        ' PimRecordName stays "" and PimPrintStyle stays 1 unless a distributionpara row exists.
        ' The later name comparisons decide from these whether the Rs2-driven fields and the
        ' manufacturer styles apply.
        RsMfg.Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Dim Count
        Dim Rs As New ADODB.Recordset
        Dim strsql As String
        Count = 0
        Count = RsMfg.RecordCount
        If Count > 0 Then
            PimRecordName = RsMfg.Fields("recordname").Value
            PimPrintStyle = RsMfg.Fields("MfgPrintStyle").Value
        End If
        Dim P_Name, Ptbl
        ' P_Name is used as the header table name and Ptbl as the detail table name. Every P_Type
        ' other than "1" falls to the transfer-in tables.
        If P_Type = "1" Then
            P_Name = "Purchase"
            Ptbl = "purchasedetail"
        Else
            P_Name = "TransferIn"
            Ptbl = "transferindetail"
        End If
        ' Both lists are joined into IN (...) clauses, so they must pass the value-list check. An
        ' empty P_Sno fails, while an empty Pno1 skips its check and means no product filter.
        If Not IsSqlValueList(P_Sno) Then Exit Function
        If Pno1 <> "" AndAlso Not IsSqlValueList(Pno1) Then Exit Function
        ' Headers are sorted by Val(sno), so serial "10" comes after "9" rather than after "1".
        ' Only the sno of each header row is used afterwards.
        RsTemp.Open("select  " & P_Name & ".* from " & P_Name & " where sno in (" & P_Sno & ") order by val(sno)", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If RsTemp.RecordCount > 0 Then
            RsTemp.MoveFirst()
        Else
            Exit Function
        End If
        Dim LastLine
        ' The template file name comes from the line1 setting, trimmed, and is read from
        ' WAreaAppPath after TryOpenBarcodeTemplate agrees to it.
        LastLine = LTrim(RTrim(Rs1.Fields("line1").Value))
        Dim index
        index = 1
        If Not TryOpenBarcodeTemplate(RecNm, CStr(LastLine)) Then Exit Function
        FileOpen(3, WAreaAppPath + LastLine, OpenMode.Input)
        ' Each template line is trimmed and stored from index 1. After the loop, index is one past
        ' the last line, so every later scan runs 1 To index - 1; a 12-line template leaves index
        ' at 13.
        While Not EOF(3)
            Dim str1, str As String
            Dim AddLine As Integer
            str1 = LineInput(3)
            AddLine = 1
            LabelLines(index) = LTrim(RTrim(str1))
            index = index + 1
        End While
        ' PFile must be settled by TryAssignUniqueBarcodePrintFile before file 1 is opened.
        ' OpenMode.Output creates the file or empties an existing one.
        If Not TryAssignUniqueBarcodePrintFile() Then Exit Function
        FileOpen(1, WAreaAppPath & PFile, OpenMode.Output)
        If RsTemp.RecordCount > 0 Then
            RsTemp.MoveFirst()
        End If
        ' TearOff runs once, after the output is open and before any label text is written.
        Call TearOff()
        ProductCodeStyle = 1
        Dim PrintStrPage2
        Dim SnoData
        Dim SnoDatalen As Integer
        Dim Star, snop, totalsformat
        Dim TotalCopy As Long
        Dim Qty, spstr, spstr1
        Dim Sno
        ' Outer loop: one pass per header serial, each pass querying that serial's detail rows.
        While Not RsTemp.EOF
            Sno = RsTemp.Fields("sno").Value
            ' The detail recordset is reused for every serial, so it is closed first when still
            ' open (State 1).
            If Rs.State = 1 Then Rs.Close()
            If Pno1 = "" Then
                ' The left join keeps detail rows whose pno1 has no product. Their product columns
                ' are then Null, and the RTrim calls on them fail and are skipped under On Error
                ' Resume Next.
                TempStr = "select " & Ptbl & ".*,product.ProductPrintName  As ProductPrintName,product.groupname As groupname,product.pname,product.pno as prdpno,product.mfg,product.Getup,product.Saletax,product.Rack from " & Ptbl & " left join product on " & Ptbl & ".pno1=product.pno1 where sno = '" & Replace(LTrim(Sno), "'", "''") & "'"
                Rs.Open(TempStr, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            Else
                ' Same query, narrowed to the pno1 values in Pno1 (already validated).
                TempStr = "select " & Ptbl & ".*,product.ProductPrintName  As ProductPrintName,product.groupname As groupname,product.pname,product.pno as prdpno,product.mfg,product.Getup,product.Saletax,product.Rack from " & Ptbl & " left join product on " & Ptbl & ".pno1=product.pno1 where sno = '" & Replace(LTrim(Sno), "'", "''") & "' AND " & Ptbl & ".pno1 in (" & Pno1 & ")"
                Rs.Open(TempStr, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            End If
            If Rs.RecordCount > 0 Then
                Rs.MoveFirst()
            End If
            ' Inner loop: each detail row produces one full copy of the template in the output.
            While Not Rs.EOF

                ' PrintLines is reset from the template so values from the previous row never
                ' carry over. Only the lines named by the settings are replaced below.
                For i = 1 To index - 1
                    PrintLines(i) = LabelLines(i)
                Next
                If Rs2.EOF Then
                    ProductCodeStyle = 1
                Else
                    ProductCodeStyle = Rs2.Fields("productcodestyle").Value
                End If
                ' page2pos is the number of extra template lines after each configured line that
                ' repeat the same value. It is used only when the page2 flag is true.
                PrintStrPage2 = Rs1.Fields("page2pos").Value
                PrintRow = 1
                PrintRow = Rs1.Fields("page2posline").Value
                ' PrintProdCode is the detail row's pno1, while PrintPrno is the product table's
                ' pno (aliased prdpno). Different barcode styles use one or the other.
                PrintProdCode = Rs.Fields("pno1").Value
                PrintPName = RTrim(Rs.Fields("pname").Value)
                PrintPName1 = RTrim(Rs.Fields("ProductPrintName").Value)
                PrintPName2 = RTrim(Rs.Fields("Getup").Value)
                PrintPName4 = Rs.Fields("SALETAX").Value
                PrintPrno = RTrim(Rs.Fields("prdpno").Value)
                ' The mfgprint setting read here is replaced by one of the branches below.
                PrintMfg = RTrim(Rs1.Fields("Mfgprint").Value)
                batchno = RTrim(Rs.Fields("batchno").Value)
                groupname = RTrim(Rs.Fields("groupname").Value)
                ' When this record name matches the distributionpara row (ignoring case and outer
                ' spaces), MfgPrintStyle picks the source. Style 2 uses the product's mfg, style 3
                ' uses the detail row's MfgBy and falls back to mfg when that is blank or Null,
                ' style 4 uses the line2 setting, and any other style uses mfg.
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(PimRecordName))) Then
                    If PimPrintStyle = 2 Then
                        PrintMfg = ""
                        If IsDBNull(Rs.Fields("mfg").Value) = False Then
                            PrintMfg = RTrim(Rs.Fields("mfg").Value)
                        Else
                            PrintMfg = ""
                        End If
                    ElseIf PimPrintStyle = 3 Then
                        PrintMfg = ""
                        If IsDBNull(Rs.Fields("MfgBy").Value) = False Then
                            PrintMfg = LTrim(RTrim(Rs.Fields("MfgBy").Value))
                        End If
                        If PrintMfg = "" Then
                            If IsDBNull(Rs.Fields("mfg").Value) = False Then
                                PrintMfg = RTrim(Rs.Fields("mfg").Value)
                            Else
                                PrintMfg = ""
                            End If
                        End If
                    ElseIf PimPrintStyle = 4 Then
                        PrintMfg = ""
                        PrintMfg = RTrim(Rs1.Fields("line2").Value)
                    Else
                        PrintMfg = RTrim(Rs.Fields("mfg").Value)
                    End If
                Else
                    PrintMfg = RTrim(Rs.Fields("mfg").Value)
                End If
                ' A nonzero R_Qty is used for every row. Otherwise the quantity is billed + free +
                ' replacement, e.g. 10 + 2 + 0 = 12 labels.
                If R_Qty <> 0 Then
                    Qty = Val(R_Qty)
                Else
                    Qty = Rs.Fields("qtybilled").Value + Rs.Fields("qtyfree").Value + Rs.Fields("qtyrepl").Value
                End If
                MRP = Rs.Fields("mrp").Value
                Srate = Rs.Fields("salerate").Value
                Trate = Rs.Fields("traderate").Value
                ' Barcode block: the sno flag turns it on, and snocol names the template line
                ' whose text after the last comma becomes the barcode data.
                If Rs1.Fields("sno").Value = True Then
                    Dim TempNo, TempStr1
                    ' barcodeactive decides the barcode text. Values 1 and unknown values give
                    ' pno; 2 gives MRP, space, pno1; 3 gives MRP, batch, two spaces, pno1; 5, -5
                    ' and 6 give batch, space, pno; 7 and -7 give pno, space, batch.
                    If Mytable328.Fields("barcodeactive").Value = 1 Then
                        TempNo = Rs1.Fields("snocol").Value
                        TempStr1 = LTrim(PrintPrno)
                    ElseIf Mytable328.Fields("barcodeactive").Value = 2 Then
                        TempNo = Rs1.Fields("snocol").Value
                        ' Str puts a leading space before positive numbers, which LTrim removes.
                        ' MRP 45.5 and pno1 123 give "45.5 123".
                        TempStr1 = LTrim(Str(MRP)) & Space(1) & LTrim(Str(PrintProdCode))
                    ElseIf Mytable328.Fields("barcodeactive").Value = 3 Then
                        TempNo = Rs1.Fields("snocol").Value
                        TempStr1 = LTrim(Str(MRP)) & LTrim(RTrim(batchno)) & Space(2) & LTrim(Str(PrintProdCode))
                    ElseIf Mytable328.Fields("barcodeactive").Value = 5 Then
                        TempNo = Rs1.Fields("snocol").Value
                        TempStr1 = LTrim(RTrim(batchno)) & Space(1) & LTrim(RTrim(PrintPrno))
                    ElseIf Mytable328.Fields("barcodeactive").Value = -5 Then
                        TempNo = Rs1.Fields("snocol").Value
                        TempStr1 = LTrim(RTrim(batchno)) & Space(1) & LTrim(RTrim(PrintPrno))
                    ElseIf Mytable328.Fields("barcodeactive").Value = 6 Then
                        TempNo = Rs1.Fields("snocol").Value
                        TempStr1 = LTrim(RTrim(batchno)) & Space(1) & LTrim(RTrim(PrintPrno))
                    ElseIf Mytable328.Fields("barcodeactive").Value = 7 Then
                        TempNo = Rs1.Fields("snocol").Value
                        TempStr1 = LTrim(RTrim(PrintPrno)) & Space(1) & LTrim(RTrim(batchno))
                    ElseIf Mytable328.Fields("barcodeactive").Value = -7 Then
                        TempNo = Rs1.Fields("snocol").Value
                        TempStr1 = LTrim(RTrim(PrintPrno)) & Space(1) & LTrim(RTrim(batchno))
                    Else
                        TempNo = Rs1.Fields("snocol").Value
                        TempStr1 = LTrim(PrintPrno)
                    End If
                    For i = 1 To index - 1
                        If i = TempNo Then
                            ' The line is taken from LabelLines, the untouched template, not from
                            ' PrintLines.
                            StrToPrint = LabelLines(i)
                            If Len(StrToPrint) > 0 Then
                                ' Scanning backwards stops ChrPos on the last comma, or leaves it
                                ' at 0 when there is none. For an empty line the scan is skipped
                                ' and ChrPos keeps its previous value.
                                For ChrPos = Len(StrToPrint) To 1 Step -1
                                    If Mid(StrToPrint, ChrPos, 1) = "," Then
                                        Exit For
                                    End If
                                Next
                            End If
                            ' ProductPrintSize is assigned only in the product-code block further
                            ' down. This test therefore sees the value left by an earlier detail
                            ' row, or an empty value (compared as 0) on the first row. From 13 up,
                            ' "!100" is inserted after the 12th character, e.g. "ABCDEFGHIJKLMN"
                            ' becomes "ABCDEFGHIJKL!100MN".
                            If ProductPrintSize >= 13 Then
                                ' The length works out to ChrPos + 1, so the comma and the one
                                ' character after it are kept. Only a closing quote is added. For
                                ' the template B10,20,"0000" the last comma is at 7, Left(…, 8)
                                ' keeps B10,20," and the result is B10,20,"<barcode>".
                                Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos) + 1) & Left(TempStr1, 12) & Chr(33) & "100" & Mid(TempStr1, 13) & Chr(34)
                            Else
                                Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos) + 1) & TempStr1 & Chr(34)
                            End If
                            PrintLines(i) = Star
                            If Rs1.Fields("page2").Value = True Then
                                For CopyNo = 1 To PrintStrPage2

                                    ' Raising i inside the For loop makes the outer scan resume
                                    ' after the last filled line, so those lines are not matched
                                    ' again.
                                    i = i + 1
                                    StrToPrint = LabelLines(i)
                                    If Len(StrToPrint) > 0 Then
                                        For ChrPos = Len(StrToPrint) To 1 Step -1
                                            If Mid(StrToPrint, ChrPos, 1) = "," Then
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    If ProductPrintSize >= 13 Then
                                        Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos) + 1) & Left(TempStr1, 12) & Chr(33) & "100" & Mid(TempStr1, 13) & Chr(34)
                                    Else
                                        Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos) + 1) & TempStr1 & Chr(34)
                                    End If
                                    PrintLines(i) = Star
                                Next
                            End If
                        End If
                    Next
                End If
                If Rs1.Fields("product").Value = True Then
                    Dim TempNo1
                    TempNo1 = Rs1.Fields("productcol").Value
                    ' When this flag is True or False, the name placed on the label ends up as
                    ' pname, cut to productprintsize characters and centred by AlignCentre to that
                    ' width.
                    If Mytable328.Fields("productprintname").Value = False Then
                        If Mytable328.Fields("productprintname").Value = True Then
                            If Len(Mytable8.Fields("ProductPrintName").Value) > 0 Then
                                totalsformat = Mid(Mytable8.Fields("ProductPrintName").Value, 1, (Rs1.Fields("productprintsize").Value))
                                PCol = AlignCentre(totalsformat, Rs1.Fields("productprintsize").Value)
                                PrintPName = PCol
                            Else
                                totalsformat = Mid(PrintPName, 1, (Rs1.Fields("productprintsize").Value))
                                PCol = AlignCentre(totalsformat, Rs1.Fields("productprintsize").Value)
                                PrintPName = PCol
                            End If
                        Else
                            totalsformat = Mid(PrintPName, 1, (Rs1.Fields("productprintsize").Value))
                            PCol = AlignCentre(totalsformat, Rs1.Fields("productprintsize").Value)
                            PrintPName = PCol
                        End If
                    Else
                        totalsformat = Mid(PrintPName, 1, (Rs1.Fields("productprintsize").Value))
                        PCol = AlignCentre(totalsformat, Rs1.Fields("productprintsize").Value)
                        PrintPName = PCol
                    End If
                    For i = 1 To index - 1
                        If i = TempNo1 Then
                            StrToPrint = LabelLines(i)
                            If Len(StrToPrint) > 0 Then
                                For ChrPos = Len(StrToPrint) To 1 Step -1
                                    If Mid(StrToPrint, ChrPos, 1) = "," Then
                                        Exit For
                                    End If
                                Next
                            End If

                            ' Left(…, ChrPos) keeps the text up to and including the last comma,
                            ' and the value is added with its own opening and closing quotes. For
                            ' A10,20,"XXXX" the result is A10,20,"<name>".
                            Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos)) & Chr(34) & PrintPName & Chr(34)
                            PrintLines(i) = Star
                            If Rs1.Fields("page2").Value = True Then
                                For CopyNo = 1 To PrintStrPage2

                                    i = i + 1
                                    StrToPrint = LabelLines(i)
                                    If Len(StrToPrint) > 0 Then
                                        For ChrPos = Len(StrToPrint) To 1 Step -1
                                            If Mid(StrToPrint, ChrPos, 1) = "," Then
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos)) & Chr(34) & PrintPName & Chr(34)
                                    PrintLines(i) = Star
                                Next
                            End If
                        End If
                    Next
                End If
                ' Blocks gated by Rs2 run only for the record name found in distributionpara.
                ' PimRecordName comes only from such a row, so for a non-blank RecNm, Rs2 has a
                ' row to read here.
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(PimRecordName))) Then
                    If Rs2.Fields("ProductPrintName").Value = True Then
                        Dim ProPrintNameNo
                        ProPrintNameNo = Rs2.Fields("ProductPrintNameCol").Value
                        ' The print name is cut to ProductPrintNamePrintSize and centred only when
                        ' this flag is True. Otherwise the trimmed print name is used at full
                        ' length.
                        If Mytable328.Fields("productprintname").Value = True Then
                            totalsformat = Mid(PrintPName1, 1, ((Rs2.Fields("ProductPrintNamePrintSize").Value).ToString))
                            PCol = AlignCentre(totalsformat, (Rs2.Fields("ProductPrintNamePrintSize").Value).ToString)
                            PrintPName1 = PCol
                        End If
                        For i = 1 To index - 1
                            If i = ProPrintNameNo Then
                                StrToPrint = LabelLines(i)
                                If Len(StrToPrint) > 0 Then
                                    For ChrPos = Len(StrToPrint) To 1 Step -1
                                        If Mid(StrToPrint, ChrPos, 1) = "," Then
                                            Exit For
                                        End If
                                    Next
                                End If

                                Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos)) & Chr(34) & PrintPName1 & Chr(34)
                                PrintLines(i) = Star
                                If Rs1.Fields("page2").Value = True Then
                                    For CopyNo = 1 To PrintStrPage2

                                        i = i + 1
                                        StrToPrint = LabelLines(i)
                                        If Len(StrToPrint) > 0 Then
                                            For ChrPos = Len(StrToPrint) To 1 Step -1
                                                If Mid(StrToPrint, ChrPos, 1) = "," Then
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                        Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos)) & Chr(34) & PrintPName1 & Chr(34)
                                        PrintLines(i) = Star
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(PimRecordName))) Then
                    ' The getup text is cut to GetupSize characters and centred to that width. Val
                    ' guards against a non-numeric size, which gives 0 and an empty value.
                    If Rs2.Fields("Getup").Value = True Then
                        Dim ProgetupNo
                        ProgetupNo = Rs2.Fields("GetupCol").Value
                        totalsformat = Mid(PrintPName2, 1, Val((Rs2.Fields("GetupSize").Value).ToString))
                        PCol = AlignCentre(totalsformat, Val((Rs2.Fields("GetupSize").Value).ToString))
                        PrintPName2 = PCol
                        For i = 1 To index - 1
                            If i = ProgetupNo Then
                                StrToPrint = LabelLines(i)
                                If Len(StrToPrint) > 0 Then
                                    For ChrPos = Len(StrToPrint) To 1 Step -1
                                        If Mid(StrToPrint, ChrPos, 1) = "," Then
                                            Exit For
                                        End If
                                    Next
                                End If

                                Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos)) & Chr(34) & PrintPName2 & Chr(34)
                                PrintLines(i) = Star
                                If Rs1.Fields("page2").Value = True Then
                                    For CopyNo = 1 To PrintStrPage2

                                        i = i + 1
                                        StrToPrint = LabelLines(i)
                                        If Len(StrToPrint) > 0 Then
                                            For ChrPos = Len(StrToPrint) To 1 Step -1
                                                If Mid(StrToPrint, ChrPos, 1) = "," Then
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                        Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos)) & Chr(34) & PrintPName2 & Chr(34)
                                        PrintLines(i) = Star
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If

                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(PimRecordName))) Then
                    ' The flag and the width come from distributionparameter, but the template
                    ' line comes from TaxCol in distributionpara. The tax value is cut but not
                    ' centred.
                    If Rs1.Fields("Printtaxtype").Value = True Then
                        Dim taxno
                        taxno = Rs2.Fields("TaxCol").Value
                        PrintPName4 = Mid(PrintPName4, 1, Rs1.Fields("TaxPrintsize").Value)
                        For i = 1 To index - 1
                            If i = taxno Then
                                StrToPrint = LabelLines(i)
                                If Len(StrToPrint) > 0 Then
                                    For ChrPos = Len(StrToPrint) To 1 Step -1
                                        If Mid(StrToPrint, ChrPos, 1) = "," Then
                                            Exit For
                                        End If
                                    Next
                                End If

                                Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos)) & Chr(34) & PrintPName4 & Chr(34)
                                PrintLines(i) = Star
                                If Rs1.Fields("page2").Value = True Then
                                    For CopyNo = 1 To PrintStrPage2

                                        i = i + 1
                                        StrToPrint = LabelLines(i)
                                        If Len(StrToPrint) > 0 Then
                                            For ChrPos = Len(StrToPrint) To 1 Step -1
                                                If Mid(StrToPrint, ChrPos, 1) = "," Then
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                        Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos)) & Chr(34) & PrintPName4 & Chr(34)
                                        PrintLines(i) = Star
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(PimRecordName))) Then
                    ' The group name is cut to ProdgroupPrintsize characters without centring.
                    If Rs2.Fields("Prodgroup").Value = True Then
                        Dim ProdgroupNo
                        ProdgroupNo = Rs2.Fields("ProdgroupCol").Value
                        groupname = Mid(groupname, 1, (Rs2.Fields("ProdgroupPrintsize").Value))
                        For i = 1 To index - 1
                            If i = ProdgroupNo Then
                                StrToPrint = LabelLines(i)
                                If Len(StrToPrint) > 0 Then
                                    For ChrPos = Len(StrToPrint) To 1 Step -1
                                        If Mid(StrToPrint, ChrPos, 1) = "," Then
                                            Exit For
                                        End If
                                    Next
                                End If

                                Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos)) & Chr(34) & groupname & Chr(34)
                                PrintLines(i) = Star
                                If Rs1.Fields("page2").Value = True Then
                                    For CopyNo = 1 To PrintStrPage2

                                        i = i + 1
                                        StrToPrint = LabelLines(i)
                                        If Len(StrToPrint) > 0 Then
                                            For ChrPos = Len(StrToPrint) To 1 Step -1
                                                If Mid(StrToPrint, ChrPos, 1) = "," Then
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                        Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos)) & Chr(34) & groupname & Chr(34)
                                        PrintLines(i) = Star
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If
                ' The batch number is cut to batchprintsize characters without centring. The
                ' shortened value is also what later rows see only through batchno, which is read
                ' again for each row.
                If Rs1.Fields("batch").Value = True Then
                    Dim BatchForLabel
                    BatchForLabel = Rs1.Fields("batchcol").Value
                    batchno = Mid(batchno, 1, (Rs1.Fields("batchprintsize").Value))
                    For i = 1 To index - 1
                        If i = BatchForLabel Then
                            StrToPrint = LabelLines(i)
                            If Len(StrToPrint) > 0 Then
                                For ChrPos = Len(StrToPrint) To 1 Step -1
                                    If Mid(StrToPrint, ChrPos, 1) = "," Then
                                        Exit For
                                    End If
                                Next
                            End If

                            Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos)) & Chr(34) & batchno & Chr(34)
                            PrintLines(i) = Star
                            If Rs1.Fields("page2").Value = True Then
                                For CopyNo = 1 To PrintStrPage2

                                    i = i + 1
                                    StrToPrint = LabelLines(i)
                                    If Len(StrToPrint) > 0 Then
                                        For ChrPos = Len(StrToPrint) To 1 Step -1
                                            If Mid(StrToPrint, ChrPos, 1) = "," Then
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos)) & Chr(34) & batchno & Chr(34)
                                    PrintLines(i) = Star
                                Next
                            End If
                        End If
                    Next
                End If
                ' The manufacturer text chosen above is cut to mfgprintsize and centred to the
                ' same width before it is placed.
                If Rs1.Fields("mfg").Value = True Then
                    Dim MFGForLabel, Mfg2
                    MFGForLabel = Rs1.Fields("mfgcol").Value
                    totalsformat = Mid(PrintMfg, 1, Rs1.Fields("mfgprintsize").Value)
                    PrintMfg = AlignCentre(totalsformat, Rs1.Fields("mfgprintsize").Value)
                    For i = 1 To index - 1
                        If i = MFGForLabel Then
                            StrToPrint = LabelLines(i)
                            If Len(StrToPrint) > 0 Then
                                For ChrPos = Len(StrToPrint) To 1 Step -1
                                    If Mid(StrToPrint, ChrPos, 1) = "," Then
                                        Exit For
                                    End If
                                Next
                            End If

                            Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos)) & Chr(34) & PrintMfg & Chr(34)
                            PrintLines(i) = Star
                            If Rs1.Fields("page2").Value = True Then
                                For CopyNo = 1 To PrintStrPage2

                                    i = i + 1
                                    StrToPrint = LabelLines(i)
                                    If Len(StrToPrint) > 0 Then
                                        For ChrPos = Len(StrToPrint) To 1 Step -1
                                            If Mid(StrToPrint, ChrPos, 1) = "," Then
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos)) & Chr(34) & PrintMfg & Chr(34)
                                    PrintLines(i) = Star
                                Next
                            End If
                        End If
                    Next
                End If
                Dim TotalRow
                ' With page2 on, each printed row carries PrintStrPage2 + 1 labels, so the count
                ' is rounded up. For Qty 10 and page2pos 2, 10 Mod 3 = 1, giving Int(10 / 3) + 1 =
                ' 4 rows.
                If Rs1.Fields("page2").Value = True Then
                    If Qty Mod (PrintStrPage2 + 1) = 0 Then
                        TotalRow = Int(Qty / (PrintStrPage2 + 1))
                    Else
                        TotalRow = Int(Qty / (PrintStrPage2 + 1)) + 1
                    End If
                Else
                    TotalRow = Qty
                End If
                ' The quantity line is not cut at a comma. The text is kept up to the first "P"
                ' and the count is added right after it, e.g. "P1" becomes "P4". With no "P" the
                ' scan ends at Len + 1 and the whole line is kept before the count.
                If Rs1.Fields("qty").Value = True Then
                    Dim qtyno
                    qtyno = Rs1.Fields("qtycol").Value
                    For i = 1 To index - 1
                        If i = qtyno Then
                            StrToPrint = LabelLines(i)
                            For ChrPos = 1 To Len(StrToPrint) Step 1
                                If Mid(StrToPrint, ChrPos, 1) = "P" Then
                                    Exit For
                                End If
                            Next
                            ' Only the page2 layout uses the rounded row count. The plain layout
                            ' prints the raw quantity, and this line is never repeated across
                            ' page2 lines.
                            If Rs1.Fields("page2").Value = True Then
                                Star = Left(StrToPrint, ChrPos) & LTrim(RTrim(TotalRow))
                            Else
                                Star = Left(StrToPrint, ChrPos) & LTrim(RTrim(Qty))
                            End If
                            PrintLines(i) = Star
                        End If
                    Next
                End If
                If Rs1.Fields("mrp").Value = True Then
                    Dim MRPForLabel, MRPPrint
                    MRPForLabel = Rs1.Fields("mrpcol").Value
                    ' The printed value is the mrpprint caption joined directly to the amount,
                    ' with no space between them.
                    MRPPrint = LTrim(RTrim(Rs1.Fields("mrpprint").Value))
                    ' "#####.00" always shows two decimals, and LSet pads on the right to 8, so
                    ' 45.5 becomes "45.50   ".
                    PCol = LSet(VB6.Format(Val(MRP), "#####.00"), C6)
                    For i = 1 To index - 1
                        If i = MRPForLabel Then
                            StrToPrint = LabelLines(i)
                            If Len(StrToPrint) > 0 Then
                                For ChrPos = Len(StrToPrint) To 1 Step -1
                                    If Mid(StrToPrint, ChrPos, 1) = "," Then
                                        Exit For
                                    End If
                                Next
                            End If

                            Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos)) & Chr(34) & MRPPrint + PCol & Chr(34)
                            PrintLines(i) = Star
                            If Rs1.Fields("page2").Value = True Then
                                For CopyNo = 1 To PrintStrPage2

                                    i = i + 1
                                    StrToPrint = LabelLines(i)
                                    If Len(StrToPrint) > 0 Then
                                        For ChrPos = Len(StrToPrint) To 1 Step -1
                                            If Mid(StrToPrint, ChrPos, 1) = "," Then
                                                Exit For
                                            End If
                                        Next
                                    End If

                                    Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos)) & Chr(34) & MRPPrint + PCol & Chr(34)
                                    PrintLines(i) = Star
                                Next
                            End If
                        End If
                    Next
                End If
                If Rs1.Fields("salerate").Value = True Then
                    Dim SRateForLabel, MRP1
                    SRateForLabel = Rs1.Fields("saleratecol").Value
                    ' The sale-rate caption is followed by one space and then the amount.
                    MRP1 = Rs1.Fields("salerateprint").Value
                    ' RSet pads on the left to 8, so 45.5 becomes "   45.50", which lines up the
                    ' decimal points across labels.
                    PCol = RSet(VB6.Format(Val(Srate), "#####.00"), C6)
                    For i = 1 To index - 1
                        If i = SRateForLabel Then
                            StrToPrint = LabelLines(i)
                            If Len(StrToPrint) > 0 Then
                                For ChrPos = Len(StrToPrint) To 1 Step -1
                                    If Mid(StrToPrint, ChrPos, 1) = "," Then
                                        Exit For
                                    End If
                                Next
                            End If

                            Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos)) & Chr(34) & MRP1 & Space(1) & PCol & Chr(34)
                            PrintLines(i) = Star
                            If Rs1.Fields("page2").Value = True Then
                                For CopyNo = 1 To PrintStrPage2

                                    i = i + 1
                                    StrToPrint = LabelLines(i)
                                    If Len(StrToPrint) > 0 Then
                                        For ChrPos = Len(StrToPrint) To 1 Step -1
                                            If Mid(StrToPrint, ChrPos, 1) = "," Then
                                                Exit For
                                            End If
                                        Next
                                    End If

                                    Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos)) & Chr(34) & MRP1 & Space(1) & PCol & Chr(34)
                                    PrintLines(i) = Star
                                Next
                            End If
                        End If
                    Next
                End If
                If Rs1.Fields("traderate").Value = True Then
                    Dim TRateForLabel, MRP2
                    TRateForLabel = Rs1.Fields("traderatecol").Value
                    MRP2 = Rs1.Fields("traderateprint").Value
                    ' The trade rate is right-aligned to 8 characters the same way as the sale
                    ' rate, with its own caption from traderateprint.
                    PCol = RSet(Format(Val(Trate), "#####.00"), C6)
                    For i = 1 To index - 1
                        If i = TRateForLabel Then
                            StrToPrint = LabelLines(i)
                            If Len(StrToPrint) > 0 Then
                                For ChrPos = Len(StrToPrint) To 1 Step -1
                                    If Mid(StrToPrint, ChrPos, 1) = "," Then
                                        Exit For
                                    End If
                                Next
                            End If

                            Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos)) & Chr(34) & MRP2 & Space(1) & PCol & Chr(34)
                            PrintLines(i) = Star
                            If Rs1.Fields("page2").Value = True Then
                                For CopyNo = 1 To PrintStrPage2

                                    i = i + 1
                                    StrToPrint = LabelLines(i)
                                    If Len(StrToPrint) > 0 Then
                                        For ChrPos = Len(StrToPrint) To 1 Step -1
                                            If Mid(StrToPrint, ChrPos, 1) = "," Then
                                                Exit For
                                            End If
                                        Next
                                    End If

                                    Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos)) & Chr(34) & MRP2 & Space(1) & PCol & Chr(34)
                                    PrintLines(i) = Star
                                Next
                            End If
                        End If
                    Next
                End If
                Dim ProductCodeText As String
                ProductCodeText = ""
                ' This block also sets ProductPrintSize, which the barcode block of the next
                ' detail row reads.
                If Rs1.Fields("productcode").Value = True Then
                    Dim CodeForLabel
                    CodeForLabel = Rs1.Fields("productcodecol").Value
                    ProductPrintSize = Rs1.Fields("productcodeprintsize").Value
                    ' A size of 13 pads pno to five digits and right-aligns it in 13 characters,
                    ' e.g. "42" becomes "00042" with 8 leading spaces. A size of 8 does the same
                    ' in 8 characters, and any other size prints pno as it is. PCol is shared with
                    ' the rate blocks above and is overwritten here.
                    If ProductPrintSize = 13 Then
                        SPCol = RSet(VB6.Format(PrintPrno, "00000"), C10)
                    ElseIf ProductPrintSize = 8 Then
                        PCol = RSet(VB6.Format(PrintPrno, "00000"), C6)
                    Else
                        ProductCodeText = PrintPrno
                    End If
                    For i = 1 To index - 1
                        If i = CodeForLabel Then
                            StrToPrint = LabelLines(i)
                            If Len(StrToPrint) > 0 Then
                                For ChrPos = Len(StrToPrint) To 1 Step -1
                                    If Mid(StrToPrint, ChrPos, 1) = "," Then
                                        Exit For
                                    End If
                                Next
                            End If
                            If ProductPrintSize = 13 Then
                                Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos)) & Chr(34) & SPCol & Chr(34)
                            ElseIf ProductPrintSize = 8 Then
                                Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos)) & Chr(34) & PCol & Chr(34)
                            Else
                                Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos)) & Chr(34) & ProductCodeText & Chr(34)
                            End If
                            PrintLines(i) = Star
                            If Rs1.Fields("page2").Value = True Then
                                For CopyNo = 1 To PrintStrPage2

                                    i = i + 1
                                    StrToPrint = LabelLines(i)
                                    If Len(StrToPrint) > 0 Then
                                        For ChrPos = Len(StrToPrint) To 1 Step -1
                                            If Mid(StrToPrint, ChrPos, 1) = "," Then
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    If ProductPrintSize = 13 Then
                                        Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos)) & Chr(34) & SPCol & Chr(34)
                                    ElseIf ProductPrintSize = 8 Then
                                        Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos)) & Chr(34) & PCol & Chr(34)
                                    Else
                                        Star = Left(StrToPrint, Len(StrToPrint) - (Len(StrToPrint) - ChrPos)) & Chr(34) & ProductCodeText & Chr(34)
                                    End If
                                    PrintLines(i) = Star
                                Next
                            End If
                        End If
                    Next
                End If
                ' Every template line of this row is written out. Print adds no line break, but
                ' TAB(1) moves to column 1 of the next line whenever the position is past column
                ' 1, which separates the lines.
                For i = 1 To index - 1
                    Print(1, TAB(1), PrintLines(i))
                Next
                Rs.MoveNext()
            End While
            RsTemp.MoveNext()
        End While
        ' A final carriage return ends the last written line. The template and output files stay
        ' open for the whole loop and are closed only here.
        Print(1, Chr(13))
        FileClose(3)
        FileClose(1)
        ' The dialog is shown only after the output file is complete and closed.
        PrintDialog.ShowDialog()
        Exit Function
    End Function

    ''' <summary>
    ''' Accepts a comma-separated list of items, each either a quoted string or a numeric token,
    ''' with spaces allowed around items and commas. "1, '2', 3" and "'a''b'" pass, while "1;2",
    ''' "1," and "" fail.
    ''' </summary>
    Private Function IsSqlValueList(ByVal List As String) As Boolean
        ' Nothing is treated as an empty string, so it fails the blank check below.
        Dim Text As String = If(List, "")
        Dim Pos As Integer = 0
        If Text.Trim().Length = 0 Then Return False
        Do
            While Pos < Text.Length AndAlso Char.IsWhiteSpace(Text(Pos))
                Pos += 1
            End While
            ' The input ran out where an item was expected, as after a trailing comma.
            If Pos >= Text.Length Then Return False
            Dim Quote As Char = Text(Pos)
            ' A single or double quote starts a string item that must end with the same kind of
            ' quote. Inside it, a doubled quote counts as an escaped quote and does not close the
            ' item.
            If Quote = "'"c OrElse Quote = """"c Then
                Pos += 1
                Do
                    ' A string still open at the end of the input rejects the whole list.
                    If Pos >= Text.Length Then Return False
                    If Text(Pos) = Quote Then
                        If Pos + 1 < Text.Length AndAlso Text(Pos + 1) = Quote Then
                            Pos += 2
                        Else
                            Pos += 1
                            Exit Do
                        End If
                    Else
                        Pos += 1
                    End If
                Loop
            Else
                Dim Start As Integer = Pos
                ' An unquoted item is any run of digits and dots, with a minus allowed only as its
                ' first character. Forms such as "1.2.3" or "-" are therefore accepted.
                While Pos < Text.Length AndAlso ((Text(Pos) >= "0"c AndAlso Text(Pos) <= "9"c) OrElse Text(Pos) = "."c OrElse (Pos = Start AndAlso Text(Pos) = "-"c))
                    Pos += 1
                End While
                ' No accepted character at the item start (a letter or a stray symbol) rejects the
                ' list.
                If Pos = Start Then Return False
            End If
            While Pos < Text.Length AndAlso Char.IsWhiteSpace(Text(Pos))
                Pos += 1
            End While
            ' Reaching the end right after an item, apart from trailing spaces, completes a valid
            ' list.
            If Pos >= Text.Length Then Return True
            ' Anything other than a comma between items rejects the list. A comma moves on to
            ' parse the next item.
            If Text(Pos) <> ","c Then Return False
            Pos += 1
        Loop
    End Function

End Module
