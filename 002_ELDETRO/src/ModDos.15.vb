' Evaluates a small arithmetic expression written as text and returns its result spelled out in
' words. Marked tokens between "!" signs are resolved through ParaMeterValue with the optional
' recordset, and bare characters supply operators or a trailing literal. RupeesInWords turns the
' final number into words.
Imports System.Data.OleDb
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Net.Mail
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports ELDETRO.PmsGlobal
Imports ELDETRO.CreateCrystal
Imports ELDETRO.CommonUtils

Partial Module ModDos

    ''' <summary>
    ''' Evaluation runs strictly left to right with no operator precedence, so "!a:b!+!c:d!*2" adds
    ''' the two values first and then doubles the sum.
    ''' </summary>
    Function AMTINWORDS(ByVal d1 As String, Optional ByVal MyTempSale As ADODB.Recordset = Nothing) As Object
        Dim A As Object
        Dim B As Object
        Dim C As Object
        Dim D As Object
        Dim E As Object
        Dim F As Object
        Dim G As Object
        Dim H As Object
        Dim i As Object
        Dim Rate As Double
        Dim End1 As Double
        Dim icnt As Object
        Dim bf As Object
        Dim af As Object
        Dim cf As Object
        Dim SUM As Double
        A = d1
        Dim Way As String = String.Empty
        Dim V As String = String.Empty
        B = 1
        While B <= Len(A)
            ' Text between a pair of "!" marks is one operand; B then jumps past the closing mark.
            If Mid(A, B, 1) = "!" Then
                C = InStr(CInt(B + 1), A, "!")
                If C > 0 Then D = Mid(A, CInt(B + 1), CInt(C - (B + 1)))
                If Len(D) > 0 Then
                    ' A colon splits the token into two parts that are joined with "->" to form
                    ' the lookup key; a token without a colon is used as written.
                    E = InStr(D, ":")
                    If E > 0 Then
                        F = Mid(D, 1, E - 1)
                        G = Mid(D, E + 1)
                        Rate = ParaMeterValue(F + "->" + G, 20, MyTempSale)
                        H = Rate
                    Else
                        H = D
                    End If
                    ' With no pending operator, the operand starts the running total; otherwise
                    ' the pending operator applies it to SUM.
                    If Len(Way) > 0 Then
                        Select Case Way
                            Case "+"
                                SUM += H
                            Case "-"
                                SUM -= H
                            Case "*"
                                SUM *= H
                            Case "/"
                                SUM /= H
                        End Select
                        Way = ""
                        ' Clearing af drops any characters gathered before this operand, so only
                        ' characters after the last marked token reach the trailing step.
                        af = ""
                    Else
                        SUM = Rate
                    End If
                    B = C + 1
                End If
            Else
                i = Mid(A, CInt(B), 1)
                Select Case i
                    Case "+"
                        Way = i
                    Case "-"
                        Way = i
                    Case "*"
                        Way = i
                    Case "/"
                        Way = i
                    Case Else
                        af = af + i
                End Select
                B = B + 1
            End If
        End While
        ' A final operator followed by plain characters, as in "!a:b!*2", applies that literal
        ' last.
        If Len(Way) > 0 And Len(af) > 0 Then
            Select Case Way
                Case "+"
                    SUM += af
                Case "-"
                    SUM -= af
                Case "*"
                    SUM *= af
                Case "/"
                    SUM /= af
            End Select
        End If
        End1 = SUM
        ' The fraction is rounded to two places. For 100.25, icnt is 0.25, so the text is the
        ' words for 100, then " and ", then the words for 25, then ".".
        icnt = Format(End1 - Int(End1), "########0.00")
        cf = ""
        If icnt <> 0 Then
            bf = Int(End1)
            RupeesInWords(bf, V)
            cf = cf + V + " and "
            RupeesInWords(icnt * 100, V)
            cf = cf + V + "."
        Else
            RupeesInWords(End1, V)
            cf = cf + V + ""
        End If
        Return cf
    End Function

End Module
