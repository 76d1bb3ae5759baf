' Prints the adjustment lines for a credit note and spells whole rupee amounts in words using the
' crore, lakh, thousand and hundred grouping. CreditAdjustmentPrint reads the adjustment rows
' linked to a credit number. For each row it looks up the target document's date and total in a
' table chosen by the row's type, then writes one line to file number 1, which the caller must
' already have open. RupeesInWords splits a number into its decimal digits and walks them from the
' most significant group down. It hands each one- or two-digit chunk to conv, which appends the
' matching English word to the rps string passed by reference.
Partial Module ModDos

    Public Function CreditAdjustmentPrint(ByVal MyTempSale As ADODB.Recordset) As Object
        ' A failing query or a missing field does not stop the loop. The failing statement is
        ' skipped and execution carries on with the next one, so a detail line may still be
        ' written with blank parts.
        On Error Resume Next
        Dim count = 0
        Dim totlines As Object
        Dim MyRecordset As New ADODB.Recordset
        Dim MyRecordset1 As New ADODB.Recordset
        ' Only adjustvalue rows whose fromno equals the credit number and whose type is 3 are
        ' read. Single quotes in the number are doubled so they stay inside the SQL literal. The
        ' static cursor makes RecordCount known before the loop.
        MyRecordset.Open("select adjustvalue.* from adjustvalue where fromno ='" & Replace(MyTempSale.Fields("creditno").Value & "", "'", "''") & "' and type = 3", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified, -1)
        If MyRecordset.RecordCount > 0 Then
            MyRecordset.MoveFirst()
            While Not MyRecordset.EOF
                totlines = MyRecordset.Fields("totype").Value
                ' The second recordset is reused for each adjustment row, so it must be closed
                ' first. Opening an already open recordset raises an error, which would be skipped
                ' here and leave the previous row's data in place.
                If MyRecordset1.State = ADODB.ObjectStateEnum.adStateOpen Then MyRecordset1.Close()
                ' Only these four totype values produce output; any other value prints nothing for
                ' that row.
                If totlines = "Distribution" Then
                    MyRecordset1.Open("select gross,invdate from sale where invno='" & Replace(MyRecordset.Fields("tono").Value & "", "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified, -1)
                    count = count + 1
                    ' Chr(15) is written at column 1 ahead of every detail line.
                    Print(1, TAB(1), Chr(15))
                    ' The date prints as two-digit day/month/year and the amounts with two
                    ' decimals, so a gross of 1234.5 prints as 1234.50.
                    Print(1, "[#]Inv. No.:", Trim(MyRecordset.Fields("tono").Value) & "  " & "Dt.:" & Format(MyRecordset1.Fields("invdate").Value, "DD/MM/YY") & " " & "Total:" & Format(Trim(MyRecordset1.Fields("gross").Value), "########0.00") & " " & "Adj. Amt.:" & Format(Trim(MyRecordset.Fields("amount").Value), "#######0.00"))
                ElseIf totlines = "TransferOut" Then
                    MyRecordset1.Open("select gross,invdate from transferout where invno='" & Replace(MyRecordset.Fields("tono").Value & "", "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified, -1)
                    count = count + 1
                    Print(1, TAB(1), Chr(15))
                    Print(1, "[#]Inv. No.:", Trim(MyRecordset.Fields("tono").Value) & "  " & "Dt.:" & Format(MyRecordset1.Fields("invdate").Value, "DD/MM/YY") & " " & "Total:" & Format(Trim(MyRecordset1.Fields("gross").Value), "########0.00") & " " & "Adj. Amt.:" & Format(Trim(MyRecordset.Fields("amount").Value), "#######0.00"))
                ElseIf totlines = "Opening" Then
                    ' Opening balances are matched on no1, and their date and dramount columns
                    ' stand in for the invoice date and total.
                    MyRecordset1.Open("select date,dramount from openingbalance where no1='" & Replace(MyRecordset.Fields("tono").Value & "", "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified, -1)
                    count = count + 1
                    Print(1, TAB(1), Chr(15))
                    Print(1, "[#]Inv. No.:", Trim(MyRecordset.Fields("tono").Value) & "  " & "Dt.:" & Format(MyRecordset1.Fields("date").Value, "DD/MM/YY") & " " & "Total:" & Format(Trim(MyRecordset1.Fields("dramount").Value), "########0.00") & " " & "Adj. Amt.:" & Format(Trim(MyRecordset.Fields("amount").Value), "#######0.00"))
                ElseIf totlines = "Journal" Then
                    ' A journal has several detail lines, so the total is the sum of its positive
                    ' debit amounts and the date is the latest mdate. Both are aliased to invdate
                    ' and gross so the print line matches the invoice branches.
                    MyRecordset1.Open("select max(mdate) as invdate, sum(dramount) as gross from journaldetail where mno='" & Replace(MyRecordset.Fields("tono").Value & "", "'", "''") & "' and dramount > 0", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified, -1)
                    count = count + 1
                    Print(1, TAB(1), Chr(15))
                    Print(1, "[#]Jrl. No.:", Trim(MyRecordset.Fields("tono").Value) & "  " & "Dt.:" & Format(MyRecordset1.Fields("invdate").Value, "DD/MM/YY") & " " & "Total:" & Format(Trim(MyRecordset1.Fields("gross").Value), "########0.00") & " " & "Adj. Amt.:" & Format(Trim(MyRecordset.Fields("amount").Value), "#######0.00"))
                End If
                MyRecordset.MoveNext()
            End While
        End If
        ' The return value is always a single space; the real output is what was written to file
        ' 1.
        Return " "
    End Function


    ''' <summary>
    ''' Both arguments are ByRef, so the caller's C is truncated in place and rps is overwritten.
    ''' The words carry a leading space; for example, 12345 gives " Twelve Thousand Three Hundred
    ''' Forty Five".
    ''' </summary>
    Function RupeesInWords(ByRef C As Double, ByRef rps As String) As String
        Dim xAnt As Object
        Dim i As String = String.Empty
        Dim E As Object
        Dim S As Object
        Dim Narration As String = String.Empty
        Dim Z(10) As Object
        Dim Z1 As Object
        ' Int drops any fraction, so 12345.99 is spelled as 12345. Zero or a negative value skips
        ' the whole conversion and returns an empty string.
        C = Int(C)
        rps = ""

        If C > 0 Then

            ' Str puts a leading space before positive numbers, so trimming it lets Len count
            ' digits only.
            i = LTrim(RTrim(Str(C)))
            S = Len(i)

            Dim J2 As Object = 1
            ' Z(1) to Z(S) receive the digits, most significant first; Z(0) is not used.
            For E = 1 To S Step 1
                Narration = Mid(i, E, 1)
                Z1 = Val(Narration)
                Z(J2) = Z1
                J2 += 1
            Next
            ' E points at the next unread digit and S counts the digits still left. Each block
            ' below consumes its group and lowers S. The blocks are tested in descending order, so
            ' the next group is picked up in the same pass.
            E = 1
            While S <> 0
                ' With nine digits, the first two form the crore count.
                If S = 9 Then

                    Dim W As Long
                    xAnt = Z(E)
                    W = xAnt * 10 + Z(E + 1)

                    ' Values below 20 have a single word in conv. Larger ones are spoken as a tens
                    ' word followed by a units word.
                    If W < 20 Then
                        Dim ShortWords As Short = CShort(W)
                        conv(ShortWords, rps)
                        W = ShortWords
                        rps = rps & " Crore"
                        E = E + 2
                        S = S - 2
                    Else
                        xAnt = Z(E)
                        W = xAnt * 10
                        Dim ShortWords As Short = W
                        conv(ShortWords, rps)
                        W = ShortWords
                        E = E + 1
                        xAnt = Z(E)
                        Dim ShortWords1 As Short = xAnt
                        conv(ShortWords1, rps)
                        xAnt = ShortWords1
                        rps = rps & " Crore"
                        E = E + 1
                        S = S - 2
                    End If
                End If

                ' With eight digits, the leading digit alone is the crore count, and being the
                ' first digit it is never zero.
                If S = 8 Then

                    xAnt = Z(E)
                    E = E + 1
                    Dim ShortWords As Short = CShort(xAnt)
                    conv(ShortWords, rps)
                    xAnt = ShortWords
                    rps = rps & " Crore"
                    S = S - 1
                End If

                If S = 7 Then

                    Dim W As Long
                    xAnt = Z(E)

                    W = xAnt * 10 + Z(E + 1)
                    ' A zero pair such as "00" also falls to the Else branch, where conv adds
                    ' nothing for either digit.
                    If W < 20 And W > 0 Then
                        Dim ShortWords As Short = CShort(W)
                        conv(ShortWords, rps)
                        W = ShortWords
                        rps = rps & " Lakh"
                        E = E + 2
                        S = S - 2
                    Else
                        Dim W2 As Object
                        xAnt = Z(E)
                        W2 = Z(E)
                        ' W2 rebuilds the two-digit value as text and then number: digits 2 and 0
                        ' give "20", and "20" + 0 is added numerically to 20 through late binding.
                        W2 = LTrim(Str(Val(W2) * 10))
                        xAnt = xAnt * 10
                        Dim ShortWords As Short = xAnt
                        conv(ShortWords, rps)
                        xAnt = ShortWords
                        E = E + 1
                        W2 = W2 + Z(E)
                        xAnt = Z(E)
                        Dim ShortWords1 As Short = xAnt
                        conv(ShortWords1, rps)
                        xAnt = ShortWords1
                        ' " Lakh" is added only when the pair is non-zero. For example, 2500000
                        ' gives " Twenty Five Lakh", while 10005000 gives " One Crore Five
                        ' Thousand" with no lakh word for its "00".
                        If xAnt <> 0 Or (W2 Mod 10 = 0 And W2 > 0) Then
                            rps = rps & " Lakh"
                        End If
                        E = E + 1
                        S = S - 2
                    End If
                End If

                ' The single leading lakh digit gets " Lakh" only when it is non-zero.
                If S = 6 Then
                    xAnt = Z(E)
                    E = E + 1
                    Dim ShortWords As Short = xAnt
                    conv(ShortWords, rps)
                    xAnt = ShortWords
                    If xAnt <> 0 Then
                        rps = rps & " Lakh"
                    End If
                    S = S - 1
                End If

                ' The thousands pair follows the same rules as the lakh pair: a single word for 1
                ' to 19, otherwise tens plus units, with the suffix dropped when both digits are
                ' zero.
                If S = 5 Then

                    Dim W As Long
                    xAnt = Z(E)

                    W = xAnt * 10 + Z(E + 1)
                    If W < 20 And W > 0 Then
                        Dim ShortWords As Short = CShort(W)
                        conv(ShortWords, rps)
                        W = ShortWords
                        rps = rps & " Thousand"
                        E = E + 2
                        S = S - 2
                    Else
                        Dim W2 As Object
                        xAnt = Z(E)
                        ' The tens digit times ten maps to Twenty through Ninety in conv, and a
                        ' zero tens digit adds nothing.
                        Dim ShortWords As Short = CShort(xAnt * 10)
                        conv(ShortWords, rps)
                        xAnt = ShortWords
                        W2 = Z(E)
                        W2 = LTrim(Str(Val(W2) * 10))
                        E = E + 1
                        W2 = W2 + Z(E)
                        xAnt = Z(E)
                        Dim ShortWords2 As Short = CShort(xAnt)
                        conv(ShortWords2, rps)
                        xAnt = ShortWords2
                        If xAnt <> 0 Or (W2 Mod 10 = 0 And W2 > 0) Then
                            rps = rps & " Thousand"
                        End If
                        E = E + 1
                        S = S - 2
                    End If
                End If

                ' The single leading thousands digit gets " Thousand" only when it is non-zero.
                If S = 4 Then
                    xAnt = Z(E)
                    E = E + 1
                    Dim ShortWords As Short = CShort(xAnt)
                    conv(ShortWords, rps)
                    xAnt = ShortWords
                    If xAnt <> 0 Then
                        rps = rps & " Thousand"
                    End If
                    S = S - 1
                End If

                ' The hundreds digit is spelled alone, and " Hundred" is skipped for a zero digit,
                ' as in 5040.
                If S = 3 Then
                    xAnt = Z(E)
                    E = E + 1
                    Dim ShortWords As Short = CShort(xAnt)
                    conv(ShortWords, rps)
                    xAnt = ShortWords
                    If xAnt <> 0 Then
                        rps = rps & " Hundred"
                    End If
                    xAnt = Z(E)
                    S = S - 1
                End If

                If S = 2 Then

                    Dim W As Long
                    xAnt = Z(E)
                    W = (xAnt * 10) + Z(E + 1)
                    ' For the last two digits, 1 to 19 is one word. Otherwise tens and units are
                    ' spelled separately, so 40 gives " Forty" and 00 adds nothing.
                    If W < 20 And W > 0 Then
                        Dim ShortWords As Short = CShort(W)
                        conv(ShortWords, rps)
                        W = ShortWords
                        E = E + 2
                        S = S - 2
                    Else
                        xAnt = Z(E)

                        W = xAnt * 10
                        Dim ShortWords As Short = CShort(W)
                        conv(ShortWords, rps)
                        W = ShortWords
                        E = E + 1
                        xAnt = Z(E)

                        Dim ShortWords1 As Short = CShort(xAnt)
                        conv(ShortWords1, rps)
                        xAnt = ShortWords1
                        E = E + 1
                        S = S - 2
                    End If
                End If

                ' Only a one-digit number reaches this block, because the two-digit block always
                ' consumes both remaining digits.
                If S = 1 Then
                    xAnt = Z(E)
                    Dim ShortWords As Short = CShort(xAnt)
                    conv(ShortWords, rps)
                    xAnt = ShortWords
                    E = E + 1
                    S = S - 1
                End If
            End While
        End If
        ' The same text is also left in the caller's rps variable.
        Return rps
    End Function

    ''' <summary>
    ''' The word for f is appended to rps. Values with no Case, such as 0 or 21 to 29, add nothing,
    ''' which is why callers split larger values into tens and units. The function's own return
    ''' value is never set, so callers read rps.
    ''' </summary>
    Function conv(ByRef f As Short, ByRef rps As String) As String
        Select Case f
            Case 1
                rps = rps & " One"
            Case 2
                rps = rps & " Two"
            Case 3
                rps = rps & " Three"
            Case 4
                rps = rps & " Four"
            Case 5
                rps = rps & " Five"
            Case 6
                rps = rps & " Six"
            Case 7
                rps = rps & " Seven"
            Case 8
                rps = rps & " Eight"
            Case 9
                rps = rps & " Nine"
            Case 10
                rps = rps & " Ten"
            Case 11
                rps = rps & " Eleven"
            Case 12
                rps = rps & " Twelve"
            Case 13
                rps = rps & " Thirteen"
            Case 14
                rps = rps & " Fourteen"
            Case 15
                rps = rps & " Fifteen"
            Case 16
                rps = rps & " Sixteen"
            Case 17
                rps = rps & " Seventeen"
            Case 18
                rps = rps & " Eighteen"
            Case 19
                rps = rps & " Nineteen"
            Case 20
                rps = rps & " Twenty"
            Case 30
                rps = rps & " Thirty"
            Case 40
                rps = rps & " Forty"
            Case 50
                rps = rps & " Fifty"
            Case 60
                rps = rps & " Sixty"
            Case 70
                rps = rps & " Seventy"
            Case 80
                rps = rps & " Eighty"
            Case 90
                rps = rps & " Ninety"
        End Select
    End Function

End Module
