' Reports whether a given document is linked to other documents through the adjustvalue table, and
' returns a message naming the linked document. BillAdjDetailCheck picks a set of SELECT
' statements from P_Type, joins them with UNION, and opens the result on the caller's ADO
' connection. It then walks the rows in date order and formats each row's amounts and dates. For
' most types it assigns an "ADJUSTED IN" message from a FromWhere column, so the last matching row
' decides the result. Every query puts the caller's number into the SQL text after doubling its
' single quotes.
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module SK_ModExtraReport_2

    ''' <summary>
    ''' P_BillNo is the number of the document to inspect, and P_Type picks its table: 1 sale, 2
    ''' Transferout, 3 Credit, 4 Money, 5 Journal, 6 Purchase, 7 Transferin, 8 Debit, 9 Voucher. The
    ''' function has no declared type, so it returns Object. The result stays Nothing unless a row
    ''' in the loop assigns a message. Callers can treat a non-empty result as "this document is
    ''' adjusted elsewhere".
    ''' </summary>
    Public Function BillAdjDetailCheck(ByRef P_BillNo As Object, ByRef P_Type As Integer, ByRef P_Con As ADODB.Connection)
        ' With Resume Next active, any statement that raises an error is skipped and execution
        ' carries on with the next statement. That covers a failed Open, a missing field or a
        ' failed CDate, and none of them surface to the caller.
        On Error Resume Next
        ' These locals are declared As Object, so they are late-bound. Strings such as "250.00"
        ' and numbers such as Qur9 + 1 mix in them without explicit conversions.
        Dim TotalAdj As Object
        Dim TotalCramount As Object
        Dim TotalDramount As Object
        Dim date2 As Object
        Dim Paid As Object
        Dim BillAmt As Object
        Dim BillDate As Object
        Dim Invno As Object
        Dim Bqur As Object
        Dim Cqur As Object
        Dim Qur3 As Object
        Dim Qur4 As Object
        Dim Qur5 As Object
        Dim Qur6 As Object
        Dim Qur7 As Object
        Dim Qur8 As Object
        Dim Qur9 As Object
        Dim Qur10 As Object
        Dim Qur11 As Object
        Dim Qur12 As Object
        Dim Qur13 As Object
        Dim Qur14 As Object
        Dim SumFlag As Object
        ' The single recordset that holds the union result for whichever P_Type branch runs below.
        Dim ADOR2 As ADODB.Recordset
        ' Single quotes are doubled so the number stays inside the quoted SQL literal, for example
        ' A'12 becomes A''12. Every query below concatenates BillNoSql rather than P_BillNo.
        Dim BillNoSql As String = Replace(Convert.ToString(P_BillNo), "'", "''")
        ' Each branch first builds a header row plus one SELECT per kind of link. Many branches
        ' then rebuild some parts with a FromWhere column and reassign Qur14. Qur14 holds its last
        ' assignment when the If ends, and that is the text opened below. If P_Type is outside 1
        ' to 9, no branch assigns a query text, so there is no SELECT for the Open to run.
        If P_Type = 1 Then
            ' The header row carries a blank Invno, zero bill and paid amounts, and the sale's own
            ' Gross and date. It lets the sale itself appear once in the union alongside its
            ' links.
            Qur3 = "SELECT '' As Invno,Sale.Invdate As Invdate,'0' As BillAmt,'0' As PaidAmt,Sale.Gross As Gross,Sale.Invdate As mdate FROM sale Where Sale.Invno = '" & BillNoSql & "'"
            ' adjustvalue links a Fromno document to a Tono document, and its type and Totype
            ' select the kind of link. Here a credit note is the Fromno, the sale is the Tono,
            ' type is 3 and Totype is 'Distribution'. The 'CDT-' prefix marks the row, so credit
            ' 45 shows as CDT-45.
            Qur5 = "SELECT 'CDT-' + Credit.Creditno As Invno,Credit.Creditdate As Invdate,Credit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Sale.Gross As Gross,Sale.Invdate As mdate FROM (sale INNER JOIN adjustvalue ON sale.invno = adjustvalue.Tono) INNER JOIN credit ON adjustvalue.Fromno = credit.creditno Where adjustvalue.type = (3) And adjustvalue.Totype = 'Distribution' And Sale.Invno = '" & BillNoSql & "'"
            ' In this part the sale is the Fromno and a Moneydetail line is the Tono, with type
            ' 11. Only credit-side detail lines (Cramount > 0) are kept, so debit lines of the
            ' same receipt number do not add rows.
            Qur6 = "SELECT 'MRT-' + Moneydetail.Mno As Invno,Moneydetail.mdate As Invdate,Moneydetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Sale.Gross As Gross,Sale.Invdate As mdate FROM (sale INNER JOIN adjustvalue ON sale.invno = adjustvalue.fromno) INNER JOIN Moneydetail ON adjustvalue.tono = Moneydetail.mno Where adjustvalue.type = (11) And Sale.Invno = '" & BillNoSql & "' And Moneydetail.Cramount > (0)"
            ' This is the reverse direction: the Moneydetail line is the Fromno pointing at the
            ' sale, with type 15 and Totype 'Distribution'.
            Qur7 = "SELECT 'MRT-' + Moneydetail.Mno As Invno,Moneydetail.mdate As Invdate,Moneydetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Sale.Gross As Gross,Sale.Invdate As mdate FROM (sale INNER JOIN adjustvalue ON sale.invno = adjustvalue.Tono) INNER JOIN moneydetail ON adjustvalue.Fromno = Moneydetail.mno Where adjustvalue.type = (15) And adjustvalue.Totype = 'Distribution' And Sale.Invno = '" & BillNoSql & "' And Moneydetail.Cramount > (0)"
            ' Journal detail lines that point at the sale with type 20 are kept, but only their
            ' credit-side lines.
            Qur8 = "SELECT 'JRN-' + Journaldetail.Mno As Invno,Journaldetail.mdate As Invdate,Journaldetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Sale.Gross As Gross,Sale.Invdate As mdate FROM (sale INNER JOIN adjustvalue ON sale.invno = adjustvalue.Tono) INNER JOIN Journaldetail ON adjustvalue.Fromno = Journaldetail.mno Where adjustvalue.type = (20) And adjustvalue.Totype = 'Distribution' And Sale.Invno = '" & BillNoSql & "' And Journaldetail.Cramount > (0)"
            ' UNION, not UNION ALL, so two parts yielding rows identical in every column collapse
            ' into one row. Two equal adjustments between the same pair of documents would
            ' therefore appear once.
            Qur14 = "" & Qur3 & " UNION " & Qur4 & " UNION " & Qur5 & " UNION " & Qur6 & " UNION " & Qur7 & " UNION " & Qur8 & ""
            ' This is the rebuilt credit-note part. It has a literal FromWhere of '0' and drops
            ' the Gross and mdate columns. With '0', the loop's type-1 test (not equal to 1)
            ' always assigns the message for these rows.
            Qur5 = "SELECT 'CDT-' + Credit.Creditno As Invno,'0' as FRomWhere, Credit.Creditdate As Invdate,Credit.Gross As BillAmt,adjustvalue.amount As PaidAmt FROM (sale INNER JOIN adjustvalue ON sale.invno = adjustvalue.Tono) INNER JOIN credit ON adjustvalue.Fromno = credit.creditno Where adjustvalue.type = (3) And adjustvalue.Totype = 'Distribution' And Sale.Invno = '" & BillNoSql & "'"
            ' The rebuilt receipt part joins [Money] to take its fromWhere value, and the brackets
            ' quote the table name Money. For type 1 these rows assign the message unless that
            ' fromWhere equals 1.
            Qur7 = "SELECT 'MRT-' + Moneydetail.Mno As Invno,[Money].fromWhere as FRomWhere,  Moneydetail.mdate As Invdate,Moneydetail.cramount As BillAmt,adjustvalue.amount As PaidAmt FROM ((sale INNER JOIN adjustvalue ON sale.invno = adjustvalue.Tono) INNER JOIN moneydetail ON adjustvalue.Fromno = Moneydetail.mno) Inner Join [Money] on moneydetail.mno = [money].mno Where adjustvalue.type = (15) And adjustvalue.Totype = 'Distribution' And Sale.Invno = '" & BillNoSql & "' And Moneydetail.Cramount > (0)"
            ' This two-part union is what the type-1 Open runs. It contains credit notes and
            ' type-15 receipts aimed at the sale, both carrying FromWhere.
            Qur14 = Qur5 & " UNION " & Qur7
        ElseIf P_Type = 2 Then
            ' This is the transfer-out header row, with the same layout as the sale header: blank
            ' Invno, zero amounts, and the document's Gross and date.
            Qur3 = "SELECT '' As Invno,Transferout.Invdate As Invdate,'0' As BillAmt,'0' As PaidAmt,Transferout.Gross As Gross,Transferout.Invdate As mdate FROM Transferout Where Transferout.Invno = '" & BillNoSql & "'"
            ' For transfer-outs, credit notes can be linked either way. Type 31 has the transfer
            ' as Fromno, and type 3 with Totype 'TransferOut' has the credit as Fromno. Receipts
            ' use type 32 or 15, and journals use type 20.
            Qur4 = "SELECT 'CDT-' + Credit.Creditno As Invno,Credit.Creditdate As Invdate,Credit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Transferout.Gross As Gross,Transferout.Invdate As mdate FROM (Transferout INNER JOIN adjustvalue ON Transferout.invno = adjustvalue.fromno) INNER JOIN credit ON adjustvalue.tono = credit.creditno Where adjustvalue.type = (31) And Transferout.Invno = '" & BillNoSql & "'"
            Qur5 = "SELECT 'CDT-' + Credit.Creditno As Invno,Credit.Creditdate As Invdate,Credit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Transferout.Gross As Gross,Transferout.Invdate As mdate FROM (Transferout INNER JOIN adjustvalue ON Transferout.invno = adjustvalue.Tono) INNER JOIN credit ON adjustvalue.Fromno = credit.creditno Where adjustvalue.type = (3) And adjustvalue.Totype = 'TransferOut' And Transferout.Invno = '" & BillNoSql & "'"
            Qur6 = "SELECT 'MRT-' + Moneydetail.Mno As Invno,Moneydetail.mdate As Invdate,Moneydetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Transferout.Gross As Gross,Transferout.Invdate As mdate FROM (Transferout INNER JOIN adjustvalue ON Transferout.invno = adjustvalue.fromno) INNER JOIN Moneydetail ON adjustvalue.tono = Moneydetail.mno Where adjustvalue.type = (32) And Transferout.Invno = '" & BillNoSql & "' And Moneydetail.Cramount > (0)"
            Qur7 = "SELECT 'MRT-' + Moneydetail.Mno As Invno,Moneydetail.mdate As Invdate,Moneydetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Transferout.Gross As Gross,Transferout.Invdate As mdate FROM (Transferout INNER JOIN adjustvalue ON Transferout.invno = adjustvalue.Tono) INNER JOIN Moneydetail ON adjustvalue.Fromno = Moneydetail.mno Where adjustvalue.type = (15) And adjustvalue.Totype = 'TransferOut' And Transferout.Invno = '" & BillNoSql & "' And Moneydetail.Cramount > (0)"
            Qur8 = "SELECT 'JRN-' + Journaldetail.Mno As Invno,Journaldetail.mdate As Invdate,Journaldetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Transferout.Gross As Gross,Transferout.Invdate As mdate FROM (Transferout INNER JOIN adjustvalue ON Transferout.invno = adjustvalue.Tono) INNER JOIN Journaldetail ON adjustvalue.Fromno = Journaldetail.mno Where adjustvalue.type = (20) And adjustvalue.Totype = 'TransferOut' And Transferout.Invno = '" & BillNoSql & "' And Journaldetail.Cramount > (0)"
            ' This is the six-part union for transfer-outs; UNION again folds identical rows.
            Qur14 = "" & Qur3 & " UNION " & Qur4 & " UNION " & Qur5 & " UNION " & Qur6 & " UNION " & Qur7 & "  UNION " & Qur8 & ""
            ' The rebuilt credit-note part for transfer-outs has FromWhere '0'. The type-2 test
            ' compares against 2, so these rows always assign the message.
            Qur5 = "SELECT 'CDT-' + Credit.Creditno As Invno,'0' as FRomWhere, Credit.Creditdate As Invdate,Credit.Gross As BillAmt,adjustvalue.amount As PaidAmt FROM (transferout INNER JOIN adjustvalue ON transferout.invno = adjustvalue.Tono) INNER JOIN credit ON adjustvalue.Fromno = credit.creditno Where adjustvalue.type = (3) And adjustvalue.Totype = 'TransferOut' And transferout.Invno = '" & BillNoSql & "'"
            ' The rebuilt receipt part takes [Money].fromWhere. For type 2 these rows assign the
            ' message unless fromWhere equals 2.
            Qur7 = "SELECT 'MRT-' + Moneydetail.Mno As Invno,[Money].fromWhere as FRomWhere,  Moneydetail.mdate As Invdate,Moneydetail.cramount As BillAmt,adjustvalue.amount As PaidAmt FROM ((transferout INNER JOIN adjustvalue ON transferout.invno = adjustvalue.Tono) INNER JOIN moneydetail ON adjustvalue.Fromno = Moneydetail.mno) Inner Join [Money] on moneydetail.mno = [money].mno Where adjustvalue.type = (15) And adjustvalue.Totype = 'TransferOut' And transferout.Invno = '" & BillNoSql & "' And Moneydetail.Cramount > (0)"
            ' This union of the two FromWhere parts is the query opened for type 2.
            Qur14 = Qur5 & " UNION " & Qur7
        ElseIf P_Type = 3 Then
            ' The credit-note header is keyed by Creditno, and its Gross and Creditdate fill the
            ' Gross and mdate columns of every row in this branch.
            Qur3 = "SELECT '' As Invno,Credit.Creditdate As Invdate,'0' As BillAmt,'0' As PaidAmt,Credit.Gross As Gross,Credit.Creditdate As mdate FROM Credit Where Credit.Creditno = '" & BillNoSql & "'"
            ' The parts differ by which side the credit sits on. Sales link with type 1 (credit as
            ' Tono) or type 3 'Distribution' (credit as Fromno). Transfer-outs link with type 31
            ' or type 3 'TransferOut'. Journals link with type 20 or 21 and Totype 'CreditNote'.
            Qur4 = "SELECT 'SALE-' + Sale.Invno As Invno,Sale.Invdate As Invdate,Sale.Gross As BillAmt,adjustvalue.amount As PaidAmt,Credit.Gross As Gross,Credit.Creditdate As mdate FROM (Credit INNER JOIN adjustvalue ON adjustvalue.tono = credit.creditno) INNER JOIN Sale ON Sale.invno = adjustvalue.fromno Where adjustvalue.type = (1) And Credit.Creditno = '" & BillNoSql & "'"
            Qur5 = "SELECT 'SALE-' + Sale.Invno As Invno,Sale.Invdate As Invdate,Sale.Gross As BillAmt,adjustvalue.amount As PaidAmt,Credit.Gross As Gross,Credit.Creditdate As mdate FROM (Credit INNER JOIN adjustvalue ON adjustvalue.Fromno = credit.creditno) INNER JOIN Sale ON Sale.invno = adjustvalue.Tono Where adjustvalue.type = (3) And adjustvalue.Totype = 'Distribution' And Credit.Creditno = '" & BillNoSql & "'"
            Qur6 = "SELECT 'TOUT-' + Transferout.Invno As Invno,Transferout.Invdate As Invdate,Transferout.Gross As BillAmt,adjustvalue.amount As PaidAmt,Credit.Gross As Gross,Credit.Creditdate As mdate FROM (Credit INNER JOIN adjustvalue ON adjustvalue.tono = credit.creditno) INNER JOIN Transferout ON Transferout.invno = adjustvalue.fromno Where adjustvalue.type = (31) And Credit.Creditno = '" & BillNoSql & "'"
            Qur7 = "SELECT 'TOUT-' + Transferout.Invno As Invno,Transferout.Invdate As Invdate,Transferout.Gross As BillAmt,adjustvalue.amount As PaidAmt,Credit.Gross As Gross,Credit.Creditdate As mdate FROM (Credit INNER JOIN adjustvalue ON adjustvalue.Fromno = credit.creditno) INNER JOIN Transferout ON Transferout.invno = adjustvalue.Tono Where adjustvalue.type = (3) And adjustvalue.Totype = 'TransferOut' And Credit.Creditno = '" & BillNoSql & "'"
            ' Only debit-side journal lines (dramount > 0) are listed against a credit note, and
            ' BillAmt comes from that dramount.
            Qur8 = "SELECT 'JRN-' + Journaldetail.Mno As Invno,Journaldetail.mdate As Invdate,Journaldetail.dramount As BillAmt,adjustvalue.amount As PaidAmt,Credit.Gross As Gross,Credit.Creditdate As mdate FROM (Credit INNER JOIN adjustvalue ON adjustvalue.tono = credit.creditno) INNER JOIN Journaldetail ON Journaldetail.Mno = adjustvalue.fromno Where adjustvalue.type In (20,21) And adjustvalue.Totype = 'CreditNote' And Credit.Creditno = '" & BillNoSql & "' And Journaldetail.dramount > (0)"
            Qur14 = "" & Qur3 & " UNION " & Qur4 & " UNION " & Qur5 & " UNION " & Qur6 & " UNION " & Qur7 & "  UNION " & Qur8 & ""
            Qur4 = "SELECT 'SALE-' + Sale.Invno As Invno,Sale.Invdate As Invdate,Sale.Gross As BillAmt,adjustvalue.amount As PaidAmt,Credit.Gross As Gross,Credit.Creditdate As mdate,'0' as FromWhere FROM (Credit INNER JOIN adjustvalue ON adjustvalue.tono = credit.creditno) INNER JOIN Sale ON Sale.invno = adjustvalue.fromno Where adjustvalue.type = (1) And Credit.Creditno = '" & BillNoSql & "'"
            Qur5 = "SELECT 'SALE-' + Sale.Invno As Invno,Sale.Invdate As Invdate,Sale.Gross As BillAmt,adjustvalue.amount As PaidAmt,Credit.Gross As Gross,Credit.Creditdate As mdate,'1' as FromWhere FROM (Credit INNER JOIN adjustvalue ON adjustvalue.Fromno = credit.creditno) INNER JOIN Sale ON Sale.invno = adjustvalue.Tono Where adjustvalue.type = (3) And adjustvalue.Totype = 'Distribution' And Credit.Creditno = '" & BillNoSql & "'"
            Qur6 = "SELECT 'TOUT-' + Transferout.Invno As Invno,Transferout.Invdate As Invdate,Transferout.Gross As BillAmt,adjustvalue.amount As PaidAmt,Credit.Gross As Gross,Credit.Creditdate As mdate, '0' as FromWhere FROM (Credit INNER JOIN adjustvalue ON adjustvalue.tono = credit.creditno) INNER JOIN Transferout ON Transferout.invno = adjustvalue.fromno Where adjustvalue.type = (31) And Credit.Creditno = '" & BillNoSql & "'"
            Qur7 = "SELECT 'TOUT-' + Transferout.Invno As Invno,Transferout.Invdate As Invdate,Transferout.Gross As BillAmt,adjustvalue.amount As PaidAmt,Credit.Gross As Gross,Credit.Creditdate As mdate, '1' as FromWhere FROM (Credit INNER JOIN adjustvalue ON adjustvalue.Fromno = credit.creditno) INNER JOIN Transferout ON Transferout.invno = adjustvalue.Tono Where adjustvalue.type = (3) And adjustvalue.Totype = 'TransferOut' And Credit.Creditno = '" & BillNoSql & "'"
            ' This four-part union is the text opened for type 3. It has no header row and no
            ' journal part.
            Qur14 = Qur4 & " UNION " & Qur5 & " UNION " & Qur6 & " UNION " & Qur7
        ElseIf P_Type = 4 Then
            ' This is the receipt header row. Gross is the receipt's credit-side amount rather
            ' than a document total.
            Qur3 = "SELECT '' As Invno,[Money].mdate As Invdate,'0' As BillAmt,'0' As PaidAmt,Moneydetail.Cramount As Gross,[Money].mdate As mdate FROM [Money] Where [Money].mno = '" & BillNoSql & "' And moneydetail.cramount > (0)"
            ' The parts are sales with type 11 (receipt as Tono) or type 15 'Distribution'
            ' (receipt as Fromno), and transfer-outs with type 32 or type 15 'TransferOut'. Every
            ' part keeps only Moneydetail lines with Cramount > 0.
            Qur4 = "SELECT 'SALE-' + Sale.Invno As Invno,Sale.Invdate As Invdate,Sale.Gross As BillAmt,adjustvalue.amount As PaidAmt,Moneydetail.Cramount As Gross,[Money].mdate As mdate FROM (moneydetail INNER JOIN adjustvalue ON adjustvalue.tono = moneydetail.mno) INNER JOIN Sale ON Sale.invno = adjustvalue.fromno Where adjustvalue.type = (11) And Moneydetail.Cramount > (0) And Moneydetail.mno = '" & BillNoSql & "'"
            Qur5 = "SELECT 'SALE-' + Sale.Invno As Invno,Sale.Invdate As Invdate,Sale.Gross As BillAmt,adjustvalue.amount As PaidAmt,Moneydetail.Cramount As Gross,[Money].mdate As mdate FROM (moneydetail INNER JOIN adjustvalue ON adjustvalue.fromno = moneydetail.mno) INNER JOIN Sale ON Sale.invno = adjustvalue.Tono Where adjustvalue.type = (15) And adjustvalue.Totype = 'Distribution' And Moneydetail.Cramount > (0) And Moneydetail.mno = '" & BillNoSql & "'"
            Qur6 = "SELECT 'TOUT-' + Transferout.Invno As Invno,Transferout.Invdate As Invdate,Transferout.Gross As BillAmt,adjustvalue.amount As PaidAmt,Moneydetail.Cramount As Gross,[Money].mdate As mdate FROM (moneydetail INNER JOIN adjustvalue ON adjustvalue.tono = moneydetail.mno) INNER JOIN Transferout ON Transferout.invno = adjustvalue.fromno Where adjustvalue.type = (32) And Moneydetail.Cramount > (0) And Moneydetail.mno = '" & BillNoSql & "'"
            Qur7 = "SELECT 'TOUT-' + Transferout.Invno As Invno,Transferout.Invdate As Invdate,Transferout.Gross As BillAmt,adjustvalue.amount As PaidAmt,Moneydetail.Cramount As Gross,[Money].mdate As mdate FROM (moneydetail INNER JOIN adjustvalue ON adjustvalue.fromno = moneydetail.mno) INNER JOIN Transferout ON Transferout.invno = adjustvalue.Tono Where adjustvalue.type = (15) And adjustvalue.Totype = 'TransferOut' And Moneydetail.Cramount > (0) And Moneydetail.mno = '" & BillNoSql & "'"
            ' Opening-balance rows count only when their Type is 'Distribution' and dramount is
            ' positive, linked with adjustvalue type 15 and Totype 'Opening'.
            Qur8 = "SELECT 'O-DIST-' + Openingbalance.no1 As Invno,Openingbalance.date As Invdate,Openingbalance.dramount As BillAmt,adjustvalue.amount As PaidAmt,Moneydetail.Cramount As Gross,[Money].mdate As mdate FROM (moneydetail INNER JOIN adjustvalue ON adjustvalue.Fromno = moneydetail.mno) INNER JOIN Openingbalance ON Openingbalance.no1 = adjustvalue.Tono Where Openingbalance.dramount > (0) And Openingbalance.Type = 'Distribution' And adjustvalue.type = (15) And adjustvalue.Totype = 'Opening' And Moneydetail.Cramount > (0) And Moneydetail.mno = '" & BillNoSql & "'"
            Qur14 = "" & Qur3 & " UNION " & Qur4 & " UNION " & Qur5 & " UNION " & Qur6 & " UNION " & Qur7 & " UNION " & Qur8 & ""
            ' In the rebuilt parts, links where the receipt is the Tono (types 11 and 32) get the
            ' literal '1'. Links where it is the Fromno (type 15) take [Money].fromwhere.
            Qur4 = "SELECT 'SALE-' + Sale.Invno As Invno,Sale.Invdate As Invdate,Sale.Gross As BillAmt,adjustvalue.amount As PaidAmt,Moneydetail.Cramount As Gross,[Money].mdate As mdate,'1' as FromWhere FROM ((moneydetail INNER JOIN adjustvalue ON adjustvalue.tono = moneydetail.mno) INNER JOIN Sale ON Sale.invno = adjustvalue.fromno) Inner Join [Money] on moneydetail.mno = [Money].mno Where adjustvalue.type = (11) And Moneydetail.Cramount > (0) And Moneydetail.mno = '" & BillNoSql & "'"
            Qur5 = "SELECT 'SALE-' + Sale.Invno As Invno,Sale.Invdate As Invdate,Sale.Gross As BillAmt,adjustvalue.amount As PaidAmt,Moneydetail.Cramount As Gross,[Money].mdate As mdate,[Money].fromwhere as FromWhere FROM ((moneydetail INNER JOIN adjustvalue ON adjustvalue.fromno = moneydetail.mno) INNER JOIN Sale ON Sale.invno = adjustvalue.Tono) Inner Join [Money] on moneydetail.mno=[Money].mno  Where adjustvalue.type = (15) And adjustvalue.Totype = 'Distribution' And Moneydetail.Cramount > (0) And Moneydetail.mno = '" & BillNoSql & "'"
            Qur6 = "SELECT 'TOUT-' + Transferout.Invno As Invno,Transferout.Invdate As Invdate,Transferout.Gross As BillAmt,adjustvalue.amount As PaidAmt,Moneydetail.Cramount As Gross,[Money].mdate As mdate,'1' as FromWhere FROM ((moneydetail INNER JOIN adjustvalue ON adjustvalue.tono = moneydetail.mno) INNER JOIN Transferout ON Transferout.invno = adjustvalue.fromno) Inner Join [Money] on moneydetail.mno = [money].mno Where adjustvalue.type = (32) And Moneydetail.Cramount > (0) And Moneydetail.mno = '" & BillNoSql & "'"
            Qur7 = "SELECT 'TOUT-' + Transferout.Invno As Invno,Transferout.Invdate As Invdate,Transferout.Gross As BillAmt,adjustvalue.amount As PaidAmt,Moneydetail.Cramount As Gross,[Money].mdate As mdate,[Money].fromwhere as FromWhere FROM ((moneydetail INNER JOIN adjustvalue ON adjustvalue.fromno = moneydetail.mno) INNER JOIN Transferout ON Transferout.invno = adjustvalue.Tono) Inner Join [Money] on moneydetail.mno = [Money].mno Where adjustvalue.type = (15) And adjustvalue.Totype = 'TransferOut' And Moneydetail.Cramount > (0) And Moneydetail.mno = '" & BillNoSql & "'"
            ' This union is opened for type 4. Rows with literal '1' always assign "ADJUSTED IN".
            ' Type-15 rows assign it unless their fromwhere is 0, or assign the bill-collection
            ' message when it is 8.
            Qur14 = Qur4 & " UNION " & Qur5 & " UNION " & Qur6 & " UNION " & Qur7
        ElseIf P_Type = 5 Then
            ' This is the journal header row; Gross is the journal's credit-side amount.
            Qur3 = "SELECT '' As Invno,Journal.mdate As Invdate,'0' As BillAmt,'0' As PaidAmt,Journaldetail.Cramount As Gross,Journal.mdate As mdate FROM Journal Where Journal.mno = '" & BillNoSql & "' And Journaldetail.cramount > (0)"
            ' The first five parts start from credit-side lines of the journal (Cramount > 0).
            ' They follow its links to sales, transfer-outs, credit notes, opening balances
            ' ('opening' or 'openingCR') and debit-side lines of other journals.
            Qur4 = "SELECT 'SALE-' + Sale.Invno As Invno,Sale.Invdate As Invdate,Sale.Gross As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.cramount As Gross,Journal.mdate As mdate FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Journaldetail.mno) INNER JOIN Sale ON Sale.invno = adjustvalue.Tono Where Journaldetail.Cramount > (0) And adjustvalue.type = (20) And adjustvalue.Totype = 'Distribution' And Journaldetail.mno = '" & BillNoSql & "'"
            Qur5 = "SELECT 'TOUT-' + Transferout.Invno As Invno,Transferout.Invdate As Invdate,Transferout.Gross As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.cramount As Gross,Journal.mdate As mdate FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Journaldetail.mno) INNER JOIN Transferout ON Transferout.invno = adjustvalue.Tono Where Journaldetail.Cramount > (0) And adjustvalue.type = (20) And adjustvalue.Totype = 'TransferOut' And Journaldetail.mno = '" & BillNoSql & "'"
            Qur6 = "SELECT 'CDT-' + Credit.Creditno As Invno,Credit.Creditdate As Invdate,Credit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.cramount As Gross,Journal.mdate As mdate FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Journaldetail.mno) INNER JOIN Credit ON Credit.Creditno = adjustvalue.Tono Where Journaldetail.Cramount > (0) And ((adjustvalue.type) In (20,21)) And adjustvalue.Totype = 'CreditNote' And Journaldetail.mno = '" & BillNoSql & "'"
            Qur7 = "SELECT 'O-DIST-' + Openingbalance.no1 As Invno,Openingbalance.date As Invdate,Openingbalance.dramount As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.cramount As Gross,Journal.mdate As mdate FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Journaldetail.mno) INNER JOIN openingbalance ON openingbalance.no1 = adjustvalue.Tono Where Journaldetail.Cramount > (0) And (((adjustvalue.type) In (20,21)) AND ((adjustvalue.totype) In ('opening','openingCR'))) And Journaldetail.mno = '" & BillNoSql & "'"
            ' Journaldetail is joined to itself under the alias Journaldetail_1, so the linked
            ' journal's lines can be read next to this journal's lines.
            Qur8 = "SELECT 'JRN-' + Journaldetail_1.Mno As Invno,Journaldetail_1.mdate As Invdate,Journaldetail_1.dramount As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.cramount As Gross,Journal.mdate As mdate FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Journaldetail.mno) INNER JOIN Journaldetail As Journaldetail_1 ON Journaldetail_1.mno = adjustvalue.Tono Where Journaldetail.Cramount > (0) And Journaldetail_1.dramount > (0) And ((adjustvalue.type) In (20,21)) And adjustvalue.Totype = 'Journal' And Journaldetail.mno = '" & BillNoSql & "'"
            ' The remaining parts start from debit-side lines (dramount > 0), so their Gross is
            ' dramount. They follow links to purchases and transfer-ins (type 21), credit notes,
            ' opening credits and credit-side lines of other journals.
            Qur10 = "SELECT 'PUR-' + Purchase.Sno As Invno,Purchase.Sdate As Invdate,Purchase.Gross As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.dramount As Gross,Journal.mdate As mdate FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.fromno = Journaldetail.mno) INNER JOIN Purchase ON Purchase.Sno = adjustvalue.Tono Where adjustvalue.type = (21) And adjustvalue.Totype = 'Purchase' And Journaldetail.dramount > (0) And Journaldetail.mno = '" & BillNoSql & "'"
            Qur11 = "SELECT 'TIN-' + Transferin.Sno As Invno,Transferin.Sdate As Invdate,Transferin.Gross As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.dramount As Gross,Journal.mdate As mdate FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.fromno = Journaldetail.mno) INNER JOIN Transferin ON Transferin.Sno = adjustvalue.Tono Where adjustvalue.type = (21) And adjustvalue.Totype = 'TransferIn' And Journaldetail.dramount > (0) And Journaldetail.mno = '" & BillNoSql & "'"
            Qur12 = "SELECT 'CDT-' + Credit.Creditno As Invno,Credit.Creditdate As Invdate,Credit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.dramount As Gross,Journal.mdate As mdate FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Journaldetail.mno) INNER JOIN Credit ON Credit.Creditno = adjustvalue.Tono Where Journaldetail.dramount > (0) And ((adjustvalue.type) In (20,21)) And adjustvalue.Totype = 'CreditNote' And Journaldetail.mno = '" & BillNoSql & "'"
            Qur13 = "SELECT 'O-CDT-' + Openingbalance.no1 As Invno,Openingbalance.date As Invdate,Openingbalance.cramount As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.dramount As Gross,Journal.mdate As mdate FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Journaldetail.mno) INNER JOIN openingbalance ON openingbalance.no1 = adjustvalue.Tono Where Journaldetail.dramount > (0) And (((adjustvalue.type) In (20,21)) AND ((adjustvalue.totype) In ('opening','openingCR'))) And Journaldetail.mno = '" & BillNoSql & "'"
            ' Qur14 briefly holds the last part on its own. The next line reads it as the eleventh
            ' piece before overwriting Qur14 with the whole union, and this works because the
            ' right side is built before the assignment.
            Qur14 = "SELECT 'JRN-' + Journaldetail_1.Mno As Invno,Journaldetail_1.mdate As Invdate,Journaldetail_1.dramount As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.dramount As Gross,Journal.mdate As mdate FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Journaldetail.mno) INNER JOIN Journaldetail As Journaldetail_1 ON Journaldetail_1.mno = adjustvalue.Tono Where Journaldetail.dramount > (0) And Journaldetail_1.cramount > (0) And ((adjustvalue.type) In (20,21)) And adjustvalue.Totype = 'Journal' And Journaldetail.mno = '" & BillNoSql & "'"
            ' This eleven-part union is opened for type 5. It has no FromWhere column, and the
            ' loop has no P_Type 5 branch, so this type never assigns a message.
            Qur14 = "" & Qur3 & " UNION " & Qur4 & " UNION " & Qur5 & " UNION " & Qur6 & " UNION " & Qur7 & " UNION " & Qur8 & " UNION " & Qur10 & " UNION " & Qur11 & " UNION " & Qur12 & " UNION " & Qur13 & " UNION " & Qur14 & ""
        ElseIf P_Type = 6 Then
            ' This is the purchase header row, keyed by Sno, which is the purchase's own number
            ' here.
            Qur3 = "SELECT '' As Invno,Purchase.Sdate As Invdate,'0' As BillAmt,'0' As PaidAmt,Purchase.gross As Gross,Purchase.Sdate As mdate FROM Purchase Where Purchase.Sno = '" & BillNoSql & "'"
            ' Debit notes link with type 6 (purchase as Fromno) or type 11 'Purchase' (debit as
            ' Fromno). Voucher lines link with type 7 or type 4 'Purchase', and only debit-side
            ' voucher lines count.
            Qur4 = "SELECT 'DBT-' + Debit.Creditno As Invno,Debit.Creditdate As Invdate,Debit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Purchase.Gross As Gross,Purchase.Sdate As mdate FROM (Purchase INNER JOIN adjustvalue ON Purchase.Sno = adjustvalue.fromno) INNER JOIN Debit ON adjustvalue.tono = Debit.creditno Where adjustvalue.type = (6) And Purchase.Sno = '" & BillNoSql & "'"
            Qur5 = "SELECT 'CDT-' + Debit.Creditno As Invno,Debit.Creditdate As Invdate,Debit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Purchase.Gross As Gross,Purchase.Sdate As mdate FROM (Purchase INNER JOIN adjustvalue ON Purchase.Sno = adjustvalue.Tono) INNER JOIN Debit ON adjustvalue.Fromno = Debit.creditno Where adjustvalue.type = (11) And adjustvalue.Totype = 'Purchase' And Purchase.Sno = '" & BillNoSql & "'"
            Qur6 = "SELECT 'VHR-' + Voucherdetail.Mno As Invno,Voucherdetail.mdate As Invdate,Voucherdetail.dramount As BillAmt,adjustvalue.amount As PaidAmt,Purchase.Gross As Gross,Purchase.Sdate As mdate FROM (Purchase INNER JOIN adjustvalue ON Purchase.Sno = adjustvalue.fromno) INNER JOIN Voucherdetail ON adjustvalue.tono = Voucherdetail.mno Where adjustvalue.type = (7) And Purchase.Sno = '" & BillNoSql & "' And Voucherdetail.dramount > (0)"
            Qur7 = "SELECT 'VHR-' + Voucherdetail.Mno As Invno,Voucherdetail.mdate As Invdate,Voucherdetail.dramount As BillAmt,adjustvalue.amount As PaidAmt,Purchase.Gross As Gross,Purchase.Sdate As mdate FROM (Purchase INNER JOIN adjustvalue ON Purchase.Sno = adjustvalue.Tono) INNER JOIN Voucherdetail ON adjustvalue.Fromno = Voucherdetail.mno Where adjustvalue.type = (4) And adjustvalue.Totype = 'Purchase' And Purchase.Sno = '" & BillNoSql & "' And Voucherdetail.dramount > (0)"
            ' The journal part filters on Journaldetail.dramount > 0 but reports cramount as
            ' BillAmt.
            Qur8 = "SELECT 'JRN-' + Journaldetail.Mno As Invno,Journaldetail.mdate As Invdate,Journaldetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Purchase.Gross As Gross,Purchase.Sdate As mdate FROM (Purchase INNER JOIN adjustvalue ON Purchase.Sno = adjustvalue.Tono) INNER JOIN Journaldetail ON adjustvalue.Fromno = Journaldetail.mno Where adjustvalue.type = (21) And adjustvalue.Totype = 'Purchase' And Purchase.Sno = '" & BillNoSql & "' And Journaldetail.dramount > (0)"
            Qur14 = "" & Qur3 & " UNION " & Qur4 & " UNION " & Qur5 & " UNION " & Qur6 & " UNION " & Qur7 & " UNION " & Qur8 & ""
            ' In the rebuilt parts, links where the purchase is the Fromno (types 6 and 7) get
            ' '1', the type-11 debit link gets '0', and the type-4 voucher link takes
            ' Voucher.Fromwhere. With the type-6 test (not equal to 1), '0' rows always assign the
            ' message and '1' rows never do.
            Qur4 = "SELECT 'DBT-' + Debit.Creditno As Invno,Debit.Creditdate As Invdate,Debit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Purchase.Gross As Gross,Purchase.Sdate As mdate,'1' As Fromwhere FROM (Purchase INNER JOIN adjustvalue ON Purchase.Sno = adjustvalue.fromno) INNER JOIN Debit ON adjustvalue.tono = Debit.creditno Where adjustvalue.type = (6) And Purchase.Sno = '" & BillNoSql & "'"
            Qur5 = "SELECT 'CDT-' + Debit.Creditno As Invno,Debit.Creditdate As Invdate,Debit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Purchase.Gross As Gross,Purchase.Sdate As mdate,'0' as Fromwhere FROM (Purchase INNER JOIN adjustvalue ON Purchase.Sno = adjustvalue.Tono) INNER JOIN Debit ON adjustvalue.Fromno = Debit.creditno Where adjustvalue.type = (11) And adjustvalue.Totype = 'Purchase' And Purchase.Sno = '" & BillNoSql & "'"
            Qur6 = "SELECT 'VHR-' + Voucherdetail.Mno As Invno,Voucherdetail.mdate As Invdate,Voucherdetail.dramount As BillAmt,adjustvalue.amount As PaidAmt,Purchase.Gross As Gross,Purchase.Sdate As mdate, '1' as Fromwhere FROM ((Purchase INNER JOIN adjustvalue ON Purchase.Sno = adjustvalue.fromno) INNER JOIN Voucherdetail ON adjustvalue.tono = Voucherdetail.mno) Inner Join Voucher On Voucherdetail.mno = Voucher.Mno Where adjustvalue.type = (7) And Purchase.Sno = '" & BillNoSql & "' And Voucherdetail.dramount > (0)"
            Qur7 = "SELECT 'VHR-' + Voucherdetail.Mno As Invno,Voucherdetail.mdate As Invdate,Voucherdetail.dramount As BillAmt,adjustvalue.amount As PaidAmt,Purchase.Gross As Gross,Purchase.Sdate As mdate, Voucher.Fromwhere as Fromwhere FROM ((Purchase INNER JOIN adjustvalue ON Purchase.Sno = adjustvalue.Tono) INNER JOIN Voucherdetail ON adjustvalue.Fromno = Voucherdetail.mno) Inner Join Voucher on Voucherdetail.mno = Voucher.Mno Where adjustvalue.type = (4) And adjustvalue.Totype = 'Purchase' And Purchase.Sno = '" & BillNoSql & "' And Voucherdetail.dramount > (0)"
            ' This four-part union is the text opened for type 6.
            Qur14 = Qur4 & " UNION " & Qur5 & " UNION " & Qur6 & " UNION " & Qur7
        ElseIf P_Type = 7 Then
            ' This is the transfer-in header row, keyed by Sno like a purchase.
            Qur3 = "SELECT '' As Invno,Transferin.Sdate As Invdate,'0' As BillAmt,'0' As PaidAmt,Transferin.gross As Gross,Transferin.Sdate As mdate FROM Transferin Where Transferin.Sno = '" & BillNoSql & "'"
            ' The links mirror purchases with other type codes: debit notes with 8 or 11
            ' 'TransferIn', vouchers with 9 or 4 'TransferIn', and journals with 21 'TransferIn'.
            Qur4 = "SELECT 'DBT-' + Debit.Creditno As Invno,Debit.Creditdate As Invdate,Debit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Transferin.Gross As Gross,Transferin.Sdate As mdate FROM (Transferin INNER JOIN adjustvalue ON Transferin.Sno = adjustvalue.fromno) INNER JOIN Debit ON adjustvalue.tono = Debit.creditno Where adjustvalue.type = (8) And Transferin.Sno = '" & BillNoSql & "'"
            Qur5 = "SELECT 'CDT-' + Debit.Creditno As Invno,Debit.Creditdate As Invdate,Debit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Transferin.Gross As Gross,Transferin.Sdate As mdate FROM (Transferin INNER JOIN adjustvalue ON Transferin.Sno = adjustvalue.Tono) INNER JOIN Debit ON adjustvalue.Fromno = Debit.creditno Where adjustvalue.type = (11) And adjustvalue.Totype = 'TransferIn' And Transferin.Sno = '" & BillNoSql & "'"
            Qur6 = "SELECT 'VHR-' + Voucherdetail.Mno As Invno,Voucherdetail.mdate As Invdate,Voucherdetail.dramount As BillAmt,adjustvalue.amount As PaidAmt,Transferin.Gross As Gross,Transferin.Sdate As mdate FROM (Transferin INNER JOIN adjustvalue ON Transferin.Sno = adjustvalue.fromno) INNER JOIN Voucherdetail ON adjustvalue.tono = Voucherdetail.mno Where adjustvalue.type = (9) And Transferin.Sno = '" & BillNoSql & "' And Voucherdetail.dramount > (0)"
            Qur7 = "SELECT 'VHR-' + Voucherdetail.Mno As Invno,Voucherdetail.mdate As Invdate,Voucherdetail.dramount As BillAmt,adjustvalue.amount As PaidAmt,Transferin.Gross As Gross,Transferin.Sdate As mdate FROM (Transferin INNER JOIN adjustvalue ON Transferin.Sno = adjustvalue.Tono) INNER JOIN Voucherdetail ON adjustvalue.Fromno = Voucherdetail.mno Where adjustvalue.type = (4) And adjustvalue.Totype = 'TransferIn' And Transferin.Sno = '" & BillNoSql & "' And Voucherdetail.dramount > (0)"
            Qur8 = "SELECT 'JRN-' + Journaldetail.Mno As Invno,Journaldetail.mdate As Invdate,Journaldetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Transferin.Gross As Gross,Transferin.Sdate As mdate FROM (Transferin INNER JOIN adjustvalue ON Transferin.Sno = adjustvalue.Tono) INNER JOIN Journaldetail ON adjustvalue.Fromno = Journaldetail.mno Where adjustvalue.type = (21) And adjustvalue.Totype = 'TransferIn' And Transferin.Sno = '" & BillNoSql & "' And Journaldetail.dramount > (0)"
            ' This union stays the opened text for type 7. No FromWhere rebuild follows it, and
            ' the loop has no P_Type 7 branch, so no message is assigned.
            Qur14 = "" & Qur3 & " UNION " & Qur4 & " UNION " & Qur5 & " UNION " & Qur6 & " UNION " & Qur7 & " UNION " & Qur8 & ""
        ElseIf P_Type = 8 Then
            ' This is the debit-note header row, keyed by Creditno in the Debit table.
            Qur3 = "SELECT '' As Invno,Debit.Creditdate As Invdate,'0' As BillAmt,'0' As PaidAmt,Debit.gross As Gross,Debit.Creditdate As mdate FROM Debit Where Debit.Creditno = '" & BillNoSql & "'"
            ' From here on the column layout adds Sno and Sdate. Sno is the prefixed number of the
            ' linked document (for example PUR-12), Sdate is its date, and Invno and Invdate are
            ' that document's own invoice number and date. The Open below sorts types 8 and 9 by
            ' Sdate, Sno to match.
            Qur4 = "SELECT 'PUR-' + Purchase.Sno As Sno,Purchase.Sdate As Sdate,Purchase.Invno As Invno,Purchase.Invdate As Invdate,Purchase.Gross As BillAmt,adjustvalue.amount As PaidAmt,Debit.Gross As Gross,Debit.Creditdate As mdate FROM (Debit INNER JOIN adjustvalue ON adjustvalue.tono = Debit.creditno) INNER JOIN Purchase ON Purchase.Sno = adjustvalue.fromno Where adjustvalue.type = (6) And Debit.Creditno = '" & BillNoSql & "'"
            Qur5 = "SELECT 'PUR-' + Purchase.Sno As Sno,Purchase.Sdate As Sdate,Purchase.Invno As Invno,Purchase.Invdate As Invdate,Purchase.Gross As BillAmt,adjustvalue.amount As PaidAmt,Debit.Gross As Gross,Debit.Creditdate As mdate FROM (Debit INNER JOIN adjustvalue ON adjustvalue.Fromno = Debit.creditno) INNER JOIN Purchase ON Purchase.Sno = adjustvalue.Tono Where adjustvalue.type = (11) And adjustvalue.Totype = 'Purchase' And Debit.Creditno = '" & BillNoSql & "'"
            Qur6 = "SELECT 'TIN-' + Transferin.Sno As Sno,Transferin.Sdate As Sdate,Transferin.Invno As Invno,Transferin.Invdate As Invdate,Transferin.Gross As BillAmt,adjustvalue.amount As PaidAmt,Debit.Gross,Debit.Creditdate As mdate As Gross FROM (Debit INNER JOIN adjustvalue ON adjustvalue.tono = Debit.creditno) INNER JOIN Transferin ON Transferin.Sno = adjustvalue.fromno Where adjustvalue.type = (8) And Debit.Creditno = '" & BillNoSql & "'"
            Qur7 = "SELECT 'TIN-' + Transferin.Sno As Sno,Transferin.Sdate As Sdate,Transferin.Invno As Invno,Transferin.Invdate As Invdate,Transferin.Gross As BillAmt,adjustvalue.amount As PaidAmt,Debit.Gross As Gross,Debit.Creditdate As mdate FROM (Debit INNER JOIN adjustvalue ON adjustvalue.Fromno = Debit.creditno) INNER JOIN Transferin ON Transferin.Sno = adjustvalue.Tono Where adjustvalue.type = (11) And adjustvalue.Totype = 'TransferIn' And Debit.Creditno = '" & BillNoSql & "'"
            ' Journal lines link to the debit note with type 20 or 21 and Totype 'DebitNote'. Sno
            ' and Invno both carry the 'JRN-' number because a journal has no separate invoice
            ' number.
            Qur8 = "SELECT 'JRN-' + Journaldetail.Mno As Sno,Journaldetail.mdate As Sdate,'JRN-' + Journaldetail.Mno As Invno,Journaldetail.mdate As Invdate,Journaldetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Debit.Gross As Gross,Debit.Creditdate As mdate FROM (Debit INNER JOIN adjustvalue ON adjustvalue.tono = Debit.creditno) INNER JOIN Journaldetail ON Journaldetail.Mno = adjustvalue.fromno Where adjustvalue.type In (20,21) And adjustvalue.Totype = 'DebitNote' And Debit.Creditno = '" & BillNoSql & "' And Journaldetail.cramount > (0)"
            Qur14 = "" & Qur3 & " UNION " & Qur4 & " UNION " & Qur5 & " UNION " & Qur6 & " UNION " & Qur7 & " UNION " & Qur8 & ""
            ' In the rebuilt parts FromWhere is '0' where the debit note is the Tono (types 6 and
            ' 8) and '1' where it is the Fromno (type 11). For type 8 only the '0' rows assign the
            ' message.
            Qur4 = "SELECT 'PUR-' + Purchase.Sno As Sno,Purchase.Sdate As Sdate,Purchase.Invno As Invno,Purchase.Invdate As Invdate,Purchase.Gross As BillAmt,adjustvalue.amount As PaidAmt,Debit.Gross As Gross,Debit.Creditdate As mdate,'0' as FromWhere FROM (Debit INNER JOIN adjustvalue ON adjustvalue.tono = Debit.creditno) INNER JOIN Purchase ON Purchase.Sno = adjustvalue.fromno Where adjustvalue.type = (6) And Debit.Creditno = '" & BillNoSql & "'"
            Qur5 = "SELECT 'PUR-' + Purchase.Sno As Sno,Purchase.Sdate As Sdate,Purchase.Invno As Invno,Purchase.Invdate As Invdate,Purchase.Gross As BillAmt,adjustvalue.amount As PaidAmt,Debit.Gross As Gross,Debit.Creditdate As mdate,'1' as FromWhere FROM (Debit INNER JOIN adjustvalue ON adjustvalue.Fromno = Debit.creditno) INNER JOIN Purchase ON Purchase.Sno = adjustvalue.Tono Where adjustvalue.type = (11) And adjustvalue.Totype = 'Purchase' And Debit.Creditno = '" & BillNoSql & "'"
            Qur6 = "SELECT 'TIN-' + Transferin.Sno As Sno,Transferin.Sdate As Sdate,Transferin.Invno As Invno,Transferin.Invdate As Invdate,Transferin.Gross As BillAmt,adjustvalue.amount As PaidAmt,Debit.Gross,Debit.Creditdate As mdate,'0' as FromWhere FROM (Debit INNER JOIN adjustvalue ON adjustvalue.tono = Debit.creditno) INNER JOIN Transferin ON Transferin.Sno = adjustvalue.fromno Where adjustvalue.type = (8) And Debit.Creditno = '" & BillNoSql & "'"
            Qur7 = "SELECT 'TIN-' + Transferin.Sno As Sno,Transferin.Sdate As Sdate,Transferin.Invno As Invno,Transferin.Invdate As Invdate,Transferin.Gross As BillAmt,adjustvalue.amount As PaidAmt,Debit.Gross As Gross,Debit.Creditdate As mdate, '1' as FromWhere FROM (Debit INNER JOIN adjustvalue ON adjustvalue.Fromno = Debit.creditno) INNER JOIN Transferin ON Transferin.Sno = adjustvalue.Tono Where adjustvalue.type = (11) And adjustvalue.Totype = 'TransferIn' And Debit.Creditno = '" & BillNoSql & "'"
            ' This four-part union is opened for type 8, sorted by Sdate and Sno.
            Qur14 = Qur4 & " UNION " & Qur5 & " UNION " & Qur6 & " UNION " & Qur7
        ElseIf P_Type = 9 Then
            ' This is the voucher header row; Gross is the voucher's debit-side amount.
            Qur3 = "SELECT '' As Invno,Voucher.mdate As Invdate,'0' As BillAmt,'0' As PaidAmt,Voucherdetail.dramount As Gross,Voucher.mdate As mdate FROM Voucher Where Voucher.mno = '" & BillNoSql & "' And Voucherdetail.dramount > (0)"
            ' All parts keep only voucher lines with dramount > 0. They follow links to purchases
            ' (type 7 as Tono, type 4 as Fromno), transfer-ins (9 and 4), opening balances of Type
            ' 'Credit', and debit-side lines of journals.
            Qur4 = "SELECT 'PUR-' + Purchase.Sno As Sno,Purchase.Sdate As Sdate,Purchase.Invno As Invno,Purchase.Invdate As Invdate,Purchase.Gross As BillAmt,adjustvalue.amount As PaidAmt,Voucherdetail.dramount As Gross,Voucherdetail.Mdate As mdate FROM (Voucherdetail INNER JOIN adjustvalue ON adjustvalue.tono = Voucherdetail.mno) INNER JOIN Purchase ON Purchase.Sno = adjustvalue.fromno Where adjustvalue.type = (7) And Voucherdetail.dramount > (0) And Voucherdetail.mno = '" & BillNoSql & "'"
            Qur5 = "SELECT 'PUR-' + Purchase.Sno As Sno,Purchase.Sdate As Sdate,Purchase.Invno As Invno,Purchase.Invdate As Invdate,Purchase.Gross As BillAmt,adjustvalue.amount As PaidAmt,Voucherdetail.dramount As Gross,Voucherdetail.Mdate As mdate FROM (Voucherdetail INNER JOIN adjustvalue ON adjustvalue.fromno = Voucherdetail.mno) INNER JOIN Purchase ON Purchase.Sno = adjustvalue.Tono Where adjustvalue.type = (4) And adjustvalue.Totype = 'Purchase' And Voucherdetail.dramount > (0) And Voucherdetail.mno = '" & BillNoSql & "'"
            Qur6 = "SELECT 'TIN-' + Transferin.Sno As Sno,Transferin.Sdate As Sdate,Transferin.Invno As Invno,Transferin.Invdate As Invdate,Transferin.Gross As BillAmt,adjustvalue.amount As PaidAmt,Voucherdetail.dramount As Gross,Voucherdetail.Mdate As mdate FROM (Voucherdetail INNER JOIN adjustvalue ON adjustvalue.tono = Voucherdetail.mno) INNER JOIN Transferin ON Transferin.Sno = adjustvalue.fromno Where adjustvalue.type = (9) And Voucherdetail.dramount > (0) And Voucherdetail.mno = '" & BillNoSql & "'"
            Qur7 = "SELECT 'TIN-' + Transferin.Sno As Sno,Transferin.Sdate As Sdate,Transferin.Invno As Invno,Transferin.Invdate As Invdate,Transferin.Gross As BillAmt,adjustvalue.amount As PaidAmt,Voucherdetail.dramount As Gross,Voucherdetail.Mdate As mdate FROM (Voucherdetail INNER JOIN adjustvalue ON adjustvalue.fromno = Voucherdetail.mno) INNER JOIN Transferin ON Transferin.Sno = adjustvalue.Tono Where adjustvalue.type = (4) And adjustvalue.Totype = 'TransferIn' And Voucherdetail.dramount > (0) And Voucherdetail.mno = '" & BillNoSql & "'"
            Qur8 = "SELECT 'O-DIST-' + Openingbalance.no1 As Sno,Openingbalance.date As Sdate,'O-DIST-' + Openingbalance.no1 As Invno,Openingbalance.date As Invdate,Openingbalance.dramount As BillAmt,adjustvalue.amount As PaidAmt,Voucherdetail.dramount As Gross,Voucherdetail.Mdate As mdate FROM (Voucherdetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Voucherdetail.mno) INNER JOIN Openingbalance ON Openingbalance.no1 = adjustvalue.Tono Where Openingbalance.dramount > (0) And Openingbalance.Type = 'Credit' And adjustvalue.type = (4) And adjustvalue.Totype = 'Opening' And Voucherdetail.dramount > (0) And Voucherdetail.mno = '" & BillNoSql & "'"
            Qur10 = "SELECT 'JRN-' + Journaldetail.Mno As Sno,Journaldetail.mdate As Sdate,'JRN-' + Journaldetail.Mno As Invno,Journaldetail.mdate As Invdate,Journaldetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Voucherdetail.dramount As Gross,Voucherdetail.Mdate As mdate FROM (Voucherdetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Voucherdetail.mno) INNER JOIN Journaldetail ON Journaldetail.Mno = adjustvalue.Tono Where adjustvalue.type = (4) And adjustvalue.Totype = 'Journal' And Voucherdetail.mno = '" & BillNoSql & "' And Journaldetail.dramount > (0)"
            Qur14 = "" & Qur3 & " UNION " & Qur4 & " UNION " & Qur5 & " UNION " & Qur6 & " UNION " & Qur7 & " UNION " & Qur8 & " UNION " & Qur10 & ""
            ' In the rebuilt parts, links where the voucher is the Tono get '1'. Links where it is
            ' the Fromno take Voucher.FromWhere. For type 9 a row assigns the message whenever
            ' FromWhere is not 0, so every '1' row does.
            Qur4 = "SELECT 'PUR-' + Purchase.Sno As Sno,Purchase.Sdate As Sdate,Purchase.Invno As Invno,Purchase.Invdate As Invdate,Purchase.Gross As BillAmt,adjustvalue.amount As PaidAmt,Voucherdetail.dramount As Gross,Voucherdetail.Mdate As mdate,'1' as Fromwhere FROM (Voucherdetail INNER JOIN adjustvalue ON adjustvalue.tono = Voucherdetail.mno) INNER JOIN Purchase ON Purchase.Sno = adjustvalue.fromno Where adjustvalue.type = (7) And Voucherdetail.dramount > (0) And Voucherdetail.mno = '" & BillNoSql & "'"
            Qur5 = "SELECT 'PUR-' + Purchase.Sno As Sno,Purchase.Sdate As Sdate,Purchase.Invno As Invno,Purchase.Invdate As Invdate,Purchase.Gross As BillAmt,adjustvalue.amount As PaidAmt,Voucherdetail.dramount As Gross,Voucherdetail.Mdate As mdate, Voucher.FromWhere as Fromwhere FROM ((Voucherdetail INNER JOIN adjustvalue ON adjustvalue.fromno = Voucherdetail.mno) INNER JOIN Purchase ON Purchase.Sno = adjustvalue.Tono) Inner Join Voucher on Voucherdetail.mno = Voucher.Mno Where adjustvalue.type = (4) And adjustvalue.Totype = 'Purchase' And Voucherdetail.dramount > (0) And Voucherdetail.mno = '" & BillNoSql & "'"
            Qur6 = "SELECT 'TIN-' + Transferin.Sno As Sno,Transferin.Sdate As Sdate,Transferin.Invno As Invno,Transferin.Invdate As Invdate,Transferin.Gross As BillAmt,adjustvalue.amount As PaidAmt,Voucherdetail.dramount As Gross,Voucherdetail.Mdate As mdate, '1' as FromWhere FROM (Voucherdetail INNER JOIN adjustvalue ON adjustvalue.tono = Voucherdetail.mno) INNER JOIN Transferin ON Transferin.Sno = adjustvalue.fromno Where adjustvalue.type = (9) And Voucherdetail.dramount > (0) And Voucherdetail.mno = '" & BillNoSql & "'"
            Qur7 = "SELECT 'TIN-' + Transferin.Sno As Sno,Transferin.Sdate As Sdate,Transferin.Invno As Invno,Transferin.Invdate As Invdate,Transferin.Gross As BillAmt,adjustvalue.amount As PaidAmt,Voucherdetail.dramount As Gross,Voucherdetail.Mdate As mdate, Voucher.Fromwhere as FromWhere FROM ((Voucherdetail INNER JOIN adjustvalue ON adjustvalue.fromno = Voucherdetail.mno) INNER JOIN Transferin ON Transferin.Sno = adjustvalue.Tono) Inner Join Voucher on Voucherdetail.mno = Voucher.Mno Where adjustvalue.type = (4) And adjustvalue.Totype = 'TransferIn' And Voucherdetail.dramount > (0) And Voucherdetail.mno = '" & BillNoSql & "'"
            Qur8 = "SELECT 'O-DIST-' + Openingbalance.no1 As Sno,Openingbalance.date As Sdate,'O-DIST-' + Openingbalance.no1 As Invno,Openingbalance.date As Invdate,Openingbalance.dramount As BillAmt,adjustvalue.amount As PaidAmt,Voucherdetail.dramount As Gross,Voucherdetail.Mdate As mdate, Voucher.FromWhere as Fromwhere FROM ((Voucherdetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Voucherdetail.mno) INNER JOIN Openingbalance ON Openingbalance.no1 = adjustvalue.Tono) Inner Join Voucher on Voucherdetail.mno = Voucher.Mno Where Openingbalance.dramount > (0) And Openingbalance.Type = 'Credit' And adjustvalue.type = (4) And adjustvalue.Totype = 'Opening' And Voucherdetail.dramount > (0) And Voucherdetail.mno = '" & BillNoSql & "'"
            ' This five-part union is opened for type 9. Its message uses Invno and invdate, which
            ' here are the purchase's or transfer-in's own invoice number and date.
            Qur14 = Qur4 & " UNION " & Qur5 & " UNION " & Qur6 & " UNION " & Qur7 & " UNION " & Qur8
        End If
        ' A fresh recordset is created for each call and closed at the end of the function.
        ADOR2 = New ADODB.Recordset
        ' Types below 8 are sorted by Invdate, Invno; types 8 and 9 use Sdate, Sno because those
        ' columns hold their prefixed numbers. The sort matters because the message comes from the
        ' last matching row, so the latest-dated link wins.
        If P_Type < 8 Then
            ' adOpenStatic lets RecordCount return the real number of rows. A forward-only cursor
            ' reports -1 instead.
            ADOR2.Open("" & Qur14 & " Order By Invdate,Invno", P_Con, CursorTypeEnum.adOpenStatic)
        Else
            ADOR2.Open("" & Qur14 & " Order By Sdate,Sno", P_Con, CursorTypeEnum.adOpenStatic)
        End If
        ' With zero rows the loop is skipped and the function returns Nothing.
        SumFlag = ADOR2.RecordCount
        If SumFlag > 0 Then
            ' The label strings are set once per call before the rows are read.
            Bqur = "CREDIT INVOICE - "
            Cqur = "                 "
            ' Each pass formats one row into locals and then checks that row's FromWhere for the
            ' message.
            Do While Not ADOR2.EOF
                ' Header rows carry an empty Invno, so they reach this line with an empty value.
                If ADOR2.Fields("Invno").Value <> "" Then
                    Invno = ADOR2.Fields("Invno").Value
                Else
                    Invno = ""
                End If
                ' IsDate guards the format, so a missing or non-date Invdate gives an empty
                ' BillDate rather than a formatted value.
                If IsDate(ADOR2.Fields("Invdate").Value) = True Then
                    BillDate = VB6.Format(ADOR2.Fields("Invdate").Value, "dd/mm/yy")
                Else
                    BillDate = ""
                End If
                ' Convert.ToString turns DBNull into an empty string, so a null amount becomes
                ' "0.00". The format keeps two decimals with no thousands separator, so 1234.5
                ' becomes "1234.50".
                If Convert.ToString(ADOR2.Fields("BillAmt").Value) <> "" Then
                    BillAmt = VB6.Format(ADOR2.Fields("BillAmt").Value, "########0.00")
                Else
                    BillAmt = "0.00"
                End If
                If Convert.ToString(ADOR2.Fields("PaidAmt").Value) <> "" Then
                    Paid = VB6.Format(ADOR2.Fields("PaidAmt").Value, "########0.00")
                Else
                    Paid = "0.00"
                End If
                ' TotalAdj takes the document's own Gross, which repeats on every row of one
                ' query.
                If Convert.ToString(ADOR2.Fields("Gross").Value) <> "" Then
                    TotalAdj = VB6.Format(ADOR2.Fields("Gross").Value, "########0.00")
                Else
                    TotalAdj = "0.00"
                End If
                ' Mdate is the date of the document being checked, formatted like BillDate
                ' (day/month/two-digit year). It is compared with BillDate below.
                If ADOR2.Fields("Mdate").Value <> "" Then
                    date2 = VB6.Format(ADOR2.Fields("Mdate").Value, "dd/mm/yy")
                Else
                    date2 = ""
                End If
                ' Each branch overwrites the return value, so no row clears an earlier message and
                ' a later matching row replaces it. FromWhere values come back as the SQL literals
                ' '0' or '1' or a column value. The late-bound comparison converts such a string
                ' to a number before comparing with the integer. There are no branches for types 5
                ' and 7.
                If P_Type = 1 Then
                    If ADOR2.Fields("fromwhere").Value <> 1 Then
                        BillAdjDetailCheck = "ADJUSTED IN  " & ADOR2.Fields("Invno").Value & " Dt. " & ADOR2.Fields("invdate").Value
                    End If
                ElseIf P_Type = 2 Then
                    If ADOR2.Fields("fromwhere").Value <> 2 Then
                        BillAdjDetailCheck = "ADJUSTED IN  " & ADOR2.Fields("Invno").Value & " Dt. " & ADOR2.Fields("invdate").Value
                    End If
                ElseIf P_Type = 3 Then
                    If ADOR2.Fields("fromwhere").Value <> 1 Then
                        BillAdjDetailCheck = "ADJUSTED IN  " & ADOR2.Fields("Invno").Value & " Dt. " & ADOR2.Fields("invdate").Value
                    End If
                ElseIf P_Type = 4 Then
                    ' The value 8 is tested first, so such a row gets the bill-collection message
                    ' rather than "ADJUSTED IN". Another "ADJUSTED IN" row sorted later can still
                    ' replace it.
                    If ADOR2.Fields("fromwhere").Value = 8 Then
                        BillAdjDetailCheck = "From Bill Collection Entry Can't Modify  "
                    ElseIf ADOR2.Fields("fromwhere").Value <> 0 Then
                        BillAdjDetailCheck = "ADJUSTED IN  " & ADOR2.Fields("Invno").Value & " Dt. " & ADOR2.Fields("invdate").Value
                    End If
                ElseIf P_Type = 9 Then
                    If ADOR2.Fields("fromwhere").Value <> 0 Then
                        BillAdjDetailCheck = "ADJUSTED IN  " & ADOR2.Fields("Invno").Value & " Dt. " & ADOR2.Fields("invdate").Value
                    End If
                ElseIf P_Type = 6 Then
                    If ADOR2.Fields("fromwhere").Value <> 1 Then
                        BillAdjDetailCheck = "ADJUSTED IN  " & ADOR2.Fields("Invno").Value & " Dt. " & ADOR2.Fields("invdate").Value
                    End If
                ElseIf P_Type = 8 Then
                    ' Type 8 names the link by Sno and Sdate, the prefixed number and its date,
                    ' instead of Invno.
                    If ADOR2.Fields("fromwhere").Value <> 1 Then
                        BillAdjDetailCheck = "ADJUSTED IN  " & ADOR2.Fields("sno").Value & " Dt. " & ADOR2.Fields("sdate").Value
                    End If
                End If
                ' If the linked document's date equals the checked document's date, the paid
                ' amount goes to TotalDramount; otherwise it goes to TotalCramount. Two same-day
                ' rows paying "250.00" and "100.00" give TotalDramount 350. Val turns the
                ' formatted strings back into numbers.
                If CDate(BillDate) = CDate(date2) Then
                    TotalDramount = Val(TotalDramount) + Val(Paid)
                Else
                    TotalCramount = Val(TotalCramount) + Val(Paid)
                End If
                ' Qur9 counts the rows walked. It starts as Nothing, which late binding treats as
                ' 0, so the first row makes it 1.
                Qur9 = Qur9 + 1
                ADOR2.MoveNext()
            Loop
        End If
        ' The recordset is closed before returning, so its connection cursor does not stay open
        ' after the call.
        ADOR2.Close()
        ' Exit Function keeps normal flow from running into the handler lines below.
        Exit Function
Err_Handler:
        ' This shows the error text and then resumes at the statement after the one that failed.
        MsgBox(Err.Description)
        Resume Next
    End Function

End Module
