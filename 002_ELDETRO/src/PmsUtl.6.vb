' Works out the stock balance of one product in one godown as of a given date. It builds one SQL
' branch per stock-moving table and joins the branches with UNION into a single query. Each branch
' returns one row tagged 'A' (quantity added) or 'B' (quantity removed). The rows are read through
' an ADODB connection opened from pms.ADOStrcnn, and 'A' sums are added while 'B' sums are
' subtracted. The function needs no earlier calls beyond a usable connection string.
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Drawing.Printing
Imports System.Security.Cryptography
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports ADODB
Imports PMSWNET.PmsGlobal
Imports ADOX
Imports System.Data.SqlClient
Imports CrystalDecisions.Windows.Forms
Imports Microsoft.Office.Interop
Imports PmsCommonNet4v2.PmsUtlMain

Partial Module PmsUtl

    ''' <summary>
    ''' Returns the net quantity as a boxed Double. The result starts as the string "0" and stays
    ''' that way if execution never reaches the final assignment. All three parameters are passed as
    ''' Object and converted inside the function.
    ''' </summary>
    Public Function Sk_ProdGodownQty1(ByRef P_Pno As Object, ByRef P_Godown As Object, ByRef P_Date As Object) As Object
        ' With Resume Next, no error reaches the caller. A bad date, a failed connection or a
        ' failed query just lets execution carry on with the next statement, so the value returned
        ' is whatever was reached.
        On Error Resume Next

        Dim strSql, SqlOpening, SqlPurchase, SqlChallan, SqlSale, SqlPurRet, SqlSaleRet, SqlTin, SqlTinRet, SqlTout, SqlToutRet, SqlRep, SqlRepIn, SqlSurplus, SqlShortage, SqlBreak, SqlHold, SqlRelease, SqlCredit, SqlDebit, SqlPack, SqlPackRet, SqlSample As String
        Sk_ProdGodownQty1 = "0"
        ' The round trip through Format drops any time of day, so a value of 10:30 on a date
        ' becomes midnight of that date. That value is then spliced into every query as a #...#
        ' date literal compared with <=.
        Dim MyDate As Date = CDate(Format(CDate(P_Date), "MM/dd/yyyy"))
        ' Single quotes are doubled so the product number can sit inside a quoted SQL literal. The
        ' & "" turns Nothing into an empty string.
        Dim xPno As String = Replace(P_Pno & "", "'", "''")
        ' Trimming both ends mirrors the ltrim(rtrim(...)) applied to every Godownname column
        ' below, so padded names on either side still match.
        Dim xGodown As String = Replace(LTrim(RTrim(P_Godown)), "'", "''")

        ' Opening stock has no date filter, so it is counted whatever P_Date is. Because it uses
        ' LEFT JOINs, opening rows still count when no product or party row matches.
        SqlOpening = "SELECT 'A' As Type,Sum(prodstockopening.quantity + prodstockopening.quantityfree) As Qty FROM prodstockopening LEFT JOIN (product LEFT JOIN Party On Product.Company = Party.Pcode) ON prodstockopening.pno1 = product.pno1 Where Val(prodstockopening.Pno1) = '" & xPno & "' And ltrim(rtrim(prodstockopening.Godownname)) = '" & xGodown & "'"
        ' A sale line counts only when its packno is Null or has a Val of 0. A line with packno
        ' '3' contributes 0. Pack lines are summed by their own branch below.
        SqlSale = "SELECT 'B' As Type,Sum(IIf(Val(IIf(saledetail.packno Is Null,'0',saledetail.packno))=0,saledetail.quantity + saledetail.freequantity + saledetail.repQty,0)) As Qty FROM Sale INNER JOIN saledetail ON sale.invno = saledetail.invno Where Sale.Invdate <= #" & MyDate & "# And Val(Saledetail.Pno1) = '" & xPno & "' And ltrim(rtrim(Saledetail.Godownname)) = '" & xGodown & "'"
        ' Pack, sample and transfer-out lines all subtract quantity plus free quantity plus
        ' repqty, dated by their header's Invdate.
        SqlPack = "SELECT 'B' As Type,Sum(Packdetail.quantity + Packdetail.freequantity + Packdetail.repqty) As Qty FROM Pack INNER JOIN Packdetail ON Pack.invno = Packdetail.invno " & _
            "Where Pack.Invdate <= #" & MyDate & "# And Val(Packdetail.Pno1) = '" & xPno & "' And ltrim(rtrim(Packdetail.Godownname)) = '" & xGodown & "'"
        SqlSample = "SELECT 'B' As Type,Sum(Sampledetail.quantity + Sampledetail.freequantity + Sampledetail.repqty) As Qty FROM Sample INNER JOIN Sampledetail ON Sample.invno = Sampledetail.invno " & _
           "Where Sample.Invdate <= #" & MyDate & "# And Val(Sampledetail.Pno1) = '" & xPno & "' And ltrim(rtrim(Sampledetail.Godownname)) = '" & xGodown & "'"

        SqlTout = "SELECT 'B' As Type,Sum(Transferoutdetail.quantity + Transferoutdetail.freequantity + Transferoutdetail.repqty) As Qty FROM Transferout INNER JOIN Transferoutdetail ON Transferout.invno = Transferoutdetail.invno " & _
            "Where Transferout.Invdate <= #" & MyDate & "# And Val(Transferoutdetail.Pno1) = '" & xPno & "' And ltrim(rtrim(Transferoutdetail.Godownname)) = '" & xGodown & "'"

        ' Shortage, breakage, hold and release lines subtract only quantity plus free quantity.
        ' Release is tagged 'B' like the others.
        SqlShortage = "SELECT 'B' As Type,Sum(Shortagedetail.quantity + Shortagedetail.freequantity) As Qty FROM Shortage INNER JOIN Shortagedetail ON Shortage.invno = Shortagedetail.invno " & _
            "Where Shortage.Invdate <= #" & MyDate & "# And Val(Shortagedetail.Pno1) = '" & xPno & "' And ltrim(rtrim(Shortagedetail.Godownname)) = '" & xGodown & "'"
        SqlBreak = "SELECT 'B' As Type,Sum(Breakagedetail.quantity + Breakagedetail.freequantity) As Qty FROM Breakage INNER JOIN Breakagedetail ON Breakage.invno = Breakagedetail.invno " & _
           "Where Breakage.Invdate <= #" & MyDate & "# And Val(Breakagedetail.Pno1) = '" & xPno & "' And ltrim(rtrim(Breakagedetail.Godownname)) = '" & xGodown & "'"
        SqlHold = "SELECT 'B' As Type,Sum(Holddetail.quantity + Holddetail.freequantity) As Qty FROM Hold INNER JOIN Holddetail ON Hold.invno = Holddetail.invno " & _
          "Where Hold.Invdate <= #" & MyDate & "# And Val(Holddetail.Pno1) = '" & xPno & "' And ltrim(rtrim(Holddetail.Godownname)) = '" & xGodown & "'"
        SqlRelease = "SELECT 'B' As Type,Sum(Releasedetail.quantity + Releasedetail.freequantity) As Qty FROM Release INNER JOIN Releasedetail ON Release.invno = Releasedetail.invno " & _
        "Where Release.Invdate <= #" & MyDate & "# And Val(Releasedetail.Pno1) = '" & xPno & "' And ltrim(rtrim(Releasedetail.Godownname)) = '" & xGodown & "'"

        ' This branch and the branches below that use INNER JOINs to Party and product count a
        ' detail line only when its product exists and that product's Company matches a
        ' Party.Pcode.
        SqlRep = "SELECT 'B' As Type,Sum(Replaceoutdetail.quantity + Replaceoutdetail.freequantity) As Qty FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Replaceoutdetail ON product.pno1 = Replaceoutdetail.pno1) INNER JOIN Replaceout ON Replaceoutdetail.invno = Replaceout.invno " & _
            "Where Replaceout.Invdate <= #" & MyDate & "# And Val(Replaceoutdetail.Pno1) = '" & xPno & "' And ltrim(rtrim(Replaceoutdetail.Godownname)) = '" & xGodown & "'"

        ' Despite the variable name, this branch reads the Debit and Debitdetail tables and
        ' subtracts. Only lines with Status 'F' are counted.
        SqlCredit = "SELECT 'B' As Type,Sum(Debitdetail.quantity + Debitdetail.quantityfree) As Qty FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Debitdetail ON product.pno1 = Debitdetail.pno1) INNER JOIN Debit ON Debitdetail.creditno = Debit.creditno " & _
           "Where Debitdetail.Status = 'F' And Debit.Creditdate <= #" & MyDate & "# And Val(Debitdetail.Pno1) = '" & xPno & "' And ltrim(rtrim(Debitdetail.Godownname)) = '" & xGodown & "'"


        ' Surplus lines add quantity plus free quantity.
        SqlSurplus = "SELECT 'A' As Type,Sum(Surplusdetail.quantity + Surplusdetail.freequantity) As Qty FROM Surplus INNER JOIN Surplusdetail ON Surplus.invno = Surplusdetail.invno " & _
            "Where Surplus.Invdate <= #" & MyDate & "# And Val(Surplusdetail.Pno1) = '" & xPno & "' And ltrim(rtrim(Surplusdetail.Godownname)) = '" & xGodown & "'"

        ' Purchase lines use the same packno rule as sales, so only unpacked lines add billed,
        ' free and replacement quantities. They are dated by Purchase.Sdate rather than an
        ' Invdate.
        SqlPurchase = "SELECT 'A' As Type,Sum(IIf(Val(IIf(Purchasedetail.PackNo Is Null,'0',Purchasedetail.PackNo))=0,Purchasedetail.Qtybilled + Purchasedetail.qtyfree + Purchasedetail.qtyrepl,0)) As Qty FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Purchasedetail ON product.pno1 = Purchasedetail.pno1) INNER JOIN Purchase ON Purchasedetail.Sno = Purchase.Sno " & _
            "Where Purchase.Sdate <= #" & MyDate & "# And Val(Purchasedetail.Pno1) = '" & xPno & "' And ltrim(rtrim(Purchasedetail.Godownname)) = '" & xGodown & "'"

        SqlChallan = "SELECT 'A' As Type,Sum(Challandetail.Qtybilled + Challandetail.qtyfree + Challandetail.qtyrepl) As Qty FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Challandetail ON product.pno1 = Challandetail.pno1) INNER JOIN Challan ON Challandetail.Sno = Challan.Sno " & _
           "Where Challan.Sdate <= #" & MyDate & "# And Val(Challandetail.Pno1) = '" & xPno & "' And ltrim(rtrim(Challandetail.Godownname)) = '" & xGodown & "'"

        ' Despite the variable name, this branch reads the credit and creditdetail tables and
        ' adds. Only lines with Status 'F' are counted.
        SqlDebit = "SELECT 'A' As Type,Sum(creditdetail.quantity + creditdetail.quantityfree + creditdetail.qtyrepl) As Qty FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN creditdetail ON product.pno1 = creditdetail.pno1) INNER JOIN credit ON creditdetail.creditno = credit.creditno " & _
          "Where Creditdetail.Status = 'F' And Credit.Creditdate <= #" & MyDate & "# And Val(Creditdetail.Pno1) = '" & xPno & "' And ltrim(rtrim(Creditdetail.Godownname)) = '" & xGodown & "'"

        SqlTin = "SELECT 'A' As Type,Sum(Transferindetail.Qtybilled + Transferindetail.qtyfree + Transferindetail.qtyrepl) As Qty FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Transferindetail ON product.pno1 = Transferindetail.pno1) INNER JOIN Transferin ON Transferindetail.Sno = Transferin.Sno " & _
           "Where Transferin.Sdate <= #" & MyDate & "# And Val(Transferindetail.Pno1) = '" & xPno & "' And ltrim(rtrim(Transferindetail.Godownname)) = '" & xGodown & "'"

        SqlRepIn = "SELECT 'A' As Type,Sum(Replaceindetail.quantity + Replaceindetail.quantityfree) As Qty FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Replaceindetail ON product.pno1 = Replaceindetail.pno1) INNER JOIN Replacein ON Replaceindetail.creditno = Replacein.creditno " & _
          "Where Replaceindetail.Status = 'F' And Replacein.Creditdate <= #" & MyDate & "# And Val(Replaceindetail.Pno1) = '" & xPno & "' And ltrim(rtrim(Replaceindetail.Godownname)) = '" & xGodown & "'"

        ' Sales returns are tied to the Sale header through Creditno = invno. They are therefore
        ' dated by the original sale's Invdate and add back only Status 'F' lines.
        SqlSaleRet = "SELECT 'A' As Type,Sum(Salesreturndetail.quantity + Salesreturndetail.quantityfree) As Qty FROM Sale INNER JOIN Salesreturndetail ON sale.invno = Salesreturndetail.Creditno " & _
            "Where Salesreturndetail.Status = 'F' And Sale.Invdate <= #" & MyDate & "# And Val(Salesreturndetail.Pno1) = '" & xPno & "' And ltrim(rtrim(Salesreturndetail.Godownname)) = '" & xGodown & "'"

        ' Pack returns and transfer-out returns add back quantities with no status filter. Each is
        ' dated by its original header's Invdate.
        SqlPackRet = "SELECT 'A' As Type,Sum(Packreturndetail.quantity + Packreturndetail.quantityfree) As Qty FROM Pack INNER JOIN Packreturndetail ON Pack.invno = Packreturndetail.Creditno " & _
            "Where Pack.Invdate <= #" & MyDate & "# And Val(Packreturndetail.Pno1) = '" & xPno & "' And ltrim(rtrim(Packreturndetail.Godownname)) = '" & xGodown & "'"

        SqlToutRet = "SELECT 'A' As Type,Sum(toutreturndetail.quantity + toutreturndetail.quantityfree) As Qty FROM Transferout INNER JOIN toutreturndetail ON Transferout.invno = toutreturndetail.Creditno " & _
          "Where Transferout.Invdate <= #" & MyDate & "# And Val(toutreturndetail.Pno1) = '" & xPno & "' And ltrim(rtrim(toutreturndetail.Godownname)) = '" & xGodown & "'"

        ' Purchase returns subtract, dated by the original purchase's Sdate, with no status
        ' filter.
        SqlPurRet = "SELECT 'B' As Type,Sum(PurReturnDetail.Quantity + PurReturnDetail.Quantityfree ) As Qty FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN PurReturnDetail ON product.pno1 = PurReturnDetail.pno1) INNER JOIN Purchase ON PurReturnDetail.Creditno = Purchase.Sno " & _
            "Where Purchase.Sdate <= #" & MyDate & "# And Val(PurReturnDetail.Pno1) = '" & xPno & "' And ltrim(rtrim(PurReturnDetail.Godownname)) = '" & xGodown & "'"

        ' Transfer-in returns subtract, dated by the matching Transferin header's Sdate.
        SqlTinRet = "SELECT 'B' As Type,Sum(TinReturnDetail.Quantity + TinReturnDetail.Quantityfree) As Qty FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN TinReturnDetail ON product.pno1 = TinReturnDetail.pno1) INNER JOIN Transferin ON TinReturnDetail.Creditno = Transferin.Sno " & _
            "Where Transferin.Sdate <= #" & MyDate & "# And Val(TinReturnDetail.Pno1) = '" & xPno & "' And ltrim(rtrim(TinReturnDetail.Godownname)) = '" & xGodown & "'"

        ' All 22 branches go to the server in one round trip. Order By Type returns the 'A' rows
        ' first, but since the loop only adds and subtracts, the final balance does not depend on
        ' row order.
        strSql = SqlOpening & " UNION " & SqlSale & " UNION " & SqlPack & " UNION " & SqlSample & " UNION " & SqlTout & " UNION " & SqlShortage & " UNION " & SqlBreak & " UNION " & SqlHold & " UNION " & SqlRelease & " UNION " & SqlRep & " UNION " & SqlCredit & " UNION " & SqlSurplus & " UNION " & SqlPurchase & " UNION " & SqlChallan & " UNION " & SqlDebit & " UNION " & SqlTin & " UNION " & SqlRepIn & " UNION " & SqlSaleRet & " UNION " & SqlPackRet & " UNION " & SqlToutRet & " UNION " & SqlPurRet & " UNION " & SqlTinRet & " Order By Type"
        ' xBal starts at 0 and accumulates the signed total across all rows.
        Dim xBal As Double
        Dim xQty As Double
        ' A new connection is opened for every call and closed before returning, so no connection
        ' state is shared with other methods.
        Dim Cn As New ADODB.Connection
        Dim RsSk As New ADODB.Recordset
        Cn.Open(pms.ADOStrcnn)
        RsSk.Open(strSql, Cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        Do While Not RsSk.EOF
            ' Qty goes through Format with two decimals and back to Double, which rounds each
            ' row's sum. For example, 7.456 becomes 7.46.
            If RsSk.Fields("Qty").Value <> "" Then xQty = Format(RsSk.Fields("Qty").Value, "########0.00") Else xQty = 0.0
            ' Rows tagged 'A' add and all others subtract. For example, opening 100 plus purchase
            ' 50 minus sale 30 gives 120.
            If RsSk.Fields("Type").Value = "A" Then
                xBal = Val(xBal) + Val(xQty)
            Else
                xBal = Val(xBal) - Val(xQty)
            End If
            RsSk.MoveNext()
        Loop
        ' The recordset is closed before the result is set and the connection is released.
        If RsSk Is Nothing Then : Else : RsSk.Close()
        End If

        ' This replaces the initial string with the numeric balance. A negative value is returned
        ' as is when removals exceed receipts.
        Sk_ProdGodownQty1 = Val(xBal)
        Cn.Close()
        Cn = Nothing
        Exit Function
    End Function

End Module
