' Builds a label-printer job file for purchase or transfer-in entries. The label template named in
' the distributionparameter row is read into memory once. Then, for each selected header serial
' and each matching detail row, a fresh copy of the template has its configured lines rewritten
' with product, batch, price, date and quantity text. Most fields replace the text between a ^FD
' marker and the next ^FS marker on a line chosen by a column setting; the copy count goes after
' ^PQ. Each finished copy is appended to one output file, which is closed before the print dialog
' opens, and SqlInList supplies the IN lists for the serial and product filters.
Imports ADODB
Imports System.Text.RegularExpressions
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module PmsBarcode
    ''' <summary>
    ''' Turns a comma-separated list into SQL IN-list text. A token made of an optional minus sign,
    ''' digits and an optional decimal part is passed bare. Any other token first loses one matching
    ''' pair of outer single or double quotes, then is wrapped in single quotes with inner single
    ''' quotes doubled. Example: 12, 'O''Neil', "ab", -3.5 gives 12,'O''Neil','ab',-3.5. An empty
    ''' token, as in 1,,2, becomes '' and 3. becomes '3.'.
    ''' </summary>
    Private Function SqlInList(ByVal List As String) As String
        Dim Items As New List(Of String)
        For Each Item As String In Split(List, ",")
            Dim t As String = Trim(Item)
            If Regex.IsMatch(t, "^-?\d+(\.\d+)?$") Then
                Items.Add(t)
            Else
                ' A token is unwrapped only if it has at least two characters and starts and ends
                ' with the same quote kind. A lone quote, or a mismatched pair such as 'ab", is
                ' escaped as plain text instead.
                If Len(t) >= 2 AndAlso ((t.StartsWith("'") AndAlso t.EndsWith("'")) OrElse (t.StartsWith(Chr(34)) AndAlso t.EndsWith(Chr(34)))) Then
                    Dim Q As String = Left(t, 1)
                    ' Removes the outer pair and collapses each doubled quote of that kind to one,
                    ' so the re-escaping below does not double it again. For 'O''Neil' this yields
                    ' O'Neil, which becomes 'O''Neil' once more.
                    t = Mid(t, 2, Len(t) - 2).Replace(Q & Q, Q)
                End If
                Items.Add("'" & Replace(t, "'", "''") & "'")
            End If
        Next
        Return String.Join(",", Items)
    End Function

    ''' <summary>
    ''' Writes the label job for the header serials in P_Sno, a comma list. Pno1 can limit it to the
    ''' listed product codes. P_Type "1" reads the Purchase tables and any other value reads
    ''' TransferIn. A nonzero R_Qty replaces each detail row's own quantity as the number of copies.
    ''' RecNm selects the settings row in both distributionparameter and distributionpara. Nothing
    ''' is assigned to the function result; its work is the output file and the dialog.
    ''' </summary>
    Public Function BarCodePrintLabelPurchase305(ByVal RecNm As String, ByVal P_Sno As String, ByVal Pno1 As String, ByVal P_Type As String, ByVal R_Qty As Integer)
        ' While this is in force, a failing statement, such as reading a missing column or
        ' converting a Null, is skipped and the next statement runs. A bad setting therefore
        ' usually shows as a wrong or unchanged label line, not as an exception.
        On Error Resume Next
        Dim MyRef1 As String = String.Empty
        Dim MyQuery As New ADODB.Recordset
        Dim MyQuery2 As New ADODB.Recordset
        Dim SnoLength As Integer = 25
        Dim Cno1Length As Integer = 4
        Dim Cno2Length As Integer = 5
        Dim BatchLength As Integer = 6
        Dim ExpiryLength As Integer = 7
        Dim ExpL As String
        ' PrtLength (8) and QtyLength (13) are the widths used below when RSet right-aligns prices
        ' and product codes.
        Dim PrtLength As Integer = 8
        Dim MrpLength As Integer = 9
        Dim RateLength As Integer = 10
        Dim TradeLength As Integer = 11
        Dim MfgLength As String
        Dim QtyLength As Integer = 13
        ' Temp1 holds the template lines as read, starting at index 1, and X is the working copy
        ' for the current detail row. Both arrays end at index 100.
        Dim Temp1(100) As Object
        Dim X(100) As Object
        Dim MyRef2, MyRef3 As Object
        Dim SongText As String
        Dim Line1 As Object

        Dim MyField(20) As Integer
        Dim MyCap(20) As String
        Dim rsLabelNo As New ADODB.Recordset
        Dim MyRec3, MyRec4 As New ADODB.Recordset
        Dim i, j, k, Line2 As Object
        Dim K2, X2, Y2 As Object
        Dim PPno2, PGodCode2 As Object
        Dim PMfg2, PSaltCode2 As String
        Dim BatchNo, CsvHeader, PrdCodeSize, PrdCode As Object
        Dim PrintQty, LabelQty, MrpVal, SaleRateVal, TradeRateVal, ExpStr As Object
        Dim LineText, NewLine, NewLabelNo, Msg3 As Object
        Dim ProductStyle, PrnNameCol, GetupCol, TaxCol, RackCol, GroupCol, BatchCol, MfgCol, QtyCol As Object
        Dim MrpCol, MrpPrint, MfgDateCol, MfgDatePrint, ExpDateCol, ExpDatePrint As Object
        Dim SaleRateCol, SaleRatePrint, TradeRateCol, TradeRatePrint, PrdCodeCol, PrdCodeStr, ii As Object
        ' MyRec4 (distributionparameter) supplies the switches, line numbers and sizes for the
        ' common label fields. MyRec3 (distributionpara) supplies the extra fields such as print
        ' name, getup, rack and group. Neither recordset is moved, so both stay on their first row
        ' for the whole job.
        MyRec4.Open("select * from distributionparameter where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        MyRec3.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        ' A static cursor gives a real RecordCount, so zero here means there is no
        ' distributionparameter row for RecNm and nothing is printed.
        If MyRec4.RecordCount <= 0 Then
            MsgBox("Printing Record Not Found", MsgBoxStyle.Information)
            Exit Function
        End If

        Dim TMyRec2 As New ADODB.Recordset
        Dim MfgName As Object = ""
        Dim MfgStyle As Object = 1

        ' This query filters on recordname = RecNm, so when a row exists MfgName holds the stored
        ' name matching RecNm. The later trimmed, case-insensitive comparisons of RecNm with
        ' MfgName therefore act as a test that a distributionpara row was found. MfgStyle stays 1
        ' when no row is found.
        TMyRec2.Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        Dim RecCount As Object = 0

        RecCount = TMyRec2.RecordCount
        If RecCount > 0 Then
            MfgName = TMyRec2.Fields("recordname").Value
            MfgStyle = TMyRec2.Fields("MfgPrintStyle").Value
        End If
        Dim MainTable, BtchTable As Object
        ' P_Type "1" selects Purchase with purchasedetail. Any other value, including an empty
        ' string, selects TransferIn with transferindetail.
        If P_Type = "1" Then
            MainTable = "Purchase"
            BtchTable = "purchasedetail"
        Else
            MainTable = "TransferIn"
            BtchTable = "transferindetail"
        End If

        ' Headers are ordered by val(sno) so serials sort as numbers (9 before 10), not as text.
        ' If no header matches, the function returns before any file is opened.
        MyQuery.Open("select  " + MainTable + ".* from " + MainTable + " where sno in (" & SqlInList(P_Sno) & ") order by val(sno)", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        If MyQuery.RecordCount > 0 Then
            MyQuery.MoveFirst()
        Else
            Exit Function
        End If
        ' line1 holds the template file name, which is resolved under WAreaAppPath. Line2 is the
        ' next free slot in Temp1.
        Line1 = LTrim(RTrim(MyRec4.Fields("line1").Value))
        Line2 = 1
        If TryOpenBarcodeTemplate(RecNm, Line1) = False Then
            Exit Function
        End If
        ' Each template line is trimmed and stored from Temp1(1) on. When the loop ends, Line2 is
        ' one past the last line, so every later loop runs 1 To Line2 - 1; a three-line template
        ' leaves Line2 = 4.
        FileOpen(3, WAreaAppPath + Line1, OpenMode.Input)
        Do Until EOF(3)
            SongText = LineInput(3)
            k = 1
            Temp1(Line2) = LTrim(RTrim(SongText))
            Line2 = Line2 + 1
        Loop
        ' The output name PFile is used only after this check passes. Output then goes to file
        ' number 1, while the template stays open as file number 3 until the end.
        If TryAssignUniqueBarcodePrintFile() = False Then
            Exit Function
        End If
        FileOpen(1, WAreaAppPath & PFile, OpenMode.Output)
        If MyQuery.RecordCount > 0 Then
            MyQuery.MoveFirst()
        End If

        TearOff()
        Dim SNo As Object
        Dim ProductCodeStyle As Integer = 1
        ' The outer loop makes one pass per header serial, and the inner loop writes one label
        ' block per detail row of that serial.
        Do While MyQuery.EOF = False
            SNo = MyQuery.Fields("sno").Value
            ' A recordset must be closed before it can be opened again, so the previous serial's
            ' detail query is closed here; State 1 means open.
            If MyQuery2.State = 1 Then MyQuery2.Close()
            If Pno1 = "" Then
                ' Detail rows are left-joined to product on pno1, so a detail line with no product
                ' row still prints, with its product columns Null. The serial is compared as
                ' quoted text after LTrim.
                MyRef1 = "select " & BtchTable & ".*,product.ProductPrintName As ProductPrintName,product.groupname As groupname,product.pname,product.pno as prdpno,product.mfg,product.Getup,product.Saletax,product.Rack from " & _
                BtchTable & " left join product on " & BtchTable & ".pno1=product.pno1 where sno = '" & Replace(LTrim(SNo), "'", "''") & "'"
                MyQuery2.Open(MyRef1, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            Else
                ' Same query, further limited to the pno1 values in Pno1 as formatted by
                ' SqlInList.
                MyRef1 = "select " & BtchTable & ".*,product.ProductPrintName As ProductPrintName,product.groupname As groupname,product.pname,product.pno as prdpno,product.mfg,product.Getup,product.Saletax,product.Rack from " & _
                BtchTable & " left join product on " & BtchTable & ".pno1=product.pno1 where sno = '" & Replace(LTrim(SNo), "'", "''") & "' AND " & BtchTable & ".pno1 in (" & SqlInList(Pno1) & ")"
                MyQuery2.Open(MyRef1, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)


            End If
            ' MoveFirst runs only when rows exist. An empty detail result skips the inner loop,
            ' and that serial prints nothing.
            If MyQuery2.RecordCount > 0 Then MyQuery2.MoveFirst()
            Do While MyQuery2.EOF = False
                ' X is refreshed from the untouched template for every detail row. Every
                ' substitution below reads Temp1 and writes X, so text from the previous row never
                ' carries over.
                For j = 1 To Line2 - 1
                    X(j) = Temp1(j)
                Next
                ' ProductCodeStyle falls back to 1 when there is no distributionpara row.
                If MyRec3.EOF Then
                    ProductCodeStyle = 1
                Else
                    ProductCodeStyle = MyRec3.Fields("productcodestyle").Value
                End If

                ' X2 (page2pos) is the number of extra labels across one row. It drives the
                ' label-count division and the manufacturer line copies below.
                X2 = MyRec4.Fields("page2pos").Value
                Y2 = 1
                Y2 = MyRec4.Fields("page2posline").Value
                PrdCodeSize = MyRec4.Fields("productcodeprintsize").Value
                PPno2 = MyQuery2.Fields("pno1").Value

                ' Product values come from the join: pname for the main product line, plus
                ' ProductPrintName, Getup, SALETAX, Rack, the product's pno (as prdpno) and
                ' groupname.
                PGodCode2 = RTrim(MyQuery2.Fields("pname").Value)
                PMfg2 = RTrim(MyQuery2.Fields("ProductPrintName").Value)
                PSaltCode2 = RTrim(MyQuery2.Fields("Getup").Value)
                Dim tax As String = CStr(MyQuery2.Fields("SALETAX").Value)
                Dim Rackname As String = ""
                Rackname = CStr(MyQuery2.Fields("Rack").Value)
                MyRef2 = RTrim(MyQuery2.Fields("prdpno").Value)
                MyRef3 = RTrim(MyRec4.Fields("mfgprint").Value)
                BatchNo = RTrim(MyQuery2.Fields("batchno").Value)
                CsvHeader = RTrim(MyQuery2.Fields("groupname").Value)


                'Find The Mfg Name
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(MfgName))) Then
                    ' Chooses the manufacturer text. When a distributionpara row exists,
                    ' MfgPrintStyle 2 takes product.mfg. Style 3 prefers the detail row's MfgBy
                    ' and falls back to product.mfg when that is Null or blank. Any other style,
                    ' or no distributionpara row at all, uses the fixed line2 text from
                    ' distributionparameter. A Null value yields an empty string.
                    If MfgStyle = 2 Then
                        MyRef3 = ""
                        If Not IsDBNull(MyQuery2.Fields("mfg").Value) Then
                            MyRef3 = RTrim(MyQuery2.Fields("mfg").Value)
                        Else
                            MyRef3 = ""

                        End If
                    ElseIf MfgStyle = 3 Then
                        MyRef3 = ""
                        If Not IsDBNull(MyQuery2.Fields("MfgBy").Value) Then
                            MyRef3 = LTrim(RTrim(MyQuery2.Fields("MfgBy").Value))
                        End If
                        If MyRef3 = "" Then
                            If Not IsDBNull(MyQuery2.Fields("mfg").Value) Then
                                MyRef3 = RTrim(MyQuery2.Fields("mfg").Value)
                            Else
                                MyRef3 = ""

                            End If
                        End If
                    Else
                        MyRef3 = RTrim(MyRec4.Fields("line2").Value)
                    End If

                Else
                    MyRef3 = RTrim(MyRec4.Fields("line2").Value)
                End If
                ' A nonzero R_Qty prints the same number of copies for every detail row. Otherwise
                ' copies = qtybilled + qtyfree + qtyrepl, for example 10 + 2 + 0 = 12.
                If R_Qty <> 0 Then
                    PrintQty = Val(R_Qty)
                Else
                    PrintQty = MyQuery2.Fields("qtybilled").Value + MyQuery2.Fields("qtyfree").Value + MyQuery2.Fields("qtyrepl").Value
                End If
                MrpVal = MyQuery2.Fields("mrp").Value
                SaleRateVal = MyQuery2.Fields("salerate").Value
                TradeRateVal = MyQuery2.Fields("traderate").Value
                'Expiry Process
                Dim ExpVar As Object
                ' Dates are formatted only when their switch is on, using the VB6-compatible
                ' Format with the pattern stored in expdateformat.
                If MyRec4.Fields("expdate").Value = True Then
                    ExpStr = " "
                    ExpVar = MyQuery2.Fields("expdate").Value
                    ExpStr = VB6.Format(ExpVar, RTrim(MyRec4.Fields("expdateformat").Value))
                End If
                'MFG Process
                Dim MFGStrVar As Object
                Dim MFGStr As Object
                ' The manufacture date uses the same expdateformat pattern as the expiry date.
                If MyRec4.Fields("mfgdate").Value = True Then
                    MFGStr = " "
                    MFGStrVar = MyQuery2.Fields("mfgdate").Value
                    MFGStr = VB6.Format(MFGStrVar, RTrim(MyRec4.Fields("expdateformat").Value))
                End If

                Dim batchtextstyle As Object
                Dim BatchPrintStr As Object

                ' With the sno switch on, the line at snocol gets text built according to
                ' barcodeactive in pms.Mytable328. 2 gives MRP, space, pno1. 3 gives MRP, batch,
                ' two spaces, pno1. 5, -5 and 6 give batch, space, product code. 7 and -7 give
                ' product code, space, batch. 1 and any other value give the product code alone.
                ' Str puts a leading space before a positive number and LTrim removes it, so under
                ' style 3 MRP 120, batch B12 and pno1 45 give "120B12  45".
                If MyRec4.Fields("sno").Value = True Then
                    If pms.Mytable328.Fields("barcodeactive").Value = 1 Then
                        batchtextstyle = MyRec4.Fields("snocol").Value
                        BatchPrintStr = LTrim(PrdCode)
                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 2 Then
                        batchtextstyle = MyRec4.Fields("snocol").Value
                        BatchPrintStr = LTrim(Str(MrpVal)) & " " & LTrim(Str(PPno2))
                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 3 Then
                        batchtextstyle = MyRec4.Fields("snocol").Value
                        BatchPrintStr = LTrim(Str(MrpVal)) & LTrim(RTrim(BatchNo)) & "  " & LTrim(Str(PPno2))
                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 5 Then
                        batchtextstyle = MyRec4.Fields("snocol").Value
                        BatchPrintStr = LTrim(RTrim(BatchNo)) & " " & LTrim(RTrim(PrdCode))
                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = -5 Then
                        batchtextstyle = MyRec4.Fields("snocol").Value
                        BatchPrintStr = LTrim(RTrim(BatchNo)) & " " & LTrim(RTrim(PrdCode))
                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 6 Then
                        batchtextstyle = MyRec4.Fields("snocol").Value
                        BatchPrintStr = LTrim(RTrim(BatchNo)) & " " & LTrim(RTrim(PrdCode))
                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 7 Then
                        batchtextstyle = MyRec4.Fields("snocol").Value
                        BatchPrintStr = LTrim(RTrim(PrdCode)) & " " & LTrim(RTrim(BatchNo))
                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = -7 Then
                        batchtextstyle = MyRec4.Fields("snocol").Value
                        BatchPrintStr = LTrim(RTrim(PrdCode)) & " " & LTrim(RTrim(BatchNo))
                    Else

                        batchtextstyle = MyRec4.Fields("snocol").Value
                        BatchPrintStr = LTrim(PrdCode)
                    End If

                    ' Here the insert point is five characters past the start of ^FD, so ^FD and
                    ' the two template characters after it stay in front of the new text. For
                    ' ^FO10,10^FDxxxx^FS the kept head is ^FO10,10^FDxx. The inserted text is cut
                    ' to 13 characters whatever PrdCodeSize is.
                    For i = 1 To Line2 - 1
                        If i = batchtextstyle Then
                            LineText = Temp1(i)
                            NewLabelNo = InStr(1, LineText, "^FD", CompareMethod.Binary)
                            If NewLabelNo > 0 Then
                                NewLabelNo = NewLabelNo + 5
                                Msg3 = InStr(NewLabelNo, LineText, "^FS", CompareMethod.Binary)
                                If Msg3 > 0 Then Msg3 = Msg3 - 1
                            End If
                            If PrdCodeSize >= 13 Then
                                NewLine = Left(LineText, NewLabelNo - 1) & Left(BatchPrintStr, 13) & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                            Else
                                NewLine = Left(LineText, NewLabelNo - 1) & Left(BatchPrintStr, 13) & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                            End If
                            X(i) = NewLine
                            ' With page2 on, the same text is spliced into the template line K2
                            ' further on. That splice reuses the positions found in the first line
                            ' and stores the result at that offset in X.
                            If MyRec4.Fields("page2").Value = True Then
                                LineText = Temp1(i + K2)
                                If PrdCodeSize >= 13 Then
                                    NewLine = Left(LineText, NewLabelNo - 1) & Left(BatchPrintStr, 13) & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                                Else
                                    NewLine = Left(LineText, NewLabelNo - 1) & Left(BatchPrintStr, 13) & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                                End If
                                X(i + K2) = NewLine
                            End If
                        End If
                    Next i
                End If
                'Batchno End


                'Product
                If MyRec4.Fields("product").Value = True Then
                    ' pname is cut to productprintsize characters and passed to AlignCentre with
                    ' that same size as the width before it is inserted.
                    ProductStyle = MyRec4.Fields("productcol").Value
                    PGodCode2 = AlignCentre(Mid(PGodCode2, 1, MyRec4.Fields("productprintsize").Value), MyRec4.Fields("productprintsize").Value)
                    For i = 1 To Line2 - 1
                        If i = ProductStyle Then
                            LineText = Temp1(i)
                            ' This is the splice most fields use. NewLabelNo becomes the first
                            ' character after ^FD and Msg3 the last character before ^FS, so the
                            ' head through ^FD and the tail from ^FS on are kept and only the
                            ' field data changes. For ^FO10,10^FDxxxx^FS, ^FD is at 9 so
                            ' NewLabelNo = 12, and ^FS is at 16 so Msg3 = 15. The result is
                            ' ^FO10,10^FD, then the value, then ^FS.
                            NewLabelNo = InStr(1, LineText, "^FD", CompareMethod.Binary)
                            If NewLabelNo > 0 Then
                                NewLabelNo = NewLabelNo + 3
                                Msg3 = InStr(NewLabelNo, LineText, "^FS", CompareMethod.Binary)
                                If Msg3 > 0 Then Msg3 = Msg3 - 1
                            End If
                            NewLine = Left(LineText, NewLabelNo - 1) & PGodCode2 & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                            X(i) = NewLine
                            If MyRec4.Fields("page2").Value = True Then
                                LineText = Temp1(i + K2)
                                NewLine = Left(LineText, NewLabelNo - 1) & PGodCode2 & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                                X(i + K2) = NewLine
                            End If
                        End If
                    Next i
                End If
                'Productend
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(MfgName))) Then
                    ' The print-name line needs both the distributionpara row and its
                    ' ProductPrintName switch. It is cut and centred only when pms.Mytable328 also
                    ' has productprintname set; otherwise the trimmed name is inserted as stored.
                    ' The size is read through Val of the field's text, so a Null size gives 0 and
                    ' Mid returns an empty name.
                    If MyRec3.Fields("ProductPrintName").Value = True Then
                        PrnNameCol = MyRec3.Fields("ProductPrintNameCol").Value
                        If pms.Mytable328.Fields("productprintname").Value = True Then
                            PMfg2 = AlignCentre(Mid(PMfg2, 1, Val(MyRec3.Fields("ProductPrintNamePrintSize").Value.ToString)), Val(MyRec3.Fields("ProductPrintNamePrintSize").Value.ToString))
                        End If
                        For i = 1 To Line2 - 1
                            If i = PrnNameCol Then
                                LineText = Temp1(i)
                                NewLabelNo = InStr(1, LineText, "^FD", CompareMethod.Binary)
                                If NewLabelNo > 0 Then
                                    NewLabelNo = NewLabelNo + 3
                                    Msg3 = InStr(NewLabelNo, LineText, "^FS", CompareMethod.Binary)
                                    If Msg3 > 0 Then Msg3 = Msg3 - 1
                                End If
                                NewLine = Left(LineText, NewLabelNo - 1) & PMfg2 & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                                X(i) = NewLine
                                If MyRec4.Fields("page2").Value = True Then
                                    LineText = Temp1(i + K2)
                                    NewLine = Left(LineText, NewLabelNo - 1) & PMfg2 & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                                    X(i + K2) = NewLine
                                End If
                            End If
                        Next i
                    End If
                End If


                'Salt
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(MfgName))) Then
                    ' Getup text is cut to GetupSize, centred, and placed on the line at GetupCol.
                    ' Both the switch and the sizes come from distributionpara.
                    If MyRec3.Fields("Getup").Value = True Then
                        GetupCol = MyRec3.Fields("GetupCol").Value
                        PSaltCode2 = AlignCentre(Mid(PSaltCode2, 1, Val(MyRec3.Fields("GetupSize").Value.ToString)), Val(MyRec3.Fields("GetupSize").Value.ToString))
                        For i = 1 To Line2 - 1
                            If i = GetupCol Then
                                LineText = Temp1(i)
                                NewLabelNo = InStr(1, LineText, "^FD", CompareMethod.Binary)
                                If NewLabelNo > 0 Then
                                    NewLabelNo = NewLabelNo + 3
                                    Msg3 = InStr(NewLabelNo, LineText, "^FS", CompareMethod.Binary)
                                    If Msg3 > 0 Then Msg3 = Msg3 - 1
                                End If
                                NewLine = Left(LineText, NewLabelNo - 1) & PSaltCode2 & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                                X(i) = NewLine
                                If MyRec4.Fields("page2").Value = True Then
                                    LineText = Temp1(i + K2)
                                    NewLine = Left(LineText, NewLabelNo - 1) & PSaltCode2 & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                                    X(i + K2) = NewLine
                                End If
                            End If
                        Next i
                    End If
                End If

                'SALETAX
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(MfgName))) Then
                    ' The sale-tax line is switched by Printtaxtype and sized by TaxPrintsize from
                    ' distributionparameter, but its line number TaxCol is read from
                    ' distributionpara. That is why it also sits behind the distributionpara-row
                    ' test.
                    If MyRec4.Fields("Printtaxtype").Value = True Then
                        TaxCol = MyRec3.Fields("TaxCol").Value
                        tax = Mid(tax, 1, MyRec4.Fields("TaxPrintsize").Value)
                        For i = 1 To Line2 - 1
                            If i = TaxCol Then
                                LineText = Temp1(i)
                                NewLabelNo = InStr(1, LineText, "^FD", CompareMethod.Binary)
                                If NewLabelNo > 0 Then
                                    NewLabelNo = NewLabelNo + 3
                                    Msg3 = InStr(NewLabelNo, LineText, "^FS", CompareMethod.Binary)
                                    If Msg3 > 0 Then Msg3 = Msg3 - 1
                                End If
                                NewLine = Left(LineText, NewLabelNo - 1) & tax & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                                X(i) = NewLine
                                If MyRec4.Fields("page2").Value = True Then
                                    LineText = Temp1(i + K2)
                                    NewLine = Left(LineText, NewLabelNo - 1) & tax & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                                    X(i + K2) = NewLine
                                End If
                            End If
                        Next i
                    End If
                End If

                'Rack
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(MfgName))) Then
                    ' The rack line joins the caption RackPrintName and the product's Rack value
                    ' with no separator, so caption R: and rack A3 give R:A3. The rack value is
                    ' not cut to any size.
                    If MyRec3.Fields("Rack").Value = True Then
                        RackCol = MyRec3.Fields("RackCol").Value
                        Dim RackStr As Object
                        RackStr = LTrim(RTrim(MyRec3.Fields("RackPrintName").Value))
                        For i = 1 To Line2 - 1
                            If i = RackCol Then
                                LineText = Temp1(i)
                                NewLabelNo = InStr(1, LineText, "^FD", CompareMethod.Binary)
                                If NewLabelNo > 0 Then
                                    NewLabelNo = NewLabelNo + 3
                                    Msg3 = InStr(NewLabelNo, LineText, "^FS", CompareMethod.Binary)
                                    If Msg3 > 0 Then Msg3 = Msg3 - 1
                                End If
                                NewLine = Left(LineText, NewLabelNo - 1) & RackStr + Rackname & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                                X(i) = NewLine
                                If MyRec4.Fields("page2").Value = True Then
                                    LineText = Temp1(i + K2)
                                    NewLine = Left(LineText, NewLabelNo - 1) & RackStr + Rackname & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                                    X(i + K2) = NewLine
                                End If
                            End If
                        Next i
                    End If
                End If


                'prodcode
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(MfgName))) Then
                    ' The product group name (groupname from product) is cut to ProdgroupPrintsize
                    ' characters and placed at ProdgroupCol.
                    If MyRec3.Fields("Prodgroup").Value = True Then
                        GroupCol = MyRec3.Fields("ProdgroupCol").Value

                        CsvHeader = Mid(CsvHeader, 1, MyRec3.Fields("ProdgroupPrintsize").Value)
                        For i = 1 To Line2 - 1
                            If i = GroupCol Then
                                LineText = Temp1(i)
                                NewLabelNo = InStr(1, LineText, "^FD", CompareMethod.Binary)
                                If NewLabelNo > 0 Then
                                    NewLabelNo = NewLabelNo + 3
                                    Msg3 = InStr(NewLabelNo, LineText, "^FS", CompareMethod.Binary)
                                    If Msg3 > 0 Then Msg3 = Msg3 - 1
                                End If
                                NewLine = Left(LineText, NewLabelNo - 1) & CsvHeader & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                                X(i) = NewLine
                                If MyRec4.Fields("page2").Value = True Then
                                    LineText = Temp1(i + K2)
                                    NewLine = Left(LineText, NewLabelNo - 1) & CsvHeader & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                                    X(i + K2) = NewLine
                                End If
                            End If
                        Next i
                    End If

                End If

                'prodocedend
                'BAtch
                If MyRec4.Fields("batch").Value = True Then
                    BatchCol = MyRec4.Fields("batchcol").Value
                    ' BatchNo is shortened in place to batchprintsize here, after the sno text
                    ' above was built from the full batch number. Moving this block earlier would
                    ' change that text.
                    BatchNo = Mid(BatchNo, 1, MyRec4.Fields("batchprintsize").Value)
                    For i = 1 To Line2 - 1
                        If i = BatchCol Then
                            LineText = Temp1(i)
                            NewLabelNo = InStr(1, LineText, "^FD", CompareMethod.Binary)
                            If NewLabelNo > 0 Then
                                NewLabelNo = NewLabelNo + 3
                                Msg3 = InStr(NewLabelNo, LineText, "^FS", CompareMethod.Binary)
                                If Msg3 > 0 Then Msg3 = Msg3 - 1
                            End If
                            NewLine = Left(LineText, NewLabelNo - 1) & BatchNo & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                            X(i) = NewLine
                            If MyRec4.Fields("page2").Value = True Then
                                LineText = Temp1(i + K2)
                                NewLine = Left(LineText, NewLabelNo - 1) & BatchNo & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                                X(i + K2) = NewLine
                            End If
                        End If
                    Next i
                End If
                'Batchend
                'Mfg
                If MyRec4.Fields("mfg").Value = True Then
                    MfgCol = MyRec4.Fields("mfgcol").Value
                    MyRef3 = AlignCentre(Mid(MyRef3, 1, MyRec4.Fields("mfgprintsize").Value), MyRec4.Fields("mfgprintsize").Value)
                    For i = 1 To Line2 - 1
                        If i = MfgCol Then
                            LineText = Temp1(i)
                            For NewLabelNo = Len(LineText) To 1 Step -1
                                If Mid(LineText, NewLabelNo, 1) = "," Then Exit For
                            Next
                            ' Len - (Len - NewLabelNo) is just NewLabelNo, so the kept head runs
                            ' up to and includes the comma itself.
                            NewLine = Left(LineText, Len(LineText) - (Len(LineText) - NewLabelNo)) & Chr(34) & MyRef3 & Chr(34)
                            X(i) = NewLine
                            ' With page2 on, the next X2 template lines are rewritten the same
                            ' way, each at its own last comma. Because the loop variable i is
                            ' advanced here, the outer For carries on after those lines, so they
                            ' are not compared with MfgCol again.
                            If MyRec4.Fields("page2").Value = True Then
                                For ii = 1 To X2
                                    i = i + 1
                                    LineText = Temp1(i)
                                    For NewLabelNo = Len(LineText) To 1 Step -1
                                        If Mid(LineText, NewLabelNo, 1) = "," Then Exit For
                                    Next
                                    NewLine = Left(LineText, Len(LineText) - (Len(LineText) - NewLabelNo)) & Chr(34) & MyRef3 & Chr(34)
                                    X(i) = NewLine
                                Next
                            End If
                        End If
                    Next i
                End If
                'Mfg End
                'Printing Qty = FLOOR ( (total qty - 1)/(X2+1))+1
                If MyRec4.Fields("page2").Value = True Then
                    ' LabelQty rounds PrintQty / (X2 + 1) up. With 7 copies and X2 = 1, 7 Mod 2 =
                    ' 1, so LabelQty = Int(3.5) + 1 = 4; 6 copies give exactly 3. With X2 = 0 it
                    ' equals PrintQty.
                    If (PrintQty Mod (X2 + 1) = 0) Then
                        LabelQty = Int(PrintQty / (X2 + 1))
                    Else
                        LabelQty = Int(PrintQty / (X2 + 1)) + 1
                    End If
                Else
                    LabelQty = PrintQty
                End If
                'QTY
                If MyRec4.Fields("qty").Value = True Then
                    ' The copy count goes right after ^PQ. NewLabelNo points just past ^PQ and
                    ' Msg3 at the first comma after that, so the old count is replaced while the
                    ' comma and the remaining options are kept. With 4 copies, ^PQ1,0,1,Y becomes
                    ' ^PQ4,0,1,Y. The comma search starts one character in, so the old count is
                    ' taken to be at least one character long. Only the line at qtycol changes; no
                    ' page2 copy is written.
                    QtyCol = MyRec4.Fields("qtycol").Value
                    For i = 1 To Line2 - 1
                        If i = QtyCol Then
                            LineText = Temp1(i)
                            NewLabelNo = InStr(1, LineText, "^PQ", CompareMethod.Binary)
                            If NewLabelNo > 0 Then
                                NewLabelNo = NewLabelNo + 3
                                Msg3 = InStr(NewLabelNo + 1, LineText, ",", CompareMethod.Binary)
                            End If
                            ' Page2 layouts print LabelQty; otherwise the full PrintQty is used.
                            ' LTrim(RTrim(...)) turns the number into unpadded text.
                            If MyRec4.Fields("page2").Value = True Then
                                NewLine = Left(LineText, NewLabelNo - 1) & LTrim(RTrim(LabelQty)) & Mid(LineText, Msg3)
                            Else
                                NewLine = Left(LineText, NewLabelNo - 1) & LTrim(RTrim(PrintQty)) & Mid(LineText, Msg3)
                            End If
                            X(i) = NewLine
                        End If
                    Next i
                End If
                'Qty End
                'mrp
                If MyRec4.Fields("mrp").Value = True Then
                    MrpCol = MyRec4.Fields("mrpcol").Value
                    MrpPrint = LTrim(RTrim(MyRec4.Fields("mrpprint").Value))
                    ' MRP is formatted with two decimals and right-aligned in PrtLength (8)
                    ' characters, then placed after the mrpprint caption with no space, so 45.5
                    ' becomes "   45.50". The # digit places print no leading zero, so 0.5 gives
                    ' .50.
                    ExpL = RSet(VB6.Format(Val(MrpVal), "#####.00"), PrtLength)
                    For i = 1 To Line2 - 1
                        If i = MrpCol Then
                            LineText = Temp1(i)
                            NewLabelNo = InStr(1, LineText, "^FD", CompareMethod.Binary)
                            If NewLabelNo > 0 Then
                                NewLabelNo = NewLabelNo + 3
                                Msg3 = InStr(NewLabelNo, LineText, "^FS", CompareMethod.Binary)
                                If Msg3 > 0 Then Msg3 = Msg3 - 1
                            End If
                            NewLine = Left(LineText, NewLabelNo - 1) & MrpPrint & ExpL & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                            X(i) = NewLine
                            If MyRec4.Fields("page2").Value = True Then
                                LineText = Temp1(i + K2)
                                NewLine = Left(LineText, NewLabelNo - 1) & MrpPrint & ExpL & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                                X(i + K2) = NewLine
                            End If
                        End If
                    Next i
                End If

                'mrpend
                'MFGdate
                If MyRec4.Fields("mfgdate").Value = True Then
                    MfgDateCol = MyRec4.Fields("mfgdatecol").Value
                    MfgDatePrint = LTrim(RTrim(MyRec4.Fields("mfgdateprint").Value))
                    ' ExpL is reused as scratch text here. It holds the manufacture date computed
                    ' earlier, which is placed straight after the mfgdateprint caption.
                    ExpL = MFGStr
                    For i = 1 To Line2 - 1
                        If i = MfgDateCol Then
                            LineText = Temp1(i)
                            NewLabelNo = InStr(1, LineText, "^FD", CompareMethod.Binary)
                            If NewLabelNo > 0 Then
                                NewLabelNo = NewLabelNo + 3
                                Msg3 = InStr(NewLabelNo, LineText, "^FS", CompareMethod.Binary)
                                If Msg3 > 0 Then Msg3 = Msg3 - 1
                            End If
                            NewLine = Left(LineText, NewLabelNo - 1) & MfgDatePrint & ExpL & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                            X(i) = NewLine
                            If MyRec4.Fields("page2").Value = True Then
                                LineText = Temp1(i + K2)
                                NewLine = Left(LineText, NewLabelNo - 1) & MfgDatePrint & ExpL & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                                X(i + K2) = NewLine
                            End If
                        End If
                    Next i
                End If
                'mfgend
                'exp date
                If MyRec4.Fields("expdate").Value = True Then
                    ExpDateCol = MyRec4.Fields("expdatecol").Value
                    ExpDatePrint = LTrim(RTrim(MyRec4.Fields("expdateprint").Value))
                    ' The expiry text computed earlier follows the expdateprint caption directly,
                    ' and ExpL is overwritten again.
                    ExpL = ExpStr
                    For i = 1 To Line2 - 1
                        If i = ExpDateCol Then
                            LineText = Temp1(i)
                            NewLabelNo = InStr(1, LineText, "^FD", CompareMethod.Binary)
                            If NewLabelNo > 0 Then
                                NewLabelNo = NewLabelNo + 3
                                Msg3 = InStr(NewLabelNo, LineText, "^FS", CompareMethod.Binary)
                                If Msg3 > 0 Then Msg3 = Msg3 - 1
                            End If
                            NewLine = Left(LineText, NewLabelNo - 1) & ExpDatePrint & ExpL & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                            X(i) = NewLine
                            If MyRec4.Fields("page2").Value = True Then
                                LineText = Temp1(i + K2)
                                NewLine = Left(LineText, NewLabelNo - 1) & ExpDatePrint & ExpL & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                                X(i + K2) = NewLine
                            End If
                        End If
                    Next i
                End If
                'expdate end
                'Salerate
                If MyRec4.Fields("salerate").Value = True Then
                    SaleRateCol = MyRec4.Fields("saleratecol").Value
                    SaleRatePrint = MyRec4.Fields("salerateprint").Value
                    ' Sale rate is formatted with two decimals but not padded, and one space
                    ' separates it from the salerateprint caption, so 120 gives the caption
                    ' followed by " 120.00".
                    ExpL = VB6.Format(SaleRateVal, "#####.00")
                    For i = 1 To Line2 - 1
                        If i = SaleRateCol Then
                            LineText = Temp1(i)
                            NewLabelNo = InStr(1, LineText, "^FD", CompareMethod.Binary)
                            If NewLabelNo > 0 Then
                                NewLabelNo = NewLabelNo + 3
                                Msg3 = InStr(NewLabelNo, LineText, "^FS", CompareMethod.Binary)
                                If Msg3 > 0 Then Msg3 = Msg3 - 1
                            End If

                            NewLine = Left(LineText, NewLabelNo - 1) & SaleRatePrint & " " & ExpL & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)

                            X(i) = NewLine
                            If MyRec4.Fields("page2").Value = True Then
                                LineText = Temp1(i + K2)
                                NewLine = Left(LineText, NewLabelNo - 1) & SaleRatePrint & " " & ExpL & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                                X(i + K2) = NewLine
                            End If
                        End If
                    Next i
                End If
                'salerate ended
                'traderate
                If MyRec4.Fields("traderate").Value = True Then
                    TradeRateCol = MyRec4.Fields("traderatecol").Value
                    TradeRatePrint = MyRec4.Fields("traderateprint").Value
                    ' Trade rate is formatted like MRP, with two decimals right-aligned in 8
                    ' characters, and follows the traderateprint caption after one space.
                    ExpL = RSet(VB6.Format(TradeRateVal, "#####.00"), PrtLength)
                    For i = 1 To Line2 - 1
                        If i = TradeRateCol Then
                            LineText = Temp1(i)
                            NewLabelNo = InStr(1, LineText, "^FD", CompareMethod.Binary)
                            If NewLabelNo > 0 Then
                                NewLabelNo = NewLabelNo + 3
                                Msg3 = InStr(NewLabelNo, LineText, "^FS", CompareMethod.Binary)
                                If Msg3 > 0 Then Msg3 = Msg3 - 1
                            End If
                            NewLine = Left(LineText, NewLabelNo - 1) & TradeRatePrint & " " & ExpL & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                            X(i) = NewLine
                            If MyRec4.Fields("page2").Value = True Then
                                For ii = 1 To X2
                                    LineText = Temp1(i + K2)
                                    NewLine = Left(LineText, NewLabelNo - 1) & TradeRatePrint & " " & ExpL & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                                    X(i + K2) = NewLine
                                Next
                            End If
                        End If
                    Next i
                End If
                'traderatended
                'product code
                PrdCodeStr = ""
                ' The product code text depends on productcodeprintsize. Size 13 zero-fills the
                ' code to five digits and right-aligns it in 13 characters, size 8 does the same
                ' in 8 characters, and any other size inserts the code unformatted. A code of 42
                ' becomes 00042, then eight spaces plus 00042 at size 13, or three spaces plus
                ' 00042 at size 8. MfgLength and ExpL are reused to hold these strings.
                If MyRec4.Fields("productcode").Value = True Then
                    PrdCodeCol = MyRec4.Fields("productcodecol").Value
                    PrdCodeSize = MyRec4.Fields("productcodeprintsize").Value
                    If PrdCodeSize = 13 Then
                        MfgLength = RSet(VB6.Format(PrdCode, "00000"), QtyLength)
                    ElseIf PrdCodeSize = 8 Then
                        ExpL = RSet(VB6.Format(PrdCode, "00000"), PrtLength)
                    Else
                        PrdCodeStr = PrdCode
                    End If
                    For i = 1 To Line2 - 1
                        If i = PrdCodeCol Then
                            LineText = Temp1(i)
                            NewLabelNo = InStr(1, LineText, "^FD", CompareMethod.Binary)
                            If NewLabelNo > 0 Then
                                NewLabelNo = NewLabelNo + 3
                                Msg3 = InStr(NewLabelNo, LineText, "^FS", CompareMethod.Binary)
                                If Msg3 > 0 Then Msg3 = Msg3 - 1
                            End If

                            ' The same three-way choice picks which prepared string is spliced
                            ' between ^FD and ^FS, for the main line and, with page2 on, for the
                            ' offset line.
                            If PrdCodeSize = 13 Then
                                NewLine = Left(LineText, NewLabelNo - 1) & MfgLength & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                            Else
                                If PrdCodeSize = 8 Then
                                    NewLine = Left(LineText, NewLabelNo - 1) & ExpL & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                                Else
                                    NewLine = Left(LineText, NewLabelNo - 1) & PrdCodeStr & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                                End If
                            End If
                            X(i) = NewLine
                            If MyRec4.Fields("page2").Value = True Then
                                LineText = Temp1(i + K2)
                                If PrdCodeSize = 13 Then
                                    NewLine = Left(LineText, NewLabelNo - 1) & MfgLength & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                                Else
                                    If PrdCodeSize = 8 Then
                                        NewLine = Left(LineText, NewLabelNo - 1) & ExpL & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                                    Else
                                        NewLine = Left(LineText, NewLabelNo - 1) & PrdCodeStr & Mid(LineText, Msg3 + 1, Len(LineText) - Msg3)
                                    End If
                                End If
                                X(i + K2) = NewLine
                            End If

                        End If
                    Next i
                End If
                ' The finished block for this detail row, every template line in order, is
                ' appended to the output file. TAB(1) starts each line at the first column.
                For i = 1 To Line2 - 1
                    Print(1, TAB(1), X(i))
                Next i
                MyQuery2.MoveNext()

            Loop
            ' The next header is read only after all its detail rows are done. The output is
            ' therefore grouped by serial, in the val(sno) order of the header query.
            MyQuery.MoveNext()
        Loop
        ' After all blocks, a final Chr(13) is printed. Then the template and output files are
        ' closed, so the output is fully written before the dialog opens.
        Print(1, Chr(13))
        FileClose(3)
        FileClose(1)


        ' The print dialog is shown modally through its default form instance, so the function
        ' returns only after the dialog closes.
        My.Forms.PrintDialog.ShowDialog()

    End Function

End Module
