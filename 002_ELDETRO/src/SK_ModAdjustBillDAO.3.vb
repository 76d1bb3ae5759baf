' Fills a hierarchical flex grid with the adjustments already recorded against one document,
' chosen by adjustment kind. The single function first builds a Jet SQL UNION over the tables that
' kind can be adjusted against. Each SELECT joins its table to Adjustvalue on Tono and filters on
' Fromno, on the Adjustvalue type code and, where a code is shared, on Totype. It then lays out a
' two-row header (a merged banner and column captions), opens the query on the passed DAO database
' and appends one grid row per record. Finally it shows or hides the grid depending on whether any
' rows came back, and the database is only read, never written.
Imports PMSWNET.ModMain
Imports PMSWNET.BaseReportDAO
Imports System.Math

Partial Module SK_ModAdjustBillDAO

    ''' <summary>
    ''' P_Sno identifies the adjusting document whose Adjustvalue rows are listed, and P_AdType
    ''' picks which union of source tables is queried. P_Db must already be open. P_Tgt is resized
    ''' and its header rewritten, so its earlier layout and rows are replaced. Every parameter is
    ''' passed ByRef, but none is reassigned in the body.
    ''' </summary>
    Public Function Sk_GetAdjOnGridDAO(ByRef P_Sno As Object, ByRef P_AdType As SK_ModAdjustBill.ADJ_TYPE, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Object
        ' J is the index of the grid row being appended, K walks the six columns while the header
        ' is styled, and L holds the record count, which is used only to choose between filling
        ' and hiding the grid.
        Dim J As Integer
        Dim K As Integer
        Dim L As Integer
        ' Holds the query result while rows are copied into the grid; it is closed at the end on
        ' both the empty and the non-empty path.
        Dim RsTmp As Microsoft.Office.Interop.Access.Dao.Recordset
        ' SqlStr receives the final statement. SqlStr1 to SqlStr6 hold the individual SELECTs of
        ' one branch; branches that need fewer than six leave the later ones empty, and those are
        ' not concatenated.
        Dim SqlStr As String = ""
        Dim SqlStr1 As String = ""
        Dim SqlStr2 As String = ""
        Dim SqlStr3 As String = ""
        Dim SqlStr4 As String = ""
        Dim SqlStr5 As String = ""
        Dim SqlStr6 As String = ""
        ' Doubling each single quote keeps the number a valid Jet string literal inside '...', so
        ' O'12 becomes O''12 and cannot end the literal early. Concatenating with an empty string
        ' first turns a Nothing argument into an empty string before Replace runs. Every SELECT
        ' below embeds this same text.
        Dim SnoText As String = Replace(P_Sno & "", "'", "''")
        ' Every branch produces SELECTs with the same twelve columns in the same order (SNo,
        ' Sdate, Gross, Paid, Dues, PreAdj, Adj, Type, ToType, Invno, Invdate, Linv), which UNION
        ' requires. Only the first six reach the grid; the rest exist for sorting and to keep the
        ' column lists aligned, so a new SELECT must supply all twelve.
        If (P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_SALE) Then
            ' Paid is the document's paid total minus this adjustment's amount, and Dues is gross
            ' minus that figure, so the row shows the position as if this adjustment were not
            ' applied. Example: cramount 1000, paid 600, adjustment 200 gives Paid 400, Dues 600
            ' and PreAdj 200. Only Moneydetail rows with a positive cramount and Adjustvalue type
            ' 11 qualify.
            SqlStr1 = "SELECT 'MRT-' + Moneydetail.Mno As SNo," _
                    & "Format(Moneydetail.mdate,'dd/mm/yy') As Sdate," _
                    & "Format(Moneydetail.cramount,'########0.00') As Gross," _
                    & "Format((moneydetail.paid-adjustvalue.amount),'#######0.00') As Paid," _
                    & "Format((Moneydetail.cramount-(moneydetail.paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'11' As Type,'' As ToType,Moneydetail.mno As Invno,moneydetail.mdate As Invdate,Len(Moneydetail.mno) As Linv " _
                    & "From Moneydetail INNER JOIN Adjustvalue On Moneydetail.Mno = Adjustvalue.Tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And moneydetail.cramount > (0) And adjustvalue.type = (11)"
            ' Credit rows are joined on Creditno and filtered only by Fromno and type 1, with no
            ' Totype test, so any type-1 Adjustvalue row whose Tono equals a Credit number is
            ' listed here.
            SqlStr2 = "SELECT 'CDT-' + Credit.Creditno As SNo,Format(Credit.Creditdate,'dd/mm/yy') As Sdate,Format(Credit.Gross,'########0.00') As Gross,Format((Credit.paid-adjustvalue.amount),'########0.00') As Paid,Format((Credit.Gross-(Credit.Paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj,Format(adjustvalue.amount,'########0.00') As Adj,'1' As Type,'' As ToType,Credit.Creditno As Invno,Credit.Creditdate As Invdate,Len(Credit.Creditno) As Linv From Credit INNER JOIN Adjustvalue On Credit.creditno = Adjustvalue.Tono Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (1) "
            ' Opening balances share type 1 with the Credit SELECT, so this one narrows further on
            ' Totype 'OpeningCR' and openingbalance.type 'Credit', and only rows with a positive
            ' cramount are taken. The 'O-CDT-' prefix keeps these rows apart from 'CDT-' rows in
            ' the grid.
            SqlStr3 = "SELECT 'O-CDT-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," _
                    & "Format(openingbalance.cramount,'########0.00') As Gross," _
                    & "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," _
                    & "Format((openingbalance.cramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'1' As Type,'OpeningCR' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " _
                    & "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (1) And adjustvalue.Totype = 'OpeningCR' And openingbalance.cramount > (0) And openingbalance.type = 'Credit'"
            ' UNION, unlike UNION ALL, drops rows identical in all twelve columns; the differing
            ' SNo prefixes and Type/ToType literals keep rows from different tables distinct.
            ' Ordering uses the raw Invdate rather than the dd/mm/yy text, so rows come out
            ' chronologically instead of by day of month. Linv then sorts numbers of equal date by
            ' length first, so '9' precedes '10', the reverse of a plain text sort of Invno.
            SqlStr = SqlStr1 & " UNION " & SqlStr2 & " UNION " & SqlStr3 & " Order By Invdate,Linv,Invno"
        ElseIf (P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_TOUT) Then
            ' Same three sources as the sale branch, but the Adjustvalue type codes are 32 for
            ' Moneydetail and 31 for Credit and opening balances. The Type literal carried in each
            ' row matches the code it was selected by.
            SqlStr1 = "SELECT 'MRT-' + Moneydetail.Mno As SNo," _
                        & "Format(Moneydetail.mdate,'dd/mm/yy') As Sdate," _
                        & "Format(Moneydetail.cramount,'########0.00') As Gross," _
                        & "Format((moneydetail.paid-adjustvalue.amount),'#######0.00') As Paid," _
                        & "Format((Moneydetail.cramount-(moneydetail.paid-adjustvalue.amount)),'########0.00') As Dues," _
                        & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                        & "Format(adjustvalue.amount,'########0.00') As Adj,'32' As Type,'' As ToType,Moneydetail.mno As Invno,moneydetail.mdate As Invdate,Len(Moneydetail.mno) As Linv " _
                        & "From Moneydetail INNER JOIN Adjustvalue On Moneydetail.Mno = Adjustvalue.Tono " _
                        & "Where adjustvalue.fromno = '" & SnoText & "' And moneydetail.cramount > (0) And adjustvalue.type = (32)"
            ' As in the sale branch, Credit rows are matched by type alone, here 31, with no
            ' Totype condition.
            SqlStr2 = "SELECT 'CDT-' + Credit.Creditno As SNo,Format(Credit.Creditdate,'dd/mm/yy') As Sdate,Format(Credit.Gross,'########0.00') As Gross,Format((Credit.paid-adjustvalue.amount),'########0.00') As Paid,Format((Credit.Gross-(Credit.Paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj,Format(adjustvalue.amount,'########0.00') As Adj,'31' As Type,'' As ToType,Credit.Creditno As Invno,Credit.Creditdate As Invdate,Len(Credit.Creditno) As Linv From Credit INNER JOIN Adjustvalue On Credit.creditno = Adjustvalue.Tono Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (31) "
            ' Identical to the sale branch's opening-balance SELECT apart from type 31. The
            ' OpeningCR and Credit filters are still what separate opening balances from Credit
            ' rows sharing that code.
            SqlStr3 = "SELECT 'O-CDT-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," _
                    & "Format(openingbalance.cramount,'########0.00') As Gross," _
                    & "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," _
                    & "Format((openingbalance.cramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'31' As Type,'OpeningCR' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " _
                    & "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (31) And adjustvalue.Totype = 'OpeningCR' And openingbalance.cramount > (0) And openingbalance.type = 'Credit'"
            ' Combined and sorted the same way as every other branch: by date, then number length,
            ' then number.
            SqlStr = SqlStr1 & " UNION " & SqlStr2 & " UNION " & SqlStr3 & " Order By Invdate,Linv,Invno"
        ElseIf (P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_PUR) Then
            ' The purchase branch reads the debit side. Voucherdetail's dramount is the gross,
            ' only positive dramount rows qualify, and the Adjustvalue type is 7. The Dues
            ' arithmetic matches the credit side: dramount 500, paid 500 and adjustment 500 give
            ' Paid 0 and Dues 500.
            SqlStr1 = "SELECT 'VHR-' + Voucherdetail.Mno As SNo," _
                    & "Format(Voucherdetail.mdate,'dd/mm/yy') As Sdate," _
                    & "Format(Voucherdetail.dramount,'########0.00') As Gross," _
                    & "Format((Voucherdetail.paid-adjustvalue.amount),'#######0.00') As Paid," _
                    & "Format((Voucherdetail.dramount-(Voucherdetail.paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'7' As Type,'' As ToType,Voucherdetail.mno As Invno,Voucherdetail.mdate As Invdate,Len(Voucherdetail.mno) As Linv " _
                    & "From Voucherdetail INNER JOIN adjustvalue On Voucherdetail.mno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And Voucherdetail.dramount > (0) And adjustvalue.type = (7)"
            ' Debit rows use Creditno and Creditdate as their number and date columns. They are
            ' matched with type 6 and, like Credit in the sale branch, no Totype test.
            SqlStr2 = "SELECT 'DBT-' + Debit.Creditno As SNo,Format(Debit.Creditdate,'dd/mm/yy') As Sdate,Format(Debit.Gross,'########0.00') As Gross,Format((Debit.paid-adjustvalue.amount),'########0.00') As Paid,Format((Debit.Gross-(Debit.Paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj,Format(adjustvalue.amount,'########0.00') As Adj,'6' As Type,'' As ToType,Debit.Creditno As Invno,Debit.Creditdate As Invdate,Len(Debit.Creditno) As Linv From Debit INNER JOIN adjustvalue On Debit.Creditno = adjustvalue.tono Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (6) "
            ' Opening debit balances share type 6 with Debit rows, so Totype 'OpeningDR',
            ' openingbalance.type 'Debit' and a positive dramount select them. The gross here
            ' comes from dramount rather than cramount.
            SqlStr3 = "SELECT 'O-DBT-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," _
                    & "Format(openingbalance.dramount,'########0.00') As Gross," _
                    & "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," _
                    & "Format((openingbalance.dramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'6' As Type,'OpeningDR' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " _
                    & "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (6) And adjustvalue.Totype = 'OpeningDR' And openingbalance.dramount > (0) And openingbalance.type = 'Debit'"
            ' Three SELECTs joined, like the sale and transfer-out branches.
            SqlStr = SqlStr1 & " UNION " & SqlStr2 & " UNION " & SqlStr3 & " Order By Invdate,Linv,Invno"
        ElseIf (P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_TIN) Then
            ' Mirrors the purchase branch, with type 9 for vouchers and 8 for Debit rows and
            ' opening debit balances.
            SqlStr1 = "SELECT 'VHR-' + Voucherdetail.Mno As SNo," _
                    & "Format(Voucherdetail.mdate,'dd/mm/yy') As Sdate," _
                    & "Format(Voucherdetail.dramount,'########0.00') As Gross," _
                    & "Format((Voucherdetail.paid-adjustvalue.amount),'#######0.00') As Paid," _
                    & "Format((Voucherdetail.dramount-(Voucherdetail.paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'9' As Type,'' As ToType,Voucherdetail.mno As Invno,Voucherdetail.mdate As Invdate,Len(Voucherdetail.mno) As Linv " _
                    & "From Voucherdetail INNER JOIN adjustvalue On Voucherdetail.mno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And Voucherdetail.dramount > (0) And adjustvalue.type = (9)"
            ' Debit rows are again matched by type alone, here 8.
            SqlStr2 = "SELECT 'DBT-' + Debit.Creditno As SNo,Format(Debit.Creditdate,'dd/mm/yy') As Sdate,Format(Debit.Gross,'########0.00') As Gross,Format((Debit.paid-adjustvalue.amount),'########0.00') As Paid,Format((Debit.Gross-(Debit.Paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj,Format(adjustvalue.amount,'########0.00') As Adj,'8' As Type,'' As ToType,Debit.Creditno As Invno,Debit.Creditdate As Invdate,Len(Debit.Creditno) As Linv From Debit INNER JOIN adjustvalue On Debit.Creditno = adjustvalue.tono Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (8) "
            ' The OpeningDR and Debit filters separate these opening balances from Debit rows that
            ' share type 8.
            SqlStr3 = "SELECT 'O-DBT-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," _
                    & "Format(openingbalance.dramount,'########0.00') As Gross," _
                    & "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," _
                    & "Format((openingbalance.dramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'8' As Type,'OpeningDR' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " _
                    & "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (8) And adjustvalue.Totype = 'OpeningDR' And openingbalance.dramount > (0) And openingbalance.type = 'Debit'"
            ' Same ordering and union rules as the purchase branch.
            SqlStr = SqlStr1 & " UNION " & SqlStr2 & " UNION " & SqlStr3 & " Order By Invdate,Linv,Invno"
        ElseIf (P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_CDT) Then
            ' All four SELECTs of this branch share type 3, so Totype alone decides which table
            ' Tono is looked up in: 'Distribution' for Sale, then 'TransferOut', 'Opening' and
            ' 'Journal'. Sale rows take Gross directly, with no positive-amount test.
            SqlStr1 = "SELECT 'SALE-' + Sale.Invno As SNo," _
                    & "Format(Sale.Invdate,'dd/mm/yy') As Sdate," _
                    & "Format(Sale.Gross,'########0.00') As Gross," _
                    & "Format((Sale.paid-adjustvalue.amount),'#######0.00') As Paid," _
                    & "Format((Sale.Gross-(Sale.paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'3' As Type,'Distribution' As ToType,Sale.Invno As Invno,Sale.Invdate As Invdate,Len(Sale.Invno) As Linv " _
                    & "From Sale INNER JOIN adjustvalue On Sale.Invno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (3) And adjustvalue.Totype = 'Distribution'"
            ' TransferOut rows use Invno and Invdate like Sale, so their sort keys come from the
            ' same kinds of columns.
            SqlStr2 = "SELECT 'TOUT-' + Transferout.Invno As SNo," _
                    & "Format(Transferout.Invdate,'dd/mm/yy') As Sdate," _
                    & "Format(Transferout.Gross,'########0.00') As Gross," _
                    & "Format((Transferout.paid-adjustvalue.amount),'#######0.00') As Paid," _
                    & "Format((Transferout.Gross-(Transferout.paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'3' As Type,'TransferOut' As ToType,Transferout.Invno As Invno,Transferout.Invdate As Invdate,Len(Transferout.Invno) As Linv " _
                    & "From Transferout INNER JOIN adjustvalue On Transferout.Invno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (3) And adjustvalue.Totype = 'TransferOut'"
            ' Unlike the credit-side opening SELECTs, this one filters on Totype 'Opening' only,
            ' with no test on openingbalance.type or on a positive amount, and it reads the gross
            ' from dramount.
            SqlStr3 = "SELECT 'O-DIST-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," _
                    & "Format(openingbalance.dramount,'########0.00') As Gross," _
                    & "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," _
                    & "Format((openingbalance.dramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'3' As Type,'Opening' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " _
                    & "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (3) And adjustvalue.Totype = 'Opening'"
            ' Journal lines are limited to those with a positive dramount, so a journal line with
            ' no positive dramount is not listed even if an Adjustvalue row points at it.
            SqlStr4 = "SELECT 'JRN-' + Journaldetail.Mno As SNo," _
                    & "Format(Journaldetail.mdate,'dd/mm/yy') As Sdate," _
                    & "Format(Journaldetail.dramount,'########0.00') As Gross," _
                    & "Format((Journaldetail.paid-adjustvalue.amount),'#######0.00') As Paid," _
                    & "Format((Journaldetail.dramount-(Journaldetail.paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'3' As Type,'Journal' As ToType,Journaldetail.mno As Invno,Journaldetail.mdate As Invdate,Len(Journaldetail.mno) As Linv " _
                    & "From Journaldetail INNER JOIN adjustvalue On Journaldetail.mno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (3) And adjustvalue.Totype = 'Journal' And Journaldetail.dramount > (0)"
            ' Four SELECTs are joined here, one more than in the sale and purchase branches.
            SqlStr = SqlStr1 & " UNION " & SqlStr2 & " UNION " & SqlStr3 & " UNION " & SqlStr4 & " Order By Invdate,Linv,Invno"
        ElseIf (P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_DBT) Then
            ' Type 11 also appears in the sale branch for Moneydetail; here the Totype 'Purchase'
            ' test narrows the match to Purchase rows. The gross is Purchase.Gross, and the number
            ' and date come from Sno and Sdate.
            SqlStr1 = "SELECT 'PUR-' + Purchase.Sno As SNo," _
                    & "Format(Purchase.Sdate,'dd/mm/yy') As Sdate," _
                    & "Format(Purchase.Gross,'########0.00') As Gross," _
                    & "Format((Purchase.paid-adjustvalue.amount),'#######0.00') As Paid," _
                    & "Format((Purchase.Gross-(Purchase.paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'11' As Type,'Purchase' As ToType,Purchase.Sno As Invno,Purchase.Sdate As Invdate,Len(Purchase.Sno) As Linv " _
                    & "From Purchase INNER JOIN adjustvalue On Purchase.Sno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (11) And adjustvalue.Totype = 'Purchase'"

            ' TransferIn rows are keyed by Sno like Purchase and need Totype 'TransferIn'.
            SqlStr2 = "SELECT 'TIN-' + Transferin.Sno As SNo," _
                        & "Format(Transferin.Sdate,'dd/mm/yy') As Sdate," _
                        & "Format(Transferin.Gross,'########0.00') As Gross," _
                        & "Format((Transferin.paid-adjustvalue.amount),'#######0.00') As Paid," _
                        & "Format((Transferin.Gross-(Transferin.paid-adjustvalue.amount)),'########0.00') As Dues," _
                        & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                        & "Format(adjustvalue.amount,'########0.00') As Adj,'11' As Type,'TransferIn' As ToType,Transferin.Sno As Invno,Transferin.Sdate As Invdate,Len(Transferin.Sno) As Linv " _
                        & "From Transferin INNER JOIN adjustvalue on Transferin.Sno = adjustvalue.tono " _
                        & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (11) And adjustvalue.Totype = 'TransferIn'"
            ' Opening balances here take cramount as gross and are chosen by Totype 'Opening'
            ' alone, with no positive-amount or openingbalance.type test.
            SqlStr3 = "SELECT 'O-PUR-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," _
                    & "Format(openingbalance.cramount,'########0.00') As Gross," _
                    & "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," _
                    & "Format((openingbalance.cramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'11' As Type,'Opening' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " _
                    & "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (11) And adjustvalue.Totype = 'Opening'"

            ' Three SELECTs joined with the shared ordering.
            SqlStr = SqlStr1 & " UNION " & SqlStr2 & " UNION " & SqlStr3 & " Order By Invdate,Linv,Invno"
        ElseIf (P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT) Then
            ' All five SELECTs of this branch filter on type 15 and use Totype to pick the table.
            ' The opening SELECT takes dramount as gross without a positive-amount test.
            SqlStr1 = "SELECT 'O-DIST-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," _
                    & "Format(openingbalance.dramount,'########0.00') As Gross," _
                    & "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," _
                    & "Format((openingbalance.dramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'15' As Type,'Opening' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " _
                    & "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (15) And adjustvalue.Totype = 'Opening'"

            ' Sale rows are selected by Totype 'Distribution', the same value the type-3 branch
            ' uses.
            SqlStr2 = "SELECT 'SALE-' + Sale.Invno As SNo," _
                    & "Format(Sale.Invdate,'dd/mm/yy') As Sdate," _
                    & "Format(Sale.Gross,'########0.00') As Gross," _
                    & "Format((Sale.paid-adjustvalue.amount),'#######0.00') As Paid," _
                    & "Format((Sale.Gross-(Sale.paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'15' As Type,'Distribution' As ToType,Sale.Invno As Invno,Sale.Invdate As Invdate,Len(Sale.Invno) As Linv " _
                    & "From Sale INNER JOIN adjustvalue On Sale.Invno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (15) And adjustvalue.Totype = 'Distribution'"

            ' TransferOut rows follow the same pattern with Totype 'TransferOut'.
            SqlStr3 = "SELECT 'TOUT-' + Transferout.Invno As SNo," _
                    & "Format(Transferout.Invdate,'dd/mm/yy') As Sdate," _
                    & "Format(Transferout.Gross,'########0.00') As Gross," _
                    & "Format((Transferout.paid-adjustvalue.amount),'#######0.00') As Paid," _
                    & "Format((Transferout.Gross-(Transferout.paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'15' As Type,'TransferOut' As ToType,Transferout.Invno As Invno,Transferout.Invdate As Invdate,Len(Transferout.Invno) As Linv " _
                    & "From Transferout INNER JOIN adjustvalue On Transferout.Invno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (15) And adjustvalue.Totype = 'TransferOut'"

            ' Journaldetail and mJournaldetail are separate tables, and both are limited to
            ' positive dramount. They are told apart by Totype 'Journal' versus 'MJournal' and by
            ' the 'JRN-' and 'MJRN-' prefixes.
            SqlStr4 = "SELECT 'JRN-' + Journaldetail.Mno As SNo," _
                    & "Format(Journaldetail.mdate,'dd/mm/yy') As Sdate," _
                    & "Format(Journaldetail.dramount,'########0.00') As Gross," _
                    & "Format((Journaldetail.paid-adjustvalue.amount),'#######0.00') As Paid," _
                    & "Format((Journaldetail.dramount-(Journaldetail.paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'15' As Type,'Journal' As ToType,Journaldetail.mno As Invno,Journaldetail.mdate As Invdate,Len(Journaldetail.mno) As Linv " _
                    & "From Journaldetail INNER JOIN adjustvalue On Journaldetail.mno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (15) And adjustvalue.Totype = 'Journal' And Journaldetail.dramount > (0)"

            ' mJournaldetail rows mirror the Journal SELECT column for column, so the union lines
            ' up.
            SqlStr5 = "SELECT 'MJRN-' + mJournaldetail.Mno As SNo," _
                    & "Format(mJournaldetail.mdate,'dd/mm/yy') As Sdate," _
                    & "Format(mJournaldetail.dramount,'########0.00') As Gross," _
                    & "Format((mJournaldetail.paid-adjustvalue.amount),'#######0.00') As Paid," _
                    & "Format((mJournaldetail.dramount-(mJournaldetail.paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'15' As Type,'MJournal' As ToType,mJournaldetail.mno As Invno,mJournaldetail.mdate As Invdate,Len(mJournaldetail.mno) As Linv " _
                    & "From mJournaldetail INNER JOIN adjustvalue On mJournaldetail.mno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (15) And adjustvalue.Totype = 'MJournal' And mJournaldetail.dramount > (0)"

            ' Five SELECTs joined. Adding another source means writing a SELECT with the same
            ' twelve columns and appending it here before the Order By.
            SqlStr = SqlStr1 & " UNION " & SqlStr2 & " UNION " & SqlStr3 & " UNION " & SqlStr4 & " UNION " & SqlStr5 & " Order By Invdate,Linv,Invno"
        ElseIf (P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_VHR) Then
            ' The voucher branch uses type 4 throughout and reads the credit side: opening
            ' balances and journal lines take cramount as gross.
            SqlStr1 = "SELECT 'O-PUR-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," _
                    & "Format(openingbalance.cramount,'########0.00') As Gross," _
                    & "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," _
                    & "Format((openingbalance.cramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'4' As Type,'Opening' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " _
                    & "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (4) And adjustvalue.Totype = 'Opening'"

            ' Purchase rows here need type 4 and Totype 'Purchase'.
            SqlStr2 = "SELECT 'PUR-' + Purchase.Sno As SNo," _
                    & "Format(Purchase.Sdate,'dd/mm/yy') As Sdate," _
                    & "Format(Purchase.Gross,'########0.00') As Gross," _
                    & "Format((Purchase.paid-adjustvalue.amount),'#######0.00') As Paid," _
                    & "Format((Purchase.Gross-(Purchase.paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'4' As Type,'Purchase' As ToType,Purchase.Sno As Invno,Purchase.Sdate As Invdate,Len(Purchase.Sno) As Linv " _
                    & "From Purchase INNER JOIN adjustvalue On Purchase.Sno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (4) And adjustvalue.Totype = 'Purchase'"

            ' TransferIn rows here need type 4 and Totype 'TransferIn'.
            SqlStr3 = "SELECT 'TIN-' + Transferin.Sno As SNo," _
                        & "Format(Transferin.Sdate,'dd/mm/yy') As Sdate," _
                        & "Format(Transferin.Gross,'########0.00') As Gross," _
                        & "Format((Transferin.paid-adjustvalue.amount),'#######0.00') As Paid," _
                        & "Format((Transferin.Gross-(Transferin.paid-adjustvalue.amount)),'########0.00') As Dues," _
                        & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                        & "Format(adjustvalue.amount,'########0.00') As Adj,'4' As Type,'TransferIn' As ToType,Transferin.Sno As Invno,Transferin.Sdate As Invdate,Len(Transferin.Sno) As Linv " _
                        & "From Transferin INNER JOIN adjustvalue On Transferin.Sno = adjustvalue.tono " _
                        & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (4) And adjustvalue.Totype = 'TransferIn'"


            ' This Journal SELECT reads cramount and requires it positive, the opposite side from
            ' the journal SELECTs in the type-3 and type-15 branches.
            SqlStr4 = "SELECT 'JRN-' + Journaldetail.Mno As SNo," _
                    & "Format(Journaldetail.mdate,'dd/mm/yy') As Sdate," _
                    & "Format(Journaldetail.cramount,'########0.00') As Gross," _
                    & "Format((Journaldetail.paid-adjustvalue.amount),'#######0.00') As Paid," _
                    & "Format((Journaldetail.cramount-(Journaldetail.paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'4' As Type,'Journal' As ToType,Journaldetail.mno As Invno,Journaldetail.mdate As Invdate,Len(Journaldetail.mno) As Linv " _
                    & "From Journaldetail INNER JOIN adjustvalue On Journaldetail.mno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (4) And adjustvalue.Totype = 'Journal' And Journaldetail.cramount > (0) "
            ' The prefix here is 'MJRL-', not the 'MJRN-' used in the type-15 branch, and the grid
            ' shows whichever prefix the branch writes.
            SqlStr5 = "SELECT 'MJRL-' + MJournaldetail.Mno As SNo," _
                    & "Format(MJournaldetail.mdate,'dd/mm/yy') As Sdate," _
                    & "Format(MJournaldetail.cramount,'########0.00') As Gross," _
                    & "Format((MJournaldetail.paid-adjustvalue.amount),'#######0.00') As Paid," _
                    & "Format((MJournaldetail.cramount-(MJournaldetail.paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'4' As Type,'MJournal' As ToType,MJournaldetail.mno As Invno,MJournaldetail.mdate As Invdate,Len(MJournaldetail.mno) As Linv " _
                    & "From MJournaldetail INNER JOIN adjustvalue On MJournaldetail.mno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (4) And adjustvalue.Totype = 'MJournal' And MJournaldetail.cramount > (0) "

            ' Five SELECTs joined, like the type-15 branch.
            SqlStr = SqlStr1 & " UNION " & SqlStr2 & " UNION " & SqlStr3 & " UNION " & SqlStr4 & " UNION " & SqlStr5 & " Order By Invdate,Linv,Invno"
        ElseIf (P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_JRNCR) Then
            ' ADJ_JRNCR and ADJ_MJRNCR both filter on type 20. This branch has six SELECTs; the
            ' sixth adds Voucherdetail lines, which the ADJ_MJRNCR branch does not include.
            SqlStr1 = "SELECT 'O-DIST-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," _
                    & "Format(openingbalance.dramount,'########0.00') As Gross," _
                    & "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," _
                    & "Format((openingbalance.dramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'20' As Type,'Opening' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " _
                    & "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (20) And adjustvalue.Totype = 'Opening'"

            ' Sale rows are selected with type 20 and Totype 'Distribution'.
            SqlStr2 = "SELECT 'SALE-' + Sale.Invno As SNo," _
                    & "Format(Sale.Invdate,'dd/mm/yy') As Sdate," _
                    & "Format(Sale.Gross,'########0.00') As Gross," _
                    & "Format((Sale.paid-adjustvalue.amount),'#######0.00') As Paid," _
                    & "Format((Sale.Gross-(Sale.paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'20' As Type,'Distribution' As ToType,Sale.Invno As Invno,Sale.Invdate As Invdate,Len(Sale.Invno) As Linv " _
                    & "From Sale INNER JOIN adjustvalue On Sale.Invno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (20) And adjustvalue.Totype = 'Distribution'"

            ' TransferOut rows are selected with type 20 and Totype 'TransferOut'.
            SqlStr3 = "SELECT 'TOUT-' + Transferout.Invno As SNo," _
                    & "Format(Transferout.Invdate,'dd/mm/yy') As Sdate," _
                    & "Format(Transferout.Gross,'########0.00') As Gross," _
                    & "Format((Transferout.paid-adjustvalue.amount),'#######0.00') As Paid," _
                    & "Format((Transferout.Gross-(Transferout.paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'20' As Type,'TransferOut' As ToType,Transferout.Invno As Invno,Transferout.Invdate As Invdate,Len(Transferout.Invno) As Linv " _
                    & "From Transferout INNER JOIN adjustvalue On Transferout.Invno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (20) And adjustvalue.Totype = 'TransferOut'"

            ' Debit rows in this branch need Totype 'DebitNote', unlike the purchase branches,
            ' where Debit rows are matched by type alone.
            SqlStr4 = "SELECT 'DBT-' + Debit.Creditno As SNo," _
                    & "Format(Debit.Creditdate,'dd/mm/yy') As Sdate," _
                    & "Format(Debit.Gross,'########0.00') As Gross," _
                    & "Format((Debit.paid-adjustvalue.amount),'########0.00') As Paid," _
                    & "Format((Debit.Gross-(Debit.Paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'20' As Type,'DebitNote' As ToType,Debit.Creditno As Invno,Debit.Creditdate As Invdate,Len(Debit.Creditno) As Linv " _
                    & "From Debit INNER JOIN adjustvalue On Debit.Creditno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (20) And adjustvalue.Totype = 'DebitNote'"

            ' Journal lines are read on the debit side, with a positive dramount required.
            SqlStr5 = "SELECT 'JRN-' + Journaldetail.Mno As SNo," _
                    & "Format(Journaldetail.mdate,'dd/mm/yy') As Sdate," _
                    & "Format(Journaldetail.dramount,'########0.00') As Gross," _
                    & "Format((Journaldetail.paid-adjustvalue.amount),'#######0.00') As Paid," _
                    & "Format((Journaldetail.dramount-(Journaldetail.paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'20' As Type,'Journal' As ToType,Journaldetail.mno As Invno,Journaldetail.mdate As Invdate,Len(Journaldetail.mno) As Linv " _
                    & "From Journaldetail INNER JOIN adjustvalue On Journaldetail.mno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (20) And adjustvalue.Totype = 'Journal' And Journaldetail.dramount > (0)"

            ' Voucher lines need a positive dramount and Totype 'Voucher'.
            SqlStr6 = "SELECT 'VHR-' + voucherdetail.Mno As SNo," _
                    & "Format(voucherdetail.mdate,'dd/mm/yy') As Sdate," _
                    & "Format(voucherdetail.dramount,'########0.00') As Gross," _
                    & "Format((voucherdetail.paid-adjustvalue.amount),'#######0.00') As Paid," _
                    & "Format((voucherdetail.dramount-(voucherdetail.paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'20' As Type,'Voucher' As ToType,voucherdetail.mno As Invno,voucherdetail.mdate As Invdate,Len(voucherdetail.mno) As Linv " _
                    & "From voucherdetail INNER JOIN adjustvalue On voucherdetail.mno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (20) And adjustvalue.Totype = 'Voucher' And voucherdetail.dramount > (0)"

            ' Six SELECTs joined with the shared ordering.
            SqlStr = SqlStr1 & " UNION " & SqlStr2 & " UNION " & SqlStr3 & " UNION " & SqlStr4 & " UNION " & SqlStr5 & " UNION " & SqlStr6 & " Order By Invdate,Linv,Invno"
        ElseIf (P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_JRNDR) Then
            ' ADJ_JRNDR and ADJ_MJRNDR both filter on type 21 and build the same six SELECTs. The
            ' first two both read openingbalance with Totype 'OpeningCR' and a positive cramount;
            ' openingbalance.type 'Purchase' versus 'Credit' splits them, and the 'O-PUR-' and
            ' 'O-CDT-' prefixes label them differently.
            SqlStr1 = "SELECT 'O-PUR-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," _
                    & "Format(openingbalance.cramount,'########0.00') As Gross," _
                    & "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," _
                    & "Format((openingbalance.cramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'21' As Type,'OpeningCR' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " _
                    & "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (21) And adjustvalue.Totype = 'OpeningCR' And openingbalance.cramount > (0) And openingbalance.type = 'Purchase'"
            ' Selects only opening balances whose type is 'Credit'; the previous SELECT takes
            ' those whose type is 'Purchase'.
            SqlStr2 = "SELECT 'O-CDT-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," _
                    & "Format(openingbalance.cramount,'########0.00') As Gross," _
                    & "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," _
                    & "Format((openingbalance.cramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'21' As Type,'OpeningCR' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " _
                    & "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (21) And adjustvalue.Totype = 'OpeningCR' And openingbalance.cramount > (0) And openingbalance.type = 'Credit'"
            ' Purchase rows are selected with type 21 and Totype 'Purchase'.
            SqlStr3 = "SELECT 'PUR-' + Purchase.Sno As SNo," _
                    & "Format(Purchase.Sdate,'dd/mm/yy') As Sdate," _
                    & "Format(Purchase.Gross,'########0.00') As Gross," _
                    & "Format((Purchase.paid-adjustvalue.amount),'#######0.00') As Paid," _
                    & "Format((Purchase.Gross-(Purchase.paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'21' As Type,'Purchase' As ToType,Purchase.Sno As Invno,Purchase.Sdate As Invdate,Len(Purchase.Sno) As Linv " _
                    & "From Purchase INNER JOIN adjustvalue On Purchase.Sno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (21) And adjustvalue.Totype = 'Purchase'"
            ' TransferIn rows are selected with type 21 and Totype 'TransferIn'.
            SqlStr4 = "SELECT 'TIN-' + Transferin.Sno As SNo," _
                        & "Format(Transferin.Sdate,'dd/mm/yy') As Sdate," _
                        & "Format(Transferin.Gross,'########0.00') As Gross," _
                        & "Format((Transferin.paid-adjustvalue.amount),'#######0.00') As Paid," _
                        & "Format((Transferin.Gross-(Transferin.paid-adjustvalue.amount)),'########0.00') As Dues," _
                        & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                        & "Format(adjustvalue.amount,'########0.00') As Adj,'21' As Type,'TransferIn' As ToType,Transferin.Sno As Invno,Transferin.Sdate As Invdate,Len(Transferin.Sno) As Linv " _
                        & "From Transferin INNER JOIN adjustvalue On Transferin.Sno = adjustvalue.tono " _
                        & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (21) And adjustvalue.Totype = 'TransferIn'"

            ' Journal lines are read on the credit side and require a positive cramount.
            SqlStr5 = "SELECT 'JRN-' + Journaldetail.Mno As SNo," _
                    & "Format(Journaldetail.mdate,'dd/mm/yy') As Sdate," _
                    & "Format(Journaldetail.cramount,'########0.00') As Gross," _
                    & "Format((Journaldetail.paid-adjustvalue.amount),'#######0.00') As Paid," _
                    & "Format((Journaldetail.cramount-(Journaldetail.paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'21' As Type,'Journal' As ToType,Journaldetail.mno As Invno,Journaldetail.mdate As Invdate,Len(Journaldetail.mno) As Linv " _
                    & "From Journaldetail INNER JOIN adjustvalue On Journaldetail.mno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (21) And adjustvalue.Totype = 'Journal' And Journaldetail.cramount > (0) "
            ' Credit rows here need Totype 'CreditNote', the counterpart of 'DebitNote' in the
            ' type-20 branches.
            SqlStr6 = "SELECT 'CDT-' + Credit.Creditno As SNo,Format(Credit.Creditdate,'dd/mm/yy') As Sdate,Format(Credit.Gross,'########0.00') As Gross,Format((Credit.paid-adjustvalue.amount),'########0.00') As Paid,Format((Credit.Gross-(Credit.Paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj,Format(adjustvalue.amount,'########0.00') As Adj,'21' As Type,'CreditNote' As ToType,Credit.Creditno As Invno,Credit.Creditdate As Invdate,Len(Credit.Creditno) As Linv " _
                    & "From Credit INNER JOIN adjustvalue On Credit.Creditno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (21) And adjustvalue.Totype = 'CreditNote'"

            ' Six SELECTs joined with the shared ordering.
            SqlStr = SqlStr1 & " UNION " & SqlStr2 & " UNION " & SqlStr3 & " UNION " & SqlStr4 & " UNION " & SqlStr5 & " UNION " & SqlStr6 & " Order By Invdate,Linv,Invno"
        ElseIf (P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_MJRNCR) Then
            ' Same five SELECTs as the first five of ADJ_JRNCR, with the same type 20 and Totype
            ' values. For the same P_Sno the two branches therefore list the same rows, except for
            ' Voucher lines.
            SqlStr1 = "SELECT 'O-DIST-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," _
                    & "Format(openingbalance.dramount,'########0.00') As Gross," _
                    & "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," _
                    & "Format((openingbalance.dramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'20' As Type,'Opening' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " _
                    & "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (20) And adjustvalue.Totype = 'Opening'"

            ' Sale rows match the ADJ_JRNCR branch exactly.
            SqlStr2 = "SELECT 'SALE-' + Sale.Invno As SNo," _
                    & "Format(Sale.Invdate,'dd/mm/yy') As Sdate," _
                    & "Format(Sale.Gross,'########0.00') As Gross," _
                    & "Format((Sale.paid-adjustvalue.amount),'#######0.00') As Paid," _
                    & "Format((Sale.Gross-(Sale.paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'20' As Type,'Distribution' As ToType,Sale.Invno As Invno,Sale.Invdate As Invdate,Len(Sale.Invno) As Linv " _
                    & "From Sale INNER JOIN adjustvalue On Sale.Invno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (20) And adjustvalue.Totype = 'Distribution'"

            ' TransferOut rows match the ADJ_JRNCR branch exactly.
            SqlStr3 = "SELECT 'TOUT-' + Transferout.Invno As SNo," _
                    & "Format(Transferout.Invdate,'dd/mm/yy') As Sdate," _
                    & "Format(Transferout.Gross,'########0.00') As Gross," _
                    & "Format((Transferout.paid-adjustvalue.amount),'#######0.00') As Paid," _
                    & "Format((Transferout.Gross-(Transferout.paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'20' As Type,'TransferOut' As ToType,Transferout.Invno As Invno,Transferout.Invdate As Invdate,Len(Transferout.Invno) As Linv " _
                    & "From Transferout INNER JOIN adjustvalue On Transferout.Invno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (20) And adjustvalue.Totype = 'TransferOut'"

            ' Debit rows need Totype 'DebitNote' as in ADJ_JRNCR.
            SqlStr4 = "SELECT 'DBT-' + Debit.Creditno As SNo," _
                    & "Format(Debit.Creditdate,'dd/mm/yy') As Sdate," _
                    & "Format(Debit.Gross,'########0.00') As Gross," _
                    & "Format((Debit.paid-adjustvalue.amount),'########0.00') As Paid," _
                    & "Format((Debit.Gross-(Debit.Paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'20' As Type,'DebitNote' As ToType,Debit.Creditno As Invno,Debit.Creditdate As Invdate,Len(Debit.Creditno) As Linv " _
                    & "From Debit INNER JOIN adjustvalue On Debit.Creditno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (20) And adjustvalue.Totype = 'DebitNote'"

            ' Journal lines are read on the debit side with a positive dramount, as in ADJ_JRNCR.
            SqlStr5 = "SELECT 'JRN-' + Journaldetail.Mno As SNo," _
                    & "Format(Journaldetail.mdate,'dd/mm/yy') As Sdate," _
                    & "Format(Journaldetail.dramount,'########0.00') As Gross," _
                    & "Format((Journaldetail.paid-adjustvalue.amount),'#######0.00') As Paid," _
                    & "Format((Journaldetail.dramount-(Journaldetail.paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'20' As Type,'Journal' As ToType,Journaldetail.mno As Invno,Journaldetail.mdate As Invdate,Len(Journaldetail.mno) As Linv " _
                    & "From Journaldetail INNER JOIN adjustvalue On Journaldetail.mno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (20) And adjustvalue.Totype = 'Journal' And Journaldetail.dramount > (0)"

            ' Five SELECTs joined; there is no Voucherdetail SELECT in this branch.
            SqlStr = SqlStr1 & " UNION " & SqlStr2 & " UNION " & SqlStr3 & " UNION " & SqlStr4 & " UNION " & SqlStr5 & " Order By Invdate,Linv,Invno"
        ElseIf (P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_MJRNDR) Then
            ' Builds exactly the same six SELECTs as the ADJ_JRNDR branch, so both adjustment
            ' kinds produce identical grids for the same P_Sno.
            SqlStr1 = "SELECT 'O-PUR-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," _
                    & "Format(openingbalance.cramount,'########0.00') As Gross," _
                    & "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," _
                    & "Format((openingbalance.cramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'21' As Type,'OpeningCR' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " _
                    & "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (21) And adjustvalue.Totype = 'OpeningCR' And openingbalance.cramount > (0) And openingbalance.type = 'Purchase'"
            SqlStr2 = "SELECT 'O-CDT-' + Openingbalance.no1 As SNo,Format(openingbalance.date,'dd/mm/yy') As Sdate," _
                    & "Format(openingbalance.cramount,'########0.00') As Gross," _
                    & "Format((openingbalance.paid-adjustvalue.amount),'########0.00') As Paid," _
                    & "Format((openingbalance.cramount-(openingbalance.Paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'21' As Type,'OpeningCR' As ToType,openingbalance.no1 As Invno,openingbalance.date As Invdate,Len(openingbalance.no1) As Linv " _
                    & "From openingbalance INNER JOIN adjustvalue On openingbalance.no1 = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (21) And adjustvalue.Totype = 'OpeningCR' And openingbalance.cramount > (0) And openingbalance.type = 'Credit'"
            SqlStr3 = "SELECT 'PUR-' + Purchase.Sno As SNo," _
                    & "Format(Purchase.Sdate,'dd/mm/yy') As Sdate," _
                    & "Format(Purchase.Gross,'########0.00') As Gross," _
                    & "Format((Purchase.paid-adjustvalue.amount),'#######0.00') As Paid," _
                    & "Format((Purchase.Gross-(Purchase.paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'21' As Type,'Purchase' As ToType,Purchase.Sno As Invno,Purchase.Sdate As Invdate,Len(Purchase.Sno) As Linv " _
                    & "From Purchase INNER JOIN adjustvalue On Purchase.Sno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (21) And adjustvalue.Totype = 'Purchase'"
            SqlStr4 = "SELECT 'TIN-' + Transferin.Sno As SNo," _
                        & "Format(Transferin.Sdate,'dd/mm/yy') As Sdate," _
                        & "Format(Transferin.Gross,'########0.00') As Gross," _
                        & "Format((Transferin.paid-adjustvalue.amount),'#######0.00') As Paid," _
                        & "Format((Transferin.Gross-(Transferin.paid-adjustvalue.amount)),'########0.00') As Dues," _
                        & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                        & "Format(adjustvalue.amount,'########0.00') As Adj,'21' As Type,'TransferIn' As ToType,Transferin.Sno As Invno,Transferin.Sdate As Invdate,Len(Transferin.Sno) As Linv " _
                        & "From Transferin INNER JOIN adjustvalue On Transferin.Sno = adjustvalue.tono " _
                        & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (21) And adjustvalue.Totype = 'TransferIn'"

            SqlStr5 = "SELECT 'JRN-' + Journaldetail.Mno As SNo," _
                    & "Format(Journaldetail.mdate,'dd/mm/yy') As Sdate," _
                    & "Format(Journaldetail.cramount,'########0.00') As Gross," _
                    & "Format((Journaldetail.paid-adjustvalue.amount),'#######0.00') As Paid," _
                    & "Format((Journaldetail.cramount-(Journaldetail.paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj," _
                    & "Format(adjustvalue.amount,'########0.00') As Adj,'21' As Type,'Journal' As ToType,Journaldetail.mno As Invno,Journaldetail.mdate As Invdate,Len(Journaldetail.mno) As Linv " _
                    & "From Journaldetail INNER JOIN adjustvalue On Journaldetail.mno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (21) And adjustvalue.Totype = 'Journal' And Journaldetail.cramount > (0) "
            SqlStr6 = "SELECT 'CDT-' + Credit.Creditno As SNo,Format(Credit.Creditdate,'dd/mm/yy') As Sdate,Format(Credit.Gross,'########0.00') As Gross,Format((Credit.paid-adjustvalue.amount),'########0.00') As Paid,Format((Credit.Gross-(Credit.Paid-adjustvalue.amount)),'########0.00') As Dues," _
                    & "Format(adjustvalue.amount,'########0.00') As PreAdj,Format(adjustvalue.amount,'########0.00') As Adj,'21' As Type,'CreditNote' As ToType,Credit.Creditno As Invno,Credit.Creditdate As Invdate,Len(Credit.Creditno) As Linv " _
                    & "From Credit INNER JOIN adjustvalue On Credit.Creditno = adjustvalue.tono " _
                    & "Where adjustvalue.fromno = '" & SnoText & "' And adjustvalue.type = (21) And adjustvalue.Totype = 'CreditNote'"

            ' Six SELECTs joined with the shared ordering.
            SqlStr = SqlStr1 & " UNION " & SqlStr2 & " UNION " & SqlStr3 & " UNION " & SqlStr4 & " UNION " & SqlStr5 & " UNION " & SqlStr6 & " Order By Invdate,Linv,Invno"
        End If


        ' The grid is rebuilt from scratch. Three rows are created so that both header rows plus
        ' one spare exist while FixedRows is 1, and the spare is removed further down once the
        ' headers are styled.
        P_Tgt.Rows = 3
        P_Tgt.Cols = 6
        P_Tgt.FixedRows = 1
        P_Tgt.FixedCols = 0
        ' Row 0 gets the same banner text in all six columns. With merging turned on further down,
        ' identical adjacent cells in that row join into a single heading across the grid.
        P_Tgt.set_TextMatrix(0, 0, "***ADJUSTMENT DETAIL***")
        ' Widths are in twips. The first column is widest because it shows a prefixed number such
        ' as 'SALE-' followed by the invoice number.
        P_Tgt.set_ColWidth(0, 2000)
        ' Alignment 1 is left-centre and 7 is right-centre in the FlexGrid alignment settings.
        ' Text columns 0 and 1 go left, and amount columns 2 to 5 go right so that their
        ' two-decimal values line up.
        P_Tgt.set_ColAlignment(0, 1)
        P_Tgt.set_ColAlignmentFixed(0, 1)

        P_Tgt.set_TextMatrix(0, 1, "***ADJUSTMENT DETAIL***")
        P_Tgt.set_ColWidth(1, 1100)
        P_Tgt.set_ColAlignment(1, 1)
        P_Tgt.set_ColAlignmentFixed(1, 1)

        P_Tgt.set_TextMatrix(0, 2, "***ADJUSTMENT DETAIL***")
        P_Tgt.set_ColWidth(2, 1200)
        P_Tgt.set_ColAlignment(2, 7)
        P_Tgt.set_ColAlignmentFixed(2, 7)

        P_Tgt.set_TextMatrix(0, 3, "***ADJUSTMENT DETAIL***")
        P_Tgt.set_ColWidth(3, 1200)
        P_Tgt.set_ColAlignment(3, 7)
        P_Tgt.set_ColAlignmentFixed(3, 7)

        P_Tgt.set_TextMatrix(0, 4, "***ADJUSTMENT DETAIL***")
        P_Tgt.set_ColWidth(4, 1200)
        P_Tgt.set_ColAlignment(4, 7)
        P_Tgt.set_ColAlignmentFixed(4, 7)

        P_Tgt.set_TextMatrix(0, 5, "***ADJUSTMENT DETAIL***")
        P_Tgt.set_ColWidth(5, 1200)
        P_Tgt.set_ColAlignment(5, 7)
        P_Tgt.set_ColAlignmentFixed(5, 7)

        ' Row 1 carries the column captions. The width and alignment calls repeat the values
        ' already set for row 0, so changing one column's layout means changing it in both places.
        P_Tgt.set_TextMatrix(1, 0, "INV NO")
        P_Tgt.set_ColWidth(0, 2000)
        P_Tgt.set_ColAlignment(0, 1)
        P_Tgt.set_ColAlignmentFixed(0, 1)

        ' The date column shows Sdate, already formatted dd/mm/yy by the query.
        P_Tgt.set_TextMatrix(1, 1, "INV DATE")
        P_Tgt.set_ColWidth(1, 1100)
        P_Tgt.set_ColAlignment(1, 1)
        P_Tgt.set_ColAlignmentFixed(1, 1)

        ' GROSS, PAID and DUES show query fields 2, 3 and 4, each formatted with two decimals, for
        ' example 1234.5 as 1234.50.
        P_Tgt.set_TextMatrix(1, 2, "GROSS")
        P_Tgt.set_ColWidth(2, 1200)
        P_Tgt.set_ColAlignment(2, 7)
        P_Tgt.set_ColAlignmentFixed(2, 7)

        P_Tgt.set_TextMatrix(1, 3, "PAID")
        P_Tgt.set_ColWidth(3, 1200)
        P_Tgt.set_ColAlignment(3, 7)
        P_Tgt.set_ColAlignmentFixed(3, 7)

        P_Tgt.set_TextMatrix(1, 4, "DUES")
        P_Tgt.set_ColWidth(4, 1200)
        P_Tgt.set_ColAlignment(4, 7)
        P_Tgt.set_ColAlignmentFixed(4, 7)

        ' ADJ AMT shows field 5 of the query, PreAdj, which equals the Adjustvalue amount; the
        ' separate Adj field is never displayed.
        P_Tgt.set_TextMatrix(1, 5, "ADJ AMT")
        P_Tgt.set_ColWidth(5, 1200)
        P_Tgt.set_ColAlignment(5, 7)
        P_Tgt.set_ColAlignmentFixed(5, 7)

        ' flexMergeFree merges neighbouring cells with matching contents only in rows and columns
        ' whose merge flag is set. Row 0 is the only one flagged, so data rows never merge even
        ' when adjacent values repeat.
        P_Tgt.MergeCells = MSHierarchicalFlexGridLib.MergeCellsSettings.flexMergeFree
        P_Tgt.set_MergeRow(0, True)
        ' Dropping to two rows removes the spare, leaving just the banner and caption rows; data
        ' rows are then appended from index 2.
        P_Tgt.Rows = P_Tgt.Rows - 1
        ' Only row 0 is fixed at this point, so row 1 is painted with the fixed back and fore
        ' colours by hand to look like a header while it is still an ordinary row.
        For K = 0 To P_Tgt.Cols - 1
            P_Tgt.Row = 0
            P_Tgt.Col = K
            P_Tgt.CellBackColor = P_Tgt.BackColorFixed
            P_Tgt.CellForeColor = P_Tgt.ForeColorFixed
            ' CellAlignment 4 centres the banner text in row 0; row 1 keeps the per-column
            ' alignment set earlier.
            P_Tgt.CellAlignment = 4
            P_Tgt.Row = 1
            P_Tgt.Col = K
            P_Tgt.CellBackColor = P_Tgt.BackColorFixed
            P_Tgt.CellForeColor = P_Tgt.ForeColorFixed
        Next

        ' The query is opened with default options on the database passed in. A Jet syntax error
        ' or missing table raises here, before any data row is added, leaving just the two header
        ' rows.
        RsTmp = P_Db.OpenRecordset(SqlStr)
        ' With DAO, RecordCount may reflect only the records visited so far, but it is nonzero
        ' whenever at least one record exists, which is all this test needs. The loop itself runs
        ' until EOF.
        L = RsTmp.RecordCount
        If L > 0 Then
            Do While Not RsTmp.EOF
                ' Each record grows the grid by one row; J is the old row count, which is also the
                ' index of the new row.
                J = P_Tgt.Rows
                P_Tgt.Rows = J + 1
                ' Fields 0 to 5 are SNo, Sdate, Gross, Paid, Dues and PreAdj, already formatted as
                ' text by the query, so no rounding happens here. The field order in every SELECT
                ' must stay in step with these indices.
                P_Tgt.set_TextMatrix(J, 0, RsTmp.Fields(0).Value)
                P_Tgt.set_TextMatrix(J, 1, RsTmp.Fields(1).Value)
                P_Tgt.set_TextMatrix(J, 2, RsTmp.Fields(2).Value)
                P_Tgt.set_TextMatrix(J, 3, RsTmp.Fields(3).Value)
                P_Tgt.set_TextMatrix(J, 4, RsTmp.Fields(4).Value)
                P_Tgt.set_TextMatrix(J, 5, RsTmp.Fields(5).Value)
                ' Advancing before the next EOF check ensures each record is copied once.
                RsTmp.MoveNext()
            Loop
            ' Once a data row exists, the caption row can be fixed as well, so both header rows
            ' stay in place while the data scrolls. With only the two header rows, FixedRows stays
            ' at 1.
            If P_Tgt.Rows > 2 Then
                P_Tgt.FixedRows = 2
            End If
            ' The grid is shown only when at least one adjustment was found.
            P_Tgt.Visible = True
        Else
            ' An empty result hides the grid instead of showing headers with no data.
            P_Tgt.Visible = False
        End If
        ' Closing here covers both the filled and the empty case, since the recordset was opened
        ' before the branch.
        RsTmp.Close()
        ' Bringing the grid to the front keeps it above overlapping controls on its form, whether
        ' it was just shown or hidden.
        P_Tgt.BringToFront()

    End Function

End Module
