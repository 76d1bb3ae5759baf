' Turns a narration formula into a rupee amount written in words. RSINWORDS scans d1 character by
' character. Each !X:Y! token is valued through ParaMeterValue with the optional recordset, and +,
' -, * or / combines it with the running total. The total is then split into rupees and paise, and
' each part is spelled out by RupeesInWords, whose text is read back from sInWords.
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO.FileSystem

Partial Module ModDos

#Region "Narration Entry"
    ''' <summary>
    ''' Example: "!A:B!+!C:D!" adds the two looked-up values, while in "!A:B!*2" the 2 is collected
    ''' as literal text and multiplied in after the scan.
    ''' </summary>
    Public Function RSINWORDS(ByVal d1 As String, Optional ByVal MyTempSale As ADODB.Recordset = Nothing)
        Dim sTR As Object = d1
        Dim i, j, pM, pC, MF, MFVal, MF1, MF2, sTR1 As Object
        Dim x1 As Double
        Dim finOp As String = String.Empty
        Dim finV As Double
        Dim sInWords As String = String.Empty

        i = 1
        Do While i <= Len(sTR)

            If Mid(CStr(sTR), CInt(i), 1) = "!" Then
                j = InStr(i + 1, sTR, "!")

                If j > 0 Then MF = Mid(sTR, i + 1, j - (i + 1))

                If Len(MF) > 0 Then
                    pM = InStr(MF, ":")

                    ' A colon splits the token into the two parts passed as "part1->part2" with
                    ' 20; without one, the token text itself is the operand.
                    If pM > 0 Then
                        MF1 = Mid(MF, 1, pM - 1)
                        MF2 = Mid(MF, pM + 1)
                        x1 = ParaMeterValue(MF1 + "->" + MF2, 20, MyTempSale)
                        sTR1 = x1
                    Else
                        sTR1 = MF
                    End If

                    ' A pending operator folds the operand into the total and clears any literal
                    ' characters gathered so far; with no operator, the value replaces the total.
                    If Len(finOp) > 0 Then
                        Select Case finOp
                            Case "+"
                                finV = finV + sTR1
                            Case "-"
                                finV = finV - sTR1
                            Case "*"
                                finV = finV * sTR1
                            Case "/"
                                finV = finV / sTR1
                        End Select
                        finOp = "" : MFVal = ""
                    Else
                        finV = x1
                    End If
                    i = j + 1
                End If
            Else
                pC = Mid(CStr(sTR), CInt(i), 1)

                Select Case pC
                    Case "+", "-", "*", "/"
                        finOp = CStr(pC)
                    Case Else
                        ' Any other character, spaces included, accumulates in MFVal.
                        MFVal = MFVal + pC
                End Select

                i = i + 1
            End If
        Loop

        If Len(finOp) > 0 And Len(MFVal) > 0 Then
            Select Case finOp
                Case "+"
                    finV = finV + MFVal
                Case "-"
                    finV = finV - MFVal
                Case "*"
                    finV = finV * MFVal
                Case "/"
                    finV = finV / MFVal
            End Select
        End If

        Dim n, s As Object
        Dim var91 As Double
        var91 = finV
        ' For 1250.5, s is 0.50, giving words for 1250, then "and Paise" with words for 50; a
        ' whole amount has no paise clause.
        s = Format(var91 - Int(var91), "########0.00")
        RSINWORDS = "Rupees "
        If s <> 0 Then
            n = Int(var91)
            RupeesInWords(n, sInWords)
            RSINWORDS = RSINWORDS + sInWords + " and Paise "
            RupeesInWords(s * 100, sInWords)
            RSINWORDS = RSINWORDS + sInWords + " Only."
        Else
            RupeesInWords(var91, sInWords)
            RSINWORDS = RSINWORDS + sInWords + " Only."
        End If

    End Function
#End Region
End Module
