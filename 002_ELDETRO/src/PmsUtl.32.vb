' Exports one stored document (a sale, a transfer-out or a quotation, chosen by forInv) as a
' comma-separated text file in the OPERATION\MAILDOC folder under the executable's folder.
' dm_CreateInvoiceCSVFile reads the header row and the detail rows over the shared G_OleCon
' connection. It writes one H line for the header, one T line per detail row and one F line of
' totals, and each row's rate and tax figures pass through TaxCal_NET to fill the T line's tax
' columns. The file is named from the company and party names or from the caller's Tagjk prefix,
' and only that bare name is returned. Any exception makes the function return Nothing.
Imports System.IO
Imports System.IO.File
Imports System.IO.Directory
Imports System.Diagnostics.FileVersionInfo
Imports System.Data.OleDb
Imports ADODB
Imports System.Text
Imports pmsc
Partial Module PmsUtl
    ''' <summary>
    ''' Returns the file name, without its folder, of the CSV written for invno, or Nothing if any
    ''' step throws. forInv 0 reads sale and saledetail, 1 reads transferout and transferoutdetail,
    ''' and 2 reads quotation and quotationdetail. Any other value reads nothing and the builder
    ''' stays empty. In that case, with Tagjk empty, the party-name lookup on the empty header table
    ''' throws and Nothing is returned. With Tagjk set, an empty file is written and its name
    ''' returned.
    ''' </summary>
    Public Function dm_CreateInvoiceCSVFile(ByVal invno As String, Optional ByVal Tagjk As String = "", Optional ByVal forInv As Integer = 0) As String
        Dim dsmnMain As New DataTable
        Dim dsmnChild As New DataTable
        Dim imjjcmd As OleDbDataAdapter
        Dim dsmncompany As New DataTable
        Dim strBuilder As New StringBuilder
        Dim strCompnyNm As String = String.Empty
        Dim strMaildocPath As String = String.Empty
        Dim strCsvFileName As String = String.Empty
        Dim strQuery As String = String.Empty
        ' The challan and LR dates start as empty strings, so a DBNull date column leaves an empty
        ' field in the H line instead of a formatted value.
        Dim strChallanDate As Object = String.Empty
        Dim strLRDate As Object = String.Empty
        Dim strExpDt As String = String.Empty
        Dim StrMfgDate As Object = String.Empty
        Dim strQuery1 As String = String.Empty
        Dim GrossAmt As Double
        Dim strTaxCal_Result() As String
        ' These three hold fields 2, 3 and 4 of the most recently parsed tax segment from
        ' TaxCal_NET. They are written into the tax columns of each T line.
        Dim tot_tax_per As Double
        Dim tot_tax As Double
        Dim tot_tax_AgnstRate As Double
        ' Counts the tax segments returned for the current detail row. A count of exactly 2
        ' selects the wider tax layout of the T line.
        Dim NoOfTaxLine As Integer = 0
        ' The folder is built from the executable's folder, not the working directory.
        ' CreateDirectory also creates a missing OPERATION parent folder.
        strMaildocPath = Application.StartupPath & "\OPERATION\MAILDOC"
        If IO.Directory.Exists(strMaildocPath) = False Then IO.Directory.CreateDirectory(strMaildocPath)
        ' G_OleCon is a connection shared with the rest of the program. When it has not been
        ' created yet, it is built from G_Con's connection string. This function never closes it,
        ' so it stays open for later callers.
        If G_OleCon Is Nothing Then
            G_OleCon = New OleDbConnection
            G_OleCon.ConnectionString = G_Con.ConnectionString
            G_OleCon.Open()
        End If
        ' Reopens the shared connection when it exists but was closed elsewhere. Only the Closed
        ' state triggers a reopen.
        If G_OleCon.State = ConnectionState.Closed Then Call G_OleCon.Open()
        ' forInv picks the header and detail tables. The three branches build the same H, T and F
        ' layouts, so a layout change must be made in all three.
        If forInv = 0 Then
            Try
                ' The company name is used only to build the default file name. The first row of
                ' the company table supplies it, and it stays empty when that table has no rows.
                strQuery = "SELECT [name] AS CMP FROM company"
                dsmncompany = KE_as_TableDataListInDataTable(strQuery, G_OleCon)
                If dsmncompany.Rows.Count > 0 Then
                    strCompnyNm = dsmncompany.Rows(0).Item(0).ToString
                End If
                ' The party name comes through a left join, so a header whose pcode has no party
                ' row is still returned, with an empty pname. The single ? is an OleDb positional
                ' parameter, bound by order rather than by name.
                strQuery = "select DISTINCT  S.invno,S.invdate,S.lrno,S.lrdate,S.transport,S.nofcases,S.pcode,S.amount,S.gross,S.cashdiscount,S.cashdiscountper,S.total,S.prodwisetax,S.prodwisediscount,S.remarks,S.frieght,S.roundedoff,S.challanno,S.challandate,P.pname,S.noitem,S.cashdiscounton,S.bank,S.orderno,S.orderdate,S.sorderby,S.Intactcase,S.nonintactcase,S.rdpermit,S.privatemark,S.PLACEOFSUPPLY,S.ADDRESSOFSUPPLY,S.STATECODESUPPLY,S.PLACEOFDELIVERY,S.ADDRESSOFDELIVERY,S.DELIVERYSTATE from sale  as S left join party as P on S.pcode=P.pcode  where S.invno =?"
                imjjcmd = New OleDbDataAdapter(strQuery, G_OleCon)
                ' If(invno, "") sends a Nothing invno as an empty string, which matches only a row
                ' stored with an empty invno.
                imjjcmd.SelectCommand.Parameters.AddWithValue("?", If(invno, ""))
                imjjcmd.Fill(dsmnMain)
                ' pack is concatenated in SQL, so pack1 10 and pack2 15 become "10X15". Stock is
                ' joined on pno1 alone. DISTINCT removes only identical joined rows, so several
                ' stock rows with different mfgdate values for one product produce one T line
                ' each. With no ORDER BY, lines come out in whatever order the provider returns
                ' them.
                strQuery = "select DISTINCT SD.pno1,P.pno,P.PNAME,SD.mrp,SD.rate,SD.quantity,SD.freequantity,SD.discount,SD.discountper,SD.tax,SD.taxper,SD.discount1,SD.discount2,SD.discount3,SD.discount4,SD.discount1Amt,SD.discount2Amt,SD.discount3Amt,SD.discount4Amt,SD.HSNCODE,SD.scheme,SD.expdate,ST.mfgdate,SD.batchtoprint,P.pack1 &'X' & P.pack2 as pack,SD.discountrs,SD.cashdis,SD.NetRate,SD.NetAmount,SD.amount,SD.RsCalAmt,SD.RsCalAmtDis,SD.batchno,SD.repqty,0 as OnAmt from ((saledetail as SD left join product as P  on SD.pno1=P.pno1) left join stock as ST on SD.pno1=ST.pno1)  where SD.invno=?"
                imjjcmd = New OleDbDataAdapter(strQuery, G_OleCon)
                imjjcmd.SelectCommand.Parameters.AddWithValue("?", If(invno, ""))
                imjjcmd.Fill(dsmnChild)
                ' The H line is written only when the header row exists. Without it, the text
                ' starts with T lines or stays empty.
                If dsmnMain.Rows.Count > 0 Then
                    ' The ddMMyyyy pattern gives a two-digit day, a two-digit month and a
                    ' four-digit year with no separators.
                    If Not IsDBNull(dsmnMain.Rows(0).Item("challandate")) Then strChallanDate = Format(dsmnMain.Rows(0).Item("challandate"), "ddMMyyyy")
                    If Not IsDBNull(dsmnMain.Rows(0).Item("lrdate")) Then strLRDate = Format(dsmnMain.Rows(0).Item("lrdate"), "ddMMyyyy")
                    If Not IsDBNull(dsmnMain.Rows(0).Item("challandate")) Then strChallanDate = Format(dsmnMain.Rows(0).Item("challandate"), "ddMMyyyy")
                    ' H line order: type H, the fixed tag PMSIE, invno, invoice date, challan
                    ' number and date, party name, remarks, LR number and date, transport, cases,
                    ' item count, order number, order date, ordered-by, intact and non-intact
                    ' cases, permit, private mark, then supply place, address and state code, then
                    ' delivery place, address and state. DBNull columns become empty through
                    ' ToString. orderdate is not passed through Format, so its text follows the
                    ' column type and the current culture.
                    strBuilder.Append("H,PMSIE," & dsmnMain.Rows(0).Item("invno").ToString & "," & Format(dsmnMain.Rows(0).Item("invdate"), "ddMMyyyy") & "," & dsmnMain.Rows(0).Item("challanno").ToString & "," & strChallanDate & "," & dsmnMain.Rows(0).Item("pname").ToString & "," & dsmnMain.Rows(0).Item("remarks").ToString & "," & dsmnMain.Rows(0).Item("lrno").ToString & "," & strLRDate & "," & dsmnMain.Rows(0).Item("transport").ToString & "," & dsmnMain.Rows(0).Item("nofcases").ToString & "," & dsmnMain.Rows(0).Item("noitem").ToString & "," & dsmnMain.Rows(0).Item("orderno").ToString & "," & dsmnMain.Rows(0).Item("orderdate").ToString & "," & dsmnMain.Rows(0).Item("sorderby").ToString & "," & dsmnMain.Rows(0).Item("Intactcase").ToString & "," & dsmnMain.Rows(0).Item("nonintactcase").ToString & "," & dsmnMain.Rows(0).Item("rdpermit").ToString & "," & dsmnMain.Rows(0).Item("privatemark").ToString & "," & dsmnMain.Rows(0).Item("PLACEOFSUPPLY").ToString & "," & dsmnMain.Rows(0).Item("ADDRESSOFSUPPLY").ToString & "," & dsmnMain.Rows(0).Item("STATECODESUPPLY").ToString & "," & dsmnMain.Rows(0).Item("PLACEOFDELIVERY").ToString & "," & dsmnMain.Rows(0).Item("ADDRESSOFDELIVERY").ToString & "," & dsmnMain.Rows(0).Item("DELIVERYSTATE").ToString)
                End If
                ' Each detail row yields exactly one T line. An empty detail result leaves the
                ' file with only the H and F lines.
                If dsmnChild.Rows.Count > 0 Then
                    For Each dsmnChildrow As DataRow In dsmnChild.Rows
                        ' These per-row resets keep a row with null dates or no tax data from
                        ' reusing the previous row's date strings or segment count.
                        strExpDt = ""
                        StrMfgDate = ""
                        NoOfTaxLine = 0
                        If Not IsDBNull(dsmnChildrow.Item("mfgdate")) Then StrMfgDate = Format(dsmnChildrow.Item("mfgdate"), "ddMMyyyy")
                        If Not IsDBNull(dsmnChildrow.Item("expdate")) Then strExpDt = Format(dsmnChildrow.Item("expdate"), "ddMMyyyy")
                        ' strQuery1 is cleared before the call and read right after it, so the tax
                        ' breakdown comes back through that argument. The remaining inputs are
                        ' rate, mrp, quantity, free quantity, discount percent, the taxper text,
                        ' seven zeros and False. Val turns empty or non-numeric text into 0, so a
                        ' DBNull rate arrives as "" and then as 0.
                        strQuery1 = ""
                        GrossAmt = TaxCal_NET(Val(dsmnChildrow.Item("rate").ToString), Val(dsmnChildrow.Item("mrp").ToString), Val(dsmnChildrow.Item("quantity").ToString), Val(dsmnChildrow.Item("freequantity").ToString), Val(dsmnChildrow.Item("discountper").ToString), dsmnChildrow.Item("taxper").ToString, 0, 0, 0, 0, 0, 0, 0, strQuery1, False)

                        If strQuery1.Length > 0 Then
                            ' Segments are separated by "|PMS|", and the fields inside each
                            ' segment are separated by ";".
                            strTaxCal_Result = Split(strQuery1, "|PMS|")
                            For Ij = 0 To strTaxCal_Result.Length - 1
                                Dim TaxData As String = strTaxCal_Result(Ij)
                                ' Every segment Split produces is counted. The count alone decides
                                ' which T-line layout is used.
                                NoOfTaxLine = NoOfTaxLine + 1
                                Dim stdData() As String = Split(TaxData, ";")
                                If stdData.Length > 0 Then
                                    ' Indexes 2 to 4 must exist, and their text converts
                                    ' implicitly to Double using the current culture. For example,
                                    ' segment "a;b;4.5;9;100" gives tot_tax 4.5, tot_tax_per 9 and
                                    ' tot_tax_AgnstRate 100. With two segments, the second
                                    ' overwrites the first, so only the last segment's figures
                                    ' reach the CSV. A shorter segment or non-numeric text throws,
                                    ' and the Catch makes the whole call return Nothing.
                                    tot_tax = stdData(2)
                                    tot_tax_per = stdData(3)
                                    tot_tax_AgnstRate = stdData(4)
                                End If
                            Next
                        End If
                        ' With exactly two segments, the tax block is rate, tax and against-rate,
                        ' followed by tax and against-rate again, all from the last segment. With
                        ' any other count, the block is rate and tax followed by two empty fields.
                        If NoOfTaxLine = 2 Then
                            ' T line order: type T, pno, product name, batch, mfg date, exp date,
                            ' mrp, rate, net rate, quantity, free quantity, repqty, amount, net
                            ' amount, the tax block, scheme, discount percent, discount, discount1
                            ' to discount4, their four amounts, discountrs, cashdis, RsCalAmt,
                            ' RsCalAmtDis, HSN code, pack and batchtoprint. Numeric columns pass
                            ' through Val, so a blank value is written as 0 and 12.50 is written
                            ' as 12.5.
                            strBuilder.Append(vbNewLine & "T," & dsmnChildrow.Item("pno").ToString & "," & dsmnChildrow.Item("PNAME").ToString & "," & dsmnChildrow.Item("batchno").ToString & "," & StrMfgDate & "," & strExpDt & "," & Val(dsmnChildrow.Item("mrp").ToString) & "," & Val(dsmnChildrow.Item("rate").ToString) & "," & Val(dsmnChildrow.Item("NetRate").ToString) & "," & Val(dsmnChildrow.Item("quantity").ToString) & "," & Val(dsmnChildrow.Item("freequantity").ToString) & "," & Val(dsmnChildrow.Item("repqty").ToString) & "," & Val(dsmnChildrow.Item("amount").ToString) & "," & Val(dsmnChildrow.Item("NetAmount").ToString) & "," & tot_tax_per & "," & tot_tax & "," & tot_tax_AgnstRate & "," & tot_tax & "," & tot_tax_AgnstRate & "," & dsmnChildrow.Item("scheme").ToString & "," & Val(dsmnChildrow.Item("discountper").ToString) & "," & Val(dsmnChildrow.Item("discount").ToString) & "," & Val(dsmnChildrow.Item("discount1").ToString) & "," & Val(dsmnChildrow.Item("discount2").ToString) & "," & Val(dsmnChildrow.Item("discount3").ToString) & "," & Val(dsmnChildrow.Item("discount4").ToString) & "," & Val(dsmnChildrow.Item("discount1Amt").ToString) & "," & Val(dsmnChildrow.Item("discount2Amt").ToString) & "," & Val(dsmnChildrow.Item("discount3Amt").ToString) & "," & Val(dsmnChildrow.Item("discount4Amt").ToString) & "," & Val(dsmnChildrow.Item("discountrs").ToString) & "," & Val(dsmnChildrow.Item("cashdis").ToString) & "," & Val(dsmnChildrow.Item("RsCalAmt").ToString) & "," & Val(dsmnChildrow.Item("RsCalAmtDis").ToString) & "," & dsmnChildrow.Item("HSNCODE").ToString & "," & dsmnChildrow.Item("pack").ToString & "," & dsmnChildrow.Item("batchtoprint").ToString)
                        Else
                            ' This is the same column order with the shorter tax block. Text
                            ' columns such as scheme, HSNCODE, pack and batchtoprint are copied as
                            ' stored.
                            strBuilder.Append(vbNewLine & "T," & dsmnChildrow.Item("pno").ToString & "," & dsmnChildrow.Item("PNAME").ToString & "," & dsmnChildrow.Item("batchno").ToString & "," & StrMfgDate & "," & strExpDt & "," & Val(dsmnChildrow.Item("mrp").ToString) & "," & Val(dsmnChildrow.Item("rate").ToString) & "," & Val(dsmnChildrow.Item("NetRate").ToString) & "," & Val(dsmnChildrow.Item("quantity").ToString) & "," & Val(dsmnChildrow.Item("freequantity").ToString) & "," & Val(dsmnChildrow.Item("repqty").ToString) & "," & Val(dsmnChildrow.Item("amount").ToString) & "," & Val(dsmnChildrow.Item("NetAmount").ToString) & "," & tot_tax_per & "," & tot_tax & ",,," & dsmnChildrow.Item("scheme").ToString & "," & Val(dsmnChildrow.Item("discountper").ToString) & "," & Val(dsmnChildrow.Item("discount").ToString) & "," & Val(dsmnChildrow.Item("discount1").ToString) & "," & Val(dsmnChildrow.Item("discount2").ToString) & "," & Val(dsmnChildrow.Item("discount3").ToString) & "," & Val(dsmnChildrow.Item("discount4").ToString) & "," & Val(dsmnChildrow.Item("discount1Amt").ToString) & "," & Val(dsmnChildrow.Item("discount2Amt").ToString) & "," & Val(dsmnChildrow.Item("discount3Amt").ToString) & "," & Val(dsmnChildrow.Item("discount4Amt").ToString) & "," & Val(dsmnChildrow.Item("discountrs").ToString) & "," & Val(dsmnChildrow.Item("cashdis").ToString) & "," & Val(dsmnChildrow.Item("RsCalAmt").ToString) & "," & Val(dsmnChildrow.Item("RsCalAmtDis").ToString) & "," & dsmnChildrow.Item("HSNCODE").ToString & "," & dsmnChildrow.Item("pack").ToString & "," & dsmnChildrow.Item("batchtoprint").ToString)
                        End If
                    Next
                End If
                ' F line order: type F, two empty fields, then gross, total, product-wise tax,
                ' product-wise discount, rounded-off, cash discount base, cash discount percent
                ' and cash discount, all through Val. It is written only when the header row
                ' exists.
                If dsmnMain.Rows.Count > 0 Then strBuilder.Append(vbNewLine & "F,,," & Val(dsmnMain.Rows(0).Item("gross").ToString) & "," & Val(dsmnMain.Rows(0).Item("total").ToString) & "," & Val(dsmnMain.Rows(0).Item("prodwisetax").ToString) & "," & Val(dsmnMain.Rows(0).Item("prodwisediscount").ToString) & "," & Val(dsmnMain.Rows(0).Item("roundedoff").ToString) & "," & Val(dsmnMain.Rows(0).Item("cashdiscounton").ToString) & "," & Val(dsmnMain.Rows(0).Item("cashdiscountper").ToString) & "," & Val(dsmnMain.Rows(0).Item("cashdiscount").ToString))
            Catch ex As Exception
                ' A failure while reading or building jumps past the file write. The function's
                ' return variable is still unassigned, so Nothing is returned and the partly built
                ' text is discarded.
                GoTo Jumper

            End Try
        ElseIf forInv = 1 Then
            ' The transfer-out branch repeats the sale steps on transferout and transferoutdetail,
            ' using the same H, T and F layouts.
            Try
                strQuery = "SELECT [name] AS CMP FROM company"
                dsmncompany = KE_as_TableDataListInDataTable(strQuery, G_OleCon)
                If dsmncompany.Rows.Count > 0 Then
                    strCompnyNm = dsmncompany.Rows(0).Item(0).ToString
                End If
                ' This query selects the same column names as the sale header query, which the H
                ' and F lines below read by name.
                strQuery = "select DISTINCT  S.invno,S.invdate,S.lrno,S.lrdate,S.transport,S.nofcases,S.pcode,S.amount,S.gross,S.cashdiscount,S.cashdiscountper,S.total,S.prodwisetax,S.prodwisediscount,S.remarks,S.frieght,S.roundedoff,S.challanno,S.challandate,P.pname,S.noitem,S.cashdiscounton,S.bank,S.orderno,S.orderdate,S.sorderby,S.Intactcase,S.nonintactcase,S.rdpermit,S.privatemark,S.PLACEOFSUPPLY,S.ADDRESSOFSUPPLY,S.STATECODESUPPLY,S.PLACEOFDELIVERY,S.ADDRESSOFDELIVERY,S.DELIVERYSTATE from transferout  as S left join party as P on S.pcode=P.pcode  where S.invno =?"
                imjjcmd = New OleDbDataAdapter(strQuery, G_OleCon)
                imjjcmd.SelectCommand.Parameters.AddWithValue("?", If(invno, ""))
                imjjcmd.Fill(dsmnMain)
                ' transferoutdetail must expose every column the T line reads, including RsCalAmt
                ' and RsCalAmtDis, or the lookup by name throws.
                strQuery = "select DISTINCT SD.pno1,P.pno,P.PNAME,SD.mrp,SD.rate,SD.quantity,SD.freequantity,SD.discount,SD.discountper,SD.tax,SD.taxper,SD.discount1,SD.discount2,SD.discount3,SD.discount4,SD.discount1Amt,SD.discount2Amt,SD.discount3Amt,SD.discount4Amt,SD.HSNCODE,SD.scheme,SD.expdate,ST.mfgdate,SD.batchtoprint,P.pack1 &'X' & P.pack2 as pack,SD.discountrs,SD.cashdis,SD.NetRate,SD.NetAmount,SD.amount,SD.RsCalAmt,SD.RsCalAmtDis,SD.batchno,SD.repqty,0 as OnAmt from ((transferoutdetail as SD left join product as P  on SD.pno1=P.pno1) left join stock as ST on SD.pno1=ST.pno1)  where SD.invno=?"
                imjjcmd = New OleDbDataAdapter(strQuery, G_OleCon)
                imjjcmd.SelectCommand.Parameters.AddWithValue("?", If(invno, ""))
                imjjcmd.Fill(dsmnChild)
                If dsmnMain.Rows.Count > 0 Then
                    If Not IsDBNull(dsmnMain.Rows(0).Item("challandate")) Then strChallanDate = Format(dsmnMain.Rows(0).Item("challandate"), "ddMMyyyy")
                    If Not IsDBNull(dsmnMain.Rows(0).Item("lrdate")) Then strLRDate = Format(dsmnMain.Rows(0).Item("lrdate"), "ddMMyyyy")
                    If Not IsDBNull(dsmnMain.Rows(0).Item("challandate")) Then strChallanDate = Format(dsmnMain.Rows(0).Item("challandate"), "ddMMyyyy")
                    strBuilder.Append("H,PMSIE," & dsmnMain.Rows(0).Item("invno").ToString & "," & Format(dsmnMain.Rows(0).Item("invdate"), "ddMMyyyy") & "," & dsmnMain.Rows(0).Item("challanno").ToString & "," & strChallanDate & "," & dsmnMain.Rows(0).Item("pname").ToString & "," & dsmnMain.Rows(0).Item("remarks").ToString & "," & dsmnMain.Rows(0).Item("lrno").ToString & "," & strLRDate & "," & dsmnMain.Rows(0).Item("transport").ToString & "," & dsmnMain.Rows(0).Item("nofcases").ToString & "," & dsmnMain.Rows(0).Item("noitem").ToString & "," & dsmnMain.Rows(0).Item("orderno").ToString & "," & dsmnMain.Rows(0).Item("orderdate").ToString & "," & dsmnMain.Rows(0).Item("sorderby").ToString & "," & dsmnMain.Rows(0).Item("Intactcase").ToString & "," & dsmnMain.Rows(0).Item("nonintactcase").ToString & "," & dsmnMain.Rows(0).Item("rdpermit").ToString & "," & dsmnMain.Rows(0).Item("privatemark").ToString & "," & dsmnMain.Rows(0).Item("PLACEOFSUPPLY").ToString & "," & dsmnMain.Rows(0).Item("ADDRESSOFSUPPLY").ToString & "," & dsmnMain.Rows(0).Item("STATECODESUPPLY").ToString & "," & dsmnMain.Rows(0).Item("PLACEOFDELIVERY").ToString & "," & dsmnMain.Rows(0).Item("ADDRESSOFDELIVERY").ToString & "," & dsmnMain.Rows(0).Item("DELIVERYSTATE").ToString)
                End If
                If dsmnChild.Rows.Count > 0 Then
                    For Each dsmnChildrow As DataRow In dsmnChild.Rows
                        strExpDt = ""
                        StrMfgDate = ""
                        NoOfTaxLine = 0
                        If Not IsDBNull(dsmnChildrow.Item("mfgdate")) Then StrMfgDate = Format(dsmnChildrow.Item("mfgdate"), "ddMMyyyy")
                        If Not IsDBNull(dsmnChildrow.Item("expdate")) Then strExpDt = Format(dsmnChildrow.Item("expdate"), "ddMMyyyy")
                        strQuery1 = ""
                        ' Transfer rows get their tax columns from the same TaxCal_NET call and
                        ' segment parsing as sale rows.
                        GrossAmt = TaxCal_NET(Val(dsmnChildrow.Item("rate").ToString), Val(dsmnChildrow.Item("mrp").ToString), Val(dsmnChildrow.Item("quantity").ToString), Val(dsmnChildrow.Item("freequantity").ToString), Val(dsmnChildrow.Item("discountper").ToString), dsmnChildrow.Item("taxper").ToString, 0, 0, 0, 0, 0, 0, 0, strQuery1, False)
                        If strQuery1.Length > 0 Then
                            strTaxCal_Result = Split(strQuery1, "|PMS|")
                            For Ij = 0 To strTaxCal_Result.Length - 1
                                Dim TaxData As String = strTaxCal_Result(Ij)
                                NoOfTaxLine = NoOfTaxLine + 1
                                Dim stdData() As String = Split(TaxData, ";")
                                If stdData.Length > 0 Then
                                    tot_tax = stdData(2)
                                    tot_tax_per = stdData(3)
                                    tot_tax_AgnstRate = stdData(4)
                                End If
                            Next
                        End If
                        If NoOfTaxLine = 2 Then
                            strBuilder.Append(vbNewLine & "T," & dsmnChildrow.Item("pno").ToString & "," & dsmnChildrow.Item("PNAME").ToString & "," & dsmnChildrow.Item("batchno").ToString & "," & StrMfgDate & "," & strExpDt & "," & Val(dsmnChildrow.Item("mrp").ToString) & "," & Val(dsmnChildrow.Item("rate").ToString) & "," & Val(dsmnChildrow.Item("NetRate").ToString) & "," & Val(dsmnChildrow.Item("quantity").ToString) & "," & Val(dsmnChildrow.Item("freequantity").ToString) & "," & Val(dsmnChildrow.Item("repqty").ToString) & "," & Val(dsmnChildrow.Item("amount").ToString) & "," & Val(dsmnChildrow.Item("NetAmount").ToString) & "," & tot_tax_per & "," & tot_tax & "," & tot_tax_AgnstRate & "," & tot_tax & "," & tot_tax_AgnstRate & "," & dsmnChildrow.Item("scheme").ToString & "," & Val(dsmnChildrow.Item("discountper").ToString) & "," & Val(dsmnChildrow.Item("discount").ToString) & "," & Val(dsmnChildrow.Item("discount1").ToString) & "," & Val(dsmnChildrow.Item("discount2").ToString) & "," & Val(dsmnChildrow.Item("discount3").ToString) & "," & Val(dsmnChildrow.Item("discount4").ToString) & "," & Val(dsmnChildrow.Item("discount1Amt").ToString) & "," & Val(dsmnChildrow.Item("discount2Amt").ToString) & "," & Val(dsmnChildrow.Item("discount3Amt").ToString) & "," & Val(dsmnChildrow.Item("discount4Amt").ToString) & "," & Val(dsmnChildrow.Item("discountrs").ToString) & "," & Val(dsmnChildrow.Item("cashdis").ToString) & "," & Val(dsmnChildrow.Item("RsCalAmt").ToString) & "," & Val(dsmnChildrow.Item("RsCalAmtDis").ToString) & "," & dsmnChildrow.Item("HSNCODE").ToString & "," & dsmnChildrow.Item("pack").ToString & "," & dsmnChildrow.Item("batchtoprint").ToString)
                        Else
                            strBuilder.Append(vbNewLine & "T," & dsmnChildrow.Item("pno").ToString & "," & dsmnChildrow.Item("PNAME").ToString & "," & dsmnChildrow.Item("batchno").ToString & "," & StrMfgDate & "," & strExpDt & "," & Val(dsmnChildrow.Item("mrp").ToString) & "," & Val(dsmnChildrow.Item("rate").ToString) & "," & Val(dsmnChildrow.Item("NetRate").ToString) & "," & Val(dsmnChildrow.Item("quantity").ToString) & "," & Val(dsmnChildrow.Item("freequantity").ToString) & "," & Val(dsmnChildrow.Item("repqty").ToString) & "," & Val(dsmnChildrow.Item("amount").ToString) & "," & Val(dsmnChildrow.Item("NetAmount").ToString) & "," & tot_tax_per & "," & tot_tax & ",,," & dsmnChildrow.Item("scheme").ToString & "," & Val(dsmnChildrow.Item("discountper").ToString) & "," & Val(dsmnChildrow.Item("discount").ToString) & "," & Val(dsmnChildrow.Item("discount1").ToString) & "," & Val(dsmnChildrow.Item("discount2").ToString) & "," & Val(dsmnChildrow.Item("discount3").ToString) & "," & Val(dsmnChildrow.Item("discount4").ToString) & "," & Val(dsmnChildrow.Item("discount1Amt").ToString) & "," & Val(dsmnChildrow.Item("discount2Amt").ToString) & "," & Val(dsmnChildrow.Item("discount3Amt").ToString) & "," & Val(dsmnChildrow.Item("discount4Amt").ToString) & "," & Val(dsmnChildrow.Item("discountrs").ToString) & "," & Val(dsmnChildrow.Item("cashdis").ToString) & "," & Val(dsmnChildrow.Item("RsCalAmt").ToString) & "," & Val(dsmnChildrow.Item("RsCalAmtDis").ToString) & "," & dsmnChildrow.Item("HSNCODE").ToString & "," & dsmnChildrow.Item("pack").ToString & "," & dsmnChildrow.Item("batchtoprint").ToString)
                        End If
                    Next
                End If
                ' The transfer totals line reads the transferout header row and uses the sale F
                ' layout.
                If dsmnMain.Rows.Count > 0 Then strBuilder.Append(vbNewLine & "F,,," & Val(dsmnMain.Rows(0).Item("gross").ToString) & "," & Val(dsmnMain.Rows(0).Item("total").ToString) & "," & Val(dsmnMain.Rows(0).Item("prodwisetax").ToString) & "," & Val(dsmnMain.Rows(0).Item("prodwisediscount").ToString) & "," & Val(dsmnMain.Rows(0).Item("roundedoff").ToString) & "," & Val(dsmnMain.Rows(0).Item("cashdiscounton").ToString) & "," & Val(dsmnMain.Rows(0).Item("cashdiscountper").ToString) & "," & Val(dsmnMain.Rows(0).Item("cashdiscount").ToString))
            Catch ex As Exception
                GoTo Jumper

            End Try
        ElseIf forInv = 2 Then
            ' The quotation branch repeats the same steps on quotation and quotationdetail.
            Try
                strQuery = "SELECT [name] AS CMP FROM company"
                dsmncompany = KE_as_TableDataListInDataTable(strQuery, G_OleCon)
                If dsmncompany.Rows.Count > 0 Then
                    strCompnyNm = dsmncompany.Rows(0).Item(0).ToString
                End If
                strQuery = "select DISTINCT  S.invno,S.invdate,S.lrno,S.lrdate,S.transport,S.nofcases,S.pcode,S.amount,S.gross,S.cashdiscount,S.cashdiscountper,S.total,S.prodwisetax,S.prodwisediscount,S.remarks,S.frieght,S.roundedoff,S.challanno,S.challandate,P.pname,S.noitem,S.cashdiscounton,S.bank,S.orderno,S.orderdate,S.sorderby,S.Intactcase,S.nonintactcase,S.rdpermit,S.privatemark,S.PLACEOFSUPPLY,S.ADDRESSOFSUPPLY,S.STATECODESUPPLY,S.PLACEOFDELIVERY,S.ADDRESSOFDELIVERY,S.DELIVERYSTATE from quotation  as S left join party as P on S.pcode=P.pcode  where S.invno =?"
                imjjcmd = New OleDbDataAdapter(strQuery, G_OleCon)
                imjjcmd.SelectCommand.Parameters.AddWithValue("?", If(invno, ""))
                imjjcmd.Fill(dsmnMain)
                ' RsCalAmt and RsCalAmtDis are selected as constant 0 here, so every quotation T
                ' line carries 0 in those two columns.
                strQuery = "select DISTINCT SD.pno1,P.pno,P.PNAME,SD.mrp,SD.rate,SD.quantity,SD.freequantity,SD.discount,SD.discountper,SD.tax,SD.taxper,SD.discount1,SD.discount2,SD.discount3,SD.discount4,SD.discount1Amt,SD.discount2Amt,SD.discount3Amt,SD.discount4Amt,SD.HSNCODE,SD.scheme,SD.expdate,ST.mfgdate,SD.batchtoprint,P.pack1 &'X' & P.pack2 as pack,SD.discountrs,SD.cashdis,SD.NetRate,SD.NetAmount,SD.amount,0 as RsCalAmt,0 as RsCalAmtDis,SD.batchno,SD.repqty,0 as OnAmt from ((quotationdetail as SD left join product as P  on SD.pno1=P.pno1) left join stock as ST on SD.pno1=ST.pno1)  where SD.invno=?"
                imjjcmd = New OleDbDataAdapter(strQuery, G_OleCon)
                imjjcmd.SelectCommand.Parameters.AddWithValue("?", If(invno, ""))
                imjjcmd.Fill(dsmnChild)
                If dsmnMain.Rows.Count > 0 Then
                    If Not IsDBNull(dsmnMain.Rows(0).Item("challandate")) Then strChallanDate = Format(dsmnMain.Rows(0).Item("challandate"), "ddMMyyyy")
                    If Not IsDBNull(dsmnMain.Rows(0).Item("lrdate")) Then strLRDate = Format(dsmnMain.Rows(0).Item("lrdate"), "ddMMyyyy")
                    If Not IsDBNull(dsmnMain.Rows(0).Item("challandate")) Then strChallanDate = Format(dsmnMain.Rows(0).Item("challandate"), "ddMMyyyy")
                    strBuilder.Append("H,PMSIE," & dsmnMain.Rows(0).Item("invno").ToString & "," & Format(dsmnMain.Rows(0).Item("invdate"), "ddMMyyyy") & "," & dsmnMain.Rows(0).Item("challanno").ToString & "," & strChallanDate & "," & dsmnMain.Rows(0).Item("pname").ToString & "," & dsmnMain.Rows(0).Item("remarks").ToString & "," & dsmnMain.Rows(0).Item("lrno").ToString & "," & strLRDate & "," & dsmnMain.Rows(0).Item("transport").ToString & "," & dsmnMain.Rows(0).Item("nofcases").ToString & "," & dsmnMain.Rows(0).Item("noitem").ToString & "," & dsmnMain.Rows(0).Item("orderno").ToString & "," & dsmnMain.Rows(0).Item("orderdate").ToString & "," & dsmnMain.Rows(0).Item("sorderby").ToString & "," & dsmnMain.Rows(0).Item("Intactcase").ToString & "," & dsmnMain.Rows(0).Item("nonintactcase").ToString & "," & dsmnMain.Rows(0).Item("rdpermit").ToString & "," & dsmnMain.Rows(0).Item("privatemark").ToString & "," & dsmnMain.Rows(0).Item("PLACEOFSUPPLY").ToString & "," & dsmnMain.Rows(0).Item("ADDRESSOFSUPPLY").ToString & "," & dsmnMain.Rows(0).Item("STATECODESUPPLY").ToString & "," & dsmnMain.Rows(0).Item("PLACEOFDELIVERY").ToString & "," & dsmnMain.Rows(0).Item("ADDRESSOFDELIVERY").ToString & "," & dsmnMain.Rows(0).Item("DELIVERYSTATE").ToString)
                End If
                If dsmnChild.Rows.Count > 0 Then
                    For Each dsmnChildrow As DataRow In dsmnChild.Rows
                        strExpDt = ""
                        StrMfgDate = ""
                        NoOfTaxLine = 0
                        If Not IsDBNull(dsmnChildrow.Item("mfgdate")) Then StrMfgDate = Format(dsmnChildrow.Item("mfgdate"), "ddMMyyyy")
                        If Not IsDBNull(dsmnChildrow.Item("expdate")) Then strExpDt = Format(dsmnChildrow.Item("expdate"), "ddMMyyyy")
                        strQuery1 = ""
                        ' Quotation rows go through the same tax call and parsing, so their tax
                        ' block follows the same two-segment rule.
                        GrossAmt = TaxCal_NET(Val(dsmnChildrow.Item("rate").ToString), Val(dsmnChildrow.Item("mrp").ToString), Val(dsmnChildrow.Item("quantity").ToString), Val(dsmnChildrow.Item("freequantity").ToString), Val(dsmnChildrow.Item("discountper").ToString), dsmnChildrow.Item("taxper").ToString, 0, 0, 0, 0, 0, 0, 0, strQuery1, False)
                        If strQuery1.Length > 0 Then
                            strTaxCal_Result = Split(strQuery1, "|PMS|")
                            For Ij = 0 To strTaxCal_Result.Length - 1
                                Dim TaxData As String = strTaxCal_Result(Ij)
                                NoOfTaxLine = NoOfTaxLine + 1
                                Dim stdData() As String = Split(TaxData, ";")
                                If stdData.Length > 0 Then
                                    tot_tax = stdData(2)
                                    tot_tax_per = stdData(3)
                                    tot_tax_AgnstRate = stdData(4)
                                End If
                            Next
                        End If
                        If NoOfTaxLine = 2 Then
                            strBuilder.Append(vbNewLine & "T," & dsmnChildrow.Item("pno").ToString & "," & dsmnChildrow.Item("PNAME").ToString & "," & dsmnChildrow.Item("batchno").ToString & "," & StrMfgDate & "," & strExpDt & "," & Val(dsmnChildrow.Item("mrp").ToString) & "," & Val(dsmnChildrow.Item("rate").ToString) & "," & Val(dsmnChildrow.Item("NetRate").ToString) & "," & Val(dsmnChildrow.Item("quantity").ToString) & "," & Val(dsmnChildrow.Item("freequantity").ToString) & "," & Val(dsmnChildrow.Item("repqty").ToString) & "," & Val(dsmnChildrow.Item("amount").ToString) & "," & Val(dsmnChildrow.Item("NetAmount").ToString) & "," & tot_tax_per & "," & tot_tax & "," & tot_tax_AgnstRate & "," & tot_tax & "," & tot_tax_AgnstRate & "," & dsmnChildrow.Item("scheme").ToString & "," & Val(dsmnChildrow.Item("discountper").ToString) & "," & Val(dsmnChildrow.Item("discount").ToString) & "," & Val(dsmnChildrow.Item("discount1").ToString) & "," & Val(dsmnChildrow.Item("discount2").ToString) & "," & Val(dsmnChildrow.Item("discount3").ToString) & "," & Val(dsmnChildrow.Item("discount4").ToString) & "," & Val(dsmnChildrow.Item("discount1Amt").ToString) & "," & Val(dsmnChildrow.Item("discount2Amt").ToString) & "," & Val(dsmnChildrow.Item("discount3Amt").ToString) & "," & Val(dsmnChildrow.Item("discount4Amt").ToString) & "," & Val(dsmnChildrow.Item("discountrs").ToString) & "," & Val(dsmnChildrow.Item("cashdis").ToString) & "," & Val(dsmnChildrow.Item("RsCalAmt").ToString) & "," & Val(dsmnChildrow.Item("RsCalAmtDis").ToString) & "," & dsmnChildrow.Item("HSNCODE").ToString & "," & dsmnChildrow.Item("pack").ToString & "," & dsmnChildrow.Item("batchtoprint").ToString)
                        Else
                            strBuilder.Append(vbNewLine & "T," & dsmnChildrow.Item("pno").ToString & "," & dsmnChildrow.Item("PNAME").ToString & "," & dsmnChildrow.Item("batchno").ToString & "," & StrMfgDate & "," & strExpDt & "," & Val(dsmnChildrow.Item("mrp").ToString) & "," & Val(dsmnChildrow.Item("rate").ToString) & "," & Val(dsmnChildrow.Item("NetRate").ToString) & "," & Val(dsmnChildrow.Item("quantity").ToString) & "," & Val(dsmnChildrow.Item("freequantity").ToString) & "," & Val(dsmnChildrow.Item("repqty").ToString) & "," & Val(dsmnChildrow.Item("amount").ToString) & "," & Val(dsmnChildrow.Item("NetAmount").ToString) & "," & tot_tax_per & "," & tot_tax & ",,," & dsmnChildrow.Item("scheme").ToString & "," & Val(dsmnChildrow.Item("discountper").ToString) & "," & Val(dsmnChildrow.Item("discount").ToString) & "," & Val(dsmnChildrow.Item("discount1").ToString) & "," & Val(dsmnChildrow.Item("discount2").ToString) & "," & Val(dsmnChildrow.Item("discount3").ToString) & "," & Val(dsmnChildrow.Item("discount4").ToString) & "," & Val(dsmnChildrow.Item("discount1Amt").ToString) & "," & Val(dsmnChildrow.Item("discount2Amt").ToString) & "," & Val(dsmnChildrow.Item("discount3Amt").ToString) & "," & Val(dsmnChildrow.Item("discount4Amt").ToString) & "," & Val(dsmnChildrow.Item("discountrs").ToString) & "," & Val(dsmnChildrow.Item("cashdis").ToString) & "," & Val(dsmnChildrow.Item("RsCalAmt").ToString) & "," & Val(dsmnChildrow.Item("RsCalAmtDis").ToString) & "," & dsmnChildrow.Item("HSNCODE").ToString & "," & dsmnChildrow.Item("pack").ToString & "," & dsmnChildrow.Item("batchtoprint").ToString)
                        End If
                    Next
                End If
                ' The quotation totals line reads the quotation header row and uses the same F
                ' layout.
                If dsmnMain.Rows.Count > 0 Then strBuilder.Append(vbNewLine & "F,,," & Val(dsmnMain.Rows(0).Item("gross").ToString) & "," & Val(dsmnMain.Rows(0).Item("total").ToString) & "," & Val(dsmnMain.Rows(0).Item("prodwisetax").ToString) & "," & Val(dsmnMain.Rows(0).Item("prodwisediscount").ToString) & "," & Val(dsmnMain.Rows(0).Item("roundedoff").ToString) & "," & Val(dsmnMain.Rows(0).Item("cashdiscounton").ToString) & "," & Val(dsmnMain.Rows(0).Item("cashdiscountper").ToString) & "," & Val(dsmnMain.Rows(0).Item("cashdiscount").ToString))
            Catch ex As Exception
                GoTo Jumper

            End Try
        End If
        ' Naming and writing run for every forInv value, including when no branch built any text.
        Try
            ' An empty Tagjk selects the default name built from company, invoice and party. Any
            ' other value becomes the file's prefix.
            If Tagjk = "" Then
                Dim strtempcmpnm As String = ""
                Dim strtemppartynm As String = ""
                ' Only spaces are removed and only "/" and "\" become "_". For example, "Main
                ' Stores/North" becomes "MainStores_North".
                strtempcmpnm = Microsoft.VisualBasic.Replace(Microsoft.VisualBasic.Replace(Microsoft.VisualBasic.Replace(strCompnyNm, " ", ""), "/", "_"), "\", "_")
                ' This reads pname from the first header row. When the header query found nothing,
                ' the access throws and the Catch returns Nothing, so default naming needs an
                ' existing header.
                strtemppartynm = Microsoft.VisualBasic.Replace(Microsoft.VisualBasic.Replace(Microsoft.VisualBasic.Replace(dsmnMain.Rows(0).Item("pname").ToString, " ", ""), "/", "_"), "\", "_")
                ' For example, company "Main Stores", invno "S12" and party "Party A" give
                ' "MainStores_S12_PartyA.csv". invno is used unchanged.
                strCsvFileName = strtempcmpnm & "_" & invno & "_" & strtemppartynm & ".csv"
            Else
                ' For example, Tagjk "INV" and invno "S12" give "INV_S12.csv". No header row is
                ' needed here, so a file with only T lines, or an empty file, can still be
                ' written.
                strCsvFileName = Tagjk & "_" & invno & ".csv"
            End If

            ' Passing False for append replaces any existing file of that name. Lines are
            ' separated by vbNewLine, and the last line has no trailing line break.
            My.Computer.FileSystem.WriteAllText(strMaildocPath & "\" & strCsvFileName, strBuilder.ToString(), False)
            ' The return value is set only after the write succeeds. It is the bare name, so a
            ' caller must prefix the MAILDOC folder to open the file.
            dm_CreateInvoiceCSVFile = strCsvFileName
        Catch ex As Exception
            GoTo Jumper
        End Try
' This label is reached both after a normal write and from every Catch.
Jumper:
        ' Returns the function-name variable, which is still Nothing when no earlier step assigned
        ' it.
        Return dm_CreateInvoiceCSVFile
    End Function


End Module
