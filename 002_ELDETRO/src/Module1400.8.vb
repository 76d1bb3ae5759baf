Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop.Access.Dao
Partial Module Module1400
    ''' <summary>
    ''' Line figures and bill totals of the sample challan, as ReplaceOutCalTotal does for the
    ''' replacement out: amount Text9, discount Text33, tax Text35, cash discount Text10 and the
    ''' rounded bill Text14 (lines Text12 + tax Text40 - discount Text4, less cash discount, plus
    ''' freight Text31).
    ''' </summary>
    Public Sub SampleCalTotal(ByVal Form305 As Object)
        On Error Resume Next
        Dim subtotal, lessamt, taxamt, totalamt, cashDis, rate As Double
        ' A zero or negative MRP-inclusive rate leaves the typed rate in Text8.
        rate = MrpInclusiveRate(Val(Form305.Text43.Text), Form305.Combo10.Text)
        If rate > 0 Then Form305.Text8.Text = rate
        subtotal = Val(Form305.Text23.Text) * Val(Form305.Text8.Text)
        lessamt = subtotal * Val(Form305.Text32.Text) / 100
        ' pms.less is the lessby percent left by DiscountMasterSample; it shrinks the discount.
        If pms.less > 0 Then lessamt = lessamt - (lessamt * pms.less / 100)
        Form305.Text33.Text = Format(lessamt, "########0.00")
        taxamt = pms.TaxCal(Val(Form305.Text8.Text), Val(Form305.Text43.Text), Val(Form305.Text23.Text), Val(Form305.Text19.Text), Val(Form305.Text32.Text), Form305.Combo10.Text, 0, 0, 0, 0, Val(Form305.Text41.Text), 0, 0)
        Form305.Text35.Text = Format(taxamt, "########0.00")
        Form305.Text9.Text = Format(subtotal, "########0.00")
        totalamt = Val(Form305.Text12.Text) + Val(Form305.Text40.Text) - Val(Form305.Text4.Text)
        If Val(Form305.Text11.Text) > 0 Then
            cashDis = totalamt * Val(Form305.Text11.Text) / 100
            Form305.Text10.Text = Format(cashDis, "########0.00")
        End If
        Form305.Text14.Text = Format(Math.Round(totalamt - cashDis + Val(Form305.Text31.Text)), "########0.00")
    End Sub

    ''' <summary>
    ''' Returns 2 on the first failing check after focusing that field (as ReplaceOutCheck), else 0.
    ''' </summary>
    Public Function SampleCheck(ByVal Form305 As Form305) As Integer
        On Error Resume Next
        SampleCheck = 0
        If Menu305 = 201 AndAlso Val(Form305.Text5.Text) = 0 Then
            MsgBox("Please Enter The Invoice No.")
            Form305.Text5.Focus()
            SampleCheck = 2
        ElseIf Form305.Combo2.Text.Trim = "" Then
            MsgBox("Please Select The Party")
            Form305.Combo2.Focus()
            SampleCheck = 2
        ElseIf DateFormatDll.Module1.IsMaskDateBlank(Form305.Text6) Then
            MsgBox("Please Enter The Invoice Date")
            Form305.Text6.Focus()
            SampleCheck = 2
        ElseIf Val(Form305.Text20.Text) = 0 Then
            MsgBox("No Item Selected !!! " & vbCr & "Please Select The Product")
            Form305.TextPrd.Focus()
            SampleCheck = 2
        ElseIf Form305.Combo9.Text.Trim.Length = 0 Then
            Form305.Combo9.Text = "Credit"
            Form305.Combo9.Focus()
            SampleCheck = 2
        End If
    End Function

    ''' <summary>
    ''' Ctrl+D on the MRP: the rate from the MRP at the stock sale-rate-to-MRP ratio, as for the
    ''' distribution form (the product code is in TextPrd.AccessibleDescription on both).
    ''' </summary>
    Public Sub MrpToOtherRateSample(ByVal Form305 As Form305)
        MrpToOtherRateDistribution(Form305)
    End Sub

    ''' <summary>
    ''' Saves the sample challan (sample / sampledetail) from the screen, the reverse of
    ''' SampleEditRead and SampleDelete. On Modify the old gross leaves the party's debit and the
    ''' old lines give their quantity back to stock before they are removed; then every filled
    ''' row of MSHFlexList is written and its quantity, free and replacement taken from stock.
    ''' </summary>
    Public Sub SampleAdd(ByVal Form305 As Form305, ByRef pmsFrmOInfoSamDist As Object, Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)
        On Error Resume Next
        Dim Invoice As String = Val(Form305.Text5.Text).ToString
        Dim partyText As String = Form305.Combo2.Text.Trim
        If partyText = "" Then
            MsgBox("Party Not Found")
            Exit Sub
        End If
        Dim Party As Integer = Val(partyText.Substring(partyText.LastIndexOf(" ") + 1))
        Dim qty As Double
        Dim pno1, pno2 As Integer
        Dim batch As String
        pms.Mytable305.Index = "sale1"
        pms.Mytable3.Index = "party1"
        pms.Mytable305.Seek("=", Invoice)
        If pms.Mytable305.NoMatch Then
            pms.Mytable305.AddNew()
            pms.Mytable305.Fields("invno").Value = Invoice
        Else
            pms.Mytable3.Seek("=", pms.Mytable305.Fields("pcode").Value)
            If Not pms.Mytable3.NoMatch Then
                pms.Mytable3.Edit()
                pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value - pms.Mytable305.Fields("gross").Value
                pms.Mytable3.Update()
            End If
            pms.Mytable306.Index = "saledetail1"
            Do
                pms.Mytable306.Seek("=", Invoice)
                If pms.Mytable306.NoMatch Then Exit Do
                qty = Val(pms.Mytable306.Fields("quantity").Value.ToString) + Val(pms.Mytable306.Fields("freequantity").Value.ToString) + Val(pms.Mytable306.Fields("repqty").Value.ToString)
                pno1 = Val(pms.Mytable306.Fields("pno1").Value.ToString)
                batch = pms.Mytable306.Fields("batchno").Value.ToString.Trim
                SampleStockChange(pno1, batch, qty)
                If pms.Mytable306.Fields("godownname").Value.ToString.Trim <> "" Then
                    PmsUtl.asUpdateGodownStockFromInvoice(pms.Mytable306.Fields("godownname").Value.ToString.Trim, pno1, batch, qty, 1, Val(pms.Mytable306.Fields("mrp").Value.ToString), "")
                End If
                pms.Mytable306.Delete()
            Loop
            pms.Mytable305.Edit()
        End If
        With pms.Mytable305
            .Fields("pcode").Value = Party
            .Fields("invdate").Value = SampleDate(Form305.Text6)
            .Fields("challanno").Value = Form305.Text7.Text
            .Fields("challandate").Value = SampleDate(Form305.Text17)
            .Fields("duedate").Value = SampleDate(Form305.Text18)
            .Fields("orderdate").Value = SampleDate(Form305.Text22)
            .Fields("lrdate").Value = SampleDate(Form305.Text30)
            .Fields("noitem").Value = Val(Form305.Text20.Text)
            .Fields("transport").Value = Form305.Text29.Text
            .Fields("total").Value = Val(Form305.Text12.Text)
            .Fields("cashdiscountper").Value = Val(Form305.Text11.Text)
            .Fields("cashdiscount").Value = Val(Form305.Text10.Text)
            .Fields("lrno").Value = Form305.Text26.Text
            .Fields("nofcases").Value = Val(Form305.Text25.Text)
            ' SampleEditRead takes the remarks from the memo fields when remarks are multi-line.
            If RkCheckRemarksMultiline() = 1 Then
                .Fields("remarksMemo").Value = Form305.Text37.Text
                .Fields("remarks2Memo").Value = Form305.Text52.Text
            Else
                .Fields("remarks").Value = Form305.Text37.Text
                .Fields("remarks2").Value = Form305.Text52.Text
            End If
            .Fields("promocycle").Value = Form305.Text53.Text
            .Fields("frieght").Value = Val(Form305.Text31.Text)
            .Fields("gross").Value = Val(Form305.Text14.Text)
            .Fields("orderno").Value = Form305.Text24.Text
            .Fields("bank").Value = Form305.Text16.Text
            .Fields("rdpermit").Value = Form305.Text44.Text
            .Fields("privatemark").Value = Form305.Text54.Text
            ' Combo7 shows "district   number"; the number is kept.
            .Fields("headqtr").Value = Val(Form305.Combo7.Text.Trim.Substring(Form305.Combo7.Text.Trim.LastIndexOf(" ") + 1))
            .Fields("prodwisetax").Value = Val(Form305.Text40.Text)
            .Fields("prodwisediscount").Value = Val(Form305.Text4.Text)
            .Fields("postinginaccount").Value = Form305.Check1.Checked
            .Fields("invoicetype").Value = If(Form305.Combo9.Text = "Cash", 1, 2)
            .Fields("address1").Value = Form305.Text2.Text
            .Fields("address2").Value = Form305.Text3.Text
            .Update()
        End With
        pms.Mytable3.Seek("=", Party)
        If pms.Mytable3.NoMatch Then
            MsgBox("Invalid Party")
        Else
            pms.Mytable3.Edit()
            pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value + Val(Form305.Text14.Text)
            pms.Mytable3.Update()
        End If
        userLogProduct = New List(Of PmsUtl.UserLogModel)
        Dim grid = Form305.MSHFlexList
        Dim pos As Integer = 0
        For r As Integer = 1 To grid.Rows - 1
            ' Rows taken back by SampleListProdAddUp have a blank first column.
            If grid.get_TextMatrix(r, 0).Trim = "" Then Continue For
            pos += 1
            pno1 = Val(grid.get_TextMatrix(r, 18))
            batch = grid.get_TextMatrix(r, 2).Trim
            qty = Val(grid.get_TextMatrix(r, 4)) + Val(grid.get_TextMatrix(r, 5)) + Val(grid.get_TextMatrix(r, 6))
            userLogProduct.Add(New PmsUtl.UserLogModel(pno1, batch, Val(grid.get_TextMatrix(r, 7)), Val(grid.get_TextMatrix(r, 8)), "N", pos))
            pno2 = SampleStockChange(pno1, batch, -qty)
            If grid.get_TextMatrix(r, 17).Trim <> "" Then
                PmsUtl.asUpdateGodownStockFromInvoice(grid.get_TextMatrix(r, 17).Trim, pno1, batch, qty, 2, Val(grid.get_TextMatrix(r, 3)), "")
            End If
            With pms.Mytable306
                .AddNew()
                .Fields("invno").Value = Invoice
                .Fields("pno1").Value = pno1
                .Fields("pno2").Value = pno2
                .Fields("packing").Value = grid.get_TextMatrix(r, 1)
                .Fields("batchno").Value = batch
                .Fields("mrp").Value = Val(grid.get_TextMatrix(r, 3))
                .Fields("quantity").Value = Val(grid.get_TextMatrix(r, 4))
                .Fields("freequantity").Value = Val(grid.get_TextMatrix(r, 5))
                .Fields("repqty").Value = Val(grid.get_TextMatrix(r, 6))
                .Fields("rate").Value = Val(grid.get_TextMatrix(r, 7))
                .Fields("discountper").Value = Val(grid.get_TextMatrix(r, 8))
                .Fields("amount").Value = Val(grid.get_TextMatrix(r, 9))
                If IsDate(grid.get_TextMatrix(r, 10)) Then .Fields("expdate").Value = CDate(grid.get_TextMatrix(r, 10))
                .Fields("discount").Value = Val(grid.get_TextMatrix(r, 11))
                .Fields("taxper").Value = grid.get_TextMatrix(r, 12)
                .Fields("tax").Value = Val(grid.get_TextMatrix(r, 13))
                .Fields("scheme").Value = grid.get_TextMatrix(r, 14)
                .Fields("orgrate").Value = Val(grid.get_TextMatrix(r, 15))
                .Fields("batchtoprint").Value = grid.get_TextMatrix(r, 16)
                .Fields("godownname").Value = grid.get_TextMatrix(r, 17)
                .Fields("ProdDetail").Value = grid.get_TextMatrix(r, 19)
                .Fields("ProductPos").Value = pos
                .Update()
            End With
        Next r
        If Form305.cmdAddlInfo.Visible = True Then asSaveOtherInfoForm(pmsFrmOInfoSamDist, Form305.Text5.Text, "SAMDIST", 1)
    End Sub

    Private Function SampleDate(ByVal box As Object) As Object
        If DateFormatDll.Module1.IsMaskDateBlank(box) OrElse Not IsDate(box.Text) Then Return System.DBNull.Value
        Return CDate(box.Text)
    End Function

    ''' <summary>
    ''' Adds change to the stock of one product and batch and returns that stock row's pno2
    ''' (-1 when there is none).
    ''' </summary>
    Private Function SampleStockChange(ByVal pno1 As Integer, ByVal batch As String, ByVal change As Double) As Integer
        SampleStockChange = -1
        Dim qd As QueryDef = pms.Db.CreateQueryDef("", "PARAMETERS pPno Long, pBatch Text(255); select * from stock where pno1=[pPno] and batchno=[pBatch]")
        qd.Parameters("pPno").Value = pno1
        qd.Parameters("pBatch").Value = batch
        Dim rs As Recordset = qd.OpenRecordset(RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            SampleStockChange = Val(rs.Fields("pno2").Value.ToString)
            rs.Edit()
            rs.Fields("quantity").Value = Val(rs.Fields("quantity").Value.ToString) + change
            rs.Update()
        End If
        rs.Close()
        qd.Close()
    End Function
End Module
