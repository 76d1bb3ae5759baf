' Rebuilds missing Stock rows for product/batch pairs that appear in the opening-stock and
' transaction detail tables. It first purges rows with a zero or null Pno1 from Stock and every
' source table, then runs one UNION query over 22 sources, sorted by Pno1 and Batchno. It walks
' that result and keeps the last key seen, so each pair is looked up in Stock only once. A new
' Stock row is added only when that per-pair lookup finds none. The purge runs on the shared G_Con
' connection, while the query, lookups and inserts use a local ADO connection opened from
' ADOStrcnn.
Imports System.Data.OleDb
Imports System.Web.UI
Imports System.Security.Permissions
Imports System.Net.Mail
Imports System.Text.RegularExpressions
Imports System.ServiceProcess
Imports System.Reflection
Imports System.Windows.Forms.VisualStyles
Imports Microsoft.Office.Interop
Imports Ionic.Zip

Partial Module PmsUtl

    ''' <summary>
    ''' Takes no input and returns nothing; its only effects are the deletes and the Stock inserts.
    ''' The work is done in three steps: purge the bad keys, collect candidate pairs, and insert the
    ''' pairs that have no Stock row.
    ''' </summary>
    Public Sub Sk_AddMissedBatchWithoutMfg_151009()
        ' Because errors are resumed, a statement that fails is skipped and the loop goes on with
        ' the next statement. Failures therefore do not surface to the caller, and a partly
        ' completed run leaves whatever deletes and inserts already succeeded.
        On Error Resume Next
        ' PNo holds the key (Pno1 text followed by batch text) of the last pair handled, so
        ' repeated adjacent pairs are skipped. UfileName is incremented once per Stock row
        ' actually inserted.
        Dim PNo As String = String.Empty, UfileName As Integer
        Dim pkpno As String = String.Empty, vbatchno As String = String.Empty, vpno As String = String.Empty
        Dim i As Integer

        Dim STRNG As String = String.Empty, sqlstr1 As String = String.Empty
        Dim TStr1 As String = String.Empty, TStr2 As String = String.Empty, TStr3 As String = String.Empty
        Dim TStr4 As String = String.Empty, TStr5 As String = String.Empty, TStr6 As String = String.Empty, TStr7 As String = String.Empty, TStr8 As String = String.Empty, TStr9 As String = String.Empty, TStr10 As String = String.Empty, TStr11 As String = String.Empty, TStr12 As String = String.Empty, TStr13 As String = String.Empty, TStr14 As String = String.Empty, TStr15 As String = String.Empty
        Dim TStr16 As String = String.Empty, TStr17 As String = String.Empty, TStr18 As String = String.Empty, TStr19 As String = String.Empty, TStr20 As String = String.Empty, TStr21 As String = String.Empty
        Dim TStr0 As String = String.Empty

        ' The local connection carries the union query, the per-pair lookups and the inserts; it
        ' is closed at the end of the routine.
        Dim cn As New ADODB.Connection
        cn.Open(ADOStrcnn)
        Dim tempRs As New ADODB.Recordset, tempRs1 As New ADODB.Recordset
        Dim sql As String
        ' Stock plus the 22 source tables queried below. Clearing all of them keeps rows with an
        ' unusable product number out of both the candidate list and the Stock lookups.
        sql = "Stock,Prodstockopening,purchasedetail,Transferindetail,challandetail,saledetail,Transferoutdetail,Packdetail,Sampledetail,creditdetail,Debitdetail,replaceindetail,replaceoutdetail,Shortagedetail,Surplusdetail,Breakagedetail,Holddetail,Releasedetail,salesreturndetail,toutreturndetail,TinReturnDetail,PurReturnDetail,PackReturnDetail"
        ' Split of this fixed literal yields 23 names, so the length check below always passes
        ' here.
        Dim tmpStrarray() As String = Split(sql, ",")
        If tmpStrarray.Length > 0 Then
            For j As Integer = 0 To tmpStrarray.Length - 1
                ' Runs on G_Con rather than the local cn. DoEvents lets the UI process messages
                ' between the potentially long table-wide deletes.
                G_Con.Execute("delete * from " & tmpStrarray(j) & " where pno1=0 or pno1 is null") : Application.DoEvents()
            Next
        End If

        ' Opening stock is the only source that carries real instrate, traderate, discount, scheme
        ' and excise values. It has no date column, so sdate is the empty string; that later
        ' leaves Entdate unset for pairs that come from here. First() picks one row's values for
        ' each Pno1/Batchno group.
        TStr10 = "SELECT Prodstockopening.pno1 As Pno1,Prodstockopening.Batchno As Batchno,'' As sdate,First(Prodstockopening.Expdate) As Expdate,First(prodstockopening.Mrp) As mrp,First(prodstockopening.Purchaserate) As purchaserate,First(prodstockopening.Salerate) As salerate,First(prodstockopening.Netrate) As netrate, First(prodstockopening.instrate) as instrate,First(prodstockopening.traderate) as traderate, First(prodstockopening.discount) as discount,First(prodstockopening.scheme) as scheme, First(prodstockopening.excise) as excise" & _
            " FROM prodstockopening Where iif((Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Prodstockopening.Pno1 And Stock.batchno = Prodstockopening.Batchno)<>null,(Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Prodstockopening.Pno1 And Stock.batchno = Prodstockopening.Batchno),0) = (0) Group By Prodstockopening.pno1,Prodstockopening.Batchno"
        ' Purchase, transfer-in and challan sources take their rates from the detail line and
        ' supply literal zeros or '' for the columns only opening stock has. Every part keeps the
        ' same 13 columns in the same order, because UNION matches columns by position.
        TStr13 = "SELECT purchasedetail.pno1 As Pno1, purchasedetail.batchno As Batchno, First(purchase.sdate) AS sdate,First(Purchasedetail.Expdate) As Expdate, First(purchasedetail.mrp) AS mrp, First(purchasedetail.purchaserate) AS purchaserate, First(purchasedetail.salerate) AS salerate, First(purchasedetail.netrate) AS netrate,0 as instrate,0 as traderate,0 as discount,'' as scheme,0 as excise FROM purchase INNER JOIN purchasedetail ON purchase.sno = purchasedetail.sno Where iif((Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Purchasedetail.Pno1 And Stock.batchno = Purchasedetail.Batchno)<>null,(Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Purchasedetail.Pno1 And Stock.batchno = Purchasedetail.Batchno),0) = (0) GROUP BY purchasedetail.pno1,purchasedetail.batchno"
        TStr15 = "SELECT Transferindetail.pno1 As Pno1, Transferindetail.batchno As Batchno, First(Transferin.sdate) AS sdate,First(Transferindetail.Expdate) As Expdate, First(Transferindetail.mrp) AS mrp, First(Transferindetail.purchaserate) AS purchaserate, First(Transferindetail.salerate) AS salerate, First(Transferindetail.netrate) AS netrate,0 as instrate,0 as traderate,0 as discount,'' as scheme,0 as excise FROM Transferin INNER JOIN Transferindetail ON Transferin.sno = Transferindetail.sno Where iif((Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Transferindetail.Pno1 And Stock.batchno = Transferindetail.Batchno)<>null,(Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Transferindetail.Pno1 And Stock.batchno = Transferindetail.Batchno),0) = (0) GROUP BY Transferindetail.pno1,Transferindetail.batchno"
        TStr12 = "SELECT challandetail.pno1 As Pno1, challandetail.batchno As Batchno, First(challan.sdate) AS sdate,First(Challandetail.Expdate) As Expdate, First(challandetail.mrp) AS mrp, First(challandetail.purchaserate) AS purchaserate, First(challandetail.salerate) AS salerate, First(challandetail.netrate) AS netrate,0 as instrate,0 as traderate,0 as discount,'' as scheme,0 as excise FROM challan INNER JOIN challandetail ON challan.sno = challandetail.sno Where iif((Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Challandetail.Pno1 And Stock.batchno = Challandetail.Batchno)<>null,(Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Challandetail.Pno1 And Stock.batchno = Challandetail.Batchno),0) = (0) GROUP BY challandetail.pno1, challandetail.batchno"
        ' Outgoing and adjustment sources (sale, transfer-out, pack, sample and the like) take
        ' MRP, purchase rate and sale rate from the product master via a join on pno1, and report
        ' netrate as the text '0'. A detail line whose pno1 has no product row is dropped by this
        ' inner join.
        TStr0 = "SELECT saledetail.pno1 As Pno1, saledetail.batchno As Batchno, First(sale.invdate) AS sdate,First(Saledetail.Expdate) As Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate,'0' As netrate,0 as instrate,0 as traderate,0 as discount,'' as scheme,0 as excise FROM (sale INNER JOIN saledetail ON sale.invno = saledetail.invno) INNER JOIN product ON saledetail.pno1 = product.pno1 Where iif((Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Saledetail.Pno1 And Stock.batchno = Saledetail.Batchno)<>null,(Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Saledetail.Pno1 And Stock.batchno = Saledetail.Batchno),0) = (0) GROUP BY saledetail.pno1, saledetail.batchno"
        TStr8 = "SELECT Transferoutdetail.pno1 As Pno1, Transferoutdetail.batchno As Batchno, First(Transferout.invdate) AS sdate,First(Transferoutdetail.Expdate) As Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate,'0' As netrate,0 as instrate,0 as traderate,0 as discount,'' as scheme,0 as excise FROM (Transferout INNER JOIN Transferoutdetail ON Transferout.invno = Transferoutdetail.invno) INNER JOIN product ON Transferoutdetail.pno1 = product.pno1 Where iif((Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Transferoutdetail.Pno1 And Stock.batchno = Transferoutdetail.Batchno)<>null,(Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Transferoutdetail.Pno1 And Stock.batchno = Transferoutdetail.Batchno),0) = (0) GROUP BY Transferoutdetail.pno1, Transferoutdetail.batchno"
        TStr7 = "SELECT Packdetail.pno1 As Pno1, Packdetail.batchno As Batchno, First(Pack.invdate) AS sdate,First(Packdetail.Expdate) As Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate,'0' As netrate,0 as instrate,0 as traderate,0 as discount,'' as scheme,0 as excise FROM (Pack INNER JOIN Packdetail ON Pack.invno = Packdetail.invno) INNER JOIN product ON Packdetail.pno1 = product.pno1 Where iif((Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Packdetail.Pno1 And Stock.batchno = Packdetail.Batchno)<>null,(Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Packdetail.Pno1 And Stock.batchno = Packdetail.Batchno),0) = (0) GROUP BY Packdetail.pno1, Packdetail.batchno"
        TStr5 = "SELECT Sampledetail.pno1 As Pno1, Sampledetail.batchno As Batchno, First(Sample.invdate) AS sdate,First(Sampledetail.Expdate) As Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate,'0' As netrate,0 as instrate,0 as traderate,0 as discount,'' as scheme,0 as excise FROM (Sample INNER JOIN Sampledetail ON Sample.invno = Sampledetail.invno) INNER JOIN product ON Sampledetail.pno1 = product.pno1 Where iif((Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Sampledetail.Pno1 And Stock.batchno = Sampledetail.Batchno)<>null,(Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Sampledetail.Pno1 And Stock.batchno = Sampledetail.Batchno),0) = (0) GROUP BY Sampledetail.pno1, Sampledetail.batchno"
        ' Credit, debit, replace-in and the return sources further restrict detail lines to STATUS
        ' = 'F'. The replace-out, shortage, surplus, breakage, hold, release and pack-return parts
        ' have no such filter.
        TStr3 = "SELECT creditdetail.pno1 As Pno1, creditdetail.batchno As Batchno, First(credit.creditdate) AS sdate, First(creditdetail.expdate) AS Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate,'0' As netrate,0 as instrate,0 as traderate,0 as discount,'' as scheme,0 as excise FROM (credit INNER JOIN creditdetail ON credit.creditno = creditdetail.creditno) INNER JOIN product ON creditdetail.pno1 = product.pno1 Where [Creditdetail].[STATUS]='F' And iif((Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Creditdetail.Pno1 And Stock.batchno = Creditdetail.Batchno)<>null,(Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Creditdetail.Pno1 And Stock.batchno = Creditdetail.Batchno),0) = (0) GROUP BY creditdetail.pno1, creditdetail.batchno"
        TStr4 = "SELECT Debitdetail.pno1 As Pno1, Debitdetail.batchno As Batchno, First(Debit.creditdate) AS sdate, First(Debitdetail.expdate) AS Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate,'0' As netrate,0 as instrate,0 as traderate,0 as discount,'' as scheme,0 as excise FROM (Debit INNER JOIN Debitdetail ON Debit.Creditno = Debitdetail.creditno) INNER JOIN product ON Debitdetail.pno1 = product.pno1 Where [Debitdetail].[STATUS]='F' And iif((Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Debitdetail.Pno1 And Stock.batchno = Debitdetail.Batchno)<>null,(Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Debitdetail.Pno1 And Stock.batchno = Debitdetail.Batchno),0) = (0) GROUP BY Debitdetail.pno1, Debitdetail.batchno"
        TStr16 = "SELECT replaceindetail.pno1 As Pno1, replaceindetail.batchno As Batchno, First(replacein.creditdate) AS sdate, First(replaceindetail.expdate) AS Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate,'0' As netrate,0 as instrate,0 as traderate,0 as discount,'' as scheme,0 as excise FROM (replacein INNER JOIN replaceindetail ON replacein.creditno = replaceindetail.creditno) INNER JOIN product ON replaceindetail.pno1 = product.pno1 Where [replaceindetail].[STATUS]='F' And iif((Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Replaceindetail.Pno1 And Stock.batchno = Replaceindetail.Batchno)<>null,(Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Replaceindetail.Pno1 And Stock.batchno = Replaceindetail.Batchno),0) = (0) GROUP BY replaceindetail.pno1, replaceindetail.batchno"
        TStr2 = "SELECT replaceoutdetail.pno1 As Pno1, replaceoutdetail.batchno As Batchno, First(replaceout.invdate) AS sdate, First(replaceoutdetail.expdate) AS Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate,'0' As netrate,0 as instrate,0 as traderate,0 as discount,'' as scheme,0 as excise FROM (replaceout INNER JOIN replaceoutdetail ON replaceout.invno = replaceoutdetail.invno) INNER JOIN product ON replaceoutdetail.pno1 = product.pno1 Where iif((Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Replaceoutdetail.Pno1 And Stock.batchno = Replaceoutdetail.Batchno)<>null,(Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Replaceoutdetail.Pno1 And Stock.batchno = Replaceoutdetail.Batchno),0) = (0) GROUP BY replaceoutdetail.pno1, replaceoutdetail.batchno"
        TStr1 = "SELECT Shortagedetail.pno1 As Pno1, Shortagedetail.batchno As Batchno, First(Shortage.invdate) AS sdate,First(Shortagedetail.Expdate) As Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate,'0' As netrate,0 as instrate,0 as traderate,0 as discount,'' as scheme,0 as excise FROM (Shortage INNER JOIN Shortagedetail ON Shortage.invno = Shortagedetail.invno) INNER JOIN product ON Shortagedetail.pno1 = product.pno1 Where iif((Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Shortagedetail.Pno1 And Stock.batchno = Shortagedetail.Batchno)<>null,(Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Shortagedetail.Pno1 And Stock.batchno = Shortagedetail.Batchno),0) = (0) GROUP BY Shortagedetail.pno1, Shortagedetail.batchno"
        TStr9 = "SELECT Surplusdetail.pno1 As Pno1, Surplusdetail.batchno As Batchno, First(Surplus.invdate) AS sdate,First(Surplusdetail.Expdate) As Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate,'0' As netrate,0 as instrate,0 as traderate,0 as discount,'' as scheme,0 as excise FROM (Surplus INNER JOIN Surplusdetail ON Surplus.invno = Surplusdetail.invno) INNER JOIN product ON Surplusdetail.pno1 = product.pno1 Where iif((Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Surplusdetail.Pno1 And Stock.batchno = Surplusdetail.Batchno)<>null,(Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Surplusdetail.Pno1 And Stock.batchno = Surplusdetail.Batchno),0) = (0) GROUP BY Surplusdetail.pno1, Surplusdetail.batchno"
        TStr6 = "SELECT Breakagedetail.pno1 As Pno1, Breakagedetail.batchno As Batchno, First(Breakage.invdate) AS sdate,First(Breakagedetail.Expdate) As Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate,'0' As netrate,0 as instrate,0 as traderate,0 as discount,'' as scheme,0 as excise FROM (Breakage INNER JOIN Breakagedetail ON Breakage.invno = Breakagedetail.invno) INNER JOIN product ON Breakagedetail.pno1 = product.pno1 Where iif((Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Breakagedetail.Pno1 And Stock.batchno = Breakagedetail.Batchno)<>null,(Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Breakagedetail.Pno1 And Stock.batchno = Breakagedetail.Batchno),0) = (0) GROUP BY Breakagedetail.pno1, Breakagedetail.batchno"
        TStr14 = "SELECT Holddetail.pno1 As Pno1, Holddetail.batchno As Batchno, First(Hold.invdate) AS sdate,First(Holddetail.Expdate) As Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate,'0' As netrate,0 as instrate,0 as traderate,0 as discount,'' as scheme,0 as excise FROM (Hold INNER JOIN Holddetail ON Hold.invno = Holddetail.invno) INNER JOIN product ON Holddetail.pno1 = product.pno1 Where iif((Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Holddetail.Pno1 And Stock.batchno = Holddetail.Batchno)<>null,(Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Holddetail.Pno1 And Stock.batchno = Holddetail.Batchno),0) = (0) GROUP BY Holddetail.pno1, Holddetail.batchno"
        TStr11 = "SELECT Releasedetail.pno1 As Pno1, Releasedetail.batchno As Batchno, First(Release.invdate) AS sdate,First(Releasedetail.Expdate) As Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate,'0' As netrate,0 as instrate,0 as traderate,0 as discount,'' as scheme,0 as excise FROM (Release INNER JOIN Releasedetail ON Release.invno = Releasedetail.invno) INNER JOIN product ON Releasedetail.pno1 = product.pno1 Where iif((Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Releasedetail.Pno1 And Stock.batchno = Releasedetail.Batchno)<>null,(Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Releasedetail.Pno1 And Stock.batchno = Releasedetail.Batchno),0) = (0) GROUP BY Releasedetail.pno1, Releasedetail.batchno"
        ' Return details join their header through creditno against the header's invno or sno.
        ' Here a sales return takes its date from the matching sale invoice.
        TStr17 = "SELECT salesreturndetail.pno1 As Pno1, salesreturndetail.batchno As Batchno, First(sale.invdate) AS sdate, First(salesreturndetail.expdate) AS Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate,'0' As netrate,0 as instrate,0 as traderate,0 as discount,'' as scheme,0 as excise FROM (sale INNER JOIN salesreturndetail ON sale.invno = salesreturndetail.creditno) INNER JOIN product ON salesreturndetail.pno1 = product.pno1 Where [salesreturndetail].[STATUS]='F' And iif((Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Salesreturndetail.Pno1 And Stock.batchno = Salesreturndetail.Batchno)<>null,(Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Salesreturndetail.Pno1 And Stock.batchno = Salesreturndetail.Batchno),0) = (0) GROUP BY salesreturndetail.pno1, salesreturndetail.batchno"
        TStr18 = "SELECT toutreturndetail.pno1 As Pno1, toutreturndetail.batchno As Batchno, First(transferout.invdate) AS sdate, First(toutreturndetail.expdate) AS Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate,'0' As netrate,0 as instrate,0 as traderate,0 as discount,'' as scheme,0 as excise FROM (transferout INNER JOIN toutreturndetail ON transferout.invno = toutreturndetail.creditno) INNER JOIN product ON toutreturndetail.pno1 = product.pno1 Where [toutreturndetail].[STATUS]='F' And iif((Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Toutreturndetail.Pno1 And Stock.batchno = Toutreturndetail.Batchno)<>null,(Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Toutreturndetail.Pno1 And Stock.batchno = Toutreturndetail.Batchno),0) = (0) GROUP BY toutreturndetail.pno1, toutreturndetail.batchno"
        ' The transfer-in return joins on transferin.sno; the purchase return below joins on
        ' purchase.sno; the pack return joins on pack.invno.
        TStr19 = "SELECT TinReturnDetail.pno1 As Pno1, TinReturnDetail.batchno As Batchno, First(transferin.sdate) AS sdate, First(TinReturnDetail.expdate) AS Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate,'0' As netrate,0 as instrate,0 as traderate,0 as discount,'' as scheme,0 as excise FROM (transferin INNER JOIN TinReturnDetail ON transferin.sno = TinReturnDetail.creditno) INNER JOIN product ON TinReturnDetail.pno1 = product.pno1 Where [TinReturnDetail].[STATUS]='F' And  iif((Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Tinreturndetail.Pno1 And Stock.batchno = Tinreturndetail.Batchno)<>null,(Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Tinreturndetail.Pno1 And Stock.batchno = Tinreturndetail.Batchno),0) = (0) GROUP BY TinReturnDetail.pno1, TinReturnDetail.batchno"
        TStr20 = "SELECT PurReturnDetail.pno1 As Pno1, PurReturnDetail.batchno As Batchno, First(purchase.sdate) AS sdate, First(PurReturnDetail.expdate) AS Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate,'0' As netrate,0 as instrate,0 as traderate,0 as discount,'' as scheme,0 as excise FROM (purchase INNER JOIN PurReturnDetail ON purchase.sno = PurReturnDetail.creditno) INNER JOIN product ON PurReturnDetail.pno1 = product.pno1 Where [PurReturnDetail].[STATUS]='F' And  iif((Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Purreturndetail.Pno1 And Stock.batchno = Purreturndetail.Batchno)<>null,(Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Purreturndetail.Pno1 And Stock.batchno = Purreturndetail.Batchno),0) = (0) GROUP BY PurReturnDetail.pno1, PurReturnDetail.batchno"
        TStr21 = "SELECT PackReturnDetail.pno1 As Pno1, PackReturnDetail.batchno As Batchno, First(pack.invdate) AS sdate, First(PackReturnDetail.expdate) AS Expdate, First(product.mrp) AS mrp, First(product.purchaserate) AS purchaserate, First(product.salerate) AS salerate,'0' As netrate,0 as instrate,0 as traderate,0 as discount,'' as scheme,0 as excise FROM (pack INNER JOIN PackReturnDetail ON pack.invno = PackReturnDetail.creditno) INNER JOIN product ON PackReturnDetail.pno1 = product.pno1 Where iif((Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Packreturndetail.Pno1 And Stock.batchno = Packreturndetail.Batchno)<>null,(Select Count(Stock.Pno1) From Stock Where Stock.Pno1 = Packreturndetail.Pno1 And Stock.batchno = Packreturndetail.Batchno),0) = (0) GROUP BY PackReturnDetail.pno1, PackReturnDetail.batchno"

        ' UNION removes only rows identical in all 13 columns. One pair can still appear several
        ' times when its dates or rates differ between sources, e.g. (12, "B1") from a purchase
        ' and from a sale. ORDER BY groups those copies next to each other, which the PNo check
        ' relies on. It does not fix which source's row comes first within a pair.
        STRNG = TStr10 & " UNION " & TStr13 & " UNION " & TStr15 & " UNION " & TStr12 & " UNION " & TStr0 & " UNION " & TStr8 & " UNION " & TStr7 & " UNION " & TStr5 & " UNION " & TStr3 & " UNION " & TStr4 & " UNION " & TStr16 & " UNION " & TStr2 & " UNION " & TStr1 & " UNION " & TStr9 & " UNION " & TStr6 & " UNION " & TStr14 & " UNION " & TStr11 & " UNION " & TStr17 & " UNION " & TStr18 & " UNION " & TStr19 & " UNION " & TStr20 & " UNION " & TStr21 & " Order By Pno1,Batchno"
        ' A static cursor is used so RecordCount returns the real row count before the loop
        ' starts.
        tempRs.Open(STRNG, cn, ADODB.CursorTypeEnum.adOpenStatic)
        i = tempRs.RecordCount
        If i > 0 Then
            While Not tempRs.EOF
                ' Rows with an empty batch number are skipped entirely. They neither insert
                ' anything nor update PNo.
                If tempRs.Fields("Batchno").Value <> "" Then
                    ' Pno1 and Batchno are normalised to strings, with DBNull or empty becoming
                    ' "", before the comparison key is built.
                    If Not IsDBNull(tempRs.Fields("Pno1").Value) = True Then
                        If tempRs.Fields("Pno1").Value <> "" Then
                            vpno = tempRs.Fields("Pno1").Value
                        Else
                            vpno = ""
                        End If
                    Else
                        vpno = ""
                    End If
                    If Not IsDBNull(tempRs.Fields("Batchno").Value) = True Then
                        If tempRs.Fields("Batchno").Value <> "" Then
                            vbatchno = tempRs.Fields("Batchno").Value
                        Else
                            vbatchno = ""
                        End If
                    Else
                        vbatchno = ""
                    End If
                    ' Concatenating the two strings gives the pair key; e.g. Pno1 12 and batch
                    ' "B1" give "12B1". This is compared with the previous row's key.
                    pkpno = vpno & vbatchno
                    ' Only the first row of each run of equal keys is processed. Later copies of
                    ' the same pair fall through, so values from those other sources are never
                    ' used.
                    If pkpno <> PNo Then
                        ' Val turns the product number into a numeric literal; Val("12") is 12,
                        ' and text that does not start with a number gives 0. The batch is trimmed
                        ' on both sides, and embedded single quotes are doubled so the value stays
                        ' inside the SQL string literal. The Stock batch is trimmed the same way,
                        ' so padded batches still match.
                        sqlstr1 = "Select * From Stock Where Pno1 = (" & Val(vpno) & ") And Ltrim(Rtrim(Batchno)) = '" & Replace(LTrim(RTrim(vbatchno)), "'", "''") & "'"
                        ' This lookup re-checks Stock for the exact pair just before inserting. A
                        ' pessimistic lock is used because the same recordset receives the AddNew
                        ' and Update.
                        tempRs1.Open(sqlstr1, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                        i = tempRs1.RecordCount
                        ' The insert happens only when the fresh lookup returns no rows; an
                        ' existing Stock row for the pair is never modified.
                        If i = 0 Then
                            tempRs1.AddNew()
                            ' Pno1 is stored as the Val result, matching the lookup. Batchno,
                            ' however, is copied untrimmed from the source row.
                            tempRs1.Fields("Pno1").Value = Val(vpno)
                            tempRs1.Fields("Batchno").Value = tempRs.Fields("Batchno").Value
                            ' Each optional column is copied only when the source value is not the
                            ' empty string. Otherwise the new Stock row keeps that column's
                            ' default. The union's sdate column goes into Stock.Entdate, not a
                            ' column of the same name.
                            If tempRs.Fields("Expdate").Value <> "" Then tempRs1.Fields("Expdate").Value = tempRs.Fields("Expdate").Value
                            If tempRs.Fields("Mrp").Value <> "" Then tempRs1.Fields("Mrp").Value = tempRs.Fields("Mrp").Value
                            If tempRs.Fields("Purchaserate").Value <> "" Then tempRs1.Fields("Purchaserate").Value = tempRs.Fields("Purchaserate").Value
                            If tempRs.Fields("Salerate").Value <> "" Then tempRs1.Fields("Salerate").Value = tempRs.Fields("Salerate").Value
                            If tempRs.Fields("Netrate").Value <> "" Then tempRs1.Fields("Netrate").Value = tempRs.Fields("Netrate").Value
                            If tempRs.Fields("Sdate").Value <> "" Then tempRs1.Fields("Entdate").Value = tempRs.Fields("Sdate").Value
                            If tempRs.Fields("instrate").Value <> "" Then tempRs1.Fields("instrate").Value = tempRs.Fields("instrate").Value
                            If tempRs.Fields("traderate").Value <> "" Then tempRs1.Fields("traderate").Value = tempRs.Fields("traderate").Value
                            If tempRs.Fields("discount").Value <> "" Then tempRs1.Fields("discount").Value = tempRs.Fields("discount").Value
                            If tempRs.Fields("scheme").Value <> "" Then tempRs1.Fields("scheme").Value = tempRs.Fields("scheme").Value
                            If tempRs.Fields("excise").Value <> "" Then tempRs1.Fields("excise").Value = tempRs.Fields("excise").Value

                            ' Update writes the new row through the local connection, and the
                            ' count of inserted rows goes up by one.
                            tempRs1.Update()
                            UfileName = UfileName + 1
                        End If
                        ' The recordset is closed whenever a lookup was made, whether or not a row
                        ' was added, because an ADO Recordset must be closed before it can be
                        ' opened again for the next pair.
                        If Not tempRs1 Is Nothing Then tempRs1.Close()
                    End If
                    ' PNo takes the current key even when no insert happened, so the following
                    ' copies of the same pair are skipped without another Stock lookup.
                    PNo = vpno & vbatchno
                End If
                tempRs.MoveNext()
            End While
        End If
        ' The union recordset is closed before the connection that owns it.
        If Not tempRs Is Nothing Then tempRs.Close()
        ' Only the local connection is closed; G_Con, used for the purge, is left as it was.
        cn.Close() : cn = Nothing

        ' All locals are reset, including dropping the recordset references after both recordsets
        ' have been closed.
        PNo = Nothing : UfileName = Nothing : pkpno = Nothing : vbatchno = Nothing : vpno = Nothing : i = Nothing : STRNG = Nothing
        TStr21 = Nothing : TStr20 = Nothing : TStr19 = Nothing : TStr18 = Nothing : TStr17 = Nothing : TStr11 = Nothing : TStr14 = Nothing
        TStr6 = Nothing : TStr9 = Nothing : TStr1 = Nothing : TStr2 = Nothing : TStr16 = Nothing : TStr4 = Nothing : TStr3 = Nothing
        TStr5 = Nothing : TStr7 = Nothing : TStr8 = Nothing : TStr0 = Nothing : TStr12 = Nothing : TStr15 = Nothing : TStr13 = Nothing
        TStr10 = Nothing : sqlstr1 = Nothing : tempRs = Nothing : tempRs1 = Nothing
    End Sub


End Module
