' Builds a label print file for purchase or transfer-in documents by filling a line-based label
' template with product details, then opens a print dialog. PrintLabelPurchase203 reads layout
' settings for a record name from two parameter tables and loads the template lines that record
' names. For every matching detail row, it writes a filled copy of the template to a randomly
' named text file under WAreaAppPath. The caller's document and product lists are spliced into SQL
' IN clauses, so IsSqlValueList first screens them, accepting only comma-separated numbers or
' quoted literals. File number 3 holds the template and file number 1 the output, and both stay
' open until every row has been written.
Imports ADODB
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module Module3

    ''' <summary>
    ''' RecNm selects the parameter rows and P_Sno lists document serials. Pno1 optionally limits
    ''' the products. P_Type "1" means purchase and anything else means transfer-in. A non-zero
    ''' R_Qty replaces each product's own quantity.
    ''' </summary>
    Function PrintLabelPurchase203(ByVal RecNm As String, ByVal P_Sno As String, ByVal Pno1 As String, ByVal P_Type As String, ByVal R_Qty As Integer)
        ' Under Resume Next a failing statement is skipped and the next one runs, so a failed
        ' field read leaves its variable holding its earlier value instead of stopping the print.
        On Error Resume Next
        Dim Rcd_Fld As String = ""
        Dim I As Integer = 25
        Dim iFile As String = ""
        Dim Line1 As String = ""
        Dim Pday As String = ""
        Dim PFiletmp As String = "c:\TmpPur.dot"
        Dim LinePerLetter As Integer = 4
        Dim ItemNo As Object = ""
        Dim TearOffForm As Integer = 5
        Dim Itemnoup As Integer
        Dim Pname As String = "" : Dim PLen As Integer = 6
        Dim ItemPrd As String = "" : Dim Prlen As Integer = 7
        ' BaLen (8) is the width that the MRP and sale-rate text is right-aligned to.
        Dim ItemBatch As String = "" : Dim BaLen As Integer = 8
        Dim Itemappno1 As String = "" : Dim A_Len As Integer = 9
        Dim iMfg As String = "" : Dim mlen As Integer = 10
        Dim iGroup As String = "" : Dim gRpCol As Integer = 11
        ' Head_Line (13) is the width that the formatted product code is right-aligned to.
        Dim L_SNop As String = "" : Dim Head_Line As Integer = 13
        ' RecVar keeps the template lines from index 1 upward, and Label is the per-row working
        ' copy that gets filled and printed.
        Dim RecVar(100) As Object
        Dim Label(100) As Object
        Dim Str1 As String = "" : Dim mRs As New ADODB.Recordset
        Dim ars As New ADODB.Recordset
        Dim SMs As Object
        Dim ArrS(20) As Integer  'colpos
        Dim ArrC(20) As String   'Col Name
        Dim prto As New ADODB.Recordset
        Dim Rp As Integer
        Dim RsD As New ADODB.Recordset  'RecordName Barcode system
        Dim AdoRsD As ADODB.Recordset = New ADODB.Recordset    'Distributionpara File
        Dim compname As Object
        Dim styleprn As Object
        Dim RsFile As Object


        ' Both lookups double any single quote in RecNm so the name stays inside its string
        ' literal. RsD supplies line positions, widths and on/off flags for each field, and AdoRsD
        ' supplies the product-group and code-style settings.
        RsD.Open("select * from distributionparameter where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic)
        AdoRsD.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic)

        If RsD.RecordCount <= 0 Then
            MsgBox("Printing Record Not Found", MsgBoxStyle.Information)
            Exit Function
        End If

        Dim alef_data As ADODB.Recordset = New ADODB.Recordset
        With alef_data
            Dim Prevpno As Object
            compname = ""
            styleprn = 1
            ' compname and styleprn change only when a row is found. Later, the manufacturer style
            ' and the product-group fill apply only when RecNm matches compname, ignoring case and
            ' surrounding spaces.
            .Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, 3)

            RsFile = 0
            RsFile = .RecordCount
            If RsFile > 0 Then
                compname = .Fields("recordname").Value
                styleprn = .Fields("MfgPrintStyle").Value

            End If



            ' P_Type "1" picks the Purchase header and purchasedetail tables, and every other
            ' value picks TransferIn and transferindetail.
            If P_Type = "1" Then
                Prevpno = "Purchase"
                iGroup = "purchasedetail"

            Else
                Prevpno = "TransferIn"
                iGroup = "transferindetail"
            End If
            ' Both lists are concatenated unquoted into IN clauses below, so the function stops if
            ' either fails the literal-list check. An empty Pno1 is allowed and means no product
            ' filter.
            If Not IsSqlValueList(P_Sno) Then Exit Function
            If Pno1 <> "" AndAlso Not IsSqlValueList(Pno1) Then Exit Function

            ' Ordering by val(sno) sorts serials numerically, so 10 comes after 9 rather than
            ' after 1.
            mRs.Open("select  " & Prevpno & ".* from " & Prevpno & " where sno in (" & P_Sno & ") order by val(sno)", G_Con, CursorTypeEnum.adOpenStatic)

            If mRs.RecordCount > 0 Then
                mRs.MoveFirst()
            Else : Exit Function
            End If

            Line1 = LTrim(RTrim(RsD.Fields("line1").Value))
            SMs = 1

            ' The template file is named by line1 relative to WAreaAppPath. Each line is trimmed
            ' and stored from RecVar(1), so afterwards SMs is one past the last stored line, which
            ' is why the loops below run to SMs - 1.
            FileOpen(3, WAreaAppPath & Line1, OpenMode.Input)
            Do While Not EOF(3)
                Str1 = LineInput(3)
                RsFile = 1
                RecVar(SMs) = LTrim(RTrim(Str1))
                SMs = SMs + 1
            Loop



            ' The name is T, a random number from 1 to 99999, and the day of the month: 48217
            ' drawn on the 15th gives \T4821715.txt. If that file already exists, the name is
            ' shown and another number is drawn.
            Do
                Rp = Int(99999 * Rnd() + 1)
                PFile = "\T" & LTrim(Str(Rp)) & Now.Day & ".txt"
                If Dir(WAreaAppPath & PFile, FileAttribute.Normal) <> "" Then
                    MsgBox(PFile)
                Else
                    Exit Do
                End If
            Loop


            FileOpen(1, WAreaAppPath & PFile, OpenMode.Output)
            If mRs.RecordCount > 0 Then mRs.MoveFirst()

            Call TearOff()

            Dim PrD As Object
            Dim ncol As Object
            Dim ncp As Integer
            Dim ncb As Object
            Dim ncn As Integer
            Dim ncq As Object
            Dim ncr As Integer
            Dim nct As Integer
            Dim ncx As Object
            Dim ncd As Integer
            Dim ncs As Integer
            Dim ProdCol As Object
            Dim PnameCol As Object
            Dim BatCol As Object
            Dim QtyCol As Object
            Dim mrpcol As Object
            Dim saleratecol As Object
            Dim mfgcol As Object
            Dim L_Sno As Object
            Dim PreQty As Object
            Dim PreMRP As Object
            Dim SrateP As Object
            Dim prddesc As Object
            Dim PrdPno1 As Object
            Dim ppname As Object
            Dim ItCd As Object
            Dim ItBat As Object
            Dim PreMfg As Object
            Dim PreGroup As Object
            Dim L_Qty As Object
            Dim psize As Object
            Dim PsLine As Object
            Dim Colf As Object


            Itemnoup = 1


            While Not mRs.EOF

                ' L_Sno holds the header serial only until the detail query is built. It is then
                ' overwritten with barcode text, so the query must be built first.
                L_Sno = mRs.Fields("sno").Value
                If Pno1 = "" Then
                    ' The left join on pno1 keeps detail rows that have no product match, and
                    ' their product columns come back Null.
                    prddesc = "select " + iGroup & ".*,ProductPrintName,groupname,product.pname,product.pno as prdpno,mfg from " & iGroup & " left join product on " & iGroup & ".pno1=product.pno1 where sno = '" & Replace(LTrim(L_Sno), "'", "''") & "'"
                Else
                    prddesc = "select " + iGroup & ".*,ProductPrintName,groupname,product.pname,product.pno as prdpno,mfg from " & iGroup & " left join product on " & iGroup & ".pno1=product.pno1 where sno = '" & Replace(LTrim(L_Sno), "'", "''") & "' AND " & iGroup & ".pno1 in (" & Pno1 & ")"
                End If

                ' ars is reused for each header row, so it is closed before being reopened.
                If ars.State = 1 Then ars.Close()

                ars.Open(prddesc, G_Con, 3)
                If ars.RecordCount > 0 Then ars.MoveFirst()
                Do While Not ars.EOF

                    ' Label is refreshed from RecVar for each detail row, so the previous
                    ' product's values never carry over. RecVar itself is never changed.
                    For ncol = 1 To SMs - 1
                        Label(ncol) = RecVar(ncol)
                    Next

                    If AdoRsD.EOF Then
                        Itemnoup = 1
                    Else
                        Itemnoup = AdoRsD.Fields("productcodestyle").Value
                    End If

                    ' psize is how many extra lines the page2 group fill covers below.
                    psize = RsD.Fields("page2pos").Value
                    PsLine = 1
                    PsLine = RsD.Fields("page2posline").Value

                    PrdPno1 = ars.Fields("pno1").Value
                    ppname = RTrim(ars.Fields("pname").Value)
                    ItCd = RTrim(ars.Fields("prdpno").Value)
                    PreMfg = RTrim(RsD.Fields("mfgprint").Value)
                    ItBat = RTrim(ars.Fields("batchno").Value)
                    PreGroup = ars.Fields("groupname").Value
                    ' If the record name matches, style 2 takes the product's mfg and style 3
                    ' takes MfgBy, falling back to mfg when MfgBy is empty. Any other style, or a
                    ' non-matching name, uses line2 of RsD. Null values give empty text.
                    If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(compname))) Then
                        If styleprn = 2 Then
                            PreMfg = ""
                            If IsDBNull(ars.Fields("mfg").Value) = False Then
                                PreMfg = RTrim(ars.Fields("mfg").Value)

                            Else
                                PreMfg = ""
                            End If
                        ElseIf styleprn = 3 Then
                            PreMfg = ""
                            If IsDBNull(ars.Fields("MfgBy").Value) = False Then
                                PreMfg = LTrim(RTrim(ars.Fields("MfgBy").Value))

                            End If

                            If PreMfg = "" Then
                                If IsDBNull(ars.Fields("mfg").Value) = False Then
                                    PreMfg = RTrim(ars.Fields("mfg").Value)

                                Else
                                    PreMfg = ""
                                End If
                            End If


                        Else
                            PreMfg = RTrim(RsD.Fields("line2").Value)
                        End If
                    Else
                        PreMfg = RTrim(RsD.Fields("line2").Value)
                    End If


                    ' Otherwise the billed, free and replacement quantities are added, so 10, 2
                    ' and 0 give 12.
                    If R_Qty <> 0 Then
                        L_Qty = Val(R_Qty)
                    Else
                        L_Qty = ars.Fields("qtybilled").Value + ars.Fields("qtyfree").Value + ars.Fields("qtyrepl").Value
                    End If

                    PreMRP = ars.Fields("mrp").Value
                    SrateP = ars.Fields("salerate").Value

                    ' When the sno flag is set, barcodeactive picks the barcode text. Mode 2 gives
                    ' MRP, a space, then pno1. Mode 3 gives MRP, the batch, two spaces, then pno1.
                    ' Modes 5, -5 and 6 give the batch, a space, then the code. Modes 7 and -7
                    ' give the code, a space, then the batch. Mode 1 and any unlisted value give
                    ' the product code alone. snocol holds the target template line.
                    If RsD.Fields("sno").Value = True Then

                        If GetParameterDataTable("barcodeactive", False, 0) = 1 Then

                            ItemNo = RsD.Fields("snocol").Value
                            L_Sno = LTrim(ItCd)


                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = 2 Then
                            ItemNo = RsD.Fields("snocol").Value
                            L_Sno = LTrim(Str(PreMRP)) + " " + LTrim(Str(PrdPno1))

                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = 3 Then
                            ItemNo = RsD.Fields("snocol").Value
                            L_Sno = LTrim(Str(PreMRP)) + LTrim(RTrim(ItBat)) + "  " + LTrim(Str(PrdPno1))

                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = 5 Then
                            ItemNo = RsD.Fields("snocol").Value
                            L_Sno = LTrim(RTrim(ItBat)) + " " + LTrim(RTrim(ItCd))

                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = -5 Then

                            ItemNo = RsD.Fields("snocol").Value
                            L_Sno = LTrim(RTrim(ItBat)) + " " + LTrim(RTrim(ItCd))


                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = 6 Then
                            ItemNo = RsD.Fields("snocol").Value
                            L_Sno = LTrim(RTrim(ItBat)) + " " + LTrim(RTrim(ItCd))
                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = 7 Then

                            ItemNo = RsD.Fields("snocol").Value
                            L_Sno = LTrim(RTrim(ItCd)) + " " + LTrim(RTrim(ItBat))
                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = -7 Then

                            ItemNo = RsD.Fields("snocol").Value
                            L_Sno = LTrim(RTrim(ItCd)) + " " + LTrim(RTrim(ItBat))


                        Else
                            ItemNo = RsD.Fields("snocol").Value
                            L_Sno = LTrim(ItCd)

                        End If
                        ' The fill pattern used for most fields works on the configured line and
                        ' the one after it. Everything after the first semicolon is replaced by
                        ' the value plus "|}", so "B;old" with 123 becomes "B;123|}". If a line
                        ' has no semicolon, ncd ends at Len + 1 and the value is appended to the
                        ' whole line. Bumping the loop counter moves to the paired line, and the
                        ' For step then passes over it.
                        For ncs = 1 To SMs - 1
                            If ncs = ItemNo Then
                                ncb = RecVar(ncs)
                                For ncd = 1 To Len(ncb)
                                    If Mid(ncb, ncd, 1) = ";" Then Exit For
                                Next
                                ncx = Left(ncb, ncd) & L_Sno & "|}"
                                Label(ncs) = ncx
                                ncs = ncs + 1
                                ncb = RecVar(ncs)
                                For ncd = 1 To Len(ncb)
                                    If Mid(ncb, ncd, 1) = ";" Then Exit For
                                Next
                                ncx = Left(ncb, ncd) & L_Sno & "|}"
                                Label(ncs) = ncx
                            End If
                        Next

                    End If

                    If RsD.Fields("product").Value = True Then
                        PnameCol = RsD.Fields("productcol").Value
                        ' The product name is cut to productprintsize characters and then centred
                        ' by AlignCentre within that same width.
                        ppname = AlignCentre(Mid(ppname, 1, RsD.Fields("productprintsize").Value), RsD.Fields("productprintsize").Value)
                        For ncp = 1 To SMs - 1
                            If ncp = PnameCol Then
                                ncb = RecVar(ncp)
                                For ncd = 1 To Len(ncb)
                                    If Mid(ncb, ncd, 1) = ";" Then Exit For
                                Next
                                ncx = Left(ncb, ncd) & ppname & "|}"
                                Label(ncp) = ncx
                                ncp = ncp + 1
                                ncb = RecVar(ncp)
                                For ncd = 1 To Len(ncb)
                                    If Mid(ncb, ncd, 1) = ";" Then Exit For
                                Next
                                ncx = Left(ncb, ncd) & ppname & "|}"
                                Label(ncp) = ncx
                            End If
                        Next
                    End If

                    If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(compname))) Then


                        ' Product group is filled only for a matching record name with Prodgroup
                        ' set, and it uses a different rule from the semicolon fill.
                        If AdoRsD.Fields("Prodgroup").Value = True Then
                            ncq = AdoRsD.Fields("ProdgroupCol").Value

                            PreGroup = Mid(PreGroup, 1, AdoRsD.Fields("ProdgroupPrintsize").Value)

                            For ncr = 1 To SMs - 1
                                If ncr = ncq Then
                                    ncb = RecVar(ncr)
                                    ' The scan runs backward to the last comma. The line is kept
                                    ' through that comma and the group is appended in double
                                    ' quotes, so T,1,"old" becomes T,1,"Grp". With no comma, ncd
                                    ' ends at 0 and the line becomes just the quoted group.
                                    For ncd = Len(ncb) To 1 Step -1
                                        If Mid(ncb, ncd, 1) = "," Then Exit For
                                    Next

                                    ncx = Left(ncb, Len(ncb) - (Len(ncb) - ncd)) & """" & PreGroup & Chr(34)
                                    Label(ncr) = ncx
                                    ' With page2 set, the same group text also goes into the next
                                    ' psize lines, so 1 + psize consecutive lines carry it. Rp is
                                    ' reused here as the counter.
                                    If RsD.Fields("page2").Value = True Then
                                        For Rp = 1 To psize

                                            ncr = ncr + 1
                                            ncb = RecVar(ncr)
                                            For ncd = Len(ncb) To 1 Step -1
                                                If Mid(ncb, ncd, 1) = "," Then Exit For
                                            Next

                                            ncx = Left(ncb, Len(ncb) - (Len(ncb) - ncd)) & """" & PreGroup & Chr(34)
                                            Label(ncr) = ncx
                                        Next


                                    End If


                                End If
                            Next

                        End If

                    End If

                    If RsD.Fields("batch").Value = True Then

                        BatCol = RsD.Fields("batchcol").Value

                        ' The batch number is only truncated to batchprintsize and is not centred.
                        ItBat = Mid(ItBat, 1, RsD.Fields("batchprintsize").Value)

                        For ncp = 1 To SMs - 1
                            If ncp = BatCol Then
                                ncb = RecVar(ncp)
                                For ncd = 1 To Len(ncb)
                                    If Mid(ncb, ncd, 1) = ";" Then Exit For
                                Next
                                ncx = Left(ncb, ncd) & ItBat & "|}"
                                Label(ncp) = ncx
                                ncp = ncp + 1
                                ncb = RecVar(ncp)
                                For ncd = 1 To Len(ncb)
                                    If Mid(ncb, ncd, 1) = ";" Then Exit For
                                Next
                                ncx = Left(ncb, ncd) & ItBat & "|}"
                                Label(ncp) = ncx
                            End If

                        Next
                    End If
                    If RsD.Fields("mfg").Value = True Then
                        mfgcol = RsD.Fields("mfgcol").Value

                        ' The manufacturer text is cut to mfgprintsize and then centred within
                        ' that width, like the product name.
                        PreMfg = AlignCentre(Mid(PreMfg, 1, RsD.Fields("mfgprintsize").Value), RsD.Fields("mfgprintsize").Value)
                        For mlen = 1 To SMs - 1
                            If mlen = mfgcol Then
                                ncb = RecVar(mlen)
                                For ncd = 1 To Len(ncb)
                                    If Mid(ncb, ncd, 1) = ";" Then Exit For
                                Next
                                ncx = Left(ncb, ncd) & PreMfg & "|}"
                                Label(mlen) = ncx
                                mlen = mlen + 1
                                ncb = RecVar(mlen)
                                For ncd = 1 To Len(ncb)
                                    If Mid(ncb, ncd, 1) = ";" Then Exit For
                                Next
                                ncx = Left(ncb, ncd) & PreMfg & "|}"
                                Label(mlen) = ncx
                            End If
                        Next
                    End If

                    If RsD.Fields("qty").Value = True Then

                        QtyCol = RsD.Fields("qtycol").Value
                        For ncn = 1 To SMs - 1
                            If ncn = QtyCol Then
                                ncb = RecVar(ncn)
                                For ncd = 1 To Len(ncb)
                                    If Mid(ncb, ncd, 1) = ";" Then Exit For
                                Next
                                ' L_Qty is trimmed and inserted as text on the qty line and the
                                ' line after it.
                                ncx = Left(ncb, ncd) + LTrim(RTrim(L_Qty)) + "|}"
                                Label(ncn) = ncx
                                ncn = ncn + 1
                                ncb = RecVar(ncn)
                                For ncd = 1 To Len(ncb)
                                    If Mid(ncb, ncd, 1) = ";" Then Exit For
                                Next
                                ncx = Left(ncb, ncd) + LTrim(RTrim(L_Qty)) + "|}"
                                Label(ncn) = ncx
                            End If

                        Next
                    End If

                    If RsD.Fields("mrp").Value = True Then

                        mrpcol = RsD.Fields("mrpcol").Value
                        PreQty = RsD.Fields("mrpprint").Value

                        ' The MRP gets two decimals and is right-aligned to 8 characters, so 45.5
                        ' becomes "   45.50". The mrpprint prefix is joined to it with no space.
                        ItemBatch = RSet(VB6.Format(Val(PreMRP), "#####.00"), BaLen)

                        For nct = 1 To SMs - 1
                            If nct = mrpcol Then
                                ncb = RecVar(nct)
                                For ncd = 1 To Len(ncb)
                                    If Mid(ncb, ncd, 1) = ";" Then Exit For
                                Next
                                ncx = Left(ncb, ncd) & (PreQty + ItemBatch) & "|}"
                                Label(nct) = ncx
                                nct = nct + 1
                                ncb = RecVar(nct)
                                For ncd = 1 To Len(ncb)
                                    If Mid(ncb, ncd, 1) = ";" Then Exit For
                                Next
                                ncx = Left(ncb, ncd) & (PreQty + ItemBatch) & "|}"
                                Label(nct) = ncx
                            End If

                        Next
                    End If

                    If RsD.Fields("salerate").Value = True Then

                        saleratecol = RsD.Fields("saleratecol").Value
                        PreQty = RsD.Fields("salerateprint").Value

                        ' Sale rate uses the same 8-character format, but its salerateprint prefix
                        ' is followed by a space.
                        ItemBatch = RSet(VB6.Format(Val(SrateP), "#####.00"), BaLen)

                        For nct = 1 To SMs - 1
                            If nct = saleratecol Then
                                ncb = RecVar(nct)
                                For ncd = 1 To Len(ncb)
                                    If Mid(ncb, ncd, 1) = ";" Then Exit For
                                Next
                                ncx = Left(ncb, ncd) & PreQty & " " & ItemBatch & "|}"
                                Label(nct) = ncx
                                nct = nct + 1
                                ncb = RecVar(nct)
                                For ncd = 1 To Len(ncb)
                                    If Mid(ncb, ncd, 1) = ";" Then Exit For

                                Next
                                ncx = Left(ncb, ncd) & PreQty & " " & ItemBatch & "|}"
                                Label(nct) = ncx
                            End If

                        Next
                    End If
                    If RsD.Fields("productcode").Value = True Then
                        ProdCol = RsD.Fields("productcodecol").Value
                        Colf = RsD.Fields("productcodeprintsize").Value
                        ' The product code takes the 00000 pattern and is right-aligned to 13
                        ' characters, so a code of 42 becomes 00042 with eight leading spaces.
                        L_SNop = RSet(VB6.Format(ItCd, "00000"), Head_Line)
                        For ncn = 1 To SMs - 1
                            If ncn = ProdCol Then
                                ncb = RecVar(ncn)
                                For ncd = 1 To Len(ncb)
                                    If Mid(ncb, ncd, 1) = ";" Then Exit For
                                Next
                                ncx = Left(ncb, ncd) + L_SNop + "|}"
                                Label(ncn) = ncx
                                ncn = ncn + 1
                                ncb = RecVar(ncn)
                                For ncd = 1 To Len(ncb)
                                    If Mid(ncb, ncd, 1) = ";" Then Exit For
                                Next
                                ncx = Left(ncb, ncd) + L_SNop + "|}"
                                Label(ncn) = ncx
                            End If
                        Next
                    End If
                    ' PrD is half the label quantity rounded up, so 7 gives 4 and 6 gives 3.
                    If L_Qty Mod 2 = 0 Then
                        PrD = Int(L_Qty / 2)
                    Else
                        PrD = Int(L_Qty / 2) + 1
                    End If

                    ' Only the second-to-last template line (index SMs - 2) changes. The two
                    ' characters after its first semicolon are kept, and the next five are
                    ' replaced by PrD as four digits plus a comma, so "P;ab0001,x" with PrD 4
                    ' becomes "P;ab0004,x".
                    For ncn = 1 To SMs - 2
                        If ncn = SMs - 2 Then
                            ncb = RecVar(ncn)
                            For ncd = 1 To Len(ncb)
                                If Mid(ncb, ncd, 1) = ";" Then Exit For
                            Next
                            ncx = Left(ncb, ncd + 2) + VB6.Format(PrD, "0000") + "," + Mid(ncb, ncd + 8)
                            Label(ncn) = ncx
                        End If
                    Next

                    ' One complete filled template is written for each detail row, with each line
                    ' starting at column 1.
                    For ncn = 1 To SMs - 1
                        Print(1, TAB(1), Label(ncn))
                    Next
                    ars.MoveNext()
                Loop


                mRs.MoveNext()


            End While

            ' After all rows, a closing carriage return is written, the template and output files
            ' are closed, and PrintDialog is then shown modally.
            Print(1, Chr(13))

            FileClose(3)
            FileClose(1)


            My.Forms.PrintDialog.ShowDialog()

        End With

    End Function

    ' Accepts a comma-separated list of numeric or quoted literals for an IN clause.
    Private Function IsSqlValueList(ByVal List As String) As Boolean
        ' Nothing is rejected. So is an empty or all-whitespace list, and so is a trailing comma,
        ' because every pass through the loop must find an item.
        If List Is Nothing Then Return False
        Dim Pos As Integer = 0
        Do
            While Pos < List.Length AndAlso Char.IsWhiteSpace(List(Pos))
                Pos += 1
            End While
            If Pos >= List.Length Then Return False
            Dim Ch As Char = List(Pos)
            ' A quoted item runs to its matching quote, and a doubled quote counts as one escaped
            ' quote, so 'O''Neil' is a single item. Reaching the end before the closing quote
            ' rejects the list.
            If Ch = "'"c OrElse Ch = """"c Then
                Pos += 1
                Do
                    If Pos >= List.Length Then Return False
                    If List(Pos) = Ch Then
                        If Pos + 1 < List.Length AndAlso List(Pos + 1) = Ch Then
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
                ' An unquoted item is an optional minus followed by at least one digit or dot.
                ' Dots are not counted, so 1.2.3 passes, while a lone - or abc fails.
                If Ch = "-"c Then Pos += 1
                Dim Start As Integer = Pos
                While Pos < List.Length AndAlso (Char.IsDigit(List(Pos)) OrElse List(Pos) = "."c)
                    Pos += 1
                End While
                If Pos = Start Then Return False
            End If
            ' After an item only whitespace may come, then a comma or the end. So "1, '2'" passes,
            ' but "12 34" fails at the 3.
            While Pos < List.Length AndAlso Char.IsWhiteSpace(List(Pos))
                Pos += 1
            End While
            If Pos >= List.Length Then Return True
            If List(Pos) <> ","c Then Return False
            Pos += 1
        Loop
    End Function

End Module
