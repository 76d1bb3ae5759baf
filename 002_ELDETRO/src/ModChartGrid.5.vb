' Evaluates spreadsheet-style formulas typed against an MSHFlexGrid and writes the numeric result
' back into a grid cell. FuncInCell first asks ReturnFuncType whether the text holds an arithmetic
' operator. A function call such as SUM(A1:B2) is parsed into cell references, turned into grid
' indexes through ReturnColNo, and aggregated in place. Arithmetic text is handed to FuncToData1,
' which splits it into value/operator pairs in the shared AutoFuncVar array before FuncExcute2
' evaluates them.
Imports System.data.odbc
Partial Module ModChartGrid
    ''' <summary>
    ''' Module-level token list filled by FuncToData1. Each entry pairs an operand text (ValK) with
    ''' operator characters (OptK), and the array is rebuilt from scratch on every call.
    ''' </summary>
    Public AutoFuncVar() As AutoFuncK

    Function FuncInCell(ByRef tar As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef Func As Object)
        On Error Resume Next
        Dim w, respDou, MatDou, TmpDou, Dou1 As Double, CellD As Object, ss2() As String, FunV() As String, ss, ss1, i, k, ColNo, RowNo As Integer
        Dim PCell As String = String.Empty
        Dim PV As String = String.Empty
        Dim Pfu() As String
        Dim FunSv(0) As String
        ' ReturnFuncType gives 0 when the text has no + - * or / characters, so only plain
        ' function calls take this branch.
        If ReturnFuncType(Func) = 0 Then
            Func = Func.ToString.ToUpper
            PCell = Mid(Func, 1, InStr(1, Func, "(") - 1)
            k = InStr(1, Func, "(")
            ' The length Len(Func)-5 assumes a three-letter function name. For "SUM(A1:B2)"
            ' (length 10, k=4), Mid starts at 5 and takes 5 characters, giving "A1:B2".
            PV = Mid(Func, k + 1, Len(Func) - 5)
            FunV = Split(PV, ",") 'A1:B1,C2:D2
            For k = LBound(FunV) To UBound(FunV)
                ' A range "A1:B2" gives two endpoints. A lone reference is wrapped in a
                ' one-element array so the loop below handles both shapes alike.
                If InStr(1, FunV(k), ":") > 0 Then
                    Pfu = Split(FunV(k), ":")
                Else
                    FunSv(0) = FunV(k)
                    Pfu = Microsoft.VisualBasic.Compatibility.VB6.Support.CopyArray(FunSv)
                End If
                For i = LBound(Pfu) To UBound(Pfu)

                    ' i=A1
                    If Pfu(i) Like "?#*" Then
                        RowNo = Val(Mid(Pfu(i), 2))
                        ColNo = Val(ReturnColNo(Mid(Pfu(i), 1, 1)))
                        ' Only single-letter references are shifted down by one row when the grid
                        ' has no fixed header row.
                        If tar.FixedRows = 0 Then RowNo -= 1
                    ElseIf Pfu(i) Like "??#*" Then
                        RowNo = Val(Mid(Pfu(i), 3))
                        ColNo = Val(ReturnColNo(Mid(Pfu(i), 1, 2)))
                    End If
                    If Not CheckValidRowCol(tar, RowNo, ColNo) Then
                        MsgBox("Invalid Reference")
                        Exit Function
                    End If
                    ' The first endpoint becomes the grid's current cell, and the second becomes
                    ' the far corner of the selection. The loops below then walk Row..RowSel by
                    ' Col..ColSel.
                    If i = 0 Then
                        tar.Row = RowNo
                        tar.Col = ColNo
                    End If
                    If i = 1 Then
                        tar.RowSel = RowNo
                        tar.ColSel = ColNo

                    End If
                Next
                ' TmpDou is only reset after each SUM or AVERAGE range. MAX therefore carries its
                ' running value across every comma-separated range. Dou1 also keeps counting
                ' across ranges, which is what AVERAGE and COUNT divide by or report.
                If PCell.ToUpper = "SUM" Then
                    For ss = tar.Row To tar.RowSel
                        For ss1 = tar.Col To tar.ColSel
                            TmpDou = Val(TmpDou) + (Val(tar.TextMatrix(ss, ss1)))
                        Next
                    Next
                    ' Resetting the current cell to (1,1) after each range leaves the grid in a
                    ' known position before the next range moves Row/Col again.
                    tar.Col = 1
                    tar.Row = 1
                ElseIf PCell.ToUpper = "AVERAGE" Then
                    For ss = tar.Row To tar.RowSel
                        For ss1 = tar.Col To tar.ColSel
                            ' Every visited cell is counted, including blanks. Val of empty text
                            ' is 0, so a blank adds 0 to the sum but still adds 1 to the divisor.
                            Dou1 = Dou1 + 1
                            TmpDou = Val(TmpDou) + (Val(tar.TextMatrix(ss, ss1)))
                        Next
                    Next
                    tar.Col = 1
                    tar.Row = 1
                ElseIf PCell.ToUpper = "COUNT" Then
                    For ss = tar.Row To tar.RowSel
                        For ss1 = tar.Col To tar.ColSel
                            Dou1 = Dou1 + 1
                            TmpDou = Val(TmpDou) + (1)
                        Next
                    Next
                    tar.Col = 1
                    tar.Row = 1
                ElseIf PCell.ToUpper = "MAX" Then
                    For ss = tar.Row To tar.RowSel
                        For ss1 = tar.Col To tar.ColSel
                            If Val(TmpDou) < Val(tar.TextMatrix(ss, ss1)) Then
                                TmpDou = Val(tar.TextMatrix(ss, ss1))

                            End If
                        Next
                    Next
                    tar.Col = 1
                    tar.Row = 1
                ElseIf PCell.ToString.ToUpper = "MIN" Then
                    For ss = tar.Row To tar.RowSel
                        For ss1 = tar.Col To tar.ColSel
                            If Val(TmpDou) > Val(tar.TextMatrix(ss, ss1)) Then
                                TmpDou = Val(tar.TextMatrix(ss, ss1))
                            Else
                                TmpDou = Val(tar.TextMatrix(ss, ss1))
                            End If
                        Next
                    Next
                    tar.Col = 1
                    tar.Row = 1

                End If

                ' Folds the range's partial result into MatDou. COUNT takes the running cell count
                ' rather than summing.
                Select Case UCase(PCell)
                    Case "SUM"
                        MatDou = Val(MatDou) + TmpDou
                        TmpDou = 0
                    Case "AVERAGE"
                        MatDou = Val(MatDou) + TmpDou
                        TmpDou = 0
                    Case "COUNT"

                        MatDou = Val(Dou1)
                    Case "MAX"
                        MatDou = Val(TmpDou)
                    Case "MIN"
                        MatDou = Val(TmpDou)
                End Select

            Next
            Select Case UCase(PCell)
                Case "SUM"
                    respDou = Val(MatDou)
                Case "AVERAGE"
                    ' For AVERAGE(A1:A2) holding 2 and 4: Dou1=2 and MatDou=6, giving 3.
                    respDou = Val(MatDou) / Dou1
                Case "COUNT"
                    respDou = Val(MatDou)
                Case "MAX"
                    respDou = Val(MatDou)
                Case "MIN"
                    respDou = Val(MatDou)
            End Select

            ' The destination is read from a Tag holding "row,col". The result then goes into that
            ' cell's Text.
            w = respDou
            ss2 = Split(CellD.Tag, ",")
            tar.Row = ss2(0)
            tar.Col = ss2(1)
            tar.Text = w
        ElseIf ReturnFuncType(Func) = 1 Then
            FuncToData1(Func, tar)
        End If

        ss2 = Nothing
        CellD = Nothing
        w = Nothing
        respDou = Nothing
        MatDou = Nothing
        Dou1 = Nothing
        TmpDou = Nothing
        ss1 = Nothing
        ss = Nothing
        ColNo = Nothing
        RowNo = Nothing
        i = Nothing
        FunV = Nothing
        k = Nothing
    End Function
    ''' <summary>
    ''' Maps a column label to a zero-based column index: A..Z give 0..25, and AA..AZ give 26..51,
    ''' so "AC" gives 28. Any other label matches no case and returns the Byte default 0, the same
    ''' as "A".
    ''' </summary>
    Function ReturnColNo(ByRef tar As Object) As Byte
        On Error Resume Next
        Select Case tar.ToString.ToUpper
            Case "A"
                Return 0
            Case "B"
                Return 1
            Case "C"
                Return 2
            Case "D"
                Return 3
            Case "E"
                Return 4
            Case "F"
                Return 5
            Case "G"
                Return 6
            Case "H"
                Return 7
            Case "I"
                Return 8
            Case "J"
                Return 9
            Case "K"
                Return 10
            Case "L"
                Return 11
            Case "M"
                Return 12
            Case "N"
                Return 13
            Case "O"
                Return 14
            Case "P"
                Return 15
            Case "Q"
                Return 16
            Case "R"
                Return 17
            Case "S"
                Return 18
            Case "T"
                Return 19
            Case "U"
                Return 20
            Case "V"
                Return 21
            Case "W"
                Return 22
            Case "X"
                Return 23
            Case "Y"
                Return 24
            Case "Z"
                Return 25
            Case "AA"
                Return 26
            Case "AB"
                Return 27
            Case "AC"
                Return 28
            Case "AD"
                Return 29
            Case "AE"
                Return 30
            Case "AF"
                Return 31
            Case "AG"
                Return 32
            Case "AH"
                Return 33
            Case "AI"
                Return 34
            Case "AJ"
                Return 35
            Case "AK"
                Return 36
            Case "AL"
                Return 37
            Case "AM"
                Return 38
            Case "AN"
                Return 39
            Case "AO"
                Return 40
            Case "AP"
                Return 41
            Case "AQ"
                Return 42
            Case "AR"
                Return 43
            Case "AS"
                Return 44
            Case "AT"
                Return 45
            Case "AU"
                Return 46
            Case "AV"
                Return 47
            Case "AW"
                Return 48
            Case "AX"
                Return 49
            Case "AY"
                Return 50
            Case "AZ"
                Return 51
        End Select
    End Function
    ''' <summary>
    ''' Returns 1 as soon as any of + - * / appears anywhere in the text, and 0 otherwise. A minus
    ''' sign inside a function's arguments therefore also routes the text to FuncToData1.
    ''' </summary>
    Function ReturnFuncType(ByRef tar As Object) As Byte
        'Func(A1,B2)
        On Error Resume Next
        Dim c As String = String.Empty
        Dim i As Integer
        For i = 1 To Len(tar)
            c = Mid(tar, i, 1)
            Select Case c
                Case "+"
                    Return 1
                Case "-"
                    Return 1
                Case "*"
                    Return 1
                Case "/"
                    Return 1
            End Select

        Next
        ReturnFuncType = 0
        c = Nothing
        i = Nothing
    End Function
    Public Function FuncToData1(ByRef tar1 As Object, ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
        On Error Resume Next
        Dim lo, l, y, idx As Integer
        Dim tarConStr As Object
        Dim subval As String = String.Empty
        Dim expre As String = String.Empty
        ' Clears the shared token list so entries from a previous expression do not remain.
        ReDim AutoFuncVar(0)
        ' "#" is appended as an end marker. It is the last delimiter tried, and consuming it
        ' empties expre, which ends the While loop.
        expre = tar1 & "#"
        Dim y1() As String = {"+", "-", "*", "/", "#"}

        l = 1
        While expre <> ""
            ' Operators are tried in the fixed order + - * / #. Each pass splits at the first
            ' occurrence of the first operator found in that list, which is not necessarily the
            ' leftmost operator in the text.
            For y = 0 To 4
                lo = InStr(1, expre, y1(y))
                If lo > 0 Then
                    ReDim Preserve AutoFuncVar(idx)
                    AutoFuncVar(idx).ValK = Mid(expre, 1, lo - 1)
                    ' Mid takes lo characters starting at the operator. For "A1+B2#" (lo=3), ValK
                    ' is "A1", OptK holds "+B2", and expre becomes "B2#". The next pass finds "#"
                    ' at 3, storing ValK "B2" and OptK "#", and leaves expre empty.
                    AutoFuncVar(idx).OptK = Mid(expre, lo, lo).ToCharArray
                    expre = Mid(expre, lo + 1)

                    idx += 1
                    Exit For
                End If
            Next y
        End While
        ' FuncExcute2 runs only after AutoFuncVar is fully built. An "INV" result shows a message
        ' and leaves the grid unchanged.
        subval = FuncExcute2(target)
        If subval = "INV" Then
            MsgBox("Invalid Reference")
            Exit Function
        End If

        Dim resS() As String
        ' As in FuncInCell, the target cell comes from a "row,col" Tag, and the evaluated text is
        ' written there.
        resS = Split(tarConStr.Tag, ",")
        target.Row = resS(0)
        target.Col = resS(1)
        target.Text = subval

        resS = Nothing
        tarConStr = Nothing
        subval = Nothing
        idx = Nothing
        y = Nothing
        lo = Nothing
        l = Nothing
        Exit Function
    End Function

End Module
