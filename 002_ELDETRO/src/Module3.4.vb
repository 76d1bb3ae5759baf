' Formats fixed-width text and writes it to file number 1, which must already be open.
' AlignJustify widens a line by adding spaces after existing space runs. CompanyHeadDosGeneral
' reads the company record from the shared pms.Mytable1000 recordset and prints four centred
' lines: name, nature, address, and tax numbers with phones. Both routines use On Error Resume
' Next, so a failing statement is skipped and output continues.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports pmsEssacNet4v2.mydatabasemodule
Imports pmsEssacNet4v2.mydatabasemodule.myconnection

Imports System
Imports ADODB
Partial Module Module3
    ''' <summary>
    ''' Returns txt unchanged when its length already reaches pos. Example: "a b" with pos 5 gives
    ''' till 2; "a" moves i to 1, then the space gets a second space (i 2), giving "a  b".
    ''' </summary>
    Public Function AlignJustify(ByRef txt As String, ByRef pos As Short)
        On Error Resume Next
        Dim nss, st, i, ii, till
        nss = Len(txt)
        till = pos - nss
        st = txt
        Do While i < till
            ii = 1
            ' The counter i advances on every character visited, not only on insertions, so fewer
            ' than till spaces may be added.
            Do While ii <= Len(st)
                Dim l, sp, one
                one = Mid(st, ii, 1)
                If one = " " Then
                    l = ii + 1
                    sp = 0
                    Do While Mid(st, l, 1) = " "
                        l = l + 1
                        sp = sp + 1
                    Loop
                    ' Skips the whole run of spaces so the extra space lands after its end.
                    ii = ii + sp

                    st = Mid(st, 1, ii) + " " + Mid(st, ii + 1, Len(st))
                    ii = ii + 1
                    i = i + 1
                    If (i = till) Then Exit Do
                Else
                    i = i + 1
                End If
                ii = ii + 1
            Loop
        Loop
        AlignJustify = st
    End Function
    Public Sub CompanyHeadDosGeneral()
        On Error Resume Next
        Dim ll, r1
        Dim lonr As Short
        Dim t As String
        t = String.Empty
        ' The name is centred in 45 columns and the later lines in 80.
        lonr = 45
        t = pms.Mytable1000.Fields("name").Value
        t = LTrim(RTrim(t))
        r1 = Len(t)
        If r1 > lonr Then
            t = LTrim(RTrim(Mid(t, 1, lonr)))
        End If
        ' Centring uses the untrimmed length. A 25-character name gives (45-25)/2 = 10, so it
        ' prints at column 10.
        ll = (lonr - r1) / 2
        PrintLine(1, Chr(18) + " ")
        Print(1, Chr(14))
        PrintLine(1, TAB(ll), t)
        t = ""
        lonr = 80
        t = pms.Mytable1000.Fields("nature").Value
        t = LTrim(RTrim(t))
        r1 = Len(t)
        If r1 > lonr Then
            t = Mid(t, 1, lonr)
        End If
        ll = (lonr - r1) / 2
        If Len(LTrim(RTrim(t))) > 0 Then
            Print(1, Chr(18))
            Print(1, TAB(ll), t)
        End If
        t = ""
        lonr = 80

        t = pms.Mytable1000.Fields("address1").Value
        ' Address parts are joined directly with no separator.
        If Len(LTrim(RTrim(pms.Mytable1000.Fields("address2").Value))) > 0 Then
            t = t + LTrim(RTrim(pms.Mytable1000.Fields("address2").Value))
        End If
        If Len(LTrim(RTrim(pms.Mytable1000.Fields("city").Value))) > 0 Then
            t = t + LTrim(RTrim(pms.Mytable1000.Fields("city").Value))
        End If

        If Len(LTrim(RTrim(pms.Mytable1000.Fields("pincode").Value))) > 0 Then
            t = t + LTrim(RTrim(pms.Mytable1000.Fields("pincode").Value))
        End If

        t = LTrim(RTrim(t))
        r1 = Len(t)
        If r1 > lonr Then
            t = LTrim(RTrim(Mid(t, 1, lonr)))
        End If
        ll = (lonr - r1) / 2
        Print(1, Chr(18))
        Print(1, TAB(ll), t)
        t = ""
        lonr = 80
        t = ""
        If Len(LTrim(RTrim(pms.Mytable1000.Fields("bstno").Value))) > 0 Then
            t = t + LTrim(RTrim(pms.Mytable1000.Fields("bstno").Value))
        End If
        ' Three spaces are added even when a number is blank, and the trim below removes only the
        ' leading and trailing padding.
        t = t + Space(3)
        If Len(LTrim(RTrim(pms.Mytable1000.Fields("cstno").Value))) > 0 Then
            t = t + LTrim(RTrim(pms.Mytable1000.Fields("cstno").Value))
        End If
        t = t + Space(3)
        If Len(LTrim(RTrim(pms.Mytable1000.Fields("dlno").Value))) > 0 Then
            t = t + LTrim(RTrim(pms.Mytable1000.Fields("dlno").Value))
        End If
        ' phone2 and phone3 are appended only when phone1 is present.
        If Len(LTrim(RTrim(pms.Mytable1000.Fields("phone1").Value))) > 0 Then
            t = t + Space(3)
            t = t + LTrim(RTrim(pms.Mytable1000.Fields("phone1").Value))
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("phone2").Value))) > 0 Then
                t = t + "," + LTrim(RTrim(pms.Mytable1000.Fields("phone2").Value))
            End If
            If Len(LTrim(RTrim(pms.Mytable1000.Fields("phone3").Value))) > 0 Then
                t = t + "," + LTrim(RTrim(pms.Mytable1000.Fields("phone3").Value))
            End If
        End If
        t = LTrim(RTrim(t))
        r1 = Len(t)
        If r1 > lonr Then
            t = LTrim(RTrim(Mid(t, 1, lonr)))
        End If
        ll = (lonr - r1) / 2
        Print(1, Chr(18))
        PrintLine(1, TAB(ll), t)
        Print(1, Chr(18))
    End Sub
End Module
