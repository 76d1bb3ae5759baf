' Builds a short two-line text summary of how one document's total has been settled through
' adjustments. Sk_BillAdjDetail uses P_Type to choose the base table that holds the given number.
' It then builds several SELECTs that link the base document through adjustvalue to the documents
' adjusted against it, unions them, and reads the result through a DAO recordset opened on pms.Db.
' Each row's adjusted amount is added to one of two running totals: one when the row's date equals
' the base document's date, the other when it does not. The remainder after both totals is the due
' figure. The three figures are padded into fixed-width columns under CASH, CREDIT and DUE labels
' and returned as text. The VB6 alias is imported so the function can call the compatibility
' Format with VB6-style patterns.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module SK_ModExtraReport_2
    ''' <summary>
    ''' P_Type picks one of nine branches, and P_BillNo is the document number matched in that
    ''' branch's base table. The return value is the formatted label line plus the value line, held
    ''' in an Object.
    ''' </summary>
    Public Function Sk_BillAdjDetail(ByRef P_BillNo As Object, ByRef P_Type As Integer, ByRef P_Con As ADODB.Connection) As Object
        ' With Resume Next, a runtime error anywhere below makes execution carry on at the next
        ' statement. A failed query, field read or date conversion therefore does not reach the
        ' caller, and the function still reaches its final assignment.
        On Error Resume Next
        ' These locals are declared As Object and so are late-bound. Several change kind during
        ' the run: G1 and g2 hold running numbers inside the loop and formatted strings after it.
        Dim Query As Object
        Dim Qrymovement As Object
        Dim qrysales As Object
        Dim qryret As Object
        ' Dim without As makes these Object too. Each one holds an SQL string for a SELECT that
        ' the branch below joins with UNION.
        Dim Rsmovement, qrysalesRec
        Dim qryPurchase, qryTransferIn, qryCredit, qryOpening, qryJournal

        Dim Cash As Object
        Dim Credit As Object
        Dim Due As Object
        Dim Len1 As Object
        Dim Len2 As Object
        Dim Len3 As Object
        Dim Bills As Object
        Dim Query1 As Object

        Dim Hedcash As String
        Dim Hedcred As String
        Dim InvNo As Object
        Dim InvDate As Object
        Dim BillAmt As Object
        Dim PaidAmt As Object
        Dim Gross As Object
        Dim G1 As Object
        Dim g2 As Object
        Dim G1Pad As Object
        Dim g2Pad As Object
        Dim GrNo As Object
        Dim mDate As Object

        Dim GT As Object
        Dim cq

        ' ds is used only to hold the DateTime default value that the Mdate check compares
        ' against.
        Dim ds As DateTime

        ' Appending "" turns a Nothing bill number into an empty string. Doubling every single
        ' quote lets the number sit inside the quoted SQL literals below. For example, AB'1
        ' becomes AB''1, which the database reads back as AB'1.
        Dim BillNoSql As String = Replace(P_BillNo & "", "'", "''")

        ' In branch 1 the number is a Sale invoice. Adjustments are found with the sale on either
        ' side of adjustvalue. As fromno, the filters are type 1 or 11. As tono, the filters are
        ' type 3, 15 or 20 with Totype 'Distribution'.
        If P_Type = 1 Then
            ' The base row has an empty Invno and zero BillAmt and PaidAmt, so it adds nothing to
            ' the paid totals. It still carries the sale's Gross and date. Because of it, a sale
            ' with no adjustments still yields one row, and the due figure comes out as the full
            ' gross.
            Query = "SELECT '' As Invno,Sale.Invdate As Invdate,'0' As BillAmt,'0' As PaidAmt,Sale.Gross As Gross,Sale.Invdate As mdate FROM sale" & _
            " Where Sale.Invno = '" & BillNoSql & "'"

            ' This SELECT takes the sale on the fromno side and the Credit row on the tono side.
            ' The row is tagged 'CDT-' plus the credit number. BillAmt is the credit's own gross
            ' and PaidAmt is the part adjustvalue assigns to this pairing.
            Qrymovement = "SELECT 'CDT-' + Credit.Creditno As Invno,Credit.Creditdate As Invdate,Credit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Sale.Gross As Gross,Sale.Invdate As mdate FROM (sale " & _
            "INNER JOIN adjustvalue ON sale.invno = adjustvalue.fromno) INNER JOIN credit ON adjustvalue.tono = credit.creditno" & _
            " Where adjustvalue.type = (1) And Sale.Invno = '" & BillNoSql & "'"

            '15.01.2016
            qrysales = "SELECT 'CDT-' + Credit.Creditno As Invno,Credit.Creditdate As Invdate,Credit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Sale.Gross As Gross,Sale.Invdate As mdate FROM (sale " & _
            "INNER JOIN adjustvalue ON sale.invno = adjustvalue.Tono) INNER JOIN credit ON adjustvalue.Fromno = credit.creditno" & _
            " Where adjustvalue.type = (3) And adjustvalue.Totype = 'Distribution' And Sale.Invno = '" & BillNoSql & "'"

            ' This SELECT matches money entries the sale was adjusted against, tagged 'MRT-'. The
            ' Cramount > 0 filter keeps only the credit-side lines of Moneydetail.
            qryret = "SELECT 'MRT-' + Moneydetail.Mno As Invno,Moneydetail.mdate As Invdate,Moneydetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Sale.Gross As Gross,Sale.Invdate As mdate FROM (sale " & _
            "INNER JOIN adjustvalue ON sale.invno = adjustvalue.fromno) INNER JOIN Moneydetail ON adjustvalue.tono = Moneydetail.mno" & _
            " Where adjustvalue.type = (11) And Sale.Invno = '" & BillNoSql & "' And Moneydetail.Cramount > (0)"

            '15.01.2016
            Rsmovement = "SELECT 'MRT-' + Moneydetail.Mno As Invno,Moneydetail.mdate As Invdate,Moneydetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Sale.Gross As Gross,Sale.Invdate As mdate FROM (sale " & _
            "INNER JOIN adjustvalue ON sale.invno = adjustvalue.Tono) INNER JOIN moneydetail ON adjustvalue.Fromno = Moneydetail.mno" & _
            " Where adjustvalue.type = (15) And adjustvalue.Totype = 'Distribution' And Sale.Invno = '" & BillNoSql & "' And Moneydetail.Cramount > (0)"

            '06.01.2016 received
            qrysalesRec = "SELECT 'JRN-' + Journaldetail.Mno As Invno,Journaldetail.mdate As Invdate,Journaldetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Sale.Gross As Gross,Sale.Invdate As mdate FROM (sale " & _
            "INNER JOIN adjustvalue ON sale.invno = adjustvalue.Tono) INNER JOIN Journaldetail ON adjustvalue.Fromno = Journaldetail.mno" & _
            " Where adjustvalue.type = (20) And adjustvalue.Totype = 'Distribution' And Sale.Invno = '" & BillNoSql & "' And Journaldetail.Cramount > (0)"

            ' All six SELECTs return the same six named columns in the same order. UNION pairs
            ' columns by position, while the loop below reads them by name. UNION also removes
            ' identical rows, so two adjustments with the same number, date and amounts appear
            ' only once.
            Query1 = Query & " UNION " & Qrymovement & " UNION " & qrysales & " UNION " & qryret & " UNION " & Rsmovement & " UNION " & qrysalesRec & ""

        ElseIf P_Type = 2 Then
            '17.01.2016 TransferOut with Adjustments
            Query = "SELECT '' As Invno,Transferout.Invdate As Invdate,'0' As BillAmt,'0' As PaidAmt,Transferout.Gross As Gross,Transferout.Invdate As mdate FROM Transferout" & _
            " Where Transferout.Invno = '" & BillNoSql & "'"

            ' Branch 2 mirrors branch 1 with Transferout as the base table. The fromno-side
            ' filters use type 31 or 32 instead of 1 or 11. The tono-side rows require Totype
            ' 'TransferOut' instead of 'Distribution'.
            Qrymovement = "SELECT 'CDT-' + Credit.Creditno As Invno,Credit.Creditdate As Invdate,Credit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Transferout.Gross As Gross,Transferout.Invdate As mdate FROM (Transferout " & _
            "INNER JOIN adjustvalue ON Transferout.invno = adjustvalue.fromno) INNER JOIN credit ON adjustvalue.tono = credit.creditno" & _
            " Where adjustvalue.type = (31) And Transferout.Invno = '" & BillNoSql & "'"

            '15.01.2016
            qrysales = "SELECT 'CDT-' + Credit.Creditno As Invno,Credit.Creditdate As Invdate,Credit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Transferout.Gross As Gross,Transferout.Invdate As mdate FROM (Transferout " & _
            "INNER JOIN adjustvalue ON Transferout.invno = adjustvalue.Tono) INNER JOIN credit ON adjustvalue.Fromno = credit.creditno" & _
            " Where adjustvalue.type = (3) And adjustvalue.Totype = 'TransferOut' And Transferout.Invno = '" & BillNoSql & "'"

            ' This SELECT matches money entries adjusted from this transfer, keeping only
            ' Moneydetail lines with a positive Cramount. The rows are tagged 'MRT-'.
            qryret = "SELECT 'MRT-' + Moneydetail.Mno As Invno,Moneydetail.mdate As Invdate,Moneydetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Transferout.Gross As Gross,Transferout.Invdate As mdate FROM (Transferout " & _
            "INNER JOIN adjustvalue ON Transferout.invno = adjustvalue.fromno) INNER JOIN Moneydetail ON adjustvalue.tono = Moneydetail.mno" & _
            " Where adjustvalue.type = (32) And Transferout.Invno = '" & BillNoSql & "' And Moneydetail.Cramount > (0)"

            '15.01.2016
            Rsmovement = "SELECT 'MRT-' + Moneydetail.Mno As Invno,Moneydetail.mdate As Invdate,Moneydetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Transferout.Gross As Gross,Transferout.Invdate As mdate FROM (Transferout " & _
            "INNER JOIN adjustvalue ON Transferout.invno = adjustvalue.Tono) INNER JOIN Moneydetail ON adjustvalue.Fromno = Moneydetail.mno" & _
            " Where adjustvalue.type = (15) And adjustvalue.Totype = 'TransferOut' And Transferout.Invno = '" & BillNoSql & "' And Moneydetail.Cramount > (0)"

            '06.01.2016 received
            qrysalesRec = "SELECT 'JRN-' + Journaldetail.Mno As Invno,Journaldetail.mdate As Invdate,Journaldetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Transferout.Gross As Gross,Transferout.Invdate As mdate FROM (Transferout " & _
            "INNER JOIN adjustvalue ON Transferout.invno = adjustvalue.Tono) INNER JOIN Journaldetail ON adjustvalue.Fromno = Journaldetail.mno" & _
            " Where adjustvalue.type = (20) And adjustvalue.Totype = 'TransferOut' And Transferout.Invno = '" & BillNoSql & "' And Journaldetail.Cramount > (0)"

            ' The union has the same six-part shape as branch 1. The result is therefore read the
            ' same way and sorted by Invdate and Invno.
            Query1 = Query & " UNION " & Qrymovement & " UNION " & qrysales & " UNION " & qryret & " UNION " & Rsmovement & "  UNION " & qrysalesRec & ""

        ElseIf P_Type = 3 Then
            ' In branch 3 the number is a Credit note, and the links run the other way round. The
            ' query finds the sales ('SALE-') and transfer-outs ('TOUT-') adjusted against this
            ' credit, plus journal debit lines ('JRN-') whose Totype is 'CreditNote'. In each row,
            ' Gross and mdate are the credit's own total and date.
            Query = "SELECT '' As Invno,Credit.Creditdate As Invdate,'0' As BillAmt,'0' As PaidAmt,Credit.Gross As Gross,Credit.Creditdate As mdate FROM Credit" & _
            " Where Credit.Creditno = '" & BillNoSql & "'"

            '10.01.2016
            Qrymovement = "SELECT 'SALE-' + Sale.Invno As Invno,Sale.Invdate As Invdate,Sale.Gross As BillAmt,adjustvalue.amount As PaidAmt,Credit.Gross As Gross,Credit.Creditdate As mdate FROM (Credit INNER JOIN adjustvalue ON adjustvalue.tono = credit.creditno) " & _
            "INNER JOIN Sale ON Sale.invno = adjustvalue.fromno" & _
            " Where adjustvalue.type = (1) And Credit.Creditno = '" & BillNoSql & "'"

            '15.01.2016
            qrysales = "SELECT 'SALE-' + Sale.Invno As Invno,Sale.Invdate As Invdate,Sale.Gross As BillAmt,adjustvalue.amount As PaidAmt,Credit.Gross As Gross,Credit.Creditdate As mdate FROM (Credit INNER JOIN adjustvalue ON adjustvalue.Fromno = credit.creditno) " & _
            "INNER JOIN Sale ON Sale.invno = adjustvalue.Tono" & _
            " Where adjustvalue.type = (3) And adjustvalue.Totype = 'Distribution' And Credit.Creditno = '" & BillNoSql & "'"

            '10.01.2016
            qryret = "SELECT 'TOUT-' + Transferout.Invno As Invno,Transferout.Invdate As Invdate,Transferout.Gross As BillAmt,adjustvalue.amount As PaidAmt,Credit.Gross As Gross,Credit.Creditdate As mdate FROM (Credit INNER JOIN adjustvalue ON adjustvalue.tono = credit.creditno) " & _
            "INNER JOIN Transferout ON Transferout.invno = adjustvalue.fromno" & _
            " Where adjustvalue.type = (31) And Credit.Creditno = '" & BillNoSql & "'"

            '15.01.2016
            Rsmovement = "SELECT 'TOUT-' + Transferout.Invno As Invno,Transferout.Invdate As Invdate,Transferout.Gross As BillAmt,adjustvalue.amount As PaidAmt,Credit.Gross As Gross,Credit.Creditdate As mdate FROM (Credit INNER JOIN adjustvalue ON adjustvalue.Fromno = credit.creditno) " & _
            "INNER JOIN Transferout ON Transferout.invno = adjustvalue.Tono" & _
            " Where adjustvalue.type = (3) And adjustvalue.Totype = 'TransferOut' And Credit.Creditno = '" & BillNoSql & "'"

            '03.06.2024
            qrysalesRec = "SELECT 'JRN-' + Journaldetail.Mno As Invno,Journaldetail.mdate As Invdate,Journaldetail.dramount As BillAmt,adjustvalue.amount As PaidAmt,Credit.Gross As Gross,Credit.Creditdate As mdate FROM (Credit INNER JOIN adjustvalue ON adjustvalue.tono = credit.creditno)" & _
            " INNER JOIN Journaldetail ON Journaldetail.Mno = adjustvalue.fromno" & _
            " Where adjustvalue.type In (20,21) And adjustvalue.Totype = 'CreditNote' And Credit.Creditno = '" & BillNoSql & "' And Journaldetail.dramount > (0)"

            ' The six SELECTs again share the column list Invno, Invdate, BillAmt, PaidAmt, Gross,
            ' mdate. This lets the loop treat every branch from 1 to 7 alike.
            Query1 = Query & " UNION " & Qrymovement & " UNION " & qrysales & " UNION " & qryret & " UNION " & Rsmovement & "  UNION " & qrysalesRec & ""

        ElseIf P_Type = 4 Then
            ' In branch 4 the number is a Money entry. Gross comes from the credit amount of its
            ' Moneydetail line rather than from a header total. Only positive Cramount lines are
            ' considered throughout this branch.
            Query = "SELECT '' As Invno,[Money].mdate As Invdate,'0' As BillAmt,'0' As PaidAmt,Moneydetail.Cramount As Gross,[Money].mdate As mdate FROM [Money]" & _
            " Where [Money].mno = '" & BillNoSql & "' And moneydetail.cramount > (0)"

            '10.01.2016
            Qrymovement = "SELECT 'SALE-' + Sale.Invno As Invno,Sale.Invdate As Invdate,Sale.Gross As BillAmt,adjustvalue.amount As PaidAmt,Moneydetail.Cramount As Gross,[Money].mdate As mdate FROM (moneydetail INNER JOIN adjustvalue ON adjustvalue.tono = moneydetail.mno) " & _
            "INNER JOIN Sale ON Sale.invno = adjustvalue.fromno" & _
            " Where adjustvalue.type = (11) And Moneydetail.Cramount > (0) And Moneydetail.mno = '" & BillNoSql & "'"

            '15.01.2016
            qrysales = "SELECT 'SALE-' + Sale.Invno As Invno,Sale.Invdate As Invdate,Sale.Gross As BillAmt,adjustvalue.amount As PaidAmt,Moneydetail.Cramount As Gross,[Money].mdate As mdate FROM (moneydetail INNER JOIN adjustvalue ON adjustvalue.fromno = moneydetail.mno) " & _
            "INNER JOIN Sale ON Sale.invno = adjustvalue.Tono" & _
            " Where adjustvalue.type = (15) And adjustvalue.Totype = 'Distribution' And Moneydetail.Cramount > (0) And Moneydetail.mno = '" & BillNoSql & "'"

            '10.01.2016
            qryret = "SELECT 'TOUT-' + Transferout.Invno As Invno,Transferout.Invdate As Invdate,Transferout.Gross As BillAmt,adjustvalue.amount As PaidAmt,Moneydetail.Cramount As Gross,[Money].mdate As mdate FROM (moneydetail INNER JOIN adjustvalue ON adjustvalue.tono = moneydetail.mno) " & _
            "INNER JOIN Transferout ON Transferout.invno = adjustvalue.fromno" & _
            " Where adjustvalue.type = (32) And Moneydetail.Cramount > (0) And Moneydetail.mno = '" & BillNoSql & "'"

            '15.01.2016
            Rsmovement = "SELECT 'TOUT-' + Transferout.Invno As Invno,Transferout.Invdate As Invdate,Transferout.Gross As BillAmt,adjustvalue.amount As PaidAmt,Moneydetail.Cramount As Gross,[Money].mdate As mdate FROM (moneydetail INNER JOIN adjustvalue ON adjustvalue.fromno = moneydetail.mno) " & _
            "INNER JOIN Transferout ON Transferout.invno = adjustvalue.Tono" & _
            " Where adjustvalue.type = (15) And adjustvalue.Totype = 'TransferOut' And Moneydetail.Cramount > (0) And Moneydetail.mno = '" & BillNoSql & "'"

            '03.06.2024
            qrysalesRec = "SELECT 'O-DIST-' + Openingbalance.no1 As Invno,Openingbalance.date As Invdate,Openingbalance.dramount As BillAmt,adjustvalue.amount As PaidAmt,Moneydetail.Cramount As Gross,[Money].mdate As mdate FROM (moneydetail INNER JOIN adjustvalue ON adjustvalue.Fromno = moneydetail.mno) " & _
            "INNER JOIN Openingbalance ON Openingbalance.no1 = adjustvalue.Tono" & _
            " Where Openingbalance.dramount > (0) And Openingbalance.Type = 'Distribution' And adjustvalue.type = (15) And adjustvalue.Totype = 'Opening' And Moneydetail.Cramount > (0) And Moneydetail.mno = '" & BillNoSql & "'"

            ' Besides sales and transfer-outs on both sides of adjustvalue, this branch also picks
            ' up opening-balance rows. Those are tagged 'O-DIST-' and need type 15 with Totype
            ' 'Opening'.
            Query1 = Query & " UNION " & Qrymovement & " UNION " & qrysales & " UNION " & qryret & " UNION " & Rsmovement & " UNION " & qrysalesRec & ""

        ElseIf P_Type = 5 Then
            ' In branch 5 the number is a Journal, split into two groups. Credit-side lines
            ' (cramount > 0) are matched to sales, transfer-outs, credit notes, openings and other
            ' journals' debit lines. Debit-side lines (dramount > 0) are matched to purchases,
            ' transfer-ins, credit notes, openings and other journals' credit lines.
            Query = "SELECT '' As Invno,Journal.mdate As Invdate,'0' As BillAmt,'0' As PaidAmt,Journaldetail.Cramount As Gross,Journal.mdate As mdate FROM Journal" & _
            " Where Journal.mno = '" & BillNoSql & "' And Journaldetail.cramount > (0)"

            '08.01.2016
            Qrymovement = "SELECT 'SALE-' + Sale.Invno As Invno,Sale.Invdate As Invdate,Sale.Gross As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.cramount As Gross,Journal.mdate As mdate FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Journaldetail.mno) " & _
            "INNER JOIN Sale ON Sale.invno = adjustvalue.Tono" & _
            " Where Journaldetail.Cramount > (0) And adjustvalue.type = (20) And adjustvalue.Totype = 'Distribution' And Journaldetail.mno = '" & BillNoSql & "'"

            '08.01.2016
            qrysales = "SELECT 'TOUT-' + Transferout.Invno As Invno,Transferout.Invdate As Invdate,Transferout.Gross As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.cramount As Gross,Journal.mdate As mdate FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Journaldetail.mno) " & _
            "INNER JOIN Transferout ON Transferout.invno = adjustvalue.Tono" & _
            " Where Journaldetail.Cramount > (0) And adjustvalue.type = (20) And adjustvalue.Totype = 'TransferOut' And Journaldetail.mno = '" & BillNoSql & "'"

            '27.08.2024 type In (20,21)
            qryret = "SELECT 'CDT-' + Credit.Creditno As Invno,Credit.Creditdate As Invdate,Credit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.cramount As Gross,Journal.mdate As mdate FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Journaldetail.mno)" & _
             " INNER JOIN Credit ON Credit.Creditno = adjustvalue.Tono" & _
             " Where Journaldetail.Cramount > (0) And ((adjustvalue.type) In (20,21)) And adjustvalue.Totype = 'CreditNote' And Journaldetail.mno = '" & BillNoSql & "'"

            '03.06.2024
            Rsmovement = "SELECT 'O-DIST-' + Openingbalance.no1 As Invno,Openingbalance.date As Invdate,Openingbalance.dramount As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.cramount As Gross,Journal.mdate As mdate FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Journaldetail.mno)" & _
             " INNER JOIN openingbalance ON openingbalance.no1 = adjustvalue.Tono" & _
             " Where Journaldetail.Cramount > (0) And (((adjustvalue.type) In (20,21)) AND ((adjustvalue.totype) In ('opening','openingCR'))) And Journaldetail.mno = '" & BillNoSql & "'"

            '06.01.2016 received
            qrysalesRec = "SELECT 'JRN-' + Journaldetail_1.Mno As Invno,Journaldetail_1.mdate As Invdate,Journaldetail_1.dramount As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.cramount As Gross,Journal.mdate As mdate FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Journaldetail.mno) " & _
            "INNER JOIN Journaldetail As Journaldetail_1 ON Journaldetail_1.mno = adjustvalue.Tono" & _
            " Where Journaldetail.Cramount > (0) And Journaldetail_1.dramount > (0) And ((adjustvalue.type) In (20,21)) And adjustvalue.Totype = 'Journal' And Journaldetail.mno = '" & BillNoSql & "'"

            '07.02.2021
            qryPurchase = "SELECT 'PUR-' + Purchase.Sno As Invno,Purchase.Sdate As Invdate,Purchase.Gross As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.dramount As Gross,Journal.mdate As mdate FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.fromno = Journaldetail.mno) " & _
            "INNER JOIN Purchase ON Purchase.Sno = adjustvalue.Tono" & _
            " Where adjustvalue.type = (21) And adjustvalue.Totype = 'Purchase' And Journaldetail.dramount > (0) And Journaldetail.mno = '" & BillNoSql & "'"

            'TransferIn
            '12.07.2024
            qryTransferIn = "SELECT 'TIN-' + Transferin.Sno As Invno,Transferin.Sdate As Invdate,Transferin.Gross As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.dramount As Gross,Journal.mdate As mdate FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.fromno = Journaldetail.mno) " & _
            "INNER JOIN Transferin ON Transferin.Sno = adjustvalue.Tono" & _
            " Where adjustvalue.type = (21) And adjustvalue.Totype = 'TransferIn' And Journaldetail.dramount > (0) And Journaldetail.mno = '" & BillNoSql & "'"

            '12.06.2024
            qryCredit = "SELECT 'CDT-' + Credit.Creditno As Invno,Credit.Creditdate As Invdate,Credit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.dramount As Gross,Journal.mdate As mdate FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Journaldetail.mno)" & _
             " INNER JOIN Credit ON Credit.Creditno = adjustvalue.Tono" & _
             " Where Journaldetail.dramount > (0) And ((adjustvalue.type) In (20,21)) And adjustvalue.Totype = 'CreditNote' And Journaldetail.mno = '" & BillNoSql & "'"

            '10.08.2024 O-Dr
            qryOpening = "SELECT 'O-CDT-' + Openingbalance.no1 As Invno,Openingbalance.date As Invdate,Openingbalance.cramount As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.dramount As Gross,Journal.mdate As mdate FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Journaldetail.mno)" & _
             " INNER JOIN openingbalance ON openingbalance.no1 = adjustvalue.Tono" & _
             " Where Journaldetail.dramount > (0) And (((adjustvalue.type) In (20,21)) AND ((adjustvalue.totype) In ('opening','openingCR'))) And Journaldetail.mno = '" & BillNoSql & "'"

            '14.05.2024 Debit
            qryJournal = "SELECT 'JRN-' + Journaldetail_1.Mno As Invno,Journaldetail_1.mdate As Invdate,Journaldetail_1.dramount As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.dramount As Gross,Journal.mdate As mdate FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Journaldetail.mno) " & _
            "INNER JOIN Journaldetail As Journaldetail_1 ON Journaldetail_1.mno = adjustvalue.Tono" & _
            " Where Journaldetail.dramount > (0) And Journaldetail_1.cramount > (0) And ((adjustvalue.type) In (20,21)) And adjustvalue.Totype = 'Journal' And Journaldetail.mno = '" & BillNoSql & "'"

            ' Eleven SELECTs are joined here. In the first group Gross is the journal line's
            ' cramount, and in the second group it is the dramount. The Gross finally used depends
            ' on which row comes last after sorting.
            Query1 = Query & " UNION " & Qrymovement & " UNION " & qrysales & " UNION " & qryret & " UNION " & Rsmovement & " UNION " & qrysalesRec & " UNION " & qryPurchase & " UNION " & qryTransferIn & " UNION " & qryCredit & " UNION " & qryOpening & " UNION " & qryJournal & ""

        ElseIf P_Type = 6 Then
            ' In branch 6 the number is a Purchase serial (Sno). The query finds adjustments with
            ' Debit notes, voucher lines and journal lines. Types 6 and 7 cover the fromno side,
            ' and types 11, 4 and 21 with Totype 'Purchase' cover the tono side.
            Query = "SELECT '' As Invno,Purchase.Sdate As Invdate,'0' As BillAmt,'0' As PaidAmt,Purchase.gross As Gross,Purchase.Sdate As mdate FROM Purchase" & _
            " Where Purchase.Sno = '" & BillNoSql & "'"

            '12.11.2023
            Qrymovement = "SELECT 'DBT-' + Debit.Creditno As Invno,Debit.Creditdate As Invdate,Debit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Purchase.Gross As Gross,Purchase.Sdate As mdate FROM (Purchase INNER JOIN adjustvalue ON Purchase.Sno = adjustvalue.fromno)" & _
            " INNER JOIN Debit ON adjustvalue.tono = Debit.creditno" & _
            " Where adjustvalue.type = (6) And Purchase.Sno = '" & BillNoSql & "'"

            '03.12.2023
            '14.08.2024
            qrysales = "SELECT 'CDT-' + Debit.Creditno As Invno,Debit.Creditdate As Invdate,Debit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Purchase.Gross As Gross,Purchase.Sdate As mdate FROM (Purchase INNER JOIN adjustvalue ON Purchase.Sno = adjustvalue.Tono)" & _
            " INNER JOIN Debit ON adjustvalue.Fromno = Debit.creditno" & _
            " Where adjustvalue.type = (11) And adjustvalue.Totype = 'Purchase' And Purchase.Sno = '" & BillNoSql & "'"

            '16.10.2023
            qryret = "SELECT 'VHR-' + Voucherdetail.Mno As Invno,Voucherdetail.mdate As Invdate,Voucherdetail.dramount As BillAmt,adjustvalue.amount As PaidAmt,Purchase.Gross As Gross,Purchase.Sdate As mdate FROM (Purchase INNER JOIN adjustvalue ON Purchase.Sno = adjustvalue.fromno)" & _
            " INNER JOIN Voucherdetail ON adjustvalue.tono = Voucherdetail.mno" & _
            " Where adjustvalue.type = (7) And Purchase.Sno = '" & BillNoSql & "' And Voucherdetail.dramount > (0)"

            ' Only voucher lines with a positive dramount are taken, for both the fromno and tono
            ' directions of this purchase.
            Rsmovement = "SELECT 'VHR-' + Voucherdetail.Mno As Invno,Voucherdetail.mdate As Invdate,Voucherdetail.dramount As BillAmt,adjustvalue.amount As PaidAmt,Purchase.Gross As Gross,Purchase.Sdate As mdate FROM (Purchase INNER JOIN adjustvalue ON Purchase.Sno = adjustvalue.Tono)" & _
            " INNER JOIN Voucherdetail ON adjustvalue.Fromno = Voucherdetail.mno" & _
            " Where adjustvalue.type = (4) And adjustvalue.Totype = 'Purchase' And Purchase.Sno = '" & BillNoSql & "' And Voucherdetail.dramount > (0)"

            '06.01.2016 received
            qrysalesRec = "SELECT 'JRN-' + Journaldetail.Mno As Invno,Journaldetail.mdate As Invdate,Journaldetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Purchase.Gross As Gross,Purchase.Sdate As mdate FROM (Purchase INNER JOIN adjustvalue ON Purchase.Sno = adjustvalue.Tono)" & _
            " INNER JOIN Journaldetail ON adjustvalue.Fromno = Journaldetail.mno" & _
            " Where adjustvalue.type = (21) And adjustvalue.Totype = 'Purchase' And Purchase.Sno = '" & BillNoSql & "' And Journaldetail.dramount > (0)"

            ' Branch 6 still returns the six-column shape, so it is sorted by Invdate and Invno
            ' like branches 1 to 5.
            Query1 = Query & " UNION " & Qrymovement & " UNION " & qrysales & " UNION " & qryret & " UNION " & Rsmovement & " UNION " & qrysalesRec & ""

        ElseIf P_Type = 7 Then
            ' Branch 7 mirrors branch 6 with Transferin as the base table. The fromno side uses
            ' types 8 and 9, and the tono side requires Totype 'TransferIn'.
            Query = "SELECT '' As Invno,Transferin.Sdate As Invdate,'0' As BillAmt,'0' As PaidAmt,Transferin.gross As Gross,Transferin.Sdate As mdate FROM Transferin" & _
            " Where Transferin.Sno = '" & BillNoSql & "'"

            '12.06.2024
            Qrymovement = "SELECT 'DBT-' + Debit.Creditno As Invno,Debit.Creditdate As Invdate,Debit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Transferin.Gross As Gross,Transferin.Sdate As mdate FROM (Transferin INNER JOIN adjustvalue ON Transferin.Sno = adjustvalue.fromno)" & _
            " INNER JOIN Debit ON adjustvalue.tono = Debit.creditno" & _
            " Where adjustvalue.type = (8) And Transferin.Sno = '" & BillNoSql & "'"

            '03.12.2023
            qrysales = "SELECT 'CDT-' + Debit.Creditno As Invno,Debit.Creditdate As Invdate,Debit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Transferin.Gross As Gross,Transferin.Sdate As mdate FROM (Transferin INNER JOIN adjustvalue ON Transferin.Sno = adjustvalue.Tono)" & _
            " INNER JOIN Debit ON adjustvalue.Fromno = Debit.creditno" & _
            " Where adjustvalue.type = (11) And adjustvalue.Totype = 'TransferIn' And Transferin.Sno = '" & BillNoSql & "'"

            '16.10.2023
            qryret = "SELECT 'VHR-' + Voucherdetail.Mno As Invno,Voucherdetail.mdate As Invdate,Voucherdetail.dramount As BillAmt,adjustvalue.amount As PaidAmt,Transferin.Gross As Gross,Transferin.Sdate As mdate FROM (Transferin INNER JOIN adjustvalue ON Transferin.Sno = adjustvalue.fromno)" & _
            " INNER JOIN Voucherdetail ON adjustvalue.tono = Voucherdetail.mno" & _
            " Where adjustvalue.type = (9) And Transferin.Sno = '" & BillNoSql & "' And Voucherdetail.dramount > (0)"

            ' This SELECT matches voucher lines adjusted toward this transfer-in. It needs type 4,
            ' Totype 'TransferIn' and a positive dramount.
            Rsmovement = "SELECT 'VHR-' + Voucherdetail.Mno As Invno,Voucherdetail.mdate As Invdate,Voucherdetail.dramount As BillAmt,adjustvalue.amount As PaidAmt,Transferin.Gross As Gross,Transferin.Sdate As mdate FROM (Transferin INNER JOIN adjustvalue ON Transferin.Sno = adjustvalue.Tono) " & _
            "INNER JOIN Voucherdetail ON adjustvalue.Fromno = Voucherdetail.mno" & _
            " Where adjustvalue.type = (4) And adjustvalue.Totype = 'TransferIn' And Transferin.Sno = '" & BillNoSql & "' And Voucherdetail.dramount > (0)"

            '06.01.2016 received
            qrysalesRec = "SELECT 'JRN-' + Journaldetail.Mno As Invno,Journaldetail.mdate As Invdate,Journaldetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Transferin.Gross As Gross,Transferin.Sdate As mdate FROM (Transferin INNER JOIN adjustvalue ON Transferin.Sno = adjustvalue.Tono) " & _
            "INNER JOIN Journaldetail ON adjustvalue.Fromno = Journaldetail.mno" & _
            " Where adjustvalue.type = (21) And adjustvalue.Totype = 'TransferIn' And Transferin.Sno = '" & BillNoSql & "' And Journaldetail.dramount > (0)"

            ' The same six-column union is used as in branch 6.
            Query1 = Query & " UNION " & Qrymovement & " UNION " & qrysales & " UNION " & qryret & " UNION " & Rsmovement & " UNION " & qrysalesRec & ""

        ElseIf P_Type = 8 Then
            ' In branch 8 the number is a Debit note. Its adjustment SELECTs add Sno and Sdate
            ' columns holding the matched purchase's or transfer-in's serial and date. Invno and
            ' Invdate then hold that document's own invoice number and date.
            Query = "SELECT '' As Invno,Debit.Creditdate As Invdate,'0' As BillAmt,'0' As PaidAmt,Debit.gross As Gross,Debit.Creditdate As mdate FROM Debit" & _
            " Where Debit.Creditno = '" & BillNoSql & "'"

            'Changed instead of Invno Purchase.Sno
            '25.09.2024
            Qrymovement = "SELECT 'PUR-' + Purchase.Sno As Sno,Purchase.Sdate As Sdate,Purchase.Invno As Invno,Purchase.Invdate As Invdate,Purchase.Gross As BillAmt,adjustvalue.amount As PaidAmt,Debit.Gross As Gross,Debit.Creditdate As mdate FROM (Debit INNER JOIN adjustvalue ON adjustvalue.tono = Debit.creditno)" & _
            " INNER JOIN Purchase ON Purchase.Sno = adjustvalue.fromno" & _
            " Where adjustvalue.type = (6) And Debit.Creditno = '" & BillNoSql & "'"

            'Changed instead of Invno Purchase.Sno
            '14.08.2024
            qrysales = "SELECT 'PUR-' + Purchase.Sno As Sno,Purchase.Sdate As Sdate,Purchase.Invno As Invno,Purchase.Invdate As Invdate,Purchase.Gross As BillAmt,adjustvalue.amount As PaidAmt,Debit.Gross As Gross,Debit.Creditdate As mdate FROM (Debit INNER JOIN adjustvalue ON adjustvalue.Fromno = Debit.creditno)" & _
            " INNER JOIN Purchase ON Purchase.Sno = adjustvalue.Tono" & _
            " Where adjustvalue.type = (11) And adjustvalue.Totype = 'Purchase' And Debit.Creditno = '" & BillNoSql & "'"

            '01.01.2021
            qryret = "SELECT 'TIN-' + Transferin.Sno As Sno,Transferin.Sdate As Sdate,Transferin.Invno As Invno,Transferin.Invdate As Invdate,Transferin.Gross As BillAmt,adjustvalue.amount As PaidAmt," & _
            "Debit.Gross,Debit.Creditdate As mdate As Gross FROM (Debit INNER JOIN adjustvalue ON adjustvalue.tono = Debit.creditno)" & _
            " INNER JOIN Transferin ON Transferin.Sno = adjustvalue.fromno" & _
            " Where adjustvalue.type = (8) And Debit.Creditno = '" & BillNoSql & "'"

            'Changed type=11
            '14.08.2024
            Rsmovement = "SELECT 'TIN-' + Transferin.Sno As Sno,Transferin.Sdate As Sdate,Transferin.Invno As Invno,Transferin.Invdate As Invdate,Transferin.Gross As BillAmt,adjustvalue.amount As PaidAmt,Debit.Gross As Gross,Debit.Creditdate As mdate FROM (Debit INNER JOIN adjustvalue ON adjustvalue.Fromno = Debit.creditno)" & _
            " INNER JOIN Transferin ON Transferin.Sno = adjustvalue.Tono" & _
            " Where adjustvalue.type = (11) And adjustvalue.Totype = 'TransferIn' And Debit.Creditno = '" & BillNoSql & "'"

            '24.09.2024
            '09.10.2022
            qrysalesRec = "SELECT 'JRN-' + Journaldetail.Mno As Sno,Journaldetail.mdate As Sdate,'JRN-' + Journaldetail.Mno As Invno,Journaldetail.mdate As Invdate,Journaldetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Debit.Gross As Gross,Debit.Creditdate As mdate FROM (Debit INNER JOIN adjustvalue ON adjustvalue.tono = Debit.creditno) " & _
            "INNER JOIN Journaldetail ON Journaldetail.Mno = adjustvalue.fromno" & _
            " Where adjustvalue.type In (20,21) And adjustvalue.Totype = 'DebitNote' And Debit.Creditno = '" & BillNoSql & "' And Journaldetail.cramount > (0)"

            ' Journal rows fill both Sno and Invno with the same 'JRN-' number, and both Sdate and
            ' Invdate with the journal date. This keeps them in the Sdate and Sno sort order used
            ' for this branch.
            Query1 = Query & " UNION " & Qrymovement & " UNION " & qrysales & " UNION " & qryret & " UNION " & Rsmovement & " UNION " & qrysalesRec & ""

        ElseIf P_Type = 9 Then
            ' In branch 9 the number is a Voucher, and Gross is the voucher line's dramount. The
            ' adjustment SELECTs carry Sno and Sdate, and their mdate comes from
            ' Voucherdetail.Mdate rather than the Voucher header.
            Query = "SELECT '' As Invno,Voucher.mdate As Invdate,'0' As BillAmt,'0' As PaidAmt,Voucherdetail.dramount As Gross,Voucher.mdate As mdate FROM Voucher" & _
            " Where Voucher.mno = '" & BillNoSql & "' And Voucherdetail.dramount > (0)"

            '16.10.2023
            Qrymovement = "SELECT 'PUR-' + Purchase.Sno As Sno,Purchase.Sdate As Sdate,Purchase.Invno As Invno,Purchase.Invdate As Invdate,Purchase.Gross As BillAmt,adjustvalue.amount As PaidAmt,Voucherdetail.dramount As Gross,Voucherdetail.Mdate As mdate FROM (Voucherdetail INNER JOIN adjustvalue ON adjustvalue.tono = Voucherdetail.mno)" & _
            " INNER JOIN Purchase ON Purchase.Sno = adjustvalue.fromno" & _
            " Where adjustvalue.type = (7) And Voucherdetail.dramount > (0) And Voucherdetail.mno = '" & BillNoSql & "'"

            '24.09.2024
            qrysales = "SELECT 'PUR-' + Purchase.Sno As Sno,Purchase.Sdate As Sdate,Purchase.Invno As Invno,Purchase.Invdate As Invdate,Purchase.Gross As BillAmt,adjustvalue.amount As PaidAmt,Voucherdetail.dramount As Gross,Voucherdetail.Mdate As mdate FROM (Voucherdetail INNER JOIN adjustvalue ON adjustvalue.fromno = Voucherdetail.mno)" & _
            " INNER JOIN Purchase ON Purchase.Sno = adjustvalue.Tono" & _
            " Where adjustvalue.type = (4) And adjustvalue.Totype = 'Purchase' And Voucherdetail.dramount > (0) And Voucherdetail.mno = '" & BillNoSql & "'"

            '01.01.2021
            qryret = "SELECT 'TIN-' + Transferin.Sno As Sno,Transferin.Sdate As Sdate,Transferin.Invno As Invno,Transferin.Invdate As Invdate,Transferin.Gross As BillAmt,adjustvalue.amount As PaidAmt,Voucherdetail.dramount As Gross,Voucherdetail.Mdate As mdate FROM (Voucherdetail INNER JOIN adjustvalue ON adjustvalue.tono = Voucherdetail.mno)" & _
            " INNER JOIN Transferin ON Transferin.Sno = adjustvalue.fromno" & _
            " Where adjustvalue.type = (9) And Voucherdetail.dramount > (0) And Voucherdetail.mno = '" & BillNoSql & "'"

            '21.02.2023
            Rsmovement = "SELECT 'TIN-' + Transferin.Sno As Sno,Transferin.Sdate As Sdate,Transferin.Invno As Invno,Transferin.Invdate As Invdate,Transferin.Gross As BillAmt,adjustvalue.amount As PaidAmt,Voucherdetail.dramount As Gross,Voucherdetail.Mdate As mdate FROM (Voucherdetail INNER JOIN adjustvalue ON adjustvalue.fromno = Voucherdetail.mno)" & _
            " INNER JOIN Transferin ON Transferin.Sno = adjustvalue.Tono" & _
            " Where adjustvalue.type = (4) And adjustvalue.Totype = 'TransferIn' And Voucherdetail.dramount > (0) And Voucherdetail.mno = '" & BillNoSql & "'"

            '10.08.2024 O-Dr
            qryOpening = "SELECT 'O-DIST-' + Openingbalance.no1 As Sno,Openingbalance.date As Sdate,'O-DIST-' + Openingbalance.no1 As Invno,Openingbalance.date As Invdate,Openingbalance.dramount As BillAmt,adjustvalue.amount As PaidAmt,Voucherdetail.dramount As Gross,Voucherdetail.Mdate As mdate FROM (Voucherdetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Voucherdetail.mno)" & _
            " INNER JOIN Openingbalance ON Openingbalance.no1 = adjustvalue.Tono" & _
            " Where Openingbalance.dramount > (0) And Openingbalance.Type = 'Credit' And adjustvalue.type = (4) And adjustvalue.Totype = 'Opening' And Voucherdetail.dramount > (0) And Voucherdetail.mno = '" & BillNoSql & "'"

            '30.07.2021
            qryJournal = "SELECT 'JRN-' + Journaldetail.Mno As Sno,Journaldetail.mdate As Sdate,'JRN-' + Journaldetail.Mno As Invno,Journaldetail.mdate As Invdate,Journaldetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Voucherdetail.dramount As Gross,Voucherdetail.Mdate As mdate FROM (Voucherdetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Voucherdetail.mno)" & _
             " INNER JOIN Journaldetail ON Journaldetail.Mno = adjustvalue.Tono" & _
             " Where adjustvalue.type = (4) And adjustvalue.Totype = 'Journal' And Voucherdetail.mno = '" & BillNoSql & "' And Journaldetail.dramount > (0)"


            ' This union leaves out qrysalesRec and uses qryOpening and qryJournal instead. It
            ' joins seven SELECTs in total.
            Query1 = Query & " UNION " & Qrymovement & " UNION " & qrysales & " UNION " & qryret & " UNION " & Rsmovement & " UNION " & qryOpening & " UNION " & qryJournal & ""

        End If
        ' The DAO recordset is opened on pms.Db, not through the ADODB connection parameter. The
        ' columns it returns depend on the branch taken.
        Dim dr As Microsoft.Office.Interop.Access.Dao.Recordset
        ' Branches 1 to 7 are sorted on Invdate then Invno. Branches 8 and 9 are sorted on Sdate
        ' then Sno, the serial columns only those branches select. A P_Type outside 1 to 9 leaves
        ' Query1 empty.
        If P_Type <= 7 Then
            dr = pms.Db.OpenRecordset(Query1 & " Order By Invdate,Invno", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        Else
            dr = pms.Db.OpenRecordset(Query1 & " Order By Sdate,Sno", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        End If
        ' For a DAO dynaset, RecordCount gives the rows accessed so far. Just after opening, it is
        ' above zero whenever the result has at least one row, which is all this test needs.
        Dim Rcnt = dr.RecordCount
        ' The two header strings are assigned here but are not part of the returned text. Only
        ' Cash, Credit and Due form the label line.
        If Rcnt > 0 Then
            Hedcash = "CREDIT INVOICE - "
            Hedcred = "                 "
            ' Each pass normalises one row's fields into formatted strings, then adds its PaidAmt
            ' to G1 or g2. After the loop, Gross keeps the value from the last row read.
            Do While Not dr.EOF
                ' The base row's empty Invno gives an empty InvNo. Adjustment rows keep their
                ' tagged number, for example 'CDT-' followed by the credit number.
                If dr.Fields("Invno").Value <> "" Then
                    InvNo = dr.Fields("Invno").Value
                Else
                    InvNo = ""
                End If
                ' The date is formatted only when it is neither DBNull nor empty. The dd/mm/yy
                ' pattern drops any time of day, so the later comparison works at day level.
                If Not IsDBNull(dr.Fields("Invdate").Value) And Not String.IsNullOrEmpty(dr.Fields("Invdate").Value) Then
                    InvDate = VB6.Format(dr.Fields("Invdate").Value, "dd/mm/yy")
                Else
                    InvDate = ""
                End If
                ' Amounts are formatted with at least one integer digit and exactly two decimals.
                ' For example, 1234.5 becomes "1234.50". The base row's '0' text becomes "0.00".
                If dr.Fields("BillAmt").Value <> "" Then
                    BillAmt = VB6.Format(dr.Fields("BillAmt").Value, "########0.00")
                Else
                    BillAmt = "0.00"
                End If
                ' PaidAmt is the amount taken from adjustvalue.amount for this pairing. This is
                ' the figure that feeds the G1 or g2 totals, not BillAmt.
                If dr.Fields("PaidAmt").Value <> "" Then
                    PaidAmt = VB6.Format(dr.Fields("PaidAmt").Value, "########0.00")
                Else
                    PaidAmt = "0.00"
                End If
                ' Val("") is 0, so this check formats any non-zero gross and falls back to "0.00"
                ' for a zero or non-numeric one.
                If Val(dr.Fields("Gross").Value) <> Val("") Then
                    Gross = VB6.Format(dr.Fields("Gross").Value, "########0.00")
                Else
                    Gross = "0.00"
                End If
                ' Nothing assigned to a DateTime gives its default value. An Mdate equal to that
                ' default is therefore shown as empty.
                ds = Nothing
                ' Mdate is the base document's date in every SELECT. It is formatted in the same
                ' dd/mm/yy pattern as InvDate, so the two can be compared.
                If dr.Fields("Mdate").Value <> ds Then
                    mDate = VB6.Format(dr.Fields("Mdate").Value, "dd/mm/yy")
                Else
                    mDate = ""
                End If
                ' Rows dated the same day as the base document add to G1, shown under CASH. All
                ' other rows add to g2, shown under CREDIT. For example, with a receipt of 300 on
                ' the sale's own day and a credit note of 200 on a later day, G1 ends at 300 and
                ' g2 at 200. The base row itself adds 0 to G1.
                If CDate(InvDate) = CDate(mDate) Then
                    G1 = Val(G1) + Val(PaidAmt)
                Else
                    g2 = Val(g2) + Val(PaidAmt)
                End If
                cq = cq + 1
                ' MoveNext advances the cursor until EOF ends the loop. Without it the loop would
                ' never end.
                dr.MoveNext()
            Loop
        End If
        ' The recordset is closed before the totals are computed, because all values needed have
        ' already been copied into local variables.
        dr.Close()
        ' The due figure is the gross minus both settled totals. Continuing the example, 1000 -
        ' 300 - 200 gives 500.
        GT = Val(Gross) - Val(G1) - Val(g2)
        ' Each total is turned into text with two decimals, so 500 becomes "500.00" and 300
        ' becomes "300.00".
        GT = VB6.Format(Val(GT), "########0.00")
        G1 = VB6.Format(Val(G1), "########0.00")
        g2 = VB6.Format(Val(g2), "########0.00")
        ' A zero total is blanked so its column prints empty rather than "0.00". A fully settled
        ' bill therefore shows nothing under DUE.
        If Val(G1) = 0 Then G1 = ""
        If Val(g2) = 0 Then g2 = ""
        If Val(GT) = 0 Then GT = ""

        ' Each value is padded to a 13-character cell. The pad is 13 minus the trimmed length:
        ' "500.00" has 6 characters and gets 7 spaces, and a blanked total gets 13 spaces, so the
        ' following columns stay aligned.
        GrNo = Len(Trim(GT))
        GrNo = 13 - Val(GrNo)
        G1Pad = Len(Trim(G1))
        G1Pad = 13 - Val(G1Pad)
        g2Pad = Len(Trim(g2))
        g2Pad = 13 - Val(g2Pad)
        ' CASH and CREDIT are padded to 13 characters so their labels sit above the 13-character
        ' value cells.
        Cash = "CASH" & Space(9)
        Credit = "CREDIT" & Space(7)
        ' DUE is padded to 10 characters. As it is the last label, the width only changes trailing
        ' space, not the alignment of the other columns.
        Due = "DUE" & Space(7)
        Len1 = G1 & Space(Val(G1Pad))
        Len2 = g2 & Space(Val(g2Pad))
        Len3 = GT & Space(Val(GrNo))
        ' Chr(13) is a carriage return alone, without a line feed. It separates the label line
        ' from the value line. With the example figures, the value line reads "300.00", then 7
        ' spaces, "200.00", 7 spaces, "500.00" and 7 spaces.
        Bills = Cash & Credit & Due & Chr(13) & Len1 & Len2 & Len3
        ' Assigning to the function's name sets its return value. The string is the only output,
        ' and nothing is written back to the database.
        Sk_BillAdjDetail = Bills

    End Function

End Module
