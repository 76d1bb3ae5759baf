Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic.Compatibility.VB6
Partial Module Module3
    ''' <summary>
    ''' GridPrintDouble for letters: writes the fixed columns and the columns marked red in row 1
    ''' to print.txt under WAreaAppPath, with the report heading of GridPrintHeadReport. The first
    ''' page holds pX fewer rows, the lines the letter text took. Returns the lines used on the
    ''' last page, as GridPrintAllReport does.
    ''' </summary>
    Public Function GridPrintDoubleReport(ByRef comphead As Boolean, ByRef rhead As Boolean, ByRef printmode As Short, ByRef footer As Boolean, ByRef note As Short, ByRef remarks As String, ByRef pagelen As Short, ByRef linespace As Short, ByRef PageNo As Boolean, ByRef tar As Object, ByRef pX As Object) As Object
        On Error Resume Next
        Dim tgrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid = tar
        Dim tfrm As Form = tgrid.Parent
        Dim rmrk1 As String = "  ", rmrk2 As String = " "
        Dim Fwert As Integer = 80
        Dim total, totl, Pages, ll, col1, ksp As Integer
        Dim cols As New List(Of Integer)
        Dim row As Integer
        If Len(remarks) > 70 Then
            ksp = InStr(70, remarks, " ")
            rmrk1 = Mid(remarks, 1, ksp - 1)
            rmrk2 = Mid(remarks, ksp + 1)
        ElseIf Len(remarks) > 0 Then
            rmrk1 = remarks
        End If
        FileClose(1)
        FileOpen(1, WAreaAppPath & "\print.txt", OpenMode.Output)
        Print(1, TAB(1), Chr(18))
        If tgrid.Rows = 2 And tgrid.Cols = 2 Then
            FileClose(1)
            Return 1
        End If
        If comphead Then
            CompanyHeadDosGeneralReport(1)
            PrintLine(1, TAB(1), New String("-", Fwert))
            total += 5
        End If
        If rhead Then total += GridPrintHeadReport(tfrm, 1)
        If footer And note = 1 Then total += 2
        DblPitch(printmode)
        Print(1, "  ")
        total = pagelen - (total + 2 + 4)
        For i As Integer = 0 To tgrid.FixedCols - 1
            cols.Add(i)
        Next
        For i As Integer = tgrid.FixedCols To tgrid.Cols - 1
            tgrid.Row = 1
            tgrid.Col = i
            If tgrid.CellBackColor.Equals(Color.Red) Then cols.Add(i)
        Next
        Pages = 1
        For row = 1 To tgrid.Rows
            tgrid.Row = row - 1
            tgrid.Col = 0
            If tgrid.CellBackColor.Equals(Color.Blue) Then
                col1 = 1
                For Each c As Integer In cols
                    col1 += Int(tgrid.get_ColWidth(c) / 135) + 1
                Next
                PrintLine(1, TAB(1), New String("-", col1))
                Continue For
            End If
            DblPrintRow(tgrid, cols, row - 1)
            If row = 1 Then
                PrintLine(1, TAB(1), Chr(18) & New String("-", Fwert))
                DblPitch(printmode)
            End If
            For z As Integer = 1 To linespace - 1
                totl += 1
                PrintLine(1, TAB(1), " ")
            Next
            ll = If(Pages = 1, total - pX, total)
            If (row + totl) Mod ll = 0 And row < tgrid.Rows Then
                PrintLine(1, TAB(1), Chr(18) & New String("-", Fwert))
                If footer And note = 1 Then
                    PrintLine(1, rmrk1)
                    PrintLine(1, rmrk2)
                End If
                If PageNo Then PrintLine(1, TAB(Fwert - 20), "Page : " & Pages, TAB(Fwert - 10), " Contd...")
                For i As Integer = 1 To 4
                    Print(1, Chr(10))
                Next
                PrintLine(1, TAB(Fwert - 10), " Contd...")
                Pages += 1
                If comphead Then
                    CompanyHeadDosGeneralReport(1)
                    PrintLine(1, TAB(1), New String("-", Fwert))
                End If
                If rhead Then GridPrintHeadReport(tfrm, 1)
                DblPitch(printmode)
                DblPrintRow(tgrid, cols, 0)
                PrintLine(1, TAB(1), Chr(18) & New String("-", Fwert))
                DblPitch(printmode)
            End If
        Next
        PrintLine(1, TAB(1), Chr(18) & New String("-", Fwert))
        PrintLine(1, Chr(18))
        If footer Then
            PrintLine(1, rmrk1)
            PrintLine(1, rmrk2)
        End If
        If PageNo Then PrintLine(1, TAB(Fwert - 10), "Page : " & Pages)
        For i As Integer = 1 To 4
            Print(1, Chr(10))
        Next
        FileClose(1)
        Return (row + totl) Mod total
    End Function

    Private Sub DblPitch(ByVal printmode As Short)
        If printmode = 1 Then
            Print(1, Chr(18))
        ElseIf printmode = 2 Then
            Print(1, Chr(15))
        End If
    End Sub

    ' One grid row at the chosen columns. Right-aligned columns (6, 7, 8) are right-set in 6, 10
    ' or 4 characters as in GridPrintDouble, and heading row 0 is shifted right by the unused
    ' width. Yellow cells print double-struck.
    Private Sub DblPrintRow(ByVal tgrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal cols As List(Of Integer), ByVal r As Integer)
        Dim col1 As Integer = 1
        For Each c As Integer In cols
            tgrid.Row = r
            tgrid.Col = c
            Dim bold As Boolean = tgrid.CellBackColor.Equals(Color.Yellow) And r > 0
            Dim celllen As Integer = Int(tgrid.get_ColWidth(c) / 135)
            Dim s As String = tgrid.get_TextMatrix(r, c)
            Dim pos As Integer = col1
            Dim al As Integer = tgrid.get_ColAlignment(c)
            If al >= 6 And al <= 8 Then
                Dim w As Integer = Choose(al - 5, 6, 10, 4)
                s = Right(Space(w) & Trim(s), w)
                If r = 0 Then
                    s = Left(LTrim(s), celllen)
                    pos = col1 + (celllen - Len(s))
                Else
                    s = Right(s, celllen)
                End If
            Else
                s = Mid(s, 1, celllen) & " "
            End If
            Print(1, TAB(pos), If(bold, Chr(27) & "G" & s & Chr(27) & "H", s))
            col1 += celllen + If(bold, 3, 1)
        Next
    End Sub
End Module
