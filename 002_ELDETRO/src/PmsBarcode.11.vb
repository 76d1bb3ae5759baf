' Generates a barcode label print file for a set of products. It reads the label layout lines from
' a template file named in the distributionparameter row for RecNm. For each stock row matching
' the given batch and product lists, it copies the template and overwrites chosen lines with
' product values, keeping each line up to its last comma and appending the value after it. Which
' fields print, on which template line and at what width comes from distributionparameter (rst11)
' and distributionpara (myRst1, rst22, rst). Per-product values come from a stock/product join.
' When page2 is set, each value is also written to PPagePos further lines spaced PPPos apart, and
' the printed quantity is divided across those positions before the files are closed and the print
' dialog is shown.
Imports System.Runtime.InteropServices
Imports ADODB
Imports PMSWNET.clsBarCode
Imports pmsCommonNet4v2.PmsExtentionModule
Imports System.Drawing.Printing
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module PmsBarcode

    ''' <summary>
    ''' RecNm selects the layout rows in both parameter tables. Pno1 and batchName are placed as
    ''' given inside SQL IN (...) lists, so they must already be comma-separated lists in SQL
    ''' syntax, quoted where the columns are text. pQty is the number of labels wanted per product
    ''' and drives the qty field. The function has no declared return type and never assigns a
    ''' result.
    ''' </summary>
    Public Function BarCodePrintLabelProduct(ByVal RecNm As String, ByVal Pno1 As String, ByVal batchName As String, ByVal pQty As Integer)
        ' With this in force, a runtime error in any later statement skips that statement and
        ' continues with the next. For example, a missing field or a failed conversion leaves the
        ' target variable at its previous or default value.
        On Error Resume Next
        Dim MaxLines As Integer = 25
        ' Doubling single quotes lets RecNm sit inside a quoted SQL literal, so a name like a'b
        ' becomes a''b in the WHERE clause.
        Dim RecNmSql As String = Replace(RecNm, "'", "''")

        Dim myRst As New Recordset
        Dim myRst1 As New Recordset
        ' myRst1 first supplies the weight settings below. Inside the product loop it is closed
        ' and reopened on the unit table when WtPrintStyle is 2.
        myRst1.Open("select * from distributionpara where recordname='" & RecNmSql & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        Dim GetPriceL As Boolean
        Dim WtCol As Integer
        Dim WtPrintSize As Integer
        Dim WtPrintStyle As Integer
        Dim RecNmTemp As Object
        ' With no distributionpara row, GetPriceL stays False, so the weight field is never
        ' printed, and WtCol, WtPrintSize and WtPrintStyle stay 0.
        If myRst1.RecordCount > 0 Then

            ' A Weight value of 0 turns weight printing off; any other value turns it on.
            If myRst1.Fields("Weight").Value = 0 Then
                GetPriceL = False
            Else
                GetPriceL = True
            End If
            ' WtCol is the template line number that receives the weight. WtPrintSize is the
            ' truncation length, and a WtPrintStyle of 2 appends the unit name.
            WtCol = myRst1.Fields("WtCol").Value
            WtPrintSize = myRst1.Fields("WtPrintSize").Value
            WtPrintStyle = myRst1.Fields("WtPrintStyle").Value

            RecNmTemp = myRst1.Fields("recordname").Value
        End If

        Dim st1 As String
        ' Fourth to Tenth are the field widths passed to RSet when the product code is
        ' zero-padded. Eighth is also the LSet width for the MRP, sale rate and trade rate texts.
        Dim Fourth As Integer = 4
        Dim st55 As String
        Dim Fifth As Integer = 5
        Dim st111 As String
        Dim Sixth As Integer = 6
        Dim st6 As String
        Dim Seventh As Integer = 7
        Dim st22 As String
        Dim Eighth As Integer = 8
        Dim st25 As String
        Dim Nineth As Integer = 9
        Dim st12 As String
        Dim Tenth As Integer = 10

        ' TLine keeps the trimmed template lines and PLine the working copy for the current
        ' product. Both are filled from index 1, so slot 0 is not used and a template can occupy
        ' slots 1 to 100.
        Dim TLine(100) As Object
        Dim PLine(100) As Object

        Dim Mylinecount As Object

        Dim Quant As Object

        Dim qty1 As Object

        Dim myRst2 As New Recordset

        ' Quant holds the requested label count. It is converted to a per-set count later when
        ' page2 layouts print several labels per set.
        Quant = pQty

        Dim SQ As String
        ' product.* comes first in the select list, so stock's batch, MRP, sale rate and trade
        ' rate are aliased (batch1, mrp1, salerate1, traderate1) to keep them apart from product
        ' columns. Sorting by product name orders the label blocks alphabetically in the output
        ' file.
        SQ = "SELECT product.*,stock.batchno AS batch1, stock.mrp AS mrp1, stock.salerate as salerate1, stock.traderate as traderate1, stock.mfgdate AS mfgdate,product.Weight AS Weight FROM stock INNER JOIN product ON stock.pno1 = product.pno1 WHERE stock.batchno IN (" & batchName & ") and stock.pno1 IN (" & Pno1 & ") order by product.pname"
        myRst2.Open(SQ, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        ' No matching stock rows means nothing to print, so the function leaves before any file is
        ' opened.
        If myRst2.RecordCount <= 0 Then
            Exit Function
        End If

        myRst2.MoveFirst()

        Dim rst11 As New Recordset
        Dim rst22 As New Recordset

        ' rst11 (distributionparameter) holds the on/off flags, template line numbers and print
        ' sizes for most fields. rst22 (distributionpara) holds the style options and the extra
        ' fields such as print name, getup, rack and group.
        rst11.Open("select * from distributionparameter where recordname='" & RecNmSql & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        rst22.Open("select * from distributionpara where recordname='" & RecNmSql & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        Dim rst As Recordset
        Dim rst1 As Recordset
        Dim BatchMFG As Object

        ' Without a distributionparameter row there is no template name or layout, so the user is
        ' told and the function ends before touching any file.
        If rst11.RecordCount <= 0 Then
            MsgBox("Printing Record Not Found", MsgBoxStyle.Information)
            Exit Function
        End If

        rst = New Recordset
        rst1 = New Recordset

        RecNmTemp = ""
        ' BatchMFG defaults to 1. Only a MfgPrintStyle of 2 switches the manufacturer text to the
        ' product's own mfg field.
        BatchMFG = 1

        ' If this finds no row, RecNmTemp stays empty. Every later comparison of RecNm with
        ' RecNmTemp then fails, so the print name, getup, tax, rack and group sections are
        ' skipped.
        rst.Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & RecNmSql & "'", G_Con, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockUnspecified)
        Dim Reccount As Object
        Reccount = 0

        Reccount = rst.RecordCount

        If Reccount > 0 Then

            RecNmTemp = rst.Fields("recordname").Value
            BatchMFG = rst.Fields("MfgPrintStyle").Value

        End If

        Dim LausH As Object

        ' line1 holds the template file name. It is joined directly to WAreaAppPath, so it must be
        ' a path relative to that folder.
        LausH = LTrim(RTrim(rst11.Fields("line1").Value))
        Dim Laus As Object

        ' Laus is the next free TLine slot. After the read loop, Laus - 1 is the template line
        ' count: a 12-line template leaves Laus at 13, and every field loop runs k from 1 to 12.
        Laus = 1
        ' If the helper reports failure, the function returns before file number 3 is opened.
        If Not TryOpenBarcodeTemplate(RecNm, LausH) Then Exit Function

        ' File number 3 is the template, read line by line. File number 1, opened below, receives
        ' the output, and both stay open until the end of the function.
        FileOpen(3, WAreaAppPath & LausH, OpenMode.Input)

        Dim linedata As Object

        Dim nextline As Object

        Do Until EOF(3)
            linedata = LineInput(3)
            nextline = 1

            ' Trimming both ends means the value appended after the last comma is not preceded by
            ' spaces left at the end of the template line.
            TLine(CInt(Laus)) = LTrim(RTrim(linedata))

            Laus = Laus + 1

        Loop

        'Unique file
        If Not TryAssignUniqueBarcodePrintFile() Then Exit Function
        ' PFile is opened in Output mode, which replaces any existing file of that name. Every
        ' product's label block is written to this one file.
        FileOpen(1, WAreaAppPath & PFile, OpenMode.Output)

        If myRst2.RecordCount > 0 Then
            myRst2.MoveFirst()
        End If

        TearOff()
        Dim PCodeStyle As Integer = 1

        ' When distributionpara has no row, style 1 is used. Style 1 builds the serial field from
        ' the numeric pno1, and other styles use the text column pno.
        If rst22.EOF = True Then PCodeStyle = 1 Else PCodeStyle = rst22.Fields("productcodestyle").Value

        Dim PPagePos As Object = rst11.Fields("page2pos").Value
        Dim PPPos As Object = 1
        PPPos = rst11.Fields("page2posline").Value

        Dim j As Object
        Dim k As Object
        Dim k1 As Object
        Dim n As Object
        Dim Mid1 As Object
        Dim newstr222 As Object
        Dim snocol As Object

        ' Each stock row produces one complete block of Laus - 1 output lines. The block is the
        ' template with that product's values filled in.
        Do Until myRst2.EOF

            ' PLine is reset from the template for every product. Lines of disabled fields then
            ' print unchanged, and no value from the previous product carries over.
            For j = 1 To Laus - 1
                PLine(j) = TLine(j)
            Next

            Dim batchnd As Object

            ' The manufacturing date is reformatted with expdateformat only when it is not empty
            ' and a format is configured. Otherwise it is printed as read.
            batchnd = myRst2.Fields("mfgdate").Value
            If batchnd <> "" Then
                If Not IsDBNull(rst11.Fields("expdateformat").Value) Then
                    batchnd = VB6.Format(batchnd, rst11.Fields("expdateformat").Value)
                End If
            End If

            Dim Wprint As Object = myRst2.Fields("Weight").Value

            ' Style 2 looks up the unit name by the product's unit number and appends it after a
            ' space. For example, weight 500 with unit GM becomes "500 GM".
            If WtPrintStyle = 2 Then
                myRst1.Close()
                myRst1.Open("SELECT * FROM unit WHERE unitno=" & myRst2.Fields("unit").Value, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If myRst1.RecordCount > 0 Then
                    Wprint = Wprint & " " & myRst1.Fields("unitname").Value
                End If
            End If

            ' The weight text is cut to WtPrintSize characters after the unit is added, so with
            ' size 5, "500 GM" prints as "500 G".
            Wprint = Mid(Wprint, 1, WtPrintSize)

            ' ProdNo1 is the numeric product number used for serial and zero-padded product codes.
            ' pno, copied to pno3, is the text code used by the other barcode modes.
            Dim ProdNo1 As Long = myRst2.Fields("pno1").Value

            Dim PName As Object = myRst2.Fields("pname").Value
            Dim batch As Object = myRst2.Fields("batch1").Value

            Dim batch2 As String = RTrim(rst11.Fields("mfgprint").Value)

            Dim PrintedName As String = myRst2.Fields("ProductPrintName").Value
            Dim PGetup As String = myRst2.Fields("Getup").Value
            Dim PTaxtype As String = myRst2.Fields("SALETAX").Value
            Dim Prack As String = ""
            Prack = myRst2.Fields("Rack").Value

            Dim mrp3 As Object = myRst2.Fields("mrp1").Value
            Dim Saleprice As Object = myRst2.Fields("salerate1").Value
            Dim TradeRate As Object = myRst2.Fields("traderate1").Value
            Dim pno As Object = myRst2.Fields("pno").Value

            Dim pno3 As Object = pno

            ' The mfg text comes from the product's mfg field only when the layout row exists and
            ' MfgPrintStyle is 2. A NULL mfg then gives an empty text. In every other case, line2
            ' of distributionparameter is printed in the mfg slot.
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecNmTemp))) Then
                If BatchMFG = 2 Then
                    batch2 = ""
                    If Not IsDBNull(myRst2.Fields("mfg").Value) Then
                        batch2 = RTrim(myRst2.Fields("mfg").Value)
                    Else
                        batch2 = ""
                    End If
                Else
                    batch2 = RTrim(rst11.Fields("line2").Value)
                End If
            Else
                batch2 = RTrim(rst11.Fields("line2").Value)
            End If

            Dim strg As Object

            ' The group name is read for every product but is truncated and printed only when the
            ' Prodgroup flag is set.
            strg = myRst2.Fields("groupname").Value

            Dim pin As String = ""
            ' The sno flag enables the serial/barcode field. Its content depends on PCodeStyle and
            ' on mytable328's barcodeactive mode.
            If rst11.Fields("sno").Value = True Then

                ' Take pno1 = 123, MRP 45.5, batch B1 and pno P9. Mode 1 gives "123", mode 2 gives
                ' "45.5 123", mode 3 gives "45.5B1  123", modes 5, -5 and 6 give "B1 P9", modes 7
                ' and -7 give "P9 B1", mode 8 gives "P9", and any other mode gives "123".
                If PCodeStyle = 1 Then
                    If mytable328.Fields("barcodeactive").Value = 1 Then
                        snocol = rst11.Fields("snocol").Value
                        ' Str puts a leading space before non-negative numbers, and LTrim removes
                        ' it, so 123 yields "123" and not " 123".
                        pin = LTrim(Str((ProdNo1)))

                    ElseIf mytable328.Fields("barcodeactive").Value = 2 Then
                        snocol = rst11.Fields("snocol").Value
                        pin = LTrim(Str((mrp3))) + " " + LTrim(Str((ProdNo1)))

                    ElseIf mytable328.Fields("barcodeactive").Value = 3 Then
                        snocol = rst11.Fields("snocol").Value
                        pin = LTrim(Str((mrp3))) + LTrim(RTrim(batch)) + "  " + LTrim(Str((ProdNo1)))

                    ElseIf mytable328.Fields("barcodeactive").Value = 5 Then
                        snocol = rst11.Fields("snocol").Value
                        pin = LTrim(RTrim(batch)) + " " + LTrim(RTrim(pno3))

                    ElseIf mytable328.Fields("barcodeactive").Value = -5 Then
                        snocol = rst11.Fields("snocol").Value
                        pin = LTrim(RTrim(batch)) + " " + LTrim(RTrim(pno3))

                    ElseIf mytable328.Fields("barcodeactive").Value = 6 Then
                        snocol = rst11.Fields("snocol").Value
                        pin = LTrim(RTrim(batch)) + " " + LTrim(RTrim(pno3))

                    ElseIf mytable328.Fields("barcodeactive").Value = 7 Then
                        snocol = rst11.Fields("snocol").Value
                        pin = LTrim(RTrim(pno3)) + " " + LTrim(RTrim(batch))

                    ElseIf mytable328.Fields("barcodeactive").Value = -7 Then
                        snocol = rst11.Fields("snocol").Value
                        pin = LTrim(RTrim(pno3)) + " " + LTrim(RTrim(batch))

                    ElseIf mytable328.Fields("barcodeactive").Value = 8 Then
                        snocol = rst11.Fields("snocol").Value
                        pin = LTrim(RTrim(pno3))

                    Else
                        snocol = rst11.Fields("snocol").Value
                        pin = LTrim(Str((ProdNo1)))
                    End If


                    ' The matching template line is cut after its last comma and the value
                    ' appended. "B10,20,OLD" has its last comma at position 7, so with pin "123"
                    ' it becomes "B10,20,123". A line with no comma ends the backward scan with n
                    ' = 0, so the whole line is replaced by the value.
                    For k = 1 To Laus - 1

                        Mylinecount = k
                        If k = snocol Then
                            Mid1 = TLine(k)
                            For n = Len(Mid1) To 1 Step -1
                                If Mid(Mid1, n, 1) = "," Then Exit For
                            Next n
                            newstr222 = Mid(Mid1, 1, n) + pin
                            PLine(CInt(k)) = newstr222

                            ' Each copy reads its own template line at k + PPPos, k + 2×PPPos and
                            ' so on. Every copy therefore keeps its own prefix and only gets the
                            ' new value after its last comma.
                            If rst11.Fields("page2").Value = True Then
                                For k1 = 1 To PPagePos
                                    Mylinecount = Mylinecount + PPPos
                                    Mid1 = TLine(Mylinecount)
                                    For n = Len(Mid1) To 1 Step -1
                                        If Mid(Mid1, n, 1) = "," Then Exit For
                                    Next n
                                    newstr222 = Mid(Mid1, 1, n) + pin
                                    PLine(CInt(Mylinecount)) = newstr222
                                Next k1
                            End If

                        End If
                    Next k

                Else
                    ' In non-1 code styles, the text product code pno replaces the numeric pno1.
                    ' Only modes 1, 2 and 3 are distinguished, and every other mode prints pno
                    ' alone.
                    If mytable328.Fields("barcodeactive").Value = 1 Then
                        snocol = rst11.Fields("snocol").Value
                        pin = LTrim(pno3)

                    ElseIf mytable328.Fields("barcodeactive").Value = 2 Then
                        snocol = rst11.Fields("snocol").Value
                        pin = LTrim(Str((mrp3))) + " " + LTrim(pno3)

                    ElseIf mytable328.Fields("barcodeactive").Value = 3 Then
                        snocol = rst11.Fields("snocol").Value
                        pin = LTrim(Str((mrp3))) + LTrim(RTrim(batch)) + "  " + LTrim(pno3)

                    Else
                        snocol = rst11.Fields("snocol").Value
                        pin = LTrim(pno3)
                    End If

                    For k = 1 To Laus - 1

                        Mylinecount = k

                        If k = snocol Then

                            Mid1 = TLine(CInt(k))

                            For n = Len(Mid1) To 1 Step -1
                                If Mid(Mid1, n, 1) = "," Then Exit For
                            Next n

                            newstr222 = Mid(Mid1, 1, n) + pin
                            PLine(CInt(k)) = newstr222

                            If rst11.Fields("page2").Value = True Then
                                For k1 = 1 To PPagePos
                                    Mylinecount = Mylinecount + PPPos
                                    Mid1 = TLine(Mylinecount)
                                    For n = Len(Mid1) To 1 Step -1
                                        If Mid(Mid1, n, 1) = "," Then Exit For
                                    Next n
                                    newstr222 = Mid(Mid1, 1, n) + pin
                                    PLine(CInt(Mylinecount)) = newstr222
                                Next k1

                            End If


                        End If
                    Next k
                End If
            End If

            ' The product name is cut to productprintsize before insertion, so "PARACETAMOL 500"
            ' with size 10 prints as "PARACETAMO".
            If rst11.Fields("product").Value = True Then
                Dim ln As Object = rst11.Fields("productcol").Value
                PName = Mid(PName, 1, rst11.Fields("productprintsize").Value)

                For k = 1 To Laus - 1
                    Mylinecount = k
                    If k = ln Then
                        Mid1 = TLine(k)
                        For n = Len(Mid1) To 1 Step -1
                            If Mid(Mid1, n, 1) = "," Then Exit For
                        Next n
                        newstr222 = Mid(Mid1, 1, n) + PName
                        PLine(CInt(k)) = newstr222

                        If rst11.Fields("page2").Value = True Then
                            For k1 = 1 To PPagePos
                                Mylinecount = Mylinecount + PPPos
                                Mid1 = TLine(Mylinecount)
                                For n = Len(Mid1) To 1 Step -1
                                    If Mid(Mid1, n, 1) = "," Then Exit For
                                Next n
                                newstr222 = Mid(Mid1, 1, n) + PName
                                PLine(CInt(Mylinecount)) = newstr222
                            Next k1
                        End If

                    End If
                Next
            End If

            ' This section and the getup, tax, rack and group sections after it run only when the
            ' distributionpara row for RecNm was found. They read their flags from rst22, except
            ' tax, whose flag comes from rst11.
            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecNmTemp))) Then
                If rst22.Fields("ProductPrintName").Value = True Then

                    Dim nr As Object

                    nr = rst22.Fields("ProductPrintNameCol").Value

                    ' The printed name is truncated only when mytable328's productprintname flag
                    ' is set. Val turns a non-numeric or empty size into 0, which makes the
                    ' printed name empty.
                    If mytable328.Fields("productprintname").Value = True Then
                        PrintedName = Mid(PrintedName, 1, Val(rst22.Fields("ProductPrintNamePrintSize").Value.ToString()))
                    End If

                    For k = 1 To Laus - 1
                        Mylinecount = k
                        If k = nr Then
                            Mid1 = TLine(k)
                            For n = Len(Mid1) To 1 Step -1
                                If Mid(Mid1, n, 1) = "," Then Exit For
                            Next n
                            newstr222 = Mid(Mid1, 1, n) + PrintedName
                            PLine(CInt(k)) = newstr222

                            If rst11.Fields("page2").Value = True Then
                                For k1 = 1 To PPagePos
                                    Mylinecount = Mylinecount + PPPos
                                    Mid1 = TLine(Mylinecount)
                                    For n = Len(Mid1) To 1 Step -1
                                        If Mid(Mid1, n, 1) = "," Then Exit For
                                    Next n
                                    newstr222 = Mid(Mid1, 1, n) + PrintedName
                                    PLine(CInt(Mylinecount)) = newstr222
                                Next k1
                            End If
                        End If
                    Next
                End If
            End If

            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecNmTemp))) Then
                If rst22.Fields("Getup").Value = True Then

                    Dim ngt As Object

                    ngt = rst22.Fields("GetupCol").Value
                    ' The getup size goes through Val as well, so a missing or non-numeric
                    ' GetupSize yields an empty getup text.
                    PGetup = Mid(PGetup, 1, Val(rst22.Fields("GetupSize").Value.ToString()))
                    For k = 1 To Laus - 1
                        Mylinecount = k
                        If k = ngt Then
                            Mid1 = TLine(k)
                            For n = Len(Mid1) To 1 Step -1
                                If Mid(Mid1, n, 1) = "," Then Exit For
                            Next n
                            newstr222 = Mid(Mid1, 1, n) + PGetup
                            PLine(CInt(k)) = newstr222

                            If rst11.Fields("page2").Value = True Then
                                For k1 = 1 To PPagePos
                                    Mylinecount = Mylinecount + PPPos
                                    Mid1 = TLine(Mylinecount)
                                    For n = Len(Mid1) To 1 Step -1
                                        If Mid(Mid1, n, 1) = "," Then Exit For
                                    Next n
                                    newstr222 = Mid(Mid1, 1, n) + PGetup
                                    PLine(CInt(Mylinecount)) = newstr222
                                Next k1
                            End If
                        End If
                    Next
                End If
            End If

            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecNmTemp))) Then
                ' The tax field's enable flag and print size come from rst11, but its template
                ' line comes from rst22's TaxCol.
                If rst11.Fields("Printtaxtype").Value = True Then

                    Dim ntx As Object

                    ntx = rst22.Fields("TaxCol").Value
                    PTaxtype = Mid(PTaxtype, 1, rst11.Fields("TaxPrintsize").Value)
                    For k = 1 To Laus - 1
                        Mylinecount = k
                        If k = ntx Then
                            Mid1 = TLine(k)
                            For n = Len(Mid1) To 1 Step -1
                                If Mid(Mid1, n, 1) = "," Then Exit For
                            Next n
                            newstr222 = Mid(Mid1, 1, n) + PTaxtype
                            PLine(CInt(k)) = newstr222
                            If rst11.Fields("page2").Value = True Then
                                For k1 = 1 To PPagePos
                                    Mylinecount = Mylinecount + PPPos
                                    Mid1 = TLine(Mylinecount)
                                    For n = Len(Mid1) To 1 Step -1
                                        If Mid(Mid1, n, 1) = "," Then Exit For
                                    Next n
                                    newstr222 = Mid(Mid1, 1, n) + PTaxtype
                                    PLine(CInt(Mylinecount)) = newstr222
                                Next k1
                            End If
                        End If
                    Next
                End If
            End If

            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecNmTemp))) Then
                If rst22.Fields("Rack").Value = True Then

                    Dim ngd As Object

                    ngd = rst22.Fields("RackCol").Value
                    ' The rack label text is printed directly before the rack value with no
                    ' separator, so a label "RACK:" and rack "A3" give "RACK:A3".
                    Dim PPN As String = LTrim(RTrim(rst22.Fields("RackPrintName").Value))

                    For k = 1 To Laus - 1
                        Mylinecount = k
                        If k = ngd Then
                            Mid1 = TLine(k)
                            For n = Len(Mid1) To 1 Step -1
                                If Mid(Mid1, n, 1) = "," Then Exit For
                            Next n
                            newstr222 = Mid(Mid1, 1, n) + PPN + Prack
                            PLine(CInt(k)) = newstr222

                            If rst11.Fields("page2").Value = True Then
                                For k1 = 1 To PPagePos
                                    Mylinecount = Mylinecount + PPPos
                                    Mid1 = TLine(Mylinecount)
                                    For n = Len(Mid1) To 1 Step -1
                                        If Mid(Mid1, n, 1) = "," Then Exit For
                                    Next n
                                    newstr222 = Mid(Mid1, 1, n) + PPN + Prack
                                    PLine(CInt(Mylinecount)) = newstr222
                                Next k1
                            End If
                        End If
                    Next
                End If
            End If

            If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(RecNmTemp))) Then
                ' The group name is wrapped in double quotes after the prefix. Left(Mid1,
                ' Len(Mid1) - (Len(Mid1) - n)) equals Left(Mid1, n), the text up to and including
                ' the last comma, so "T10,20,X" becomes T10,20,"TABLETS". Copies are written to
                ' the lines directly after, because k itself moves by 1 per copy, and the outer
                ' loop continues from the advanced k.
                If rst22.Fields("Prodgroup").Value = True Then
                    Dim ngp As Object

                    ngp = rst22.Fields("ProdgroupCol").Value
                    strg = Mid(strg, 1, rst22.Fields("ProdgroupPrintsize").Value)

                    For k = 1 To Laus - 1
                        If k = ngp Then
                            Mid1 = TLine(k)
                            For n = Len(Mid1) To 1 Step -1
                                If Mid(Mid1, n, 1) = "," Then Exit For
                            Next n
                            newstr222 = Left(Mid1, Len(Mid1) - (Len(Mid1) - n)) & Chr(34) & strg & Chr(34)
                            PLine(CInt(k)) = newstr222

                            If rst11.Fields("page2").Value = True Then
                                For k1 = 1 To PPagePos
                                    k = k + 1
                                    Mid1 = TLine(k)
                                    For n = Len(Mid1) To 1 Step -1
                                        If Mid(Mid1, n, 1) = "," Then Exit For
                                    Next n
                                    newstr222 = Left(Mid1, Len(Mid1) - (Len(Mid1) - n)) & Chr(34) & strg & Chr(34)
                                    PLine(CInt(k)) = newstr222
                                Next k1
                            End If
                        End If
                    Next

                End If

            End If

            ' The batch number is cut to batchprintsize. The shortened value stays in batch for
            ' the rest of this product's iteration.
            If rst11.Fields("batch").Value = True Then

                Dim nb As Object
                nb = rst11.Fields("batchcol").Value

                batch = Mid(batch, 1, rst11.Fields("batchprintsize").Value)

                For k = 1 To Laus - 1

                    Mylinecount = k

                    If k = nb Then
                        Mid1 = TLine(k)
                        For n = Len(Mid1) To 1 Step -1
                            If Mid(Mid1, n, 1) = "," Then Exit For
                        Next n
                        newstr222 = Mid(Mid1, 1, n) + batch
                        PLine(CInt(k)) = newstr222

                        If rst11.Fields("page2").Value = True Then
                            For k1 = 1 To PPagePos
                                Mylinecount = Mylinecount + PPPos
                                Mid1 = TLine(Mylinecount)
                                For n = Len(Mid1) To 1 Step -1
                                    If Mid(Mid1, n, 1) = "," Then Exit For
                                Next n
                                newstr222 = Mid(Mid1, 1, n) + batch
                                PLine(CInt(Mylinecount)) = newstr222
                            Next k1
                        End If
                    End If
                Next
            End If

            If rst11.Fields("mfg").Value = True Then

                Dim nm As Object

                nm = rst11.Fields("mfgcol").Value

                ' The mfg text is first cut to mfgprintsize and then passed to AlignCentre with
                ' the same width.
                Dim Lrm99Temp As String = Mid(batch2, 1, rst11.Fields("mfgprintsize").Value)
                batch2 = AlignCentre(Lrm99Temp, rst11.Fields("mfgprintsize").Value)

                For k = 1 To Laus - 1

                    Mylinecount = k

                    If k = nm Then
                        Mid1 = TLine(k)
                        For n = Len(Mid1) To 1 Step -1
                            If Mid(Mid1, n, 1) = "," Then Exit For
                        Next n

                        newstr222 = Mid(Mid1, 1, n) + batch2
                        PLine(CInt(k)) = newstr222

                        If rst11.Fields("page2").Value = True Then
                            For k1 = 1 To PPagePos
                                Mylinecount = Mylinecount + PPPos
                                Mid1 = TLine(Mylinecount)
                                For n = Len(Mid1) To 1 Step -1
                                    If Mid(Mid1, n, 1) = "," Then Exit For
                                Next n
                                newstr222 = Mid(Mid1, 1, n) + batch2
                                PLine(CInt(Mylinecount)) = newstr222
                            Next k1
                        End If
                    End If
                Next
            End If

            ' With page2 layouts, each printed set holds page2pos + 1 labels, so the count is
            ' rounded up. pQty 10 with page2pos 2 gives 10 Mod 3 = 1, so qty1 = Int(10/3) + 1 = 4,
            ' while pQty 9 gives exactly 3.
            If rst11.Fields("page2").Value = True Then
                If Quant Mod (rst11.Fields("page2pos").Value + 1) = 0 Then
                    qty1 = Int(Quant / (rst11.Fields("page2pos").Value + 1))
                Else
                    qty1 = Int(Quant / (rst11.Fields("page2pos").Value + 1)) + 1
                End If
            Else
                qty1 = Quant
            End If

            If rst11.Fields("qty").Value = True Then
                Dim nq As Object
                nq = rst11.Fields("qtycol").Value

                For k = 1 To Laus - 1
                    If k = nq Then
                        ' Unlike the other fields, the quantity line keeps only its first two
                        ' characters, whatever its commas, before the count is appended. A
                        ' template line "Q,1" with qty1 = 4 becomes "Q,4". No page2 copies are
                        ' made for this line.
                        newstr222 = Mid(TLine(CInt(k)), 1, 2) + LTrim(Str((qty1)))

                        PLine(CInt(k)) = newstr222

                    End If
                Next k

            End If

            Dim Rill As Object
            Rill = ""

            ' MrpStyle 2 prints the MRP as stored, and any other style formats it with two
            ' decimals. For example, 45.5 becomes "45.50", and LSet pads it with spaces to 8
            ' characters, or cuts it to 8. The mrpprint label text goes in front.
            If rst11.Fields("mrp").Value = True Then

                Dim nd As Object
                nd = rst11.Fields("mrpcol").Value
                If rst22.Fields("MrpStyle").Value = 2 Then
                    Rill = LSet(mrp3, Eighth)
                Else
                    Rill = LSet(VB6.Format(Val(mrp3), "#####.00"), Eighth)
                End If

                For k = 1 To Laus - 1

                    Mylinecount = k

                    If k = nd Then
                        Mid1 = TLine(k)
                        For n = Len(Mid1) To 1 Step -1
                            If Mid(Mid1, n, 1) = "," Then Exit For
                        Next n
                        newstr222 = Mid(Mid1, 1, n) + rst11.Fields("mrpprint").Value + Rill
                        PLine(CInt(k)) = newstr222


                        If rst11.Fields("page2").Value = True Then
                            For k1 = 1 To PPagePos
                                Mylinecount = Mylinecount + PPPos
                                Mid1 = TLine(Mylinecount)
                                For n = Len(Mid1) To 1 Step -1
                                    If Mid(Mid1, n, 1) = "," Then Exit For
                                Next n
                                newstr222 = Mid(Mid1, 1, n) + rst11.Fields("mrpprint").Value + Rill
                                PLine(CInt(Mylinecount)) = newstr222
                            Next k1
                        End If
                    End If
                Next
            End If


            ' The sale rate follows the same rule as the MRP, using SaleRateStyle, salerateprint
            ' as the label and the same 8-character LSet width.
            If rst11.Fields("salerate").Value = True Then

                Dim ns As Object
                ns = rst11.Fields("saleratecol").Value
                Dim Rill2 As String

                If rst22.Fields("SaleRateStyle").Value = 2 Then
                    Rill2 = LSet(Saleprice, Eighth)
                Else
                    Rill2 = LSet(VB6.Format(Val(Saleprice), "#####.00"), Eighth)
                End If

                For k = 1 To Laus - 1

                    Mylinecount = k

                    If k = ns Then
                        Mid1 = TLine(k)
                        For n = Len(Mid1) To 1 Step -1
                            If Mid(Mid1, n, 1) = "," Then Exit For
                        Next n
                        newstr222 = Mid(Mid1, 1, n) + rst11.Fields("salerateprint").Value + Rill2
                        PLine(CInt(k)) = newstr222

                        If rst11.Fields("page2").Value = True Then
                            For k1 = 1 To PPagePos
                                Mylinecount = Mylinecount + PPPos
                                Mid1 = TLine(Mylinecount)
                                For n = Len(Mid1) To 1 Step -1
                                    If Mid(Mid1, n, 1) = "," Then Exit For
                                Next n
                                newstr222 = Mid(Mid1, 1, n) + rst11.Fields("salerateprint").Value + Rill2
                                PLine(CInt(Mylinecount)) = newstr222
                            Next k1
                        End If

                    End If
                Next
            End If


            Dim Rill1 As String
            Rill1 = ""

            ' The trade rate is written quoted, as the label, a space, then the padded rate.
            ' Example: label TR with rate 12 gives "TR 12.00   " inside quotes. For copies, k
            ' itself advances by PPPos, and the outer loop continues from there.
            If rst11.Fields("traderate").Value = True Then
                Dim nt3 As Object
                Dim nt4 As Object
                nt3 = rst11.Fields("traderatecol").Value
                nt4 = rst11.Fields("traderateprint").Value

                If rst22.Fields("TradeRateStyle").Value = 2 Then

                    Rill1 = LSet(TradeRate, Eighth)
                Else
                    Rill1 = LSet(VB6.Format(Val(TradeRate), "#####.00"), Eighth)
                End If

                For k = 1 To Laus - 1

                    If k = nt3 Then
                        Mid1 = TLine(k)
                        For n = Len(Mid1) To 1 Step -1
                            If Mid(Mid1, n, 1) = "," Then Exit For
                        Next n
                        newstr222 = Left(Mid1, Len(Mid1) - (Len(Mid1) - n)) & Chr(34) & nt4 & " " & Rill1 & Chr(34)
                        PLine(CInt(k)) = newstr222

                        If rst11.Fields("page2").Value = True Then
                            For k1 = 1 To PPagePos
                                k = k + PPPos
                                Mid1 = TLine(k)
                                For n = Len(Mid1) To 1 Step -1
                                    If Mid(Mid1, n, 1) = "," Then Exit For
                                Next n
                                newstr222 = Left(Mid1, Len(Mid1) - (Len(Mid1) - n)) & Chr(34) & nt4 & " " & Rill1 & Chr(34)
                                PLine(CInt(k)) = newstr222
                            Next k1
                        End If
                    End If
                Next
            End If
            ' The manufacturing date uses batchnd, which was already formatted with expdateformat
            ' at the start of this product's iteration.
            If rst11.Fields("mfgdate").Value = True Then

                Dim vb As Object
                vb = rst11.Fields("mfgdatecol").Value


                For k = 1 To Laus - 1

                    Mylinecount = k

                    If k = vb Then
                        Mid1 = TLine(k)
                        For n = Len(Mid1) To 1 Step -1
                            If Mid(Mid1, n, 1) = "," Then Exit For
                        Next n

                        newstr222 = Mid(Mid1, 1, n) + batchnd
                        PLine(CInt(k)) = newstr222

                        If rst11.Fields("page2").Value = True Then
                            For k1 = 1 To PPagePos
                                Mylinecount = Mylinecount + PPPos
                                Mid1 = TLine(Mylinecount)
                                For n = Len(Mid1) To 1 Step -1
                                    If Mid(Mid1, n, 1) = "," Then Exit For
                                Next n
                                newstr222 = Mid(Mid1, 1, n) + batchnd
                                PLine(CInt(Mylinecount)) = newstr222
                            Next k1
                        End If
                    End If
                Next
            End If

            ' Weight printing depends only on the distributionpara Weight setting read before the
            ' loop. The text comes from Wprint, which already has any unit name and truncation
            ' applied.
            If GetPriceL = True Then
                For k = 1 To Laus - 1

                    Mylinecount = k

                    If k = WtCol Then
                        Mid1 = TLine(k)
                        For n = Len(Mid1) To 1 Step -1
                            If Mid(Mid1, n, 1) = "," Then Exit For
                        Next n

                        newstr222 = Mid(Mid1, 1, n) + Wprint
                        PLine(CInt(k)) = newstr222

                        If rst11.Fields("page2").Value = True Then
                            For k1 = 1 To PPagePos
                                Mylinecount = Mylinecount + PPPos
                                Mid1 = TLine(Mylinecount)
                                For n = Len(Mid1) To 1 Step -1
                                    If Mid(Mid1, n, 1) = "," Then Exit For
                                Next n
                                newstr222 = Mid(Mid1, 1, n) + Wprint
                                PLine(CInt(Mylinecount)) = newstr222
                            Next k1
                        End If
                    End If

                Next
            End If

            ' The product code is pno1 zero-padded to the configured width, from 4 to 10 digits,
            ' and any other width falls back to 5. Example: 123 at width 6 gives "000123". A
            ' number longer than the width is cut by RSet to its leftmost digits, so 1234567 at
            ' width 5 gives "12345".
            If rst11.Fields("productcode").Value = True Then

                Dim vd As Object
                vd = rst11.Fields("productcodecol").Value
                Dim vl6f As Object
                vl6f = rst11.Fields("productcodeprintsize").Value
                For k = 1 To Laus - 1
                    Mylinecount = k
                    If k = vd Then
                        Mid1 = TLine(k)
                        For n = Len(Mid1) To 1 Step -1
                            If Mid(Mid1, n, 1) = "," Then Exit For
                        Next n
                        If vl6f = 4 Then
                            st1 = RSet(VB6.Format(ProdNo1, "0000"), Fourth)
                            newstr222 = Mid(Mid1, 1, n) + st1
                            PLine(CInt(k)) = newstr222
                        ElseIf vl6f = 5 Then
                            st55 = RSet(VB6.Format(ProdNo1, "00000"), Fifth)
                            newstr222 = Mid(Mid1, 1, n) + st55
                            PLine(CInt(k)) = newstr222
                        ElseIf vl6f = 6 Then
                            st111 = RSet(VB6.Format(ProdNo1, "000000"), Sixth)
                            newstr222 = Mid(Mid1, 1, n) + st111
                            PLine(CInt(k)) = newstr222
                        ElseIf vl6f = 7 Then
                            st6 = RSet(VB6.Format(ProdNo1, "0000000"), Seventh)
                            newstr222 = Mid(Mid1, 1, n) + st6
                            PLine(CInt(k)) = newstr222

                        ElseIf vl6f = 8 Then
                            st22 = RSet(VB6.Format(ProdNo1, "00000000"), Eighth)
                            newstr222 = Mid(Mid1, 1, n) + st22
                            PLine(CInt(k)) = newstr222

                        ElseIf vl6f = 9 Then
                            st25 = RSet(VB6.Format(ProdNo1, "000000000"), Nineth)
                            newstr222 = Mid(Mid1, 1, n) + st25
                            PLine(CInt(k)) = newstr222
                        ElseIf vl6f = 10 Then
                            st12 = RSet(VB6.Format(ProdNo1, "0000000000"), Tenth)
                            newstr222 = Mid(Mid1, 1, n) + st12
                            PLine(CInt(k)) = newstr222
                        Else
                            st55 = RSet(VB6.Format((ProdNo1), "00000"), Fifth)
                            newstr222 = Mid(Mid1, 1, n) + st55
                            PLine(CInt(k)) = newstr222


                        End If

                        ' Copies repeat the same width choice on each copy line, so every position
                        ' of a page2 layout shows the identically padded code.
                        If rst11.Fields("page2").Value = True Then
                            For k1 = 1 To PPagePos
                                Mylinecount = Mylinecount + PPPos
                                Mid1 = TLine(Mylinecount)
                                For n = Len(Mid1) To 1 Step -1
                                    If Mid(Mid1, n, 1) = "," Then Exit For
                                Next n
                                If vl6f = 4 Then
                                    st1 = RSet(VB6.Format(ProdNo1, "0000"), Fourth)
                                    newstr222 = Mid(Mid1, 1, n) + st1
                                    PLine(CInt(Mylinecount)) = newstr222
                                ElseIf vl6f = 5 Then
                                    st55 = RSet(VB6.Format(ProdNo1, "00000"), Fifth)
                                    newstr222 = Mid(Mid1, 1, n) + st55
                                    PLine(CInt(Mylinecount)) = newstr222
                                ElseIf vl6f = 6 Then
                                    st111 = RSet(VB6.Format(ProdNo1, "000000"), Sixth)
                                    newstr222 = Mid(Mid1, 1, n) + st111
                                    PLine(CInt(Mylinecount)) = newstr222
                                ElseIf vl6f = 7 Then
                                    st6 = RSet(VB6.Format(ProdNo1, "0000000"), Seventh)
                                    newstr222 = Mid(Mid1, 1, n) + st6
                                    PLine(CInt(Mylinecount)) = newstr222
                                ElseIf vl6f = 8 Then
                                    st22 = RSet(VB6.Format(ProdNo1, "00000000"), Eighth)
                                    newstr222 = Mid(Mid1, 1, n) + st22
                                    PLine(CInt(Mylinecount)) = newstr222

                                ElseIf vl6f = 9 Then
                                    st25 = RSet(VB6.Format(ProdNo1, "000000000"), Nineth)
                                    newstr222 = Mid(Mid1, 1, n) + st25
                                    PLine(CInt(Mylinecount)) = newstr222
                                ElseIf vl6f = 10 Then
                                    st12 = RSet(VB6.Format(ProdNo1, "0000000000"), Tenth)
                                    newstr222 = Mid(Mid1, 1, n) + st12
                                    PLine(CInt(Mylinecount)) = newstr222
                                Else
                                    st55 = RSet(VB6.Format((ProdNo1), "00000"), Fifth)
                                    newstr222 = Mid(Mid1, 1, n) + st55
                                    PLine(CInt(Mylinecount)) = newstr222


                                End If

                            Next k1

                        End If

                    End If
                Next

            End If


            'print barcode
            For j = 1 To Laus - 1
                ' TAB(1) starts each line at column 1. The whole filled template is written once
                ' per stock row, one line per template line.
                Print(1, TAB(1), PLine(j))
            Next j

            ' Moving to the next stock row here means each product's block is written exactly once
            ' before the loop tests EOF.
            myRst2.MoveNext()

        Loop
        'Print the last page

        Print(1, vbCr)
        ' Both files are closed only after every product block is written, so the output file is
        ' complete before the print dialog opens.
        FileClose(3)
        FileClose(1)

        ' The print dialog form is shown modally, and the function waits until the user closes it.
        My.Forms.PrintDialog.ShowDialog()

    End Function

End Module
