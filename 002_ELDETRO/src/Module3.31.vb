' Sends a printer control sequence to file number 1 when the tear-off parameter is set, and a
' second parameter chooses which sequence. Both values come from GetParameterDataTable, and file 1
' must already be open before this runs.
Imports System.Data.OleDb
Imports System.Math

Partial Module Module3
    Public Sub TearOff()
        ' Because errors resume, a failed lookup or a write to an unopened file 1 is skipped
        ' silently instead of reaching the caller.
        On Error Resume Next
        If GetParameterDataTable("tearoff", False, 0) = True Then
            ' Each case sends Chr(27) & Chr(106) followed by value bytes that add up to 36 times
            ' the setting; a setting outside 0 to 23 prints nothing.
            Select Case GetParameterDataTable("notearspace", False, 0)
                Case 0
                    ' Setting 0 sends the two command bytes with no value byte after them.
                    Print(1, Chr(27) & Chr(106))
                Case 1
                    ' Settings 1 to 5 send a single value byte of 36, 72, 108, 144 or 180.
                    Print(1, Chr(27) & Chr(106) & Chr(36))
                Case 2
                    Print(1, Chr(27) & Chr(106) & Chr(72))
                Case 3
                    Print(1, Chr(27) & Chr(106) & Chr(108))
                Case 4
                    Print(1, Chr(27) & Chr(106) & Chr(144))
                Case 5
                    Print(1, Chr(27) & Chr(106) & Chr(180))
                Case 6
                    ' From 6 upward, each full 216 goes in its own command and the rest follows in
                    ' the next one; for example, setting 8 sends 216 then 72, which is 288 = 8 ×
                    ' 36.
                    Print(1, Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106))
                Case 7
                    Print(1, Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(36))
                Case 8
                    Print(1, Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(72))
                Case 9
                    Print(1, Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(108))
                Case 10
                    Print(1, Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(144))
                Case 11
                    Print(1, Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(180))
                Case 12
                    Print(1, Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106))
                Case 13
                    Print(1, Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(36))
                Case 14
                    Print(1, Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(72))
                Case 15
                    Print(1, Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(108))
                Case 16
                    Print(1, Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(144))
                Case 17
                    Print(1, Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(180))
                Case 18
                    Print(1, Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106))
                Case 19
                    Print(1, Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(36))
                Case 20
                    Print(1, Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(72))
                Case 21
                    Print(1, Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(108))
                Case 22
                    Print(1, Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(144))
                Case 23
                    ' Setting 23 is the largest handled; it sends 216 three times and then 180,
                    ' which is 828 = 23 × 36.
                    Print(1, Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(216) & Chr(27) & Chr(106) & Chr(180))
            End Select
        End If


    End Sub

End Module
