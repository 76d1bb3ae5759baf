' Saves a company order from Form1001 into Mytable1001 (header) and Mytable1002 (lines), and
' separately fills the form's grid with the quantities a salesperson still has pending.
' CompanyOrderAdd reads Menu1001 to choose between adding a new header, editing an existing header
' found by order number, or opening neither. It then copies the form fields, saves the header,
' replaces the detail rows from MSHFlexList and passes the order to the multi-unit and
' additional-info savers. ProductChallanClosing compares ordered and sold quantities for the
' chosen salesperson on the effective date. It appends one grid row for each product with a
' positive balance and keeps the form's count and totals in step. Both routines run under On Error
' Resume Next, so a failing statement is skipped and execution carries on with the next one.
Imports ADODB
Imports Microsoft.Office.Interop.Access
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports DateFormatDll.Module1
Imports System.Reflection
Imports System.Environment

Partial Module Module15
    ''' <summary>
    ''' The header fields are written and saved first, and the detail rows keyed by the same sno
    ''' follow, so orderNo must come from Text1 before any branch uses it.
    ''' </summary>
    Public Sub CompanyOrderAdd(ByRef pmsFrmOInfoPurord As Object, Form1001 As Form1001)
        On Error Resume Next
        Dim detailRs As DAO.Recordset
        Dim salesPersonNo As Integer, remarkPos As Integer, idx As Integer, partyCode As Integer
        Dim orderText As String = String.Empty
        Dim orderNo As Integer
        Dim salesPersonText As String = String.Empty
        Dim pos As Integer
        Dim narration, remarksText As String

        ' The Seek in edit mode compares against the order number, so this index must be keyed by
        ' sno.
        Mytable1001.Index = "companyorder1"
        orderNo = Val(Form1001.Text1.Text)
        ' Mode 1001 appends a new header whose sno comes from Text1. Mode 1002 finds the existing
        ' header and opens it for editing, or stops with a message if it is missing. Mode 1003
        ' does neither.
        If Menu1001 = 1001 Then
            If Mytable1001.RecordCount > 0 Then Mytable1001.MoveLast()
            Mytable1001.AddNew()
            orderNo = Val(Form1001.Text1.Text)
            Mytable1001.Fields("sno").Value = orderNo
        ElseIf (Menu1001 = 1002) Then
            orderText = Form1001.Text1.Text.Trim
            orderNo = Val(orderText)
            Mytable1001.Seek("=", orderNo)
            If Mytable1001.NoMatch Then
                MsgBox("Invalid Order No.")
                Exit Sub
            End If
            Mytable1001.Edit()
        ElseIf (Menu1001 = 1003) Then
        End If
        partyCode = Val(Form1001.txtPartyNo.Text)
        Mytable1001.Fields("pcode").Value = partyCode

        ' Each blank masked date is stored as DBNull. Otherwise the text is parsed with CDate and
        ' stored as a dd/MM/yyyy string.
        If IsMaskDateBlank(Form1001.Text2) Then
            Mytable1001.Fields("Date").Value = System.DBNull.Value
        Else
            Mytable1001.Fields("Date").Value = Format(CDate(Form1001.Text2.Text), "dd/MM/yyyy")
        End If
        If IsMaskDateBlank(Form1001.MaskEdBox2) Then
            Mytable1001.Fields("fromdate").Value = System.DBNull.Value
        Else
            Mytable1001.Fields("fromdate").Value = Format(CDate(Form1001.MaskEdBox2.Text), "dd/MM/yyyy")
        End If
        If IsMaskDateBlank(Form1001.MaskEdBox3) Then
            Mytable1001.Fields("todate").Value = System.DBNull.Value
        Else
            Mytable1001.Fields("todate").Value = Format(CDate(Form1001.MaskEdBox3.Text), "dd/MM/yyyy")
        End If
        Mytable1001.Fields("noofitem").Value = Val(Form1001.Text8.Text)
        ' The "########0.00" format gives two decimals, so Val("12.5") becomes "12.50".
        ' Non-numeric text gives Val 0 and is stored as "0.00".
        Mytable1001.Fields("total").Value = Format(Val(Form1001.Text10.Text), "########0.00")
        Mytable1001.Fields("otheradj").Value = Format(Val(Form1001.Text11.Text), "########0.00")
        Mytable1001.Fields("gross").Value = Format(Val(Form1001.Text12.Text), "########0.00")
        narration = String.Empty
        remarksText = String.Empty
        ' In multiline mode the narration holds the remarks with line breaks removed, cut to 80
        ' characters, while remarks2 keeps the full text.
        If RkCheckRemarksMultiline() = 1 Then
            narration = Form1001.Text3.Text.Trim
            Dim lines As String()
            lines = Split(narration, vbCr)
            Dim lastLine As Integer
            lastLine = UBound(lines)
            For idx = 0 To lastLine
                ' remarkPos starts at 0, so the first line is taken from character 1 and every
                ' later line from character 2. This drops the line feed left after splitting CR LF
                ' on vbCr: "AB" CR LF "CD" splits into "AB" and LF "CD", which join to "ABCD".
                If remarkPos < 2 Then remarkPos = remarkPos + 1
                remarksText = remarksText & Mid(lines(idx), remarkPos)
            Next idx
            narration = Left(remarksText, 80)
            Mytable1001.Fields("narration").Value = narration
            Mytable1001.Fields("remarks2").Value = Form1001.Text3.Text
        Else
            Mytable1001.Fields("narration").Value = Form1001.Text3.Text
        End If
        Mytable1001.Fields("header").Value = Form1001.Text13.Text
        Mytable1001.Fields("footer").Value = Form1001.Text14.Text
        Mytable1001.Fields("calculationon").Value = Form1001.Combo3.Text
        If IsMaskDateBlank(Form1001.MaskEdBox1) Then
            Mytable1001.Fields("saleeffectivedate").Value = System.DBNull.Value
        Else
            Mytable1001.Fields("saleeffectivedate").Value = Format(CDate(Form1001.MaskEdBox1.Text), "dd/MM/yyyy")
        End If
        Mytable1001.Fields("totalsalesday").Value = Val(Form1001.Text16.Text)
        Mytable1001.Fields("totalstockday").Value = Val(Form1001.Text17.Text)
        Mytable1001.Fields("proddis").Value = Val(Form1001.txtpdisc.Text)
        Mytable1001.Fields("prodtax").Value = Val(Form1001.txtPTax.Text)
        Mytable1001.Fields("roundedoff").Value = Val(Form1001.txtRounded.Text)
        ' The bill details for this order number are saved before the header's Update.
        SK_ModSalesmanBills.Sk_SaveCompOrderBilldetails(orderNo, Form1001.Label35.Text)
        salesPersonNo = 0
        ' The salesperson number is the text after the last space in Combo5. For "ABC 12" the scan
        ' back from position 6 stops at the space at 4, and Mid from 5 gives "12". With no space
        ' the loop ends with pos 0 and the whole text goes to Val, so "15" gives 15 and text alone
        ' gives 0.
        salesPersonText = Trim(Form1001.Combo5.Text)
        If salesPersonText <> "" Then
            Dim textLen As Integer
            textLen = Len(salesPersonText)
            For pos = textLen To 1 Step -1
                If Mid(salesPersonText, pos, 1) = " " Then Exit For
            Next pos
            salesPersonNo = Val(Mid(salesPersonText, pos + 1, Len(salesPersonText)))
        Else
            salesPersonNo = 0
        End If
        Mytable1001.Fields("salespersonno").Value = salesPersonNo
        ' The header is saved here. The detail rows below depend only on orderNo, not on the open
        ' header record.
        Mytable1001.Update()
        ' When editing, every existing detail row for this sno is deleted, so the grid becomes the
        ' complete replacement set. New orders skip this step.
        If Menu1001 = 1002 Then
            detailRs = Db.OpenRecordset("Select companyorderdetail.* from companyorderdetail where sno = " & LTrim(RTrim(Str(orderNo))))
            If detailRs.RecordCount > 0 Then
                detailRs.MoveFirst()
                Do While Not detailRs.EOF
                    detailRs.Delete()
                    detailRs.MoveNext()
                Loop
            End If
        End If
        ' Row 0 is the grid's header row, so data rows run from 1 to Rows-1. Rows whose column 12
        ' (pno1) is 0 or blank are skipped and never reach Mytable1002.
        For idx = 1 To Val(Form1001.MSHFlexList.Rows - 1)
            With Form1001
                If Val(.MSHFlexList.TextMatrix(idx, 12)) = 0 Then Continue For
                Mytable1002.AddNew()
                Mytable1002.Fields("sno").Value = orderNo
                Mytable1002.Fields("pno1").Value = .MSHFlexList.TextMatrix(idx, 12)
                Mytable1002.Fields("batchno").Value = .MSHFlexList.TextMatrix(idx, 1)
                Mytable1002.Fields("Packing").Value = .MSHFlexList.TextMatrix(idx, 11)
                Mytable1002.Fields("quantity").Value = Val(.MSHFlexList.TextMatrix(idx, 3))
                Mytable1002.Fields("free").Value = Val(.MSHFlexList.TextMatrix(idx, 4))
                ' Rate and net rate pass through DecimalUpto24Num, while the other numeric columns
                ' use Val. Amount is stored as a two-decimal string.
                Mytable1002.Fields("rate").Value = DecimalUpto24Num(.MSHFlexList.TextMatrix(idx, 5))
                Mytable1002.Fields("taxper").Value = .MSHFlexList.TextMatrix(idx, 6)
                Mytable1002.Fields("discountper").Value = Val(.MSHFlexList.TextMatrix(idx, 7))
                Mytable1002.Fields("amount").Value = Format(Val(.MSHFlexList.TextMatrix(idx, 8)), "########0.00")
                Mytable1002.Fields("Godownname").Value = .MSHFlexList.TextMatrix(idx, 9)
                Mytable1002.Fields("TAX").Value = Val(.MSHFlexList.TextMatrix(idx, 13))
                Mytable1002.Fields("discountamount").Value = Val(.MSHFlexList.TextMatrix(idx, 14))
                Mytable1002.Fields("netamount").Value = Val(.MSHFlexList.TextMatrix(idx, 15))
                Mytable1002.Fields("netrate").Value = DecimalUpto24Num(.MSHFlexList.TextMatrix(idx, 16))
                Mytable1002.Fields("mrp").Value = Val(.MSHFlexList.TextMatrix(idx, 19))
                Mytable1002.Fields("Actualrate").Value = .MSHFlexList.TextMatrix(idx, 17)
                Mytable1002.Fields("scheme").Value = .MSHFlexList.TextMatrix(idx, 18)
                Mytable1002.Fields("ProductPos").Value = .MSHFlexList.TextMatrix(idx, 20)
                Mytable1002.Update()
            End With
        Next idx
        ' The multi-unit data in dtMUnitPOrd is saved when sectorId is 5 or the form uses multiple
        ' units. The third argument is 0 when Command2 shows "&Accept" and 1 otherwise.
        If sectorId = 5 Or Form1001.useMultiUnit = 1 Then
            Dim multiUnit As New pmsClsMultiUnit_UC
            If Form1001.Command2.Text = "&Accept" Then
                multiUnit.dmAcceptMultiUnitWithOutStockUpdate(Form1001.dtMUnitPOrd, Form1001.Text1.Text, 0, 2401, 2)
            Else
                multiUnit.dmAcceptMultiUnitWithOutStockUpdate(Form1001.dtMUnitPOrd, Form1001.Text1.Text, 1, 2401, 2)
            End If
        End If
        ' Extra information is saved under the order number text with "PURORDER", and only when
        ' the additional-info button is visible.
        If Form1001.cmdAddlInfo.Visible Then _
            asSaveOtherInfoForm(pmsFrmOInfoPurord, Form1001.Text1.Text, "PURORDER", 1)
        detailRs = Nothing
        salesPersonNo = 0
        remarkPos = 0
        idx = 0
        partyCode = 0
        orderText = Nothing
        orderNo = 0
        salesPersonText = Nothing
        pos = 0
    End Sub
    ''' <summary>
    ''' Fills MSHFlexList with each product's balance of ordered minus sold quantity for the
    ''' salesperson in Combo5 on the effective date. Each line is priced from the stock column named
    ''' in Combo3.
    ''' </summary>
    Public Sub ProductChallanClosing(ByVal Form1001 As Form1001)
        On Error Resume Next
        Dim lineAmount As Double
        Dim rateColumn As String = String.Empty
        Dim stockRs As DAO.Recordset
        Dim soldQty As Double
        Dim productRs As DAO.Recordset
        Dim started As Integer
        Dim partyNo As Integer
        Dim pendingQty As Integer
        Dim orderedQty As Integer
        Dim saleRs As DAO.Recordset
        Dim productNo As Integer
        Dim orderRs As DAO.Recordset
        Dim pos As Integer
        Dim rowIdx As Short
        Dim salesPersonText As String = String.Empty

        Mytable3.Index = "party1"
        ' The running totals are reset first: Text8 is the row count, Text10 the sum and Text12
        ' the gross. Existing grid rows are not cleared, so new rows are appended after them.
        Form1001.Text8.Text = ""
        Form1001.Text9.Text = ""
        Form1001.Text11.Text = ""
        Form1001.Text12.Text = ""
        Form1001.Text10.Text = "0.00"
        Form1001.Text12.Text = "0.00"
        ' The checks run in this order: calculation choice, then effective date, each showing a
        ' message and setting focus. An empty salesperson exits without any message.
        If Form1001.Combo3.Text = "" Then
            MsgBox("Please Select The Calculation Choice !!!")
            Form1001.Combo3.Focus()
            Exit Sub
        End If

        If IsMaskDateBlank(Form1001.MaskEdBox1) Then
            MsgBox("Please Enter The Effective Date")
            Form1001.MaskEdBox1.Focus()
            Exit Sub
        End If
        salesPersonText = Form1001.Combo5.Text
        If salesPersonText = "" Then Exit Sub
        Dim textLen As Integer
        textLen = Len(salesPersonText)
        ' Uses the same last-space parse as CompanyOrderAdd, but stores the result in a Double.
        For pos = textLen To 1 Step -1
            If Mid(salesPersonText, pos, 1) = " " Then Exit For
        Next pos
        Dim salesPersonNo As Double
        salesPersonNo = Val(Mid(salesPersonText, pos + 1, Len(salesPersonText)))

        ' Both bounds are set to the effective date, so each BETWEEN covers that single day only.
        cdt2 = Format(CDate(Form1001.MaskEdBox1.Text), "dd/MM/yyyy")
        cdt1 = cdt2
        ' With a party number, only products whose company matches it are scanned. Otherwise every
        ' product is scanned, in name order.
        If Form1001.txtPartyNo.Text <> "" Then
            partyNo = Val(Form1001.txtPartyNo.Text)
            productRs = Db.OpenRecordset("Select product.* from product where company=" & LTrim(RTrim(Str(partyNo))) & " order by pname")
            If productRs.RecordCount > 0 Then
                productRs.MoveFirst()
            End If
        Else
            partyNo = 0
            productRs = Db.OpenRecordset("Select product.* from product order by pname")
            If productRs.RecordCount > 0 Then
                productRs.MoveFirst()
            End If
        End If
        started = 1
        Do While Not productRs.EOF
            productNo = productRs.Fields("pno1").Value
            ' The dd/MM/yyyy text is rebuilt as a #MM-dd-yyyy# literal: characters 4-5 give the
            ' month, 1-2 the day and 7-10 the year. The query sums quantity+free over this
            ' salesperson's company orders for the product. A NULL sum, when there are no rows,
            ' leaves orderedQty at 0.
            orderRs = Db.OpenRecordset("Select sum(quantity+free) As qwe1 from companyorderdetail where ((sno In (Select companyorder.sno from companyorder where (Date between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# And #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# And salespersonno =" & LTrim(RTrim(Str(salesPersonNo))) & "))) And (pno1=" & LTrim(RTrim(Str(productNo))) & "))")
            pendingQty = 0
            orderedQty = 0
            If Not IsDBNull(orderRs.Fields("qwe1").Value) Then
                orderedQty = orderRs.Fields("qwe1").Value
            End If
            ' Sales are summed the same way, counting quantity, free and replacement quantities.
            saleRs = Db.OpenRecordset("Select sum(quantity+freequantity+repqty) As qwe2 from saledetail where ((invno In (Select sale.invno from sale where (invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# And #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# And salespersonno =" & LTrim(RTrim(Str(salesPersonNo))) & "))) And (pno1=" & LTrim(RTrim(Str(productNo))) & "))")
            soldQty = 0
            If Not IsDBNull(saleRs.Fields("qwe2").Value) Then
                soldQty = saleRs.Fields("qwe2").Value
            End If
            ' Only a positive balance adds a row. Ordered 10 and sold 4 gives 6; ordered 4 and
            ' sold 10 gives -6, and no row is added.
            pendingQty = orderedQty - soldQty
            If pendingQty > 0 Then
                ' The Seek expects Mytable8's current index to be keyed by product number.
                ' Products that are not found are skipped.
                Mytable8.Seek("=", productNo)
                If Not Mytable8.NoMatch Then
                    stockRs = Db.OpenRecordset("Select stock.* from stock WHERE pno1=" & LTrim(RTrim(Str(productNo))) & " order by pno2 asc")
                    rateColumn = LTrim(RTrim(Form1001.Combo3.Text))
                    lineAmount = 0
                    ' The rate is read from the stock field named by Combo3's text, on the first
                    ' stock row in pno2 order, so that text must match a stock column name. For
                    ' example, 6 × 12.50 gives 75.
                    lineAmount = pendingQty * stockRs.Fields(rateColumn).Value
                    With Form1001
                        ' If txtCind is empty, the grid grows by one row and the new last row is
                        ' written. If txtCind holds a row index, that row is overwritten instead.
                        ' txtCind is cleared afterwards, so only the first product written uses
                        ' it. FixedRows stays 0 during the writes and is restored to 1.
                        rowIdx = .MSHFlexList.Rows
                        If .txtCind.Text = "" Then rowIdx = rowIdx + 1
                        .MSHFlexList.Rows = rowIdx
                        rowIdx = rowIdx - 1
                        If .txtCind.Text <> "" Then rowIdx = .txtCind.Text
                        .MSHFlexList.FixedRows = 0
                        .MSHFlexList.TextMatrix(rowIdx, 0) = Mytable8.Fields("pname").Value
                        .MSHFlexList.TextMatrix(rowIdx, 2) = LTrim(RTrim(Str(Mytable8.Fields("pack1").Value))) & " X " & LTrim(RTrim(Str(Mytable8.Fields("pack2").Value)))
                        .MSHFlexList.TextMatrix(rowIdx, 3) = LTrim(RTrim(Str(pendingQty)))
                        .MSHFlexList.TextMatrix(rowIdx, 4) = 0
                        .MSHFlexList.TextMatrix(rowIdx, 5) = Format(LTrim(RTrim(Str(stockRs.Fields(rateColumn).Value))), "########0.00")
                        .MSHFlexList.TextMatrix(rowIdx, 8) = Format(LTrim(RTrim(Str(lineAmount))), "########0.00")
                        .MSHFlexList.TextMatrix(rowIdx, 9) = " "
                        .MSHFlexList.TextMatrix(rowIdx, 10) = 0
                        .MSHFlexList.TextMatrix(rowIdx, 11) = " "
                        .MSHFlexList.TextMatrix(rowIdx, 12) = LTrim(RTrim(Str(Mytable8.Fields("pno1").Value)))
                        .txtCind.Text = ""
                        .MSHFlexList.FixedRows = 1
                    End With
                    ' Text8 counts the added rows, Text10 sums their amounts and Text12 copies
                    ' Text10.
                    Form1001.Text8.Text = Val(Form1001.Text8.Text) + 1
                    Form1001.Text10.Text = Format(Val(Form1001.Text10.Text) + lineAmount, "########0.00")
                    Form1001.Text12.Text = Format(Val(Form1001.Text10.Text), "########0.00")
                End If
            End If
            productRs.MoveNext()
        Loop
        MsgBox("Opening Carried Forward")
        lineAmount = 0
        rateColumn = Nothing
        stockRs = Nothing
        soldQty = 0
        saleRs = Nothing
        orderedQty = 0
        pendingQty = 0
        productNo = 0
        started = 0
        productRs = Nothing
        partyNo = 0
        orderRs = Nothing
        pos = 0
        salesPersonText = Nothing
    End Sub
End Module
