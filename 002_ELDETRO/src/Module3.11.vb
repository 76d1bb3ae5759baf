' Builds dot-matrix printer control sequences for text reports: one routine sends a configurable
' run of escape codes to the open print file after a report, and the other composes a company
' header block from the current record of pms.Mytable1000. TearOffReport writes straight to file
' number 1, so that file must already be open for output when it is called.
' CompanyHeadDosGeneralReportNew writes nothing itself; it returns the header text for the caller
' to print. Both run under On Error Resume Next, so a failing step is skipped rather than stopping
' the report.
Imports System.Data.OleDb
Partial Module Module3
    ''' <summary>
    ''' Sends nothing unless the "tearoffreport" parameter is True; the "tearspaceReport" parameter
    ''' (0 to 23) then picks how many escape bytes follow, and any other value sends nothing.
    ''' </summary>
    Public Sub TearOffReport()
        On Error Resume Next
        If GetParameterDataTable("tearoffreport", False, 0) = True Then
            ' For a value k = 6q + r, the sequence is q copies of Chr(27) "j" Chr(216), then a
            ' final Chr(27) "j" followed by the byte 36 * r, or no byte when r is 0. For example,
            ' 8 gives one Chr(216) group and then "H" (code 72 = 36 * 2).
            Select Case GetParameterDataTable("tearspaceReport", False, 0)
                Case 0
                    ' Print here is the Visual Basic file Print, so the bytes go to the file
                    ' opened as number 1 and not to a form or the console.
                    Print(1, Chr(27) & "j")
                Case 1
                    Print(1, Chr(27) & "j" & "$")
                Case 2
                    Print(1, Chr(27) & "j" & "H")
                Case 3
                    Print(1, Chr(27) & "j" & "l")
                Case 4
                    Print(1, Chr(27) & "j" & Chr(&H90))
                Case 5
                    Print(1, Chr(27) & "j" & Chr(180))
                Case 6
                    ' Case 6 is the first that repeats the group; 216 equals 36 * 6, so each full
                    ' group stands for six steps of the 36-byte scale.
                    Print(1, Chr(27) & "j" & Chr(216) & Chr(27) & "j")
                Case 7
                    Print(1, Chr(27) & "j" & Chr(216) & Chr(27) & "j" & "$")
                Case 8
                    Print(1, Chr(27) & "j" & Chr(216) & Chr(27) & "j" & "H")
                Case 9
                    Print(1, Chr(27) & "j" & Chr(216) & Chr(27) & "j" & "l")
                Case 10
                    Print(1, Chr(27) & "j" & Chr(216) & Chr(27) & "j" & Chr(&H90))
                Case 11
                    Print(1, Chr(27) & "j" & Chr(216) & Chr(27) & "j" & Chr(180))
                Case 12
                    Print(1, Chr(27) & "j" & Chr(216) & Chr(27) & "j" & Chr(216) & Chr(27) & "j")
                Case 13
                    Print(1, Chr(27) & "j" & Chr(216) & Chr(27) & "j" & Chr(216) & Chr(27) & "j" & "$")
                Case 14
                    Print(1, Chr(27) & "j" & Chr(216) & Chr(27) & "j" & Chr(216) & Chr(27) & "j" & "H")
                Case 15
                    Print(1, Chr(27) & "j" & Chr(216) & Chr(27) & "j" & Chr(216) & Chr(27) & "j" & "l")
                Case 16
                    Print(1, Chr(27) & "j" & Chr(216) & Chr(27) & "j" & Chr(216) & Chr(27) & "j" & Chr(&H90))
                Case 17
                    Print(1, Chr(27) & "j" & Chr(216) & Chr(27) & "j" & Chr(216) & Chr(27) & "j" & Chr(180))
                Case 18
                    Print(1, Chr(27) & "j" & Chr(216) & Chr(27) & "j" & Chr(216) & Chr(27) & "j" & Chr(216) & Chr(27) & "j")
                Case 19
                    Print(1, Chr(27) & "j" & Chr(216) & Chr(27) & "j" & Chr(216) & Chr(27) & "j" & Chr(216) & Chr(27) & "j" & "$")
                Case 20
                    Print(1, Chr(27) & "j" & Chr(216) & Chr(27) & "j" & Chr(216) & Chr(27) & "j" & Chr(216) & Chr(27) & "j" & "H")
                Case 21
                    Print(1, Chr(27) & "j" & Chr(216) & Chr(27) & "j" & Chr(216) & Chr(27) & "j" & Chr(216) & Chr(27) & "j" & "l")
                Case 22
                    Print(1, Chr(27) & "j" & Chr(216) & Chr(27) & "j" & Chr(216) & Chr(27) & "j" & Chr(216) & Chr(27) & "j" & Chr(&H90))
                Case 23
                    Print(1, Chr(27) & "j" & Chr(216) & Chr(27) & "j" & Chr(216) & Chr(27) & "j" & Chr(216) & Chr(27) & "j" & Chr(180))
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Returns the header as one string of up to four lines, each ended by Chr(13): the company
    ''' name, nature, address and registration/phone line. A PrintSize of 1 selects 40/80-character
    ''' limits; any other value, including Nothing, selects 68/136.
    ''' </summary>
    Function CompanyHeadDosGeneralReportNew(ByRef PrintSize)
        ' An error on any field read skips only that statement, so a bad or null field usually
        ' leaves CmpName at the empty value set just before it, and that line is dropped.
        On Error Resume Next
        Dim Length As Integer, LenPos As Integer, MaxValue As Integer = 0
        Dim CmpName As String = String.Empty, CmpString As String = String.Empty
        Dim StrTo As Short
        ' PrintSize is untyped and passed ByRef, but it is only read and never changed.
        If PrintSize = 1 Then
            StrTo = 40
            ' Name is taken from the current record, trimmed, then cut to StrTo characters; with
            ' StrTo = 40, a 55-character name keeps its first 40 characters.
            CmpName = pms.Mytable1000.Fields("name").Value
            CmpName = LTrim(RTrim(CmpName))
            Length = Len(CmpName)
            If Length > StrTo Then
                CmpName = LTrim(RTrim(Mid(CmpName, 1, StrTo)))
            End If
            LenPos = (StrTo - Length) / 2
            ' The name line is written even when empty, unlike the later lines. It is preceded by
            ' control characters 18 and 14, and it resets CmpString because this is the first line
            ' in this branch.
            CmpString = Chr(18)
            MaxValue = MaxValue + 1
            CmpString = CmpString & Chr(14)
            CmpString = CmpString & CmpName & Chr(13)
            MaxValue = MaxValue + 1
            ' CmpName is cleared before each field so that a skipped assignment cannot carry the
            ' previous line's text forward.
            CmpName = ""

            StrTo = 80
            CmpName = pms.Mytable1000.Fields("nature").Value
            CmpName = LTrim(RTrim(CmpName))
            Length = Len(CmpName)
            If Length > StrTo Then
                ' Unlike the other lines, the truncated nature text is not trimmed again, so a
                ' space at the cut point stays.
                CmpName = Mid(CmpName, 1, StrTo)
            End If
            LenPos = (StrTo - Length) / 2
            If Len(LTrim(RTrim(CmpName))) > 0 Then
                CmpString = CmpString & Chr(18)
                CmpString = CmpString & CmpName & Chr(13)
                MaxValue = MaxValue + 1
            End If
            CmpName = ""

            StrTo = 80
            CmpName = pms.Mytable1000.Fields("address1").Value
            ' Address parts are appended directly with no separator between them. For example,
            ' address1 "12 Main Rd" and city "Pune" become "12 Main RdPune".
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("address2").Value))) > 0 Then CmpName = CmpName & LTrim(RTrim(pms.Mytable1000.Fields("address2").Value))
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("city").Value))) > 0 Then CmpName = CmpName & LTrim(RTrim(pms.Mytable1000.Fields("city").Value))
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("pincode").Value))) > 0 Then CmpName = CmpName & LTrim(RTrim(pms.Mytable1000.Fields("pincode").Value))
            CmpName = LTrim(RTrim(CmpName))
            Length = Len(CmpName)
            If Length > StrTo Then
                CmpName = LTrim(RTrim(Mid(CmpName, 1, StrTo)))
            End If
            LenPos = (StrTo - Length) / 2
            If Len(LTrim(RTrim(CmpName))) > 0 Then
                CmpString = CmpString & Chr(18)
                CmpString = CmpString & CmpName & Chr(13)
                MaxValue = MaxValue + 1
            End If
            CmpName = ""

            StrTo = 80
            CmpName = ""
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("bstno").Value))) > 0 Then CmpName = CmpName & LTrim(RTrim(pms.Mytable1000.Fields("bstno").Value))
            ' Three spaces always follow bstno and cstno, even when they are empty. With bstno
            ' "B1", cstno empty and dlno "D9", the text is "B1" plus six spaces plus "D9".
            CmpName = CmpName & Space(3)
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("cstno").Value))) > 0 Then CmpName = CmpName & LTrim(RTrim(pms.Mytable1000.Fields("cstno").Value))
            CmpName = CmpName & Space(3)
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("dlno").Value))) > 0 Then CmpName = CmpName & LTrim(RTrim(pms.Mytable1000.Fields("dlno").Value))
            ' phone2 and phone3 are added only when phone1 is present, joined with commas after
            ' three spaces.
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("phone1").Value))) > 0 Then
                CmpName = CmpName & Space(3) : CmpName = CmpName & LTrim(RTrim(pms.Mytable1000.Fields("phone1").Value))
                If Len(LTrim(RTrim(pms.Mytable1000.Fields("phone2").Value))) > 0 Then CmpName = CmpName & "," & LTrim(RTrim(pms.Mytable1000.Fields("phone2").Value))
                If Len(LTrim(RTrim(pms.Mytable1000.Fields("phone3").Value))) > 0 Then CmpName = CmpName & "," & LTrim(RTrim(pms.Mytable1000.Fields("phone3").Value))
            End If
            ' The outer trim removes the padding left by empty leading or trailing numbers, so a
            ' record with none of these fields gives an empty string and the line is skipped
            ' below.
            CmpName = LTrim(RTrim(CmpName))
            Length = Len(CmpName)
            If Length > StrTo Then
                CmpName = LTrim(RTrim(Mid(CmpName, 1, StrTo)))
            End If
            LenPos = (StrTo - Length) / 2
            ' Every optional line is added only when it has visible text, so a sparse record
            ' yields a shorter header rather than blank lines.
            If Len(LTrim(RTrim(CmpName))) > 0 Then
                CmpString = CmpString & Chr(18)
                CmpString = CmpString & CmpName & Chr(13)
                MaxValue = MaxValue + 1
            End If
        Else
            ' The wide branch repeats the narrow layout with larger limits: 68 characters for the
            ' name and 136 for the other lines.
            StrTo = 68
            CmpName = pms.Mytable1000.Fields("name").Value
            CmpName = LTrim(RTrim(CmpName))
            Length = Len(CmpName)
            If Length > StrTo Then
                CmpName = LTrim(RTrim(Mid(CmpName, 1, StrTo)))
            End If
            LenPos = (StrTo - Length) / 2
            ' Here the name line starts with Chr(18) and a space and is appended to the
            ' still-empty CmpString, so it matches the narrow branch apart from that extra space.
            CmpString = CmpString & Chr(18) & " "
            MaxValue = MaxValue + 1
            CmpString = CmpString & Chr(14)
            CmpString = CmpString & CmpName & Chr(13)
            MaxValue = MaxValue + 1
            CmpName = ""

            StrTo = 136
            CmpName = pms.Mytable1000.Fields("nature").Value
            CmpName = LTrim(RTrim(CmpName))
            Length = Len(CmpName)
            If Length > StrTo Then
                CmpName = Mid(CmpName, 1, StrTo)
            End If
            LenPos = (StrTo - Length) / 2
            If Len(LTrim(RTrim(CmpName))) > 0 Then
                CmpString = CmpString & Chr(18)
                CmpString = CmpString & CmpName & Chr(13)
                MaxValue = MaxValue + 1
            End If
            CmpName = ""

            StrTo = 136
            CmpName = pms.Mytable1000.Fields("address1").Value
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("address2").Value))) > 0 Then CmpName = CmpName & LTrim(RTrim(pms.Mytable1000.Fields("address2").Value))
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("city").Value))) > 0 Then CmpName = CmpName & LTrim(RTrim(pms.Mytable1000.Fields("city").Value))
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("pincode").Value))) > 0 Then CmpName = CmpName & LTrim(RTrim(pms.Mytable1000.Fields("pincode").Value))
            CmpName = LTrim(RTrim(CmpName))
            Length = Len(CmpName)
            If Length > StrTo Then
                CmpName = LTrim(RTrim(Mid(CmpName, 1, StrTo)))
            End If
            LenPos = (StrTo - Length) / 2
            If Len(LTrim(RTrim(CmpName))) > 0 Then
                CmpString = CmpString & Chr(18)
                CmpString = CmpString & CmpName & Chr(13)
                MaxValue = MaxValue + 1
            End If
            CmpName = ""

            StrTo = 136
            CmpName = ""
            ' The same registration/phone rules as the narrow branch apply, only cut at 136
            ' characters.
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("bstno").Value))) > 0 Then CmpName = CmpName & LTrim(RTrim(pms.Mytable1000.Fields("bstno").Value))
            CmpName = CmpName & Space(3)
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("cstno").Value))) > 0 Then CmpName = CmpName & LTrim(RTrim(pms.Mytable1000.Fields("cstno").Value))
            CmpName = CmpName & Space(3)
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("dlno").Value))) > 0 Then CmpName = CmpName & LTrim(RTrim(pms.Mytable1000.Fields("dlno").Value))
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("phone1").Value))) > 0 Then
                CmpName = CmpName & Space(3) : CmpName = CmpName & LTrim(RTrim(pms.Mytable1000.Fields("phone1").Value))
                If Len(LTrim(RTrim(pms.Mytable1000.Fields("phone2").Value))) > 0 Then CmpName = CmpName & "," & LTrim(RTrim(pms.Mytable1000.Fields("phone2").Value))
                If Len(LTrim(RTrim(pms.Mytable1000.Fields("phone3").Value))) > 0 Then CmpName = CmpName & "," & LTrim(RTrim(pms.Mytable1000.Fields("phone3").Value))
            End If
            CmpName = LTrim(RTrim(CmpName))
            Length = Len(CmpName)
            If Length > StrTo Then
                CmpName = LTrim(RTrim(Mid(CmpName, 1, StrTo)))
            End If
            LenPos = (StrTo - Length) / 2
            If Len(LTrim(RTrim(CmpName))) > 0 Then
                CmpString = CmpString & Chr(18)
                CmpString = CmpString & CmpName & Chr(13)
                MaxValue = MaxValue + 1
            End If
        End If
        ' The string is returned as the function's untyped result, so callers get an Object
        ' holding a String.
        Return CmpString
    End Function

End Module
