' Builds a label-printer command file for the product lines of one or more purchase or transfer-in
' entries, using a stored text template and per-layout settings. The layout rows for RecNm are
' read first, and the template file is loaded into an array. Then, for every detail row, a fresh
' copy of the template is made. The lines that carry barcode, name, group, batch, maker, quantity,
' prices, dates and product code are rewritten, and the copy is appended to a new, uniquely named
' text file. distributionparameter decides which fields print, on which template line and at what
' width, and distributionpara adds the maker style and group options. When all rows are done, the
' files are closed and the print dialog form is shown.
Imports ELDETRO.StockMGT
Imports CrystalDecisions.CrystalReports.Engine
Imports ELDETRO.CustomerGroup
Imports ELDETRO.SchemeGroup
Imports ELDETRO.AccountMGT
Imports ELDETRO.ProductSearch
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module Module3
    ''' <summary>
    ''' RecNm selects the layout. P_Sno and Pno1 are spliced raw into SQL IN (...) lists, so each
    ''' must already be a valid comma-separated list such as 12,15. An empty Pno1 means every
    ''' product of each entry. P_Type "1" reads purchases and any other value reads transfers in. A
    ''' non-zero R_Qty replaces each row's own label count. The function name is never assigned, so
    ''' callers get Nothing and rely only on the written file and the dialog.
    ''' </summary>
    Public Function PrintLabelPurchase306(ByVal RecNm As String, ByVal P_Sno As String, ByVal Pno1 As String, ByVal P_Type As String, ByVal R_Qty As Integer)
        ' Any runtime error below is skipped and execution goes on at the next statement. So a
        ' missing field, a null value or a bad template line leaves the earlier value in place
        ' instead of stopping the print.
        On Error Resume Next
        Dim DisQty As String = String.Empty
        Dim UpperOne As Integer = 25
        Dim PrPriceMRP As String = String.Empty
        Dim PrPriceSE As String = String.Empty
        Dim PrPriceTR As String = String.Empty
        Dim PrName As String = String.Empty
        Dim PQty As String = String.Empty
        Dim PrtLineNo As Integer = 4
        Dim CelNm As String = String.Empty
        Dim HdrLineNo As Integer = 5
        Dim Prdcode As String = String.Empty
        Dim PrdcodeLinno As Integer = 6
        Dim CompName As String = String.Empty
        Dim CompLinno As Integer = 7
        Dim StPrPriceMRP As String = String.Empty
        ' MRPLineNo is reused below as the padded width of the MRP, sale rate, trade rate and
        ' 8-wide product codes, while ProdLineNo is the width for 13-wide product codes.
        Dim MRPLineNo As Integer = 8
        Dim StPrPriceSE As String = String.Empty
        Dim SaLineNo As Integer = 9
        Dim StPrPriceTR As String = String.Empty
        Dim TrLineNo As Integer = 10
        Dim PBatch As String = String.Empty
        Dim PrBatLineNo As Integer = 11
        Dim ProdPrice As String = String.Empty
        Dim ProdLineNo As Integer = 13
        ' Template lines are stored from index 1 up to 100. TempArr keeps the file as read, and
        ' TempArr1 is refilled from it for each detail row, so substitutions never carry over from
        ' one row to the next.
        Dim TempArr(100) As Object
        Dim TempArr1(100) As Object
        Dim Txt As String = String.Empty
        Dim AC As New ADODB.Recordset
        Dim Rs As New ADODB.Recordset

        Dim LineCount(20) As Integer
        Dim LineStr(20) As String
        Dim RsLine As New ADODB.Recordset
        Dim RsArr As New ADODB.Recordset
        ' Only the quotes in RecNm are doubled here. Almost every later step reads this layout
        ' row, so without it the function stops after the message.
        RsArr.Open("select * from distributionparameter where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        Dim ASPL As New ADODB.Recordset
        ' This is an optional second settings row for the same layout and may be empty; the
        ' product code style read checks its EOF before using it.
        ASPL.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If RsArr.RecordCount <= 0 Then
            MsgBox("Printing Record Not Found", MsgBoxStyle.Information)
            Exit Function
        End If


        Dim RS12 As New ADODB.Recordset
        Dim TMFG As String = "" : Dim TC As Object : TC = 1
        ' TMFG receives the record name only when distributionpara holds a row for RecNm. The
        ' later comparisons of RecNm with TMFG therefore test whether that row exists. TC carries
        ' its maker print style and stays 1 otherwise.
        RS12.Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        Dim rc As Object : rc = 0 : rc = RS12.RecordCount
        If rc > 0 Then
            TMFG = RS12.Fields("recordname").Value : TC = RS12.Fields("MfgPrintStyle").Value
        End If

        'check runat which table
        Dim TN As String, CN As String
        ' P_Type chooses both the header table and its detail table, and the two names are used
        ' unquoted in every query that follows.
        If P_Type = "1" Then
            TN = "Purchase"
            CN = "purchasedetail"
        Else
            TN = "TransferIn"
            CN = "transferindetail"
        End If
        ' Header entries are read in numeric serial order, which sets the order the labels come
        ' out in. If none are found, the function ends before any output file is created.
        AC.Open("select  " & TN & ".* from " & TN & " where sno in (" & P_Sno & ") order by val(sno)", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If AC.RecordCount > 0 Then
            AC.MoveFirst()
        Else
            Exit Function
        End If
        ' The template name comes from the line1 setting and is appended to WAreaAppPath with no
        ' separator added. Each template line is trimmed on both sides. LC ends one past the
        ' number of lines read, so every later 1 To LC - 1 loop covers the whole template.
        Dim TV As String : TV = LTrim(RTrim(RsArr.Fields("line1").Value)) : Dim LC As Object : LC = 1
        FileOpen(3, WAreaAppPath & TV, OpenMode.Input) : Dim di As Object
        While Not EOF(3)
            di = 1
            Txt = LineInput(3) : TempArr(LC) = LTrim(RTrim(Txt))
            LC = LC + 1
        End While
        Dim J As Object, K As Object
        Dim I As Integer
        Dim Opt As Object

        Dim ASDF As Object, AN As Object

        Do
            ' Builds a name such as \T48217.txt from a random number between 1 and 99999 followed
            ' by the day of the month. If that file already exists, its name is shown and another
            ' number is drawn, so no existing file is overwritten. PFile is not declared in this
            ' function, so the chosen name stays in shared state after it returns.
            AN = Int((99999 * Rnd()) + 1)
            PFile = "\T" & LTrim(Str(AN)) & Now.Day & ".txt"
            If Dir(WAreaAppPath & PFile) <> "" Then
                MsgBox(PFile)
            Else
                Exit Do
            End If
        Loop

        ' File 1 collects every label and, like template file 3, stays open until the very end.
        FileOpen(1, WAreaAppPath & PFile, OpenMode.Output)
        Dim Pform As String, Loc As Object, Loc1 As Object, P2Po As String, PrtSor As String, prpno As String, SNoCol1 As String
        Dim RsMgp As Object, ProdLen As Object, HDL As Object, ProdP As Object, ProdGp As Object, Mgp As String, ProdPL As Object, BatcL As Object
        Dim RsPF, RsFr1, RsFr2, Rspho, RsFr3, RsFr4, RsFr5, RsFr6, RsFr7, RsFr8, RsFr9, RsFr10, RsFr11, RsFr12, RsFr13, RsFr14, RsFr15, RsFr16, RsFr17, RsFr18, RsFr19, RsFr20, RsFr21, RsFr22, RsFr23, RsFr24, RsFr25, RsFr26 As Object
        Dim P2LinNo As Object, P2LiSpc As Object, IntQty As Object, BarCodeCol As Object, RsFr27, RsFr28, RsFr29, RsFr30, RsFr31, RsFr32, RsFr33 As Object
        If AC.RecordCount > 0 Then
            AC.MoveFirst()
        End If
        TearOff()

        Dim ChPs As Object
        Dim LsPNo As Object, PrdPno1 As Object, PrPs As Object, Mv1 As Object, Cv1 As Object, PrEx As Object, PrExPrice As Object, PrmF As Object, PrMFPrice As Object, PrdPos As Object, Pc As Object, PrCode As String
        Dim ChPrCode As Integer
        ChPrCode = 1
        ' The outer loop walks the header entries, and the inner loop walks each matching detail
        ' row joined to product for the print name, group, code and maker. Each detail row adds
        ' one full edited copy of the template to the output.
        While AC.EOF = False
            LsPNo = AC.Fields("sno").Value
            ' An open recordset has to be closed before it is opened again, so the previous
            ' entry's detail rows are released first.
            If Rs.State = 1 Then Rs.Close()

            If Pno1 = "" Then
                ' Here sno is matched as a quoted string, while the header list above was used
                ' unquoted.
                Rs.Open("select " & CN & ".*,ProductPrintName,groupname,product.pname,product.pno as prdpno,mfg from " & CN & " left join product on " & CN & ".pno1=product.pno1 where sno = '" & LTrim(LsPNo) & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            Else
                Rs.Open("select " & CN & ".*,ProductPrintName,groupname,product.pname,product.pno as prdpno,mfg from " & CN & " left join product on " & CN & ".pno1=product.pno1 where sno = '" & LTrim(LsPNo) & "' AND " & CN & ".pno1 in (" & Pno1 & ")", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            End If

            If Rs.RecordCount > 0 Then Rs.MoveFirst()
            While Not Rs.EOF

                'Mark Pos Lines
                For Mv1 = 1 To LC - 1
                    ' Restores the untouched template so that no value from the previous row
                    ' remains on any line.
                    TempArr1(Mv1) = TempArr(Mv1)
                Next
                ' With no distributionpara row, the product code style falls back to 1.
                If ASPL.EOF = True Then
                    ChPrCode = 1
                Else
                    ChPrCode = ASPL.Fields("productcodestyle").Value
                End If

                ' Loc (page2pos) counts the extra labels printed beside the first and divides the
                ' quantity below. P2LinNo (page2posline) is the offset from a field's template
                ' line to the matching line of the second label, so J + P2LinNo has to stay within
                ' the template.
                Loc = RsArr.Fields("page2pos").Value : Loc1 = 1
                Loc1 = RsArr.Fields("page2posline").Value
                P2LinNo = RsArr.Fields("page2posline").Value : P2LiSpc = RsArr.Fields("productcodeprintsize").Value
                PrdPno1 = Rs.Fields("pno1").Value
                PrName = Trim(Rs.Fields("pname").Value) : prpno = Trim(Rs.Fields("prdpno").Value) : Prdcode = Trim(Rs.Fields("prdpno").Value)
                CompName = Trim(RsArr.Fields("mfgprint").Value)
                PBatch = Trim(Rs.Fields("batchno").Value)
                ' When a distributionpara row exists, style 2 prints the product's mfg and style 3
                ' prefers the detail row's MfgBy, falling back to mfg. Any other style, or no such
                ' row, prints the layout's fixed line2 text. Every branch replaces the mfgprint
                ' value read just above.
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(TMFG))) Then
                    If TC = 2 Then
                        CompName = ""
                        If Not IsDBNull(Rs.Fields("mfg").Value) Then
                            CompName = Trim(Rs.Fields("mfg").Value)
                        Else
                            CompName = ""
                        End If
                    ElseIf TC = 3 Then
                        CompName = ""
                        If Not IsDBNull(Rs.Fields("MfgBy").Value) Then
                            CompName = LTrim(RTrim(Rs.Fields("MfgBy").Value))
                        End If
                        If CompName = "" Then
                            If Not IsDBNull(Rs.Fields("mfg").Value) Then
                                CompName = Trim(Rs.Fields("mfg").Value)
                            Else
                                CompName = ""
                            End If
                        End If
                    Else
                        CompName = Trim(RsArr.Fields("line2").Value)
                    End If
                Else
                    CompName = Trim(RsArr.Fields("line2").Value)
                End If

                ' An explicit R_Qty wins. Otherwise the billed, free and replacement quantities
                ' are added, so 10 + 2 + 0 gives 12 labels.
                If R_Qty <> 0 Then
                    IntQty = Val(R_Qty)
                Else
                    IntQty = Rs.Fields("qtybilled").Value + Rs.Fields("qtyfree").Value + Rs.Fields("qtyrepl").Value
                End If
                StPrPriceMRP = Rs.Fields("mrp").Value : StPrPriceSE = Rs.Fields("salerate").Value : StPrPriceTR = Rs.Fields("traderate").Value
                ProdGp = Trim(Rs.Fields("groupname").Value)
                ' Both dates are formatted with the expdateformat pattern, because the mfg date
                ' has no format setting of its own.
                If RsArr.Fields("expdate").Value = True Then
                    PrExPrice = " "
                    PrEx = Rs.Fields("expdate").Value
                    PrExPrice = VB6.Format(PrEx, RTrim(RsArr.Fields("expdateformat").Value))
                End If

                If RsArr.Fields("mfgdate").Value = True Then
                    PrMFPrice = " "
                    PrmF = Rs.Fields("mfgdate").Value
                    PrMFPrice = VB6.Format(PrmF, RTrim(RsArr.Fields("expdateformat").Value))
                End If


                ' The barcodeactive setting picks the barcode text. Mode 1 and unknown values use
                ' the product code. Mode 2 joins MRP and pno1, and mode 3 joins MRP, batch and
                ' pno1. Modes 5, -5 and 6 put the batch before the code, and modes 7 and -7 put
                ' the code first. For example, batch AB123 and code 4567 under mode 5 give "AB123
                ' 4567".
                If RsArr.Fields("sno").Value = True Then
                    If GetParameterDataTable("barcodeactive", False, 0) = 1 Then
                        SNoCol1 = RsArr.Fields("snocol").Value : BarCodeCol = LTrim(prdcode)
                    ElseIf GetParameterDataTable("barcodeactive", False, 0) = 2 Then
                        SNoCol1 = RsArr.Fields("snocol").Value : BarCodeCol = LTrim(Str(StPrPriceMRP)) & " " & LTrim(Str(PrdPno1))
                    ElseIf GetParameterDataTable("barcodeactive", False, 0) = 3 Then
                        SNoCol1 = RsArr.Fields("snocol").Value : BarCodeCol = LTrim(Str(StPrPriceMRP)) & Trim(PBatch) & "  " & LTrim(Str(PrdPno1))
                    ElseIf GetParameterDataTable("barcodeactive", False, 0) = 5 Then
                        SNoCol1 = RsArr.Fields("snocol").Value : BarCodeCol = LTrim(Trim(PBatch)) & " " & LTrim(Trim(prdcode))
                    ElseIf GetParameterDataTable("barcodeactive", False, 0) = -5 Then
                        SNoCol1 = RsArr.Fields("snocol").Value : BarCodeCol = LTrim(Trim(PBatch)) & " " & LTrim(Trim(prdcode))
                    ElseIf GetParameterDataTable("barcodeactive", False, 0) = 6 Then
                        SNoCol1 = RsArr.Fields("snocol").Value : BarCodeCol = LTrim(Trim(PBatch)) & " " & LTrim(Trim(prdcode))
                    ElseIf GetParameterDataTable("barcodeactive", False, 0) = 7 Then
                        SNoCol1 = RsArr.Fields("snocol").Value : BarCodeCol = LTrim(Trim(prdcode)) & " " & LTrim(Trim(PBatch))
                    ElseIf GetParameterDataTable("barcodeactive", False, 0) = -7 Then
                        SNoCol1 = RsArr.Fields("snocol").Value : BarCodeCol = LTrim(Trim(prdcode)) & " " & LTrim(Trim(PBatch))
                    Else
                        SNoCol1 = RsArr.Fields("snocol").Value : BarCodeCol = LTrim(prdcode)
                    End If

                    ' The col settings are 1-based template line numbers, not character positions;
                    ' the loop only finds line J equal to the setting. That line keeps its text up
                    ' to the first space, and the rest becomes the quoted value cut to 13
                    ' characters. A line with no space makes Left fail, and the error handler
                    ' leaves the line unchanged.
                    For J = 1 To LC - 1
                        If J = SNoCol1 Then
                            PrPs = TempArr1(J)
                            Opt = InStr(1, PrPs, " ")
                            If P2LiSpc >= 13 Then
                                TempArr1(J) = Left(PrPs, Opt - 1) & " " & Chr(34) & Left(BarCodeCol, 13) & Chr(34)

                            Else
                                TempArr1(J) = Left(PrPs, Opt - 1) & " " & Chr(34) & Left(BarCodeCol, 13) & Chr(34)
                            End If
                            ' For a second label, the same rewrite goes to line J + P2LinNo using
                            ' the space position found on line J. This assumes both lines begin
                            ' with a word of the same length.
                            If RsArr.Fields("page2").Value = True Then
                                PrPs = TempArr1(J + P2LinNo)
                                If P2LiSpc >= 13 Then
                                    TempArr1(J + P2LinNo) = Left(PrPs, Opt - 1) & " " & Chr(34) & Left(BarCodeCol, 13) & Chr(34)
                                Else
                                    TempArr1(J + P2LinNo) = Left(PrPs, Opt - 1) & " " & Chr(34) & Left(BarCodeCol, 13) & Chr(34)
                                End If

                            End If
                        End If
                    Next
                End If


                If RsArr.Fields("product").Value = True Then

                    PrdPos = RsArr.Fields("productcol").Value
                    ' The name is cut to productprintsize characters and then passed through
                    ' AlignCentre with that same width.
                    Pform = Mid(PrName, 1, RsArr.Fields("productprintsize").Value)
                    PrName = AlignCentre(Pform, RsArr.Fields("productprintsize").Value)
                    For J = 1 To LC - 1
                        If J = PrdPos Then
                            PrPs = TempArr1(J)
                            Opt = InStr(1, PrPs, " ")
                            TempArr1(J) = Left(PrPs, Opt - 1) & " " & Chr(34) & PrName & Chr(34)
                            If RsArr.Fields("page2").Value = True Then
                                PrPs = TempArr1(J + P2LinNo)
                                TempArr1(J + P2LinNo) = Left(PrPs, Opt - 1) & " " & Chr(34) & PrName & Chr(34)

                            End If
                        End If
                    Next
                End If

                ' The group is placed only when a distributionpara row exists and its Prodgroup
                ' flag is set, cut to ProdgroupPrintsize characters.
                If UCase(LTrim(RTrim(RecNm))) = UCase(LTrim(RTrim(TMFG))) Then
                    If ASPL.Fields("Prodgroup").Value = True Then
                        ProdLen = ASPL.Fields("ProdgroupCol").Value
                        ProdGp = Mid(ProdGp, 1, ASPL.Fields("ProdgroupPrintsize").Value)
                        For J = 1 To LC - 1
                            If J = ProdLen Then
                                PrPs = TempArr1(J)
                                Opt = InStr(1, PrPs, " ")
                                TempArr1(J) = Left(PrPs, Opt - 1) & " " & Chr(34) & ProdGp & Chr(34)
                                If RsArr.Fields("page2").Value = True Then
                                    PrPs = TempArr1(J + P2LinNo)
                                    TempArr1(J + P2LinNo) = Left(PrPs, Opt - 1) & " " & Chr(34) & ProdGp & Chr(34)

                                End If
                            End If
                        Next
                    End If

                End If


                ' The batch is cut to batchprintsize characters before it is placed, and the
                ' shorter value is what the line receives.
                If RsArr.Fields("batch").Value = True Then
                    BatcL = RsArr.Fields("batchcol").Value
                    PBatch = Mid(PBatch, 1, RsArr.Fields("batchprintsize").Value)
                    For J = 1 To LC - 1
                        If J = BatcL Then
                            PrPs = TempArr1(J)
                            Opt = InStr(1, PrPs, " ")
                            TempArr1(J) = Left(PrPs, Opt - 1) & " " & Chr(34) & PBatch & Chr(34)
                            If RsArr.Fields("page2").Value = True Then
                                PrPs = TempArr1(J + P2LinNo)
                                TempArr1(J + P2LinNo) = Left(PrPs, Opt - 1) & " " & Chr(34) & PBatch & Chr(34)

                            End If
                        End If
                    Next
                End If
                ' Unlike the other fields, the maker line is cut at its last comma. Everything up
                ' to and including that comma is kept, and the quoted name follows after a space,
                ' so Left(PrPs, Len - (Len - K)) is just Left(PrPs, K). If there is no comma, K
                ' ends at 0 and only the new text remains.
                If RsArr.Fields("mfg").Value = True Then
                    RsMgp = RsArr.Fields("mfgcol").Value
                    Pform = Mid(CompName, 1, RsArr.Fields("mfgprintsize").Value)
                    CompName = AlignCentre(Pform, RsArr.Fields("mfgprintsize").Value)
                    For J = 1 To LC - 1
                        If J = RsMgp Then
                            PrPs = TempArr1(J)
                            For K = Len(PrPs) To 1 Step -1
                                If Mid(PrPs, K, 1) = "," Then
                                    Exit For
                                End If
                            Next
                            TempArr1(J) = Left(PrPs, Len(PrPs) - (Len(PrPs) - K)) & " " & Chr(34) & CompName & Chr(34)
                            If RsArr.Fields("page2").Value = True Then
                                ' For a second label, the maker goes onto the next Loc lines in
                                ' sequence rather than at P2LinNo. J is advanced past those lines,
                                ' so the outer scan continues after the last line changed.
                                For Cv1 = 1 To Loc
                                    J = J + 1
                                    PrPs = TempArr1(J)
                                    For K = Len(PrPs) To 1 Step -1
                                        If Mid(PrPs, K, 1) = "," Then
                                            Exit For
                                        End If
                                    Next
                                    TempArr1(J) = Left(PrPs, Len(PrPs) - (Len(PrPs) - K)) & " " & Chr(34) & CompName & Chr(34)
                                Next
                            End If
                        End If
                    Next
                End If
                If RsArr.Fields("page2").Value = True Then
                    ' With Loc + 1 labels per row, the count is rounded up to whole rows. For
                    ' example, Loc = 1 and 7 labels give 7 Mod 2 = 1, so Int(3.5) + 1 = 4 rows.
                    If (IntQty Mod (Loc + 1)) = 0 Then
                        IntQty = Int(IntQty / (Loc + 1))
                    Else
                        IntQty = Int(IntQty / (Loc + 1)) + 1
                    End If
                End If

                If RsArr.Fields("qty").Value = True Then
                    ' The quantity is appended with no quotes and no space. With a second label,
                    ' the first two characters are kept. Otherwise Opt still holds the space
                    ' position found for the last field placed above, so the kept prefix depends
                    ' on that earlier line.
                    RsFr1 = RsArr.Fields("qtycol").Value
                    For J = 1 To LC - 1
                        If J = RsFr1 Then
                            PrPs = TempArr1(J)
                            If RsArr.Fields("page2").Value = True Then
                                TempArr1(J) = Left(PrPs, 2) & LTrim(RTrim(IntQty))
                            Else
                                TempArr1(J) = Left(PrPs, Opt - 1) & LTrim(RTrim(IntQty))
                            End If
                        End If
                    Next
                End If
                If RsArr.Fields("mrp").Value = True Then
                    ' The MRP gets two decimals and is left-aligned in 8 characters, so 45.5
                    ' becomes "45.50   ". It follows its mrpprint caption with no space.
                    RsFr4 = RsArr.Fields("mrpcol").Value : RsFr5 = LTrim(RTrim(RsArr.Fields("mrpprint").Value)) : PrPriceMRP = LSet(VB6.Format(Val(StPrPriceMRP), "#####.00"), MRPLineNo)
                    For J = 1 To LC - 1
                        If J = RsFr4 Then
                            PrPs = TempArr1(J)
                            Opt = InStr(1, PrPs, " ")
                            TempArr1(J) = Left(PrPs, Opt - 1) & " " & Chr(34) & RsFr5 & PrPriceMRP & Chr(34)
                            If RsArr.Fields("page2").Value = True Then
                                PrPs = TempArr1(J + P2LinNo)
                                TempArr1(J + P2LinNo) = Left(PrPs, Opt - 1) & " " & Chr(34) & RsFr5 & PrPriceMRP & Chr(34)
                            End If
                        End If
                    Next
                End If

                If RsArr.Fields("mfgdate").Value = True Then
                    ' PrPriceMRP is reused to carry the formatted date. The MRP text is already
                    ' written into its own line, so this reuse does not change it.
                    RsFr20 = RsArr.Fields("mfgdatecol").Value : RsFr21 = LTrim(RTrim(RsArr.Fields("mfgdateprint").Value)) : PrPriceMRP = PrMFPrice
                    For J = 1 To LC - 1
                        If J = RsFr20 Then
                            PrPs = TempArr1(J)
                            Opt = InStr(1, PrPs, " ")
                            TempArr1(J) = Left(PrPs, Opt - 1) & " " & Chr(34) & RsFr21 & PrPriceMRP & Chr(34)
                            If RsArr.Fields("page2").Value = True Then
                                PrPs = TempArr1(J + P2LinNo)
                                TempArr1(J + P2LinNo) = Left(PrPs, Opt - 1) & " " & Chr(34) & RsFr21 & PrPriceMRP & Chr(34)
                            End If
                        End If
                    Next
                End If

                If RsArr.Fields("expdate").Value = True Then
                    RsFr25 = RsArr.Fields("expdatecol").Value : RsFr26 = LTrim(RTrim(RsArr.Fields("expdateprint").Value)) : PrPriceMRP = PrExPrice
                    For J = 1 To LC - 1
                        If J = RsFr25 Then
                            PrPs = TempArr1(J)
                            Opt = InStr(1, PrPs, " ")
                            TempArr1(J) = Left(PrPs, Opt - 1) & " " & Chr(34) & RsFr26 & PrPriceMRP & Chr(34)
                            If RsArr.Fields("page2").Value = True Then
                                PrPs = TempArr1(J + P2LinNo)
                                TempArr1(J + P2LinNo) = Left(PrPs, Opt - 1) & " " & Chr(34) & RsFr26 & PrPriceMRP & Chr(34)
                            End If
                        End If
                    Next
                End If
                If RsArr.Fields("salerate").Value = True Then
                    ' The sale rate is right-aligned in 8 characters, so 45.5 becomes "   45.50",
                    ' and a space separates it from its caption.
                    RsFr6 = RsArr.Fields("saleratecol").Value : RsFr7 = RsArr.Fields("salerateprint").Value : PrPriceSE = RSet(VB6.Format(Val(StPrPriceSE), "#####.00"), MRPLineNo)
                    For J = 1 To LC - 1
                        If J = RsFr6 Then
                            PrPs = TempArr1(J)
                            Opt = InStr(1, PrPs, " ")
                            TempArr1(J) = Left(PrPs, Opt - 1) & " " & Chr(34) & RsFr7 & " " & PrPriceSE & Chr(34)
                            If RsArr.Fields("page2").Value = True Then
                                PrPs = TempArr1(J + P2LinNo)
                                TempArr1(J + P2LinNo) = Left(PrPs, Opt - 1) & " " & Chr(34) & RsFr7 & " " & PrPriceSE & Chr(34)
                            End If
                        End If
                    Next
                End If

                If RsArr.Fields("traderate").Value = True Then
                    ' The trade rate uses the sale-rate layout. Its second-label write runs Loc
                    ' times on the same line and gives the same text each time.
                    RsFr8 = RsArr.Fields("traderatecol").Value : RsFr9 = RsArr.Fields("traderateprint").Value : PrPriceTR = RSet(VB6.Format(Val(StPrPriceTR), "#####.00"), MRPLineNo)
                    For J = 1 To LC - 1
                        If J = RsFr8 Then
                            PrPs = TempArr1(J)
                            Opt = InStr(1, PrPs, " ")
                            TempArr1(J) = Left(PrPs, Opt - 1) & " " & Chr(34) & RsFr9 & " " & PrPriceTR & Chr(34)
                            If RsArr.Fields("page2").Value = True Then
                                For Cv1 = 1 To Loc
                                    PrPs = TempArr1(J + P2LinNo)
                                    TempArr1(J + P2LinNo) = Left(PrPs, Opt - 1) & " " & Chr(34) & RsFr9 & " " & PrPriceTR & Chr(34)
                                Next
                            End If
                        End If
                    Next
                End If

                ' productcodeprintsize picks the code layout. A size of 13 zero-fills the code to
                ' five digits and right-aligns it in 13 characters, so 42 becomes eight spaces
                ' followed by "00042". A size of 8 does the same in 8 characters, and any other
                ' size prints the code as stored. Pc is cleared first so that a stale code never
                ' prints.
                Pc = "" : If RsArr.Fields("productcode").Value = True Then
                    PrdcodeLinno = RsArr.Fields("productcodecol").Value : P2LiSpc = RsArr.Fields("productcodeprintsize").Value
                    If P2LiSpc = 13 Then
                        PrCode = RSet(VB6.Format(prpno, "00000"), ProdLineNo)
                    ElseIf P2LiSpc = 8 Then
                        ProdPrice = RSet(VB6.Format(prpno, "00000"), MRPLineNo)
                    Else
                        Pc = prpno
                    End If
                    For J = 1 To LC - 1
                        If J = PrdcodeLinno Then
                            PrPs = TempArr1(J)
                            Opt = InStr(1, PrPs, " ")
                            ' The product name written here is always replaced by one of the three
                            ' code branches that follow.
                            TempArr1(J) = Left(PrPs, Opt - 1) & " " & Chr(34) & PrName & Chr(34)
                            If P2LiSpc = 13 Then
                                TempArr1(J) = Left(PrPs, Opt - 1) & " " & Chr(34) & PrCode & Chr(34)
                            ElseIf P2LiSpc = 8 Then
                                TempArr1(J) = Left(PrPs, Opt - 1) & " " & Chr(34) & ProdPrice & Chr(34)
                            Else
                                TempArr1(J) = Left(PrPs, Opt - 1) & " " & Chr(34) & Pc & Chr(34)
                            End If
                            If RsArr.Fields("page2").Value = True Then
                                PrPs = TempArr1(J + P2LinNo)
                                If P2LiSpc = 13 Then
                                    TempArr1(J + P2LinNo) = Left(PrPs, Opt - 1) & " " & Chr(34) & PrCode & Chr(34)
                                ElseIf P2LiSpc = 8 Then
                                    TempArr1(J + P2LinNo) = Left(PrPs, Opt - 1) & " " & Chr(34) & ProdPrice & Chr(34)
                                Else
                                    TempArr1(J + P2LinNo) = Left(PrPs, Opt - 1) & " " & Chr(34) & Pc & Chr(34)
                                End If
                            End If
                        End If
                    Next
                End If

                ' The whole edited template is written once per detail row. The number of labels
                ' the printer makes comes from the value placed on the qty line.
                For J = 1 To LC - 1
                    Print(1, TAB(1), TempArr1(J))
                Next
                Rs.MoveNext()
            End While
            AC.MoveNext()
        End While

        ' A final carriage return ends the output. Both files are closed before the dialog opens,
        ' so the finished file is complete on disk when the dialog appears.
        Print(1, Chr(13))
        FileClose(3)
        FileClose(1)
        ' The form is shown modally, so this call returns only after the dialog is closed.
        My.Forms.PrintDialog.ShowDialog()

    End Function
End Module
