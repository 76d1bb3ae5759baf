' Builds plain-text printer output for one or more invoices, writes it to a new, randomly named
' .txt file in the application folder, and then may show the print dialog. For each requested copy
' and each invoice header row, it raises the invoice's printcopy count and feeds every detail line
' through TaxCalPrint into per-company rate and tax arrays. It then prepares temp4 through
' RG_PrepareTaxCalProductWise and opens the detail lines in the sort order chosen by the layout's
' ProductOrder. Each detail line becomes pairs of column position and text in mxprntcol/mxprntdat,
' which are sorted and printed against the header positions in Pm, while acol counts printed lines
' so that page breaks, padding and the footer land at pagelength. Layout flags come from
' pms.Mytable900 and pms.Mytable901, control between pages jumps through the labels nextinv,
' nextpage, PrintRow and PageEnd, and every write goes to file number 1, which stays open from
' FileOpen to FileClose.
Imports ADODB

Partial Module ModDos

    ''' <summary>
    ''' Inv_No is a comma-separated list of invoice numbers that is rebuilt below into a quoted SQL
    ''' IN list. RecPrintName picks the layout records by recordname, and Ncopy repeats the whole
    ''' run that many times. Mtable and Dtable name the master and detail tables and are pasted into
    ''' every query as bare identifiers, so they must be plain table names; only the invoice numbers
    ''' and record name are quoted. The generated file name is left in pms.PFile for whatever prints
    ''' or previews the file.
    ''' </summary>
    Public Sub InvoicePrintDosGeneral4444Half(ByVal Inv_No As String, Optional ByVal RecPrintName As String = "", Optional ByVal Ncopy As Integer = 1, Optional ByVal Mtable As String = "", Optional ByVal Dtable As String = "")
        Dim itq2 As Object
        Dim itq3 As Object
        Dim cb As Object
        Dim oi As Object
        Dim compp1 As Object
        Dim Kj1 As Object
        Dim Kj3 As Object
        Dim ProductCodePrint As Object
        Dim mrw As Object
        Dim hlcd As Object
        Dim maxbonusqty As Object
        Dim im As Object
        Dim od As Object
        Dim eio As Object
        Dim Aofh As Object
        Dim ga As Object
        Dim ROM As Object
        Dim AMTepT As Object
        Dim AtaxperT As Object
        Dim Atax_TotT As Object
        Dim MAXVAT As Object
        Dim ij As Object
        Dim lp As Object
        Dim zk As Object
        Dim temp5 As Object
        Dim itotqty As Object
        Dim MFg_Format_Index As Integer
        Dim prepare As Integer
        ' Holds the lines of a multi-line product memo: NoOfLinesMemo gives the count, the array
        ' is re-dimensioned to it, and LinesMemo fills it, after which entries 1 to NLines are
        ' read, one per printed line.
        Dim LineStr() As String

        ' Under Resume Next a failing statement is skipped and execution continues at the next
        ' statement. A missing field, a null used in arithmetic or a failed query therefore does
        ' not stop the printout; the variable that statement would have set simply keeps its
        ' earlier value.
        On Error Resume Next

        Dim GRecCr As Object
        Dim Pmax As Object
        Dim l2 As Object
        Dim vx As Object
        ' Running amount for the current page, built by the pagetotal setting for each row. It is
        ' cleared at the start of each copy and after the totals line, and it is handed to
        ' PageBreake4444 only when pagewithoutheader is 6.
        Dim PageTotal As Object
        Dim DInvNo As Object
        Dim SqlInvNo As String
        Dim netamt As Object
        Dim scm As Object
        Dim totdisc As Object
        Dim vatperamt As Object
        Dim cal_wise As Object
        Dim invnowise As Object
        Dim PLength As Object
        ' Line count returned by the credit-detail routines. It is reset to 0 for each invoice,
        ' and the footer path treats 0 as the credit block not yet printed, so the block is
        ' printed at most once from there.
        Dim CreditLines As Object
        Dim TOT_gross As Object
        Dim gross2 As Object
        Dim G1 As Object
        Dim GQty2 As Object
        ' Page number within the current invoice; it is raised at nextinv and again at PageEnd
        ' when a page-break routine runs, and it feeds the "Pg: n Cont.. on Pg: n+1" markers.
        Dim PageNo As Object
        ' Count of finished items in the invoice: Q1d + 1 is the serial number printed in the sno
        ' column, and Q1d is also tested against vlinesize for the separator line.
        Dim Q1d As Object
        Dim Head As Object
        Dim FooterLines As Object
        Dim DisP1 As Object
        Dim ename As Object
        Dim MultiMrpStar As Object
        Dim j1 As Object
        Dim MemoText As Object
        Dim mffg As Object
        Dim PnoCode As Object
        Dim myflat As Object
        Dim Pk As Object
        Dim Pk1 As Object
        Dim Pk2 As Object
        Dim compp As Object
        Dim sk As Object
        Dim Kj2 As Object
        Dim GrpName As Object
        Dim pack1 As Object
        Dim pack2 As Object
        Dim noofcase As Object
        Dim MRP_UNdiscounted As Object
        Dim FLATRATE As Object
        Dim MRPtoPrint As Object
        Dim amfg As Object
        Dim Pk3 As Object
        Dim Ky As Object
        Dim RecName As Object
        Dim ExpDate As Object
        Dim Expdate_NewFormat As Object
        Dim exp As Object
        Dim mfg As Object
        Dim mfg1 As Object
        Dim Format_QtyName As Object
        Dim Invoicetax As Object
        Dim punam As Object
        Dim i12 As Object
        Dim totamt12 As Object
        Dim Index_ProductCode As Object
        Dim Compstr As Object
        Dim BDT As Object
        Dim SwapCol As Object
        Dim tempret As Object
        Dim OtherPagePosition As Object
        Dim actratecol As Object
        Dim rectp As Object
        Dim privmarkcolno As Object
        Dim abone As Object
        Dim ti As Object
        Dim i_lastlineitem As Object
        Dim prbreak As Object
        Dim chrp_Vline As Object
        Dim loopcall As Object
        Dim zzinterestdiscount As Object
        Dim itra2 As Integer
        Dim SnoText As String
        Dim SnoSize As Integer

        ' True when the layout turns the product header off; in that case no rows are printed and
        ' the recordset is only walked to its end so that the later EOF tests treat the invoice as
        ' finished.
        Dim NoProductHeader As Boolean
        Dim same As String = String.Empty
        Dim InformationLines As String = String.Empty
        Dim ds As New ADODB.Recordset
        Dim Rowtax As String = String.Empty
        ' These integers are field widths for RSet, which right-aligns text to a fixed length. For
        ' example, net = 9 turns Format(1234.5, "########0.00") = "1234.50" into "  1234.50". RSet
        ' keeps only the leftmost characters of longer text, so a value that needs more than the
        ' width is cut.
        Dim amtcr As Integer = 7
        Dim bonus As String = String.Empty
        Dim bns As Integer = 10
        Dim totamt As String = String.Empty
        Dim net As Integer = 9
        Dim ERate As String = String.Empty
        Dim mxprnth As Integer = 8
        Dim DissPrint As String = String.Empty
        Dim maxd As Integer = 6
        Dim Ad As String = String.Empty
        Dim bonusd As Integer = 5
        Dim AMTwQry As New ADODB.Recordset
        ' Running count of lines already written on the current page. Every line-producing Print
        ' adds to it, header and credit routines return their own line counts into it, and every
        ' page-break, padding and footer calculation compares it with pagelength and footersize.
        Dim acol As Integer
        ' Filled by ProdColumnHeader: Pm(1..Pmax) holds the column positions used with TAB, and
        ' Prn_Header holds the heading texts. A row cell is printed only when its column equals
        ' one of these positions.
        Dim Pm(30) As Integer
        Dim Prn_Header(30) As String
        Dim Prtsize, MPack_Format_Index, MBatch_Format_Index As Integer
        Dim Batch As String = String.Empty
        ' Cells of the row being built: slot oi holds a start column and the text printed there.
        ' oi is reset for each row, so slots above oi are leftovers from earlier rows and are
        ' ignored by PrintRow.
        Dim mxprntcol(30) As Integer
        Dim mxprntdat(30) As String
        ' Column and text pairs for the closing totals line, built from index 1 upward and sorted
        ' by column before printing; ten slots are available after index 0.
        Dim holdr(10) As Integer
        Dim holdrdata(10) As String
        ' Invoice-level totals for the footer: TOT_net sums the two-decimal net amount of each
        ' row, TOT_disc and TOT_scn sum the discount1Amt and discount2Amt columns. All three are
        ' reset per invoice.
        Dim TOT_net, TOT_disc, TOT_scn As Double
        Dim mtd As New ADODB.Recordset
        Dim Rs_varprintunit As New ADODB.Recordset
        Dim BoldStyle As Integer
        Dim cnt1, ncnt As Integer
        ' Number of memo lines for the current product. It stays 0 for single-line names, which
        ' makes the continuation test after printing fail and moves straight on to the next item.
        Dim NLines As Integer = 1
        ' Column at which the "Cont.. on Pg" marker is printed; taken per invoice from
        ' pagebreakline, with 50 used when that setting is 0.
        Dim pbreakpos As Integer
        Dim RStemp As New ADODB.Recordset
        Dim AmtWTotal As New ADODB.Recordset
        Dim SalesScheme As String = String.Empty

        ' When this returns 1 the product cell is passed through RG_ProductStyle before printing,
        ' and the reset sequence after each row turns the style off again.
        BoldStyle = RG_ProductBoldStyle()
        GRecCr = RG_SimpleDiscount()

        Dim AMTW As New ADODB.Recordset
        Dim RsCompany As New ADODB.Recordset

        ' The caller's list is split on commas only, with no trimming, so "A1, B2" yields the
        ' second number as " B2" with its leading space kept in the query.
        Dim PInvArray() As String = Inv_No.Split(","c)
        Dim i1 As Integer = 0
        Inv_No = ""

        Dim CompName() As String
        Dim Compnamerate() As Double
        Dim Comptaxrate() As Double
        Dim DD As String

        ' Each piece has its apostrophes doubled and is wrapped in quotes, so the input "A1,B'2"
        ' becomes 'A1','B''2' for the IN clause of the master query.
        For i1 = 0 To UBound(PInvArray, 1)
            If Inv_No = "" Then
                Inv_No = "'" & Replace(PInvArray(i1), "'", "''") & "'"
            Else
                Inv_No = Inv_No & ",'" & Replace(PInvArray(i1), "'", "''") & "'"
            End If
        Next
        ' State 1 means the recordset is open; closing first lets the same objects be reopened on
        ' every call without an "already open" error.
        If Mytable1000_ad.State = 1 Then Mytable1000_ad.Close()
        If Mytable328_ad.State = 1 Then Mytable328_ad.Close()
        If Mytable900_ad.State = 1 Then Mytable900_ad.Close()
        If Mytable901_ad.State = 1 Then Mytable901_ad.Close()

        Mytable1000_ad.Open("select * from company", pms.G_Con, CursorTypeEnum.adOpenStatic)
        Mytable328_ad.Open("select * from parameter", pms.G_Con, CursorTypeEnum.adOpenStatic)

        ' The left join keeps an invoice even when its pcode has no party row, with party_nm null.
        ' Rows come back ordered by invdate and then invno, so the print order follows the data
        ' and not the order of Inv_No.
        mtd.Open("select " & Mtable & ".*,party.pname as party_nm from " & Mtable & " left join party on " & Mtable & ".pcode=party.pcode where invno in (" & Inv_No & ") order by invdate,invno", pms.G_Con, CursorTypeEnum.adOpenStatic)
        ' Both layout queries filter on the record name with apostrophes doubled, so a name
        ' containing a quote still matches exactly one recordname.
        Mytable900_ad.Open("select * from distributionparameter where recordname='" & Replace(RecPrintName, "'", "''") & "'", pms.G_Con, CursorTypeEnum.adOpenStatic)
        Mytable901_ad.Open("select * from distributionpara where recordname='" & Replace(RecPrintName, "'", "''") & "'", pms.G_Con, CursorTypeEnum.adOpenStatic)

        Pmax = 0
        ' ProdColumnHeader fills Pm and Prn_Header and returns the number of columns; Pmax bounds
        ' every loop that matches row cells to header positions.
        Pmax = ProdColumnHeader(Pm, Prn_Header, BoldStyle)

        ' Selects parties whose account type is group 20 or a group directly under 20. The rows
        ' are counted by walking the recordset, and that count sizes the three per-company arrays.
        RsCompany.Open("select party.* from party where accounttype in (select groupaccount.groupaccno from groupaccount where groupaccno = 20 or groupunder = 20) order by accountorder,pname", pms.G_Con, CursorTypeEnum.adOpenStatic)
        cnt1 = 0
        If RsCompany.RecordCount > 0 Then
            RsCompany.MoveFirst()
            Do While Not RsCompany.EOF
                cnt1 = cnt1 + 1
                RsCompany.MoveNext()
            Loop
        End If
        ' The arrays run from 0 to cnt1 but only indexes 1 to cnt1 are used. With no matching
        ' parties cnt1 is 0, so only index 0 exists and the tax routines are handed an empty list.
        ReDim CompName(cnt1)
        ReDim Compnamerate(cnt1)
        ReDim Comptaxrate(cnt1)

        l2 = 0
        If RsCompany.RecordCount > 0 Then
            RsCompany.MoveFirst()
            Do While Not RsCompany.EOF
                l2 = l2 + 1
                ' Str puts a leading space before a positive number, which LTrim removes: pcode 42
                ' is stored as "42". The position in CompName lines up with the same index in
                ' Compnamerate and Comptaxrate.
                CompName(l2) = LTrim(Str(RsCompany.Fields("pcode").Value))
                RsCompany.MoveNext()
            Loop
        End If

        ' Seeds the random generator from the seconds since midnight so that repeated calls build
        ' different file names.
        Randomize(DateAndTime.Timer)

FIND1:
        ' The name is "T" plus a random number from 1 to 99999 plus the day of the month: vx = 123
        ' on day 7 gives "T1237.txt". pms.PFile keeps a leading backslash so it can be appended
        ' straight to the startup path.
        vx = Int(99999 * Rnd() + 1)
        DD = String.Empty

        pms.PFile = "\T" & LTrim(Str(vx)) & LTrim(System.DateTime.Today.Day()) & ".txt"

        DD = "T" & LTrim(Str(vx)) & LTrim(System.DateTime.Today.Day()) & ".txt"

        ' Dir returns an empty string when no such file exists; any existing name sends control
        ' back to FIND1 to draw a new number, so the output never reuses an existing file.
        If Dir(Application.StartupPath & pms.PFile, FileAttribute.Normal) <> "" Then
            GoTo FIND1
        End If

        ' All later Print calls write to file number 1, which OpenMode.Output creates fresh;
        ' FileClose at the end closes it.
        FileOpen(1, Application.StartupPath & pms.PFile, OpenMode.Output)

        ' Called once before any invoice text, and paired with TearOffPrint after the last copy.
        Module3.TearOff()

        ' Each copy rewinds the master recordset and prints every invoice again, so the invoices
        ' come out grouped per copy rather than each invoice repeated in place.
        For itq2 = 1 To Ncopy
            PageTotal = 0

            If mtd.RecordCount > 0 Then mtd.MoveFirst()

            Do While Not mtd.EOF

                If Mytable3a.State = 1 Then Mytable3a.Close()

                ' The party row for the invoice is loaded into Mytable3a; pcode is concatenated
                ' without quotes, so it has to be numeric.
                Mytable3a.Open("select * from party where pcode=" & mtd.Fields("pcode").Value, pms.G_Con, CursorTypeEnum.adOpenStatic)

                ' The invoice number is kept raw in same and DInvNo for the footer and page-break
                ' routines, and quote-escaped in SqlInvNo for every query that follows.
                same = mtd.Fields("invno").Value
                DInvNo = same
                SqlInvNo = Replace(same, "'", "''")
                ' The count rises once per copy for each invoice, so Ncopy = 2 with three invoices
                ' adds 2 to each of the three.
                pms.G_Con.Execute("update " & Mtable & " set printcopy=printcopy+1 where invno='" & SqlInvNo & "'")

                ' The per-company rate and tax accumulators are cleared for every invoice before
                ' TaxCalPrint adds this invoice's detail lines into them.
                For itq3 = 1 To cnt1
                    Compnamerate(itq3) = 0
                    Comptaxrate(itq3) = 0
                Next

                If AMTW.State = 1 Then AMTW.Close()
                ' Detail lines are read in RecPos order here only to accumulate taxes; the
                ' printing pass opens them again below in the layout's order.
                AMTW.Open("select " & Dtable & ".* from " & Dtable & " where invno ='" & LTrim(SqlInvNo) & "' order by recpos", pms.G_Con, CursorTypeEnum.adOpenStatic)

                Do While Not AMTW.EOF
                    netamt = 0
                    scm = 0
                    totdisc = 0
                    ' Null discount columns leave scm and totdisc at 0; their sum is passed to
                    ' TaxCalPrint as one combined discount amount.
                    If Not IsDBNull(AMTW.Fields("disfornet").Value) Then
                        scm = AMTW.Fields("disfornet").Value
                    End If

                    If Not IsDBNull(AMTW.Fields("discountrs").Value) Then
                        totdisc = AMTW.Fields("discountrs").Value
                    End If

                    ' Val turns a null or blank orgmrp into 0, so the plain mrp is used whenever
                    ' no original MRP is stored.
                    If Val(AMTW.Fields("orgmrp").Value) <> 0.0 Then
                        netamt = AMTW.Fields("orgmrp").Value
                    Else
                        netamt = AMTW.Fields("mrp").Value
                    End If

                    ' TaxCalPrint receives the company list with its two accumulator arrays, and
                    ' the same three arrays are later passed to FooterDosGeneralCustom for this
                    ' invoice.
                    vatperamt = TaxCalPrint(AMTW.Fields("rate").Value, Val(netamt), AMTW.Fields("quantity").Value, AMTW.Fields("freequantity").Value, AMTW.Fields("discountper").Value, AMTW.Fields("taxper").Value, cnt1, CompName, Compnamerate, Comptaxrate, 0.0, scm + totdisc, AMTW.Fields("orgrate").Value)
                    AMTW.MoveNext()
                Loop

                ' cal_wise records which master table is printed and is passed on to the credit
                ' and footer routines. It stays empty for ProductOrder 3 and for any table name
                ' not listed here.
                cal_wise = ""
                invnowise = "'" & SqlInvNo & "'"

                If pms.Mytable900.Fields("ProductOrder").Value = 3 Then
                Else
                    ' Each known master table sends its own code to RG_PrepareTaxCalProductWise:
                    ' SALE 0, TRANSFEROUT 1, PACK 8, QUOTATION 15 and SAMPLE 10. The product-order
                    ' queries below read temp4, so this step runs before them.
                    If UCase(Mtable) = "SALE" Then
                        cal_wise = "SALE"
                        RG_PrepareTaxCalProductWise(invnowise, 0, 0, "")
                    ElseIf UCase(Mtable) = "TRANSFEROUT" Then
                        RG_PrepareTaxCalProductWise(invnowise, 1, 0, "")
                        cal_wise = "TRANSFEROUT"
                    ElseIf UCase(Mtable) = "PACK" Then
                        cal_wise = "PACK"
                        RG_PrepareTaxCalProductWise(invnowise, 8, 0, "")
                    ElseIf UCase(Mtable) = "QUOTATION" Then
                        cal_wise = "QUOTATION"
                        RG_PrepareTaxCalProductWise(invnowise, 15, 0, "")
                    ElseIf UCase(Mtable) = "SAMPLE" Then
                        cal_wise = "SAMPLE"
                        RG_PrepareTaxCalProductWise(invnowise, 10, 0, "")
                    End If
                End If

                ' The print recordset is reopened for every invoice; closing it first is what
                ' allows Open to be called again.
                If Rs_varprintunit.State = 1 Then Rs_varprintunit.Close()

                ' ProductOrder picks the row order: 0 RecPos (entry order), 1 product name, 4
                ' godown, 5 rack, 6 or 7 company, 8 or 9 tax, 10 or 11 product group, and 3 one
                ' summary row per product. Values 7, 9 and 11 also print a heading whenever the
                ' sort key changes. Any other value opens nothing.
                If pms.Mytable900.Fields("ProductOrder").Value = 0 Then
                    ' temp4 is matched on invoice, batch (string4), product (double2) and RecPos
                    ' (double3); the left joins keep every detail line even when temp4, stock,
                    ' product, unit or the company party has no match, leaving those columns null.
                    SalesScheme = "SELECT " & Dtable & ".*, temp4.string1, temp4.string2, temp4.string3, temp4.double1, temp4.string5, temp4.string6,product.ProductPrintName as prdprintname,product.pname as product_nm,pno,flat,mfg,subhead1,subhead2, pack1,pack2,noofcase,party.pname as Company,product.groupname, stock.mfgdate,product.prodpack,stock.instrate as instrate,unit.unitname,stock.traderate as traderate,stock.purchaserate,stock.netrate as ntrate, product.weight,product.rack,product.packing,product.dpack,unit.subhead3,unit.subhead4,unit.subhead5 FROM ((((" & Dtable & " LEFT JOIN temp4 ON (" & Dtable & ".invno = temp4.InvNo) AND (" & Dtable & ".batchno = temp4.string4) AND (" & Dtable & ".pno1 = temp4.double2) AND (" & Dtable & ".RecPos = temp4.double3)) LEFT JOIN stock ON (" & Dtable & ".batchno = stock.batchno) AND (" & Dtable & ".pno1 = stock.pno1)) LEFT JOIN product ON " & Dtable & ".pno1 = product.pno1) LEFT JOIN unit ON product.unit = unit.unitno) LEFT JOIN party ON product.company = party.pcode  where " & Dtable & ".invno ='" & SqlInvNo & "' ORDER BY " & Dtable & ".RecPos"
                    Rs_varprintunit.Open(SalesScheme, pms.G_Con, CursorTypeEnum.adOpenStatic)
                ElseIf pms.Mytable900.Fields("ProductOrder").Value = 1 Then
                    SalesScheme = "SELECT " & Dtable & ".*, temp4.string1, temp4.string2, temp4.string3, temp4.double1, temp4.string5, temp4.string6,product.ProductPrintName as prdprintname,product.pname as product_nm,pno,flat,mfg,subhead1,subhead2, pack1,pack2,noofcase,party.pname as Company,product.groupname, stock.mfgdate,product.prodpack,stock.instrate as instrate,unit.unitname,stock.traderate as traderate,stock.purchaserate,stock.netrate as ntrate, product.weight,product.rack,product.packing,product.dpack,unit.subhead3,unit.subhead4,unit.subhead5 FROM ((((" & Dtable & " LEFT JOIN temp4 ON (" & Dtable & ".invno = temp4.InvNo) AND (" & Dtable & ".batchno = temp4.string4) AND (" & Dtable & ".pno1 = temp4.double2) AND (" & Dtable & ".RecPos = temp4.double3)) LEFT JOIN stock ON (" & Dtable & ".batchno = stock.batchno) AND (" & Dtable & ".pno1 = stock.pno1)) LEFT JOIN product ON " & Dtable & ".pno1 = product.pno1) LEFT JOIN unit ON product.unit = unit.unitno) LEFT JOIN party ON product.company = party.pcode  where " & Dtable & ".invno ='" & SqlInvNo & "' order by product.pname, " & Dtable & ".pno1"
                    Rs_varprintunit.Open(SalesScheme, pms.G_Con, CursorTypeEnum.adOpenStatic)
                ElseIf pms.Mytable900.Fields("ProductOrder").Value = 3 Then
                    ' Detail lines are grouped per product with quantities, amounts, discounts and
                    ' tax summed and batch and rates taken from the first line; three batches with
                    ' quantities 2, 5 and 1 print as one row with 8. The constant columns supply
                    ' the field names read later for every row.
                    SalesScheme = "Select 0 as exptoprint,product.prodpack,'' as packingrate,'' as scheme,0 as repqty,0 as discount1,0 as discount2, '' as subhead1,'' as subhead2,'0' as pack1,'0' as pack2,0 as noofcase,'' as batchtoprint2,0 as flatrate, 0 as discount1Amt,0 as discount2Amt,'' as mfg, Saledetail.Invno As Invno ,Product.Pno1 As PNo1 ,Product.Pname As product_nm ,'' as prdprintname,'' as pno,0 as flat, First(Saledetail.Batchno) As Batchno, Sum(Saledetail.Quantity) As Quantity , Sum(Saledetail.freequantity) As Freequantity , First(Saledetail.Rate) As Rate, First(Saledetail.orgrate) As orgrate, Sum(Saledetail.amount) As Amount , First(Saledetail.Taxper) As Taxper, First(Saledetail.discountper) As discountper, sum(Saledetail.discount) As discount,sum(Saledetail.tax) As tax,first(" & Dtable & ".mrp) as mrp , first(" & Dtable & ".NetRate) as NetRate , sum(Saledetail.NetAmount) As NetAmount From Saledetail INNER JOIN Product On Saledetail.Pno1 = Product.Pno1 Where Saledetail.Invno = '" & SqlInvNo & _
                        "' Group By Saledetail.Invno , Product.Pname,Product.Pno1,product.prodpack"
                    Rs_varprintunit.Open(SalesScheme, pms.G_Con, CursorTypeEnum.adOpenStatic)
                ElseIf pms.Mytable900.Fields("ProductOrder").Value = 4 Then
                    SalesScheme = "SELECT " & Dtable & ".*, temp4.string1, temp4.string2, temp4.string3, temp4.double1, temp4.string5, temp4.string6,product.ProductPrintName as prdprintname,product.pname as product_nm,pno,flat,mfg,subhead1,subhead2, pack1,pack2,noofcase,party.pname as Company,product.groupname, stock.mfgdate,product.prodpack,stock.instrate as instrate,unit.unitname,stock.traderate as traderate,stock.purchaserate,stock.netrate as ntrate, product.weight,product.rack,product.packing,product.dpack,unit.subhead3,unit.subhead4,unit.subhead5 FROM ((((" & Dtable & " LEFT JOIN temp4 ON (" & Dtable & ".invno = temp4.InvNo) AND (" & Dtable & ".batchno = temp4.string4) AND (" & Dtable & ".pno1 = temp4.double2) AND (" & Dtable & ".RecPos = temp4.double3)) LEFT JOIN stock ON (" & Dtable & ".batchno = stock.batchno) AND (" & Dtable & ".pno1 = stock.pno1)) LEFT JOIN product ON " & Dtable & ".pno1 = product.pno1) LEFT JOIN unit ON product.unit = unit.unitno) LEFT JOIN party ON product.company = party.pcode  where " & Dtable & ".invno ='" & SqlInvNo & "' order by " & Dtable & ".godownname, product.pname, " & Dtable & ".pno1"
                    Rs_varprintunit.Open(SalesScheme, pms.G_Con, CursorTypeEnum.adOpenStatic)
                ElseIf pms.Mytable900.Fields("ProductOrder").Value = 5 Then
                    SalesScheme = "SELECT " & Dtable & ".*, temp4.string1, temp4.string2, temp4.string3, temp4.double1, temp4.string5, temp4.string6,product.ProductPrintName as prdprintname,product.pname as product_nm,pno,flat,mfg,subhead1,subhead2, pack1,pack2,noofcase,party.pname as Company,product.groupname, stock.mfgdate,product.prodpack,stock.instrate as instrate,unit.unitname,stock.traderate as traderate,stock.purchaserate,stock.netrate as ntrate, product.weight,product.rack,product.packing,product.dpack,unit.subhead3,unit.subhead4,unit.subhead5 FROM ((((" & Dtable & " LEFT JOIN temp4 ON (" & Dtable & ".invno = temp4.InvNo) AND (" & Dtable & ".batchno = temp4.string4) AND (" & Dtable & ".pno1 = temp4.double2) AND (" & Dtable & ".RecPos = temp4.double3)) LEFT JOIN stock ON (" & Dtable & ".batchno = stock.batchno) AND (" & Dtable & ".pno1 = stock.pno1)) LEFT JOIN product ON " & Dtable & ".pno1 = product.pno1) LEFT JOIN unit ON product.unit = unit.unitno) LEFT JOIN party ON product.company = party.pcode  where " & Dtable & ".invno ='" & SqlInvNo & "' order by product.rack,product.pname, " & Dtable & ".pno1"
                    Rs_varprintunit.Open(SalesScheme, pms.G_Con, CursorTypeEnum.adOpenStatic)
                ElseIf pms.Mytable900.Fields("ProductOrder").Value = 6 Or pms.Mytable900.Fields("ProductOrder").Value = 7 Then
                    SalesScheme = "SELECT " & Dtable & ".*, temp4.string1, temp4.string2, temp4.string3, temp4.double1, temp4.string5, temp4.string6,product.ProductPrintName as prdprintname,product.pname as product_nm,pno,flat,mfg,subhead1,subhead2, pack1,pack2,noofcase,party.pname as Company,product.groupname, stock.mfgdate,product.prodpack,stock.instrate as instrate,unit.unitname,stock.traderate as traderate,stock.purchaserate,stock.netrate as ntrate, product.weight,product.rack,product.packing,product.dpack,unit.subhead3,unit.subhead4,unit.subhead5 FROM ((((" & Dtable & " LEFT JOIN temp4 ON (" & Dtable & ".invno = temp4.InvNo) AND (" & Dtable & ".batchno = temp4.string4) AND (" & Dtable & ".pno1 = temp4.double2) AND (" & Dtable & ".RecPos = temp4.double3)) LEFT JOIN stock ON (" & Dtable & ".batchno = stock.batchno) AND (" & Dtable & ".pno1 = stock.pno1)) LEFT JOIN product ON " & Dtable & ".pno1 = product.pno1) LEFT JOIN unit ON product.unit = unit.unitno) LEFT JOIN party ON product.company = party.pcode  where " & Dtable & ".invno ='" & SqlInvNo & "' order by party.pname, product.pname"
                    Rs_varprintunit.Open(SalesScheme, pms.G_Con, CursorTypeEnum.adOpenStatic)
                ElseIf pms.Mytable900.Fields("ProductOrder").Value = 8 Or pms.Mytable900.Fields("ProductOrder").Value = 9 Then
                    SalesScheme = "SELECT " & Dtable & ".*, temp4.string1, temp4.string2, temp4.string3, temp4.double1, temp4.string5, temp4.string6,product.ProductPrintName as prdprintname,product.pname as product_nm,pno,flat,mfg,subhead1,subhead2, pack1,pack2,noofcase,party.pname as Company,product.groupname, stock.mfgdate,product.prodpack,stock.instrate as instrate,unit.unitname,stock.traderate as traderate,stock.purchaserate,stock.netrate as ntrate, product.weight,product.rack,product.packing,product.dpack,unit.subhead3,unit.subhead4,unit.subhead5 FROM ((((" & Dtable & " LEFT JOIN temp4 ON (" & Dtable & ".invno = temp4.InvNo) AND (" & Dtable & ".batchno = temp4.string4) AND (" & Dtable & ".pno1 = temp4.double2) AND (" & Dtable & ".RecPos = temp4.double3)) LEFT JOIN stock ON (" & Dtable & ".batchno = stock.batchno) AND (" & Dtable & ".pno1 = stock.pno1)) LEFT JOIN product ON " & Dtable & ".pno1 = product.pno1) LEFT JOIN unit ON product.unit = unit.unitno) LEFT JOIN party ON product.company = party.pcode  where " & Dtable & ".invno ='" & SqlInvNo & "' order by " & Dtable & ".taxper, product.pname"
                    Rs_varprintunit.Open(SalesScheme, pms.G_Con, CursorTypeEnum.adOpenStatic)
                ElseIf pms.Mytable900.Fields("ProductOrder").Value = 10 Or pms.Mytable900.Fields("ProductOrder").Value = 11 Then
                    SalesScheme = "SELECT " & Dtable & ".*, temp4.string1, temp4.string2, temp4.string3, temp4.double1, temp4.string5, temp4.string6,product.ProductPrintName as prdprintname,product.pname as product_nm,pno,flat,mfg,subhead1,subhead2, pack1,pack2,noofcase,party.pname as Company,product.groupname, stock.mfgdate,product.prodpack,stock.instrate as instrate,unit.unitname,stock.traderate as traderate,stock.purchaserate,stock.netrate as ntrate, product.weight,product.rack,product.packing,product.dpack,unit.subhead3,unit.subhead4,unit.subhead5 FROM ((((" & Dtable & " LEFT JOIN temp4 ON (" & Dtable & ".invno = temp4.InvNo) AND (" & Dtable & ".batchno = temp4.string4) AND (" & Dtable & ".pno1 = temp4.double2) AND (" & Dtable & ".RecPos = temp4.double3)) LEFT JOIN stock ON (" & Dtable & ".batchno = stock.batchno) AND (" & Dtable & ".pno1 = stock.pno1)) LEFT JOIN product ON " & Dtable & ".pno1 = product.pno1) LEFT JOIN unit ON product.unit = unit.unitno) LEFT JOIN party ON product.company = party.pcode  where " & Dtable & ".invno ='" & SqlInvNo & "' order by product.groupname, product.pname"
                    Rs_varprintunit.Open(SalesScheme, pms.G_Con, CursorTypeEnum.adOpenStatic)
                End If
                ' Rewinds to the first detail line before the header and row loop start.
                If Rs_varprintunit.RecordCount > 0 Then Rs_varprintunit.MoveFirst()

                ' pagelength is the number of lines per page; 0 or less disables the
                ' equality-based break tests.
                PLength = pms.Mytable900.Fields("pagelength").Value
                If pms.Mytable900.Fields("pagebreakline").Value = 0 Then
                    pbreakpos = 50
                Else
                    pbreakpos = pms.Mytable900.Fields("pagebreakline").Value
                End If
                ' Per-invoice counters and totals start from zero here, before the first page of
                ' the invoice is laid out.
                CreditLines = 0
                TOT_gross = 0
                TOT_net = 0
                gross2 = 0
                G1 = 0
                GQty2 = 0
                TOT_disc = 0
                TOT_scn = 0
                acol = 0
                PageNo = 0
                Q1d = 0

' Start of a page that carries the company heading; reached first for each invoice and again for
' continuation pages when pagewithoutheader is 0, 1 or 5.
nextinv:
                PageNo = PageNo + 1
                acol = 0
                ' The standard or custom heading routine returns the number of lines it printed,
                ' which starts this page's line count.
                If pms.Mytable900.Fields("companyhead").Value = True Then
                    If pms.Mytable900.Fields("customhead").Value = False Then
                        Head = CompanyHeadDosGeneral4Half()
                    Else
                        Head = Sk_ModGlobalForDAO.HeaderDosGeneralCustom(mtd, 0, Nothing)
                    End If
                    acol = acol + Head
                End If

' Start of the product-header part of a page; continuation pages jump here directly, without the
' company heading, when pagewithoutheader is any value other than 0, 1 or 5.
nextpage:
                If pms.Mytable900.Fields("productheader").Value = False Then
                    NoProductHeader = True
                Else
                    NoProductHeader = False
                    If AmtWTotal.State = 1 Then AmtWTotal.Close()
                    ' The count of lines with a non-zero discount percentage is passed to the text
                    ' header; an empty value falls back to 0.
                    AmtWTotal.Open("select count(*) as DisP1 from " & Dtable & " where invno ='" & LTrim(SqlInvNo) & "' and discountper<> 0 ", pms.G_Con, CursorTypeEnum.adOpenStatic)
                    If CStr(AmtWTotal.Fields("disp1").Value) <> "" Then
                        DisP1 = AmtWTotal.Fields("disp1").Value
                    Else
                        DisP1 = 0
                    End If
                    ' pheadertype 1 prints the text product header, and on later pages with
                    ' pagewithoutheader 5 it adds a "Cont.. from Pg" line, counted as one more
                    ' line. Type 2 prints the graphic header. Each header routine returns its line
                    ' count.
                    If pms.Mytable900.Fields("pheadertype").Value = 1 Then
                        cb = InvoicePrintDosGeneral4444HalfPageHead(mtd.Fields("invno").Value, Pm, Prn_Header, DisP1)
                        If PageNo > 1 And pms.Mytable900.Fields("pagewithoutheader").Value = 5 Then
                            Print(1, TAB(1), TAB(2), "Cont.. from Pg: " & PageNo - 1)
                            cb = cb + 1
                        End If
                    ElseIf pms.Mytable900.Fields("pheadertype").Value = 2 Then
                        cb = HalfPageHeadGraphics(mtd.Fields("invno").Value, Pm, Prn_Header)
                    End If
                    acol = acol + cb
                    SnoText = String.Empty
                    SnoSize = 6

                    ' One pass per detail line. Multi-line product names loop back through
                    ' NextMemoLine inside the same pass, and the page-break tests at the bottom
                    ' can leave the loop for PageEnd.
                    Do While Not Rs_varprintunit.EOF

                        ' Discount totals accumulate here for every row, before any column is
                        ' built, so rows cut off by a page break have already been counted.
                        TOT_disc = TOT_disc + Rs_varprintunit.Fields("discount1Amt").Value
                        TOT_scn = TOT_scn + Rs_varprintunit.Fields("discount2Amt").Value
                        ename = Rs_varprintunit.Fields("pno1").Value
                        MultiMrpStar = " "

                        If AMTwQry.State = 1 Then AMTwQry.Close()

                        ' With multimrp on, a product whose in-stock batches show more than one
                        ' distinct MRP gets "#" in front of its name; batches at 10 and 12 give
                        ' "#", while one MRP or none gives a space.
                        If pms.Mytable900.Fields("multimrp").Value = True Then
                            AMTwQry.Open("select distinct stock.mrp from stock where pno1 = " & LTrim(Str(Rs_varprintunit.Fields("pno1").Value)) & " and quantity > 0 ", pms.G_Con, CursorTypeEnum.adOpenStatic)
                            If AMTwQry.RecordCount > 1 Then
                                MultiMrpStar = "#"
                            Else
                                MultiMrpStar = " "
                            End If
                        Else
                            MultiMrpStar = " "
                        End If
                        ' Cells are rebuilt from slot 1 for every row, and j1 counts memo lines
                        ' printed for this product.
                        oi = 0
                        j1 = 0
                        NLines = 0

                        ' Product text is cut to Prtsize - 1 characters so that the one-character
                        ' MRP marker plus the name fits the Prtsize field: with Prtsize 20, the
                        ' marker and up to 19 characters are padded to 20.
                        Prtsize = pms.Mytable900.Fields("productprintsize").Value
                        ' With the product column off, control skips every name branch and goes
                        ' straight to OtherColumns, so the row carries no product cell.
                        If pms.Mytable900.Fields("product").Value = True Then
                            ' When the productprintname parameter is off, the plain product name
                            ' is always used and the print-name and memo paths are bypassed.
                            If KbModCommonForAll.GetParameterDataTable("productprintname", False, 0) = False Then
                                oi = oi + 1
                                mxprntcol(oi) = pms.Mytable900.Fields("productcol").Value
                                mxprntdat(oi) = Module3.AlignLeft(MultiMrpStar + Mid(RTrim(Rs_varprintunit.Fields("product_nm").Value), 1, Prtsize - 1), Prtsize)
                                GoTo SK_LOOP1
                            End If
                            If pms.Mytable901.RecordCount > 0 Then
                                ' The extended layout record counts only when its recordname
                                ' matches the main layout's, ignoring case and surrounding spaces;
                                ' a mismatch or an empty extended layout falls back to SK_LOOP.
                                If UCase(LTrim(RTrim(pms.Mytable900.Fields("recordname").Value))) = UCase(LTrim(RTrim(pms.Mytable901.Fields("recordname").Value))) Then
                                    ' With ProductMultiLine off, the print name is used when it is
                                    ' not blank and the product name otherwise, on a single line.
                                    If pms.Mytable901.Fields("ProductMultiLine").Value = False Then
                                        If Len(RTrim(LTrim(Rs_varprintunit.Fields("prdprintname").Value))) > 0 Then
                                            oi = oi + 1
                                            mxprntcol(oi) = pms.Mytable900.Fields("productcol").Value
                                            mxprntdat(oi) = Module3.AlignLeft(MultiMrpStar + Mid(RTrim(Rs_varprintunit.Fields("prdprintname").Value), 1, Prtsize - 1), Prtsize)
                                        Else
                                            oi = oi + 1
                                            mxprntcol(oi) = pms.Mytable900.Fields("productcol").Value
                                            mxprntdat(oi) = Module3.AlignLeft(MultiMrpStar + Mid(RTrim(Rs_varprintunit.Fields("product_nm").Value), 1, Prtsize - 1), Prtsize)
                                        End If
                                        GoTo SK_LOOP1
                                    End If
                                    ' The memo text comes from the detail line's productprintname
                                    ' column when that has any content, otherwise from the
                                    ' product's print name.
                                    If Len(Rs_varprintunit.Fields("productprintname").Value) > 0 Then
                                        MemoText = Rs_varprintunit.Fields("productprintname").Value
                                    Else
                                        MemoText = Rs_varprintunit.Fields("prdprintname").Value
                                    End If
                                    NLines = NoOfLinesMemo(MemoText)
                                    ReDim LineStr(NLines)
                                    LinesMemo(MemoText, LineStr)
                                Else
                                    GoTo SK_LOOP
                                End If
                            Else
                                GoTo SK_LOOP
                            End If
                        Else
                            GoTo OtherColumns
                        End If

NextMemoLine:
                        oi = 0
                        j1 = j1 + 1
                        If j1 > 0 And j1 <= NLines Then
                            oi = oi + 1
                            mxprntcol(oi) = pms.Mytable900.Fields("productcol").Value
                            mxprntdat(oi) = Module3.AlignLeft(Mid(RTrim(LineStr(j1)), 1, Prtsize - 1), Prtsize)
                            If j1 > 1 Then GoTo PrintRow
                        Else
                            GoTo PrintRow
                        End If
                        GoTo SK_LOOP1

SK_LOOP:
                        ' Fallback when the extended layout does not apply: the print name is used
                        ' when it is not blank, otherwise the product name, both with the MRP
                        ' marker in front.
                        If Len(RTrim(LTrim(Rs_varprintunit.Fields("prdprintname").Value))) > 0 Then
                            oi = oi + 1
                            mxprntcol(oi) = pms.Mytable900.Fields("productcol").Value
                            mxprntdat(oi) = Module3.AlignLeft(MultiMrpStar + Mid(RTrim(Rs_varprintunit.Fields("prdprintname").Value), 1, Prtsize - 1), Prtsize)
                        Else
                            oi = oi + 1
                            mxprntcol(oi) = pms.Mytable900.Fields("productcol").Value
                            mxprntdat(oi) = Module3.AlignLeft(MultiMrpStar + Mid(RTrim(Rs_varprintunit.Fields("product_nm").Value), 1, Prtsize - 1), Prtsize)
                        End If

SK_LOOP1:
                        ' Only the product cell is styled, and the reset sequence after the row
                        ' ends the style.
                        If BoldStyle = 1 Then
                            mxprntdat(oi) = RG_ProductStyle(mxprntdat(oi))
                        End If

OtherColumns:
                        mffg = " "
                        ' The product's pno column is kept both as mffg and as PnoCode; PnoCode is
                        ' printed as the product code when productcodeStyle is 2.
                        mffg = Rs_varprintunit.Fields("pno").Value
                        PnoCode = " "
                        PnoCode = Rs_varprintunit.Fields("pno").Value
                        myflat = Rs_varprintunit.Fields("flat").Value

                        Pk = " "
                        ' The product's own manufacturer text, cut and padded to mfgprintsize, is
                        ' the default; a non-empty batch-wise value from MfgBatchWise replaces it
                        ' when the mfg column is on.
                        If Len(LTrim(RTrim(Rs_varprintunit.Fields("mfg").Value))) > 0 Then
                            MFg_Format_Index = pms.Mytable900.Fields("mfgprintsize").Value
                            Pk = Module3.AlignLeft(Mid(LTrim(RTrim(Rs_varprintunit.Fields("mfg").Value)), 1, MFg_Format_Index), MFg_Format_Index)
                        End If
                        Pk1 = Rs_varprintunit.Fields("subhead1").Value
                        Pk2 = Rs_varprintunit.Fields("subhead2").Value

                        ' For order 7 a company heading is printed when the trimmed company
                        ' differs from the previous row's; the line is counted in acol before the
                        ' row itself, so the page test sees it. The printer escape ESC ! 8 before
                        ' the name and ESC ! 0 after it switch a print mode on and back off.
                        If pms.Mytable900.Fields("ProductOrder").Value = 7 Then
                            compp = Rs_varprintunit.Fields("company").Value
                            If LTrim(RTrim(compp)) <> LTrim(RTrim(compp1)) Then
                                sk = Chr(27) + "!" + Chr(8) + Rs_varprintunit.Fields("company").Value + Chr(27) + "!" + Chr(0)
                                Print(1, TAB(5), sk)
                                acol = acol + 1
                            End If
                            compp1 = Rs_varprintunit.Fields("company").Value
                        End If

                        ' Order 9 prints the same kind of heading whenever the tax percentage
                        ' changes from the previous row.
                        If pms.Mytable900.Fields("ProductOrder").Value = 9 Then
                            Kj2 = Rs_varprintunit.Fields("taxper").Value
                            If LTrim(RTrim(Kj2)) <> LTrim(RTrim(Kj1)) Then
                                sk = Chr(27) + "!" + Chr(8) + Rs_varprintunit.Fields("taxper").Value + Chr(27) + "!" + Chr(0)
                                Print(1, TAB(5), sk)
                                acol = acol + 1
                            End If
                            Kj1 = Rs_varprintunit.Fields("taxper").Value
                        End If

                        ' Order 11 prints the same kind of heading whenever the product group
                        ' changes from the previous row.
                        If pms.Mytable900.Fields("ProductOrder").Value = 11 Then
                            GrpName = Rs_varprintunit.Fields("groupname").Value
                            If LTrim(RTrim(GrpName)) <> LTrim(RTrim(Kj3)) Then
                                sk = Chr(27) + "!" + Chr(8) + Rs_varprintunit.Fields("groupname").Value + Chr(27) + "!" + Chr(0)
                                Print(1, TAB(5), sk)
                                acol = acol + 1
                            End If
                            Kj3 = Rs_varprintunit.Fields("groupname").Value
                        End If

                        SnoText = RSet(LTrim(Str(Q1d + 1)), SnoSize)

                        ' Serial numbers restart at 1 for every invoice, because Q1d is reset per
                        ' invoice and raised once per finished item.
                        If pms.Mytable900.Fields("sno").Value = True Then
                            oi = oi + 1
                            mxprntcol(oi) = pms.Mytable900.Fields("snocol").Value
                            mxprntdat(oi) = LTrim(Str(Q1d + 1)) & "."
                        End If

                        pack1 = Rs_varprintunit.Fields("pack1").Value
                        pack2 = Rs_varprintunit.Fields("pack2").Value
                        noofcase = Rs_varprintunit.Fields("noofcase").Value
                        Batch = " "

                        ' With Multidiscount 0 the detail line's batchtoprint text is used when it
                        ' is not blank, else batchno. Otherwise the layout's batchtoprint flag
                        ' forces batchno, and without it batchtoprint2 is used when not blank,
                        ' else batchno.
                        If KbModCommonForAll.GetParameterDataTable("Multidiscount", False, 0) = 0 Then
                            If Len(Trim(Rs_varprintunit.Fields("batchtoprint").Value)) = 0 Then
                                Batch = Rs_varprintunit.Fields("batchno").Value
                            Else
                                Batch = Rs_varprintunit.Fields("batchtoprint").Value
                            End If
                        Else
                            If KbModCommonForAll.GetParameterDataTable("Multidiscount", False, 0) <> 0 Then
                                If pms.Mytable900.Fields("batchtoprint").Value = True Then
                                    Batch = Rs_varprintunit.Fields("batchno").Value
                                Else
                                    If Len(Trim(Rs_varprintunit.Fields("batchtoprint2").Value)) = 0 Then
                                        Batch = Rs_varprintunit.Fields("batchno").Value
                                    Else
                                        Batch = Rs_varprintunit.Fields("batchtoprint2").Value
                                    End If
                                End If
                            End If
                        End If

                        MRP_UNdiscounted = Rs_varprintunit.Fields("rate").Value
                        FLATRATE = 0
                        ' FLATRATE becomes 1 when the line has a non-zero flatrate and stays 0
                        ' otherwise; the discount column below uses it to choose between the
                        ' flat-rate text and the net-discount text.
                        If Rs_varprintunit.Fields("flatrate").Value <> 0 Then
                            FLATRATE = 1
                        End If
                        MRPtoPrint = Rs_varprintunit.Fields("mrp").Value
                        ' The manufacturer column is added whenever the layout asks for it, even
                        ' if Pk is still the single space it starts with.
                        If pms.Mytable900.Fields("mfg").Value = True Then
                            amfg = MfgBatchWise(Rs_varprintunit.Fields("pno1").Value, Rs_varprintunit.Fields("batchno").Value)
                            If Len(LTrim(RTrim(amfg))) > 0 Then
                                Pk = Module3.AlignLeft(Mid(LTrim(RTrim(amfg)), 1, MFg_Format_Index), MFg_Format_Index)
                            End If
                            oi = oi + 1
                            mxprntcol(oi) = pms.Mytable900.Fields("mfgcol").Value
                            mxprntdat(oi) = Pk
                        End If

                        pack1 = Rs_varprintunit.Fields("pack1").Value
                        pack2 = Rs_varprintunit.Fields("pack2").Value

                        ' Pack text: with both pack sizes 0 the whole subhead1 is used; with one
                        ' size the number is followed by five characters of subhead1; with both,
                        ' "10x2" is followed by three. pack1 10, pack2 2 and subhead1 "TABLETS"
                        ' give "10x2TAB", while pack1 10 alone gives "10TABLE".
                        If pack1 = 0 And pack2 = 0 Then
                            Pk3 = Mid(Pk1, 1)
                        Else
                            If pack2 = 0 Then
                                Pk3 = LTrim(RTrim(Str(pack1))) & Mid(Pk1, 1, 5)
                            Else
                                If pack1 = 0 Then
                                    Pk3 = LTrim(RTrim(Str(pack2))) & Mid(Pk1, 1, 5)
                                Else
                                    Pk3 = LTrim(RTrim(Str(pack1))) & "x" & LTrim(RTrim(Str(pack2))) & Mid(Pk1, 1, 3)
                                End If
                            End If
                        End If

                        ' The pack text is cut and padded to packprintsize, so long pack texts are
                        ' truncated rather than pushing the next column.
                        If pms.Mytable900.Fields("pack").Value = True Then
                            oi = oi + 1
                            mxprntcol(oi) = pms.Mytable900.Fields("packcol").Value
                            MPack_Format_Index = pms.Mytable900.Fields("packprintsize").Value
                            mxprntdat(oi) = Module3.AlignLeft(Mid(Pk3, 1, pms.Mytable900.Fields("packprintsize").Value), MPack_Format_Index)
                        End If

                        ' Invoice4444ProductAdd receives the recordset, both cell arrays and oi
                        ' with a key naming the column; PrintRow prints slots 1 to oi only, so a
                        ' cell it adds prints only when it also raises oi.
                        If pms.Mytable900.Fields("cases").Value = True Then
                            Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "CASES", noofcase)
                        End If

                        If pms.Mytable900.Fields("batch").Value = True Then
                            oi = oi + 1
                            mxprntcol(oi) = pms.Mytable900.Fields("batchcol").Value
                            MBatch_Format_Index = pms.Mytable900.Fields("batchprintsize").Value
                            mxprntdat(oi) = Module3.AlignLeft(Mid(Batch, 1, MBatch_Format_Index), MBatch_Format_Index)
                        End If

                        ' A non-empty scheme is printed in brackets: "10+1" becomes "[10+1]". A
                        ' blank scheme gives a single space, so the column still receives a cell.
                        If Rs_varprintunit.Fields("scheme").Value <> "" Then
                            Ky = "[" & LTrim(RTrim(Rs_varprintunit.Fields("scheme").Value)) & "]"
                        Else
                            Ky = " "
                        End If

                        If pms.Mytable900.Fields("leakage").Value = True Then
                            oi = oi + 1
                            mxprntcol(oi) = pms.Mytable900.Fields("leakagecol").Value
                            mxprntdat(oi) = Ky
                        End If

                        RecName = ""
                        If pms.Mytable901.RecordCount > 0 Then
                            RecName = pms.Mytable901.Fields("recordname").Value
                        End If

                        ' The expiry date comes from RG_ReturnExpDate and is printed only when it
                        ' converts with CDate.
                        ExpDate = RG_ReturnExpDate(Rs_varprintunit)

                        Expdate_NewFormat = Trim(pms.Mytable900.Fields("expdateformat").Value.ToString())

                        ' The stored pattern is converted to .NET format codes, where "mm" means
                        ' minutes, "MM" months, "yy" years and "dd" days; "mm/YY" becomes "MM/yy"
                        ' and prints a two-digit month and year.
                        Expdate_NewFormat = Replace(Expdate_NewFormat, "mm", "MM")
                        Expdate_NewFormat = Replace(Expdate_NewFormat, "YY", "yy")
                        Expdate_NewFormat = Replace(Expdate_NewFormat, "DD", "dd")

                        If pms.Mytable900.Fields("expdate").Value = True Then
                            exp = Format(CDate(ExpDate), Expdate_NewFormat)
                            oi = oi + 1
                            mxprntcol(oi) = pms.Mytable900.Fields("expdatecol").Value
                            mxprntdat(oi) = exp
                        End If

                        ' The manufacturing date from stock uses the same converted pattern as the
                        ' expiry date.
                        If pms.Mytable900.Fields("mfgdate").Value = True Then
                            mfg = Rs_varprintunit.Fields("mfgdate").Value
                            mfg1 = Format(CDate(mfg), Expdate_NewFormat)
                            oi = oi + 1
                            mxprntcol(oi) = pms.Mytable900.Fields("mfgdatecol").Value
                            mxprntdat(oi) = mfg1
                        End If

                        If pms.Mytable900.Fields("mrp").Value = True Then
                            Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "MRP", MRPtoPrint)
                        End If

                        Format_QtyName = ""
                        If Not pms.Mytable901.EOF Then Format_QtyName = pms.Mytable901.Fields("QtyFormat").Value

                        ' One helper call serves both the quantity and the free-quantity settings;
                        ' it receives no value and reads the row itself.
                        If pms.Mytable900.Fields("Qty").Value = True Or pms.Mytable900.Fields("Free").Value = True Then
                            Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "QTY", "")
                        End If

                        ' With Multidiscount on, two cells are printed, discount1 at
                        ' discountratecol and discount2 at tradediscountcol, each right-aligned to
                        ' 5 characters, so 12.5 prints as "12.50".
                        If pms.Mytable900.Fields("discountrate").Value = True Then
                            If KbModCommonForAll.GetParameterDataTable("Multidiscount", False, 0) <> 0 Then
                                Ad = RSet(Format(Rs_varprintunit.Fields("discount1").Value, "#####0.00"), bonusd)
                                oi = oi + 1
                                mxprntcol(oi) = pms.Mytable900.Fields("discountratecol").Value
                                mxprntdat(oi) = Ad
                                Ad = RSet(Format(Rs_varprintunit.Fields("discount2").Value, "#####0.00"), bonusd)
                                oi = oi + 1
                                mxprntcol(oi) = pms.Mytable900.Fields("tradediscountcol").Value
                                mxprntdat(oi) = Ad
                            Else
                                ' Without disalprint, a non-zero percentage is printed as "##0.00"
                                ' in 6 characters. A zero percentage shows the flatrateprint text
                                ' for flat-rate lines when flat rates are enabled, otherwise the
                                ' netdiscvalue text, and the formatted zero when the chosen text
                                ' is blank.
                                If pms.Mytable900.Fields("disalprint").Value = False Then
                                    If Rs_varprintunit.Fields("discountper").Value <> 0 Then
                                        DissPrint = RSet(Format(Rs_varprintunit.Fields("discountper").Value, "##0.00"), maxd)
                                    Else
                                        If pms.Mytable900.Fields("flatrate").Value = True Then
                                            If FLATRATE = 1 Then
                                                If Len(LTrim(RTrim(pms.Mytable900.Fields("flatrateprint").Value))) > 0 Then
                                                    DissPrint = RSet(pms.Mytable900.Fields("flatrateprint").Value, maxd)
                                                Else
                                                    DissPrint = RSet(Format(Rs_varprintunit.Fields("discountper").Value, "##0.00"), maxd)
                                                End If
                                            ElseIf FLATRATE = 2 Then
                                                If Len(LTrim(RTrim(pms.Mytable900.Fields("netdiscvalue").Value))) > 0 Then
                                                    DissPrint = RSet(pms.Mytable900.Fields("netdiscvalue").Value, maxd)
                                                Else
                                                    DissPrint = RSet(Format(Rs_varprintunit.Fields("discountper").Value, "##0.00"), maxd)
                                                End If
                                            Else
                                                If Len(LTrim(RTrim(pms.Mytable900.Fields("netdiscvalue").Value))) > 0 Then
                                                    DissPrint = RSet(pms.Mytable900.Fields("netdiscvalue").Value, maxd)
                                                Else
                                                    DissPrint = RSet(Format(Rs_varprintunit.Fields("discountper").Value, "##0.00"), maxd)
                                                End If
                                            End If
                                        Else
                                            If Not IsDBNull(pms.Mytable900.Fields("netdiscvalue").Value) Then
                                                If Len(LTrim(RTrim(pms.Mytable900.Fields("netdiscvalue").Value))) > 0 Then
                                                    DissPrint = RSet(pms.Mytable900.Fields("netdiscvalue").Value, maxd)
                                                Else
                                                    DissPrint = RSet(Format(Rs_varprintunit.Fields("discountper").Value, "##0.00"), maxd)
                                                End If
                                            End If
                                        End If
                                    End If
                                Else
                                    ' With disalprint on, a discount is printed with a minus sign
                                    ' and a surcharge with a plus sign: 5 prints as " -5.00" and
                                    ' -2.5 as " +2.50". A zero percentage uses the same fallback
                                    ' texts, and the product's flat flag also selects the
                                    ' flat-rate text.
                                    If Rs_varprintunit.Fields("discountper").Value > 0 Then
                                        DissPrint = RSet(Format(Rs_varprintunit.Fields("discountper").Value, "-#0.00"), maxd)
                                    ElseIf Rs_varprintunit.Fields("discountper").Value < 0 Then
                                        DissPrint = RSet(Format(Rs_varprintunit.Fields("discountper").Value * -1, "+#0.00"), maxd)
                                    Else
                                        If pms.Mytable900.Fields("flatrate").Value = True Then
                                            If FLATRATE = 1 Then
                                                If Len(LTrim(RTrim(pms.Mytable900.Fields("flatrateprint").Value))) > 0 Then
                                                    DissPrint = RSet(pms.Mytable900.Fields("flatrateprint").Value, maxd)
                                                Else
                                                    DissPrint = RSet(Format(Rs_varprintunit.Fields("discountper").Value, "##0.00"), maxd)
                                                End If
                                            ElseIf FLATRATE = 2 Then
                                                If Len(LTrim(RTrim(pms.Mytable900.Fields("netdiscvalue").Value))) > 0 Then
                                                    DissPrint = RSet(pms.Mytable900.Fields("netdiscvalue").Value, maxd)
                                                Else
                                                    DissPrint = RSet(Format(Rs_varprintunit.Fields("discountper").Value, "##0.00"), maxd)
                                                End If
                                            Else
                                                If myflat = True Then
                                                    If Len(LTrim(RTrim(pms.Mytable900.Fields("flatrateprint").Value))) > 0 Then
                                                        DissPrint = RSet(pms.Mytable900.Fields("flatrateprint").Value, maxd)
                                                    Else
                                                        DissPrint = RSet(Format(Rs_varprintunit.Fields("discountper").Value, "##0.00"), maxd)
                                                    End If
                                                Else
                                                    If Len(LTrim(RTrim(pms.Mytable900.Fields("netdiscvalue").Value))) > 0 Then
                                                        DissPrint = RSet(pms.Mytable900.Fields("netdiscvalue").Value, maxd)
                                                    Else
                                                        DissPrint = RSet(Format(Rs_varprintunit.Fields("discountper").Value, "##0.00"), maxd)
                                                    End If
                                                End If
                                            End If
                                        Else
                                            If Len(LTrim(RTrim(pms.Mytable900.Fields("netdiscvalue").Value))) > 0 Then
                                                DissPrint = RSet(pms.Mytable900.Fields("netdiscvalue").Value, maxd)
                                            Else
                                                DissPrint = RSet(Format(Rs_varprintunit.Fields("discountper").Value, "##0.00"), maxd)
                                            End If
                                        End If
                                    End If
                                End If
                                ' A single discount cell is added in every non-Multidiscount case,
                                ' whichever text DissPrint ended up holding.
                                oi = oi + 1
                                mxprntcol(oi) = pms.Mytable900.Fields("discountratecol").Value
                                mxprntdat(oi) = DissPrint
                            End If
                        End If

                        ' The printed tax label is the taxplan print name for this tax name when
                        ' the row has one, otherwise the trimmed tax percentage itself.
                        Invoicetax = LTrim(RTrim(Rs_varprintunit.Fields("taxper").Value))

                        If ds.State = 1 Then ds.Close()
                        ds.Open("select printname from taxplan where taxname='" & Replace(Invoicetax, "'", "''") & "'", pms.G_Con)

                        If Not IsDBNull(ds.Fields("printname").Value) Then
                            punam = LTrim(RTrim(ds.Fields("printname").Value))
                        Else
                            punam = LTrim(RTrim(Rs_varprintunit.Fields("taxper").Value))
                        End If

                        ' ItemAlignSize fits the tax label to taxprintsize using the layout's
                        ' taxalign setting.
                        If pms.Mytable900.Fields("taxrate").Value = True Then
                            oi = oi + 1
                            mxprntcol(oi) = pms.Mytable900.Fields("taxratecol").Value
                            mxprntdat(oi) = ItemAlignSize(punam, pms.Mytable900.Fields("taxprintsize").Value, pms.Mytable900.Fields("taxalign").Value)
                        End If

                        If pms.Mytable900.Fields("traderate").Value = True Then
                            Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "traderate", "")
                        End If

                        If pms.Mytable900.Fields("salerate").Value = True Then
                            Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "salerate", "")
                        End If

                        ' NetAmountStyle chooses the net column: 2 gives amount + tax, 5 amount +
                        ' tax - discount, 6 netrate times quantity, and 1 or any other value
                        ' NetAmount. Amount 100, tax 12 and discount 5 under style 5 give 107.00.
                        i12 = 0
                        If Not pms.Mytable901.EOF Then i12 = pms.Mytable901.Fields("NetAmountStyle").Value
                        totamt12 = 0

                        If pms.Mytable900.Fields("netsaleamount").Value = True Then
                            totamt = " "
                            If i12 = 1 Then
                                totamt12 = Rs_varprintunit.Fields("NetAmount").Value
                            ElseIf i12 = 2 Then
                                totamt12 = Rs_varprintunit.Fields("Amount").Value + Rs_varprintunit.Fields("tax").Value
                            ElseIf i12 = 5 Then
                                totamt12 = Rs_varprintunit.Fields("Amount").Value + Rs_varprintunit.Fields("tax").Value - Rs_varprintunit.Fields("discount").Value
                            ElseIf i12 = 6 Then
                                totamt12 = Rs_varprintunit.Fields("netrate").Value * Rs_varprintunit.Fields("quantity").Value
                            Else
                                totamt12 = Rs_varprintunit.Fields("NetAmount").Value
                            End If

                            totamt = RSet(Format(totamt12, "########0.00"), net)
                            oi = oi + 1
                            mxprntcol(oi) = pms.Mytable900.Fields("netsaleamountcol").Value
                            mxprntdat(oi) = totamt
                        End If

                        ' The net value is rounded to two decimals before it is added. totamt12
                        ' was set to 0 before the column test, so with the net column off the
                        ' invoice net total stays 0.
                        TOT_net = TOT_net + Format(totamt12, "########0.00")

                        ' The gross amount column shows the line's amount right-aligned to 9
                        ' characters, whether or not the net column is printed.
                        totamt = RSet(Format(Rs_varprintunit.Fields("amount").Value, "########0.00"), net)

                        If pms.Mytable900.Fields("amountrate").Value = True Then
                            oi = oi + 1
                            mxprntcol(oi) = pms.Mytable900.Fields("amountratecol").Value
                            mxprntdat(oi) = totamt
                        End If

                        TOT_gross = TOT_gross + Rs_varprintunit.Fields("amount").Value

                        If pms.Mytable900.Fields("SHORT").Value = True Then
                            Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "short", "")
                        End If

                        If pms.Mytable900.Fields("DISCOUNTAMOUNT").Value = True Then
                            Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "DISCOUNTAMOUNT", "")
                        End If

                        If pms.Mytable900.Fields("packinv").Value = True Then
                            oi = oi + 1
                            mxprntcol(oi) = pms.Mytable900.Fields("packinvcol").Value
                            mxprntdat(oi) = LTrim(RTrim(Rs_varprintunit.Fields("packno").Value))
                        End If

                        If pms.Mytable900.Fields("packqty").Value = True Then
                            Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "PACKQTY", "")
                        End If

                        'taxamount
                        If pms.Mytable900.Fields("taxamount").Value = True Then
                            Rowtax = RSet(Format(Rs_varprintunit.Fields("tax").Value, "####0.00"), amtcr)
                            oi = oi + 1
                            mxprntcol(oi) = pms.Mytable900.Fields("taxamountcol").Value
                            mxprntdat(oi) = Rowtax
                        End If

                        If pms.Mytable900.Fields("batchtoprint").Value = True Then
                            Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "BATCHTOPRINT", "")
                        End If

                        ' productcodeStyle 1 or less prints the numeric pno1, trimmed of the space
                        ' Str adds, and 2 prints the pno text; no extended layout row leaves the
                        ' style at 1.
                        Index_ProductCode = 1
                        If Not pms.Mytable901.EOF Then Index_ProductCode = pms.Mytable901.Fields("productcodeStyle").Value

                        If Index_ProductCode <= 1 Then
                            ProductCodePrint = LTrim(RTrim(Str(Rs_varprintunit.Fields("pno1").Value)))
                        ElseIf Index_ProductCode = 2 Then
                            ProductCodePrint = PnoCode
                        End If

                        If pms.Mytable900.Fields("productcode").Value = True Then
                            oi = oi + 1
                            mxprntcol(oi) = pms.Mytable900.Fields("ProductCodecol").Value
                            mxprntdat(oi) = ItemAlignSize(ProductCodePrint, pms.Mytable900.Fields("ProductCodeprintsize").Value, pms.Mytable900.Fields("ProductCodealign").Value)
                        End If

                        If pms.Mytable900.Fields("DiscountRs").Value = True Then
                            Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "DiscountRs", "")
                        End If

                        If pms.Mytable900.Fields("netsalerate").Value = True Then
                            Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "NETSALERATE", "")
                        End If

                        ' Every column from here to the end of this block needs the extended
                        ' layout whose recordname matches the main layout; with no match, none of
                        ' them is printed.
                        If pms.Mytable901.RecordCount > 0 Then
                            Compstr = ""
                            Compstr = UCase(LTrim(RTrim(pms.Mytable901.Fields("recordname").Value)))
                            If UCase(LTrim(RTrim(pms.Mytable900.Fields("recordname").Value))) = Compstr Then

                                If pms.Mytable901.Fields("DiscountRsqty").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "DiscountRsqty", "")
                                End If

                                If pms.Mytable901.Fields("totqty").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "totqty", "")
                                End If

                                BDT = 0

                                ' MrpTotalSTYLE 2 hands the MRP total to the helper. Any other
                                ' style computes it with TaxCalOnAmtProduct from rate, MRP,
                                ' quantities, discount and tax, and prints it right-aligned to 8
                                ' characters at MrpTotalcol.
                                If pms.Mytable901.Fields("MrpTotalSTYLE").Value = 2 Then
                                    If pms.Mytable901.Fields("mrptotal").Value = True Then
                                        Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "mrptotal", "")
                                    End If
                                Else
                                    If pms.Mytable901.Fields("MrpTotalwithFree").Value = False Then
                                        BDT = TaxCalOnAmtProduct(Rs_varprintunit.Fields("rate").Value, Rs_varprintunit.Fields("mrp").Value, Rs_varprintunit.Fields("quantity").Value, Rs_varprintunit.Fields("freequantity").Value, Rs_varprintunit.Fields("discountper").Value, Rs_varprintunit.Fields("taxper").Value)
                                    Else
                                        BDT = TaxCalOnAmtProduct(Rs_varprintunit.Fields("rate").Value, Rs_varprintunit.Fields("mrp").Value, Rs_varprintunit.Fields("quantity").Value, Rs_varprintunit.Fields("freequantity").Value, Rs_varprintunit.Fields("discountper").Value, Rs_varprintunit.Fields("taxper").Value)
                                    End If

                                    If pms.Mytable901.Fields("MrpTotal").Value = True Then
                                        ERate = " "
                                        oi = oi + 1
                                        mxprntcol(oi) = pms.Mytable901.Fields("MrpTotalcol").Value
                                        ERate = RSet(Format(BDT, "#####0.00"), mxprnth)
                                        mxprntdat(oi) = ERate
                                    End If
                                End If

                                If pms.Mytable901.Fields("excise").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "excise", "")
                                End If

                                If pms.Mytable901.Fields("tradedisamt").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "TradeDisAmt", "")
                                End If

                                If pms.Mytable901.Fields("disfornet").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "DisForNet", "")
                                End If

                                If pms.Mytable901.Fields("freeamt").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "FreeAmt", "")
                                End If

                                If pms.Mytable901.Fields("instrate").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "InstRate", "")
                                End If

                                If pms.Mytable901.Fields("trateamount").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "TRateAmount", "")
                                End If

                                If pms.Mytable901.Fields("rplqty").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "RplQty", "")
                                End If
                                'GodownName
                                If pms.Mytable901.Fields("Godown").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "Godown", "")
                                End If
                                'RACK
                                If pms.Mytable901.Fields("RACK").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "RACK", "")
                                End If

                                If pms.Mytable901.Fields("Weight").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "Weight", "")
                                End If
                                If pms.Mytable901.Fields("ProdComp").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "ProdComp", "")
                                End If

                                If pms.Mytable901.Fields("MarginAmt").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "MarginAmt", "")
                                End If

                                If pms.Mytable901.Fields("dispertot").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "mdissum", "")
                                End If

                                If pms.Mytable901.Fields("Composition").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "Prdcomposition", "")
                                End If

                                If pms.Mytable901.Fields("TotMarginAmt").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "TotalMarginAmt", "")
                                End If

                                If pms.Mytable901.Fields("exptoprint").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "exptoprint", "")
                                End If

                                If pms.Mytable901.Fields("Prodgroup").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "GROUPNAME", "")
                                End If

                                If pms.Mytable901.Fields("SALESMAN").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "SALESMAN", "")
                                End If

                                If pms.Mytable901.Fields("UnitName").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "UNITNAME", "")
                                End If

                                If pms.Mytable901.Fields("PieceQty").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "PIECEQTY", "")
                                End If

                                If pms.Mytable901.Fields("SGST_TAXPER").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "SGST_TAXPER", "")
                                End If

                                If pms.Mytable901.Fields("IGST_TAXPER").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "IGST_TAXPER", "")
                                End If

                                If pms.Mytable901.Fields("CGST_TAXPER").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "CGST_TAXPER", "")
                                End If

                                If pms.Mytable901.Fields("TAXABLE_AMT").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "TAXABLE_AMT", "")
                                End If

                                If pms.Mytable901.Fields("PRODUCT_HSN").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "PRODUCT_HSN", "")
                                End If

                                If pms.Mytable901.Fields("SGST_TAX").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "SGST_TAX", "")
                                End If

                                If pms.Mytable901.Fields("IGST_TAX").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "IGST_TAX", "")
                                End If

                                If pms.Mytable901.Fields("CGST_TAX").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "CGST_TAX", "")
                                End If

                                If pms.Mytable901.Fields("CESS_TAXPER").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "CESS_TAXPER", "")
                                End If
                                If pms.Mytable901.Fields("CESS_TAX").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "CESS_TAX", "")
                                End If

                                If pms.Mytable901.Fields("SPECIFICCESS_PER").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "SPECIFICCESS_PER", "")
                                End If
                                If pms.Mytable901.Fields("SPECIFICCESS_TAX").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "SPECIFICCESS_TAX", "")
                                End If
                                If pms.Mytable901.Fields("DIS3_PER").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "DIS3_PER", "")
                                End If
                                If pms.Mytable901.Fields("DIS4_PER").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "DIS4_PER", "")
                                End If
                                If pms.Mytable901.Fields("DIS3_AMT").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "DIS3_AMT", "")
                                End If
                                If pms.Mytable901.Fields("DIS4_AMT").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "DIS4_AMT", "")
                                End If

                                If pms.Mytable901.Fields("CaseRate").Value = True Then
                                    Call Invoice4444ProductAdd(Rs_varprintunit, mxprntcol, mxprntdat, oi, "CASERATE", "")
                                End If

                            End If
                        End If

                        ' pagetotal 1 adds the amount, 2 the net amount and 3 the amount less
                        ' discount; any other value leaves the page total unchanged.
                        If pms.Mytable900.Fields("pagetotal").Value = 1 Then
                            PageTotal = PageTotal + Rs_varprintunit.Fields("amount").Value
                        ElseIf pms.Mytable900.Fields("pagetotal").Value = 2 Then
                            PageTotal = PageTotal + Rs_varprintunit.Fields("NetAmount").Value
                        ElseIf pms.Mytable900.Fields("pagetotal").Value = 3 Then
                            PageTotal = PageTotal + (Rs_varprintunit.Fields("amount").Value - Rs_varprintunit.Fields("discount").Value)
                        End If

PrintRow:
                        ' Orders the cells by start column, moving each text along with its
                        ' column: columns 40, 5, 20 become 5, 20, 40. Continuation memo lines also
                        ' arrive here, with only the product cell.
                        For ncnt = 1 To oi
                            For mrw = 1 To ncnt - 1
                                If mxprntcol(ncnt) < mxprntcol(mrw) Then
                                    SwapCol = mxprntcol(ncnt)
                                    mxprntcol(ncnt) = mxprntcol(mrw)
                                    mxprntcol(mrw) = SwapCol

                                    tempret = mxprntdat(ncnt)
                                    mxprntdat(ncnt) = mxprntdat(mrw)
                                    mxprntdat(mrw) = tempret
                                End If
                            Next
                        Next

                        Sk_ModGlobalForDAO.PrintStyle("")

                        ' Walks the header positions and prints the first cell whose column equals
                        ' each one, so a cell at a column absent from Pm is never printed. With
                        ' hline on, each cell is preceded by "|".
                        For ncnt = 1 To Pmax
                            For hlcd = 1 To oi
                                If Pm(ncnt) = mxprntcol(hlcd) Then
                                    If pms.Mytable900.Fields("hline").Value = False Then
                                        Print(1, TAB(Pm(ncnt)), mxprntdat(hlcd))
                                    Else
                                        Print(1, TAB(Pm(ncnt)), "|" & mxprntdat(hlcd))
                                    End If
                                    ' Records where the last printed cell ends, plus one: a cell
                                    ' at column 45 with text "  120.00" gives 54, where the
                                    ' closing bar goes.
                                    maxbonusqty = Pm(ncnt) + Len(mxprntdat(hlcd)) + 1
                                    Exit For
                                End If
                            Next
                        Next

                        If pms.Mytable900.Fields("hline").Value = False Then
                            'nothing
                        Else
                            Print(1, TAB(maxbonusqty), "|")
                        End If

                        ' With page2 on, the same cells are printed again shifted right by
                        ' page2pos, placing a second copy of the row beside the first.
                        If pms.Mytable900.Fields("page2").Value = True Then
                            OtherPagePosition = pms.Mytable900.Fields("page2pos").Value

                            For ncnt = 1 To Pmax
                                For hlcd = 1 To oi
                                    If Pm(ncnt) = mxprntcol(hlcd) Then
                                        If pms.Mytable900.Fields("hline").Value = False Then
                                            Print(1, TAB(OtherPagePosition + Pm(ncnt)), mxprntdat(hlcd))
                                        Else
                                            Print(1, TAB(OtherPagePosition + Pm(ncnt)), "|" & mxprntdat(hlcd))
                                        End If
                                        maxbonusqty = Pm(OtherPagePosition + ncnt) + Len(mxprntdat(hlcd)) + 1
                                        Exit For
                                    End If
                                Next
                            Next

                            If pms.Mytable900.Fields("hline").Value = False Then
                                'nothing
                            Else
                                Print(1, TAB(maxbonusqty), "|")
                            End If
                        End If
                        ' One line is counted for the row, and each memo continuation line adds
                        ' its own.
                        acol = acol + 1

                        ' Memo lines left to print send control back to NextMemoLine before the
                        ' item is finished, so the serial counter and rate notes come only after
                        ' the last memo line.
                        If j1 < NLines Then
                            GoTo NextMemoLine
                        End If

                        Q1d = Q1d + 1
                        ' Rows with an original rate above 0 get an extra "Actual Rate =" line at
                        ' actualratecol, with the scheme in brackets when actualratescheme is 1
                        ' and without it when 2; other values print nothing.
                        If Rs_varprintunit.Fields("orgrate").Value > 0 Then
                            actratecol = pms.Mytable900.Fields("actualratecol").Value

                            If pms.Mytable900.Fields("actualratescheme").Value = 1 Then
                                Print(1, TAB(actratecol), "Actual Rate =" + pms.DecimalUpto24Num(Str(Rs_varprintunit.Fields("orgrate").Value)) + " [Scheme=" + LTrim(RTrim(Rs_varprintunit.Fields("scheme").Value)) + "]")
                                acol = acol + 1
                            ElseIf pms.Mytable900.Fields("actualratescheme").Value = 2 Then
                                Print(1, TAB(actratecol), "Actual Rate =" + pms.DecimalUpto24Num(Str(Rs_varprintunit.Fields("orgrate").Value)))
                                acol = acol + 1
                            End If
                        End If

                        ' Sends ESC ! 0 and ESC - 0 after every row so that a print mode or
                        ' underline set by the row does not carry into the next one.
                        Print(1, Chr(27) & "!" & Chr(0) & Chr(27) & "-0")

                        ' A dashed line of prodlinesize characters follows every vlinesize-th
                        ' item: with vlinesize 5, after items 5, 10, 15 and so on.
                        If pms.Mytable900.Fields("vline").Value = True Then
                            If (Q1d Mod pms.Mytable900.Fields("vlinesize").Value) = 0 Then
                                Print(1, TAB(1), New String("-"c, CInt(Val(pms.Mytable900.Fields("prodlinesize").Value))))
                                acol = acol + 1
                            End If
                        End If
                        ' Advancing before the page checks lets EOF show whether rows remain,
                        ' which decides between a continuation page and the footer.
                        Rs_varprintunit.MoveNext()

                        ' pagewithoutheader 0 breaks when acol + footersize + 1 is a multiple of
                        ' the page length: with pagelength 66 and footersize 15 that happens at
                        ' acol 50. The continuation marker is printed and control goes to PageEnd.
                        If pms.Mytable900.Fields("pagewithoutheader").Value = 0 Then
                            If ((acol + pms.Mytable900.Fields("footersize").Value + 1) Mod PLength = 0 And PLength > 0) Then
                                Print(1, TAB(pbreakpos), "Pg: " & PageNo & " Cont.. on Pg: " & PageNo + 1)
                                GoTo PageEnd
                            End If
                        Else
                            ' Other modes compare exactly. When acol + footersize + 1 equals
                            ' pagelength, only the footer still fits.
                            If PLength > 0 Then
                                If acol + pms.Mytable900.Fields("footersize").Value + 1 = PLength Then
                                    ' IntimationPrintName "1" ends the page at this point with
                                    ' prepare 0, so PageEnd calls no page-break routine.
                                    If LTrim(RTrim(pms.Mytable900.Fields("IntimationPrintName").Value.ToString)) = "1" Then
                                        prepare = 0
                                        GoTo PageEnd
                                    End If
                                    ' acol + 2 = pagelength leaves two lines: the continuation
                                    ' marker and a blank line fill them before PageEnd.
                                    If (acol + 2) = PLength Then
                                        Print(1, TAB(pbreakpos), "Pg: " & PageNo & " Cont.. on Pg: " & PageNo + 1)
                                        acol = acol + 1
                                        Print(1, TAB(pbreakpos), "  ")
                                        acol = acol + 1
                                        GoTo PageEnd
                                    End If
                                    ' At the last row with the footer fitting exactly, prepare 0
                                    ' sends control to PageEnd, where the footer is printed.
                                    If Rs_varprintunit.EOF Then
                                        prepare = 0
                                        GoTo PageEnd
                                    End If
                                Else
                                    ' Two lines left before the page end: the marker and a blank
                                    ' are printed and prepare is set to 1, so PageEnd runs the
                                    ' page-break routine for this mode.
                                    If (acol + 2) = PLength Then
                                        Print(1, TAB(pbreakpos), "Pg: " & PageNo & " Cont.. on Pg: " & PageNo + 1)
                                        acol = acol + 1
                                        Print(1, TAB(pbreakpos), "  ")
                                        acol = acol + 1
                                        prepare = 1
                                        GoTo PageEnd
                                    End If
                                    ' After the last row, a footer that still fits is printed on
                                    ' this page. Otherwise the page is padded to two lines before
                                    ' the end, the marker and a blank close it, and prepare 1
                                    ' moves the footer onto the next page.
                                    If Rs_varprintunit.EOF Then
                                        If acol + pms.Mytable900.Fields("footersize").Value <= PLength Then
                                            prepare = 0
                                            GoTo PageEnd
                                        End If
                                        ' With pagelength 66 and acol 55, this pads 9 blank lines
                                        ' to reach 64, and the marker and blank bring the page to
                                        ' 66.
                                        For im = 1 To PLength - (acol + 2)
                                            Print(1, TAB(1), " ")
                                            acol = acol + 1
                                        Next
                                        Print(1, TAB(pbreakpos), "Pg: " & PageNo & " Cont.. on Pg: " & PageNo + 1)
                                        acol = acol + 1
                                        Print(1, TAB(pbreakpos), "  ")
                                        acol = acol + 1
                                        prepare = 1
                                        GoTo PageEnd
                                    End If
                                End If
                            End If
                        End If
                        ' prodlinespace blank lines follow each item; they are counted before
                        ' printing, which is why the same page-break tests are repeated below.
                        If pms.Mytable900.Fields("prodlinespace").Value > 0 Then
                            acol = acol + pms.Mytable900.Fields("prodlinespace").Value
                            For od = 1 To pms.Mytable900.Fields("prodlinespace").Value
                                Print(1, TAB(1))
                            Next
                        End If

                        ' Repeats the page-end tests after the added spacing, since the spacing
                        ' alone can reach the break point.
                        If pms.Mytable900.Fields("pagewithoutheader").Value = 0 Then
                            If ((acol + pms.Mytable900.Fields("footersize").Value + 1) Mod PLength = 0 And PLength > 0) Then
                                Print(1, TAB(pbreakpos), "Pg: " & PageNo & " Cont.. on Pg: " & PageNo + 1)
                                GoTo PageEnd
                            End If
                        Else
                            If PLength > 0 Then
                                If acol + pms.Mytable900.Fields("footersize").Value + 1 = PLength Then
                                    If (acol + 2) = PLength Then
                                        Print(1, TAB(pbreakpos), "Pg: " & PageNo & " Cont.. on Pg: " & PageNo + 1)
                                        acol = acol + 1
                                        Print(1, TAB(pbreakpos), "  ")
                                        acol = acol + 1
                                        GoTo PageEnd
                                    End If
                                    If Rs_varprintunit.EOF Then
                                        prepare = 0
                                        GoTo PageEnd
                                    End If
                                Else
                                    If (acol + 2) = PLength Then
                                        Print(1, TAB(pbreakpos), "Pg: " & PageNo & " Cont.. on Pg: " & PageNo + 1)
                                        acol = acol + 1
                                        Print(1, TAB(pbreakpos), "  ")
                                        acol = acol + 1
                                        prepare = 1
                                        GoTo PageEnd
                                    End If
                                    If Rs_varprintunit.EOF Then
                                        If acol + pms.Mytable900.Fields("footersize").Value <= PLength Then
                                            prepare = 0
                                            GoTo PageEnd
                                        End If
                                        For im = 1 To PLength - (acol + 2)
                                            Print(1, TAB(1), " ")
                                            acol = acol + 1
                                        Next
                                        Print(1, TAB(pbreakpos), "Pg: " & PageNo & " Cont.. on Pg: " & PageNo + 1)
                                        acol = acol + 1
                                        Print(1, TAB(pbreakpos), "  ")
                                        acol = acol + 1
                                        prepare = 1
                                        GoTo PageEnd
                                    End If
                                End If
                            End If
                        End If
                        If Rs_varprintunit.EOF Then Exit Do
                    Loop
                End If

                ' With the product header off no rows were printed; walking to the end makes the
                ' later EOF tests treat the invoice as complete.
                If NoProductHeader Then
                    Do While Not Rs_varprintunit.EOF
                        Rs_varprintunit.MoveNext()
                    Loop
                End If

                ' pageend 0 prints the credit details, then pads with blank or ruled lines down to
                ' the footer start, before the totals line.
                If pms.Mytable900.Fields("pageend").Value = 0 Then
                    If pms.Mytable900.Fields("e&oe").Value = False Then
                        ' A layout named after this one with "_return" appended selects the custom
                        ' credit-detail routine; without such a layout the standard routine is
                        ' used.
                        rectp = LTrim(RTrim(pms.Mytable900.Fields("recordname").Value)) & "_return"

                        If RStemp.State = 1 Then RStemp.Close()
                        RStemp.Open("select recordname from distributionparameter where ucase(recordname) ='" & Replace(rectp, "'", "''") & "'", pms.G_Con, CursorTypeEnum.adOpenStatic)

                        If RStemp.RecordCount > 0 Then
                            CreditLines = CreditDetailPrint4444Custom(mtd.Fields("invno").Value, PageNo, mtd.Fields("pcode").Value, mtd.Fields("invdate").Value, acol, rectp, mtd, cal_wise)
                        Else
                            CreditLines = CreditDetailPrint4444(mtd.Fields("invno").Value, PageNo, mtd.Fields("pcode").Value, mtd.Fields("invdate").Value, acol, cal_wise)
                        End If
                        ' The credit routine receives the current line count and returns the new
                        ' running count, which replaces acol rather than adding to it.
                        acol = CreditLines
                    End If

                    ' Pads to just above the footer: pagelength 66, footersize 15 and acol 40 give
                    ' 66 - (40 + 16) = 10 lines.
                    For eio = 1 To pms.Mytable900.Fields("pagelength").Value - (acol + pms.Mytable900.Fields("footersize").Value + 1)
                        Sk_ModGlobalForDAO.PrintStyle("")
                        If pms.Mytable900.Fields("hline").Value = False Then
                            Print(1, " ")
                        Else
                            ' With hline style 1 each padding line draws "|" at every column that
                            ' the last printed row filled, keeping the vertical rules running down
                            ' to the footer.
                            If pms.Mytable900.Fields("hlinestyle").Value = 1 Then
                                For ncnt = 1 To Pmax
                                    For hlcd = 1 To oi
                                        If Pm(ncnt) = mxprntcol(hlcd) Then
                                            Print(1, TAB(Pm(ncnt)), "|")
                                            maxbonusqty = Pm(ncnt) + Len(mxprntdat(hlcd)) + 1
                                            Exit For
                                        End If
                                    Next
                                Next
                            End If
                        End If
                        If pms.Mytable900.Fields("hline").Value = False Then
                            'Do Nothing
                        Else
                            If pms.Mytable900.Fields("hlinestyle").Value = 1 Then
                                Print(1, TAB(maxbonusqty), "|")
                            End If
                        End If
                        ' The side-by-side copy gets the same padding lines, offset by page2pos.
                        If pms.Mytable900.Fields("page2").Value = True Then
                            OtherPagePosition = pms.Mytable900.Fields("page2pos").Value
                            If pms.Mytable900.Fields("hline").Value = False Then
                                Print(1, " ")
                            Else
                                If pms.Mytable900.Fields("hlinestyle").Value = 1 Then
                                    For ncnt = 1 To Pmax
                                        For hlcd = 1 To oi
                                            If Pm(ncnt) = mxprntcol(hlcd) Then
                                                Print(1, TAB(OtherPagePosition + Pm(ncnt)), "|")
                                                maxbonusqty = Pm(ncnt) + Len(mxprntdat(hlcd)) + 1
                                                Exit For
                                            End If
                                        Next
                                    Next
                                End If
                            End If
                            If pms.Mytable900.Fields("hline").Value = False Then
                                'Do Nothing
                            Else
                                If pms.Mytable900.Fields("hlinestyle").Value = 1 Then
                                    Print(1, TAB(maxbonusqty), "|")
                                End If
                            End If
                        End If
                        acol = acol + 1

                        Print(1, Chr(27) & "!" & Chr(0) & Chr(27) & "-0")
                    Next

                    ' Sends the DC2 control character (Chr(18)) after the padding.
                    Print(1, TAB(1), Chr(18))
                End If

                ' The totals line is built as column and text pairs in holdr/holdrdata from index
                ' 1, then sorted by column and printed on one line.
                privmarkcolno = 0

                ' The private-mark label is printed followed by the invoice's trimmed privatemark
                ' text.
                If pms.Mytable900.Fields("privatemark").Value = True Then
                    If Len(LTrim(RTrim(pms.Mytable900.Fields("privatemarkprint").Value))) > 0 Then
                        privmarkcolno = privmarkcolno + 1
                        holdr(privmarkcolno) = pms.Mytable900.Fields("privatemarkcol").Value
                        holdrdata(privmarkcolno) = pms.Mytable900.Fields("privatemarkprint").Value + LTrim(RTrim(mtd.Fields("privatemark").Value.ToString))
                    End If
                End If

                ' Any non-null noofitemprint label adds the master row's noitem count after a
                ' space.
                If Not IsDBNull(pms.Mytable900.Fields("noofitemprint").Value) Then
                    privmarkcolno = privmarkcolno + 1
                    holdr(privmarkcolno) = pms.Mytable900.Fields("noofitemcol").Value
                    holdrdata(privmarkcolno) = pms.Mytable900.Fields("noofitemprint").Value + " " + LTrim(Str(mtd.Fields("noitem").Value))
                End If

                If pms.Mytable900.Fields("totalcases").Value = True Then
                    Ad = RSet(Str(GQty2), bonusd)
                    privmarkcolno = privmarkcolno + 1
                    holdr(privmarkcolno) = pms.Mytable900.Fields("casescol").Value
                    holdrdata(privmarkcolno) = Ad
                End If

                ' qtyalign "L" left-aligns the quantity in 10 characters, "C" centres it, and any
                ' other value right-aligns it.
                If pms.Mytable900.Fields("totalqty").Value = True Then
                    privmarkcolno = privmarkcolno + 1
                    holdr(privmarkcolno) = pms.Mytable900.Fields("qtycol").Value
                    If UCase(LTrim(RTrim(pms.Mytable900.Fields("qtyalign").Value))) = "L" Then
                        bonus = LSet(Str(gross2), bns)
                        holdrdata(privmarkcolno) = bonus
                    ElseIf UCase(LTrim(RTrim(pms.Mytable900.Fields("qtyalign").Value))) = "C" Then
                        holdrdata(privmarkcolno) = Module2.AlignCentre(LTrim(RTrim(gross2)), Len(gross2))
                    Else
                        bonus = RSet(LTrim(RTrim(Str(gross2))), bns)
                        holdrdata(privmarkcolno) = bonus
                    End If
                End If

                If pms.Mytable900.Fields("totalfree").Value = True Then
                    abone = holdrdata(privmarkcolno) + G1
                    If UCase(LTrim(RTrim(pms.Mytable900.Fields("qtyalign").Value))) = "L" Then
                        bonus = LSet(Str(abone), bns)
                        holdrdata(privmarkcolno) = bonus
                    ElseIf UCase(LTrim(RTrim(pms.Mytable900.Fields("qtyalign").Value))) = "C" Then
                        holdrdata(privmarkcolno) = Module2.AlignCentre(LTrim(RTrim(abone)), Len(abone))
                    Else
                        bonus = RSet(Str(abone), bns)
                        holdrdata(privmarkcolno) = bonus
                    End If
                End If

                ' The net total is rounded to whole units with Math.Round, which rounds halves to
                ' the even neighbour: 1234.5 gives 1234 and 1235.5 gives 1236, printed as
                ' "1234.00" under the net column.
                If pms.Mytable900.Fields("nettotal").Value = True Then
                    ti = 0
                    ti = System.Math.Round(TOT_net, 0)
                    bonus = RSet(Format(ti, "######0.00"), bns)
                    privmarkcolno = privmarkcolno + 1
                    holdr(privmarkcolno) = pms.Mytable900.Fields("netsaleamountcol").Value
                    holdrdata(privmarkcolno) = bonus
                End If

                ' Exchange sort by column, moving each text with its column: columns 60, 10, 35
                ' become 10, 35, 60 after the passes.
                For Aofh = 1 To privmarkcolno
                    For ga = 1 To privmarkcolno - 1
                        If holdr(ga) > holdr(Aofh) Then
                            SwapCol = holdr(Aofh)
                            holdr(Aofh) = holdr(ga)
                            holdr(ga) = SwapCol

                            tempret = holdrdata(Aofh)
                            holdrdata(Aofh) = holdrdata(ga)
                            holdrdata(ga) = tempret
                        End If
                    Next
                Next

                Sk_ModGlobalForDAO.PrintStyle("")

                ' All total cells are printed at their columns, in the sorted order.
                For Aofh = 1 To privmarkcolno
                    Print(1, TAB(holdr(Aofh)), holdrdata(Aofh))
                Next

                Print(1, Chr(27) & "!" & Chr(0) & Chr(27) & "-0")
                Print(1, TAB(1), Chr(18))

                acol = acol + 1

                i_lastlineitem = 0

                For ROM = 1 To cnt1
                    If Compnamerate(ROM) > 0 Then
                        i_lastlineitem = i_lastlineitem + 1
                    End If
                Next

                i_lastlineitem = 0

                Print(1, Chr(18))
                ' The page total starts from zero again once the totals line is out.
                PageTotal = 0

' Reached after the totals line and from every page-break jump. prepare 1 asks for the page-break
' routine that matches pagewithoutheader.
PageEnd:
                If prepare = 1 Then
                    ' Modes below 5 call PageBreake4444 with the header size, page, party and date
                    ' but no page total; its returned line count starts the next page and the page
                    ' number advances.
                    If pms.Mytable900.Fields("pagewithoutheader").Value < 5 Then
                        prbreak = 0
                        acol = 0
                        prbreak = PageBreake4444(DInvNo, pms.Mytable900.Fields("PageHeaderSize").Value, PageNo, mtd.Fields("pcode").Value, mtd.Fields("invdate").Value, 0, "")
                        acol = acol + prbreak
                        PageNo = PageNo + 1
                    ElseIf pms.Mytable900.Fields("pagewithoutheader").Value = 5 Then
                        If Rs_varprintunit.EOF Then
                            acol = 0
                            If pms.Mytable900.Fields("companyhead").Value = True Then
                                If pms.Mytable900.Fields("customhead").Value = False Then
                                    Head = CompanyHeadDosGeneral4Half()(common.Constr)
                                Else
                                    Head = Sk_ModGlobalForDAO.HeaderDosGeneralCustom(mtd, 0, Nothing)
                                End If
                                acol = acol + Head
                            End If
                        End If
                    ElseIf pms.Mytable900.Fields("pagewithoutheader").Value = 6 Then
                        ' Mode 6 passes the running page total and the party name to
                        ' PageBreake4444 along with the page data.
                        prbreak = 0
                        acol = 0
                        prbreak = PageBreake4444(DInvNo, pms.Mytable900.Fields("PageHeaderSize").Value, PageNo, mtd.Fields("pcode").Value, mtd.Fields("invdate").Value, PageTotal, mtd.Fields("party_nm").Value)
                        acol = acol + prbreak
                        PageNo = PageNo + 1
                    End If
                End If

                ' The footer is printed for mode 0 pages and whenever the rows are exhausted.
                If pms.Mytable900.Fields("pagewithoutheader").Value = 0 Or Rs_varprintunit.EOF Then
                    ' Credit details not yet printed for this invoice are printed here once the
                    ' rows are exhausted, and their returned count becomes acol.
                    If CreditLines = 0 And Rs_varprintunit.EOF Then
                        If pms.Mytable900.Fields("e&oe").Value = False Then
                            rectp = LTrim(RTrim(pms.Mytable900.Fields("recordname").Value)) & "_return"
                            If RStemp.State = 1 Then RStemp.Close()

                            RStemp.Open("select recordname from distributionparameter where ucase(recordname) ='" & Replace(rectp, "'", "''") & "'", pms.G_Con, CursorTypeEnum.adOpenStatic)

                            If RStemp.RecordCount > 0 Then
                                CreditLines = CreditDetailPrint4444Custom(mtd.Fields("invno").Value, PageNo, mtd.Fields("pcode").Value, mtd.Fields("invdate").Value, acol, rectp, mtd, cal_wise)
                            Else
                                CreditLines = CreditDetailPrint4444(mtd.Fields("invno").Value, PageNo, mtd.Fields("pcode").Value, mtd.Fields("invdate").Value, acol, cal_wise)
                            End If
                            acol = 0
                            acol = acol + CreditLines
                        End If
                    End If

                    ' With pageend 0 the gap is filled first and the footer follows it at the
                    ' bottom; otherwise the footer follows the rows directly and the rest of the
                    ' page is filled after it.
                    If pms.Mytable900.Fields("pageend").Value = 0 Then
                        chrp_Vline = InsertSpace(pms.Mytable900.Fields("pagelength").Value - (acol + pms.Mytable900.Fields("footersize").Value), Pm, mxprntcol, mxprntdat, Pmax, oi)
                        acol = acol + chrp_Vline

                        ' The footer receives the per-company arrays filled by TaxCalPrint, the
                        ' discount totals and cal_wise, and returns its line count.
                        FooterLines = FooterDosGeneralCustom(CompName, Compnamerate, Comptaxrate, same, AMTepT, AtaxperT, Atax_TotT, MAXVAT, TOT_disc, TOT_scn, mtd, acol, 0, cal_wise)
                        acol = acol + FooterLines
                    Else
                        FooterLines = FooterDosGeneralCustom(CompName, Compnamerate, Comptaxrate, same, AMTepT, AtaxperT, Atax_TotT, MAXVAT, TOT_disc, TOT_scn, mtd, acol, 0, cal_wise)
                        acol = acol + FooterLines

                        chrp_Vline = InsertSpace(pms.Mytable900.Fields("pagelength").Value - acol, Pm, mxprntcol, mxprntdat, Pmax, oi)
                        acol = acol + chrp_Vline
                    End If
                End If

                ' IntimationPrintName "1" selects the first continuation branch; a null value
                ' counts as empty and selects the second.
                InformationLines = ""
                If Not IsDBNull(pms.Mytable900.Fields("IntimationPrintName").Value) Then InformationLines = pms.Mytable900.Fields("IntimationPrintName").Value

                If LTrim(RTrim(InformationLines)) = "1" Then
                    ' Rows still left mean the invoice continues: modes 0, 1 and 5 go back to
                    ' nextinv for a page with the company heading, and other modes go to nextpage
                    ' for the product header only.
                    If Not Rs_varprintunit.EOF Then
                        If (pms.Mytable900.Fields("pagewithoutheader").Value = 0 Or pms.Mytable900.Fields("pagewithoutheader").Value = 1 Or pms.Mytable900.Fields("pagewithoutheader").Value = 5) Then
                            If pms.Mytable900.Fields("pagewithoutheader").Value = 5 Then
                                loopcall = 0
                                loopcall = pms.Mytable900.Fields("pagelength").Value - (acol + 1)
                                For ij = 1 To loopcall
                                    If pms.Mytable900.Fields("pagelength").Value = acol + 2 Then
                                        Print(1, TAB(pbreakpos), "Pg: " & PageNo & " Cont.. on Pg: " & PageNo + 1)
                                        acol = acol + 1
                                        Exit For
                                    End If
                                    Print(1, " ")
                                    acol = acol + 1
                                Next
                            End If
                            GoTo nextinv
                        End If
                        GoTo nextpage
                    End If
                Else
                    If Not Rs_varprintunit.EOF Then
                        If (pms.Mytable900.Fields("pagewithoutheader").Value = 0 Or pms.Mytable900.Fields("pagewithoutheader").Value = 1 Or pms.Mytable900.Fields("pagewithoutheader").Value = 5) Then
                            If pms.Mytable900.Fields("pagewithoutheader").Value = 5 Then
                                ' In this branch mode 5 pads with blank lines up to pagelength and
                                ' prints no continuation marker.
                                For lp = 1 To pms.Mytable900.Fields("pagelength").Value - acol
                                    Print(1, " ")
                                Next
                            End If
                            GoTo nextinv
                        End If
                        GoTo nextpage
                    End If
                End If

                ' When interestdiscountbillprint is set and the interest/discount routine returns
                ' above 0, lastlinesapace line feeds follow its output.
                If pms.Mytable900.Fields("interestdiscountbillprint").Value = True Then
                    zzinterestdiscount = InterestDiscountPrint4444(mtd.Fields("pcode").Value, mtd.Fields("invno").Value, mtd.Fields("invdate").Value, mtd.Fields("gross").Value)

                    If zzinterestdiscount > 0 Then
                        For temp5 = 1 To pms.Mytable900.Fields("lastlinesapace").Value
                            Print(1, Chr(10))
                        Next
                    End If
                End If

                If pms.Mytable900.Fields("pagelength").Value > 0 Then
                    If acol >= pms.Mytable900.Fields("pagelength").Value Then
                    Else
                        itra2 = pms.Mytable900.Fields("pagelength").Value - acol
                        For itotqty = 1 To pms.Mytable900.Fields("pagelength").Value - itra2
                            Print(1, " ")
                        Next
                    End If
                End If

                ' extralines blank lines are added after every invoice; zero or a negative value
                ' adds none.
                If pms.Mytable900.Fields("extralines").Value <= 0 Then
                Else
                    For zk = 1 To pms.Mytable900.Fields("extralines").Value
                        Print(1, " ")
                    Next
                End If

                ' Moves to the next invoice of this copy; after the last one the copy loop starts
                ' over from the first invoice.
                mtd.MoveNext()
            Loop
        Next

        ' Closes the output opened by TearOff before the first copy.
        TearOffPrint()

        ' FileClose with no arguments closes every file opened with FileOpen, including file
        ' number 1, so the text file is complete before any dialog shows it.
        FileClose()

        ' Menu3 501 or Menu3q 503 shows the print dialog and clears both flags, and 502 clears
        ' Menu3q without a dialog. Menu3q is cleared in every branch, so the next call does not
        ' inherit it.
        If pms.Menu3 = 501 Or pms.Menu3q = 503 Then
            pms.Menu3q = 0
            My.Forms.PrintDialog.ShowDialog()
            pms.Menu3 = 0
        ElseIf pms.Menu3q = 502 Then
            pms.Menu3q = 0
        Else
            pms.Menu3q = 0
            ' With no menu flag set, the dialog appears only when the invoiceformatselection
            ' parameter is off.
            If KbModCommonForAll.GetParameterDataTable("invoiceformatselection", False, 0) = False Then
                My.Forms.PrintDialog.ShowDialog()
            End If
        End If

        If Sk_Mod_Req_Globalfunction.pmsGSTActive Then
        End If

    End Sub

End Module
