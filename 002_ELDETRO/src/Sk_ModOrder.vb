' Supports the purchase-order form SK_FrmOrder: it opens and sets up the form, appends pending
' "daily wanting" products to its order grid, looks up a product's latest purchase rate, and turns
' grid rows into company-order detail records. MSHFlexGrid1 rows are keyed by RowData holding the
' product's Pno1, with pno kept in column 34 as a second key. On the append path,
' dmOrderGridContainsProduct skips duplicates, dmGetLatestPurRateForProduct supplies the rate and
' PurOrderCal gets each new row. On the save path, dmShouldSaveOrderDetailRow filters rows, and
' dmFillCompanyOrderDetailRow writes each one, using dmGetOrderGenType to turn the column 33 label
' into a code. OrderLoad shows the form first and then calls Sk_PrepareOrderEntryForm, which
' relies on the shared pmsessgballPOrder instance.
Imports ADODB
Imports System.Drawing
Imports Microsoft.VisualBasic.Compatibility
Imports ELDETRO.SK_FrmOrder
Partial Module Sk_ModOrder

    ''' <summary>
    ''' Module-wide instance shared by every form that calls Sk_PrepareOrderEntryForm; Main is
    ''' called on it with connection strings and login data before JK_NewMultiSeriesNo_All.
    ''' </summary>
    Public pmsessgballPOrder As New pmsEssGbNetAll
    ''' <summary>
    ''' Scans rows 1 to Rows-1, so row 0 (the header) is never compared; returns on the first row
    ''' whose RowData equals productNo, otherwise keeps the default False.
    ''' </summary>
    Private Function dmOrderGridContainsProduct(ByVal frm As SK_FrmOrder, ByVal productNo As Integer) As Boolean
        On Error Resume Next

        Dim row As Integer

        For row = 1 To frm.MSHFlexGrid1.Rows - 1
            If Val(frm.MSHFlexGrid1.RowData(row)) = productNo Then
                dmOrderGridContainsProduct = True
                Exit Function
            End If
        Next
    End Function

    ''' <summary>
    ''' Appends one grid row for each product with pending daily-wanting quantity in the date range
    ''' that is not already in the grid, so calling it again does not duplicate rows.
    ''' </summary>
    Private Sub dmAppendMissingDailyOrderProducts(ByVal frm As SK_FrmOrder, ByVal orderDateFrom As String, ByVal orderDateTo As String)
        On Error Resume Next

        Dim str As String
        Dim rs1 As ADODB.Recordset
        Dim row As Integer
        Dim productNo As Integer
        Dim ordqty As Double
        Dim stkqty As Double
        Dim pprate As Double
        Dim mrp As Double
        Dim packing As String
        Dim comp As String

        ' Any '#' delimiters are stripped because the query wraps both dates in '#' itself; a
        ' value passed as "#x#" or "x" ends up as "#x#" either way.
        orderDateFrom = Replace(orderDateFrom, "#", "")
        orderDateTo = Replace(orderDateTo, "#", "")

        ' One row per product: CurQty sums Stock quantities, LastPrate and Mrp take Last() over
        ' the joined Stock rows, Packing reads "pack1 X pack2", and OrdGQty sums OrderGenTemp.Qty
        ' for the range where Ordered = False. The LEFT JOINs keep products that have no stock or
        ' company row, leaving those fields Null.
        str = "SELECT product.pno as pno, product.pno1 As Pno1, product.pname As Product, Ltrim(rtrim(Str(product.pack1))) + ' X ' + ltrim(Rtrim(Str(product.pack2))) As Packing, party.pname As Company, " _
            & "product.minimum As MinQty, " _
            & "product.maximum As MaxQty, Sum(Stock.Quantity) As CurQty, Last(Stock.Purchaserate) As LastPrate, Last(Stock.mrp) As Mrp, product.PURCHASETAX As Ptax, " _
            & "(Select Sum(OrderGenTemp.Qty) From OrderGenTemp Where OrderGenTemp.Pno1 = Product.Pno1 And OrderGenTemp.Odate Between #" & orderDateFrom & "# And #" & orderDateTo & "# And Ordered = False) As OrdGQty " _
            & "FROM (product LEFT JOIN party ON product.company = party.pcode) LEFT JOIN Stock On Product.Pno1 = Stock.Pno1 " _
            & "GROUP BY product.pno, product.pno1, Product.Company, product.pname, product.pack1, product.pack2, party.pname, product.minimum, product.maximum, product.PURCHASETAX " _
            & "HAVING (iif((Select Count(OrderGenTemp.Pno1) From OrderGenTemp Where OrderGenTemp.Odate Between #" & orderDateFrom & "# And #" & orderDateTo & "# And OrderGenTemp.Pno1 = Product.Pno1 And Ordered = False)<>Null, (Select Count(OrderGenTemp.Pno1) From OrderGenTemp Where OrderGenTemp.Odate Between #" & orderDateFrom & "# And #" & orderDateTo & "# And OrderGenTemp.Pno1 = Product.Pno1 And Ordered = False),0) > 0) " _
            & "Order By product.pname"

        rs1 = New ADODB.Recordset
        rs1.Open(str, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)

        Do While (rs1.EOF = False)
            productNo = 0
            If Not IsDBNull(rs1.Fields("Pno1").Value) Then
                productNo = CInt(Val(rs1.Fields("Pno1").Value.ToString))
            End If

            ' VB's And does not short-circuit, so the grid scan runs even when productNo is 0; the
            ' row is still rejected.
            If productNo > 0 And dmOrderGridContainsProduct(frm, productNo) = False Then
                stkqty = 0
                pprate = 0

                ' Every per-product value is reset so a Null field cannot inherit the previous
                ' product's value.
                ordqty = 0
                stkqty = 0
                pprate = 0
                mrp = 0
                packing = ""
                comp = ""

                If Not IsDBNull(rs1.Fields("OrdGQty").Value) Then
                    ordqty = Val(rs1.Fields("OrdGQty").Value.ToString)
                End If

                ' Products whose pending quantity is Null or not above zero get no row.
                If ordqty > 0 Then
                    If Not IsDBNull(rs1.Fields("CurQty").Value) Then
                        stkqty = Val(rs1.Fields("CurQty").Value.ToString)
                    End If
                    If Not IsDBNull(rs1.Fields("LastPrate").Value) Then
                        pprate = Val(rs1.Fields("LastPrate").Value.ToString)
                    End If
                    If Not IsDBNull(rs1.Fields("Mrp").Value) Then
                        mrp = Val(rs1.Fields("Mrp").Value.ToString)
                    End If
                    If Not IsDBNull(rs1.Fields("Packing").Value) Then
                        packing = rs1.Fields("Packing").Value.ToString
                    End If
                    If Not IsDBNull(rs1.Fields("Company").Value) Then
                        comp = rs1.Fields("Company").Value.ToString
                    End If

                    ' The Stock Last() rate is only the fallback; a purchase or posted transfer-in
                    ' rate replaces it whenever one exists.
                    pprate = dmGetLatestPurRateForProduct(productNo, pprate)

                    ' New row index equals the old row count: with Rows = 5 (header plus four
                    ' items), the new row is index 5 and Rows becomes 6.
                    row = frm.MSHFlexGrid1.Rows
                    frm.MSHFlexGrid1.Rows = row + 1

                    ' RowData is the key read by dmOrderGridContainsProduct and
                    ' dmShouldSaveOrderDetailRow, and it is saved as pno1.
                    frm.MSHFlexGrid1.RowData(row) = productNo
                    frm.MSHFlexGrid1.TextMatrix(row, 0) = rs1.Fields("Product").Value.ToString
                    frm.MSHFlexGrid1.TextMatrix(row, 1) = Val(rs1.Fields("MinQty").Value)
                    frm.MSHFlexGrid1.TextMatrix(row, 2) = Val(rs1.Fields("MaxQty").Value)
                    frm.MSHFlexGrid1.TextMatrix(row, 3) = Format(stkqty, "########0.00##")
                    ' Fix truncates the pending quantity, so 2.7 is entered as 2.
                    frm.MSHFlexGrid1.TextMatrix(row, 4) = Fix(ordqty)
                    frm.MSHFlexGrid1.TextMatrix(row, 5) = 0
                    frm.MSHFlexGrid1.TextMatrix(row, 6) = ""
                    frm.MSHFlexGrid1.TextMatrix(row, 10) = frm.Text2.Text.Trim
                    frm.MSHFlexGrid1.TextMatrix(row, 15) = packing
                    frm.MSHFlexGrid1.TextMatrix(row, 16) = pms.DecimalUpto24Num(pprate)
                    frm.MSHFlexGrid1.TextMatrix(row, 17) = Format(mrp, "########0.00")
                    frm.MSHFlexGrid1.TextMatrix(row, 19) = rs1.Fields("Ptax").Value.ToString
                    frm.MSHFlexGrid1.TextMatrix(row, 24) = comp
                    frm.MSHFlexGrid1.TextMatrix(row, 25) = "0"
                    frm.MSHFlexGrid1.TextMatrix(row, 26) = Val(frm.Text6.Text)
                    frm.MSHFlexGrid1.TextMatrix(row, 27) = "0"
                    frm.MSHFlexGrid1.TextMatrix(row, 28) = "0"
                    frm.MSHFlexGrid1.TextMatrix(row, 29) = "0"
                    ' Column 30 is "1" only when Text2 holds text; the same trimmed text goes into
                    ' column 10 above.
                    frm.MSHFlexGrid1.TextMatrix(row, 30) = If(frm.Text2.Text.Trim = "", "0", "1")
                    frm.MSHFlexGrid1.TextMatrix(row, 31) = "0"
                    frm.MSHFlexGrid1.TextMatrix(row, 32) = "0"
                    ' dmGetOrderGenType maps this label back to code 2 when the row is saved.
                    frm.MSHFlexGrid1.TextMatrix(row, 33) = "BY DAILY WANTING"
                    frm.MSHFlexGrid1.TextMatrix(row, 34) = rs1.Fields("pno").Value.ToString

                    ' Called only after every input column is filled, so it sees the final
                    ' quantity, rate and tax.
                    PurOrderCal(frm, row, frm)
                End If
            End If

            rs1.MoveNext()
        Loop
        ' State 1 is adStateOpen, so the recordset is closed only when the open succeeded.
        If rs1.State = 1 Then rs1.Close()

    End Sub

    ''' <summary>
    ''' Builds an Access SQL expression that picks the latest purchase rate when the latest purchase
    ''' date is on or after the latest posted transfer-in date. Otherwise it picks the transfer-in
    ''' rate, and otherwise Last(Stock.Purchaserate). The subqueries correlate on Product.Pno1 and
    ''' the fallback is an aggregate, so the enclosing query must have Product and Stock in scope
    ''' and be grouped. A tie on dates goes to the purchase, as in dmGetLatestPurRateForProduct.
    ''' </summary>
    Private Function dmBuildLatestPurRateFieldExpression() As String
        Dim purchaseRate As String
        Dim purchaseDate As String
        Dim transferInRate As String
        Dim transferInDate As String

        purchaseRate = "(Select Top 1 Purchasedetail.Purchaserate " _
            & "From Purchase Inner Join Purchasedetail On Purchase.Sno = Purchasedetail.Sno " _
            & "Where Purchasedetail.Pno1 = Product.Pno1 " _
            & "Order By Purchase.Sdate Desc, Purchase.Sno Desc)"

        purchaseDate = "(Select Top 1 Purchase.Sdate " _
            & "From Purchase Inner Join Purchasedetail On Purchase.Sno = Purchasedetail.Sno " _
            & "Where Purchasedetail.Pno1 = Product.Pno1 " _
            & "Order By Purchase.Sdate Desc, Purchase.Sno Desc)"

        transferInRate = "(Select Top 1 Transferindetail.Purchaserate " _
            & "From Transferin Inner Join Transferindetail On Transferin.Sno = Transferindetail.Sno " _
            & "Where Transferin.postinginreport = True And Transferindetail.Pno1 = Product.Pno1 " _
            & "Order By Transferin.Sdate Desc, Transferin.Sno Desc)"

        transferInDate = "(Select Top 1 Transferin.Sdate " _
            & "From Transferin Inner Join Transferindetail On Transferin.Sno = Transferindetail.Sno " _
            & "Where Transferin.postinginreport = True And Transferindetail.Pno1 = Product.Pno1 " _
            & "Order By Transferin.Sdate Desc, Transferin.Sno Desc)"

        dmBuildLatestPurRateFieldExpression = "IIf(Not IsNull(" & purchaseRate & ") And (IsNull(" & transferInDate & ") Or " & purchaseDate & " >= " & transferInDate & "), " _
            & purchaseRate & ", IIf(Not IsNull(" & transferInRate & "), " & transferInRate & ", Last(Stock.Purchaserate)))"
    End Function

    ''' <summary>
    ''' Merges purchase details with posted transfer-in details for one product and takes the first
    ''' row after sorting by date descending, then purchases (priority 0) before transfers (1), then
    ''' higher Sno. A purchase at 10.50 and a transfer-in at 11.00 on the same day yield 10.50.
    ''' </summary>
    Private Function dmGetLatestPurRateForProduct(ByVal productNo As Long, ByVal fallbackRate As Double) As Double
        On Error Resume Next

        Dim rs As ADODB.Recordset
        Dim str As String

        str = String.Empty
        ' productNo is numeric, so concatenating it into the SQL gives a plain integer literal.
        str = "Select Top 1 LatestRate.Purchaserate " _
            & "From (Select Purchasedetail.Purchaserate As Purchaserate, Purchase.Sdate As TxnDate, 0 As SrcPriority, Purchase.Sno As TxnSno From Purchase Inner Join Purchasedetail On Purchase.Sno = Purchasedetail.Sno Where Purchasedetail.Pno1 = " & productNo.ToString.Trim _
            & " Union All Select Transferindetail.Purchaserate As Purchaserate, Transferin.Sdate As TxnDate, 1 As SrcPriority, Transferin.Sno As TxnSno From Transferin Inner Join Transferindetail On Transferin.Sno = Transferindetail.Sno Where Transferin.postinginreport = True And Transferindetail.Pno1 = " & productNo.ToString.Trim _
            & " ) As LatestRate Order By LatestRate.TxnDate Desc, LatestRate.SrcPriority Asc, LatestRate.TxnSno Desc"

        rs = New ADODB.Recordset
        rs.Open(str, G_Con, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        ' Set before reading so that an empty result or a Null rate returns fallbackRate
        ' unchanged.
        dmGetLatestPurRateForProduct = fallbackRate
        If rs.EOF = False Then
            If Not IsDBNull(rs.Fields(0).Value) Then
                dmGetLatestPurRateForProduct = Val(rs.Fields(0).Value.ToString)
            End If
        End If

        If rs.State = 1 Then rs.Close()
        rs = Nothing

    End Function
    Private Function dmGetOrderGenType(ByVal genBy As String) As Integer
        ' Trimming and upper-casing make the match case-insensitive, and Nothing is treated as "":
        ' " by sales " gives 3, and any unknown label gives 0.
        Select Case If(genBy, "").Trim.ToUpperInvariant
            Case "BY MIN/MAX"
                Return 1
            Case "BY DAILY WANTING"
                Return 2
            Case "BY SALES"
                Return 3
            Case "BY STOCK"
                Return 4
            Case "BY FORCE"
                Return 5
            Case "BY STOCK(MIN QTY)"
                Return 6
        End Select

        Return 0
    End Function
    ''' <summary>
    ''' Adds and saves one detail record on the caller's recordset rsd, which must already be open
    ''' for updates. Grid columns map to fields as follows: 4 quantity, 5 free, 16 rate, 18 amount,
    ''' 21 and 22 discount percent and amount, 35 net rate, 19 and 20 tax percent and tax, 23 net
    ''' amount, 6 scheme, 17 MRP.
    ''' </summary>
    Private Sub dmFillCompanyOrderDetailRow(ByVal rsd As ADODB.Recordset, ByVal frm As SK_FrmOrder, ByVal rowIndex As Integer, ByVal sno As String)
        On Error Resume Next

        Dim orderGenType As Integer

        orderGenType = dmGetOrderGenType(frm.MSHFlexGrid1.TextMatrix(rowIndex, 33))
        rsd.AddNew()

        rsd.Fields("Sno").Value = sno
        rsd.Fields("pno1").Value = frm.MSHFlexGrid1.RowData(rowIndex)
        rsd.Fields("Quantity").Value = Val(frm.MSHFlexGrid1.TextMatrix(rowIndex, 4))
        rsd.Fields("free").Value = Val(frm.MSHFlexGrid1.TextMatrix(rowIndex, 5))
        rsd.Fields("Rate").Value = Val(frm.MSHFlexGrid1.TextMatrix(rowIndex, 16))
        rsd.Fields("Amount").Value = Val(frm.MSHFlexGrid1.TextMatrix(rowIndex, 18))
        rsd.Fields("discountamount").Value = Val(frm.MSHFlexGrid1.TextMatrix(rowIndex, 22))
        rsd.Fields("discountper").Value = Val(frm.MSHFlexGrid1.TextMatrix(rowIndex, 21))
        rsd.Fields("netrate").Value = Val(frm.MSHFlexGrid1.TextMatrix(rowIndex, 35))
        rsd.Fields("TAX").Value = Val(frm.MSHFlexGrid1.TextMatrix(rowIndex, 20))
        rsd.Fields("taxper").Value = frm.MSHFlexGrid1.TextMatrix(rowIndex, 19)
        rsd.Fields("netamount").Value = Val(frm.MSHFlexGrid1.TextMatrix(rowIndex, 23))
        rsd.Fields("scheme").Value = frm.MSHFlexGrid1.TextMatrix(rowIndex, 6)
        rsd.Fields("MRP").Value = frm.MSHFlexGrid1.TextMatrix(rowIndex, 17)

        ' OrderGentype is written only for a recognised label, so a code of 0 leaves the field at
        ' whatever AddNew gave it.
        If orderGenType > 0 Then rsd.Fields("OrderGentype").Value = orderGenType

        rsd.Update()

    End Sub
    ''' <summary>
    ''' A row qualifies only with a positive product number (RowData, or column 34 when RowData is
    ''' 0) and a non-blank name in column 0. saveZeroOrderQtyRows then admits it outright; otherwise
    ''' column 4 must be above zero, so quantity "0" with the flag False returns False.
    ''' </summary>
    Private Function dmShouldSaveOrderDetailRow(ByVal frm As SK_FrmOrder, ByVal rowIndex As Integer, ByVal saveZeroOrderQtyRows As Boolean) As Boolean
        On Error Resume Next

        Dim productNo As Integer

        productNo = CInt(Val(frm.MSHFlexGrid1.RowData(rowIndex)))

        If productNo <= 0 Then
            productNo = CInt(Val(frm.MSHFlexGrid1.TextMatrix(rowIndex, 34)))
        End If

        If productNo <= 0 Or (frm.MSHFlexGrid1.TextMatrix(rowIndex, 0).ToString.Trim = "") Then Return False
        If saveZeroOrderQtyRows = True Then Return True

        Return Val(frm.MSHFlexGrid1.TextMatrix(rowIndex, 4)) > 0

    End Function
    ''' <summary>
    ''' With no form passed, a new instance is created when UseMultiWindow is set, otherwise the
    ''' default instance is used; MdiParent is assigned only in that case, and the form is then
    ''' sized to cover the MDI parent.
    ''' </summary>
    Public Sub OrderLoad(Optional ByVal MyForm As SK_FrmOrder = Nothing)
        On Error Resume Next
        Dim str As String = String.Empty
        Dim rs As New ADODB.Recordset
        Dim rs2 As New ADODB.Recordset
        Dim rs5 As New ADODB.Recordset
        Dim strSql As String = String.Empty

        If MyForm Is Nothing Then
            If UseMultiWindow = True Then
                MyForm = New SK_FrmOrder()
            Else
                MyForm = My.Forms.SK_FrmOrder
            End If
            MyForm.MdiParent = pms.MDIForm1
        End If
        MyForm.BackColor = Color.Bisque
        MyForm.TabPage1.BackColor = Color.Bisque
        MyForm.TabPage2.BackColor = Color.Bisque
        MyForm.TabPage3.BackColor = Color.Bisque
        MyForm.TabPage4.BackColor = Color.Bisque
        MyForm.Check7.Visible = False

        MyForm.Width = pms.MDIForm1.Width
        MyForm.Height = pms.MDIForm1.Height
        MyForm.Top = pms.MDIForm1.Top
        MyForm.Left = pms.MDIForm1.Left
        MyForm.Command3.CausesValidation = False

        If UseEMilan = True Then
            MyForm.chkAutoCompare.Visible = True
            MyForm.Command8.Visible = True
            MyForm.Label9.Visible = True
            ' Auto = -1 is Access's True, so the auto-compare box is pre-checked only when that
            ' setting is enabled.
            strSql = "select type from fileUploadSetting_AI where type='AUTO COMPARE'  and auto=-1"
            rs5.Open(strSql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

            ' RecordCount is meaningful because the recordset is opened with a static cursor; a
            ' forward-only cursor reports -1.
            If rs5.RecordCount <> 0 Then
                MyForm.chkAutoCompare.CheckState = CheckState.Checked

            End If
        End If

        MyForm.chkBySale.Visible = False
        str = "select FieldName1 from parameter2 where FieldName1='ctrlf5purord' and FieldValue1= 1 "
        rs.Open(str, G_Con, CursorTypeEnum.adOpenStatic)
        If rs.RecordCount > 0 Then
            MyForm.chkBySale.Visible = True
        End If

        Dim rs4 As New ADODB.Recordset
        strSql = "select FieldValue1 from parameter2 where FieldName1='PURORDPRODUCTFILTER'"
        rs4.Open(strSql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        ' Only the presence of a PURORDPRODUCTFILTER row is checked; its FieldValue1 is never
        ' read.
        If rs4.RecordCount > 0 Then
            MyForm.chkPrdFilter.CheckState = CheckState.Checked
        Else
            MyForm.chkPrdFilter.CheckState = CheckState.Unchecked
        End If

        Call Sk_ResizeOrderDetailGrid(MyForm)
        MyForm.Option4.Checked = True

        If MyForm IsNot Nothing Then
            ' The form is shown and messages are pumped before preparation, so it is on screen
            ' while the series number and dates are filled.
            MyForm.Show()
            Application.DoEvents()
        End If

        Call Sk_PrepareOrderEntryForm(MyForm)

    End Sub

    ''' <summary>
    ''' Sets both date boxes to today in dd/MM/yyyy. It initialises pmsessgballPOrder with
    ''' connection and login data, then passes Text1, MaskEdBox1's date, Text5, table "companyorder"
    ''' with columns "sno" and "date", and the form handle as text to JK_NewMultiSeriesNo_All.
    ''' </summary>
    Public Sub Sk_PrepareOrderEntryForm(ByVal SK_FrmOrder As SK_FrmOrder)
        On Error Resume Next

        With SK_FrmOrder
            .MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
            .MaskEdBox2.Text = Format(Today, "dd/MM/yyyy")

            Call pmsessgballPOrder.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, Module1.RunFromNode, NOMISSINGINVONCLIENT)
            Call pmsessgballPOrder.JK_NewMultiSeriesNo_All(.Text1, "", .MaskEdBox1.Text, .Text5.Text, "companyorder", "sno", "date", False, 0, CStr(.Handle.ToInt32), 0)

            Application.DoEvents()
        End With

    End Sub


End Module
