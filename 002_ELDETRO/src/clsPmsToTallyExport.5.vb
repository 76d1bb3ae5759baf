' Exports one sale invoice as a comma-separated text file made of an H header line, one T line per
' item row and an F footer line. It reads the company name first, then item rows from sale details
' and from sales-return details credited to the same invoice number, and then the totals from the
' sale table. The OleDb queries use the shared pms.G_OleCon, which is opened here if it is closed.
' The totals query uses the ADO connection pms.G_Con. Query errors reach the caller, and only a
' failed file write returns 0.
Imports System.Data.OleDb
Imports System.IO
Imports System.Text
Imports ADODB

Partial Public Class clsPmsToTallyExport

    ''' <summary>
    ''' Fills a new DataTable from sql. On failure it passes sql and the exception to
    ''' CaptureEWayTaxError, then rethrows so the caller still gets the original exception. No
    ''' return type is declared, so the result is an Object.
    ''' </summary>
    Private Function pmsFillTable(sql As String, con As System.Data.OleDb.OleDbConnection)
        Dim da As New OleDbDataAdapter(sql, con)
        Dim dt As New DataTable
        Try
            da.Fill(dt)
        Catch ex As Exception
            CaptureEWayTaxError(sql, ex)
            Throw
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' sno is the invoice number, and the method returns 1 once the file is written. Exceptions
    ''' raised before the final Try, such as an invoice with no rows, are not caught here.
    ''' </summary>
    Public Function PMS_CreateSaleToCSVFile(ByVal sno As String) As Integer

        Dim dt As New DataTable

        Dim da As OleDbDataAdapter
        Dim i, TAXCODE, UnitPrice
        Dim CashAccount, DiscountAmount, RoundOffAmount, ExtraAmount, PartialAmount
        Dim sql As String = String.Empty
        Dim RepItem As String = String.Empty
        Dim AllReps As String = String.Empty
        Dim bInvoice As New StringBuilder
        Dim pathtobecreated As String = String.Empty
        Dim CSVName As String
        Dim OrgRate As Double
        Dim CashDiscount As Double = 0
        Dim RoundedOff As Double = 0
        Dim GrossAmount As Double = 0
        Dim TLine As String = String.Empty
        Dim PaymentdueDate As String = String.Empty
        Dim ChallanDueDate As String = String.Empty

        Dim RATEBuyerId As String = "0"
        Dim AddlDiscountId As String = "0"

        Dim GSTIN_UINNo As String = String.Empty

        ' The output folder is relative to the application's startup folder and is created only
        ' when it is missing.
        pathtobecreated = Application.StartupPath + "\OPERATION\SALECSV"

        If Not Directory.Exists(pathtobecreated) Then
            Directory.CreateDirectory(pathtobecreated)
        End If
        ' The shared connection is created if it is Nothing and opened with pms.ADOStrcnn if it is
        ' closed. It is left open afterwards.
        If pms.G_OleCon Is Nothing Then pms.G_OleCon = New OleDbConnection
        If pms.G_OleCon.State = ConnectionState.Closed Then
            pms.G_OleCon.ConnectionString = pms.ADOStrcnn
            pms.G_OleCon.Open()
        End If

        sql = "Select [NAME] As NM FROM [COMPANY]"
        da = New OleDbDataAdapter(sql, pms.G_OleCon)
        da.Fill(dt)
        Dim data() As String
        ' An empty COMPANY table makes Rows(0) throw. The lookup "nm" finds the alias NM because
        ' DataTable column lookup falls back to a case-insensitive match.
        Dim Company As String = dt.Rows(0).Item("nm").ToString

        ' A fresh table keeps the company query's columns out of the invoice rows.
        dt.Clear()
        dt.Dispose()
        dt = New DataTable

        ' Both UNION halves list their columns in the same order. Return rows supply orgrate 0,
        ' AddlDiscount '0', Rate2 and a status column, while sale rows supply a blank Reason and
        ' Rate2 '0'. The inner join to stock drops rows whose batch has no stock entry. UNION
        ' removes exact duplicate rows, and a null ProductPos sorts as 0, so those rows come
        ' first.
        sql = "SELECT taxplan.taxname, party.pname as PARTY, party.bstno as GSTIN, party.address1 as [Address], party.city as City, party.statecode as StateCode, sale.invno AS BillNumber, sale.invdate AS BillDate, sale.challanno AS ChallanNumber, sale.challandate AS ChallanDate, sale.duedate AS PaymentDueDate, sale.remarks AS Remarks, party.pcode AS BuyerID, product.pno AS UPC, product.pno1 AS SupplierProductCode, product.pname AS SupplierProductName, product.pack1 AS SupplierProductPack1, product.pack2 AS SupplierProductPack2, product.ProdPack as HSNNo, saledetail.pno1 AS BuyerProductCode, saledetail.mrp AS MRP, saledetail.batchno AS Batch, saledetail.quantity AS Quantity, saledetail.freequantity AS FreeQuantity, saledetail.rate AS Rate, saledetail.orgrate, saledetail.amount AS Amount, saledetail.discountper AS Discount, saledetail.discount AS DiscountAmount, saledetail.scheme AS AddlScheme, saledetail.discountrs AS AddlDiscount, saledetail.scheme AS BaseSchemeQuantity, saledetail.scheme AS BaseSchemeFreeQuantity, ' ' AS Reason, '0' AS Rate2, taxplan.TaxOnRate AS Taxonrate, taxplan.reimbursable AS Reimbursable, taxplan.taxsur AS Taxsur, taxplan.percent AS TaxplanPercent, stock.expdate AS Expiry, PCOM.pname AS CompanyName,sale.gross as NetInvoiceAmount, IIf(saledetail.ProductPos Is Null, 0, saledetail.ProductPos) AS ProductPosSort FROM (((((saledetail INNER JOIN sale ON saledetail.invno = sale.invno) INNER JOIN party ON sale.pcode = party.pcode) INNER JOIN product ON saledetail.pno1 = product.pno1) INNER JOIN taxplan ON saledetail.taxper = taxplan.taxname) INNER JOIN stock ON (saledetail.batchno = stock.batchno) AND (saledetail.pno1 = stock.pno1)) LEFT JOIN party AS PCOM ON product.company = PCOM.pcode WHERE (((sale.invno)=?)) UNION SELECT taxplan.taxname, party.pname as PARTY, party.bstno as GSTIN, party.address1 as [Address], party.city as City, party.statecode as StateCode, sale.invno AS BillNumber, sale.invdate AS BillDate, sale.challanno AS ChallanNumber, sale.challandate AS ChallanDate, sale.duedate AS PaymentDueDate, sale.remarks AS Remarks, party.pcode AS BuyerID, product.pno AS UPC, product.pno1 AS SupplierProductCode, product.pname AS SupplierProductName, product.pack1 AS SupplierProductPack1, product.pack2 AS SupplierProductPack2, product.ProdPack as HSNNo, salesreturndetail.pno1 AS BuyerProductCode, salesreturndetail.mrp AS MRP, salesreturndetail.batchno AS Batch, salesreturndetail.quantity AS Quantity, salesreturndetail.quantityfree AS FreeQuantity, salesreturndetail.rate1 AS Rate,0 as orgrate, salesreturndetail.amount AS Amount, salesreturndetail.discountper AS Discount, salesreturndetail.discount AS DiscountAmount, salesreturndetail.scheme AS AddlScheme, '0' AS AddlDiscount, salesreturndetail.scheme AS BaseSchemeQuantity, salesreturndetail.scheme AS BaseSchemeFreeQuantity, salesreturndetail.status AS Reasion, salesreturndetail.rate2 AS Rate2, taxplan.TaxOnRate AS Taxonrate, taxplan.reimbursable AS Reimbursable, taxplan.taxsur AS Taxsur, taxplan.percent AS TaxplanPercent, salesreturndetail.expdate AS Expiry, PCOM.pname as CompanyName,sale.gross as NetInvoiceAmount, IIf(salesreturndetail.ProductPos Is Null, 0, salesreturndetail.ProductPos) AS ProductPosSort FROM (((((salesreturndetail INNER JOIN sale ON salesreturndetail.creditno = sale.invno) INNER JOIN party ON sale.pcode = party.pcode) INNER JOIN product ON salesreturndetail.pno1 = product.pno1) INNER JOIN taxplan ON salesreturndetail.taxtype = taxplan.taxname) INNER JOIN stock ON (salesreturndetail.batchno = stock.batchno) AND (salesreturndetail.pno1 = stock.pno1)) LEFT JOIN party AS PCOM ON product.company = PCOM.pcode WHERE (((sale.invno)=?)) ORDER BY ProductPosSort"

        da = New OleDbDataAdapter(sql, pms.G_OleCon)
        ' OleDb binds ? markers by position and ignores the names, so the same value is added once
        ' for each marker, in order. A Nothing sno becomes an empty string.
        da.SelectCommand.Parameters.AddWithValue("@sno1", If(sno, String.Empty))
        da.SelectCommand.Parameters.AddWithValue("@sno2", If(sno, String.Empty))
        da.Fill(dt)

        ' The header comes from the first row. The run of empty fields pads the line to the fixed
        ' column count.
        bInvoice.Append("H," & LTrim(RTrim(dt.Rows(0).Item("BillNumber"))) & "," & dt.Rows(0).Item("BillDate") & "," & dt.Rows(0).Item("ChallanNumber") & "," & dt.Rows(0).Item("ChallanDate") & "," & dt.Rows(0).Item("BuyerID") & "," & LTrim(RTrim(dt.Rows(0).Item("GSTIN"))) & "," & LTrim(RTrim(dt.Rows(0).Item("Address"))) & "," & LTrim(RTrim(dt.Rows(0).Item("City"))) & "," & dt.Rows(0).Item("StateCode") & ",,,,,,,,,,,,,,,,,,,,,,,,,,,,,,")

        Dim dtLastLine As String

        For Each dr As DataRow In dt.Rows
            ' i holds the surcharge percent. It is TaxplanPercent only when Taxsur is 1 and the
            ' percent is not null, and 0 otherwise. For example, Taxsur 1 with percent 5 gives 5.
            If dr("Taxsur") = 1 Then
                If Not IsDBNull(dr("TaxplanPercent")) Then
                    i = dr("TaxplanPercent")
                Else
                    i = 0
                End If
            Else
                i = 0
            End If

            ' When the plan is not reimbursable and Taxonrate is 2 or 3, ",MRP" is appended, which
            ' adds one field to the line. For example, percent 12, reimbursable 0 and Taxonrate 3
            ' give "12,MRP".
            If dr("reimbursable") = 0 Then
                If dr("Taxonrate") = 3 Or dr("Taxonrate") = 2 Then
                    TAXCODE = CStr(dr("TaxplanPercent")) & ",MRP"
                Else
                    TAXCODE = CStr(dr("TaxplanPercent"))
                End If
            Else
                TAXCODE = CStr(dr("TaxplanPercent"))
            End If

            ' Only Taxonrate 3 gives True, and the value is written as the text True or False.
            If dr("Taxonrate") = 3 Then
                UnitPrice = True
            ElseIf dr("Taxonrate") = 1 Then
                UnitPrice = False
            Else
                UnitPrice = False
            End If

            ' These account fields are written as zeros on every line.
            CashAccount = 0
            DiscountAmount = 0
            RoundOffAmount = 0
            ExtraAmount = 0
            PartialAmount = 0

            Dim stexpiry As String = ""

            ' A null expiry leaves the field empty, and any other expiry is written as ddMMyyyy.
            If Not IsDBNull(dr("Expiry")) Then
                stexpiry = Format(dr("Expiry"), "ddMMyyyy")
            End If

            ' Pack sizes are joined with x, so 10 and 1 give "10x1". Rate2 times Quantity gets two
            ' decimals, so 2.5 and 4 give "10.00". The scheme text is split into characters 1–2 as
            ' the base quantity and characters 3–4 as the free quantity. The trailing comma lets
            ' the due date follow directly.
            TLine = "T," & dr("Reason") & "," & dr("BuyerProductCode") & "," & dr("UPC") & "," & dr("SupplierProductCode") & "," & dr("SupplierProductName") & "," & dr("SupplierProductPack1") & "x" & dr("SupplierProductPack2") & "," & dr("HSNNo") & "," & dr("MRP") & "," & dr("Batch") & "," & stexpiry & "," & dr("Quantity") & "," & dr("FreeQuantity") & "," & OrgRate & "," & dr("Amount") & "," & dr("Discount") & "," & dr("DiscountAmount") & "," & dr("AddlScheme") & "," & 0 & "," & dr("AddlDiscount") & "," & 0 & "," & Format(dr("Rate2") * dr("Quantity"), "########0.00") & "," & UnitPrice & "," & TAXCODE & "," & i & "," & CashAccount & "," & DiscountAmount & "," & RoundOffAmount & "," & ExtraAmount & "," & PartialAmount & "," & Mid(dr("BaseSchemeQuantity"), 1, 2) & "," & Mid(dr("BaseSchemeFreeQuantity"), 3, 2) & ","

            ' The due date is written as yyyy-MM-dd, or left empty when null.
            If Not IsDBNull(dr("PaymentDueDate")) Then
                PaymentdueDate = Format(dr("PaymentDueDate"), "yyyy-MM-dd")
            Else
                PaymentdueDate = ""
            End If
            ' The line ends with the remarks, the product's company name, the net invoice amount,
            ' a literal 0, the exporting company's name and the tax plan name.
            ChallanDueDate = "," & dr("Remarks") & "," & dr("CompanyName") & "," & dr("NetInvoiceAmount") & ",0," & Company & "," & dr("taxname")
            ' Each line is written with a CRLF in front of it, so the file does not end with a
            ' newline.
            bInvoice.Append(vbCrLf & TLine & PaymentdueDate & ChallanDueDate)
        Next

        dtLastLine = String.Empty
        ' Embedded quotes in sno are doubled so the string literal stays intact.
        dtLastLine = "select invno as InvNo, total as Total, prodwisetax as prodwisetax, prodwisediscount as prodwisediscount, cashdiscount as cashdiscount, roundedoff as roundedoff, gross as Gross from sale where invno='" & Replace(sno, "'", "''") & "'"

        Dim rst As Object = New Recordset
        Dim TotalAmount, prodwisetax, prodwisediscount, CashDiscAmount, RoundOffTotal
        ' A static cursor makes RecordCount available. With no matching sale row the F line is
        ' left out.
        rst.Open(dtLastLine, pms.G_Con, CursorTypeEnum.adOpenStatic)
        If rst.RecordCount > 0 Then
            ' Each null total is written as 0.
            If Not IsDBNull(rst.Fields("Total").Value) Then
                TotalAmount = rst.Fields("Total").Value
            Else
                TotalAmount = 0
            End If

            If Not IsDBNull(rst.Fields("prodwisetax").Value) Then
                prodwisetax = rst.Fields("prodwisetax").Value
            Else
                prodwisetax = 0
            End If

            If Not IsDBNull(rst.Fields("prodwisediscount").Value) Then
                prodwisediscount = rst.Fields("prodwisediscount").Value
            Else
                prodwisediscount = 0
            End If

            If Not IsDBNull(rst.Fields("cashdiscount").Value) Then
                CashDiscAmount = rst.Fields("cashdiscount").Value
            Else
                CashDiscAmount = 0
            End If

            If Not IsDBNull(rst.Fields("roundedoff").Value) Then
                RoundOffTotal = rst.Fields("roundedoff").Value
            Else
                RoundOffTotal = 0
            End If

            If Not IsDBNull(rst.Fields("Gross").Value) Then
                GrossAmount = rst.Fields("Gross").Value
            Else
                GrossAmount = 0
            End If
            ' The header line was appended earlier, so this test passes. The footer lists the
            ' total, product-wise tax, product-wise discount, cash discount, round-off and gross
            ' amount.
            If bInvoice.ToString <> "" Then
                bInvoice.Append(vbCrLf & "F," & LTrim(RTrim(TotalAmount)) & "," & LTrim(RTrim(prodwisetax)) & "," & LTrim(RTrim(prodwisediscount)) & "," & CashDiscAmount & "," & RoundOffTotal & "," & GrossAmount)
            End If
        End If
        rst.Close()

        Try
            ' The file name is S_, then sno, then _, then today's date as ddMMyy, then the company
            ' name with its spaces removed, then .csv. False overwrites an existing file with the
            ' same name.
            CSVName = "S_" & sno & "_" & Format(Today, "ddMMyy") & Company.Replace(" ", "") + ".csv"
            My.Computer.FileSystem.WriteAllText(pathtobecreated & "\" & CSVName, bInvoice.ToString, False)
            Return 1
        Catch ex As Exception
            ' Only a failure while building the name or writing the file returns 0.
            Return 0
        End Try
    End Function

End Class
