' Writes a letter for a party to the text file l.txt under WAreaAppPath and returns how many lines
' it counted. When ShowCompany is set, a centred company header is built from the current
' Mytable1000 record; otherwise control jumps straight to ln1. The party's name and address come
' from Mytable3, looked up by pcode. The subject and two body blocks come from the lettermaster
' row for LtrNo, and each block is followed by its stored number of blank lines. File number 2 is
' opened at the start and closed only at the end.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop
Partial Module Module3
    Public Function RG_PrintLetterFormat(ByVal LtrNo As Integer, ByVal pcode As Integer, ByVal ShowCompany As Boolean, ByVal LtrDate As String)

        ' With errors resumed, a failing field read or seek skips just that statement, and the
        ' rest of the letter is still written and counted.
        On Error Resume Next
        FileOpen(2, WAreaAppPath & "\l.txt", OpenMode.Output)
        Dim linecount, tmp1 As Object
        Dim Text1 As String = String.Empty

        Dim lline As Short

        ' lline is the width a header line is centred in: 40 for the company name and 80 for the
        ' lines after it.
        lline = 40

        linecount = 0
        If ShowCompany = False Then
            GoTo ln1

        End If

        Text1 = Mytable1000.Fields("name").Value
        Text1 = LTrim(RTrim(Text1))
        tt = Len(Text1)

        If tt > lline Then
            Text1 = LTrim(RTrim(Mid(Text1, 1, lline)))
        End If

        ' This is the left margin that centres the text. For example, a 30-character name gives
        ' (40 - 30) / 2 = 5. Note that tt is measured before any truncation.
        tmp1 = (lline - tt) / 2
        PrintLine(2, Chr(18) & " ")
        ' linecount tallies each output line and becomes the return value.
        linecount = linecount + 1
        Print(2, Chr(14))
        PrintLine(2, TAB(CShort(tmp1)), Text1)
        linecount = linecount + 1

        Text1 = ""
        lline = 80
        Text1 = Mytable1000.Fields("nature").Value

        Text1 = LTrim(RTrim(Text1))
        tt = Len(Text1)

        If tt > lline Then
            Text1 = Mid(Text1, 1, lline)
        End If

        tmp1 = (lline - tt) / 2
        If Len(LTrim(RTrim(Text1))) > 0 Then
            Print(2, Chr(18))
            Print(2, TAB(CShort(tmp1)), Text1)
            linecount = linecount + 1
        End If
        Text1 = ""
        lline = 80

        ' The address parts are joined as they stand, and only the optional parts are trimmed
        ' first.
        Text1 = Mytable1000.Fields("address1").Value

        If Len(LTrim(RTrim(Mytable1000.Fields("address2").Value))) > 0 Then
            Text1 = Text1 & LTrim(RTrim(Mytable1000.Fields("address2").Value))
        End If

        If Len(LTrim(RTrim(Mytable1000.Fields("city").Value))) > 0 Then
            Text1 = Text1 & LTrim(RTrim(Mytable1000.Fields("city").Value))
        End If

        If Len(LTrim(RTrim(Mytable1000.Fields("pincode").Value))) > 0 Then
            Text1 = Text1 & LTrim(RTrim(Mytable1000.Fields("pincode").Value))
        End If

        Text1 = LTrim(RTrim(Text1))
        tt = Len(Text1)

        If tt > lline Then
            Text1 = LTrim(RTrim(Mid(Text1, 1, lline)))
        End If

        tmp1 = (lline - tt) / 2

        Print(2, Chr(18))
        Print(2, TAB(CShort(tmp1)), Text1)

        linecount = linecount + 1
        Text1 = ""
        lline = 80

        Text1 = ""
        ' Three spaces follow each registration number. The phone numbers are appended only when
        ' phone1 is present, with phone2 and phone3 joined by commas.
        If Len(LTrim(RTrim(Mytable1000.Fields("bstno").Value))) > 0 Then
            Text1 = Text1 & LTrim(RTrim(Mytable1000.Fields("bstno").Value))
        End If
        Text1 = Text1 & Space(3)

        If Len(LTrim(RTrim(Mytable1000.Fields("cstno").Value))) > 0 Then
            Text1 = Text1 & LTrim(RTrim(Mytable1000.Fields("cstno").Value))
        End If
        Text1 = Text1 & Space(3)

        If Len(LTrim(RTrim(Mytable1000.Fields("dlno").Value))) > 0 Then
            Text1 = Text1 & LTrim(RTrim(Mytable1000.Fields("dlno").Value))
        End If

        If Len(LTrim(RTrim(Mytable1000.Fields("phone1").Value))) > 0 Then
            Text1 = Text1 & Space(3)
            Text1 = Text1 & LTrim(RTrim(Mytable1000.Fields("phone1").Value))
            If Len(LTrim(RTrim(Mytable1000.Fields("phone2").Value))) > 0 Then
                Text1 = Text1 & "," & LTrim(RTrim(Mytable1000.Fields("phone2").Value))
            End If
            If Len(LTrim(RTrim(Mytable1000.Fields("phone3").Value))) > 0 Then
                Text1 = Text1 & "," & LTrim(RTrim(Mytable1000.Fields("phone3").Value))
            End If

        End If
        Text1 = LTrim(RTrim(Text1))
        tt = Len(Text1)

        If tt > lline Then
            Text1 = LTrim(RTrim(Mid(Text1, 1, lline)))
        End If
        tmp1 = (lline - tt) / 2
        Print(2, Chr(18))
        PrintLine(2, TAB(CShort(tmp1)), Text1)
        linecount = linecount + 1

    ln1:
        ' An 80-character dashed rule separates the header from the letter, but only when a header
        ' was printed.
        If linecount > 0 Then
            PrintLine(2, New String("-", 80))
        End If

        PrintLine(2, Chr(18))
        linecount = linecount + 1
        Mytable3.Seek("=", pcode)
        PrintLine(2, " ")
        linecount = linecount + 1
        ' The letter date is placed at column 60 on the same line as the party name.
        PrintLine(2, TAB(4), "M/S " + Mytable3.Fields("pname").Value, TAB(60), "Date: " & LtrDate)
        linecount = linecount + 1
        PrintLine(2, TAB(4), "    " & Mytable3.Fields("address1").Value)
        linecount = linecount + 1
        PrintLine(2, TAB(4), "    " & Mytable3.Fields("city").Value)
        linecount = linecount + 1
        ' The district index has to be chosen before the Seek on Mytable52 below.
        Mytable52.Index = "district1"
        Dim rs4 As Access.Dao.Recordset
        rs4 = Db.OpenRecordset("select * from lettermaster where letterno=" & LtrNo)
        Dim body1 As String = String.Empty
        Dim body1space As String = String.Empty
        Dim body2 As String = String.Empty
        Dim body2space, subj, subjspace, j, a, b, c As Object

        ' When there is no lettermaster row for LtrNo, nothing after the address is written, and
        ' the count covers only the header and the address.
        If rs4.RecordCount > 0 Then
            If rs4.Fields("printheadqtr").Value = True Then
                Mytable52.Seek("=", Mytable3.Fields("partydistrict").Value)
                If Mytable52.NoMatch = False Then
                    PrintLine(2, TAB(4), "Head Qtr : " & Mytable52.Fields("districtname").Value)
                    linecount = linecount + 1

                End If

            End If

            ' Each text block is passed through the RichTextBox on MDIForm1 and read back from its
            ' Text, so that control's contents are overwritten.
            MDIForm1.RichTextBox1.Text = rs4.Fields("subject").Value
            subj = MDIForm1.RichTextBox1.Text
            subjspace = rs4.Fields("subjectspace").Value
            MDIForm1.RichTextBox1.Text = ""

            MDIForm1.RichTextBox1.Text = rs4.Fields("body1").Value
            body1 = MDIForm1.RichTextBox1.Text
            body1space = rs4.Fields("body1space").Value
            MDIForm1.RichTextBox1.Text = ""

            MDIForm1.RichTextBox1.Text = rs4.Fields("body2").Value
            body2 = MDIForm1.RichTextBox1.Text
            body2space = rs4.Fields("body2space").Value

            ' FAlignT65 is given the text block, and the number it returns is added to linecount
            ' as that block's lines.
            a = FAlignT65(subj)


            linecount = linecount + a
            ' The stored spacing value sets how many blank lines follow the block; a value of zero
            ' adds none.
            For j = 1 To subjspace
                PrintLine(2, " ")

                linecount = linecount + 1
            Next

            c = FAlignT65(body1)


            linecount = linecount + c
            For j = 1 To body1space
                PrintLine(2, " ")

                linecount = linecount + 1
            Next

            b = FAlignT65(body2)


            linecount = linecount + b
            For j = 1 To body2space
                PrintLine(2, " ")

                linecount = linecount + 1
            Next

        End If
        ' The file is closed before returning, so l.txt holds the whole letter.
        FileClose(2)


        Return linecount
    End Function

End Module
