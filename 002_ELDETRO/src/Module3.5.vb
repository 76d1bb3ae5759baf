' Prints a centred company letterhead to the already open output file number 1, using the current
' record of pms.Mytable1000. PrintSize 1 centres lines within 80 columns and any other value
' within 136, with the name line centred in half that width (40 or 68). The name, nature, address
' and registration/phone lines are each trimmed, cut to the width, and indented by half the unused
' columns. File 1 must be open and the recordset positioned on the company row before the call.
Option Strict Off
Option Explicit On

Imports ADODB
Imports Microsoft.Vbe.Interop
Partial Module Module3
    ''' <summary>
    ''' PrintSize is only compared with 1. The function's output is what it writes to file 1.
    ''' </summary>
    Public Function CompanyHeadDosGeneralReport(ByRef PrintSize)
        ' With Resume Next, any failing field read or print is skipped and the following statement
        ' runs, so a partial header can still be written.
        On Error Resume Next
        On Error Resume Next
        Dim J, K
        Dim R As String
        Dim T As Short
        R = ""
        ' Width T governs both truncation and centring, and the name gets 40 columns here against
        ' 80 for the other lines.
        If PrintSize = 1 Then
            T = 40
            R = pms.Mytable1000.Fields("name").Value
            R = LTrim(RTrim(R))
            K = Len(R)
            If K > T Then R = LTrim(RTrim(Mid(R, 1, T)))
            ' The indent is half the free space: a 10-character name with T = 40 gives J = (40 -
            ' 10) / 2 = 15, so the name starts at TAB(15).
            J = (T - K) / 2
            ' Chr(18) and Chr(14) control characters go out before the name. This first PrintLine
            ' also ends a line holding one space, so the header starts on a fresh line.
            PrintLine(1, Chr(18) & " ")
            Print(1, Chr(14))
            PrintLine(1, TAB(J), R)
            R = ""
            T = 80
            R = pms.Mytable1000.Fields("nature").Value
            R = LTrim(RTrim(R))
            K = Len(R)
            If K > T Then R = Mid(R, 1, T)

            J = (T - K) / 2
            ' The nature line is left out entirely when the field is blank, while the address and
            ' registration lines are printed even when empty.
            If Len(LTrim(RTrim(R))) > 0 Then
                Print(1, Chr(18))
                ' Print, unlike PrintLine, does not end the line after writing.
                Print(1, TAB(J), R)
            End If
            R = ""
            T = 80
            R = pms.Mytable1000.Fields("address1").Value
            ' Address parts are appended directly, with no separator between them, and blank parts
            ' are skipped.
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("address2").Value))) > 0 Then R = R & LTrim(RTrim(pms.Mytable1000.Fields("address2").Value))
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("city").Value))) > 0 Then R = R & LTrim(RTrim(pms.Mytable1000.Fields("city").Value))
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("pincode").Value))) > 0 Then R = R & LTrim(RTrim(pms.Mytable1000.Fields("pincode").Value))
            R = LTrim(RTrim(R))
            K = Len(R)
            If K > T Then R = LTrim(RTrim(Mid(R, 1, T)))
            J = (T - K) / 2
            Print(1, Chr(18))
            Print(1, TAB(J), R)
            R = ""
            T = 80
            R = ""
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("bstno").Value))) > 0 Then R = R & LTrim(RTrim(pms.Mytable1000.Fields("bstno").Value))
            ' The three spaces after bstno and after cstno are added even when that number is
            ' blank, so gaps can widen. Only the two ends are trimmed later.
            R = R & Space(3)
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("cstno").Value))) > 0 Then R = R & LTrim(RTrim(pms.Mytable1000.Fields("cstno").Value))
            R = R & Space(3)
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("dlno").Value))) > 0 Then R = R & LTrim(RTrim(pms.Mytable1000.Fields("dlno").Value))
            ' Phone numbers are joined with commas, and phone2 and phone3 appear only when phone1
            ' is non-blank.
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("phone1").Value))) > 0 Then
                R = R & Space(3)
                R = R & LTrim(RTrim(pms.Mytable1000.Fields("phone1").Value))
                If Len(LTrim(RTrim(pms.Mytable1000.Fields("phone2").Value))) > 0 Then R = R & "," & LTrim(RTrim(pms.Mytable1000.Fields("phone2").Value))
                If Len(LTrim(RTrim(pms.Mytable1000.Fields("phone3").Value))) > 0 Then R = R & "," & LTrim(RTrim(pms.Mytable1000.Fields("phone3").Value))
            End If
            R = LTrim(RTrim(R))
            K = Len(R)
            If K > T Then R = LTrim(RTrim(Mid(R, 1, T)))
            J = (T - K) / 2
            Print(1, Chr(18))
            PrintLine(1, TAB(J), R)
        Else
            ' This branch uses the same layout as the first, with wider columns: 68 for the name
            ' and 136 for the rest.
            T = 68
            R = pms.Mytable1000.Fields("name").Value
            R = LTrim(RTrim(R))
            K = Len(R)
            If K > T Then R = LTrim(RTrim(Mid(R, 1, T)))
            J = (T - K) / 2
            PrintLine(1, Chr(18) & " ")
            Print(1, Chr(14))
            PrintLine(1, TAB(J), R)
            R = ""
            T = 136
            R = pms.Mytable1000.Fields("nature").Value
            R = LTrim(RTrim(R))
            K = Len(R)
            If K > T Then R = Mid(R, 1, T)

            J = (T - K) / 2
            If Len(LTrim(RTrim(R))) > 0 Then
                Print(1, Chr(18))
                Print(1, TAB(J), R)
            End If
            R = ""
            T = 136
            R = pms.Mytable1000.Fields("address1").Value
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("address2").Value))) > 0 Then R = R & LTrim(RTrim(pms.Mytable1000.Fields("address2").Value))
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("city").Value))) > 0 Then R = R & LTrim(RTrim(pms.Mytable1000.Fields("city").Value))
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("pincode").Value))) > 0 Then R = R & LTrim(RTrim(pms.Mytable1000.Fields("pincode").Value))
            R = LTrim(RTrim(R))
            K = Len(R)
            If K > T Then R = LTrim(RTrim(Mid(R, 1, T)))
            J = (T - K) / 2
            Print(1, Chr(18))
            Print(1, TAB(J), R)
            R = ""
            T = 136
            R = ""
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("bstno").Value))) > 0 Then R = R & LTrim(RTrim(pms.Mytable1000.Fields("bstno").Value))
            R = R & Space(3)
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("cstno").Value))) > 0 Then R = R & LTrim(RTrim(pms.Mytable1000.Fields("cstno").Value))
            R = R & Space(3)
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("dlno").Value))) > 0 Then R = R & LTrim(RTrim(pms.Mytable1000.Fields("dlno").Value))
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("phone1").Value))) > 0 Then
                R = R & Space(3)
                R = R & LTrim(RTrim(pms.Mytable1000.Fields("phone1").Value))
                If Len(LTrim(RTrim(pms.Mytable1000.Fields("phone2").Value))) > 0 Then R = R & "," & LTrim(RTrim(pms.Mytable1000.Fields("phone2").Value))
                If Len(LTrim(RTrim(pms.Mytable1000.Fields("phone3").Value))) > 0 Then R = R & "," & LTrim(RTrim(pms.Mytable1000.Fields("phone3").Value))
            End If
            R = LTrim(RTrim(R))
            K = Len(R)
            If K > T Then R = LTrim(RTrim(Mid(R, 1, T)))
            J = (T - K) / 2
            Print(1, Chr(18))
            PrintLine(1, TAB(J), R)

        End If
        ' A final Chr(18) is written after the header with no line end.
        Print(1, Chr(18))
    End Function


End Module
