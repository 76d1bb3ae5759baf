' Exports stock documents from the PMS database as CSV files in folders under the application's
' startup path: one for a purchase order and one for a godown (warehouse) stock transfer. Both
' functions share the same steps. They open the shared G_OleCon connection if it is closed, read
' the company name, query the document's rows and build the text in a StringBuilder. They then
' overwrite a file whose name includes the company name. Each function returns 1 if the write
' succeeds and 0 if it fails; errors before the write are not caught.
Imports System.Data.OleDb
Imports System.Text
Imports Newtonsoft.Json
Imports System.IO

Partial Public Class clsPmsToTallyExport

    Public Function PMS_CreatePurchaseOrderToCSVFile(sno As Integer) As Integer

        Dim dt As New DataTable
        Dim da As OleDbDataAdapter
        Dim strsql As String = String.Empty
        Dim sb As New StringBuilder
        Dim strdir As String = String.Empty
        Dim strfilename As String
        Dim strcompname As String = String.Empty

        ' Output goes to a fixed subfolder, which is created on first use so that the write at the
        ' end cannot fail for a missing directory.
        strdir = Application.StartupPath + "\OPERATION\PURCHASEORDERCSV"
        If Directory.Exists(strdir) = False Then
            Directory.CreateDirectory(strdir)
        End If
        ' G_OleCon is shared and left open after each call; it is opened here only when closed, so
        ' an open connection is reused as is.
        If G_OleCon Is Nothing Then
            G_OleCon = New OleDbConnection
        End If

        If G_OleCon.State = ConnectionState.Closed Then
            G_OleCon.ConnectionString = pms.ADOStrcnn
            G_OleCon.Open()
        End If
        strsql = "Select [NAME] As NM FROM [COMPANY]"

        da = New OleDbDataAdapter(strsql, G_OleCon)
        da.Fill(dt)
        ' Uses the first COMPANY row, so the table must hold at least one row. The name fills the
        ' last CSV column and is part of the file name.
        strcompname = dt.Rows(0).Item("nm").ToString
        dt.Clear()
        dt.Dispose()


        dt = New DataTable
        ' Returns one row per order line, joined to its order, supplier and product. The inner
        ' joins drop lines whose supplier or product is missing.
        strsql = "SELECT companyorder.sno AS OrderNumber, companyorder.date AS OrderDate, party.pcode AS SupplierID, companyorder.narration AS Remarks, product.pno AS UPC, product.pname AS BuyerProductName, product.pack1 AS BuyerProductPack1, product.pack2 AS BuyerProductPack2, companyorderdetail.pno1 AS SupplierProductCode, companyorderdetail.pno1 AS BuyerProductCode, companyorderdetail.quantity AS Quantity, companyorderdetail.free AS FreeQuantity FROM ((companyorderdetail INNER JOIN companyorder ON companyorderdetail.sno =  companyorder.sno) INNER JOIN party ON companyorder.Pcode = party.Pcode) INNER JOIN product ON companyorderdetail.pno1 = product.pno1 WHERE companyorder.sno = " & sno & ""

        da = New OleDbDataAdapter(strsql, G_OleCon)
        da.Fill(dt)

        Dim i As Integer = 0
        For Each dr As DataRow In dt.Rows

            'instert items
            sb.Append(vbCrLf & dr("OrderNumber").ToString & "," & Format(dr("OrderDate"), "ddMMyyyy") & ",")
            sb.Append(dr("SupplierID") & ",")
            sb.Append(dr("SupplierProductCode") & ",")
            sb.Append(dr("UPC") & ",")
            sb.Append(dr("BuyerProductCode").ToString & ",")
            sb.Append(dr("BuyerProductName") & ",")
            ' Pack1 and pack2 are written as one field joined by "x", for example 10 and 1 become
            ' "10x1".
            sb.Append(dr("BuyerProductPack1") & "x")
            sb.Append(dr("BuyerProductPack2") & ",")
            sb.Append(dr("Quantity") & ",")
            sb.Append(Val(dr("FreeQuantity")) & ",")
            sb.Append(dr("Remarks").ToString & ",")
            ' Writes a fixed 0 column before the company name.
            sb.Append("0" & ",")
            sb.Append(strcompname)

        Next
        Try
            ' For example, order 15 for company "Ab Cd" gives "PO_15__" plus today's date as
            ' ddMMyy plus "AbCd.csv". A second export on the same day overwrites the same file.
            strfilename = "PO_" & sno.ToString & "__" & Format(Today, "ddMMyy") & strcompname.Replace(" ", "") & ".csv"
            My.Computer.FileSystem.WriteAllText(strdir & "\" & strfilename, sb.ToString, False)
            Return 1
        Catch ex As Exception
            Return 0
        End Try

    End Function
    Public Function PMS_CreateGodownTransferToCSVFile(GodownTransferNo As Integer) As Integer
        Dim dt As New DataTable
        Dim da As OleDbDataAdapter
        Dim strsql As String = String.Empty
        Dim sb As New StringBuilder
        Dim strdir As String = String.Empty
        Dim strfilename As String
        Dim strcompname As String = String.Empty
        ' Running totals for the footer: purchase amount, tax (duty), freight and their sum
        ' (gross).
        Dim totalamount, grossamount As Double, duty As Double = 0, farechargeperqty As Double = 0
        Dim expdate As String = String.Empty
        strdir = Application.StartupPath + "\OPERATION\GODOWNCSV"
        If Directory.Exists(strdir) = False Then
            Directory.CreateDirectory(strdir)
        End If
        If G_OleCon Is Nothing Then
            G_OleCon = New OleDbConnection
        End If

        If G_OleCon.State = ConnectionState.Closed Then
            G_OleCon.ConnectionString = pms.ADOStrcnn
            G_OleCon.Open()
        End If
        strsql = "SELECT [NAME] AS NM FROM [COMPANY]"
        da = New OleDbDataAdapter(strsql, G_OleCon)
        da.Fill(dt)
        strcompname = dt.Rows(0).Item("nm").ToString
        dt.Clear()
        dt.Dispose()

        dt = New DataTable
        ' The left joins keep each transfer line even when no product or stock batch matches; the
        ' missing fields then come back as DBNull.
        strsql = "Select  StockTransfer.TransferNo, StockTransfer.Sdate, StockTransfer.FromGno, StockTransfer.ToGno, StockTransfer.Quantity, StockTransfer.Remarks, StockTransfer.FareChargePerQty, StockTransfer.TotalFarechargeperqtyamt, product.groupname, product.PURCHASETAX, product.ProdPack,product.pno1,product.pname,product.pno,stock.scheme,stock.batchno,stock.salerate,stock.purchaserate,stock.traderate,stock.expdate,stock.mrp
   FROM(StockTransfer LEFT JOIN product On StockTransfer.Pno1 = product.pno1) LEFT JOIN stock On (StockTransfer.BatchNo = stock.batchno) And (StockTransfer.Pno1 = stock.pno1) WHERE  StockTransfer.TransferNo=" & GodownTransferNo.ToString
        da = New OleDbDataAdapter(strsql, G_OleCon)
        da.Fill(dt)

        'instert header fields
        Dim i As Integer = 0
        For Each dr As DataRow In dt.Rows
            ' The first row also writes the three field-layout lines, a blank line and the single
            ' H record. The H record takes its values from that first row.
            If i = 0 Then
                sb.Append("H Fields,TRANSFER NO,TRANSFERDATE,REMARKS,FROM GODOWN")
                sb.Append(vbCrLf & "T Fields,pno1,product name,pno,batchno,quantity,purchaserate,traderate,mrp,salerate,amount,purchasetax,taxamount,farechargeperqty,totalfarechargeperqtyamt,groupname,prodpack,scheme,expdate")
                sb.Append(vbCrLf & "F Fields,TOTAL ITEMS,TOTAL AMOUNT,TOTAL TAX,TOTAL FREIGHT,GROSS")
                sb.Append(vbCrLf)
                sb.Append(vbCrLf & "H, " & dr("TransferNo").ToString & ", " & Format(dr("Sdate"), "ddMMyyyy") & ", " & dr("Remarks").ToString & ", " & dr("FromGno").ToString)

            End If
            i += 1
            'instert items
            If Not IsDBNull(dr("expdate")) Then
                ' A missing expiry date is written as an empty field.
                expdate = dr("expdate")
            Else
                expdate = ""
            End If
            Dim amount As Double = 0
            ' Line amount is quantity times purchase rate, for example 4 × 50 = 200. The same
            ' product is added to the running total.
            amount = dr("Quantity") * dr("purchaserate")
            totalamount += dr("Quantity") * dr("purchaserate")
            Dim purchaserate As Double = Val(dr("purchaserate").ToString)
            Dim mrp As Double = Val(dr("mrp").ToString)
            Dim qty As Double = Val(dr("quantity").ToString)
            Dim cess As Double = 0
            Dim tax As Single = 0
            Dim PurchaseTaxPer As String = dr("PURCHASETAX").ToString
            Dim CommAmt As Double = 0
            Dim CommOnType As Integer = 0
            Dim SPTaxPer As Double = 0
            Dim CommLess As Double = 0
            Dim CommOnRate As Double = 0
            Dim AddLess As Double = 0
            Dim advexflag As Double = 0
            Dim Taxstr As String = ""
            Dim purchasetaxamount As Double = 0
            ' The tax arguments besides rate, MRP, quantity and the product's purchase tax are
            ' passed as zero or empty. The returned value becomes the line's tax amount and is
            ' added to duty.
            purchasetaxamount = TaxCal_NET(purchaserate, mrp, qty, cess, tax, PurchaseTaxPer, CommAmt, CommOnType, SPTaxPer, CommLess, CommOnRate, AddLess, advexflag, Taxstr, False)
            duty += purchasetaxamount
            ' Freight accumulates as quantity times the per-quantity fare charge for each line.
            farechargeperqty += dr("Quantity") * dr("FareChargePerQty")
            sb.Append(vbCrLf & "T, " & dr("pno1").ToString & ", " & dr("pname").ToString & ", " & dr("pno").ToString & ", " & dr("batchno").ToString & ", " & dr("Quantity").ToString & ", " & dr("purchaserate") & ", " & Val(dr("traderate").ToString).ToString & ", " & Val(dr("mrp").ToString).ToString & ", " & dr("salerate").ToString & ", " & amount.ToString & ", " & dr("PURCHASETAX").ToString & ", " & purchasetaxamount.ToString & ", " & Val(dr("FareChargePerQty").ToString) & ", " & Val(dr("TotalFarechargeperqtyamt").ToString) & ", " & dr("groupname").ToString & ", " & dr("ProdPack").ToString & ", " & dr("scheme").ToString & ", " & expdate)

        Next
        ' The footer is written only when rows were found, so a transfer with no rows produces an
        ' empty file.
        If i > 0 Then
            ' For example, a total amount of 200, tax of 10 and freight of 5 give a gross of 215.
            ' The F record also gives the line count.
            grossamount = totalamount + duty + farechargeperqty
            sb.Append(vbCrLf & "F, " & i.ToString & ", " & totalamount.ToString & ", " & duty.ToString & ", " & farechargeperqty.ToString & ", " & grossamount.ToString)

        End If
        Try
            ' The file name has no date, so exporting the same transfer again overwrites the
            ' earlier file.
            strfilename = "GT_" + strcompname.Replace(" ", "") + "_" + GodownTransferNo.ToString + ".csv"
            My.Computer.FileSystem.WriteAllText(strdir & "\" & strfilename, sb.ToString, False)
            Return 1
        Catch ex As Exception
            Return 0
        End Try

    End Function

End Class
