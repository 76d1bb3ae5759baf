' Turns a whole rupee amount into English words using the Indian grouping of crore, lakh, thousand
' and hundred. RupeesInWords splits the amount into single digits and walks them from the most
' significant place down. It uses the count of digits still left to pick the place name, and hands
' each one- or two-digit value to conv. conv appends the matching word to the shared result string
' passed by reference, so the words build up in call order. Each word is added with a leading
' space, so a non-empty result starts with a space.
Option Strict Off
Option Explicit On

Partial Module pmsModSale

        ''' <summary>
        ''' C is ByRef and is truncated in place by the Int call below, so the caller's variable
        ''' loses its fraction. Zero or negative amounts return an empty string. Example: 30012345
        ''' yields " Three Crore Twelve Thousand Three Hundred Forty Five", with the all-zero lakh
        ''' group adding nothing.
        ''' </summary>
        Function RupeesInWords(ByRef C As Double) As String

        On Error Resume Next
        On Error Resume Next

        Dim rps As String
        Dim i As Object
        Dim n As String
        Dim cvrt As Object
        Dim st(10) As Object
        Dim y, t, j As Object
        Dim X1 As String


        ' Drops any paise, so 1234.75 becomes 1234.
        C = Int(C)
        rps = ""
        If C > 0 Then
            ' Str puts a leading space before a positive number, so the trims leave only the digit
            ' characters. y is then the digit count that selects the first place name.
            X1 = LTrim(RTrim(Str(C)))
            y = Len(X1)
            t = 1
            ' Copies each digit into st as a number, most significant first, starting at index 1.
            For i = 1 To y Step 1
                n = Mid(X1, i, 1)
                j = Val(n)
                st(t) = j
                t = t + 1
            Next i
            i = 1
            ' y counts the digits not yet spoken and i points at the next one. The If blocks are
            ' not ElseIf, so one pass can fall through every place from the highest down. Each
            ' block lowers y by the number of digits it consumed.
            While y <> 0
                Dim sht As Short
                ' Nine digits means the first two are tens of crore. Values below 20 need one word
                ' (Fifteen); otherwise tens and units are spoken separately (Forty, Two). Crore is
                ' always added because the leading digit is never zero.
                If y = 9 Then
                    cvrt = st(i)
                    cvrt = (cvrt * 10) + st(i + 1)
                    If cvrt < 20 Then
                        ' conv takes a ByRef Short, so the Object value goes through sht and is
                        ' copied back afterwards unchanged.
                        sht = CShort(cvrt)
                        conv(sht, rps)
                        cvrt = sht
                        rps = rps & " Crore"
                        i = i + 2
                        y = y - 2
                    Else
                        cvrt = st(i)
                        cvrt = cvrt * 10

                        sht = CShort(cvrt)
                        conv(sht, rps)
                        cvrt = sht
                        i = i + 1
                        cvrt = st(i)


                        sht = CShort(cvrt)
                        conv(sht, rps)
                        cvrt = sht

                        rps = rps & " Crore"
                        i = i + 1
                        y = y - 2
                    End If
                End If
                ' Eight digits gives a single crore digit, which is the leading digit and so is
                ' never zero.
                If y = 8 Then
                    cvrt = st(i)
                    i = i + 1

                    sht = CShort(cvrt)
                    conv(sht, rps)
                    cvrt = sht

                    rps = rps & " Crore"
                    y = y - 1
                End If

                If y = 7 Then

                    cvrt = st(i)
                    cvrt = (cvrt * 10) + st(i + 1)
                    ' The 1 to 19 test sends a zero pair to the Else branch, where conv adds no
                    ' word for zeros.
                    If cvrt < 20 And cvrt > 0 Then

                        sht = CShort(cvrt)
                        conv(sht, rps)
                        cvrt = sht

                        rps = rps & " Lakh"
                        i = i + 2
                        y = y - 2
                    Else

                        cvrt = st(i)
                        Dim rr As Object
                        rr = st(i)


                        ' rr rebuilds the two-digit lakh value: the tens digit times ten as a
                        ' string, plus the units digit under late binding. For example, "20" plus
                        ' 5 gives 25.
                        rr = LTrim(Str(Val(rr) * 10))

                        cvrt = cvrt * 10

                        sht = CShort(cvrt)
                        conv(sht, rps)
                        cvrt = sht
                        i = i + 1
                        rr = rr + st(i)
                        cvrt = st(i)


                        sht = CShort(cvrt)
                        conv(sht, rps)
                        cvrt = sht

                        ' Lakh is added when the units digit is nonzero or the pair is a whole ten
                        ' such as 30. A 00 pair, as in 3,00,12,345, adds no Lakh.
                        If cvrt <> 0 Or (rr Mod 10 = 0 And rr > 0) Then
                            rps = rps & " Lakh"
                        End If
                        i = i + 1
                        y = y - 2
                    End If
                End If

                ' Reached only when the amount has exactly six digits, since the ten-lakh pair
                ' steps y from 7 straight to 5.
                If y = 6 Then
                    cvrt = st(i)
                    i = i + 1


                    sht = CShort(cvrt)
                    conv(sht, rps)
                    cvrt = sht

                    If cvrt <> 0 Then
                        rps = rps & " Lakh"
                    End If
                    y = y - 1
                End If

                ' The thousand pair is handled like the lakh pair: 1 to 19 as one word, otherwise
                ' tens and units, with Thousand skipped when both digits are zero.
                If y = 5 Then

                    cvrt = st(i)
                    cvrt = (cvrt * 10) + st(i + 1)
                    If cvrt < 20 And cvrt > 0 Then

                        sht = CShort(cvrt)
                        conv(sht, rps)
                        cvrt = sht

                        rps = rps & " Thousand"
                        i = i + 2
                        y = y - 2
                    Else

                        cvrt = st(i)
                        cvrt = cvrt * 10

                        sht = CShort(cvrt)
                        conv(sht, rps)
                        cvrt = sht

                        Dim rr As Object
                        rr = st(i)


                        rr = LTrim(Str(Val(rr) * 10))
                        i = i + 1

                        rr = rr + st(i)
                        cvrt = st(i)


                        sht = CShort(cvrt)
                        conv(sht, rps)
                        cvrt = sht

                        If cvrt <> 0 Or (rr Mod 10 = 0 And rr > 0) Then
                            rps = rps & " Thousand"
                        End If
                        i = i + 1
                        y = y - 2
                    End If
                End If


                ' Reached only when the amount has exactly four digits.
                If y = 4 Then
                    cvrt = st(i)
                    i = i + 1

                    sht = CShort(cvrt)
                    conv(sht, rps)
                    cvrt = sht

                    If cvrt <> 0 Then
                        rps = rps & " Thousand"
                    End If
                    y = y - 1
                End If

                ' A zero hundreds digit adds nothing, so 5007 reads Five Thousand Seven.
                If y = 3 Then
                    cvrt = st(i)
                    i = i + 1

                    sht = CShort(cvrt)
                    conv(sht, rps)
                    cvrt = sht

                    If cvrt <> 0 Then
                        rps = rps & " Hundred"
                    End If
                    cvrt = st(i)
                    y = y - 1
                End If

                ' Last two digits: 1 to 19 as one word, otherwise tens then units. So 40 gives
                ' Forty and 00 gives nothing.
                If y = 2 Then

                    cvrt = st(i)
                    cvrt = (cvrt * 10) + st(i + 1)
                    If cvrt < 20 And cvrt > 0 Then

                        sht = CShort(cvrt)
                        conv(sht, rps)
                        cvrt = sht

                        i = i + 2
                        y = y - 2
                    Else

                        cvrt = st(i)
                        cvrt = cvrt * 10

                        sht = CShort(cvrt)
                        conv(sht, rps)
                        cvrt = sht
                        i = i + 1
                        cvrt = st(i)


                        sht = CShort(cvrt)
                        conv(sht, rps)
                        cvrt = sht

                        i = i + 1
                        y = y - 2
                    End If
                End If
                ' Reached only for a one-digit amount, because the pair above always consumes the
                ' final two digits.
                If y = 1 Then

                    cvrt = st(i)


                    sht = CShort(cvrt)
                    conv(sht, rps)
                    cvrt = sht

                    i = i + 1
                    y = y - 1
                End If
            End While
        End If
        ' The result keeps the leading space of its first word.
        RupeesInWords = rps

    End Function

        ''' <summary>
        ''' Appends the English word for f to rps, which is passed by reference. The result is
        ''' delivered through rps, not the return value. Values 1 to 20 and whole tens 30 to 90 have
        ''' words. Any other value, including 0, leaves rps unchanged, which is how zero digits are
        ''' skipped.
        ''' </summary>
        Function conv(ByRef f As Short, ByRef rps As String) As String
        On Error Resume Next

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
