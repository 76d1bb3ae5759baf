' Computes a stock value total over a date range by running a series of aggregate SQL queries
' through an ADODB connection and adding up quantity-times-rate sums. ReturnOpeningStockValueTotal
' can add an opening stock figure, then collects inward movements into one running total and
' outward movements into another, which it subtracts so that total is zero or negative. The mode
' argument picks the result: the inward total alone, the outward total alone, or opening plus
' inward less outward. Every query reuses one connection and builds a fresh recordset, and the
' connection is closed before any value is returned.
Imports ADODB
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports System.Math
Imports Microsoft.VisualBasic.FileIO
Imports Newtonsoft.Json
Imports System.Web
Imports System.Net.Http
Imports System.Data.SqlClient

Partial Module Module2


    ''' <summary>
    ''' Opy selects the mode: 1 adds the opening stock from prodstockopening, 2 returns only the
    ''' inward total, 3 returns only the outward total, and any other value gives the net figure
    ''' without the opening stock. cdtt1 and cdtt2 bound every date filter inclusively.
    ''' </summary>
    Public Function ReturnOpeningStockValueTotal(ByVal cdtt1 As Date, ByVal cdtt2 As Date, ByVal Opy As Object) As Object
        ' Errors do not stop the function. A failing connection or query is skipped, and the
        ' totals keep whatever they already held.
        On Error Resume Next
        ' These are untyped Object variables. Adding the string returned by Format to them is
        ' late-bound, so the string is converted to a number and the addition stays numeric.
        Dim purchases, sales, SQLS
        Dim Ocn As New ADODB.Connection
        Ocn.Open(ADOStrcnn)
        Dim Ors As New ADODB.Recordset
        Dim openstock As Double, cdtt1To As Date, cdtt2To As Date
        cdtt2To = cdtt2
        cdtt1To = cdtt1
        openstock = 0
        purchases = 0
        sales = 0
        ' Only mode 1 reads the opening table. In the other modes openstock stays 0, so the early
        ' return below gives 0.
        If Opy = 1 Then
            ' The pno1 subquery, repeated in every query, limits each sum to rows whose product
            ' still exists in the product table.
            SQLS = "select sum(quantity*purchaserate) as temp from  prodstockopening where pno1 in (select product.pno1 from  product )"
            If Ors.State = 1 Then Ors.Close()
            Ors = Nothing
            Ors = New ADODB.Recordset
            ' Cursor type 3 is a static cursor and lock type -1 leaves the locking unspecified.
            ' The recordset is only read.
            Ors.Open(SQLS, Ocn, 3, -1)
            ' SUM returns NULL when no rows match, so that case leaves the total unchanged.
            If IsDBNull(Ors.Fields("Temp").Value) = True Then
            Else
                ' Format rounds to two decimals before adding. For example, 1234.567 becomes
                ' "1234.57" and adds 1234.57, so each query's sum is rounded separately.
                openstock = openstock + Format(Ors.Fields("Temp").Value, "#########0.00")
            End If
        End If
        ' A reversed range skips every movement query and returns only the opening value.
        If cdtt2To < cdtt1To Then
            If Ocn.State = 1 Then Ocn.Close() : Ocn = Nothing
            ReturnOpeningStockValueTotal = openstock
            Exit Function
        End If
        ' Characters 4–5, 1–2 and 7–10 of the date's string form are reordered into a
        ' #month-day-year# literal. This only gives the right date when that string form is
        ' dd/mm/yyyy with two-digit day and month. For example, "05/03/2024" becomes #03-05-2024#.
        SQLS = "select sum(qtybilled*purchaserate) as temp from  purchasedetail where sno in (select purchase.sno from  purchase where sdate between #" & Mid(cdtt1To, 4, 2) & "-" & Mid(cdtt1To, 1, 2) & "-" & Mid(cdtt1To, 7, 4) & "# and #" & Mid(cdtt2To, 4, 2) & "-" & Mid(cdtt2To, 1, 2) & "-" & Mid(cdtt2To, 7, 4) & "#) and pno1 in (select product.pno1 from  product )"
        If Ors.State = 1 Then Ors.Close()
        Ors = Nothing
        Ors = New ADODB.Recordset
        Ors.Open(SQLS, Ocn, 3, -1)
        If IsDBNull(Ors.Fields("Temp").Value) = True Then
        Else
            purchases = purchases + Format(Ors.Fields("Temp").Value, "#########0.00")
        End If
        ' Credit rows count as inward only when the header has postinginaccount set and the detail
        ' row has status 'F'. Unlike purchasedetail, they are valued with rate1.
        SQLS = "select sum(quantity*rate1) as temp from  creditdetail where (creditno in (select credit.creditno from  credit where creditdate between #" & Mid(cdtt1To, 4, 2) & "-" & Mid(cdtt1To, 1, 2) & "-" & Mid(cdtt1To, 7, 4) & "# and #" & Mid(cdtt2To, 4, 2) & "-" & Mid(cdtt2To, 1, 2) & "-" & Mid(cdtt2To, 7, 4) & "# and postinginaccount = true) and (status='F' and pno1 in (select product.pno1 from  product )))"
        If Ors.State = 1 Then Ors.Close()
        Ors = Nothing
        Ors = New ADODB.Recordset
        Ors.Open(SQLS, Ocn, 3, -1)
        If IsDBNull(Ors.Fields("Temp").Value) = True Then
        Else
            purchases = purchases + Format(Ors.Fields("Temp").Value, "#########0.00")
        End If
        ' Transfers in are counted only when the header has postinginreport set.
        SQLS = "select sum(qtybilled*purchaserate) as temp from  transferindetail where sno in (select transferin.sno from  transferin where ((sdate between #" & Mid(cdtt1To, 4, 2) & "-" & Mid(cdtt1To, 1, 2) & "-" & Mid(cdtt1To, 7, 4) & "# and #" & Mid(cdtt2To, 4, 2) & "-" & Mid(cdtt2To, 1, 2) & "-" & Mid(cdtt2To, 7, 4) & "#) and postinginreport=true) and pno1 in (select product.pno1 from  product ))"
        If Ors.State = 1 Then Ors.Close()
        Ors = Nothing
        Ors = New ADODB.Recordset
        Ors.Open(SQLS, Ocn, 3, -1)
        If IsDBNull(Ors.Fields("Temp").Value) = True Then
        Else
            purchases = purchases + Format(Ors.Fields("Temp").Value, "#########0.00")
        End If
        SQLS = "select sum(quantity*rate) as temp from  surplusdetail where invno in (select surplus.invno from  surplus where invdate between #" & Mid(cdtt1To, 4, 2) & "-" & Mid(cdtt1To, 1, 2) & "-" & Mid(cdtt1To, 7, 4) & "# and #" & Mid(cdtt2To, 4, 2) & "-" & Mid(cdtt2To, 1, 2) & "-" & Mid(cdtt2To, 7, 4) & "#) and pno1 in (select product.pno1 from  product )"
        If Ors.State = 1 Then Ors.Close()
        Ors = Nothing
        Ors = New ADODB.Recordset
        Ors.Open(SQLS, Ocn, 3, -1)
        If IsDBNull(Ors.Fields("Temp").Value) = True Then
        Else
            purchases = purchases + Format(Ors.Fields("Temp").Value, "##########0.00")
        End If
        ' Like credits, replacements in require status 'F', but the header carries no posting
        ' flag.
        SQLS = "select sum(quantity*rate1) as temp from  replaceindetail where (creditno in (select replacein.creditno from  replacein where creditdate between #" & Mid(cdtt1To, 4, 2) & "-" & Mid(cdtt1To, 1, 2) & "-" & Mid(cdtt1To, 7, 4) & "# and #" & Mid(cdtt2To, 4, 2) & "-" & Mid(cdtt2To, 1, 2) & "-" & Mid(cdtt2To, 7, 4) & "#) and (status='F' and pno1 in (select product.pno1 from  product)))"
        If Ors.State = 1 Then Ors.Close()
        Ors = Nothing
        Ors = New ADODB.Recordset
        Ors.Open(SQLS, Ocn, 3, -1)
        If IsDBNull(Ors.Fields("Temp").Value) = True Then
        Else
            purchases = purchases + Format(Ors.Fields("Temp").Value, "#########0.00")
        End If
        SQLS = "select sum(quantity*rate) as temp from  releasedetail where invno in (select release.invno from  release where invdate between #" & Mid(cdtt1To, 4, 2) & "-" & Mid(cdtt1To, 1, 2) & "-" & Mid(cdtt1To, 7, 4) & "# and #" & Mid(cdtt2To, 4, 2) & "-" & Mid(cdtt2To, 1, 2) & "-" & Mid(cdtt2To, 7, 4) & "#) and pno1 in (select product.pno1 from  product)"
        If Ors.State = 1 Then Ors.Close()
        Ors = Nothing
        Ors = New ADODB.Recordset
        Ors.Open(SQLS, Ocn, 3, -1)
        If IsDBNull(Ors.Fields("Temp").Value) = True Then
        Else
            purchases = purchases + Format(Ors.Fields("Temp").Value, "##########0.00")
        End If
        ' Only the quantity not yet converted (qtybilled minus convqty) is valued. A challan line
        ' billed for 10 with 4 converted contributes 6 × purchaserate.
        SQLS = "select sum((qtybilled-convqty)*purchaserate) as temp from  challandetail where sno in (select challan.sno from  challan where sdate between #" & Mid(cdtt1To, 4, 2) & "-" & Mid(cdtt1To, 1, 2) & "-" & Mid(cdtt1To, 7, 4) & "# and #" & Mid(cdtt2To, 4, 2) & "-" & Mid(cdtt2To, 1, 2) & "-" & Mid(cdtt2To, 7, 4) & "#) and pno1 in (select product.pno1 from  product)"
        If Ors.State = 1 Then Ors.Close()
        Ors = Nothing
        Ors = New ADODB.Recordset
        Ors.Open(SQLS, Ocn, 3, -1)
        If IsDBNull(Ors.Fields("Temp").Value) = True Then
        Else
            purchases = purchases + Format(Ors.Fields("Temp").Value, "##########0.00")
        End If
        ' The creditno of these return rows is matched against sale invoice numbers, so the date
        ' filter applies to the sale's invoice date.
        SQLS = "select sum(quantity*rate1) as temp from  salesreturndetail where (creditno in (select sale.invno from  sale where invdate between #" & Mid(cdtt1To, 4, 2) & "-" & Mid(cdtt1To, 1, 2) & "-" & Mid(cdtt1To, 7, 4) & "# and #" & Mid(cdtt2To, 4, 2) & "-" & Mid(cdtt2To, 1, 2) & "-" & Mid(cdtt2To, 7, 4) & "#) and (status='F' and pno1 in (select product.pno1 from  product )))"
        If Ors.State = 1 Then Ors.Close()
        Ors = Nothing
        Ors = New ADODB.Recordset
        Ors.Open(SQLS, Ocn, 3, -1)
        If IsDBNull(Ors.Fields("Temp").Value) = True Then
        Else
            purchases = purchases + Format(Ors.Fields("Temp").Value, "#########0.00")
        End If
        ' Transfer-out returns are matched to transferout invoice numbers and dated by that
        ' invoice.
        SQLS = "select sum(quantity*rate1) as temp from  toutreturndetail where (creditno in (select transferout.invno from  transferout where invdate between #" & Mid(cdtt1To, 4, 2) & "-" & Mid(cdtt1To, 1, 2) & "-" & Mid(cdtt1To, 7, 4) & "# and #" & Mid(cdtt2To, 4, 2) & "-" & Mid(cdtt2To, 1, 2) & "-" & Mid(cdtt2To, 7, 4) & "#) and (status='F' and pno1 in (select product.pno1 from  product )))"
        If Ors.State = 1 Then Ors.Close()
        Ors = Nothing
        Ors = New ADODB.Recordset
        Ors.Open(SQLS, Ocn, 3, -1)
        If IsDBNull(Ors.Fields("Temp").Value) = True Then
        Else
            purchases = purchases + Format(Ors.Fields("Temp").Value, "#########0.00")
        End If
        ' From here on, each sum is subtracted, so sales builds up as a negative number. For
        ' example, outflows of 300 and 200 leave sales at -500.
        SQLS = "select sum(quantity*rate) as temp from  holddetail where invno in (select hold.invno from  hold where invdate between #" & Mid(cdtt1To, 4, 2) & "-" & Mid(cdtt1To, 1, 2) & "-" & Mid(cdtt1To, 7, 4) & "# and #" & Mid(cdtt2To, 4, 2) & "-" & Mid(cdtt2To, 1, 2) & "-" & Mid(cdtt2To, 7, 4) & "#) and pno1 in (select product.pno1 from  product )"
        If Ors.State = 1 Then Ors.Close()
        Ors = Nothing
        Ors = New ADODB.Recordset
        Ors.Open(SQLS, Ocn, 3, -1)
        If IsDBNull(Ors.Fields("Temp").Value) = True Then
        Else
            sales = sales - Format(Ors.Fields("Temp").Value, "#########0.00")
        End If

        SQLS = "select sum(quantity*rate) as temp from  saledetail where invno in (select sale.invno from  sale where invdate between #" & Mid(cdtt1To, 4, 2) & "-" & Mid(cdtt1To, 1, 2) & "-" & Mid(cdtt1To, 7, 4) & "# and #" & Mid(cdtt2To, 4, 2) & "-" & Mid(cdtt2To, 1, 2) & "-" & Mid(cdtt2To, 7, 4) & "#) and pno1 in (select product.pno1 from  product )"
        If Ors.State = 1 Then Ors.Close()
        Ors = Nothing
        Ors = New ADODB.Recordset
        Ors.Open(SQLS, Ocn, 3, -1)
        If IsDBNull(Ors.Fields("Temp").Value) = True Then
        Else
            sales = sales - Format(Ors.Fields("Temp").Value, "#########0.00")
        End If
        ' Samples and transfers out (next query) are counted only when the header has
        ' postinginreport set.
        SQLS = "select sum(quantity*rate) as temp from  sampledetail where invno in (select sample.invno from  sample where ((invdate between #" & Mid(cdtt1To, 4, 2) & "-" & Mid(cdtt1To, 1, 2) & "-" & Mid(cdtt1To, 7, 4) & "# and #" & Mid(cdtt2To, 4, 2) & "-" & Mid(cdtt2To, 1, 2) & "-" & Mid(cdtt2To, 7, 4) & "#) and postinginreport=true) and pno1 in (select product.pno1 from  product ))"
        If Ors.State = 1 Then Ors.Close()
        Ors = Nothing
        Ors = New ADODB.Recordset
        Ors.Open(SQLS, Ocn, 3, -1)
        If IsDBNull(Ors.Fields("Temp").Value) = True Then
        Else
            sales = sales - Format(Ors.Fields("Temp").Value, "##########0.00")
        End If
        SQLS = "select sum(quantity*rate) as temp from  transferoutdetail where invno in (select transferout.invno from  transferout where ((invdate between #" & Mid(cdtt1To, 4, 2) & "-" & Mid(cdtt1To, 1, 2) & "-" & Mid(cdtt1To, 7, 4) & "# and #" & Mid(cdtt2To, 4, 2) & "-" & Mid(cdtt2To, 1, 2) & "-" & Mid(cdtt2To, 7, 4) & "#) and postinginreport=true) and pno1 in (select product.pno1 from  product ))"
        If Ors.State = 1 Then Ors.Close()
        Ors = Nothing
        Ors = New ADODB.Recordset
        Ors.Open(SQLS, Ocn, 3, -1)
        If IsDBNull(Ors.Fields("Temp").Value) = True Then
        Else
            sales = sales - Format(Ors.Fields("Temp").Value, "##########0.00")
        End If

        ' Debit rows need status 'F' but, unlike credits, no posting flag on the header.
        SQLS = "select sum(quantity*rate1) as temp from  debitdetail where (creditno in (select debit.creditno from  debit where creditdate between #" & Mid(cdtt1To, 4, 2) & "-" & Mid(cdtt1To, 1, 2) & "-" & Mid(cdtt1To, 7, 4) & "# and #" & Mid(cdtt2To, 4, 2) & "-" & Mid(cdtt2To, 1, 2) & "-" & Mid(cdtt2To, 7, 4) & "#) and (status='F' and pno1 in (select product.pno1 from  product )))"
        If Ors.State = 1 Then Ors.Close()
        Ors = Nothing
        Ors = New ADODB.Recordset
        Ors.Open(SQLS, Ocn, 3, -1)
        If IsDBNull(Ors.Fields("Temp").Value) = True Then
        Else
            sales = sales - Format(Ors.Fields("Temp").Value, "#########0.00")
        End If
        ' Breakage and shortage (next query) filter on date alone, with no posting flag.
        SQLS = "select sum(quantity*rate) as temp from  breakagedetail where invno in (select breakage.invno from  breakage where ((invdate between #" & Mid(cdtt1To, 4, 2) & "-" & Mid(cdtt1To, 1, 2) & "-" & Mid(cdtt1To, 7, 4) & "# and #" & Mid(cdtt2To, 4, 2) & "-" & Mid(cdtt2To, 1, 2) & "-" & Mid(cdtt2To, 7, 4) & "#)) and pno1 in (select product.pno1 from  product))"
        If Ors.State = 1 Then Ors.Close()
        Ors = Nothing
        Ors = New ADODB.Recordset
        Ors.Open(SQLS, Ocn, 3, -1)
        If IsDBNull(Ors.Fields("Temp").Value) = True Then
        Else
            sales = sales - Format(Ors.Fields("Temp").Value, "##########0.00")
        End If
        SQLS = "select sum(quantity*rate) as temp from  shortagedetail where invno in (select shortage.invno from  shortage where ((invdate between #" & Mid(cdtt1To, 4, 2) & "-" & Mid(cdtt1To, 1, 2) & "-" & Mid(cdtt1To, 7, 4) & "# and #" & Mid(cdtt2To, 4, 2) & "-" & Mid(cdtt2To, 1, 2) & "-" & Mid(cdtt2To, 7, 4) & "#)) and pno1 in (select product.pno1 from  product ))"
        If Ors.State = 1 Then Ors.Close()
        Ors = Nothing
        Ors = New ADODB.Recordset
        Ors.Open(SQLS, Ocn, 3, -1)
        If IsDBNull(Ors.Fields("Temp").Value) = True Then
        Else
            sales = sales - Format(Ors.Fields("Temp").Value, "#########0.00")
        End If
        SQLS = "select sum(quantity*rate) as temp from  replaceoutdetail where invno in (select replaceout.invno from  replaceout where invdate between #" & Mid(cdtt1To, 4, 2) & "-" & Mid(cdtt1To, 1, 2) & "-" & Mid(cdtt1To, 7, 4) & "# and #" & Mid(cdtt2To, 4, 2) & "-" & Mid(cdtt2To, 1, 2) & "-" & Mid(cdtt2To, 7, 4) & "#) and pno1 in (select product.pno1 from  product)"
        If Ors.State = 1 Then Ors.Close()
        Ors = Nothing
        Ors = New ADODB.Recordset
        Ors.Open(SQLS, Ocn, 3, -1)
        If IsDBNull(Ors.Fields("Temp").Value) = True Then
        Else
            sales = sales - Format(Ors.Fields("Temp").Value, "#########0.00")
        End If
        ' As with challans, packed lines are valued on quantity minus convqty.
        SQLS = "select sum((quantity-convqty)*rate) as temp from  packdetail where invno in (select pack.invno from  pack where invdate between #" & Mid(cdtt1To, 4, 2) & "-" & Mid(cdtt1To, 1, 2) & "-" & Mid(cdtt1To, 7, 4) & "# and #" & Mid(cdtt2To, 4, 2) & "-" & Mid(cdtt2To, 1, 2) & "-" & Mid(cdtt2To, 7, 4) & "#) and pno1 in (select product.pno1 from  product )"
        If Ors.State = 1 Then Ors.Close()
        Ors = Nothing
        Ors = New ADODB.Recordset
        Ors.Open(SQLS, Ocn, 3, -1)
        If IsDBNull(Ors.Fields("Temp").Value) = True Then
        Else
            sales = sales - Format(Ors.Fields("Temp").Value, "#########0.00")
        End If
        ' Mode 2 returns the inward total alone and does not include any opening stock.
        If Opy = 2 Then
            If Ocn.State = 1 Then Ocn.Close()
            ReturnOpeningStockValueTotal = purchases
            Exit Function
        End If
        ' Mode 3 returns the outward total as the zero-or-negative value built above, not as a
        ' positive amount.
        If Opy = 3 Then
            If Ocn.State = 1 Then Ocn.Close()
            ReturnOpeningStockValueTotal = sales
            Exit Function
        End If
        ' Because sales is already negative, subtracting sales × -1 adds it. With openstock 1000,
        ' purchases 500 and sales -300, the result is 1000 + 500 - 300 = 1200.
        openstock = openstock + purchases - (sales * -1)
        If Ocn.State = 1 Then Ocn.Close() : Ocn = Nothing
        ReturnOpeningStockValueTotal = openstock
    End Function
End Module
