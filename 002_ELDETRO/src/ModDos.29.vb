' Prints a company letterhead to output file 1 from the current row of pms.Mytable1000, followed
' by centred lines of party prefby names, and returns a running line count; two small helpers pull
' numeric fields out of a "|DORLELIO|"-delimited string. The caller must have file 1 open, a row
' current in pms.Mytable1000 and pms.G_Con connected before calling the letterhead routine.
' Chr(15) is sent before the narrow text at TAB(68) and the 135-column prefby lines, and Chr(18)
' before the normal-width lines.
Option Strict Off
Option Explicit On

Imports ADODB

Partial Module ModDos
    ''' <summary>
    ''' LineCount starts as Nothing, and Nothing + 1 gives 1 under late binding. It is increased
    ''' only at the points marked below, so lines such as bstno and cstno are printed without being
    ''' counted.
    ''' </summary>
    Public Function CompanyHeadDosGeneral4Half()

        Dim tmpstr As String = String.Empty
        Dim bstno_adno As Object
        Dim LineCount As Object
        Dim BalLine As Object
        Dim nature As Object
        Dim PanString As Object
        Dim strNature As Object
        Dim rs As Recordset
        Dim TabLocation As Object
        Dim ArraySize As Object
        Dim ArrayNo As Object
        Dim PrefbyString As Object
        Dim m_Lenstring As Integer = 25

        Print(1, Chr(18))
        Print(1, Chr(14))

        bstno_adno = AlignCentre(LTrim(RTrim(pms.Mytable1000.Fields("name").Value)), 40)
        Print(1, TAB(1), bstno_adno)
        LineCount = LineCount + 1
        Print(1, Chr(18))
        If Len(RTrim(LTrim(pms.Mytable1000.Fields("bstno").Value))) > 0 Then

            Print(1, TAB(1), Mid(RTrim(LTrim(pms.Mytable1000.Fields("bstno").Value)), 1, 20))

        End If
        Print(1, Chr(18))
        If Len(RTrim(LTrim(pms.Mytable1000.Fields("address1").Value))) > 0 Then

            bstno_adno = AlignCentre(LTrim(RTrim(CStr(pms.Mytable1000.Fields("address1").Value))), 40)
            Print(1, TAB(21), bstno_adno)
        End If
        bstno_adno = ""
        ' phone1 and phone2 are joined with no separator, then cut to m_Lenstring (25) characters
        ' for the right-hand column.
        If RTrim(LTrim(pms.Mytable1000.Fields("phone1").Value)) > 0 Then
            bstno_adno = Trim(pms.Mytable1000.Fields("phone1").Value)
        End If
        If RTrim(LTrim(pms.Mytable1000.Fields("phone2").Value)) > 0 Then
            bstno_adno = bstno_adno + Trim(pms.Mytable1000.Fields("phone2").Value)
        End If
        tmpstr = Left(bstno_adno, m_Lenstring)
        Print(1, Chr(15))
        Print(1, TAB(68), tmpstr)

        Print(1, Chr(18))
        LineCount = LineCount + 1
        bstno_adno = ""
        If Len(RTrim(LTrim(pms.Mytable1000.Fields("cstno").Value))) > 0 Then

            Print(1, TAB(1), Mid(RTrim(LTrim(pms.Mytable1000.Fields("cstno").Value)), 1, 20))

        End If

        PanString = 0

        Print(1, Chr(18))
        If Len(RTrim(LTrim(pms.Mytable1000.Fields("address2").Value))) > 0 Then

            bstno_adno = AlignCentre(LTrim(RTrim(CStr(pms.Mytable1000.Fields("address2").Value))), 40)
            Print(1, TAB(21), bstno_adno)
            LineCount = LineCount + 1
        ElseIf Len(RTrim(LTrim(pms.Mytable1000.Fields("nature").Value))) > 0 Then

            bstno_adno = bstno_adno + LTrim(RTrim(CStr(pms.Mytable1000.Fields("nature").Value)))

            bstno_adno = AlignCentre(LTrim(RTrim(CStr(pms.Mytable1000.Fields("nature").Value))), 40)
            Print(1, TAB(21), bstno_adno)
            LineCount = LineCount + 1
            PanString = 1
        End If

        ' dlno shares the right-hand column and has the same 25-character limit as the phone text.
        If Len(RTrim(LTrim(pms.Mytable1000.Fields("dlno").Value))) > 0 Then

            strNature = Mid(RTrim(LTrim(pms.Mytable1000.Fields("dlno").Value)), 1, 25)

            tmpstr = Left(strNature, m_Lenstring)
            Print(1, Chr(15))
            Print(1, TAB(68), tmpstr)

        End If

        ' Reached with PanString = 0 only when address2 was printed, so nature then goes on the
        ' following line.
        If PanString = 0 Then
            Print(1, Chr(18))
            If Len(RTrim(LTrim(pms.Mytable1000.Fields("nature").Value))) > 0 Then
                bstno_adno = bstno_adno + LTrim(RTrim(CStr(pms.Mytable1000.Fields("nature").Value)))

                bstno_adno = AlignCentre(LTrim(RTrim(CStr(pms.Mytable1000.Fields("nature").Value))), 40)
                Print(1, TAB(21), bstno_adno)

                LineCount = LineCount + 1
                PanString = 1
            End If
        End If
        rs = New ADODB.Recordset

        ' A static cursor is used so that RecordCount holds the real row count before the loop
        ' starts.
        rs.Open("select party.prefby from party where accounttype=2 order by prefby", pms.G_Con, CursorTypeEnum.adOpenStatic)
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
        End If

        PrefbyString = "**"
        TabLocation = 1
        Print(1, TAB(1), Chr(15))
        ' Non-empty prefby values are built into one line as "**A*B*". When adding the next value
        ' would push the line past 135 characters, the line is printed centred and a new one
        ' begins empty. For example, a 35-character line gets TabLocation (135-35)/2 = 50.
        Do While Not rs.EOF
            If Len(PrefbyString) + Len(RTrim(LTrim(CStr(rs.Fields("prefby").Value)))) > 135 Then
                TabLocation = (135 - Len(LTrim(RTrim(CStr(PrefbyString))))) / 2

                Print(1, TAB(TabLocation), PrefbyString)
                LineCount = LineCount + 1
                PrefbyString = ""

            End If
            If Len(RTrim(LTrim(CStr(rs.Fields("prefby").Value)))) > 0 Then
                PrefbyString = PrefbyString + LTrim(RTrim(CStr(rs.Fields("prefby").Value)))
                PrefbyString = PrefbyString + "*"
            End If

            rs.MoveNext()

        Loop

        ' The last partial line gets one more "*" before it is centred and printed. It is printed
        ' even when no party rows came back, giving "***".
        PrefbyString = PrefbyString + "*"
        TabLocation = (135 - Len(LTrim(RTrim(CStr(PrefbyString))))) / 2

        Print(1, TAB(TabLocation), PrefbyString)
        LineCount = LineCount + 1
        PrefbyString = ""

        Return LineCount
    End Function
    Public Function RG_ReturnGstTaxPer(ByVal txtfld As String) As Object
        'Gst[1]+"|DORLELIO|"+vata_tot1.text+"|DORLELIO|"+turover3

        Dim gst_split() As String
        Dim result As Double = 0
        Dim rs As Recordset
        Dim cmAmount As String = ""
        If txtfld <> "" Then
            ' Empty input returns 0. Val gives 0 for non-numeric text. For example,
            ' "x|DORLELIO|12.5|DORLELIO|18" gives a percentage of 18 here and an amount of
            ' 12.5 in RG_ReturnGstTaxAmt.
            gst_split = Split(txtfld, "|DORLELIO|", , CompareMethod.Binary)
            result = Val(gst_split(2))

        End If
        Return result
    End Function
    ''' <summary>
    ''' Returns the second field, which is the amount. A non-empty input must contain at least one
    ''' "|DORLELIO|" or indexing gst_split(1) raises an exception.
    ''' </summary>
    Public Function RG_ReturnGstTaxAmt(ByVal txtfld As String) As Object
        'Gst[1]+"|DORLELIO|"+vata_tot1.text+"|DORLELIO|"+turover3

        Dim gst_split() As String
        Dim result As Double = 0
        Dim rs As Recordset
        Dim cmAmount As String = ""
        If txtfld <> "" Then
            gst_split = Split(txtfld, "|DORLELIO|", , CompareMethod.Binary)
            result = Val(gst_split(1))

        End If
        Return result
    End Function
End Module
