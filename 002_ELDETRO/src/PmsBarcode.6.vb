' Builds a barcode label print file for the lines of one or more purchase or transfer-in
' documents. The label layout comes from a template text file named in a distributionparameter
' record; a matching distributionpara record switches on extra fields. For each document detail
' line, a fresh copy of the template is made in memory. Chosen template lines have their trailing
' value replaced with product, batch, price, date or code text, and the whole copy is then written
' to the output file. The template is read once before the row loop, the output file is opened
' only after both file checks pass, and the print dialog is shown after both files are closed.
Imports System.Data.SqlClient
Imports System.Globalization
Imports pmsCommonnet4v2
Imports Newtonsoft
Imports Newtonsoft.Json
Imports PmsEngToHinConverterNet4v2
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module PmsBarcode


#Region "Label Printing According to Galnonor Print Style"

    ''' <summary>
    ''' Returns no value. RecNm picks the print settings, P_Sno lists document serial numbers, Pno1
    ''' optionally limits the product lines, P_Type "1" selects purchases (any other value selects
    ''' transfers in), and a nonzero R_Qty replaces every line's own quantity.
    ''' </summary>
    Function BarCodePrintLabelPurchase301(ByVal RecNm As String, ByVal P_Sno As String, ByVal Pno1 As String, ByVal P_Type As String, ByVal R_Qty As Integer) As Object

        ' An error in any statement is skipped and execution continues with the next one. A
        ' missing column or a null field therefore leaves the variable with its earlier value, or
        ' Nothing, instead of stopping the label run.
        On Error Resume Next
        Dim Pagesperinvoice As Integer = 25
        Dim SnoColumnPosition As Integer = 4
        Dim BatchnoColumnPosition As Integer = 5
        Dim ProductNameColumnPosition As Integer = 6
        Dim ProductcODEColumnPosition As Integer = 7
        Dim ProCodeCol As Object
        Dim ProCodeStlye As Object
        ' This value is used below as a padded width of 8 characters for the MRP, sale rate, trade
        ' rate and style-8 product code.
        Dim MrpColumnPosition As Integer = 8
        Dim SalerateColumnPosition As Integer = 9
        Dim TradeRateColumnPosition As Integer = 10
        Dim DiscountColumnPosition As Integer = 11
        ' This value is used below as the padded width of 13 characters for a style-13 product
        ' code.
        Dim BillAmountColumnPosition As Integer = 13
        Dim StrSql As String = String.Empty
        Dim Sqadd As String
        Dim FrmTname As String
        Dim Itsname As String
        ' P_Sno2 holds the template lines read from the file, at indexes 1 up to 100. PrintBillArr
        ' is the per-row working copy that gets the values substituted in.
        Dim P_Sno2(100) As Object
        Dim PrintBillArr(100) As Object
        Dim RsItem As New ADODB.Recordset
        Dim RsItem2 As New ADODB.Recordset
        Dim Sno2 As Object
        Dim Prd As Object
        Dim Prdname2 As Object
        Dim prdBrandName As Object
        Dim PName As String
        Dim Batchno2 As Object
        Dim prdgrp2 As Object
        Dim Getup As String
        Dim FsaletaxNumber As String
        Dim Mrp As Object
        Dim rate1 As Object
        Dim rate2 As Object
        Dim Ord As Object
        Dim TotalQty As Object
        Dim Expirydate As Object
        Dim Addkey7 As Object
        Dim Mfgdate As Object
        Dim BSnocol As Object
        Dim Barccode As Object
        Dim Stng As Object
        Dim Fwrite As Object
        Dim T_Col As Object
        Dim Val1 As Object
        Dim Val2 As Object
        Dim record2 As Object
        Dim sqty As Object
        Dim Bcone As Object
        Dim prodFrmtName As Object
        Dim Fsaleratecol As Object
        Dim FMfgPrnName As String
        Dim FFreeBatchCode As Object
        Dim FMfgName As Object
        Dim BillQty As Object
        Dim Fqtynumber As Object
        Dim Fmrp As Object
        Dim FMrpnumber As Object
        Dim FMrpName As String
        Dim Fracknumber As Object
        Dim FRackName As Object
        Dim Fmfgdatenumber As Object
        Dim FMfgDateName As String
        Dim FExpdateNumber As Object
        Dim FexpdateName As String
        Dim Fsalerate As Object
        Dim FSalerateNumber As Object
        Dim FSaleRateName As Object
        Dim Ftraderate As Object
        Dim FTradeRateNumber As Object
        Dim FTradeRateName As Object
        Dim acc As New ADODB.Recordset
        Dim Add As New ADODB.Recordset
        ' acc is the main label settings row. It holds field on/off flags, each field's template
        ' line number ("...col"), print widths and label captions.
        acc.Open("select * from distributionparameter where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)

        ' Add is the extended settings row. Its flags and columns are read only when it exists,
        ' and otherwise only for productcodestyle.
        Add.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)

        ' Without a main settings row there is nothing to map fields onto, so the function stops
        ' before any file is touched.
        If acc.RecordCount <= 0 Then
            MsgBox("Printing Record Not Found", MsgBoxStyle.Information)
            Exit Function
        End If
        Dim Ss As New ADODB.Recordset
        Dim PrintSt As Object
        Dim PrintStyle As Object
        PrintSt = "" : PrintStyle = 1
        ' These values decide how the manufacturer name is chosen. PrintStyle stays 1 and PrintSt
        ' stays empty when no distributionpara row matches.
        Ss.Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)

        Dim VeriRec As Object
        VeriRec = 0

        VeriRec = Ss.RecordCount

        ' PrintSt takes the stored recordname only when the row exists. The later RecNm = PrintSt
        ' comparisons therefore act as a test that the extended settings row is present.
        If VeriRec > 0 Then
            PrintSt = Ss.Fields("recordname").Value
            PrintStyle = Ss.Fields("MfgPrintStyle").Value
        End If
        ' FrmTname is the header table and Itsname is its detail table. Both are pasted into the
        ' SQL text below.
        If P_Type = "1" Then
            FrmTname = "Purchase" : Itsname = "purchasedetail"
        Else
            FrmTname = "TransferIn" : Itsname = "transferindetail"
        End If

        ' Header rows are read in numeric serial order. Val(sno) stops "10" from sorting before
        ' "9".
        RsItem.Open("select  " & FrmTname & ".* from " & FrmTname & " where sno in (" & SqlInList(P_Sno) & ") order by val(sno)", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)

        If RsItem.RecordCount > 0 Then
            RsItem.MoveFirst()
        Else
            Exit Function
        End If

        ' line1 of the settings row holds the template file path, relative to WAreaAppPath.
        Dim MyFrmPath As String = LTrim(RTrim(acc.Fields("line1").Value))

        Dim PrintWith As Object
        PrintWith = 1

        ' If the template check fails, the function stops before any file is opened.
        If TryOpenBarcodeTemplate(RecNm, MyFrmPath) = False Then
            Exit Function
        End If

        FileOpen(3, Module1.WAreaAppPath & MyFrmPath, OpenMode.Input)
        Dim X As String

        Do Until EOF(3)
            X = LineInput(3)

            Ord = 1
            P_Sno2(PrintWith) = LTrim(RTrim(X))
            PrintWith = PrintWith + 1
        Loop
        ' The output file is opened only after this check succeeds. File 3, the template, is
        ' already open at this point.
        If TryAssignUniqueBarcodePrintFile() = False Then
            Exit Function
        End If

        ' File 1 receives every label line. OpenMode.Output replaces any earlier contents of the
        ' print file.
        FileOpen(1, Module1.WAreaAppPath & pms.PFile, OpenMode.Output)

        If RsItem.RecordCount > 0 Then
            RsItem.MoveFirst()
        End If

        ' This is called once, after the output file is open and before any label line is written.
        TearOff()

        Dim record As Integer
        record = 1
        Dim Addstring As String
        Dim Barcodestyle As Integer

        ' The outer loop walks header rows. The inner loop walks each header's detail lines, and
        ' each detail line produces one full copy of the template.
        While Not RsItem.EOF

            Sno2 = RsItem.Fields("sno").Value

            If RsItem2.State = ADODB.ObjectStateEnum.adStateOpen Then RsItem2.Close()

            ' The left join keeps detail lines that have no matching product. Their product
            ' columns come back null.
            If Pno1 = "" Then
                Addstring = "select " & Itsname & ".*,product.ProductPrintName  As ProductPrintName,product.groupname As groupname,product.pname,product.pno as prdpno,product.mfg,product.Getup,product.Saletax,product.Rack from " & Itsname & " left join product on " & Itsname & ".pno1=product.pno1 where " & Itsname & ".sno = '" & Replace(LTrim(Sno2), "'", "''") & "'"
                RsItem2.Open(Addstring, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            Else
                ' With Pno1 given, only the listed product codes of this serial number get labels.
                Addstring = "select " & Itsname & ".*,product.ProductPrintName" & ",product.groupname,product.pname,product.pno as prdpno,product.mfg,product.Getup,product.Saletax,product.Rack from " & Itsname & " left join product on " & Itsname & ".pno1=product.pno1 where " & Itsname & ".sno = '" & Replace(LTrim(Sno2), "'", "''") & "' AND " & Itsname & ".pno1 in (" & SqlInList(Pno1) & ")"
                RsItem2.Open(Addstring, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            End If


            ' An empty result leaves EOF true, so the inner loop is skipped for this header.
            If RsItem2.RecordCount > 0 Then
                RsItem2.MoveFirst()
            End If

            While Not RsItem2.EOF
                ' The working copy is reset from the raw template for every detail line. Without
                ' this, values substituted for the previous line would remain in lines that this
                ' line does not overwrite.
                For Val2 = 1 To PrintWith - 1
                    PrintBillArr(Val2) = P_Sno2(Val2)
                Next
                ' Barcodestyle is set here but is not read anywhere later in this function.
                If Add.EOF = True Then Barcodestyle = 1 Else Barcodestyle = Add.Fields("productcodestyle").Value

                ' sqty is how many extra template lines, directly after a field's column, repeat
                ' that field when page2 is on.
                sqty = acc.Fields("page2pos").Value

                Bcone = 1
                Bcone = acc.Fields("page2posline").Value

                Prd = RsItem2.Fields("pno1").Value

                Prdname2 = RTrim(RsItem2.Fields("pname").Value)


                prdBrandName = RTrim(RsItem2.Fields("ProductPrintName").Value)

                PName = RTrim(RsItem2.Fields("prdpno").Value)

                ' The mfgprint value is replaced in every branch of the check just below.
                FMfgPrnName = RTrim(acc.Fields("mfgprint").Value)

                Batchno2 = RTrim(RsItem2.Fields("batchno").Value)

                prdgrp2 = RsItem2.Fields("groupname").Value

                Getup = RTrim(RsItem2.Fields("Getup").Value)

                FsaletaxNumber = RsItem2.Fields("SALETAX").Value


                ' The rack value comes from the product table. It is printed after the rack
                ' caption when the extended Rack flag is on.
                Dim Fracknum As String = ""


                Fracknum = RsItem2.Fields("Rack").Value


                ' The manufacturer text depends on PrintStyle only when the extended settings row
                ' exists. Otherwise it is line2 of the main settings row.
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(PrintSt))) Then
                    ' Style 2 uses the product's mfg, or an empty string when that is null.
                    If PrintStyle = 2 Then
                        FMfgPrnName = ""

                        If Not IsDBNull(RsItem2.Fields("mfg").Value) Then

                            FMfgPrnName = RTrim(RsItem2.Fields("mfg").Value)

                        Else : FMfgPrnName = ""

                        End If

                    ElseIf PrintStyle = 3 Then
                        ' Style 3 prefers the detail line's own MfgBy and falls back to the
                        ' product's mfg when MfgBy is null or blank.
                        FMfgPrnName = ""

                        If Not IsDBNull(RsItem2.Fields("MfgBy").Value) Then

                            FMfgPrnName = LTrim(RTrim(RsItem2.Fields("MfgBy").Value))

                        End If

                        If FMfgPrnName = "" Then
                            If Not IsDBNull(RsItem2.Fields("mfg").Value) Then

                                FMfgPrnName = RTrim(RsItem2.Fields("mfg").Value)
                            Else
                                FMfgPrnName = ""
                            End If
                        End If
                    Else
                        ' Any other style uses the fixed text in line2.
                        FMfgPrnName = RTrim(acc.Fields("line2").Value)
                    End If
                Else
                    FMfgPrnName = RTrim(acc.Fields("line2").Value)
                End If


                ' A nonzero R_Qty gives every detail line the same count. Otherwise the count is
                ' billed plus free plus replacement quantity, for example 10 + 2 + 0 = 12.
                If R_Qty <> 0 Then
                    TotalQty = Val(R_Qty)
                Else
                    TotalQty = (RsItem2.Fields("qtybilled").Value + RsItem2.Fields("qtyfree").Value + RsItem2.Fields("qtyrepl").Value)
                End If

                Mrp = RsItem2.Fields("mrp").Value


                rate1 = RsItem2.Fields("salerate").Value


                rate2 = RsItem2.Fields("traderate").Value


                ' Expirydate is computed only when the expiry field is enabled. It is printed only
                ' in the block guarded by the same flag further down.
                If acc.Fields("expdate").Value = True Then

                    Expirydate = " "

                    Addkey7 = RsItem2.Fields("expdate").Value

                    ' The date is formatted with the pattern stored in expdateformat.
                    Expirydate = Format(Addkey7, RTrim(acc.Fields("expdateformat").Value))

                End If


                If acc.Fields("mfgdate").Value = True Then

                    Mfgdate = " "

                    Addkey7 = RsItem2.Fields("mfgdate").Value

                    ' The manufacturing date uses the same expdateformat pattern as the expiry
                    ' date. The settings row has no separate pattern for it.
                    Mfgdate = Format(Addkey7, RTrim(acc.Fields("expdateformat").Value))

                End If

                ' The barcode text is chosen by Mytable328's barcodeactive mode. Every branch
                ' reads the same snocol template line.
                If acc.Fields("sno").Value = True Then

                    ' Mode 1 encodes the product number alone. Any mode value not listed below
                    ' also falls through to this choice.
                    If pms.Mytable328.Fields("barcodeactive").Value = 1 Then
                        BSnocol = acc.Fields("snocol").Value

                        Barccode = LTrim(PName)

                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 2 Then

                        BSnocol = acc.Fields("snocol").Value

                        ' Mode 2 gives MRP, a space, then pno1. LTrim removes the leading sign
                        ' space that Str adds to positive numbers, so MRP 45.5 and pno1 1023 give
                        ' "45.5 1023".
                        Barccode = LTrim(Str(Mrp)) & " " & LTrim(Str(Prd))

                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 3 Then

                        BSnocol = acc.Fields("snocol").Value

                        ' Mode 3 gives MRP directly followed by the batch, two spaces, then pno1.
                        Barccode = LTrim(Str(Mrp)) & LTrim(RTrim(Batchno2)) & "  " & LTrim(Str(Prd))

                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 5 Then
                        BSnocol = acc.Fields("snocol").Value

                        ' Modes 5, -5 and 6 all give batch, a space, then the product number.
                        Barccode = LTrim(RTrim(Batchno2)) & " " & LTrim(RTrim(PName))

                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = -5 Then

                        BSnocol = acc.Fields("snocol").Value

                        Barccode = LTrim(RTrim(Batchno2)) & " " & LTrim(RTrim(PName))
                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 6 Then

                        BSnocol = acc.Fields("snocol").Value

                        Barccode = LTrim(RTrim(Batchno2)) & " " & LTrim(RTrim(PName))

                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = 7 Then

                        BSnocol = acc.Fields("snocol").Value

                        ' Modes 7 and -7 reverse that order: product number, a space, then batch.
                        Barccode = LTrim(RTrim(PName)) & " " & LTrim(RTrim(Batchno2))

                    ElseIf pms.Mytable328.Fields("barcodeactive").Value = -7 Then

                        BSnocol = acc.Fields("snocol").Value

                        Barccode = LTrim(RTrim(PName)) & " " & LTrim(RTrim(Batchno2))
                    Else
                        BSnocol = acc.Fields("snocol").Value

                        Barccode = LTrim(PName)
                    End If

                    ' The template line whose index equals snocol is rewritten.
                    For Val1 = 1 To PrintWith - 1
                        If Val1 = BSnocol Then
                            Stng = P_Sno2(Val1)

                            ' This backward scan stops T_Col at the last comma. If the line has no
                            ' comma, the loop runs out with T_Col = 0. Len(Stng) - (Len(Stng) -
                            ' T_Col) simplifies to T_Col.
                            For T_Col = Len(Stng) To 1 Step -1
                                If Mid(Stng, T_Col, 1) = "," Then
                                    Exit For
                                End If
                            Next T_Col
                            ' ProCodeStlye is assigned only in the product code block further
                            ' down. Here it holds the value left from the previous detail line,
                            ' and it is Nothing on the first one.
                            If ProCodeStlye >= 13 Then
                                ' Keeps the template up to the last comma plus five more
                                ' characters, then inserts the literal "!100" after the first 12
                                ' barcode characters. With the last comma at position 20, the
                                ' first 25 characters are kept.
                                Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col) + 5) & Left(Barccode, 12) & "!100" & Mid(Barccode, 13) & Chr(34)

                            Else
                                ' This keeps the same 5 characters past the last comma and appends
                                ' the whole barcode text and a closing quote.
                                Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col) + 5) & Barccode & Chr(34)
                            End If

                            PrintBillArr(Val1) = Fwrite

                            ' For multi-across layouts, the sqty template lines right after this
                            ' one get the same barcode.
                            If acc.Fields("page2").Value = True Then
                                For record2 = 1 To sqty
                                    ' Val1 is advanced inside the For loop. The outer loop
                                    ' therefore resumes after the repeated lines instead of
                                    ' visiting them again.
                                    Val1 = Val1 + 1
                                    Stng = P_Sno2(Val1)

                                    For T_Col = Len(Stng) To 1 Step -1
                                        If Mid(Stng, T_Col, 1) = "," Then
                                            Exit For
                                        End If
                                    Next T_Col
                                    If ProCodeStlye >= 13 Then
                                        Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col) + 5) & Left(Barccode, 12) & "!100" & Mid(Barccode, 13) & Chr(34)
                                    Else
                                        Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col) + 5) & Barccode & Chr(34)
                                    End If
                                    PrintBillArr(Val1) = Fwrite
                                Next record2
                            End If
                        End If
                    Next
                End If
                ' The product name is trimmed to productprintsize characters and then centred by
                ' AlignCentre in a field of that width. The result replaces Prdname2.
                If acc.Fields("product").Value = True Then
                    prodFrmtName = acc.Fields("productcol").Value

                    If pms.Mytable328.Fields("productprintname").Value = False Then
                        If pms.Mytable328.Fields("productprintname").Value = True Then
                            If Len(pms.Mytable8.Fields("ProductPrintName").Value) > 0 Then
                                Dim s As String
                                Dim y As Integer
                                Dim Result2 As Object
                                s = Mid(pms.Mytable8.Fields("ProductPrintName").Value, 1, acc.Fields("productprintsize").Value)
                                y = acc.Fields("productprintsize").Value
                                Result2 = ELDETRO.AlignCentre(s, y)
                                acc.Fields("productprintsize").Value = y
                                Prdname2 = Result2
                            Else
                                Dim s As String
                                Dim y As Integer
                                Dim Result2 As Object
                                s = Mid(Prdname2, 1, acc.Fields("productprintsize").Value)
                                y = acc.Fields("productprintsize").Value
                                Result2 = ELDETRO.AlignCentre(s, y)
                                acc.Fields("productprintsize").Value = y
                                Prdname2 = Result2
                            End If
                        Else
                            Dim s As String
                            Dim y As Integer
                            Dim Result2 As Object
                            s = Mid(Prdname2, 1, acc.Fields("productprintsize").Value)
                            y = acc.Fields("productprintsize").Value
                            Result2 = ELDETRO.AlignCentre(s, y)
                            acc.Fields("productprintsize").Value = y
                            Prdname2 = Result2
                        End If
                    Else
                        Dim s As String
                        Dim y As Integer
                        Dim Result2 As Object
                        s = Mid(Prdname2, 1, acc.Fields("productprintsize").Value)
                        y = acc.Fields("productprintsize").Value
                        Result2 = ELDETRO.AlignCentre(s, y)
                        acc.Fields("productprintsize").Value = y
                        Prdname2 = Result2
                    End If
                    ' The same substitution pattern as for the barcode is used here, but nothing
                    ' after the last comma is kept. For a template line A50,10,0,3,1,1,N,"X", the
                    ' last comma is at 17, giving A50,10,0,3,1,1,N,"name".
                    For Val1 = 1 To PrintWith - 1

                        If Val1 = prodFrmtName Then

                            Stng = P_Sno2(Val1)

                            For T_Col = Len(Stng) To 1 Step -1
                                If Mid(Stng, T_Col, 1) = "," Then
                                    Exit For
                                End If
                            Next T_Col

                            ' If the line has no comma, T_Col is 0 and the whole template line
                            ' becomes just the quoted value.
                            Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & ChrW(34) & Prdname2 & Chr(34)

                            PrintBillArr(Val1) = Fwrite

                            If acc.Fields("page2").Value = True Then

                                For record2 = 1 To sqty
                                    Val1 = Val1 + 1

                                    Stng = P_Sno2(Val1)

                                    For T_Col = Len(Stng) To 1 Step -1
                                        If Mid(Stng, T_Col, 1) = "," Then
                                            Exit For
                                        End If
                                    Next T_Col

                                    Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & ChrW(34) & Prdname2 & Chr(34)
                                    PrintBillArr(Val1) = Fwrite
                                Next record2
                            End If
                        End If
                    Next
                End If
                ' The brand name (ProductPrintName) is printed only when the extended settings row
                ' exists and enables it. It is centred only when Mytable328's productprintname
                ' setting is on.
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(PrintSt))) Then
                    If Add.Fields("ProductPrintName").Value = True Then
                        Fsaleratecol = Add.Fields("ProductPrintNameCol").Value


                        If pms.Mytable328.Fields("productprintname").Value = True Then
                            Dim s As String
                            Dim y As Integer
                            Dim Result2 As Object
                            ' The cut and centre width comes from the extended row's
                            ' ProductPrintNamePrintSize.
                            s = Mid(prdBrandName, 1, Add.Fields("ProductPrintNamePrintSize").Value)
                            y = Add.Fields("ProductPrintNamePrintSize").Value
                            Result2 = ELDETRO.AlignCentre(s, y)
                            Add.Fields("ProductPrintNamePrintSize").Value = y
                            prdBrandName = Result2
                        End If

                        For Val1 = 1 To PrintWith - 1
                            If Val1 = Fsaleratecol Then
                                Stng = P_Sno2(Val1)

                                For T_Col = Len(Stng) To 1 Step -1
                                    If Mid(Stng, T_Col, 1) = "," Then
                                        Exit For
                                    End If
                                Next T_Col
                                Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & ChrW(34) & prdBrandName & Chr(34)
                                PrintBillArr(Val1) = Fwrite
                                If acc.Fields("page2").Value = True Then

                                    For record2 = 1 To sqty
                                        Val1 = Val1 + 1
                                        Stng = P_Sno2(Val1)
                                        For T_Col = Len(Stng) To 1 Step -1
                                            If Mid(Stng, T_Col, 1) = "," Then
                                                Exit For
                                            End If
                                        Next T_Col
                                        Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & ChrW(34) & prdBrandName & Chr(34)
                                        PrintBillArr(Val1) = Fwrite
                                    Next record2
                                End If
                            End If
                        Next
                    End If
                End If
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(PrintSt))) Then
                    ' Getup is always cut and centred when this field is enabled. It has its own
                    ' column and size in the extended row.
                    If Add.Fields("Getup").Value = True Then
                        Fsaleratecol = Add.Fields("GetupCol").Value
                        Dim s As String
                        Dim y As Integer

                        ' Going through ToString and Val turns a null or non-numeric size into 0.
                        ' Mid with length 0 then yields an empty string.
                        s = Mid(Getup, 1, Val(Add.Fields("GetupSize").Value.ToString))
                        y = Val(Add.Fields("GetupSize").Value.ToString)
                        Getup = ELDETRO.AlignCentre(s, y)


                        For Val1 = 1 To PrintWith - 1
                            If Val1 = Fsaleratecol Then
                                Stng = P_Sno2(Val1)

                                For T_Col = Len(Stng) To 1 Step -1
                                    If Mid(Stng, T_Col, 1) = "," Then
                                        Exit For
                                    End If
                                Next T_Col
                                Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & Getup & Chr(34)

                                PrintBillArr(Val1) = Fwrite
                                If acc.Fields("page2").Value = True Then
                                    For record2 = 1 To sqty
                                        Val1 = Val1 + 1

                                        Stng = P_Sno2(Val1)

                                        For T_Col = Len(Stng) To 1 Step -1
                                            If Mid(Stng, T_Col, 1) = "," Then
                                                Exit For
                                            End If
                                        Next T_Col

                                        Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & Getup & Chr(34)

                                        PrintBillArr(Val1) = Fwrite
                                    Next record2
                                End If
                            End If
                        Next
                    End If
                End If
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(PrintSt))) Then
                    ' The tax field's on/off flag is in the main settings row, but its template
                    ' line number is in the extended row's TaxCol.
                    If acc.Fields("Printtaxtype").Value = True Then
                        Fsaleratecol = Add.Fields("TaxCol").Value

                        ' The tax text is truncated to TaxPrintsize characters and is not centred.
                        FsaletaxNumber = Mid(FsaletaxNumber, 1, acc.Fields("TaxPrintsize").Value)


                        For Val1 = 1 To PrintWith - 1
                            If Val1 = Fsaleratecol Then
                                Stng = P_Sno2(Val1)

                                For T_Col = Len(Stng) To 1 Step -1
                                    If Mid(Stng, T_Col, 1) = "," Then
                                        Exit For
                                    End If
                                Next T_Col
                                Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & FsaletaxNumber & Chr(34)

                                PrintBillArr(Val1) = Fwrite
                                If acc.Fields("page2").Value = True Then
                                    For record2 = 1 To sqty
                                        Val1 = Val1 + 1

                                        Stng = P_Sno2(Val1)

                                        For T_Col = Len(Stng) To 1 Step -1
                                            If Mid(Stng, T_Col, 1) = "," Then
                                                Exit For
                                            End If
                                        Next T_Col

                                        Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & FsaletaxNumber & Chr(34)

                                        PrintBillArr(Val1) = Fwrite
                                    Next record2
                                End If
                            End If
                        Next
                    End If
                End If

                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(PrintSt))) Then
                    ' The product group is truncated to ProdgroupPrintsize characters and is not
                    ' centred.
                    If Add.Fields("Prodgroup").Value = True Then
                        Fsaleratecol = Add.Fields("ProdgroupCol").Value

                        prdgrp2 = Mid(prdgrp2, 1, Add.Fields("ProdgroupPrintsize").Value)

                        For Val1 = 1 To PrintWith - 1
                            If Val1 = Fsaleratecol Then
                                Stng = P_Sno2(Val1)

                                For T_Col = Len(Stng) To 1 Step -1
                                    If Mid(Stng, T_Col, 1) = "," Then
                                        Exit For
                                    End If
                                Next T_Col
                                Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & prdgrp2 & Chr(34)
                                PrintBillArr(Val1) = Fwrite
                                If acc.Fields("page2").Value = True Then

                                    For record2 = 1 To sqty
                                        Val1 = Val1 + 1
                                        Stng = P_Sno2(Val1)
                                        For T_Col = Len(Stng) To 1 Step -1
                                            If Mid(Stng, T_Col, 1) = "," Then
                                                Exit For
                                            End If
                                        Next T_Col
                                        Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & prdgrp2 & Chr(34)
                                        PrintBillArr(Val1) = Fwrite
                                    Next record2
                                End If
                            End If
                        Next
                    End If
                End If


                ' The batch number is truncated to batchprintsize characters and is not centred.
                If acc.Fields("batch").Value = True Then
                    FFreeBatchCode = acc.Fields("batchcol").Value

                    Batchno2 = Mid(Batchno2, 1, acc.Fields("batchprintsize").Value)

                    For Val1 = 1 To PrintWith - 1
                        If Val1 = FFreeBatchCode Then
                            Stng = P_Sno2(Val1)

                            For T_Col = Len(Stng) To 1 Step -1
                                If Mid(Stng, T_Col, 1) = "," Then
                                    Exit For
                                End If
                            Next T_Col

                            Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & Batchno2 & Chr(34)

                            PrintBillArr(Val1) = Fwrite
                            If acc.Fields("page2").Value = True Then
                                For record2 = 1 To sqty
                                    Val1 = Val1 + 1

                                    Stng = P_Sno2(Val1)

                                    For T_Col = Len(Stng) To 1 Step -1
                                        If Mid(Stng, T_Col, 1) = "," Then
                                            Exit For
                                        End If
                                    Next T_Col

                                    Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & Batchno2 & Chr(34)

                                    PrintBillArr(Val1) = Fwrite

                                Next record2
                            End If
                        End If
                    Next
                End If
                ' The manufacturer text chosen earlier by PrintStyle is cut and centred to
                ' mfgprintsize characters.
                If acc.Fields("mfg").Value = True Then
                    FMfgName = acc.Fields("mfgcol").Value

                    Dim s As String

                    Dim y As Integer
                    Dim Result2 As Object
                    s = Mid(FMfgPrnName, 1, acc.Fields("mfgprintsize").Value)


                    y = acc.Fields("mfgprintsize").Value

                    Result2 = ELDETRO.AlignCentre(s, y)

                    acc.Fields("mfgprintsize").Value = y

                    FMfgPrnName = Result2


                    For Val1 = 1 To PrintWith - 1
                        If Val1 = FMfgName Then

                            Stng = P_Sno2(Val1)

                            For T_Col = Len(Stng) To 1 Step -1
                                If Mid(Stng, T_Col, 1) = "," Then
                                    Exit For
                                End If
                            Next T_Col


                            Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & FMfgPrnName & Chr(34)

                            PrintBillArr(Val1) = Fwrite

                            If acc.Fields("page2").Value = True Then
                                For record2 = 1 To sqty
                                    Val1 = Val1 + 1

                                    Stng = P_Sno2(Val1)

                                    For T_Col = Len(Stng) To 1 Step -1
                                        If Mid(Stng, T_Col, 1) = "," Then
                                            Exit For
                                        End If
                                    Next T_Col


                                    Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & FMfgPrnName & Chr(34)

                                    PrintBillArr(Val1) = Fwrite

                                Next record2
                            End If
                        End If
                    Next
                End If

                ' With multi-across labels, each printed row carries sqty + 1 labels, so the count
                ' is rounded up. For example, 7 labels with sqty 2 gives 7 Mod 3 = 1, so Int(7/3)
                ' + 1 = 3.
                If acc.Fields("page2").Value = True Then
                    If (TotalQty Mod (sqty + 1)) = 0 Then
                        BillQty = Int(TotalQty / (sqty + 1))
                    Else
                        BillQty = Int(TotalQty / (sqty + 1)) + 1
                    End If
                Else
                    BillQty = TotalQty
                End If

                ' The quantity is appended without quotes, straight after the last comma. It is
                ' never repeated onto the following lines.
                If acc.Fields("qty").Value = True Then
                    Fqtynumber = acc.Fields("qtycol").Value

                    For Val1 = 1 To PrintWith - 1
                        If Val1 = Fqtynumber Then

                            Stng = P_Sno2(Val1)

                            For T_Col = Len(Stng) To 1 Step -1
                                If Mid(Stng, T_Col, 1) = "," Then
                                    Exit For
                                End If
                            Next T_Col

                            If acc.Fields("page2").Value = True Then
                                Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & LTrim(RTrim(BillQty))
                            Else
                                Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & LTrim(RTrim(TotalQty))
                            End If

                            PrintBillArr(Val1) = Fwrite
                        End If

                    Next
                End If

                ' MRP is formatted to two decimals and right-aligned in 8 characters. For example,
                ' 45.5 becomes "   45.50". The mrpprint caption goes directly in front with no
                ' space.
                If acc.Fields("mrp").Value = True Then
                    FMrpnumber = acc.Fields("mrpcol").Value

                    FMrpName = LTrim(RTrim(acc.Fields("mrpprint").Value))


                    Fmrp = RSet(Format(Val(Mrp), "#####.00"), MrpColumnPosition)

                    For Val1 = 1 To PrintWith - 1
                        If Val1 = FMrpnumber Then


                            Stng = P_Sno2(Val1)

                            For T_Col = Len(Stng) To 1 Step -1
                                If Mid(Stng, T_Col, 1) = "," Then
                                    Exit For
                                End If
                            Next T_Col

                            Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & FMrpName + Fmrp & Chr(34)

                            PrintBillArr(Val1) = Fwrite
                            If acc.Fields("page2").Value = True Then
                                For record2 = 1 To sqty
                                    Val1 = Val1 + 1

                                    Stng = P_Sno2(Val1)

                                    For T_Col = Len(Stng) To 1 Step -1
                                        If Mid(Stng, T_Col, 1) = "," Then
                                            Exit For
                                        End If
                                    Next T_Col

                                    Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & FMrpName + Fmrp & Chr(34)

                                    PrintBillArr(Val1) = Fwrite
                                Next record2
                            End If
                        End If
                    Next
                End If

                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(PrintSt))) Then
                    ' The rack line is the RackPrintName caption followed directly by the
                    ' product's rack value.
                    If Add.Fields("Rack").Value = True Then
                        Fracknumber = Add.Fields("RackCol").Value
                        FRackName = LTrim(RTrim(Add.Fields("RackPrintName").Value))


                        For Val1 = 1 To PrintWith - 1
                            If Val1 = Fracknumber Then


                                Stng = P_Sno2(Val1)

                                For T_Col = Len(Stng) To 1 Step -1
                                    If Mid(Stng, T_Col, 1) = "," Then
                                        Exit For
                                    End If
                                Next T_Col

                                Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & FRackName + Fracknum & Chr(34)

                                PrintBillArr(Val1) = Fwrite
                                If acc.Fields("page2").Value = True Then
                                    For record2 = 1 To sqty
                                        Val1 = Val1 + 1

                                        Stng = P_Sno2(Val1)

                                        For T_Col = Len(Stng) To 1 Step -1
                                            If Mid(Stng, T_Col, 1) = "," Then
                                                Exit For
                                            End If
                                        Next T_Col

                                        Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & FRackName + Fracknum & Chr(34)

                                        PrintBillArr(Val1) = Fwrite
                                    Next record2
                                End If
                            End If
                        Next
                    End If
                End If

                ' FMrpName is reused here only as a holder for the formatted manufacturing date.
                ' It follows the mfgdateprint caption with no space.
                If acc.Fields("mfgdate").Value = True Then

                    Fmfgdatenumber = acc.Fields("mfgdatecol").Value

                    FMfgDateName = LTrim(RTrim(acc.Fields("mfgdateprint").Value))
                    FMrpName = Mfgdate
                    For Val1 = 1 To PrintWith - 1
                        If Val1 = Fmfgdatenumber Then
                            Stng = P_Sno2(Val1)

                            For T_Col = Len(Stng) To 1 Step -1
                                If Mid(Stng, T_Col, 1) = "," Then
                                    Exit For
                                End If
                            Next T_Col

                            Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & FMfgDateName & FMrpName & Chr(34)

                            PrintBillArr(Val1) = Fwrite
                            If acc.Fields("page2").Value = True Then
                                For record2 = 1 To sqty
                                    Val1 = Val1 + 1

                                    Stng = P_Sno2(Val1)

                                    For T_Col = Len(Stng) To 1 Step -1
                                        If Mid(Stng, T_Col, 1) = "," Then
                                            Exit For
                                        End If
                                    Next T_Col

                                    Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & FMfgDateName & FMrpName & Chr(34)

                                    PrintBillArr(Val1) = Fwrite
                                Next record2
                            End If
                        End If
                    Next
                End If
                ' The expiry date is written the same way, after the expdateprint caption, again
                ' through FMrpName.
                If acc.Fields("expdate").Value = True Then
                    FExpdateNumber = acc.Fields("expdatecol").Value


                    FexpdateName = LTrim(RTrim(acc.Fields("expdateprint").Value))

                    FMrpName = Expirydate

                    For Val1 = 1 To PrintWith - 1
                        If Val1 = FExpdateNumber Then
                            Stng = P_Sno2(Val1)

                            For T_Col = Len(Stng) To 1 Step -1
                                If Mid(Stng, T_Col, 1) = "," Then
                                    Exit For
                                End If
                            Next T_Col

                            Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & FexpdateName & FMrpName & Chr(34)

                            PrintBillArr(Val1) = Fwrite
                            If acc.Fields("page2").Value = True Then
                                For record2 = 1 To sqty
                                    Val1 = Val1 + 1

                                    Stng = P_Sno2(Val1)

                                    For T_Col = Len(Stng) To 1 Step -1
                                        If Mid(Stng, T_Col, 1) = "," Then
                                            Exit For
                                        End If
                                    Next T_Col

                                    Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & FexpdateName & FMrpName & Chr(34)

                                    PrintBillArr(Val1) = Fwrite
                                Next record2
                            End If
                        End If
                    Next
                End If

                ' The sale rate uses the same 8-character, two-decimal format as MRP. A space
                ' separates it from the salerateprint caption.
                If acc.Fields("salerate").Value = True Then
                    FSalerateNumber = acc.Fields("saleratecol").Value
                    FSaleRateName = acc.Fields("salerateprint").Value

                    Fsalerate = RSet(Format(Val(rate1), "#####.00"), MrpColumnPosition)

                    For Val1 = 1 To PrintWith - 1
                        If Val1 = FSalerateNumber Then
                            Stng = P_Sno2(Val1)

                            For T_Col = Len(Stng) To 1 Step -1
                                If Mid(Stng, T_Col, 1) = "," Then
                                    Exit For
                                End If
                            Next T_Col

                            Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & FSaleRateName & " " & Fsalerate & Chr(34)

                            PrintBillArr(Val1) = Fwrite
                            If acc.Fields("page2").Value = True Then
                                For record2 = 1 To sqty
                                    Val1 = Val1 + 1

                                    Stng = P_Sno2(Val1)

                                    For T_Col = Len(Stng) To 1 Step -1
                                        If Mid(Stng, T_Col, 1) = "," Then
                                            Exit For
                                        End If
                                    Next T_Col

                                    Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & FSaleRateName & " " & Fsalerate & Chr(34)

                                    PrintBillArr(Val1) = Fwrite
                                Next record2
                            End If
                        End If
                    Next
                End If

                ' The trade rate follows the same format as the sale rate, using the traderate
                ' caption and column.
                If acc.Fields("traderate").Value = True Then
                    FTradeRateNumber = acc.Fields("traderatecol").Value
                    FTradeRateName = acc.Fields("traderateprint").Value
                    Ftraderate = RSet(Format(Val(rate2), "#####.00"), MrpColumnPosition)

                    For Val1 = 1 To PrintWith - 1
                        If Val1 = FTradeRateNumber Then
                            Stng = P_Sno2(Val1)


                            For T_Col = Len(Stng) To 1 Step -1
                                If Mid(Stng, T_Col, 1) = "," Then
                                    Exit For
                                End If
                            Next T_Col

                            Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & FTradeRateName & " " & Ftraderate & Chr(34)

                            PrintBillArr(Val1) = Fwrite
                            If acc.Fields("page2").Value = True Then
                                For record2 = 1 To sqty
                                    Val1 = Val1 + 1

                                    Stng = P_Sno2(Val1)


                                    For T_Col = Len(Stng) To 1 Step -1
                                        If Mid(Stng, T_Col, 1) = "," Then
                                            Exit For
                                        End If
                                    Next T_Col

                                    Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & FTradeRateName & " " & Ftraderate & Chr(34)

                                    PrintBillArr(Val1) = Fwrite
                                Next record2
                            End If
                        End If
                    Next
                End If

                Dim s11 As Object
                s11 = ""

                ' Style 13 pads the product number to at least five digits with "00000" and
                ' right-aligns it in 13 characters. Style 8 does the same in 8 characters, so "42"
                ' becomes "   00042". Any other style prints it unchanged.
                If acc.Fields("productcode").Value = True Then

                    ProCodeCol = acc.Fields("productcodecol").Value
                    ProCodeStlye = acc.Fields("productcodeprintsize").Value

                    ' This value also becomes the ProCodeStlye seen by the barcode block on the
                    ' next detail line.
                    If ProCodeStlye = 13 Then

                        Sqadd = RSet(VB6.Format(PName, "00000"), BillAmountColumnPosition)
                    ElseIf ProCodeStlye = 8 Then

                        s11 = RSet(VB6.Format(PName, "00000"), MrpColumnPosition)
                    Else
                        s11 = PName
                    End If


                    For Val1 = 1 To PrintWith - 1

                        If Val1 = ProCodeCol Then

                            Stng = P_Sno2(Val1)

                            For T_Col = Len(Stng) To 1 Step -1
                                If Mid(Stng, T_Col, 1) = "," Then
                                    Exit For
                                End If
                            Next T_Col
                            If ProCodeStlye = 13 Then
                                Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & Sqadd & Chr(34)

                            ElseIf ProCodeStlye = 8 Then

                                Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & s11 & Chr(34)

                            Else
                                Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & s11 & Chr(34)
                            End If

                            PrintBillArr(Val1) = Fwrite


                            If acc.Fields("page2").Value = True Then
                                For record2 = 1 To sqty
                                    Val1 = Val1 + 1

                                    Stng = P_Sno2(Val1)

                                    For T_Col = Len(Stng) To 1 Step -1
                                        If Mid(Stng, T_Col, 1) = "," Then
                                            Exit For
                                        End If
                                    Next T_Col
                                    If ProCodeStlye = 13 Then
                                        Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & Sqadd & Chr(34)
                                    ElseIf ProCodeStlye = 8 Then

                                        Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & s11 & Chr(34)

                                    Else
                                        Fwrite = Left(Stng, Len(Stng) - (Len(Stng) - T_Col)) & Chr(34) & s11 & Chr(34)
                                    End If

                                    PrintBillArr(Val1) = Fwrite
                                Next record2
                            End If
                        End If
                    Next
                End If


                ' All template lines, substituted or not, are written in order. This produces one
                ' complete label command block per detail line.
                For Val1 = 1 To PrintWith - 1
                    Print(1, TAB(1), PrintBillArr(Val1))
                Next
                ' Moving to the next detail line comes after writing. Skipping this step would
                ' write the same line forever.
                RsItem2.MoveNext()
            End While


            RsItem.MoveNext()

        End While


        ' A single carriage return is written after all label blocks, before the files are closed.
        Print(1, Chr(13))

        FileClose(3)
        FileClose(1)

        ' The print dialog opens only after the output file is closed, so the finished file is
        ' complete by the time the dialog appears.
        My.Forms.PrintDialog.ShowDialog()

    End Function

#End Region

End Module
