' Works out the stock quantity of one product in one godown as of a given date by summing every
' inbound and outbound movement recorded in the database. A single Access/Jet SQL string is built
' from many SELECTs, one per transaction table, each tagged 'A' (adds to stock) or 'B' (takes from
' stock) in its Type column and labelled in Type1. The subqueries are joined with UNION and run
' once through an ADODB connection, and the loop then folds the rows into a running total. The
' product number and godown are embedded as quoted literals, and every dated movement is limited
' to dates on or before the given date.
Imports ADODB
Imports System.Management
Imports System.Security.Cryptography
Imports pmscommonnet4v2
Imports pmsmarqueenet4v2

Imports System.Data.SqlClient
Imports Newtonsoft.Json

Partial Module PmsUtl


    ''' <summary>
    ''' Returns the net quantity as a Double boxed in an Object. Example: opening 100 (A), purchase
    ''' 50 (A), sale 30 (B) and stock transfer out 5 (B) give 100 + 50 - 30 - 5 = 115.
    ''' </summary>
    Public Function Sk_ProdGodownQty(ByRef P_Pno, ByRef P_Godown, ByRef P_Date) As Object

        ' Any runtime error, such as a bad date or a failed connection, is skipped and execution
        ' continues. The caller then receives whatever total had been reached, which may be 0.
        On Error Resume Next

        Dim Sqlstr As String = String.Empty
        ' Running total. It starts at 0 and is changed only by the loop below.
        Dim Sk_SmallClose As Double

        Dim Sk_Sp1, Sk_Sp2, Sk_Sp3, Sk_Sp4, Sk_Sp5 As String
        Dim Sk_Sp6, Sk_Sp7, Sk_Sp8, Sk_Sp9, Sk_Sp10 As String
        Dim Sk_Sp11, Sk_Sp12, Sk_Sp13, Sk_Sp14, Sk_Sp15 As String
        Dim Sk_Sp16, Sk_Sp17, Sk_Sp18, Sk_Sp19 As String

        Dim Sk_Sp20, Sk_Sp21 As String

        Dim Sk_s1, Sk_s6 As String
        Dim Sk_s7 As String

        Dim Sk_TransOut As String

        Dim Sk_sDate As String
        Dim Sk_Qty As Double
        Dim Sk_Pno, Sk_Godown As String

        ' Jet date literals between # marks are read as month/day/year, so the date is formatted
        ' that way whatever the machine's locale.
        Sk_sDate = Format(CDate(P_Date), "MM/dd/yyyy")

        ' Concatenating with "" turns a Nothing argument into an empty string. Doubling single
        ' quotes lets the value sit inside the quoted SQL literal.
        Sk_Pno = Replace("" & P_Pno, "'", "''")
        ' The godown is trimmed here, and every query also trims its stored godown column, so
        ' surrounding spaces on either side do not stop a match.
        Sk_Godown = Replace(LTrim(RTrim(P_Godown)), "'", "''")

        ' Opening stock has no date filter, so it always counts in full. Because the column is
        ' passed through Val, a stored product number such as '007' matches an argument of 7.
        Sk_Sp1 = "SELECT 'A' As Type,'O' As Type1,Sum(prodstockopening.quantity + prodstockopening.quantityfree) As Qty " & _
                 "FROM prodstockopening LEFT JOIN (product LEFT JOIN Party On Product.Company = Party.Pcode) ON prodstockopening.pno1 = product.pno1 " & _
                 "Where Val(prodstockopening.Pno1) = '" & Sk_Pno & "' And ltrim(rtrim(prodstockopening.Godownname)) = '" & Sk_Godown & "'"

        ' Only sale lines whose pack number is null or evaluates to 0 are counted. Lines that
        ' carry a pack number contribute nothing to this sum.
        Sk_Sp2 = "SELECT 'B' As Type,'S' As Type1,Sum(IIf(Val(IIf(saledetail.packno Is Null,'0',saledetail.packno))=0,saledetail.quantity + saledetail.freequantity + saledetail.repQty,0)) As Qty " & _
                 "FROM Sale INNER JOIN saledetail ON sale.invno = saledetail.invno " & _
                 "Where Sale.Invdate <= #" & Sk_sDate & "# And Val(Saledetail.Pno1) = '" & Sk_Pno & "' And ltrim(rtrim(Saledetail.Godownname)) = '" & Sk_Godown & "'"

        ' Pack, sample and transfer-out lines each subtract billed, free and replacement
        ' quantities.
        Sk_Sp3 = "SELECT 'B' As Type,'PK' As Type1,Sum(Packdetail.quantity + Packdetail.freequantity + Packdetail.repqty) As Qty " & _
                 "FROM Pack INNER JOIN Packdetail ON Pack.invno = Packdetail.invno " & _
                 "Where Pack.Invdate <= #" & Sk_sDate & "# And Val(Packdetail.Pno1) = '" & Sk_Pno & "' And ltrim(rtrim(Packdetail.Godownname)) = '" & Sk_Godown & "'"

        Sk_Sp4 = "SELECT 'B' As Type,'SA' As Type1,Sum(Sampledetail.quantity + Sampledetail.freequantity + Sampledetail.repqty) As Qty " & _
                 "FROM Sample INNER JOIN Sampledetail ON Sample.invno = Sampledetail.invno " & _
                 "Where Sample.Invdate <= #" & Sk_sDate & "# And Val(Sampledetail.Pno1) = '" & Sk_Pno & "' And ltrim(rtrim(Sampledetail.Godownname)) = '" & Sk_Godown & "'"

        Sk_Sp5 = "SELECT 'B' As Type,'TO' As Type1,Sum(Transferoutdetail.quantity + Transferoutdetail.freequantity + Transferoutdetail.repqty) As Qty " & _
                 "FROM Transferout INNER JOIN Transferoutdetail ON Transferout.invno = Transferoutdetail.invno " & _
                 "Where Transferout.Invdate <= #" & Sk_sDate & "# And Val(Transferoutdetail.Pno1) = '" & Sk_Pno & "' And ltrim(rtrim(Transferoutdetail.Godownname)) = '" & Sk_Godown & "'"

        ' Shortage, breakage, hold, release and replace-out lines subtract only quantity plus free
        ' quantity, with no replacement column.
        Sk_Sp6 = "SELECT 'B' As Type,'SH' As Type1,Sum(Shortagedetail.quantity + Shortagedetail.freequantity) As Qty " & _
                 "FROM Shortage INNER JOIN Shortagedetail ON Shortage.invno = Shortagedetail.invno " & _
                 "Where Shortage.Invdate <= #" & Sk_sDate & "# And Val(Shortagedetail.Pno1) = '" & Sk_Pno & "' And ltrim(rtrim(Shortagedetail.Godownname)) = '" & Sk_Godown & "'"

        Sk_Sp7 = "SELECT 'B' As Type,'BR' As Type1,Sum(Breakagedetail.quantity + Breakagedetail.freequantity) As Qty " & _
                 "FROM Breakage INNER JOIN Breakagedetail ON Breakage.invno = Breakagedetail.invno " & _
                 "Where Breakage.Invdate <= #" & Sk_sDate & "# And Val(Breakagedetail.Pno1) = '" & Sk_Pno & "' And ltrim(rtrim(Breakagedetail.Godownname)) = '" & Sk_Godown & "'"

        Sk_Sp8 = "SELECT 'B' As Type,'HO' As Type1,Sum(Holddetail.quantity + Holddetail.freequantity) As Qty " & _
                 "FROM Hold INNER JOIN Holddetail ON Hold.invno = Holddetail.invno " & _
                 "Where Hold.Invdate <= #" & Sk_sDate & "# And Val(Holddetail.Pno1) = '" & Sk_Pno & "' And ltrim(rtrim(Holddetail.Godownname)) = '" & Sk_Godown & "'"

        Sk_Sp9 = "SELECT 'B' As Type,'RE' As Type1,Sum(Releasedetail.quantity + Releasedetail.freequantity) As Qty " & _
                 "FROM Release INNER JOIN Releasedetail ON Release.invno = Releasedetail.invno " & _
                 "Where Release.Invdate <= #" & Sk_sDate & "# And Val(Releasedetail.Pno1) = '" & Sk_Pno & "' And ltrim(rtrim(Releasedetail.Godownname)) = '" & Sk_Godown & "'"

        ' Joining Party and product with INNER JOIN drops detail lines whose product has no
        ' matching company party. The same applies to every query built this way.
        Sk_Sp10 = "SELECT 'B' As Type,'RO' As Type1,Sum(Replaceoutdetail.quantity + Replaceoutdetail.freequantity) As Qty " & _
                  "FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Replaceoutdetail ON product.pno1 = Replaceoutdetail.pno1) INNER JOIN Replaceout ON Replaceoutdetail.invno = Replaceout.invno " & _
                  "Where Replaceout.Invdate <= #" & Sk_sDate & "# And Val(Replaceoutdetail.Pno1) = '" & Sk_Pno & "' And ltrim(rtrim(Replaceoutdetail.Godownname)) = '" & Sk_Godown & "'"

        ' Only debit lines with Status 'F' are subtracted. Its Type1 'RI' is shared with the
        ' replace-in query, but the two rows differ in Type, so both survive the UNION.
        Sk_Sp11 = "SELECT 'B' As Type,'RI' As Type1,Sum(Debitdetail.quantity + Debitdetail.quantityfree) As Qty " & _
                  "FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Debitdetail ON product.pno1 = Debitdetail.pno1) INNER JOIN Debit ON Debitdetail.creditno = Debit.creditno " & _
                  "Where Debitdetail.Status = 'F' And Debit.Creditdate <= #" & Sk_sDate & "# And Val(Debitdetail.Pno1) = '" & Sk_Pno & "' And ltrim(rtrim(Debitdetail.Godownname)) = '" & Sk_Godown & "'"

        ' Surplus is the first inbound ('A') movement after the opening stock.
        Sk_Sp12 = "SELECT 'A' As Type,'SU' As Type1,Sum(Surplusdetail.quantity + Surplusdetail.freequantity) As Qty " & _
                  "FROM Surplus INNER JOIN Surplusdetail ON Surplus.invno = Surplusdetail.invno " & _
                  "Where Surplus.Invdate <= #" & Sk_sDate & "# And Val(Surplusdetail.Pno1) = '" & Sk_Pno & "' And ltrim(rtrim(Surplusdetail.Godownname)) = '" & Sk_Godown & "'"

        ' Purchase lines follow the same pack-number rule as sales: a line with a non-zero pack
        ' number adds 0.
        Sk_Sp13 = "SELECT 'A' As Type,'PU' As Type1,Sum(IIf(Val(IIf(Purchasedetail.PackNo Is Null,'0',Purchasedetail.PackNo))=0,Purchasedetail.Qtybilled + Purchasedetail.qtyfree + Purchasedetail.qtyrepl,0)) As Qty " & _
                  "FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Purchasedetail ON product.pno1 = Purchasedetail.pno1) INNER JOIN Purchase ON Purchasedetail.Sno = Purchase.Sno " & _
                  "Where Purchase.Sdate <= #" & Sk_sDate & "# And Val(Purchasedetail.Pno1) = '" & Sk_Pno & "' And ltrim(rtrim(Purchasedetail.Godownname)) = '" & Sk_Godown & "'"

        Sk_Sp14 = "SELECT 'A' As Type,'CH' As Type1,Sum(Challandetail.Qtybilled + Challandetail.qtyfree + Challandetail.qtyrepl) As Qty " & _
                  "FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Challandetail ON product.pno1 = Challandetail.pno1) INNER JOIN Challan ON Challandetail.Sno = Challan.Sno " & _
                  "Where Challan.Sdate <= #" & Sk_sDate & "# And Val(Challandetail.Pno1) = '" & Sk_Pno & "' And ltrim(rtrim(Challandetail.Godownname)) = '" & Sk_Godown & "'"

        ' Only credit lines with Status 'F' add to stock.
        Sk_Sp15 = "SELECT 'A' As Type,'CR' As Type1,Sum(creditdetail.quantity + creditdetail.quantityfree + creditdetail.qtyrepl) As Qty " & _
                  "FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN creditdetail ON product.pno1 = creditdetail.pno1) INNER JOIN credit ON creditdetail.creditno = credit.creditno " & _
                  "Where Creditdetail.Status = 'F' And Credit.Creditdate <= #" & Sk_sDate & "# And Val(Creditdetail.Pno1) = '" & Sk_Pno & "' And ltrim(rtrim(Creditdetail.Godownname)) = '" & Sk_Godown & "'"

        Sk_Sp16 = "SELECT 'A' As Type,'TI' As Type1,Sum(Transferindetail.Qtybilled + Transferindetail.qtyfree + Transferindetail.qtyrepl) As Qty " & _
                  "FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Transferindetail ON product.pno1 = Transferindetail.pno1) INNER JOIN Transferin ON Transferindetail.Sno = Transferin.Sno " & _
                  "Where Transferin.Sdate <= #" & Sk_sDate & "# And Val(Transferindetail.Pno1) = '" & Sk_Pno & "' And ltrim(rtrim(Transferindetail.Godownname)) = '" & Sk_Godown & "'"

        Sk_Sp17 = "SELECT 'A' As Type,'RI' As Type1,Sum(Replaceindetail.quantity + Replaceindetail.quantityfree) As Qty " & _
                  "FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Replaceindetail ON product.pno1 = Replaceindetail.pno1) INNER JOIN Replacein ON Replaceindetail.creditno = Replacein.creditno " & _
                  "Where Replaceindetail.Status = 'F' And Replacein.Creditdate <= #" & Sk_sDate & "# And Val(Replaceindetail.Pno1) = '" & Sk_Pno & "' And ltrim(rtrim(Replaceindetail.Godownname)) = '" & Sk_Godown & "'"

        ' Sales returns are dated by the original sale's invoice date, joined through Creditno,
        ' not by any date of their own.
        Sk_Sp18 = "SELECT 'A' As Type,'SR' As Type1,Sum(Salesreturndetail.quantity + Salesreturndetail.quantityfree) As Qty " & _
                  "FROM Sale INNER JOIN Salesreturndetail ON sale.invno = Salesreturndetail.Creditno " & _
                  "Where Salesreturndetail.Status = 'F' And Sale.Invdate <= #" & Sk_sDate & "# And Val(Salesreturndetail.Pno1) = '" & Sk_Pno & "' And ltrim(rtrim(Salesreturndetail.Godownname)) = '" & Sk_Godown & "'"

        ' Pack returns and transfer-out returns likewise take their date from the parent pack or
        ' transfer-out document.
        Sk_Sp19 = "SELECT 'A' As Type,'PKR' As Type1,Sum(Packreturndetail.quantity + Packreturndetail.quantityfree) As Qty " & _
                  "FROM Pack INNER JOIN Packreturndetail ON Pack.invno = Packreturndetail.Creditno " & _
                  "Where Pack.Invdate <= #" & Sk_sDate & "# And Val(Packreturndetail.Pno1) = '" & Sk_Pno & "' And ltrim(rtrim(Packreturndetail.Godownname)) = '" & Sk_Godown & "'"

        Sk_Sp20 = "SELECT 'A' As Type,'TOR' As Type1,Sum(toutreturndetail.quantity + toutreturndetail.quantityfree) As Qty " & _
                  "FROM Transferout INNER JOIN toutreturndetail ON Transferout.invno = toutreturndetail.Creditno " & _
                  "Where Transferout.Invdate <= #" & Sk_sDate & "# And Val(toutreturndetail.Pno1) = '" & Sk_Pno & "' And ltrim(rtrim(toutreturndetail.Godownname)) = '" & Sk_Godown & "'"

        ' Purchase returns subtract, and they are dated by the original purchase's Sdate.
        Sk_Sp21 = "SELECT 'B' As Type,'PUR' As Type1,Sum(PurReturnDetail.Quantity + PurReturnDetail.Quantityfree ) As Qty " & _
                  "FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN PurReturnDetail ON product.pno1 = PurReturnDetail.pno1) INNER JOIN Purchase ON PurReturnDetail.Creditno = Purchase.Sno " & _
                  "Where Purchase.Sdate <= #" & Sk_sDate & "# And Val(PurReturnDetail.Pno1) = '" & Sk_Pno & "' And ltrim(rtrim(PurReturnDetail.Godownname)) = '" & Sk_Godown & "'"

        ' Transfer-in returns subtract, and they are dated by the original transfer-in's Sdate.
        Sk_s1 = "SELECT 'B' As Type,'TIR' As Type1,Sum(TinReturnDetail.Quantity + TinReturnDetail.Quantityfree) As Qty " & _
                  "FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN TinReturnDetail ON product.pno1 = TinReturnDetail.pno1) INNER JOIN Transferin ON TinReturnDetail.Creditno = Transferin.Sno " & _
                  "Where Transferin.Sdate <= #" & Sk_sDate & "# And Val(TinReturnDetail.Pno1) = '" & Sk_Pno & "' And ltrim(rtrim(TinReturnDetail.Godownname)) = '" & Sk_Godown & "'"

        ' The same StockTransfer row adds to stock when this godown is ToGno and subtracts, in the
        ' next query, when it is FromGno.
        Sk_s6 = "SELECT 'A' As Type,'STI' As Type1,Sum(StockTransfer.Quantity) As Qty " & _
                "FROM StockTransfer " & _
                "Where StockTransfer.Sdate <= #" & Sk_sDate & "# And Val(StockTransfer.Pno1) = '" & Sk_Pno & "' And ltrim(rtrim(StockTransfer.ToGno)) = '" & Sk_Godown & "'"

        Sk_s7 = "SELECT 'B' As Type,'STO' As Type1,Sum(StockTransfer.Quantity) As Qty " & _
                "FROM StockTransfer " & _
                "Where StockTransfer.Sdate <= #" & Sk_sDate & "# And Val(StockTransfer.Pno1) = '" & Sk_Pno & "' And ltrim(rtrim(StockTransfer.FromGno)) = '" & Sk_Godown & "'"

        ' This query is not summed, so it yields one 'A' row per matching processing output line
        ' rather than a single total.
        Sk_TransOut = "SELECT 'A' As Type,'PRODOUT' As Type1,(processingoutdetail.outpno1qty) As Qty " & _
                      "FROM processing INNER JOIN processingoutdetail ON processing.Sno = processingoutdetail.Sno " & _
                      "Where processing.dateofprocessing <= #" & Sk_sDate & "# And Val(processingoutdetail.outpno1) = '" & Sk_Pno & "' And ltrim(rtrim(processingoutdetail.GodownName)) = '" & Sk_Godown & "'"

        ' Each summed subquery yields exactly one row, with a Null Qty when nothing matches.
        ' Ordering by Type puts the 'A' rows first, although the total does not depend on the
        ' order.
        Sqlstr = Sk_Sp1 & " UNION " & Sk_Sp2 & " UNION " & Sk_Sp3 & " UNION " & Sk_Sp4 & " UNION " & Sk_Sp5 & " UNION " & Sk_Sp6 & " UNION " & Sk_Sp7 & " UNION " & Sk_Sp8 & " UNION " & _
                 Sk_Sp9 & " UNION " & Sk_Sp10 & " UNION " & Sk_Sp11 & " UNION " & Sk_Sp12 & " UNION " & Sk_Sp13 & " UNION " & Sk_Sp14 & " UNION " & Sk_Sp15 & " UNION " & Sk_Sp16 & " UNION " & _
                 Sk_Sp17 & " UNION " & Sk_Sp18 & " UNION " & Sk_Sp19 & " UNION " & Sk_Sp20 & " UNION " & Sk_Sp21 & " UNION " & Sk_s1 & " UNION " & Sk_s6 & " UNION " & Sk_s7 & " UNION " & Sk_TransOut & "Order By Type"

        Dim Sk_CnSmall As New ADODB.Connection
        Dim Sk_RsSmall As New ADODB.Recordset

        ' ADOStrcnn supplies the connection string. A new connection is opened and then closed on
        ' every call.
        Sk_CnSmall.Open(ADOStrcnn)
        Sk_RsSmall.Open(Sqlstr, Sk_CnSmall, ADODB.CursorTypeEnum.adOpenStatic)

        Do While Sk_RsSmall.EOF <> True
            ' An empty Qty counts as 0. Otherwise the value is parsed with Val and rounded to two
            ' decimals, so 12.345 becomes 12.35.
            If Sk_RsSmall.Fields("Qty").Value <> "" Then Sk_Qty = CDbl(Format(Val(Sk_RsSmall.Fields("Qty").Value.ToString), "########0.00")) Else Sk_Qty = 0
            ' Rows tagged 'A' are added to the total and every other Type is subtracted.
            If Sk_RsSmall.Fields("Type").Value = "A" Then
                Sk_SmallClose = Val(Sk_SmallClose) + Val(Sk_Qty)
            Else
                Sk_SmallClose = Val(Sk_SmallClose) - Val(Sk_Qty)
            End If
            Sk_RsSmall.MoveNext()
        Loop
        If Sk_RsSmall IsNot Nothing Then Sk_RsSmall.Close()

        ' The result is read before the connection is closed. Under Resume Next it is still
        ' returned if the close fails.
        Sk_ProdGodownQty = Val(Sk_SmallClose)
        Sk_CnSmall.Close()
        Sk_CnSmall = Nothing

    End Function
End Module
