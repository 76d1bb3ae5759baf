' Builds fixed-width text for printing transfer-out and sale invoices. Each function reads invno
' from the current row of the recordset it is given. It then opens that invoice's detail rows on
' the shared G_Con connection. From those rows it either sums a per-line value into a 10-character
' right-aligned figure, or builds one string of per-group or per-company subtotals. The functions
' share no state, so they can be called in any order, but the caller's recordset must already sit
' on the invoice to print. Every function runs under On Error Resume Next, so a failing statement
' is skipped rather than raised.
Imports ADODB

Partial Module ModDos
    ''' <summary>
    ''' Values free goods on a transfer-out at MRP by summing mrp × freequantity over the invoice's
    ''' transferoutdetail lines. For example, lines of mrp 20 with 3 free and mrp 5 with 2 free give
    ''' 70, printed as "     70.00".
    ''' </summary>
    Public Function ToutPrintMrpTotalFree(ByVal MyTempSale As Recordset)
        On Error Resume Next
        Dim MyTempSalet As Recordset = New ADODB.Recordset
        Dim sGrp As String = String.Empty
        Dim vBillNo
        Dim mrpTotal As Double = 0
        vBillNo = MyTempSale.Fields("invno").Value
        ' LTrim drops leading spaces from the invoice number, and doubling single quotes keeps it
        ' a valid SQL literal. A static cursor is used so that RecordCount reports the real row
        ' count, which the next check depends on.
        MyTempSalet.Open("select transferoutdetail.* from transferoutdetail where invno ='" & Replace(LTrim(vBillNo), "'", "''") & "' order by recpos", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified, CommandTypeEnum.adCmdUnspecified)
        ' With no detail rows the loop is skipped and the total stays 0, which still prints as "
        ' 0.00".
        If MyTempSalet.RecordCount > 0 Then
            MyTempSalet.MoveFirst()
            While Not MyTempSalet.EOF
                mrpTotal = mrpTotal + (MyTempSalet.Fields("mrp").Value * MyTempSalet.Fields("freequantity").Value)
                MyTempSalet.MoveNext()
            End While
        End If
        ' Format gives at least one integer digit and exactly two decimals. RSet then left-pads
        ' the text to 10 characters so the figures line up in a print column, e.g. 123.5 becomes "
        ' 123.50".
        sGrp = RSet(Format(mrpTotal, "######0.00"), 10)

        ToutPrintMrpTotalFree = sGrp
    End Function
    ''' <summary>
    ''' Walks the lines the same way as ToutPrintMrpTotalFree, but multiplies mrp by the charged
    ''' quantity and leaves free units out.
    ''' </summary>
    Public Function ToutPrintMrpTotal(ByVal MyTempSale As Recordset)
        On Error Resume Next
        Dim MyTempSalet As Recordset = New ADODB.Recordset
        Dim sGrp As String = String.Empty
        Dim vBillNo
        Dim mrpTotal As Double = 0
        vBillNo = MyTempSale.Fields("invno").Value
        MyTempSalet.Open("select transferoutdetail.* from transferoutdetail where invno ='" & Replace(LTrim(vBillNo), "'", "''") & "' order by recpos", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified, CommandTypeEnum.adCmdUnspecified)
        If MyTempSalet.RecordCount > 0 Then
            MyTempSalet.MoveFirst()
            While Not MyTempSalet.EOF
                mrpTotal = mrpTotal + (MyTempSalet.Fields("mrp").Value * MyTempSalet.Fields("quantity").Value)
                MyTempSalet.MoveNext()
            End While
        End If
        sGrp = RSet(Format(mrpTotal, "######0.00"), 10)
        ToutPrintMrpTotal = sGrp
    End Function
    ''' <summary>
    ''' Counts charged and free units together at MRP, so a line with mrp 10, quantity 5 and
    ''' freequantity 1 adds 60.
    ''' </summary>
    Public Function ToutPrintMrpTotalWithFree(ByVal MyTempSale As Recordset)
        On Error Resume Next
        Dim MyTempSalet As Recordset = New ADODB.Recordset
        Dim sGrp As String = String.Empty
        Dim vBillNo
        Dim mrpTotal As Double = 0
        vBillNo = MyTempSale.Fields("invno").Value
        MyTempSalet.Open("select transferoutdetail.* from transferoutdetail where invno ='" & Replace(LTrim(vBillNo), "'", "''") & "' order by recpos", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified, CommandTypeEnum.adCmdUnspecified)
        If MyTempSalet.RecordCount > 0 Then
            MyTempSalet.MoveFirst()
            While Not MyTempSalet.EOF
                mrpTotal = mrpTotal + (MyTempSalet.Fields("mrp").Value * (MyTempSalet.Fields("quantity").Value + MyTempSalet.Fields("freequantity").Value))
                MyTempSalet.MoveNext()
            End While
        End If
        sGrp = RSet(Format(mrpTotal, "######0.00"), 10)

        ToutPrintMrpTotalWithFree = sGrp
    End Function

    ''' <summary>
    ''' Reads saledetail instead of transferoutdetail. Each line's value comes from
    ''' TaxCalOnAmtProduct, which is passed rate, mrp, quantity, freequantity, discountper and
    ''' taxper in that order. The results are summed and formatted as in the transfer-out functions.
    ''' </summary>
    Public Function SalePrintMrpTotal(ByVal MyTempSale As Recordset)
        On Error Resume Next
        Dim MyTempSalet As Recordset = New ADODB.Recordset
        Dim sGrp As String = String.Empty
        Dim vBillNo
        Dim mrpTotal As Double = 0
        vBillNo = MyTempSale.Fields("invno").Value
        MyTempSalet.Open("select saledetail.* from saledetail where invno ='" & Replace(LTrim(vBillNo), "'", "''") & "' order by recpos", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified, CommandTypeEnum.adCmdUnspecified)
        If MyTempSalet.RecordCount > 0 Then
            MyTempSalet.MoveFirst()
            While Not MyTempSalet.EOF
                mrpTotal = mrpTotal + TaxCalOnAmtProduct(MyTempSalet.Fields("rate").Value, MyTempSalet.Fields("mrp").Value, MyTempSalet.Fields("quantity").Value, MyTempSalet.Fields("freequantity").Value, MyTempSalet.Fields("discountper").Value, MyTempSalet.Fields("taxper").Value)
                MyTempSalet.MoveNext()
            End While
        End If

        sGrp = RSet(Format(mrpTotal, "######0.00"), 10)
        SalePrintMrpTotal = sGrp
    End Function
    ''' <summary>
    ''' The body matches SalePrintMrpTotal line for line, so for the same invoice both pass the same
    ''' six fields to TaxCalOnAmtProduct.
    ''' </summary>
    Public Function SalePrintMrpTotalWithFree(ByVal MyTempSale As Recordset)
        On Error Resume Next
        Dim MyTempSalet As Recordset = New ADODB.Recordset
        Dim sGrp As String = String.Empty
        Dim vBillNo
        Dim mrpTotal As Double = 0
        vBillNo = MyTempSale.Fields("invno").Value
        MyTempSalet.Open("select saledetail.* from saledetail where invno ='" & Replace(LTrim(vBillNo), "'", "''") & "' order by recpos", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified, CommandTypeEnum.adCmdUnspecified)
        If MyTempSalet.RecordCount > 0 Then
            MyTempSalet.MoveFirst()
            While Not MyTempSalet.EOF
                mrpTotal = mrpTotal + TaxCalOnAmtProduct(MyTempSalet.Fields("rate").Value, MyTempSalet.Fields("mrp").Value, MyTempSalet.Fields("quantity").Value, MyTempSalet.Fields("freequantity").Value, MyTempSalet.Fields("discountper").Value, MyTempSalet.Fields("taxper").Value)
                MyTempSalet.MoveNext()
            End While
        End If

        sGrp = RSet(Format(mrpTotal, "######0.00"), 10)
        SalePrintMrpTotalWithFree = sGrp
    End Function

    ''' <summary>
    ''' Values free units on a sale at MRP by summing mrp × freequantity over the invoice's
    ''' saledetail lines.
    ''' </summary>
    Public Function SalePrintMrpTotalFree(ByVal MyTempSale As Recordset)
        On Error Resume Next
        Dim MyTempSalet As Recordset = New ADODB.Recordset
        Dim sGrp
        Dim vBillNo
        Dim mrpTotal As Double = 0
        vBillNo = MyTempSale.Fields("invno").Value
        MyTempSalet.Open("select saledetail.* from saledetail where invno ='" & Replace(LTrim(vBillNo), "'", "''") & "' order by recpos", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified, CommandTypeEnum.adCmdUnspecified)
        If MyTempSalet.RecordCount > 0 Then
            MyTempSalet.MoveFirst()
            While Not MyTempSalet.EOF
                mrpTotal = mrpTotal + (MyTempSalet.Fields("mrp").Value * MyTempSalet.Fields("freequantity").Value)
                MyTempSalet.MoveNext()
            End While
        End If
        sGrp = RSet(Format(Val(mrpTotal), "######0.00"), 10)
        SalePrintMrpTotalFree = sGrp

    End Function
    ''' <summary>
    ''' Values free units at the selling rate rather than at MRP, so a line with rate 8 and 5 free
    ''' adds 40.
    ''' </summary>
    Public Function SalePrintSaleTotalFree(ByVal MyTempSale As Recordset)
        On Error Resume Next
        Dim MyTempSalet As Recordset = New ADODB.Recordset
        Dim sGrp
        Dim vBillNo
        Dim mrpTotal As Double = 0
        vBillNo = MyTempSale.Fields("invno").Value
        MyTempSalet.Open("select saledetail.* from saledetail where invno ='" & Replace(LTrim(vBillNo), "'", "''") & "' order by recpos", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified, CommandTypeEnum.adCmdUnspecified)
        If MyTempSalet.RecordCount > 0 Then
            MyTempSalet.MoveFirst()
            While Not MyTempSalet.EOF
                mrpTotal = mrpTotal + (MyTempSalet.Fields("rate").Value * MyTempSalet.Fields("freequantity").Value)
                MyTempSalet.MoveNext()
            End While
        End If
        sGrp = RSet(Format(Val(mrpTotal), "######0.00"), 10)
        SalePrintSaleTotalFree = sGrp
    End Function

    ''' <summary>
    ''' Returns one print line of per-product-group subtotals for a sale invoice. Each piece is two
    ''' spaces, up to 8 characters of the group name, " : ", and that group's sum of amount -
    ''' discount.
    ''' </summary>
    Public Function SalePrintGroupAmtWTax(ByVal MyTempSale As Recordset)
        On Error Resume Next
        Dim MyGrp, MyTempSalet2 As Recordset
        Dim sGrp
        Dim vBillNo
        Dim amttotal
        MyGrp = New ADODB.Recordset
        MyTempSalet2 = New ADODB.Recordset
        vBillNo = MyTempSale.Fields("invno").Value
        ' Lists each group row whose name matches the group of a product sold on this invoice;
        ' groups with no product on the invoice are never visited.
        MyGrp.Open("select groupname from group where groupname in (select product.groupname from product where pno1 in (select saledetail.pno1 from saledetail where invno ='" & Replace(LTrim(vBillNo), "'", "''") & "'))", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified, CommandTypeEnum.adCmdUnspecified)
        ' When no group matches, the result is never assigned and the function returns Nothing.
        If MyGrp.RecordCount > 0 Then
            MyGrp.MoveFirst()
            While Not MyGrp.EOF
                sGrp = MyGrp.Fields("groupname").Value
                ' One recordset object is reused for every group, so it must be closed before it
                ' is opened again; State 1 means open.
                If MyTempSalet2.State = 1 Then MyTempSalet2.Close()
                ' Sums the net line value (amount minus discount), but only for lines of this
                ' invoice whose product belongs to the current group.
                MyTempSalet2.Open("select sum(amount - discount) as tamt from saledetail where pno1 in(select product.pno1 from product where groupname ='" & Replace(LTrim(sGrp), "'", "''") & "') and invno ='" & Replace(LTrim(vBillNo), "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified, CommandTypeEnum.adCmdUnspecified)
                ' SUM gives NULL when no line matched, and such a group is left out of the output.
                If Not IsDBNull(MyTempSalet2.Fields("tAmt").Value) Then
                    amttotal = Format(MyTempSalet2.Fields("tAmt").Value, "########0.00")
                    ' amttotal is already a string, so + concatenates here. For example, groups
                    ' Tablets at 95 and Syrups at 40.5 give "  Tablets : 95.00  Syrups : 40.50".
                    SalePrintGroupAmtWTax = SalePrintGroupAmtWTax & ("  " & Mid(MyGrp.Fields("groupname").Value, 1, 8) & " : ") + amttotal
                End If
                MyGrp.MoveNext()
            End While
        End If
    End Function
    ''' <summary>
    ''' Follows the same pattern as SalePrintGroupAmtWTax, but groups by the company code stored on
    ''' each product, matched to party.pcode. Each piece is labelled with the party's prefby field
    ''' instead of a group name.
    ''' </summary>
    Public Function SalePrintCompAmtWTax(ByVal MyTempSale As Recordset)
        On Error Resume Next
        Dim MyGrp, MyTempSalet2 As Recordset
        Dim sGrp
        Dim vBillNo
        Dim amttotal
        MyGrp = New ADODB.Recordset
        MyTempSalet2 = New ADODB.Recordset
        vBillNo = MyTempSale.Fields("invno").Value
        ' Lists the party rows whose pcode appears as the company of any product sold on this
        ' invoice.
        MyGrp.Open("select party.pcode,party.pname,party.prefby from party where pcode in (select product.company from product where pno1 in (select saledetail.pno1 from saledetail where invno ='" & Replace(LTrim(vBillNo), "'", "''") & "'))", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified, CommandTypeEnum.adCmdUnspecified)
        If MyGrp.RecordCount > 0 Then
            MyGrp.MoveFirst()
            While Not MyGrp.EOF
                sGrp = MyGrp.Fields("pcode").Value
                If MyTempSalet2.State = 1 Then MyTempSalet2.Close()
                ' The company code is compared as a number. Str puts a leading space before a
                ' non-negative value and LTrim removes it, so 42 goes into the query as 42.
                MyTempSalet2.Open("select sum(amount - discount) as tamt from saledetail where pno1 in(select product.pno1 from product where company = " & LTrim(Str(sGrp)) & ") and invno ='" & Replace(LTrim(vBillNo), "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified, CommandTypeEnum.adCmdUnspecified)
                If Not IsDBNull(MyTempSalet2.Fields("tAmt").Value) Then
                    amttotal = Format(MyTempSalet2.Fields("tAmt").Value, "########0.00")
                    SalePrintCompAmtWTax = SalePrintCompAmtWTax & ("  " & Mid(MyGrp.Fields("prefby").Value, 1, 8) & " : ") + amttotal
                End If
                MyGrp.MoveNext()
            End While
        End If
    End Function
    ''' <summary>
    ''' Works like SalePrintGroupAmtWTax except that each group's figure includes tax. A line with
    ''' amount 100, tax 12 and discount 5 adds 107 here but 95 there.
    ''' </summary>
    Public Function SalePrintGroupAmt(ByVal MyTempSale As Recordset)
        On Error Resume Next
        Dim MyGrp, MyTempSalet2 As Recordset
        Dim sGrp
        Dim vBillNo
        Dim amttotal
        MyGrp = New ADODB.Recordset
        MyTempSalet2 = New ADODB.Recordset

        vBillNo = MyTempSale.Fields("invno").Value
        MyGrp.Open("select groupname from group where groupname in (select product.groupname from product where pno1 in (select saledetail.pno1 from saledetail where invno ='" & Replace(LTrim(vBillNo), "'", "''") & "'))", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified, CommandTypeEnum.adCmdUnspecified)
        If MyGrp.RecordCount > 0 Then
            MyGrp.MoveFirst()
            While Not MyGrp.EOF
                sGrp = MyGrp.Fields("groupname").Value
                If MyTempSalet2.State = 1 Then MyTempSalet2.Close()
                ' Tax is added before the discount is subtracted; the grouping and the NULL
                ' handling are the same as in SalePrintGroupAmtWTax.
                MyTempSalet2.Open("select sum(amount+tax - discount) as tamt from saledetail where pno1 in(select product.pno1 from product where groupname ='" & Replace(LTrim(sGrp), "'", "''") & "') and invno ='" & Replace(LTrim(vBillNo), "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified, CommandTypeEnum.adCmdUnspecified)
                If Not IsDBNull(MyTempSalet2.Fields("tAmt").Value) Then
                    amttotal = Format(MyTempSalet2.Fields("tAmt").Value, "########0.00")
                    SalePrintGroupAmt = SalePrintGroupAmt & ("  " & Mid(MyGrp.Fields("groupname").Value, 1, 8) & " : ") + amttotal
                End If
                MyGrp.MoveNext()
            End While
        End If
    End Function
    ''' <summary>
    ''' Company-wise counterpart of SalePrintGroupAmt. It sums amount + tax - discount for each
    ''' product company on the invoice and labels each figure with up to 8 characters of prefby.
    ''' </summary>
    Public Function SalePrintCompAmt(ByVal MyTempSale As Recordset)
        On Error Resume Next
        Dim MyGrp, MyTempSalet2 As Recordset
        Dim sGrp
        Dim vBillNo
        Dim amttotal
        MyGrp = New ADODB.Recordset
        MyTempSalet2 = New ADODB.Recordset

        vBillNo = MyTempSale.Fields("invno").Value
        MyGrp.Open("select party.pcode,party.pname,party.prefby from party where pcode in (select product.company from product where pno1 in (select saledetail.pno1 from saledetail where invno ='" & Replace(LTrim(vBillNo), "'", "''") & "'))", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified, CommandTypeEnum.adCmdUnspecified)
        If MyGrp.RecordCount > 0 Then
            MyGrp.MoveFirst()
            While Not MyGrp.EOF
                sGrp = MyGrp.Fields("pcode").Value
                ' The same close-before-reopen step as in the group functions, since this
                ' recordset object is opened once for each company.
                If MyTempSalet2.State = 1 Then MyTempSalet2.Close()
                MyTempSalet2.Open("select sum(amount+tax - discount) as tamt from saledetail where pno1 in(select product.pno1 from product where company = " & LTrim(Str(sGrp)) & ") and invno ='" & Replace(LTrim(vBillNo), "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified, CommandTypeEnum.adCmdUnspecified)
                If Not IsDBNull(MyTempSalet2.Fields("tAmt").Value) Then
                    amttotal = Format(MyTempSalet2.Fields("tAmt").Value, "########0.00")
                    SalePrintCompAmt = SalePrintCompAmt & ("  " & Mid(MyGrp.Fields("prefby").Value, 1, 8) & " : ") + amttotal
                End If
                MyGrp.MoveNext()
            End While
        End If

    End Function
End Module
