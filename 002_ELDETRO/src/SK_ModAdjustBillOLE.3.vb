' Builds and shows the list of documents that adjustvalue links to one source number, with the
' amount adjusted against each, for one adjustment kind. The single function picks a set of SELECT
' statements by kind, joins each source table to adjustvalue on the document number, and unions
' them into one query sorted by date and number. It runs that query through OleDb with the number
' bound to every placeholder. It then resets the passed flex grid to a banner-and-heading layout,
' appends one grid row per result row, and shows the grid only when rows came back.
Imports System.Data.OleDb

Partial Module SK_ModAdjustBillOLE

    ''' <summary>
    ''' Fills P_Tgt with every adjustvalue row whose fromno equals P_Sno for the kind given by
    ''' P_AdType. No return value is ever assigned, so the useful result is the grid's new content
    ''' and visibility, and neither ByRef argument is reassigned. Each call first cuts the grid back
    ''' to three rows, so repeated calls on the same grid replace earlier results instead of adding
    ''' to them.
    ''' </summary>
    Public Function Sk_GetAdjOnGrid_OLE(ByVal P_Sno As Object, ByRef P_AdType As ADJ_TYPE, ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
        ' With Resume Next a failing statement is skipped and execution moves on to the next one.
        ' For example, if P_AdType matches no branch, TmpAwkStr stays empty, Fill fails silently,
        ' the table has zero rows and the grid ends up hidden. Any SQL error in a branch ends the
        ' same way, so a hidden grid does not by itself show that no adjustments exist.
        On Error Resume Next
        ' TmpStr, TmpStr2 and TmpStr3 hold the fourth to sixth SELECTs in the branches that union
        ' more than three sources; three-source branches leave them empty and never read them.
        Dim TmpStr As String = String.Empty
        Dim TmpStr2 As String = String.Empty
        Dim TmpStr3 As String = String.Empty

        ' TmpAwkStr collects the final query text. Depending on the branch, TmpAwkCrStr or
        ' TmpAwkDRStr holds the first SELECT, and TmpMjStr and TmpMjStr2 hold the second and
        ' third.
        Dim TmpAwkStr As String = String.Empty
        Dim TmpAwkDRStr As String = String.Empty
        Dim TmpAwkCrStr As String = String.Empty
        Dim TmpMjStr As String = String.Empty
        Dim TmpMjStr2 As String = String.Empty

        ' Concatenating with an empty string turns the Object argument into text, so a Nothing
        ' number becomes an empty string instead of raising. Every placeholder in the query is
        ' later bound to this one string value.
        Dim SnoParam As String = "" & P_Sno
        Dim ParamNo As Integer

        Dim TblAwkDetail As DataTable
        Dim MadpAwkDetail As OleDbDataAdapter
        ' c is the grid row a result is written to, i is the result row being copied, and N is the
        ' number of result rows.
        Dim c, i, N As Integer
        Dim Col As Integer
        TmpAwkStr = ""

        ' Every branch builds three to six SELECTs that return the same twelve columns in the same
        ' order, as the UNION needs: SNo, Sdate, Gross, Paid, Dues, PreAdj, Adj, Type, ToType,
        ' Invno, Invdate and Linv. Only the first six reach the grid, and the last three feed the
        ' Order By. Type and ToType are literals set per SELECT, and the prefix on SNo tells the
        ' grid which table a row came from.
        If P_AdType = ADJ_TYPE.ADJ_SALE Then
         
            ' Moneydetail rows are linked under type 11 and kept only when cramount is above zero.
            ' Paid is the stored paid figure minus this adjustment, so it shows what was paid
            ' apart from this entry. For cramount 1000, paid 600 and an adjustment of 200, Paid
            ' shows 400.00, Dues shows 600.00 (1000 minus 400), and PreAdj and Adj both show
            ' 200.00. Format with 'dd/mm/yy' turns the date into day, month and two-digit year
            ' text.
            TmpAwkCrStr = "SELECT 'MRT-' + Moneydetail.Mno As SNo,Format(Moneydetail.mdate,'dd/mm/yy') As Sdate," & _
                          "Format(Moneydetail.cramount,'########0.00') As Gross," & _
                          "Format((moneydetail.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                          "Format((Moneydetail.cramount-(moneydetail.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                          "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                          "Format(adjustvalue.amount,'########0.00') As Adj," & _
                          "'11' As Type,'' As ToType,Moneydetail.mno As Invno,moneydetail.mdate As Invdate,Len(Moneydetail.mno) As Linv " & _
                          "From Moneydetail INNER JOIN Adjustvalue On Moneydetail.Mno = Adjustvalue.Tono " & _
                          "Where adjustvalue.fromno = ? And moneydetail.cramount > (0) " & _
                          "And adjustvalue.type = (11)"

            ' Credit rows are linked under type 1 and use the Credit table's Gross as the full
            ' amount. This SELECT has no Totype filter, so it lists any type-1 adjustvalue row for
            ' this fromno whose tono equals a Creditno.
            TmpMjStr = "SELECT 'CDT-' + Credit.Creditno As SNo,Format(Credit.Creditdate,'dd/mm/yy') As Sdate," & _
                       "Format(Credit.Gross,'########0.00') As Gross," & _
                       "Format((Credit.paid-adjustvalue.amount),'########0.00') As Paid," & _
                       "Format((Credit.Gross-(Credit.Paid-adjustvalue.amount)),'########0.00') As Dues," & _
                       "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                       "Format(adjustvalue.amount,'########0.00') As Adj," & _
                       "'1' As Type,'' As ToType,Credit.Creditno As Invno,Credit.Creditdate As Invdate,Len(Credit.Creditno) As Linv " & _
                       "From Credit INNER JOIN Adjustvalue On Credit.creditno = Adjustvalue.Tono " & _
                       "Where adjustvalue.fromno = ? And adjustvalue.type = (1) "

            ' Opening balances come in under the same type 1, but only where Totype is
            ' 'OpeningCR', the balance type is 'Credit' and cramount is above zero. The 'O-CDT-'
            ' prefix and the 'OpeningCR' ToType keep these rows distinct from Credit rows that
            ' have the same number, so the UNION keeps both.
            TmpMjStr2 = "SELECT 'O-CDT-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," & _
                        "Format(openingbalance.cramount,'########0.00') As Gross," & _
                        "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," & _
                        "Format((openingbalance.cramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," & _
                        "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                        "Format(adjustvalue.amount,'########0.00') As Adj," & _
                        "'1' As Type,'OpeningCR' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " & _
                        "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " & _
                        "Where adjustvalue.fromno = ? And adjustvalue.type = (1) " & _
                        "And adjustvalue.Totype = 'OpeningCR' And openingbalance.cramount > (0) " & _
                        "And openingbalance.type = 'Credit'"

            ' The Order By applies to the whole union and uses aliases from the first SELECT.
            ' UNION, unlike UNION ALL, drops rows that are equal in all twelve columns. Rows sort
            ' by raw date, then by number length, then by number text, so for plain digit strings
            ' '9' (length 1) comes before '10' (length 2), where text order alone would put '10'
            ' first. The formatted Sdate is not used, because as text '05/01/24' would sort before
            ' '12/12/23'.
            TmpAwkStr = TmpAwkStr & TmpAwkCrStr & " UNION " & TmpMjStr & " UNION " & TmpMjStr2 & " Order By Invdate,Linv,Invno"

        ElseIf P_AdType = ADJ_TYPE.ADJ_TOUT Then

            ' This branch reads the same three tables as ADJ_SALE. Moneydetail rows are linked by
            ' type 32, and Credit rows and opening credits by type 31; the Type column reports the
            ' matching code.
            TmpAwkCrStr = "SELECT 'MRT-' + Moneydetail.Mno As SNo,Format(Moneydetail.mdate,'dd/mm/yy') As Sdate," & _
                          "Format(Moneydetail.cramount,'########0.00') As Gross," & _
                          "Format((moneydetail.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                          "Format((Moneydetail.cramount-(moneydetail.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                          "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                          "Format(adjustvalue.amount,'########0.00') As Adj," & _
                          "'32' As Type,'' As ToType,Moneydetail.mno As Invno,moneydetail.mdate As Invdate,Len(Moneydetail.mno) As Linv " & _
                          "From Moneydetail INNER JOIN Adjustvalue On Moneydetail.Mno = Adjustvalue.Tono " & _
                          "Where adjustvalue.fromno = ? And moneydetail.cramount > (0) " & _
                          "And adjustvalue.type = (32)"

            ' As in the ADJ_SALE branch, Credit rows here carry no Totype filter, only the type
            ' code 31.
            TmpMjStr = "SELECT 'CDT-' + Credit.Creditno As SNo,Format(Credit.Creditdate,'dd/mm/yy') As Sdate," & _
                       "Format(Credit.Gross,'########0.00') As Gross," & _
                       "Format((Credit.paid-adjustvalue.amount),'########0.00') As Paid," & _
                       "Format((Credit.Gross-(Credit.Paid-adjustvalue.amount)),'########0.00') As Dues," & _
                       "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                       "Format(adjustvalue.amount,'########0.00') As Adj," & _
                       "'31' As Type,'' As ToType,Credit.Creditno As Invno,Credit.Creditdate As Invdate,Len(Credit.Creditno) As Linv " & _
                       "From Credit INNER JOIN Adjustvalue On Credit.creditno = Adjustvalue.Tono " & _
                       "Where adjustvalue.fromno = ? And adjustvalue.type = (31) "

            ' Opening credits here need type 31, Totype 'OpeningCR', a balance type of 'Credit'
            ' and a cramount above zero.
            TmpMjStr2 = "SELECT 'O-CDT-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," & _
                        "Format(openingbalance.cramount,'########0.00') As Gross," & _
                        "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," & _
                        "Format((openingbalance.cramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," & _
                        "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                        "Format(adjustvalue.amount,'########0.00') As Adj," & _
                        "'31' As Type,'OpeningCR' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " & _
                        "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " & _
                        "Where adjustvalue.fromno = ? And adjustvalue.type = (31) " & _
                        "And adjustvalue.Totype = 'OpeningCR' And openingbalance.cramount > (0) " & _
                        "And openingbalance.type = 'Credit'"

            ' Three SELECTs give three placeholders, so the binding loop adds the number three
            ' times.
            TmpAwkStr = TmpAwkStr & TmpAwkCrStr & " UNION " & TmpMjStr & " UNION " & TmpMjStr2 & " Order By Invdate,Linv,Invno"

        ElseIf P_AdType = ADJ_TYPE.ADJ_PUR Then

            ' ADJ_PUR mirrors ADJ_SALE on the dramount side: Voucherdetail, Debit and opening
            ' debits, each taking dramount or Gross as the full amount. Voucherdetail rows are
            ' linked by type 7 and kept only when dramount is above zero.
            TmpAwkDRStr = "SELECT 'VHR-' + Voucherdetail.Mno As SNo,Format(Voucherdetail.mdate,'dd/mm/yy') As Sdate," & _
                          "Format(Voucherdetail.dramount,'########0.00') As Gross," & _
                          "Format((Voucherdetail.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                          "Format((Voucherdetail.dramount-(Voucherdetail.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                          "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                          "Format(adjustvalue.amount,'########0.00') As Adj," & _
                          "'7' As Type,'' As ToType,Voucherdetail.mno As Invno,Voucherdetail.mdate As Invdate,Len(Voucherdetail.mno) As Linv " & _
                          "From Voucherdetail INNER JOIN adjustvalue On Voucherdetail.mno = adjustvalue.tono " & _
                          "Where adjustvalue.fromno = ? And Voucherdetail.dramount > (0) " & _
                          "And adjustvalue.type = (7)"

            ' Debit rows are read from the Debit table, whose number and date columns are named
            ' Creditno and Creditdate. They are linked with type 6 and no Totype filter.
            TmpMjStr = "SELECT 'DBT-' + Debit.Creditno As SNo,Format(Debit.Creditdate,'dd/mm/yy') As Sdate," & _
                       "Format(Debit.Gross,'########0.00') As Gross," & _
                       "Format((Debit.paid-adjustvalue.amount),'########0.00') As Paid," & _
                       "Format((Debit.Gross-(Debit.Paid-adjustvalue.amount)),'########0.00') As Dues," & _
                       "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                       "Format(adjustvalue.amount,'########0.00') As Adj," & _
                       "'6' As Type,'' As ToType,Debit.Creditno As Invno,Debit.Creditdate As Invdate,Len(Debit.Creditno) As Linv " & _
                       "From Debit INNER JOIN adjustvalue On Debit.Creditno = adjustvalue.tono " & _
                       "Where adjustvalue.fromno = ? And adjustvalue.type = (6) "

            ' Opening debits share type 6 with Debit rows. Totype 'OpeningDR', balance type
            ' 'Debit' and a dramount above zero pick them out, and their Gross, Paid and Dues are
            ' based on dramount.
            TmpMjStr2 = "SELECT 'O-DBT-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," & _
                        "Format(openingbalance.dramount,'########0.00') As Gross," & _
                        "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," & _
                        "Format((openingbalance.dramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," & _
                        "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                        "Format(adjustvalue.amount,'########0.00') As Adj," & _
                        "'6' As Type,'OpeningDR' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " & _
                        "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " & _
                        "Where adjustvalue.fromno = ? And adjustvalue.type = (6) " & _
                        "And adjustvalue.Totype = 'OpeningDR' And openingbalance.dramount > (0) " & _
                        "And openingbalance.type = 'Debit'"

            ' The three parts are joined and sorted in the same way as the other three-source
            ' branches.
            TmpAwkStr = TmpAwkStr & TmpAwkDRStr & " UNION " & TmpMjStr & " UNION " & TmpMjStr2 & " Order By Invdate,Linv,Invno"


        ElseIf P_AdType = ADJ_TYPE.ADJ_TIN Then

            ' ADJ_TIN reads the same three dramount-side tables as ADJ_PUR, with Voucherdetail
            ' rows linked by type 9.
            TmpAwkDRStr = "SELECT 'VHR-' + Voucherdetail.Mno As SNo,Format(Voucherdetail.mdate,'dd/mm/yy') As Sdate," & _
                          "Format(Voucherdetail.dramount,'########0.00') As Gross," & _
                          "Format((Voucherdetail.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                          "Format((Voucherdetail.dramount-(Voucherdetail.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                          "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                          "Format(adjustvalue.amount,'########0.00') As Adj," & _
                          "'9' As Type,'' As ToType,Voucherdetail.mno As Invno,Voucherdetail.mdate As Invdate,Len(Voucherdetail.mno) As Linv " & _
                          "From Voucherdetail INNER JOIN adjustvalue On Voucherdetail.mno = adjustvalue.tono " & _
                          "Where adjustvalue.fromno = ? And Voucherdetail.dramount > (0) " & _
                          "And adjustvalue.type = (9)"

            ' Debit rows for this kind are linked with type 8 and, as in ADJ_PUR, without a Totype
            ' filter.
            TmpMjStr = "SELECT 'DBT-' + Debit.Creditno As SNo,Format(Debit.Creditdate,'dd/mm/yy') As Sdate," & _
                       "Format(Debit.Gross,'########0.00') As Gross," & _
                       "Format((Debit.paid-adjustvalue.amount),'########0.00') As Paid," & _
                       "Format((Debit.Gross-(Debit.Paid-adjustvalue.amount)),'########0.00') As Dues," & _
                       "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                       "Format(adjustvalue.amount,'########0.00') As Adj," & _
                       "'8' As Type,'' As ToType,Debit.Creditno As Invno,Debit.Creditdate As Invdate,Len(Debit.Creditno) As Linv " & _
                       "From Debit INNER JOIN adjustvalue On Debit.Creditno = adjustvalue.tono " & _
                       "Where adjustvalue.fromno = ? And adjustvalue.type = (8) "

            ' This SELECT matches the ADJ_PUR opening-debit SELECT except that it uses code 8.
            TmpMjStr2 = "SELECT 'O-DBT-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," & _
                        "Format(openingbalance.dramount,'########0.00') As Gross," & _
                        "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," & _
                        "Format((openingbalance.dramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," & _
                        "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                        "Format(adjustvalue.amount,'########0.00') As Adj," & _
                        "'8' As Type,'OpeningDR' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " & _
                        "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " & _
                        "Where adjustvalue.fromno = ? And adjustvalue.type = (8) " & _
                        "And adjustvalue.Totype = 'OpeningDR' And openingbalance.dramount > (0) " & _
                        "And openingbalance.type = 'Debit'"

            ' Three placeholders again, all bound to the same number.
            TmpAwkStr = TmpAwkStr & TmpAwkDRStr & " UNION " & TmpMjStr & " UNION " & TmpMjStr2 & " Order By Invdate,Linv,Invno"

        ElseIf P_AdType = ADJ_TYPE.ADJ_CDT Then

            ' ADJ_CDT lists Sale, Transferout, opening-balance and Journaldetail rows linked under
            ' type 3, each SELECT narrowed by its own Totype value. Sale rows match on Invno, use
            ' Gross as the full amount and have no amount filter.
            TmpAwkCrStr = "SELECT 'SALE-' + Sale.Invno As SNo,Format(Sale.Invdate,'dd/mm/yy') As Sdate," & _
                          "Format(Sale.Gross,'########0.00') As Gross," & _
                          "Format((Sale.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                          "Format((Sale.Gross-(Sale.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                          "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                          "Format(adjustvalue.amount,'########0.00') As Adj," & _
                          "'3' As Type,'Distribution' As ToType,Sale.Invno As Invno,Sale.Invdate As Invdate,Len(Sale.Invno) As Linv " & _
                          "From Sale INNER JOIN adjustvalue On Sale.Invno = adjustvalue.tono " & _
                          "Where adjustvalue.fromno = ? And adjustvalue.type = (3) " & _
                          "And adjustvalue.Totype = 'Distribution'"

            ' Transferout uses the same column names as Sale (Invno, Invdate, Gross, paid) and is
            ' picked out by Totype 'TransferOut'.
            TmpMjStr = "SELECT 'TOUT-' + Transferout.Invno As SNo,Format(Transferout.Invdate,'dd/mm/yy') As Sdate," & _
                       "Format(Transferout.Gross,'########0.00') As Gross," & _
                       "Format((Transferout.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                       "Format((Transferout.Gross-(Transferout.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                       "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                       "Format(adjustvalue.amount,'########0.00') As Adj," & _
                       "'3' As Type,'TransferOut' As ToType,Transferout.Invno As Invno,Transferout.Invdate As Invdate,Len(Transferout.Invno) As Linv " & _
                       "From Transferout INNER JOIN adjustvalue On Transferout.Invno = adjustvalue.tono " & _
                       "Where adjustvalue.fromno = ? And adjustvalue.type = (3) " & _
                       "And adjustvalue.Totype = 'TransferOut'"

            ' Opening balances under Totype 'Opening' use dramount here. Unlike the opening
            ' SELECTs of ADJ_SALE and ADJ_PUR, there is no filter on the balance type or on a
            ' positive amount.
            TmpMjStr2 = "SELECT 'O-DIST-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," & _
                        "Format(openingbalance.dramount,'########0.00') As Gross," & _
                        "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," & _
                        "Format((openingbalance.dramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," & _
                        "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                        "Format(adjustvalue.amount,'########0.00') As Adj," & _
                        "'3' As Type,'Opening' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " & _
                        "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " & _
                        "Where adjustvalue.fromno = ? And adjustvalue.type = (3) " & _
                        "And adjustvalue.Totype = 'Opening'"

            ' Journaldetail rows join on mno, use dramount, and are kept only when dramount is
            ' above zero, so a line carrying only a cramount does not appear.
            TmpStr = "SELECT 'JRN-' + Journaldetail.Mno As SNo,Format(Journaldetail.mdate,'dd/mm/yy') As Sdate," & _
                      "Format(Journaldetail.dramount,'########0.00') As Gross," & _
                      "Format((Journaldetail.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                      "Format((Journaldetail.dramount-(Journaldetail.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                      "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                      "Format(adjustvalue.amount,'########0.00') As Adj," & _
                      "'3' As Type,'Journal' As ToType,Journaldetail.mno As Invno,Journaldetail.mdate As Invdate,Len(Journaldetail.mno) As Linv " & _
                      "From Journaldetail INNER JOIN adjustvalue On Journaldetail.mno = adjustvalue.tono " & _
                      "Where adjustvalue.fromno = ? And adjustvalue.type = (3) " & _
                      "And adjustvalue.Totype = 'Journal' And Journaldetail.dramount > (0)"

            ' Four SELECTs give four placeholders; TmpStr is the fourth part and sits just before
            ' the Order By.
            TmpAwkStr = TmpAwkStr & TmpAwkCrStr & " UNION " & TmpMjStr & " UNION " & TmpMjStr2 & " UNION " & TmpStr & " Order By Invdate,Linv,Invno"


        ElseIf P_AdType = ADJ_TYPE.ADJ_DBT Then

            ' ADJ_DBT lists Purchase, Transferin and opening-balance rows linked under type 11,
            ' each paired with a Totype value that separates them. Purchase rows are keyed by Sno
            ' and Sdate rather than Invno and Invdate.
            TmpAwkDRStr = "SELECT 'PUR-' + Purchase.Sno As SNo,Format(Purchase.Sdate,'dd/mm/yy') As Sdate," & _
                          "Format(Purchase.Gross,'########0.00') As Gross," & _
                          "Format((Purchase.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                          "Format((Purchase.Gross-(Purchase.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                          "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                          "Format(adjustvalue.amount,'########0.00') As Adj," & _
                          "'11' As Type,'Purchase' As ToType,Purchase.Sno As Invno,Purchase.Sdate As Invdate,Len(Purchase.Sno) As Linv " & _
                          "From Purchase INNER JOIN adjustvalue On Purchase.Sno = adjustvalue.tono " & _
                          "Where adjustvalue.fromno = ? And adjustvalue.type = (11) " & _
                          "And adjustvalue.Totype = 'Purchase'"

            ' Transferin uses the same Sno, Sdate, Gross and paid columns as Purchase and needs
            ' Totype 'TransferIn'.
            TmpMjStr = "SELECT 'TIN-' + Transferin.Sno As SNo,Format(Transferin.Sdate,'dd/mm/yy') As Sdate," & _
                       "Format(Transferin.Gross,'########0.00') As Gross," & _
                       "Format((Transferin.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                       "Format((Transferin.Gross-(Transferin.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                       "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                       "Format(adjustvalue.amount,'########0.00') As Adj," & _
                       "'11' As Type,'TransferIn' As ToType,Transferin.Sno As Invno,Transferin.Sdate As Invdate,Len(Transferin.Sno) As Linv " & _
                       "From Transferin INNER JOIN adjustvalue on Transferin.Sno = adjustvalue.tono " & _
                       "Where adjustvalue.fromno = ? And adjustvalue.type = (11) " & _
                       "And adjustvalue.Totype = 'TransferIn'"

            ' Opening balances here take cramount as the full amount, need Totype 'Opening', and
            ' have no balance-type or positive-amount filter.
            TmpMjStr2 = "SELECT 'O-PUR-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," & _
                        "Format(openingbalance.cramount,'########0.00') As Gross," & _
                        "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," & _
                        "Format((openingbalance.cramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," & _
                        "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                        "Format(adjustvalue.amount,'########0.00') As Adj," & _
                        "'11' As Type,'Opening' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " & _
                        "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " & _
                        "Where adjustvalue.fromno = ? And adjustvalue.type = (11) " & _
                        "And adjustvalue.Totype = 'Opening'"


            ' Three sources give three placeholders.
            TmpAwkStr = TmpAwkStr & TmpAwkDRStr & " UNION " & TmpMjStr & " UNION " & TmpMjStr2 & " Order By Invdate,Linv,Invno"

        ElseIf P_AdType = ADJ_TYPE.ADJ_MRT Then

            ' ADJ_MRT gathers dramount-side rows under type 15 from five sources: opening
            ' balances, Sale, Transferout, Journaldetail and mJournaldetail. The opening-balance
            ' SELECT comes first here, which only fixes the column aliases; the Order By still
            ' sorts the whole union by date and number.
            TmpAwkDRStr = "SELECT 'O-DIST-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," & _
                          "Format(openingbalance.dramount,'########0.00') As Gross," & _
                          "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," & _
                          "Format((openingbalance.dramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," & _
                          "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                          "Format(adjustvalue.amount,'########0.00') As Adj," & _
                          "'15' As Type,'Opening' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " & _
                          "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " & _
                          "Where adjustvalue.fromno = ? And adjustvalue.type = (15) " & _
                          "And adjustvalue.Totype = 'Opening'"

            ' Sale rows under type 15 need Totype 'Distribution'.
            TmpMjStr = "SELECT 'SALE-' + Sale.Invno As SNo,Format(Sale.Invdate,'dd/mm/yy') As Sdate," & _
                       "Format(Sale.Gross,'########0.00') As Gross," & _
                       "Format((Sale.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                       "Format((Sale.Gross-(Sale.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                       "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                       "Format(adjustvalue.amount,'########0.00') As Adj," & _
                       "'15' As Type,'Distribution' As ToType,Sale.Invno As Invno,Sale.Invdate As Invdate,Len(Sale.Invno) As Linv " & _
                       "From Sale INNER JOIN adjustvalue On Sale.Invno = adjustvalue.tono " & _
                       "Where adjustvalue.fromno = ? And adjustvalue.type = (15) " & _
                       "And adjustvalue.Totype = 'Distribution'"

            ' Transferout rows under type 15 need Totype 'TransferOut'.
            TmpMjStr2 = "SELECT 'TOUT-' + Transferout.Invno As SNo,Format(Transferout.Invdate,'dd/mm/yy') As Sdate," & _
                        "Format(Transferout.Gross,'########0.00') As Gross," & _
                        "Format((Transferout.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                        "Format((Transferout.Gross-(Transferout.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                        "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                        "Format(adjustvalue.amount,'########0.00') As Adj," & _
                        "'15' As Type,'TransferOut' As ToType,Transferout.Invno As Invno,Transferout.Invdate As Invdate,Len(Transferout.Invno) As Linv " & _
                        "From Transferout INNER JOIN adjustvalue On Transferout.Invno = adjustvalue.tono " & _
                        "Where adjustvalue.fromno = ? And adjustvalue.type = (15) " & _
                        "And adjustvalue.Totype = 'TransferOut'"

            ' Journaldetail rows keep only positive dramount values, as in ADJ_CDT.
            TmpStr = "SELECT 'JRN-' + Journaldetail.Mno As SNo,Format(Journaldetail.mdate,'dd/mm/yy') As Sdate," & _
                     "Format(Journaldetail.dramount,'########0.00') As Gross," & _
                     "Format((Journaldetail.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                     "Format((Journaldetail.dramount-(Journaldetail.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                     "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                     "Format(adjustvalue.amount,'########0.00') As Adj," & _
                     "'15' As Type,'Journal' As ToType,Journaldetail.mno As Invno,Journaldetail.mdate As Invdate,Len(Journaldetail.mno) As Linv " & _
                     "From Journaldetail INNER JOIN adjustvalue On Journaldetail.mno = adjustvalue.tono " & _
                     "Where adjustvalue.fromno = ? And adjustvalue.type = (15) " & _
                     "And adjustvalue.Totype = 'Journal' And Journaldetail.dramount > (0)"

            ' mJournaldetail is read through the same column names as Journaldetail. Its rows
            ' carry the 'MJRN-' prefix and the ToType 'MJournal', so a number present in both
            ' tables yields two distinct rows rather than being merged by the UNION.
            TmpStr2 = "SELECT 'MJRN-' + mJournaldetail.Mno As SNo,Format(mJournaldetail.mdate,'dd/mm/yy') As Sdate," & _
                      "Format(mJournaldetail.dramount,'########0.00') As Gross," & _
                      "Format((mJournaldetail.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                      "Format((mJournaldetail.dramount-(mJournaldetail.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                      "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                      "Format(adjustvalue.amount,'########0.00') As Adj," & _
                      "'15' As Type,'MJournal' As ToType,mJournaldetail.mno As Invno,mJournaldetail.mdate As Invdate,Len(mJournaldetail.mno) As Linv " & _
                      "From mJournaldetail INNER JOIN adjustvalue On mJournaldetail.mno = adjustvalue.tono " & _
                      "Where adjustvalue.fromno = ? And adjustvalue.type = (15) " & _
                      "And adjustvalue.Totype = 'MJournal' And mJournaldetail.dramount > (0)"

            ' Five SELECTs give five placeholders.
            TmpAwkStr = TmpAwkStr & TmpAwkDRStr & " UNION " & TmpMjStr & " UNION " & TmpMjStr2 & " UNION " & TmpStr & " UNION " & TmpStr2 & " Order By Invdate,Linv,Invno"

        ElseIf P_AdType = ADJ_TYPE.ADJ_VHR Then

            ' ADJ_VHR gathers cramount-side rows under type 4. Opening balances and both journal
            ' tables use cramount, while Purchase and Transferin use Gross.
            TmpAwkDRStr = "SELECT 'O-PUR-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," & _
                          "Format(openingbalance.cramount,'########0.00') As Gross," & _
                          "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," & _
                          "Format((openingbalance.cramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," & _
                          "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                          "Format(adjustvalue.amount,'########0.00') As Adj," & _
                          "'4' As Type,'Opening' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " & _
                          "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " & _
                          "Where adjustvalue.fromno = ? And adjustvalue.type = (4) " & _
                          "And adjustvalue.Totype = 'Opening'"

            ' Purchase rows under type 4 need Totype 'Purchase'.
            TmpMjStr = "SELECT 'PUR-' + Purchase.Sno As SNo,Format(Purchase.Sdate,'dd/mm/yy') As Sdate," & _
                       "Format(Purchase.Gross,'########0.00') As Gross," & _
                       "Format((Purchase.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                       "Format((Purchase.Gross-(Purchase.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                       "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                       "Format(adjustvalue.amount,'########0.00') As Adj," & _
                       "'4' As Type,'Purchase' As ToType,Purchase.Sno As Invno,Purchase.Sdate As Invdate,Len(Purchase.Sno) As Linv " & _
                       "From Purchase INNER JOIN adjustvalue On Purchase.Sno = adjustvalue.tono " & _
                       "Where adjustvalue.fromno = ? And adjustvalue.type = (4) " & _
                       "And adjustvalue.Totype = 'Purchase'"

            ' Transferin rows under type 4 need Totype 'TransferIn'.
            TmpMjStr2 = "SELECT 'TIN-' + Transferin.Sno As SNo,Format(Transferin.Sdate,'dd/mm/yy') As Sdate," & _
                        "Format(Transferin.Gross,'########0.00') As Gross," & _
                        "Format((Transferin.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                        "Format((Transferin.Gross-(Transferin.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                        "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                        "Format(adjustvalue.amount,'########0.00') As Adj," & _
                        "'4' As Type,'TransferIn' As ToType,Transferin.Sno As Invno,Transferin.Sdate As Invdate,Len(Transferin.Sno) As Linv " & _
                        "From Transferin INNER JOIN adjustvalue On Transferin.Sno = adjustvalue.tono " & _
                        "Where adjustvalue.fromno = ? And adjustvalue.type = (4) " & _
                        "And adjustvalue.Totype = 'TransferIn'"

            ' Journaldetail rows here use cramount and keep only positive values, the reverse of
            ' ADJ_MRT and ADJ_CDT, which use dramount.
            TmpStr = "SELECT 'JRN-' + Journaldetail.Mno As SNo,Format(Journaldetail.mdate,'dd/mm/yy') As Sdate," & _
                     "Format(Journaldetail.cramount,'########0.00') As Gross," & _
                     "Format((Journaldetail.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                     "Format((Journaldetail.cramount-(Journaldetail.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                     "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                     "Format(adjustvalue.amount,'########0.00') As Adj," & _
                     "'4' As Type,'Journal' As ToType,Journaldetail.mno As Invno,Journaldetail.mdate As Invdate,Len(Journaldetail.mno) As Linv " & _
                     "From Journaldetail INNER JOIN adjustvalue On Journaldetail.mno = adjustvalue.tono " & _
                     "Where adjustvalue.fromno = ? And adjustvalue.type = (4) " & _
                     "And adjustvalue.Totype = 'Journal' And Journaldetail.cramount > (0) "

            ' MJournaldetail rows in this kind carry the 'MJRL-' prefix, need Totype 'MJournal'
            ' and are kept only when cramount is above zero.
            TmpStr2 = "SELECT 'MJRL-' + MJournaldetail.Mno As SNo,Format(MJournaldetail.mdate,'dd/mm/yy') As Sdate," & _
                      "Format(MJournaldetail.cramount,'########0.00') As Gross," & _
                      "Format((MJournaldetail.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                      "Format((MJournaldetail.cramount-(MJournaldetail.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                      "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                      "Format(adjustvalue.amount,'########0.00') As Adj," & _
                      "'4' As Type,'MJournal' As ToType,MJournaldetail.mno As Invno,MJournaldetail.mdate As Invdate,Len(MJournaldetail.mno) As Linv " & _
                      "From MJournaldetail INNER JOIN adjustvalue On MJournaldetail.mno = adjustvalue.tono " & _
                      "Where adjustvalue.fromno = ? And adjustvalue.type = (4) " & _
                      "And adjustvalue.Totype = 'MJournal' And MJournaldetail.cramount > (0) "

            ' Five SELECTs give five placeholders.
            TmpAwkStr = TmpAwkStr & TmpAwkDRStr & " UNION " & TmpMjStr & " UNION " & TmpMjStr2 & " UNION " & TmpStr & " UNION " & TmpStr2 & " Order By Invdate,Linv,Invno"
        ElseIf P_AdType = ADJ_TYPE.ADJ_JRNCR Then

            ' ADJ_JRNCR spans six sources under type 20: opening balances, Sale, Transferout,
            ' Debit, Journaldetail and Voucherdetail. Each source is picked out by its own Totype
            ' value, and this first part uses dramount for the opening balance.
            TmpAwkDRStr = "SELECT 'O-DIST-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," & _
                          "Format(openingbalance.dramount,'########0.00') As Gross," & _
                          "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," & _
                          "Format((openingbalance.dramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," & _
                          "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                          "Format(adjustvalue.amount,'########0.00') As Adj," & _
                          "'20' As Type,'Opening' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " & _
                          "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " & _
                          "Where adjustvalue.fromno = ? And adjustvalue.type = (20) " & _
                          "And adjustvalue.Totype = 'Opening'"

            ' Sale rows under type 20 need Totype 'Distribution'.
            TmpMjStr = "SELECT 'SALE-' + Sale.Invno As SNo,Format(Sale.Invdate,'dd/mm/yy') As Sdate," & _
                       "Format(Sale.Gross,'########0.00') As Gross," & _
                       "Format((Sale.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                       "Format((Sale.Gross-(Sale.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                       "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                       "Format(adjustvalue.amount,'########0.00') As Adj," & _
                       "'20' As Type,'Distribution' As ToType,Sale.Invno As Invno,Sale.Invdate As Invdate,Len(Sale.Invno) As Linv " & _
                       "From Sale INNER JOIN adjustvalue On Sale.Invno = adjustvalue.tono " & _
                       "Where adjustvalue.fromno = ? And adjustvalue.type = (20) " & _
                       "And adjustvalue.Totype = 'Distribution'"

            ' Transferout rows under type 20 need Totype 'TransferOut'.
            TmpMjStr2 = "SELECT 'TOUT-' + Transferout.Invno As SNo,Format(Transferout.Invdate,'dd/mm/yy') As Sdate," & _
                        "Format(Transferout.Gross,'########0.00') As Gross," & _
                        "Format((Transferout.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                        "Format((Transferout.Gross-(Transferout.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                        "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                        "Format(adjustvalue.amount,'########0.00') As Adj," & _
                        "'20' As Type,'TransferOut' As ToType,Transferout.Invno As Invno,Transferout.Invdate As Invdate,Len(Transferout.Invno) As Linv " & _
                        "From Transferout INNER JOIN adjustvalue On Transferout.Invno = adjustvalue.tono " & _
                        "Where adjustvalue.fromno = ? And adjustvalue.type = (20) " & _
                        "And adjustvalue.Totype = 'TransferOut'"

            ' Debit rows here need Totype 'DebitNote', whereas ADJ_PUR and ADJ_TIN take Debit rows
            ' without any Totype filter.
            TmpStr = "SELECT 'DBT-' + Debit.Creditno As SNo,Format(Debit.Creditdate,'dd/mm/yy') As Sdate," & _
                     "Format(Debit.Gross,'########0.00') As Gross," & _
                     "Format((Debit.paid-adjustvalue.amount),'########0.00') As Paid," & _
                     "Format((Debit.Gross-(Debit.Paid-adjustvalue.amount)),'########0.00') As Dues," & _
                     "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                     "Format(adjustvalue.amount,'########0.00') As Adj," & _
                     "'20' As Type,'DebitNote' As ToType,Debit.Creditno As Invno,Debit.Creditdate As Invdate,Len(Debit.Creditno) As Linv " & _
                     "From Debit INNER JOIN adjustvalue On Debit.Creditno = adjustvalue.tono " & _
                     "Where adjustvalue.fromno = ? And adjustvalue.type = (20) " & _
                     "And adjustvalue.Totype = 'DebitNote'"


            ' Journaldetail rows on the dramount side are kept only when dramount is above zero.
            TmpStr2 = "SELECT 'JRN-' + Journaldetail.Mno As SNo,Format(Journaldetail.mdate,'dd/mm/yy') As Sdate," & _
                     "Format(Journaldetail.dramount,'########0.00') As Gross," & _
                     "Format((Journaldetail.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                     "Format((Journaldetail.dramount-(Journaldetail.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                     "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                     "Format(adjustvalue.amount,'########0.00') As Adj," & _
                     "'20' As Type,'Journal' As ToType,Journaldetail.mno As Invno,Journaldetail.mdate As Invdate,Len(Journaldetail.mno) As Linv " & _
                     "From Journaldetail INNER JOIN adjustvalue On Journaldetail.mno = adjustvalue.tono " & _
                     "Where adjustvalue.fromno = ? And adjustvalue.type = (20) " & _
                     "And adjustvalue.Totype = 'Journal' And Journaldetail.dramount > (0)"

            ' Voucherdetail rows form the sixth SELECT and need Totype 'Voucher' and a positive
            ' dramount.
            TmpStr3 = "SELECT 'VHR-' + voucherdetail.Mno As SNo,Format(voucherdetail.mdate,'dd/mm/yy') As Sdate," & _
                       "Format(voucherdetail.dramount,'########0.00') As Gross," & _
                       "Format((voucherdetail.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                       "Format((voucherdetail.dramount-(voucherdetail.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                       "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                       "Format(adjustvalue.amount,'########0.00') As Adj," & _
                       "'20' As Type,'Voucher' As ToType,voucherdetail.mno As Invno,voucherdetail.mdate As Invdate,Len(voucherdetail.mno) As Linv " & _
                       "From voucherdetail INNER JOIN adjustvalue On voucherdetail.mno = adjustvalue.tono " & _
                       "Where adjustvalue.fromno = ? And adjustvalue.type = (20) " & _
                       "And adjustvalue.Totype = 'Voucher' And voucherdetail.dramount > (0)"

            ' Six SELECTs give six placeholders, all bound to the same number.
            TmpAwkStr = TmpAwkStr & TmpAwkDRStr & " UNION " & TmpMjStr & " UNION " & TmpMjStr2 & " UNION " & TmpStr & " UNION " & TmpStr2 & " UNION " & TmpStr3 & " Order By Invdate,Linv,Invno"

        ElseIf P_AdType = ADJ_TYPE.ADJ_JRNDR Then

            ' ADJ_JRNDR spans six cramount-side sources under type 21. Opening balances come from
            ' openingbalance twice with Totype 'OpeningCR', split by balance type: 'Purchase'
            ' here, giving the 'O-PUR-' prefix, and 'Credit' in the next SELECT.
            TmpAwkDRStr = "SELECT 'O-PUR-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," & _
                          "Format(openingbalance.cramount,'########0.00') As Gross," & _
                          "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," & _
                          "Format((openingbalance.cramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," & _
                          "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                          "Format(adjustvalue.amount,'########0.00') As Adj," & _
                          "'21' As Type,'OpeningCR' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " & _
                          "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " & _
                          "Where adjustvalue.fromno = ? And adjustvalue.type = (21) " & _
                          "And adjustvalue.Totype = 'OpeningCR' And openingbalance.cramount > (0) " & _
                          "And openingbalance.type = 'Purchase'"

            ' This SELECT uses the same filters as the previous one except for balance type
            ' 'Credit'. Because the two balance types exclude each other, one opening-balance row
            ' never appears under both prefixes.
            TmpMjStr = "SELECT 'O-CDT-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," & _
                      "Format(openingbalance.cramount,'########0.00') As Gross," & _
                      "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," & _
                      "Format((openingbalance.cramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," & _
                      "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                      "Format(adjustvalue.amount,'########0.00') As Adj," & _
                      "'21' As Type,'OpeningCR' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " & _
                      "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " & _
                      "Where adjustvalue.fromno = ? And adjustvalue.type = (21) " & _
                      "And adjustvalue.Totype = 'OpeningCR' And openingbalance.cramount > (0) " & _
                      "And openingbalance.type = 'Credit'"

            ' Purchase rows under type 21 need Totype 'Purchase'.
            TmpMjStr2 = "SELECT 'PUR-' + Purchase.Sno As SNo,Format(Purchase.Sdate,'dd/mm/yy') As Sdate," & _
                       "Format(Purchase.Gross,'########0.00') As Gross," & _
                       "Format((Purchase.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                       "Format((Purchase.Gross-(Purchase.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                       "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                       "Format(adjustvalue.amount,'########0.00') As Adj," & _
                       "'21' As Type,'Purchase' As ToType,Purchase.Sno As Invno,Purchase.Sdate As Invdate,Len(Purchase.Sno) As Linv " & _
                       "From Purchase INNER JOIN adjustvalue On Purchase.Sno = adjustvalue.tono " & _
                       "Where adjustvalue.fromno = ? And adjustvalue.type = (21) " & _
                       "And adjustvalue.Totype = 'Purchase'"

            ' Transferin rows under type 21 need Totype 'TransferIn'.
            TmpStr = "SELECT 'TIN-' + Transferin.Sno As SNo,Format(Transferin.Sdate,'dd/mm/yy') As Sdate," & _
                     "Format(Transferin.Gross,'########0.00') As Gross," & _
                     "Format((Transferin.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                     "Format((Transferin.Gross-(Transferin.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                     "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                     "Format(adjustvalue.amount,'########0.00') As Adj," & _
                     "'21' As Type,'TransferIn' As ToType,Transferin.Sno As Invno,Transferin.Sdate As Invdate,Len(Transferin.Sno) As Linv " & _
                     "From Transferin INNER JOIN adjustvalue On Transferin.Sno = adjustvalue.tono " & _
                     "Where adjustvalue.fromno = ? And adjustvalue.type = (21) " & _
                     "And adjustvalue.Totype = 'TransferIn'"

            ' Journaldetail rows on the cramount side are kept only when cramount is above zero.
            TmpStr2 = "SELECT 'JRN-' + Journaldetail.Mno As SNo,Format(Journaldetail.mdate,'dd/mm/yy') As Sdate," & _
                     "Format(Journaldetail.cramount,'########0.00') As Gross," & _
                     "Format((Journaldetail.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                     "Format((Journaldetail.cramount-(Journaldetail.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                     "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                     "Format(adjustvalue.amount,'########0.00') As Adj," & _
                     "'21' As Type,'Journal' As ToType,Journaldetail.mno As Invno,Journaldetail.mdate As Invdate,Len(Journaldetail.mno) As Linv " & _
                     "From Journaldetail INNER JOIN adjustvalue On Journaldetail.mno = adjustvalue.tono " & _
                     "Where adjustvalue.fromno = ? And adjustvalue.type = (21) " & _
                     "And adjustvalue.Totype = 'Journal' And Journaldetail.cramount > (0) "

            ' Credit rows need Totype 'CreditNote', unlike ADJ_SALE and ADJ_TOUT, which take
            ' Credit rows by type code alone.
            TmpStr3 = "SELECT 'CDT-' + Credit.Creditno As SNo,Format(Credit.Creditdate,'dd/mm/yy') As Sdate," & _
                      "Format(Credit.Gross,'########0.00') As Gross," & _
                      "Format((Credit.paid-adjustvalue.amount),'########0.00') As Paid," & _
                      "Format((Credit.Gross-(Credit.Paid-adjustvalue.amount)),'########0.00') As Dues," & _
                      "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                      "Format(adjustvalue.amount,'########0.00') As Adj," & _
                      "'21' As Type,'CreditNote' As ToType,Credit.Creditno As Invno,Credit.Creditdate As Invdate,Len(Credit.Creditno) As Linv " & _
                      "From Credit INNER JOIN adjustvalue On Credit.Creditno = adjustvalue.tono " & _
                      "Where adjustvalue.fromno = ? And adjustvalue.type = (21) " & _
                      "And adjustvalue.Totype = 'CreditNote'"


            ' Six SELECTs give six placeholders.
            TmpAwkStr = TmpAwkStr & TmpAwkDRStr & " UNION " & TmpMjStr & " UNION " & TmpMjStr2 & " UNION " & TmpStr & " UNION " & TmpStr2 & " UNION " & TmpStr3 & " Order By Invdate,Linv,Invno"


        ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNCR Then

            ' ADJ_MJRNCR reuses type 20 and the first five SELECTs of ADJ_JRNCR, leaving out
            ' Voucherdetail. For the same number it therefore lists the same rows as ADJ_JRNCR,
            ' minus those with Totype 'Voucher'.
            TmpAwkDRStr = "SELECT 'O-DIST-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," & _
                         "Format(openingbalance.dramount,'########0.00') As Gross," & _
                         "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," & _
                         "Format((openingbalance.dramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," & _
                         "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                         "Format(adjustvalue.amount,'########0.00') As Adj," & _
                         "'20' As Type,'Opening' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " & _
                         "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " & _
                         "Where adjustvalue.fromno = ? And adjustvalue.type = (20) " & _
                         "And adjustvalue.Totype = 'Opening'"

            ' Sale rows under type 20, as in ADJ_JRNCR.
            TmpMjStr = "SELECT 'SALE-' + Sale.Invno As SNo,Format(Sale.Invdate,'dd/mm/yy') As Sdate," & _
                       "Format(Sale.Gross,'########0.00') As Gross," & _
                       "Format((Sale.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                       "Format((Sale.Gross-(Sale.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                       "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                       "Format(adjustvalue.amount,'########0.00') As Adj," & _
                       "'20' As Type,'Distribution' As ToType,Sale.Invno As Invno,Sale.Invdate As Invdate,Len(Sale.Invno) As Linv " & _
                       "From Sale INNER JOIN adjustvalue On Sale.Invno = adjustvalue.tono " & _
                       "Where adjustvalue.fromno = ? And adjustvalue.type = (20) " & _
                       "And adjustvalue.Totype = 'Distribution'"

            ' Transferout rows under type 20, as in ADJ_JRNCR.
            TmpMjStr2 = "SELECT 'TOUT-' + Transferout.Invno As SNo,Format(Transferout.Invdate,'dd/mm/yy') As Sdate," & _
                        "Format(Transferout.Gross,'########0.00') As Gross," & _
                        "Format((Transferout.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                        "Format((Transferout.Gross-(Transferout.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                        "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                        "Format(adjustvalue.amount,'########0.00') As Adj," & _
                        "'20' As Type,'TransferOut' As ToType,Transferout.Invno As Invno,Transferout.Invdate As Invdate,Len(Transferout.Invno) As Linv " & _
                        "From Transferout INNER JOIN adjustvalue On Transferout.Invno = adjustvalue.tono " & _
                        "Where adjustvalue.fromno = ? And adjustvalue.type = (20) " & _
                        "And adjustvalue.Totype = 'TransferOut'"

            ' Debit rows under type 20 with Totype 'DebitNote'.
            TmpStr = "SELECT 'DBT-' + Debit.Creditno As SNo,Format(Debit.Creditdate,'dd/mm/yy') As Sdate," & _
                     "Format(Debit.Gross,'########0.00') As Gross," & _
                     "Format((Debit.paid-adjustvalue.amount),'########0.00') As Paid," & _
                     "Format((Debit.Gross-(Debit.Paid-adjustvalue.amount)),'########0.00') As Dues," & _
                     "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                     "Format(adjustvalue.amount,'########0.00') As Adj," & _
                     "'20' As Type,'DebitNote' As ToType,Debit.Creditno As Invno,Debit.Creditdate As Invdate,Len(Debit.Creditno) As Linv " & _
                     "From Debit INNER JOIN adjustvalue On Debit.Creditno = adjustvalue.tono " & _
                     "Where adjustvalue.fromno = ? And adjustvalue.type = (20) " & _
                     "And adjustvalue.Totype = 'DebitNote'"

            ' Journaldetail rows with a positive dramount under type 20.
            TmpStr2 = "SELECT 'JRN-' + Journaldetail.Mno As SNo,Format(Journaldetail.mdate,'dd/mm/yy') As Sdate," & _
                     "Format(Journaldetail.dramount,'########0.00') As Gross," & _
                     "Format((Journaldetail.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                     "Format((Journaldetail.dramount-(Journaldetail.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                     "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                     "Format(adjustvalue.amount,'########0.00') As Adj," & _
                     "'20' As Type,'Journal' As ToType,Journaldetail.mno As Invno,Journaldetail.mdate As Invdate,Len(Journaldetail.mno) As Linv " & _
                     "From Journaldetail INNER JOIN adjustvalue On Journaldetail.mno = adjustvalue.tono " & _
                     "Where adjustvalue.fromno = ? And adjustvalue.type = (20) " & _
                     "And adjustvalue.Totype = 'Journal' And Journaldetail.dramount > (0)"

            ' Five SELECTs give five placeholders.
            TmpAwkStr = TmpAwkStr & TmpAwkDRStr & " UNION " & TmpMjStr & " UNION " & TmpMjStr2 & " UNION " & TmpStr & " UNION " & TmpStr2 & " Order By Invdate,Linv,Invno"

        ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNDR Then

            ' ADJ_MJRNDR reuses type 21 and builds the same six SELECTs as ADJ_JRNDR, so for the
            ' same number both kinds list the same rows.
            TmpAwkDRStr = "SELECT 'O-PUR-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," & _
                          "Format(openingbalance.cramount,'########0.00') As Gross," & _
                          "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," & _
                          "Format((openingbalance.cramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," & _
                          "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                          "Format(adjustvalue.amount,'########0.00') As Adj," & _
                          "'21' As Type,'OpeningCR' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " & _
                          "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " & _
                          "Where adjustvalue.fromno = ? And adjustvalue.type = (21) " & _
                          "And adjustvalue.Totype = 'OpeningCR' And openingbalance.cramount > (0) " & _
                          "And openingbalance.type = 'Purchase'"

            ' Opening credits under type 21, split from the previous SELECT by balance type
            ' 'Credit'.
            TmpMjStr = "SELECT 'O-CDT-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," & _
                      "Format(openingbalance.cramount,'########0.00') As Gross," & _
                      "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," & _
                      "Format((openingbalance.cramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," & _
                      "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                      "Format(adjustvalue.amount,'########0.00') As Adj," & _
                      "'21' As Type,'OpeningCR' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " & _
                      "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " & _
                      "Where adjustvalue.fromno = ? And adjustvalue.type = (21) " & _
                      "And adjustvalue.Totype = 'OpeningCR' And openingbalance.cramount > (0) " & _
                      "And openingbalance.type = 'Credit'"

            ' Purchase rows under type 21.
            TmpMjStr2 = "SELECT 'PUR-' + Purchase.Sno As SNo,Format(Purchase.Sdate,'dd/mm/yy') As Sdate," & _
                       "Format(Purchase.Gross,'########0.00') As Gross," & _
                       "Format((Purchase.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                       "Format((Purchase.Gross-(Purchase.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                       "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                       "Format(adjustvalue.amount,'########0.00') As Adj," & _
                       "'21' As Type,'Purchase' As ToType,Purchase.Sno As Invno,Purchase.Sdate As Invdate,Len(Purchase.Sno) As Linv " & _
                       "From Purchase INNER JOIN adjustvalue On Purchase.Sno = adjustvalue.tono " & _
                       "Where adjustvalue.fromno = ? And adjustvalue.type = (21) " & _
                       "And adjustvalue.Totype = 'Purchase'"

            ' Transferin rows under type 21.
            TmpStr = "SELECT 'TIN-' + Transferin.Sno As SNo,Format(Transferin.Sdate,'dd/mm/yy') As Sdate," & _
                     "Format(Transferin.Gross,'########0.00') As Gross," & _
                     "Format((Transferin.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                     "Format((Transferin.Gross-(Transferin.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                     "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                     "Format(adjustvalue.amount,'########0.00') As Adj," & _
                     "'21' As Type,'TransferIn' As ToType,Transferin.Sno As Invno,Transferin.Sdate As Invdate,Len(Transferin.Sno) As Linv " & _
                     "From Transferin INNER JOIN adjustvalue On Transferin.Sno = adjustvalue.tono " & _
                     "Where adjustvalue.fromno = ? And adjustvalue.type = (21) " & _
                     "And adjustvalue.Totype = 'TransferIn'"

            ' Journaldetail rows with a positive cramount under type 21.
            TmpStr2 = "SELECT 'JRN-' + Journaldetail.Mno As SNo,Format(Journaldetail.mdate,'dd/mm/yy') As Sdate," & _
                     "Format(Journaldetail.cramount,'########0.00') As Gross," & _
                     "Format((Journaldetail.paid-adjustvalue.amount),'#######0.00') As Paid," & _
                     "Format((Journaldetail.cramount-(Journaldetail.paid-adjustvalue.amount)),'########0.00') As Dues," & _
                     "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                     "Format(adjustvalue.amount,'########0.00') As Adj," & _
                     "'21' As Type,'Journal' As ToType,Journaldetail.mno As Invno,Journaldetail.mdate As Invdate,Len(Journaldetail.mno) As Linv " & _
                     "From Journaldetail INNER JOIN adjustvalue On Journaldetail.mno = adjustvalue.tono " & _
                     "Where adjustvalue.fromno = ? And adjustvalue.type = (21) " & _
                     "And adjustvalue.Totype = 'Journal' And Journaldetail.cramount > (0) "

            ' Credit rows with Totype 'CreditNote' under type 21.
            TmpStr3 = "SELECT 'CDT-' + Credit.Creditno As SNo,Format(Credit.Creditdate,'dd/mm/yy') As Sdate," & _
                      "Format(Credit.Gross,'########0.00') As Gross," & _
                      "Format((Credit.paid-adjustvalue.amount),'########0.00') As Paid," & _
                      "Format((Credit.Gross-(Credit.Paid-adjustvalue.amount)),'########0.00') As Dues," & _
                      "Format(adjustvalue.amount,'########0.00') As PreAdj," & _
                      "Format(adjustvalue.amount,'########0.00') As Adj," & _
                      "'21' As Type,'CreditNote' As ToType,Credit.Creditno As Invno,Credit.Creditdate As Invdate,Len(Credit.Creditno) As Linv " & _
                      "From Credit INNER JOIN adjustvalue On Credit.Creditno = adjustvalue.tono " & _
                      "Where adjustvalue.fromno = ? And adjustvalue.type = (21) " & _
                      "And adjustvalue.Totype = 'CreditNote'"


            ' Six SELECTs give six placeholders. If P_AdType matched none of the kinds above,
            ' TmpAwkStr is still empty at this point.
            TmpAwkStr = TmpAwkStr & TmpAwkDRStr & " UNION " & TmpMjStr & " UNION " & TmpMjStr2 & " UNION " & TmpStr & " UNION " & TmpStr2 & " UNION " & TmpStr3 & " Order By Invdate,Linv,Invno"

        End If
        ' The grid is laid out before the query runs, so its banner and headings are set even when
        ' the query later fails.
        With P_Tgt


            ' Three rows give a banner row, a heading row and a spare row that is removed further
            ' down. Six columns match the six values copied from each result row.
            .Rows = 3
            .Cols = 6
            ' Only row 0 is fixed at first. Row 1 is coloured like a fixed row by hand and is
            ' frozen only after data rows are added.
            .FixedRows = 1
            .FixedCols = 0

            ' The same banner text goes into every cell of row 0, so free merging can join them
            ' into one cell spanning all six columns.
            .set_TextMatrix(0, 0, "***ADJUSTMENT DETAIL***")
            ' Width and alignment are set per column, so these values also govern the heading and
            ' data rows. Alignment 1 is left-centre and is used for the number and date columns.
            .set_ColWidth(0, 2000)
            .set_ColAlignment(0, 1)
            .set_ColAlignmentFixed(0, 1)
            .set_TextMatrix(0, 1, "***ADJUSTMENT DETAIL***")
            .set_ColWidth(1, 1100)
            .set_ColAlignment(1, 1)
            .set_ColAlignmentFixed(1, 1)
            .set_TextMatrix(0, 2, "***ADJUSTMENT DETAIL***")
            .set_ColWidth(2, 1200)
            ' Alignment 7 is right-centre and is used for the four amount columns, so that their
            ' two decimals line up.
            .set_ColAlignment(2, 7)
            .set_ColAlignmentFixed(2, 7)
            .set_TextMatrix(0, 3, "***ADJUSTMENT DETAIL***")
            .set_ColWidth(3, 1200)
            .set_ColAlignment(3, 7)
            .set_ColAlignmentFixed(3, 7)
            .set_TextMatrix(0, 4, "***ADJUSTMENT DETAIL***")
            .set_ColWidth(4, 1200)
            .set_ColAlignment(4, 7)
            .set_ColAlignmentFixed(4, 7)
            .set_TextMatrix(0, 5, "***ADJUSTMENT DETAIL***")
            .set_ColWidth(5, 1200)
            .set_ColAlignment(5, 7)
            .set_ColAlignmentFixed(5, 7)

            ' Row 1 holds the headings in the same order in which result columns are copied:
            ' number, date, gross, paid, dues and adjusted amount.
            .set_TextMatrix(1, 0, "INV NO")
            ' Because width and alignment apply to whole columns, these calls repeat the settings
            ' made for row 0, and the later calls here decide the final values.
            .set_ColWidth(0, 2000)
            .set_ColAlignment(0, 1)
            .set_ColAlignmentFixed(0, 1)
            .set_TextMatrix(1, 1, "INV DATE")
            .set_ColWidth(1, 1100)
            .set_ColAlignment(1, 1)
            .set_ColAlignmentFixed(1, 1)
            .set_TextMatrix(1, 2, "GROSS")
            .set_ColWidth(2, 1200)
            .set_ColAlignment(2, 7)
            .set_ColAlignmentFixed(2, 7)
            .set_TextMatrix(1, 3, "PAID")
            .set_ColWidth(3, 1200)
            .set_ColAlignment(3, 7)
            .set_ColAlignmentFixed(3, 7)
            .set_TextMatrix(1, 4, "DUES")
            .set_ColWidth(4, 1200)
            .set_ColAlignment(4, 7)
            .set_ColAlignmentFixed(4, 7)
            .set_TextMatrix(1, 5, "ADJ AMT")
            .set_ColWidth(5, 1200)
            .set_ColAlignment(5, 7)
            .set_ColAlignmentFixed(5, 7)

            ' Free merging joins neighbouring cells with equal text only where merging is allowed.
            ' Only row 0 is allowed, so the heading texts in row 1 stay in separate cells.
            .MergeCells = MSHierarchicalFlexGridLib.MergeCellsSettings.flexMergeFree
            .set_MergeRow(0, True)

            ' Dropping the spare third row leaves two rows, so the first result row is appended at
            ' index 2.
            .Rows = .Rows - 1
            'Fix Rows'
            For Col = 0 To .Cols - 1
                ' Row 0 gets the fixed colours and alignment 4, which is centre-centre, so the
                ' merged banner is centred across the grid.
                .Row = 0
                .Col = Col
                .CellBackColor = .BackColorFixed
                .CellForeColor = .ForeColorFixed
                .CellAlignment = 4
                ' Row 1 is not yet a fixed row, so it gets the fixed colours by hand to look like
                ' a heading before it is frozen.
                .Row = 1
                .Col = Col
                .CellBackColor = .BackColorFixed
                .CellForeColor = .ForeColorFixed
            Next

        End With

        ' A new table on each call means no rows from an earlier call are carried over.
        TblAwkDetail = New DataTable
        MadpAwkDetail = New OleDbDataAdapter
        ' The select command runs on G_OleCon. The query uses positional '?' placeholders, so
        ' OleDb binds parameters by their order, not by name.
        MadpAwkDetail = New OleDbDataAdapter(TmpAwkStr$, G_OleCon)
        ' The placeholder count is the text length minus its length with every '?' removed: 3 for
        ' a three-SELECT query, 6 for a six-SELECT one. Any '?' placed anywhere else in the SQL
        ' text, even inside a literal, would also be counted and bound to the number.
        For ParamNo = 1 To Len(TmpAwkStr) - Len(Replace(TmpAwkStr, "?", ""))
            ' Each placeholder gets the same number because each SELECT filters adjustvalue.fromno
            ' by it; the name '?' is only a label.
            MadpAwkDetail.SelectCommand.Parameters.AddWithValue("?", SnoParam)
        Next
        ' Fill runs the whole union and loads all twelve columns. If the query fails, Resume Next
        ' leaves the table empty.
        MadpAwkDetail.Fill(TblAwkDetail)


        ' N is the number of result rows; zero rows lead to the branch that hides the grid.
        N = TblAwkDetail.Rows.Count
        i = 0
        If N > 0 Then
            While i < N
                ' Each pass grows the grid by one row and writes into the new last row. With two
                ' header rows, the first result goes to row 2, the second to row 3, and so on.
                c = P_Tgt.Rows
                P_Tgt.Rows = c + 1
                ' Result columns 0 to 5 are SNo, Sdate, Gross, Paid, Dues and PreAdj, copied as
                ' text. The strings already formatted by the query appear in the grid unchanged.
                P_Tgt.set_TextMatrix(c, 0, TblAwkDetail.Rows.Item(i).Item(0).ToString)
                P_Tgt.set_TextMatrix(c, 1, TblAwkDetail.Rows.Item(i).Item(1).ToString)
                P_Tgt.set_TextMatrix(c, 2, TblAwkDetail.Rows.Item(i).Item(2).ToString)
                P_Tgt.set_TextMatrix(c, 3, TblAwkDetail.Rows.Item(i).Item(3).ToString)
                P_Tgt.set_TextMatrix(c, 4, TblAwkDetail.Rows.Item(i).Item(4).ToString)
                ' The ADJ AMT column receives PreAdj, which the query fills with the same
                ' adjustvalue.amount as Adj.
                P_Tgt.set_TextMatrix(c, 5, TblAwkDetail.Rows.Item(i).Item(5).ToString)
                i = i + 1
            End While
            ' Row 1 is frozen as a heading only when at least one data row sits below it.
            If P_Tgt.Rows > 2 Then
                P_Tgt.FixedRows = 2
            End If
            ' The grid is shown only when data exists; otherwise it is hidden but keeps its banner
            ' and headings.
            P_Tgt.Visible = True
        Else
            P_Tgt.Visible = False
        End If
        ' The grid is brought to the front in both cases, including right after it was hidden.
        P_Tgt.BringToFront()
    End Function
End Module
