' Prints report headers and letter endings as plain text, using VB file numbers 1 and 2 as
' already-open print channels. The header routine writes a trimmed caption on one or two lines.
' The letter routine adds the lettermaster body and closing text to the existing print.txt, pads
' the page to a given length and puts the result back as print.txt. Each routine returns or tracks
' how many rows it used, so callers can keep a running line count.
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.Office.Interop.Access
Imports Microsoft.Office.Interop.Access.Dao
Imports System.Windows.Forms

Partial Module Module3

    ''' <summary>
    ''' Width is 70 when PrintSize is 1 and 120 otherwise. Returns 0, 1 or 2, the number of rows
    ''' written, so the caller can add it to its page row count.
    ''' </summary>
    Function GridPrintHeadReport(ByRef target As Object, ByRef PrintSize As Object)
        On Error Resume Next
        Dim CRLtrim As Object
        Dim CRLtrim2 As Object
        Dim CRrTrim As String = String.Empty
        Dim addrow As Object
        Dim Addstr1 As Object
        Print(1, Chr(18))
        CRrTrim = LTrim(RTrim(target.Label3.text))
        addrow = 0
        If PrintSize = 1 Then
            If Len(CRrTrim) > 0 Then
                ' Long text is split with a hyphen after column 69 (or 119), and the second row
                ' restarts at the next character, so nothing is lost: a 100-character caption at
                ' width 70 becomes chars 1–69 plus "-", then chars 70–100, and returns 2.
                If Len(CRrTrim) > 70 Then
                    CRLtrim = Addstr1(Mid(CRrTrim, 1, 69), 70) + "-"
                    CRLtrim2 = Addstr1(Mid(CRrTrim, 70), 70)
                    Print(1, TAB(1), Chr(14))
                    PrintLine(1, Chr(15) & CRLtrim & Chr(18))
                    addrow = addrow + 1
                    Print(1, TAB(1), Chr(14))
                    PrintLine(1, Chr(15) & CRLtrim2)
                    addrow = addrow + 1
                Else
                    CRLtrim = Addstr1(CRrTrim, 70)
                    Print(1, Chr(14))
                    PrintLine(1, Chr(15) & CRLtrim)
                    addrow = addrow + 1
                End If
            End If
        Else
            If Len(CRrTrim) > 0 Then
                If Len(CRrTrim) > 120 Then
                    CRLtrim = Addstr1(Mid(CRrTrim, 1, 119), 120) + "-"
                    CRLtrim2 = Addstr1(Mid(CRrTrim, 120), 120)
                    Print(1, TAB(1), Chr(14))
                    PrintLine(1, Chr(15) & CRLtrim & Chr(18))
                    addrow = addrow + 1
                    Print(1, TAB(1), Chr(14))
                    PrintLine(1, Chr(15) & CRLtrim2)
                    addrow = addrow + 1
                Else
                    CRLtrim = Addstr1(CRrTrim, 120)
                    Print(1, TAB(1), Chr(14))
                    PrintLine(1, Chr(15) & CRLtrim)
                    addrow = addrow + 1
                End If
            End If
        End If

        GridPrintHeadReport = addrow
    End Function

    Function RG_PrintLetterFormatSecond(ByRef s As Object, ByRef pagelen As Object, ByRef TargetLetter As Object, ByRef LtrNo As Object)
        On Error Resume Next
        Dim ExecCmd1 As Object
        Dim CmdLineStr As Object
        Dim LetterRs As Recordset
        Dim RsOpenType As Object
        Dim LtrFieldValue As String = String.Empty
        Dim LtrFieldValue1 As String = String.Empty
        Dim body3space As Object
        Dim thankingyouspace As Object
        Dim AddA As Object

        ' The batch file appends the current print.txt to l.txt through the shell "type" command,
        ' so the letter text below is written after whatever was printed earlier.
        CmdLineStr = "Type " + WAreaAppPath + "\print.txt" + " >> " + WAreaAppPath + "\l.txt"
        FileOpen(3, WAreaAppPath + "\letter.bat", OpenMode.Output)
        PrintLine(3, CmdLineStr)
        FileClose(3)
        ExecCmd1 = WAreaAppPath + "\letter.bat"
        xx = Shell(ExecCmd1, vbHide)
        Dim buf1 As Short = s
        ' Shell returns without waiting, so the one-second pause gives the batch time to finish
        ' appending before l.txt is opened here.
        Threading.Thread.Sleep(1000)
        FileOpen(2, WAreaAppPath + "\l.txt", OpenMode.Append)
        LetterRs = Db.OpenRecordset("select * from lettermaster where letterno=" & Val(LtrNo), RsOpenType)
        If LetterRs.RecordCount > 0 Then

            'prints the ( paragraph 3 ) the main paragraph
            MDIForm1.RichTextBox1.Text = ""
            ' Each text field passes through the form's RichTextBox, and its Text value is read
            ' back as the string to print.
            MDIForm1.RichTextBox1.Text = LetterRs.Fields("body3").Value
            LtrFieldValue = MDIForm1.RichTextBox1.Text
            body3space = LetterRs.Fields("body3space").Value
            MDIForm1.RichTextBox1.Text = ""

            MDIForm1.RichTextBox1.Text = LetterRs.Fields("thankingyou").Value
            LtrFieldValue1 = MDIForm1.RichTextBox1.Text
            thankingyouspace = LetterRs.Fields("thankingyouspace").Value
        End If
        FileOpen(2, WAreaAppPath + "\l.txt", OpenMode.Append)


        AddA = FAlignT65(LtrFieldValue)
        buf1 = buf1 + AddA
        Dim kk1 As Object
        ' buf1 starts at row s and counts every row written, including each blank spacer line.
        For kk1 = 1 To body3space
            PrintLine(2, " ")
            buf1 = buf1 + 1
        Next

        AddA = FAlignT65(LtrFieldValue1)
        buf1 = buf1 + AddA
        For kk1 = 1 To thankingyouspace
            PrintLine(2, " ")
            buf1 = buf1 + 1
        Next


        Dim kk As Object
        ' Pads the page with line feeds: with s=40, a 5-line body, 2 spacers, a 1-line closing and
        ' 3 spacers, buf1 is 51, so pagelen 66 adds 15.
        For kk = 1 To pagelen - buf1
            Print(2, Chr(10))
        Next

        FileClose(2)
        ' Deletes the old print.txt so the combined l.txt can take its name.
        Kill(WAreaAppPath & "\print.txt")
        Rename(WAreaAppPath & "\l.txt", WAreaAppPath & "\print.txt")

    End Function

    ''' <summary>
    ''' Writes text to file number 2 indented at column 4 and returns the number of rows written.
    ''' Carriage returns end a row and are dropped, and a row also ends after 70 counted characters.
    ''' </summary>
    Function FAlignT65(ByVal tx1 As String)
        On Error Resume Next
        Dim m As Object
        Dim ext1 As Object
        Dim ext As Object
        Dim txt As Object
        m = Len(tx1)
        ext = 0
        Dim Var1 As Object
        Dim CuntLine As Integer = 0
        For Var1 = 1 To m
            ext1 = Mid(tx1, Var1, 1)
            ext = ext + 1
            If ext1 <> vbCr Then
                txt = txt + ext1
            End If
            If ext1 = vbCr And ext < 70 Then
                Print(2, TAB(4), LTrim(txt))
                CuntLine = CuntLine + 1
                txt = ""
                ext = 0
                ' Skips the character after the carriage return, normally the line feed. For
                ' "AB"+CR+LF+"CD" this writes "AB" and then "CD", and returns 2.
                Var1 = Var1 + 1
            End If

            If ext = 70 Then
                If Len(txt) > 0 Then
                    Print(2, TAB(4), LTrim(txt))
                    CuntLine = CuntLine + 1
                    txt = ""
                    ext = 0
                End If
            End If

            ' Flushes any remaining text when the last character is reached.
            If Var1 = m Then
                If Len(txt) > 0 Then
                    Print(2, TAB(4), LTrim(txt))
                    CuntLine = CuntLine + 1
                End If
            End If
        Next
        FAlignT65 = CuntLine
    End Function

End Module
