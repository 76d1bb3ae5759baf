' Prints product labels by merging stock and product data into a printer template made of text
' lines, writing the result to a randomly named text file and then showing the print dialog.
' PrintLabelProduct reads the label settings for a record name from distributionpara and
' distributionparameter, turns the product-number and batch lists into SQL IN lists through
' SqlLiteralList, and queries the matching stock rows ordered by product name. For each row it
' restores the template lines, fills the configured lines with values such as serial text,
' product, batch, rates, date, weight and product code, and writes every line to the output file.
' When the page-two layout is on, each value is also written to N further lines spaced by a fixed
' offset, and the requested quantity is shared among those copies. File number 3 (template) and
' file number 1 (output) stay open for the whole row loop and are closed after it.
Imports ADODB
Imports System.Collections.Generic
Imports System.Globalization
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module Module3
    ''' <summary>
    ''' RecNm picks the label setting rows, Pno1 and batchName are comma-separated lists of
    ''' literals, and pQty is the number of labels wanted for each stock row. The function never
    ''' assigns a return value, so callers receive Nothing; its result is the text file and the
    ''' dialog.
    ''' </summary>
    Public Function PrintLabelProduct(ByVal RecNm As String, ByVal Pno1 As String, ByVal batchName As String, ByVal pQty As Integer)
        ' With Resume Next, a failing statement such as a missing field, a null value in an
        ' arithmetic step or an index past 100 is skipped and the next line runs with whatever
        ' values the variables already held.
        On Error Resume Next
        Dim mRecNm, pQty1, selectQuery, mFormat, mCnt, Line1, K, L, RndNo, N, O, pdate, Wght, Product, Batch, PrintData, MRPr, SaleRate, TradeRate, ProductCode, preKey, ProductName, SnoCol, Num, X, PLine, Lin, ProductCol, ProdGroupCol, BatchCol, MfgCol, pQty2, QtyCol, MrpCol, MRPprint, SaleRateCol, SaleRateprint, TradeRateCol, Traterprint, MfgDateCol, ProductCodeCol, ProductCodeSize, KK
        Dim J, Pos, PGNo As Integer
        Dim mFlagwt As Boolean
        Dim Wtcol, Wtsize, Wtstyle As Integer
        Dim Pno As Long
        Dim Ans As Integer
        Dim StLine As String = String.Empty
        Dim lkm1 As Integer = 25
        Dim stline1 As String = String.Empty
        Dim stline2 As String = String.Empty
        Dim recStyle As String = String.Empty
        Dim mRecStr As String = String.Empty
        Dim Rs As New Recordset
        Dim Rs2 As New Recordset
        ' The first settings query reads the weight options; quotes in RecNm are doubled so the
        ' name stays one SQL string literal.
        Rs2.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, 3)
        If Rs2.RecordCount > 0 Then
            ' A Weight value of 0 turns the weight line off; any other value turns it on, and
            ' mFlagwt decides at the end of the row loop whether Wght is placed in the template.
            If Rs2.Fields("Weight").Value = 0 Then
                mFlagwt = 0
            Else
                mFlagwt = 1
            End If
            ' Wtcol is the template line index that receives the weight, Wtsize the number of
            ' characters kept, and Wtstyle 2 adds the unit name to the weight.
            Wtcol = CInt(Rs2.Fields("WtCol").Value)
            Wtsize = CInt(Rs2.Fields("WtPrintSize").Value)
            Wtstyle = CInt(Rs2.Fields("WtPrintStyle").Value)
            mRecNm = Rs2.Fields("recordname").Value               '  21.02.2018
        End If
        Dim ProductCodeStr As String = String.Empty
        Dim Productcodestyle As Integer = 4
        Dim ProdcutCodeBarStr As String = String.Empty
        Dim Productcodestyle2 As Integer = 5
        Dim Productcodestyle3 As String = String.Empty
        Dim Productcodestyle3Len As Integer = 6
        Dim Product_Code As String = String.Empty
        Dim Productcodestyle4 As Integer = 7
        Dim RateStr As String = String.Empty
        Dim Mrptype As Integer = 8
        Dim Productcodestyle6 As String = String.Empty
        Dim Productcodestyle6Len As Integer = 9
        Dim Productcodestyle7 As String = String.Empty
        Dim Productcodestyle7Len As Integer = 10
        Dim Productcodestyle9 As String = String.Empty
        Dim Productcodestyle8 As Integer = 11
        Dim Productcodestyle20 As String = String.Empty
        Dim Productcodestyle21 As Integer = 13
        ' POS1 keeps the template lines as read from disk and PLine1 the working copy for the
        ' current row; both hold indexes 0 to 100, and template lines are stored from index 1.
        Dim POS1(100), PLine1(100) As Object
        Dim sLine As String = String.Empty
        Dim Rs_D As New Recordset
        pQty1 = pQty
        ' SqlLiteralList returns Nothing for input it cannot split into quoted strings or numbers,
        ' including null or empty input, and in that case the function leaves before opening any
        ' recordset or file.
        Dim batchList As String = SqlLiteralList(batchName)
        Dim pnoList As String = SqlLiteralList(Pno1)
        If batchList Is Nothing OrElse pnoList Is Nothing Then
            Exit Function
        End If
        ' The stock row supplies batch, MRP, sale rate, trade rate and manufacture date under
        ' aliases, while product.* supplies pno1, pno, pname, groupname, unit and mfg; ordering by
        ' product name sets the order in which labels are written.
        selectQuery = "SELECT product.*,stock.batchno AS batch1, stock.mrp AS mrp1, stock.salerate as salerate1, stock.traderate as traderate1, stock.mfgdate AS mfgdate,product.Weight AS Weight FROM stock INNER JOIN product ON stock.pno1 = product.pno1 WHERE stock.batchno IN (" & batchList & ") and stock.pno1 IN (" & pnoList & ") order by product.pname"
        Rs_D.Open(selectQuery, pms.G_Con, 3)
        ' With no matching stock row nothing is printed and no message is shown; the not-found
        ' message further down applies only when the distributionparameter row is missing.
        If Rs_D.RecordCount > 0 Then
            Rs_D.MoveFirst()
        Else
            Exit Function
        End If
        Dim RsDistribution As New Recordset
        Dim RsDistribution2 As New Recordset
        ' distributionparameter holds the per-field switches, the template line numbers and the
        ' print sizes; distributionpara is opened a second time to supply the product-group, style
        ' and product-code-style settings.
        RsDistribution.Open("select * from distributionparameter where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, 3)
        RsDistribution2.Open("select * from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, 3)
        If RsDistribution.RecordCount > 0 Then
            Dim mRs As New Recordset
            Dim mRsprintcode As New Recordset
            mRecNm = ""
            mFormat = 1
            ' mFormat defaults to 1 and becomes the MfgPrintStyle value when the row exists; a
            ' value of 2 later makes the manufacturer text come from the product's own mfg field.
            mRs.Open("SELECT recordname,MfgPrintStyle from distributionpara where recordname='" & Replace(RecNm, "'", "''") & "'", pms.G_Con, 1)
            mCnt = 0
            mCnt = mRs.RecordCount
            If mCnt > 0 Then
                mRecNm = mRs.Fields("recordname").Value
                mFormat = mRs.Fields("MfgPrintStyle").Value
            End If
            ' The line1 field names the template file, relative to WAreaAppPath, that holds the
            ' raw printer commands.
            Line1 = Microsoft.VisualBasic.LTrim(RTrim(RsDistribution.Fields("line1").Value))
            K = 1
            ' Each template line is trimmed and stored from POS1(1) up, so after the loop K is one
            ' more than the number of lines; a 20-line template leaves K at 21, and every later
            ' loop runs J from 1 to K - 1.
            FileOpen(3, WAreaAppPath + Line1, OpenMode.Input)
            Do Until EOF(3)
                sLine = LineInput(3)
                L = 1
                POS1(K) = LTrim(RTrim(sLine))
                K = K + 1
            Loop
prod_random_number:
            ' The output name is "\T", the random number and the day of the month, so RndNo 4821
            ' on the 7th gives "\T48217.txt"; the jump back repeats until Dir finds no file of
            ' that name, so an existing file is not overwritten.
            RndNo = Int((99999 * Rnd()) + 1)
            pms.PFile = "\T" & LTrim(Str(RndNo)) & System.DateTime.Now.Day.ToString & ".txt"
            If Dir(WAreaAppPath & pms.PFile) <> "" Then GoTo prod_random_number
            FileOpen(1, WAreaAppPath & pms.PFile, OpenMode.Output)
            If Rs_D.RecordCount > 0 Then Rs_D.MoveFirst()
            ' TearOff is called once, after the output file is open and before any label line is
            ' written.
            TearOff()
            ' Ans comes from productcodestyle and defaults to 1 when no distributionpara row
            ' exists; 1 builds the serial text from the numeric pno1, while any other value builds
            ' it from the product's pno field.
            Ans = 1
            If RsDistribution2.EOF Then
                Ans = 1
            Else
                Ans = RsDistribution2.Fields("productcodestyle").Value     '09/02/18
            End If
            N = RsDistribution.Fields("page2pos").Value
            O = 1
            O = RsDistribution.Fields("page2posline").Value
            Do While Not Rs_D.EOF
                ' Copying the pristine template into PLine1 at the start of each row keeps one
                ' product's values from carrying over to the next product's label.
                For KK = 1 To K - 1
                    PLine1(KK) = POS1(KK)
                Next KK
                ' The manufacture date is reformatted with expdateformat only when a date is
                ' present and a format is stored; otherwise the stored value is printed as it is.
                pdate = Rs_D.Fields("mfgdate").Value
                If pdate <> "" Then
                    If Not IsDBNull(RsDistribution.Fields("expdateformat").Value) Then
                        pdate = VB6.Format(pdate, RsDistribution.Fields("expdateformat").Value)
                    End If
                End If
                Wght = Rs_D.Fields("Weight").Value
                ' For weight style 2, Rs2 is reopened on the unit table for this row's unit
                ' number, and the unit name is appended after a space, so 500 with unit name g
                ' becomes "500 g" before truncation.
                If Wtstyle = 2 Then
                    Rs2.Close()
                    Rs2.Open("SELECT * FROM unit WHERE unitno=" & Rs_D.Fields("unit").Value, pms.G_Con, 3)
                    If Rs2.RecordCount > 0 Then
                        Wght = Wght & " " & Rs2.Fields("unitname").Value
                    End If
                End If
                ' The weight text is cut to Wtsize characters, so "500 g" with a size of 3 prints
                ' as "500".
                Wght = Mid(Wght, 1, Wtsize)
                Pno = CLng(Rs_D.Fields("pno1").Value)
                Product = Rs_D.Fields("pname").Value
                Batch = Rs_D.Fields("batch1").Value
                PrintData = Microsoft.VisualBasic.RTrim(RsDistribution.Fields("mfgprint").Value)
                MRPr = Rs_D.Fields("mrp1").Value
                SaleRate = Rs_D.Fields("salerate1").Value
                TradeRate = Rs_D.Fields("traderate1").Value
                ProductCode = Rs_D.Fields("pno").Value
                preKey = ProductCode
                ' The record names are compared after trimming and upper-casing, so " label1"
                ' matches "LABEL1"; only on a match can MfgPrintStyle 2 switch the manufacturer
                ' text to the product's mfg field, an empty mfg giving an empty string.
                If UCase(Microsoft.VisualBasic.LTrim(RTrim(RecNm))) = UCase(Microsoft.VisualBasic.LTrim(RTrim(mRecNm))) Then
                    If mFormat = 2 Then
                        PrintData = ""
                        If Not IsDBNull(Rs_D.Fields("mfg").Value) Then
                            PrintData = Microsoft.VisualBasic.RTrim(Rs_D.Fields("mfg").Value)
                        Else
                            PrintData = ""
                        End If
                    Else
                        PrintData = Microsoft.VisualBasic.RTrim(RsDistribution.Fields("line2").Value)
                    End If
                Else
                    PrintData = Microsoft.VisualBasic.RTrim(RsDistribution.Fields("line2").Value)
                End If
                ProductName = Rs_D.Fields("groupname").Value                                             '20/02/18
                Product_Code = ""
                ' The serial line gets text chosen by the barcodeactive parameter; with Ans 1,
                ' value 2 gives MRP, a space and pno1, so MRP 45 and pno1 102 give "45 102", while
                ' 5, -5 and 6 give batch then product code and 7 and -7 give product code then
                ' batch.
                If RsDistribution.Fields("sno").Value = True Then
                    If Ans = 1 Then
                        If GetParameterDataTable("barcodeactive", False, 0) = 1 Then
                            SnoCol = RsDistribution.Fields("snocol").Value
                            Num = LTrim(Str(Pno))
                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = 2 Then
                            SnoCol = RsDistribution.Fields("snocol").Value
                            Num = LTrim(Str(MRPr)) & " " & LTrim(Str(Pno))
                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = 3 Then
                            SnoCol = RsDistribution.Fields("snocol").Value
                            Num = LTrim(Str(MRPr)) & LTrim(RTrim(Batch)) & "  " & LTrim(Str(Pno))
                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = 5 Then
                            SnoCol = RsDistribution.Fields("snocol").Value
                            Num = LTrim(RTrim(Batch)) & " " & LTrim(RTrim(preKey))
                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = -5 Then
                            SnoCol = RsDistribution.Fields("snocol").Value
                            Num = LTrim(RTrim(Batch)) & " " & LTrim(RTrim(preKey))
                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = 6 Then
                            SnoCol = RsDistribution.Fields("snocol").Value
                            Num = LTrim(RTrim(Batch)) & " " & LTrim(RTrim(preKey))
                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = 7 Then
                            SnoCol = RsDistribution.Fields("snocol").Value
                            Num = LTrim(RTrim(preKey)) & " " & LTrim(RTrim(Batch))
                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = -7 Then
                            SnoCol = RsDistribution.Fields("snocol").Value
                            Num = LTrim(RTrim(preKey)) & " " & LTrim(RTrim(Batch))
                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = 8 Then
                            SnoCol = RsDistribution.Fields("snocol").Value
                            Num = LTrim(RTrim(preKey))
                        Else
                            SnoCol = RsDistribution.Fields("snocol").Value
                            Num = LTrim(Str(Pno))
                        End If
                        ' Only the template line whose index equals SnoCol is changed; "col" here
                        ' is a line number inside the template, not a character column.
                        For J = 1 To K - 1
                            X = J
                            If J = SnoCol Then
                                PLine = POS1(J)
                                ' The backward scan stops at the last comma, and Mid up to Pos
                                ' keeps the line through that comma, so "20,40,1,OLD" becomes
                                ' "20,40,1," followed by the new text; on a line with no comma the
                                ' loop ends with Pos at 0 and the whole line is replaced by the
                                ' value.
                                For Pos = Len(PLine) To 1 Step -1
                                    If (Mid(PLine, Pos, 1) = ",") Then
                                        Exit For
                                    End If
                                Next Pos
                                Lin = Mid(PLine, 1, Pos) + Num
                                PLine1(J) = Lin
                                ' With page two on, X moves forward by O from the original line N
                                ' times, and each target line is rebuilt from its own template
                                ' text in POS1, so every copy keeps its own position prefix.
                                If RsDistribution.Fields("page2").Value = True Then
                                    For PGNo = 1 To N
                                        X = X + O
                                        PLine = POS1(X)
                                        For Pos = Len(PLine) To 1 Step -1
                                            If (Mid(PLine, Pos, 1) = ",") Then
                                                Exit For
                                            End If
                                        Next Pos
                                        Lin = Mid(PLine, 1, Pos) + Num
                                        PLine1(X) = Lin
                                    Next PGNo
                                End If
                            End If
                        Next J
                    Else
                        ' With a product-code style other than 1, the serial text uses the
                        ' product's pno field instead of pno1; barcodeactive 2 and 3 still put the
                        ' MRP first and 3 also adds the batch and two spaces.
                        If GetParameterDataTable("barcodeactive", False, 0) = 1 Then
                            SnoCol = RsDistribution.Fields("snocol").Value
                            Num = LTrim(preKey)
                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = 2 Then
                            SnoCol = RsDistribution.Fields("snocol").Value
                            Num = LTrim(Str(MRPr)) & " " & LTrim(preKey)
                        ElseIf GetParameterDataTable("barcodeactive", False, 0) = 3 Then
                            SnoCol = RsDistribution.Fields("snocol").Value
                            Num = LTrim(Str(MRPr)) & LTrim(RTrim(Batch)) & "  " & LTrim(preKey)
                        Else
                            SnoCol = RsDistribution.Fields("snocol").Value
                            Num = LTrim(preKey)
                        End If
                        For J = 1 To K - 1
                            X = J
                            If J = SnoCol Then
                                PLine = POS1(J)
                                For Pos = Len(PLine) To 1 Step -1
                                    If (Mid(PLine, Pos, 1) = ",") Then
                                        Exit For
                                    End If
                                Next Pos
                                Lin = Mid(PLine, 1, Pos) + Num
                                PLine1(J) = Lin
                                If RsDistribution.Fields("page2").Value = True Then
                                    For PGNo = 1 To N
                                        X = X + O
                                        PLine = POS1(X)
                                        For Pos = Len(PLine) To 1 Step -1
                                            If (Mid(PLine, Pos, 1) = ",") Then
                                                Exit For
                                            End If
                                        Next Pos
                                        Lin = Mid(PLine, 1, Pos) + Num
                                        PLine1(X) = Lin
                                    Next PGNo
                                End If
                            End If
                        Next J
                    End If
                End If
                ' The product name is cut to productprintsize characters before placement, so a
                ' longer name never widens the label line.
                If RsDistribution.Fields("product").Value = True Then
                    ProductCol = RsDistribution.Fields("productcol").Value
                    Product = Mid(Product, 1, RsDistribution.Fields("productprintsize").Value)
                    For J = 1 To K - 1
                        X = J
                        If J = ProductCol Then
                            PLine = POS1(J)
                            For Pos = Len(PLine) To 1 Step -1
                                If (Mid(PLine, Pos, 1) = ",") Then
                                    Exit For
                                End If
                            Next Pos
                            Lin = Mid(PLine, 1, Pos) + Product
                            PLine1(J) = Lin
                            If RsDistribution.Fields("page2").Value = True Then
                                For PGNo = 1 To N
                                    X = X + O
                                    PLine = POS1(X)
                                    For Pos = Len(PLine) To 1 Step -1
                                        If (Mid(PLine, Pos, 1) = ",") Then
                                            Exit For
                                        End If
                                    Next Pos
                                    Lin = Mid(PLine, 1, Pos) + Product
                                    PLine1(X) = Lin
                                Next PGNo
                            End If
                        End If
                    Next J
                End If
                ' The product-group line is filled only when the record names match, since its
                ' switches come from the distributionpara row loaded under that name.
                If UCase(Microsoft.VisualBasic.LTrim(RTrim(RecNm))) = UCase(Microsoft.VisualBasic.LTrim(RTrim(mRecNm))) Then
                    If RsDistribution2.Fields("Prodgroup").Value = True Then
                        ProdGroupCol = RsDistribution2.Fields("ProdgroupCol").Value
                        ProductName = Mid(ProductName, 1, RsDistribution2.Fields("ProdgroupPrintsize").Value)
                        For J = 1 To K - 1
                            If J = ProdGroupCol Then
                                PLine = POS1(J)
                                For Pos = Len(PLine) To 1 Step -1
                                    If (Mid(PLine, Pos, 1) = ",") Then
                                        Exit For
                                    End If
                                Next Pos
                                ' Left with Len(PLine) - (Len(PLine) - Pos) keeps the first Pos
                                ' characters, the same prefix as the other fields, and the group
                                ' name is then placed between double quotes.
                                Lin = Left(PLine, Len(PLine) - (Len(PLine) - Pos)) & """" & (ProductName) & (""""c)
                                PLine1(J) = Lin
                                ' For the group copies J itself is advanced by one per copy
                                ' instead of by O, so the copies land on the lines directly after
                                ' ProdGroupCol and the outer loop goes on after the last of them.
                                If RsDistribution.Fields("page2").Value = True Then
                                    For PGNo = 1 To N
                                        J = J + 1
                                        PLine = POS1(J)
                                        For Pos = Len(PLine) To 1 Step -1
                                            If (Mid(PLine, Pos, 1) = ",") Then
                                                Exit For
                                            End If
                                        Next Pos
                                        Lin = Left(PLine, Len(PLine) - (Len(PLine) - Pos)) & """" & (ProductName) & (""""c)
                                        PLine1(J) = Lin
                                    Next PGNo
                                End If
                            End If
                        Next J
                    End If
                End If
                ' The batch number is cut to batchprintsize characters and written to the batch
                ' line and its page-two copies.
                If RsDistribution.Fields("batch").Value = True Then
                    BatchCol = RsDistribution.Fields("batchcol").Value
                    Batch = Mid(Batch, 1, RsDistribution.Fields("batchprintsize").Value)
                    For J = 1 To K - 1
                        X = J
                        If J = BatchCol Then
                            PLine = POS1(J)
                            For Pos = Len(PLine) To 1 Step -1
                                If (Mid(PLine, Pos, 1) = ",") Then
                                    Exit For
                                End If
                            Next Pos
                            Lin = Mid(PLine, 1, Pos) + Batch
                            PLine1(J) = Lin
                            If RsDistribution.Fields("page2").Value = True Then
                                For PGNo = 1 To N
                                    X = X + O
                                    PLine = POS1(X)
                                    For Pos = Len(PLine) To 1 Step -1
                                        If (Mid(PLine, Pos, 1) = ",") Then
                                            Exit For
                                        End If
                                    Next Pos
                                    Lin = Mid(PLine, 1, Pos) + Batch
                                    PLine1(X) = Lin
                                Next PGNo
                            End If
                        End If
                    Next J
                End If
                ' The manufacturer text is first cut to mfgprintsize characters and then passed to
                ' AlignCentre with that same size as the width.
                If RsDistribution.Fields("mfg").Value = True Then
                    MfgCol = RsDistribution.Fields("mfgcol").Value
                    PrintData = AlignCentre(Mid(PrintData, 1, RsDistribution.Fields("mfgprintsize").Value), RsDistribution.Fields("mfgprintsize").Value)
                    For J = 1 To K - 1
                        X = J
                        If J = MfgCol Then
                            PLine = POS1(J)
                            For Pos = Len(PLine) To 1 Step -1
                                If (Mid(PLine, Pos, 1) = ",") Then
                                    Exit For
                                End If
                            Next Pos
                            Lin = Mid(PLine, 1, Pos) + PrintData
                            PLine1(J) = Lin
                            If RsDistribution.Fields("page2").Value = True Then
                                For PGNo = 1 To N
                                    X = X + O
                                    PLine = POS1(X)
                                    For Pos = Len(PLine) To 1 Step -1
                                        If (Mid(PLine, Pos, 1) = ",") Then
                                            Exit For
                                        End If
                                    Next Pos
                                    Lin = Mid(PLine, 1, Pos) + PrintData
                                    PLine1(X) = Lin
                                Next PGNo
                            End If
                        End If
                    Next J
                End If
                ' With page two each printed set carries N + 1 labels, so the count is rounded up;
                ' pQty 7 with N 2 gives 7 / 3 with a remainder, so 2 + 1 = 3 sets, while pQty 6
                ' gives exactly 2.
                If RsDistribution.Fields("page2").Value = True Then
                    If pQty1 Mod (N + 1) = 0 Then
                        pQty2 = Int(pQty1 / (N + 1))
                    Else
                        pQty2 = Int(pQty1 / (N + 1)) + 1
                    End If
                Else
                    pQty2 = pQty1
                End If
                If RsDistribution.Fields("qty").Value = True Then
                    QtyCol = RsDistribution.Fields("qtycol").Value
                    For J = 1 To K - 1
                        If J = QtyCol Then
                            ' The quantity line keeps only the first two characters of its
                            ' template text and appends the count, so a line starting "AB" becomes
                            ' "AB3" for three sets; it is not copied to page-two lines.
                            PLine = Mid(POS1(J), 1, 2) & LTrim(Str(pQty2))
                            PLine1(J) = PLine
                        End If
                    Next J
                End If
                RateStr = ""
                If RsDistribution.Fields("mrp").Value = True Then
                    MrpCol = RsDistribution.Fields("mrpcol").Value
                    MRPprint = RsDistribution.Fields("mrpprint").Value
                    ' MrpStyle 2 prints the stored MRP unformatted; any other style formats it
                    ' with two decimals, and LSet pads or cuts it to Mrptype (8) characters, so
                    ' 45.5 becomes "45.50" followed by three spaces.
                    If RsDistribution2.Fields("MrpStyle").Value = 2 Then
                        RateStr = LSet(MRPr, Mrptype)
                    Else
                        RateStr = LSet(VB6.Format(Val(MRPr), "#####.00"), Mrptype)
                    End If
                    For J = 1 To K - 1
                        X = J
                        If J = MrpCol Then
                            PLine = POS1(J)
                            For Pos = Len(PLine) To 1 Step -1
                                If (Mid(PLine, Pos, 1) = ",") Then
                                    Exit For
                                End If
                            Next Pos
                            ' The mrpprint caption comes directly before the padded rate with no
                            ' separator.
                            Lin = Mid(PLine, 1, Pos) + MRPprint + RateStr
                            PLine1(J) = Lin
                            If RsDistribution.Fields("page2").Value = True Then
                                For PGNo = 1 To N
                                    X = X + O
                                    PLine = POS1(X)
                                    For Pos = Len(PLine) To 1 Step -1
                                        If (Mid(PLine, Pos, 1) = ",") Then
                                            Exit For
                                        End If
                                    Next Pos
                                    Lin = Mid(PLine, 1, Pos) + MRPprint + RateStr
                                    PLine1(X) = Lin
                                Next PGNo
                            End If
                        End If
                    Next J
                End If
                ' The sale rate follows the same style rule using SaleRateStyle and the same
                ' 8-character width; X equals J when the first line is written, so the line at
                ' SaleRateCol is the one changed.
                If RsDistribution.Fields("salerate").Value = True Then
                    SaleRateCol = RsDistribution.Fields("saleratecol").Value
                    SaleRateprint = RsDistribution.Fields("salerateprint").Value
                    If RsDistribution2.Fields("SaleRateStyle").Value = 2 Then
                        RateStr = LSet(SaleRate, Mrptype)
                    Else
                        RateStr = LSet(VB6.Format(Val(SaleRate), "#####.00"), Mrptype)
                    End If
                    For J = 1 To K - 1
                        X = J
                        If J = SaleRateCol Then
                            PLine = POS1(J)
                            For Pos = Len(PLine) To 1 Step -1
                                If (Mid(PLine, Pos, 1) = ",") Then
                                    Exit For
                                End If
                            Next Pos
                            Lin = Mid(PLine, 1, Pos) + SaleRateprint + RateStr
                            PLine1(X) = Lin
                            If RsDistribution.Fields("page2").Value = True Then
                                For PGNo = 1 To N
                                    X = X + O
                                    PLine = POS1(X)
                                    For Pos = Len(PLine) To 1 Step -1
                                        If (Mid(PLine, Pos, 1) = ",") Then
                                            Exit For
                                        End If
                                    Next Pos
                                    Lin = Mid(PLine, 1, Pos) + SaleRateprint + RateStr
                                    PLine1(X) = Lin
                                Next PGNo
                            End If
                        End If
                    Next J
                End If
                ' RateStr is cleared so a trade rate that is switched off leaves no text from the
                ' sale rate behind.
                RateStr = ""
                If RsDistribution.Fields("traderate").Value = True Then
                    TradeRateCol = RsDistribution.Fields("traderatecol").Value
                    Traterprint = RsDistribution.Fields("traderateprint").Value
                    If RsDistribution2.Fields("TradeRateStyle").Value = 2 Then
                        RateStr = LSet(TradeRate, Mrptype)
                    Else
                        RateStr = LSet(VB6.Format(Val(TradeRate), "#####.00"), Mrptype)
                    End If
                    For J = 1 To K - 1
                        If J = TradeRateCol Then
                            PLine = POS1(J)
                            For Pos = Len(PLine) To 1 Step -1
                                If (Mid(PLine, Pos, 1) = ",") Then
                                    Exit For
                                End If
                            Next Pos
                            ' The trade rate is wrapped in double quotes with a space between the
                            ' caption and the rate, so caption TR and rate 40 give "TR 40.00" plus
                            ' padding inside the quotes.
                            Lin = Left(PLine, Len(PLine) - (Len(PLine) - Pos)) & """" & Traterprint & " " & RateStr & """"c
                            PLine1(J) = Lin
                            ' The trade-rate copies move J itself forward by O, so each copy is
                            ' written at O-line steps and the outer loop resumes after the last
                            ' copy.
                            If RsDistribution.Fields("page2").Value = True Then
                                For PGNo = 1 To N
                                    J = J + O
                                    PLine = POS1(J)
                                    For Pos = Len(PLine) To 1 Step -1
                                        If (Mid(PLine, Pos, 1) = ",") Then
                                            Exit For
                                        End If
                                    Next Pos
                                    Lin = Left(PLine, Len(PLine) - (Len(PLine) - Pos)) & """" & Traterprint & " " & RateStr & """"c
                                    PLine1(J) = Lin
                                Next PGNo
                            End If
                        End If
                    Next J
                End If
                ' The formatted manufacture date prepared at the start of the row goes to the
                ' mfgdatecol line and its copies.
                If RsDistribution.Fields("mfgdate").Value = True Then
                    MfgDateCol = RsDistribution.Fields("mfgdatecol").Value
                    For J = 1 To K - 1
                        X = J
                        If J = MfgDateCol Then
                            PLine = POS1(J)
                            For Pos = Len(PLine) To 1 Step -1
                                If (Mid(PLine, Pos, 1) = ",") Then
                                    Exit For
                                End If
                            Next Pos
                            Lin = Mid(PLine, 1, Pos) + pdate
                            PLine1(J) = Lin
                            If RsDistribution.Fields("page2").Value = True Then
                                For PGNo = 1 To N
                                    X = X + O
                                    PLine = POS1(X)
                                    For Pos = Len(PLine) To 1 Step -1
                                        If (Mid(PLine, Pos, 1) = ",") Then
                                            Exit For
                                        End If
                                    Next Pos
                                    Lin = Mid(PLine, 1, Pos) + pdate
                                    PLine1(X) = Lin
                                Next PGNo
                            End If
                        End If
                    Next J
                End If
                ' The weight is placed only when the Weight setting was nonzero, on line Wtcol,
                ' using the text already cut to Wtsize.
                If mFlagwt Then
                    For J = 1 To K - 1
                        X = J
                        If J = Wtcol Then
                            PLine = POS1(J)
                            For Pos = Len(PLine) To 1 Step -1
                                If (Mid(PLine, Pos, 1) = ",") Then
                                    Exit For
                                End If
                            Next Pos
                            Lin = Mid(PLine, 1, Pos) + Wght
                            PLine1(J) = Lin
                            If RsDistribution.Fields("page2").Value = True Then
                                For PGNo = 1 To N
                                    X = X + O
                                    PLine = POS1(X)
                                    For Pos = Len(PLine) To 1 Step -1
                                        If (Mid(PLine, Pos, 1) = ",") Then
                                            Exit For
                                        End If
                                    Next Pos
                                    Lin = Mid(PLine, 1, Pos) + Wght
                                    PLine1(X) = Lin
                                Next PGNo
                            End If
                        End If
                    Next J
                End If
                ' The product code printed here is the numeric pno1, zero-padded to
                ' productcodeprintsize digits from 4 to 10; any other size falls back to 5 digits.
                If RsDistribution.Fields("productcode").Value = True Then
                    ProductCodeCol = RsDistribution.Fields("productcodecol").Value
                    ProductCodeSize = RsDistribution.Fields("productcodeprintsize").Value
                    For J = 1 To K - 1
                        X = J
                        If J = ProductCodeCol Then
                            PLine = POS1(J)
                            For Pos = Len(PLine) To 1 Step -1
                                If (Mid(PLine, Pos, 1) = ",") Then
                                    Exit For
                                End If
                            Next Pos
                            ' Each branch formats pno1 with that many zeros and RSet fits it to
                            ' the same width, so 42 at size 6 becomes "000042"; a number with more
                            ' digits than the size is cut to its leftmost characters by RSet.
                            If ProductCodeSize = 4 Then
                                ProductCodeStr = RSet(VB6.Format(Pno, "0000"), Productcodestyle)
                                Lin = Mid(PLine, 1, Pos) & ProductCodeStr
                                PLine1(J) = Lin
                            ElseIf ProductCodeSize = 5 Then
                                ProdcutCodeBarStr = RSet(VB6.Format(Pno, "00000"), Productcodestyle2)
                                Lin = Mid(PLine, 1, Pos) & ProdcutCodeBarStr
                                PLine1(J) = Lin
                            ElseIf ProductCodeSize = 6 Then
                                Productcodestyle3 = RSet(VB6.Format(Pno, "000000"), Productcodestyle3Len)
                                Lin = Mid(PLine, 1, Pos) & Productcodestyle3
                                PLine1(J) = Lin
                            ElseIf ProductCodeSize = 7 Then
                                Product_Code = RSet(VB6.Format(Pno, "0000000"), Productcodestyle4)
                                Lin = Mid(PLine, 1, Pos) & Product_Code
                                PLine1(J) = Lin
                            ElseIf ProductCodeSize = 8 Then
                                RateStr = RSet(VB6.Format(Pno, "00000000"), Mrptype)
                                Lin = Mid(PLine, 1, Pos) & RateStr
                                PLine1(J) = Lin
                            ElseIf ProductCodeSize = 9 Then
                                Productcodestyle6 = RSet(VB6.Format(Pno, "000000000"), Productcodestyle6Len)
                                Lin = Mid(PLine, 1, Pos) & Productcodestyle6
                                PLine1(J) = Lin
                            ElseIf ProductCodeSize = 10 Then
                                Productcodestyle7 = RSet(VB6.Format(Pno, "0000000000"), Productcodestyle7Len)
                                Lin = Mid(PLine, 1, Pos) & Productcodestyle7
                                PLine1(J) = Lin
                            Else
                                ProdcutCodeBarStr = RSet(VB6.Format(Pno, "00000"), Productcodestyle2)
                                Lin = Mid(PLine, 1, Pos) & ProdcutCodeBarStr
                                PLine1(J) = Lin
                            End If
                            If RsDistribution.Fields("page2").Value = True Then
                                For PGNo = 1 To N
                                    X = X + O
                                    PLine = POS1(X)
                                    For Pos = Len(PLine) To 1 Step -1
                                        If (Mid(PLine, Pos, 1) = ",") Then
                                            Exit For
                                        End If
                                    Next Pos
                                    If ProductCodeSize = 4 Then
                                        ProductCodeStr = RSet(VB6.Format(Pno, "0000"), Productcodestyle)
                                        Lin = Mid(PLine, 1, Pos) & ProductCodeStr
                                        PLine1(X) = Lin
                                    ElseIf ProductCodeSize = 5 Then
                                        ProdcutCodeBarStr = RSet(VB6.Format(Pno, "00000"), Productcodestyle2)
                                        Lin = Mid(PLine, 1, Pos) & ProdcutCodeBarStr
                                        PLine1(X) = Lin
                                    ElseIf ProductCodeSize = 6 Then
                                        Productcodestyle3 = RSet(VB6.Format(Pno, "000000"), Productcodestyle3Len)
                                        Lin = Mid(PLine, 1, Pos) & Productcodestyle3
                                        PLine1(X) = Lin
                                    ElseIf ProductCodeSize = 7 Then
                                        Product_Code = RSet(VB6.Format(Pno, "0000000"), Productcodestyle4)
                                        Lin = Mid(PLine, 1, Pos) & Product_Code
                                        PLine1(X) = Lin
                                    ElseIf ProductCodeSize = 8 Then
                                        RateStr = RSet(VB6.Format(Pno, "00000000"), Mrptype)
                                        Lin = Mid(PLine, 1, Pos) & RateStr
                                        PLine1(X) = Lin
                                    ElseIf ProductCodeSize = 9 Then
                                        Productcodestyle6 = RSet(VB6.Format(Pno, "000000000"), Productcodestyle6Len)
                                        Lin = Mid(PLine, 1, Pos) & Productcodestyle6
                                        PLine1(X) = Lin
                                    ElseIf ProductCodeSize = 10 Then
                                        Productcodestyle7 = RSet(VB6.Format(Pno, "0000000000"), Productcodestyle7Len)
                                        Lin = Mid(PLine, 1, Pos) & Productcodestyle7
                                        PLine1(X) = Lin
                                    Else
                                        ProdcutCodeBarStr = RSet(VB6.Format(Pno, "00000"), Productcodestyle2)
                                        Lin = Mid(PLine, 1, Pos) & ProdcutCodeBarStr
                                        PLine1(X) = Lin
                                    End If
                                Next PGNo
                            End If
                        End If
                    Next J
                End If
                ' Every template line is written, filled or not; TAB(1) puts each one at column 1,
                ' moving to a new line once text is on the current one, so the lines come out in
                ' template order for each product.
                For J = 1 To K - 1
                    Print(1, TAB(1), PLine1(J))
                Next J
                Rs_D.MoveNext()
            Loop
            ' A carriage return closes the output after the last product's lines.
            Print(1, ControlChars.Cr)
            ' Both files are closed before the dialog opens, so the output file is complete when
            ' the print dialog handles it.
            FileClose(3)
            FileClose(1)
            My.Forms.PrintDialog.ShowDialog()
        Else
            ' This message appears only when no distributionparameter row exists for RecNm; in
            ' that case no template is read and no output file is created.
            MsgBox("Printing Record Not Found", MsgBoxStyle.Information)
        End If
    End Function

    ''' <summary>
    ''' Checks and rebuilds a comma-separated list of SQL literals, each a single-quoted string or a
    ''' number, and returns the joined list or Nothing when any part does not parse; null or empty
    ''' input yields Nothing because the empty first item is not a number.
    ''' </summary>
    Private Function SqlLiteralList(ByVal list As String) As String
        Dim s As String = If(list, String.Empty)
        Dim items As New List(Of String)
        Dim i As Integer = 0
        Do
            ' Whitespace before each item is skipped, so "  'A1'" and "'A1'" are read the same
            ' way.
            While i < s.Length AndAlso Char.IsWhiteSpace(s(i))
                i += 1
            End While
            ' A quoted item is read up to its closing quote, and a doubled quote inside it stands
            ' for one quote character, so 'O''B' yields O'B.
            If i < s.Length AndAlso s(i) = "'"c Then
                Dim sb As New System.Text.StringBuilder
                Dim closed As Boolean = False
                i += 1
                While i < s.Length
                    If s(i) = "'"c Then
                        If i + 1 < s.Length AndAlso s(i + 1) = "'"c Then
                            sb.Append("'"c)
                            i += 2
                        Else
                            i += 1
                            closed = True
                            Exit While
                        End If
                    Else
                        sb.Append(s(i))
                        i += 1
                    End If
                End While
                ' A string with no closing quote makes the whole list invalid.
                If Not closed Then Return Nothing
                ' The value is quoted again with inner quotes doubled, so what goes into the query
                ' is always one complete string literal, such as 'O''B'.
                items.Add("'" & sb.ToString().Replace("'", "''") & "'")
            Else
                ' An unquoted item runs up to the next comma or the end and is trimmed, so "12 "
                ' becomes "12".
                Dim start As Integer = i
                While i < s.Length AndAlso s(i) <> ","c
                    i += 1
                End While
                Dim token As String = s.Substring(start, i - start).Trim()
                Dim d As Decimal
                ' The item must parse as a decimal under the invariant culture with number styles,
                ' which accepts a sign and a point, so "-3.5" is kept as written and "abc" or an
                ' empty item after a trailing comma rejects the whole list.
                If Not Decimal.TryParse(token, NumberStyles.Number, CultureInfo.InvariantCulture, d) Then Return Nothing
                items.Add(token)
            End If
            While i < s.Length AndAlso Char.IsWhiteSpace(s(i))
                i += 1
            End While
            ' The end of the text after an item ends the list normally.
            If i >= s.Length Then Exit Do
            ' Anything other than a comma after an item, such as "'A' 'B'", rejects the list.
            If s(i) <> ","c Then Return Nothing
            i += 1
        Loop
        ' The items are joined with commas and no spaces, so "'A1', 12 ,'O''B'" becomes
        ' "'A1',12,'O''B'".
        Return String.Join(",", items)
    End Function
End Module
