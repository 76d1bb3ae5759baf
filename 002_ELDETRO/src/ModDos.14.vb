' Computes totals printed on stock-transfer, sale, packing-slip and replacement documents. Each
' function reads the document key from the header recordset passed in, queries the matching detail
' rows on the shared connection G_Con, and adds up one expression per row. The functions share no
' state and can be called in any order, as long as the header recordset is positioned on the
' wanted row. Results come back as formatted strings, most of them right-aligned to ten
' characters. Every function uses On Error Resume Next, so errors are not raised to the caller.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System
Imports ADODB
Imports ADOX

Partial Module ModDos

    ''' <summary>
    ''' Counts the cases in a stock transfer. For each detail row, the units (quantity +
    ''' freequantity + repqty) are divided by the product's noofcase, and only the whole cases are
    ''' kept. For example, 25 units with noofcase 12 gives Int(25/12) = 2, while 24 units gives
    ''' exactly 2. A negative noofcase multiplies the units by its absolute value instead. The
    ''' running sum is returned as a left-trimmed string.
    ''' </summary>
    Function ToutPrintCasesTotal(ByVal MyTempSale As ADODB.Recordset) As Object
        'TO TOTAL CASES IN A STOCK TRANSFER
        On Error Resume Next
        Dim TTotal, tinvno, cases, tpno1, tnoofcase, tCases, quantity As Object
        Dim RsTemp1 As New ADODB.Recordset
        Dim RsTemp2 As New ADODB.Recordset

        TTotal = 0

        tinvno = MyTempSale.Fields("invno").Value

        ' The invoice number is left-trimmed and its apostrophes are doubled so it stays inside
        ' the SQL string literal. Rows come back in recpos order.
        RsTemp1.Open("select transferoutdetail.* from transferoutdetail where invno ='" & Replace(LTrim(tinvno), "'", "''") & "' order by recpos", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)


        If RsTemp1.RecordCount > 0 Then
            RsTemp1.MoveFirst()
            cases = 0
            Do While RsTemp1.EOF = False
                tpno1 = RsTemp1.Fields("pno1").Value
                ' RsTemp2 is reused for every detail row, so it must be closed before it is
                ' reopened; ADO raises an error when Open is called on an open recordset.
                If RsTemp2.State = 1 Then RsTemp2.Close()
                ' pno1 is numeric and goes into the SQL unquoted. Str puts a leading space before
                ' non-negative numbers, which the trims remove.
                RsTemp2.Open("select noofcase from product where pno1 =" & LTrim(RTrim(Str(tpno1))), G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                tnoofcase = RsTemp2.Fields("noofcase").Value
                If tnoofcase >= 0 Then
                    ' Tests for an exact multiple by comparing the quotient with its integer part.
                    ' For example, 24/12 = 2 equals Int(2), but 25/12 = 2.083 does not equal 2.
                    If (RsTemp1.Fields("quantity").Value + RsTemp1.Fields("freequantity").Value + RsTemp1.Fields("repqty").Value) / tnoofcase = Int((RsTemp1.Fields("quantity").Value + RsTemp1.Fields("freequantity").Value + RsTemp1.Fields("repqty").Value) / tnoofcase) Then
                        ' Format returns a string here. With Option Strict Off, the late-bound
                        ' addition into TTotal below turns it back into a number.
                        cases = Format((RsTemp1.Fields("quantity").Value + RsTemp1.Fields("freequantity").Value + RsTemp1.Fields("repqty").Value) / tnoofcase, "########0")
                    Else
                        tCases = Int((RsTemp1.Fields("quantity").Value + RsTemp1.Fields("freequantity").Value + RsTemp1.Fields("repqty").Value) / tnoofcase)
                        quantity = (RsTemp1.Fields("quantity").Value + RsTemp1.Fields("freequantity").Value + RsTemp1.Fields("repqty").Value) Mod tnoofcase
                        cases = tCases
                    End If
                Else
                    ' Negative noofcase branch. For example, 5 units with noofcase -2 gives 5 * 2
                    ' = 10, formatted as "10.00".
                    cases = Format((RsTemp1.Fields("quantity").Value + RsTemp1.Fields("freequantity").Value + RsTemp1.Fields("repqty").Value) * (tnoofcase * (-1)), "########0.00")
                End If
                ' cases may hold a string or a number, depending on the branch above. The
                ' late-bound + treats both as numbers.
                TTotal = TTotal + cases
                RsTemp1.MoveNext()
            Loop
        End If

        ' Str gives a leading space for non-negative totals, and LTrim strips it, so 7 is returned
        ' as "7".
        ToutPrintCasesTotal = LTrim(Str(TTotal))

    End Function

    ''' <summary>
    ''' Sums mrp * repqty over the sale's detail rows. For example, mrp 12.5 with repqty 4 adds 50.
    ''' Unlike most functions here, the result is not padded to ten characters.
    ''' </summary>
    Function SaleRplTotalMrp(ByVal MyTempSale As ADODB.Recordset) As Object
        On Error Resume Next
        Dim tinvno As Object
        Dim Txt4 As Object, FINRESULT As Object
        Dim RsTemp As New ADODB.Recordset

        tinvno = MyTempSale.Fields("invno").Value

        RsTemp.Open("select saledetail.* from saledetail where invno ='" & Replace(LTrim(tinvno), "'", "''") & "' order by recpos", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        ' TOTAL stays 0 when no detail rows match, so an invoice with no detail rows returns
        ' "0.00".
        Dim TOTAL As Double = 0
        If RsTemp.RecordCount > 0 Then
            RsTemp.MoveFirst()
            TOTAL = 0
            Do While RsTemp.EOF = False
                TOTAL = TOTAL + (RsTemp.Fields("mrp").Value * RsTemp.Fields("repqty").Value)
                RsTemp.MoveNext()
            Loop
        End If
        ' The pattern always keeps at least one integer digit and two decimals, with no thousands
        ' separator. For example, 0 gives "0.00" and 1234.5 gives "1234.50".
        Txt4 = Format(TOTAL, "######0.00")

        FINRESULT = Txt4

        Return FINRESULT

    End Function

    ''' <summary>
    ''' Sums mrp * quantity over the packing slip's rows. There is no ORDER BY, because row order
    ''' does not change a sum. The result is not padded.
    ''' </summary>
    Function PackingSlipMrpTotal(ByVal MyTempSale As ADODB.Recordset) As Object
        On Error Resume Next
        Dim tinvno As Object
        Dim Txt4 As Object, FINRESULT As Object
        Dim RsTemp As New ADODB.Recordset

        tinvno = MyTempSale.Fields("invno").Value

        RsTemp.Open("select packdetail.* from packdetail where invno ='" & Replace(LTrim(tinvno), "'", "''") & "' ", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        Dim TOTAL As Double = 0
        If RsTemp.RecordCount > 0 Then
            RsTemp.MoveFirst()
            TOTAL = 0
            Do While RsTemp.EOF = False
                TOTAL = TOTAL + (RsTemp.Fields("mrp").Value * RsTemp.Fields("quantity").Value)
                RsTemp.MoveNext()
            Loop
        End If
        Txt4 = Format(TOTAL, "######0.00")

        FINRESULT = Txt4

        Return FINRESULT

    End Function

    ''' <summary>
    ''' Same as PackingSlipMrpTotal, but multiplies mrp by freequantity only, so it values just the
    ''' free goods.
    ''' </summary>
    Function PackingSlipMrpTotalFree(ByVal MyTempSale As ADODB.Recordset) As Object
        On Error Resume Next
        Dim tinvno As Object
        Dim Txt4 As Object, FINRESULT As Object
        Dim RsTemp As New ADODB.Recordset

        tinvno = MyTempSale.Fields("invno").Value

        RsTemp.Open("select packdetail.* from packdetail where invno ='" & Replace(LTrim(tinvno), "'", "''") & "' ", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        Dim TOTAL As Double = 0
        If RsTemp.RecordCount > 0 Then
            RsTemp.MoveFirst()
            TOTAL = 0
            Do While RsTemp.EOF = False
                TOTAL = TOTAL + (RsTemp.Fields("mrp").Value * RsTemp.Fields("freequantity").Value)
                RsTemp.MoveNext()
            Loop
        End If
        Txt4 = Format(TOTAL, "######0.00")

        FINRESULT = Txt4

        Return FINRESULT

    End Function

    ''' <summary>
    ''' Values paid and free goods together. For example, mrp 20 with quantity 3 and freequantity 1
    ''' adds 20 * 4 = 80.
    ''' </summary>
    Function PackingSlipMrpTotalWithFree(ByVal MyTempSale As ADODB.Recordset) As Object
        On Error Resume Next
        Dim tinvno As Object
        Dim Txt4 As Object, FINRESULT As Object
        Dim RsTemp As New ADODB.Recordset

        tinvno = MyTempSale.Fields("invno").Value

        RsTemp.Open("select packdetail.* from packdetail where invno ='" & Replace(LTrim(tinvno), "'", "''") & "' ", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        Dim TOTAL As Double = 0
        If RsTemp.RecordCount > 0 Then
            RsTemp.MoveFirst()
            TOTAL = 0
            Do While RsTemp.EOF = False
                TOTAL = TOTAL + (RsTemp.Fields("mrp").Value * (RsTemp.Fields("quantity").Value + RsTemp.Fields("freequantity").Value))
                RsTemp.MoveNext()
            Loop
        End If
        ' RSet pads on the left to ten characters, so 80 becomes five spaces followed by "80.00".
        ' A longer string keeps only its leftmost ten characters, so 12345678.90 becomes
        ' "12345678.9".
        Txt4 = RSet(Format(TOTAL, "######0.00"), 10)

        FINRESULT = Txt4

        Return FINRESULT

    End Function

    ''' <summary>
    ''' Values the free goods on a stock transfer at rate rather than mrp: rate * freequantity for
    ''' each transferoutdetail row, right-aligned to ten characters.
    ''' </summary>
    Function ToutPrintSaleTotalFree(ByVal MyTempSale As ADODB.Recordset) As Object
        On Error Resume Next
        Dim tinvno As Object, FINRESULT As Object
        Dim RsTemp As New ADODB.Recordset
        Dim Txt4 As String = String.Empty

        tinvno = MyTempSale.Fields("invno").Value

        RsTemp.Open("select transferoutdetail.* from transferoutdetail where invno ='" & Replace(LTrim(tinvno), "'", "''") & "' order by recpos", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        Dim TOTAL As Double = 0
        If RsTemp.RecordCount > 0 Then
            RsTemp.MoveFirst()
            TOTAL = 0
            Do While RsTemp.EOF = False
                TOTAL = TOTAL + (RsTemp.Fields("rate").Value * RsTemp.Fields("freequantity").Value)
                RsTemp.MoveNext()
            Loop
        End If
        Txt4 = RSet(Format(TOTAL, "######0.00"), 10)

        FINRESULT = Txt4

        Return FINRESULT

    End Function


    ''' <summary>
    ''' Per row, takes discount and subtracts both discountrs and disfornet, which are totalled
    ''' separately by the two functions below. For example, discount 15, discountrs 5 and disfornet
    ''' 3 add 7.
    ''' </summary>
    Function SalePrintDiscountTotal(ByVal MyTempSale As ADODB.Recordset) As Object
        On Error Resume Next
        Dim tinvno As Object, FINRESULT As Object
        Dim RsTemp As New ADODB.Recordset
        Dim Txt4 As String = String.Empty

        tinvno = MyTempSale.Fields("invno").Value

        RsTemp.Open("select saledetail.* from saledetail where invno ='" & Replace(LTrim(tinvno), "'", "''") & "' order by recpos", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        Dim TOTAL As Double = 0
        If RsTemp.RecordCount > 0 Then
            RsTemp.MoveFirst()
            TOTAL = 0
            Do While RsTemp.EOF = False
                TOTAL = TOTAL + (RsTemp.Fields("discount").Value - RsTemp.Fields("discountrs").Value - RsTemp.Fields("disfornet").Value)
                RsTemp.MoveNext()
            Loop
        End If
        Txt4 = RSet(Format(TOTAL, "######0.00"), 10)

        FINRESULT = Txt4

        Return FINRESULT

    End Function

    ''' <summary>
    ''' Plain sum of the disfornet column over the sale's detail rows, right-aligned to ten
    ''' characters.
    ''' </summary>
    Function SalePrintDisForNetTotal(ByVal MyTempSale As ADODB.Recordset) As Object
        On Error Resume Next
        Dim tinvno As Object, FINRESULT As Object
        Dim RsTemp As New ADODB.Recordset
        Dim Txt4 As String = String.Empty

        Dim TOTAL As Double = 0
        tinvno = MyTempSale.Fields("invno").Value

        RsTemp.Open("select saledetail.* from saledetail where invno ='" & Replace(LTrim(tinvno), "'", "''") & "' order by recpos", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        If RsTemp.RecordCount > 0 Then
            RsTemp.MoveFirst()
            TOTAL = 0
            Do While RsTemp.EOF = False
                TOTAL = TOTAL + RsTemp.Fields("disfornet").Value
                RsTemp.MoveNext()
            Loop
        End If
        Txt4 = RSet(Format(TOTAL, "######0.00"), 10)

        FINRESULT = Txt4

        Return FINRESULT

    End Function

    ''' <summary>
    ''' Plain sum of the discountrs column over the sale's detail rows, right-aligned to ten
    ''' characters.
    ''' </summary>
    Function SalePrintDiscountRsTotal(ByVal MyTempSale As ADODB.Recordset) As Object
        On Error Resume Next
        Dim tinvno As Object, FINRESULT As Object
        Dim RsTemp As New ADODB.Recordset
        Dim Txt4 As String = String.Empty

        Dim TOTAL As Double = 0
        tinvno = MyTempSale.Fields("invno").Value

        RsTemp.Open("select saledetail.* from saledetail where invno ='" & Replace(LTrim(tinvno), "'", "''") & "' order by recpos", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        If RsTemp.RecordCount > 0 Then
            RsTemp.MoveFirst()
            TOTAL = 0
            Do While RsTemp.EOF = False
                TOTAL = TOTAL + RsTemp.Fields("discountrs").Value
                RsTemp.MoveNext()
            Loop
        End If
        Txt4 = RSet(Format(TOTAL, "######0.00"), 10)

        FINRESULT = Txt4

        Return FINRESULT

    End Function

    ''' <summary>
    ''' Replacement-in totals are keyed on the numeric creditno field rather than invno. The key
    ''' goes into the SQL unquoted, after Str and LTrim, and rows are read in autoinc order.
    ''' </summary>
    Function ReplaceInPrintMrpTotal(ByVal MyTempSale As ADODB.Recordset) As Object
        On Error Resume Next
        Dim invno As Object, FINRESULT As Object
        Dim RsTemp As New ADODB.Recordset
        Dim Txt4 As String = String.Empty

        Dim TOTAL As Double = 0
        invno = MyTempSale.Fields("creditno").Value

        ' Because the key is built with Str, a non-numeric creditno makes the query fail. Under
        ' Resume Next, that failure does not reach the caller.
        RsTemp.Open("select replaceindetail.* from replaceindetail where creditno =" & LTrim(Str(invno)) & " order by autoinc", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        If RsTemp.RecordCount > 0 Then
            RsTemp.MoveFirst()
            TOTAL = 0
            Do While RsTemp.EOF = False
                TOTAL = TOTAL + (RsTemp.Fields("mrp").Value * RsTemp.Fields("quantity").Value)
                RsTemp.MoveNext()
            Loop
        End If
        Txt4 = RSet(Format(TOTAL, "######0.00"), 10)

        FINRESULT = Txt4

        Return FINRESULT

    End Function

    ''' <summary>
    ''' Adds quantity and quantityfree before multiplying by mrp. Note that the free column is named
    ''' quantityfree in replaceindetail but freequantity in the other detail tables.
    ''' </summary>
    Function ReplaceInPrintMrpTotalWithFree(ByVal MyTempSale As ADODB.Recordset) As Object
        On Error Resume Next
        Dim invno As Object, FINRESULT As Object
        Dim RsTemp As New ADODB.Recordset
        Dim Txt4 As String = String.Empty

        invno = MyTempSale.Fields("creditno").Value

        RsTemp.Open("select replaceindetail.* from replaceindetail where creditno =" & LTrim(Str(invno)) & " order by autoinc", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        Dim TOTAL As Double = 0
        If RsTemp.RecordCount > 0 Then
            RsTemp.MoveFirst()
            TOTAL = 0
            Do While RsTemp.EOF = False
                TOTAL = TOTAL + (RsTemp.Fields("mrp").Value * (RsTemp.Fields("quantity").Value + RsTemp.Fields("quantityfree").Value))
                RsTemp.MoveNext()
            Loop
        End If
        Txt4 = RSet(Format(TOTAL, "######0.00"), 10)

        FINRESULT = Txt4

        Return FINRESULT

    End Function

    ''' <summary>
    ''' Values only the free quantity on a replacement-in document. TOTAL starts at 0 from its
    ''' declaration, so it is not reset again before the loop.
    ''' </summary>
    Function ReplaceInPrintMrpTotalFree(ByVal MyTempSale As ADODB.Recordset) As Object
        On Error Resume Next
        Dim invno As Object, FINRESULT As Object
        Dim RsTemp As New ADODB.Recordset
        Dim Txt4 As String = String.Empty

        Dim TOTAL As Double = 0
        invno = MyTempSale.Fields("creditno").Value

        RsTemp.Open("select replaceindetail.* from replaceindetail where creditno =" & LTrim(Str(invno)) & " order by autoinc", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        If RsTemp.RecordCount > 0 Then
            RsTemp.MoveFirst()
            Do While RsTemp.EOF = False
                TOTAL = TOTAL + (RsTemp.Fields("mrp").Value * RsTemp.Fields("quantityfree").Value)
                RsTemp.MoveNext()
            Loop
        End If
        Txt4 = RSet(Format(TOTAL, "######0.00"), 10)

        FINRESULT = Txt4

        Return FINRESULT

    End Function

    ''' <summary>
    ''' Replacement-out detail is matched on a numeric invno placed unquoted in the SQL, unlike the
    ''' sale and packing tables, where invno is quoted as text.
    ''' </summary>
    Function ReplaceOutPrintMrpTotal(ByVal MyTempSale As ADODB.Recordset) As Object
        On Error Resume Next
        Dim invno As Object, FINRESULT As Object
        Dim RsTemp As New ADODB.Recordset
        Dim Txt4 As String = String.Empty

        Dim TOTAL As Double = 0
        invno = MyTempSale.Fields("invno").Value

        RsTemp.Open("select replaceoutdetail.* from replaceoutdetail where invno =" & LTrim(Str(invno)) & " order by autoinc", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        If RsTemp.RecordCount > 0 Then
            RsTemp.MoveFirst()
            Do While RsTemp.EOF = False
                TOTAL = TOTAL + (RsTemp.Fields("mrp").Value * RsTemp.Fields("quantity").Value)
                RsTemp.MoveNext()
            Loop
        End If
        Txt4 = RSet(Format(TOTAL, "######0.00"), 10)

        FINRESULT = Txt4

        Return FINRESULT

    End Function

    ''' <summary>
    ''' Values paid plus free goods on a replacement-out document: mrp * (quantity + freequantity)
    ''' for each row, right-aligned to ten characters.
    ''' </summary>
    Function ReplaceOutPrintMrpTotalWithFree(ByVal MyTempSale As ADODB.Recordset) As Object
        On Error Resume Next
        Dim invno As Object, FINRESULT As Object
        Dim RsTemp As New ADODB.Recordset
        Dim Txt4 As String = String.Empty

        Dim TOTAL As Double = 0
        invno = MyTempSale.Fields("invno").Value

        RsTemp.Open("select replaceoutdetail.* from replaceoutdetail where invno =" & LTrim(Str(invno)) & " order by autoinc", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        If RsTemp.RecordCount > 0 Then
            RsTemp.MoveFirst()
            Do While RsTemp.EOF = False
                TOTAL = TOTAL + (RsTemp.Fields("mrp").Value * (RsTemp.Fields("quantity").Value + RsTemp.Fields("freequantity").Value))
                RsTemp.MoveNext()
            Loop
        End If
        Txt4 = RSet(Format(TOTAL, "######0.00"), 10)

        FINRESULT = Txt4

        Return FINRESULT

    End Function

    ''' <summary>
    ''' Values only the free goods on a replacement-out document: mrp * freequantity for each row,
    ''' right-aligned to ten characters.
    ''' </summary>
    Function ReplaceOutPrintMrpTotalFree(ByVal MyTempSale As ADODB.Recordset) As Object
        On Error Resume Next
        Dim invno As Object, FINRESULT As Object
        Dim RsTemp As New ADODB.Recordset
        Dim Txt4 As String = String.Empty

        invno = MyTempSale.Fields("invno").Value

        RsTemp.Open("select replaceoutdetail.* from replaceoutdetail where invno =" & LTrim(Str(invno)) & " order by autoinc", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        Dim TOTAL As Double = 0
        If RsTemp.RecordCount > 0 Then
            RsTemp.MoveFirst()
            Do While RsTemp.EOF = False
                TOTAL = TOTAL + (RsTemp.Fields("mrp").Value * RsTemp.Fields("freequantity").Value)
                RsTemp.MoveNext()
            Loop
        End If
        Txt4 = RSet(Format(TOTAL, "######0.00"), 10)

        FINRESULT = Txt4

        Return FINRESULT

    End Function

End Module
