Option Strict Off
Option Explicit On

Partial Module ModDos
    ''' <summary>
    ''' Puts Text in the printer style Style (B/D/C/N/M = bold, double width, condensed, normal,
    ''' mode 1; L/R/C = left, right, centre; U = underlined, as in the head layout of Module3) and
    ''' aligns it in Width columns. An unknown style gives an empty string.
    ''' </summary>
    Public Function TextStyle(ByVal Text As Object, ByVal Style As Object, ByVal Width As Integer) As String
        Dim ThisString As String = Mid(Convert.ToString(Text), 1, Width)
        Dim OUTVAL As String = ""
        Select Case UCase(Convert.ToString(Style))
            Case "BL"
                OUTVAL = AlignLeft(Chr(27) & "!" & Chr(8) + ThisString + Chr(27) + "!"c + Chr(0), Width)
            Case "BR"
                OUTVAL = AlignRight(Chr(27) & "!" & Chr(8) + ThisString + Chr(27) + "!"c + Chr(0), Width)
            Case "BC"
                OUTVAL = AlignCentre(Chr(27) & "!" & Chr(8) + ThisString + Chr(27) + "!"c + Chr(0), Width)
            Case "DBC"
                OUTVAL = AlignCentre(Chr(27) & "!" & Chr(16) & Chr(27) & "!" & Chr(32) + ThisString + Chr(27) + "!"c + Chr(0), Width)
            Case "DL"
                OUTVAL = AlignLeft(Chr(27) & "W" & "1"c + ThisString + Chr(27) + "W"c + "0"c, Width)
            Case "DR"
                OUTVAL = AlignRight(Chr(27) & "W" & "1"c + ThisString + Chr(27) + "W"c + "0"c, Width)
            Case "DC"
                OUTVAL = AlignCentre(Chr(27) & "W" & "1"c + ThisString + Chr(27) + "W"c + "0"c, Width)
            Case "CL"
                OUTVAL = AlignLeft(Chr(27) & "!" & Chr(4) + ThisString + Chr(27) + "!"c + Chr(0), Width)
            Case "CR"
                OUTVAL = AlignRight(Chr(27) & "!" & Chr(4) + ThisString + Chr(27) + "!"c + Chr(0), Width)
            Case "CC"
                OUTVAL = AlignCentre(Chr(27) & "!" & Chr(4) + ThisString + Chr(27) + "!"c + Chr(0), Width)
            Case "NL"
                OUTVAL = AlignLeft(Chr(27) & "!" & Chr(0) + ThisString + Chr(27) + "!"c + Chr(0), Width)
            Case "NR"
                OUTVAL = AlignRight(Chr(27) & "!" & Chr(0) + ThisString + Chr(27) + "!"c + Chr(0), Width)
            Case "NC"
                OUTVAL = AlignCentre(Chr(27) & "!" & Chr(0) + ThisString + Chr(27) + "!"c + Chr(0), Width)
            Case "NLU"
                OUTVAL = AlignLeft(Chr(27) & "!" & Chr(0) & Chr(27) & "!" & Chr(128) + ThisString + Chr(27) + "!"c + Chr(0), Width)
            Case "NRU"
                OUTVAL = AlignRight(Chr(27) & "!" & Chr(0) & Chr(27) & "!" & Chr(128) + ThisString + Chr(27) + "!"c + Chr(0), Width)
            Case "NCU"
                OUTVAL = AlignCentre(Chr(27) & "!" & Chr(0) & Chr(27) & "!" & Chr(128) + ThisString + Chr(27) + "!"c + Chr(0), Width)
            Case "ML"
                OUTVAL = AlignLeft(Chr(27) & "!" & Chr(1) + ThisString + Chr(27) + "!"c + Chr(0), Width)
            Case "MR"
                OUTVAL = AlignRight(Chr(27) & "!" & Chr(1) + ThisString + Chr(27) + "!"c + Chr(0), Width)
            Case "MC"
                OUTVAL = AlignCentre(Chr(27) & "!" & Chr(1) + ThisString + Chr(27) + "!"c + Chr(0), Width)
        End Select
        TextStyle = OUTVAL
    End Function
End Module
