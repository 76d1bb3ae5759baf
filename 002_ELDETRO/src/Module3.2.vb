' Writes the rows selected in an MSHFlexGrid to the text file print.txt under WArea as a paged,
' fixed-width report with printer control codes. GridPrintSelected first fills the module-level
' counter pms.GrdPrint and the local array dclick with the grid column indices to print. It then
' writes page headings and the selected rows, and inserts a page footer and repeated headings
' whenever the row count reaches the computed page body length. Before returning it resets
' pms.GrdPrint to 0 and fills dclick with -1, so each call rebuilds its column list from scratch.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Module Module3

	''' <summary>
	''' Returns 0 and writes nothing when the selection covers a single row (Row equals RowSel);
	''' otherwise it writes the report and returns 1. The grid's current Row and Col are moved while
	''' cells are read, so the caller's selection is not kept.
	''' </summary>
	Function GridPrintSelected(ByRef comphead As Boolean, ByRef rhead As Boolean, ByRef printmode As Short, ByRef footer As Boolean, ByRef note As Short, ByRef remarks As String, ByRef pagelen As Short, ByRef linespace As Object, ByRef pageno As Boolean, ByRef tar As Object) As Object
		
		Dim j As Object
		Dim sp As Object
		Dim v As Object
		Dim co As Object
		Dim s As Object
		Dim blanks As Object
		Dim blankpos As Object
		Dim blankwidth As Object
		Dim cell1 As Object
		Dim cell As Object
		Dim cp As Object
		Dim col As Object
		Dim row As Object
		Dim rev As Object
		Dim t As Object
		Dim flag As Object
		Dim k As Object
		Dim page As Object
		Dim f As Object
		Dim ww As Object
		Dim cmp As Object
		Dim rw As Object
		Dim rows As Object
		Dim cols As Object
		Dim cell2 As Object
		Dim dclick() As Object
		Dim lin As Object
		Dim line1 As Object
		Dim lin1 As Object
		Dim q As Object
		Dim ii As Object
		Dim a As Object
        ' Errors are ignored from here on, so a failed grid or file call does not stop the report.
        On Error Resume Next
		
		Dim h1 As New VB6.FixedLengthString(10)
		Dim h2 As New VB6.FixedLengthString(6)
		Dim h3 As New VB6.FixedLengthString(4)
		Dim clr As String = String.Empty
		Dim pwid As Short
		Dim dd, cc As Short
		
		Dim ex As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid = CType(tar, AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
		Dim frm As Form = CType(ex, Control).FindForm()

		cc = 0
		dd = 1

		Dim mvar As New VB6.FixedLengthString(80)

		rows = ex.Rows
		cols = ex.Cols

        ' Remarks longer than 70 characters are split at the first space found from position 70
        ' onward. For a 90-character remark with a space at 75, cell1 is characters 1 to 74 and
        ' cell2 starts at 76.
        blankwidth = Len(remarks)

        If blankwidth > 0 Then
            If blankwidth > 70 Then
                blankpos = InStr(70, remarks, " ")
                cell1 = Mid(remarks, 1, blankpos - 1)
                cell2 = Mid(remarks, blankpos + 1, Len(remarks))
            Else
                cell1 = remarks
                cell2 = " "
            End If
        Else
            cell1 = "  "
            cell2 = " "
        End If
		
		' Channel 1 is closed first so the FileOpen below can reuse it.
		FileClose(1)
		' The selection bounds are read here, before the column scan below sets ex.Row to 1.
		If ex.Row = ex.RowSel Then
			GridPrintSelected = 0
			Exit Function 
		Else
			rw = ex.Row
			rev = ex.RowSel
		End If
		FileOpen(1, WArea & "\print.txt", OpenMode.Output)
		lin = 0
		' j is fixed at 1, so every rule drawn by this function is 80 dashes wide.
		Print(1, Chr(18))
		j = 1
		If j = 1 Then
			line1 = 80
		Else
			line1 = 136
		End If
		' lin counts the heading lines on a page. The company heading is counted as 4 lines, and
		' GridPrintHead reports how many lines it wrote.
		If comphead Then
			CompanyHeadDosGeneralReport(j)
			PrintLine(1, TAB(1), New String("-", line1))
			lin = lin + 4
		End If
		If rhead Then 
			a = GridPrintHead(frm, j)
			lin = lin + a
		End If
        ' Two lines are reserved for the remark lines that the page footer prints when note is 1.
        If footer Then
            If note = 1 Then
                lin = lin + 2

            End If

        End If
        ' Chr(18) and Chr(15) are the printer pitch codes chosen by printmode. Other printmode
        ' values write neither code.
        If printmode = 1 Then
			PrintLine(1, Chr(18))
		ElseIf printmode = 2 Then 
			PrintLine(1, Chr(15))
		End If
		
		Print(1, "  ")
		lin = lin + 2

		' lin becomes the number of body lines per page. With pagelen 66, a company heading (4), a
		' report heading of 3, footer notes (2) and the fixed 2, the total is 11, so lin = 66 - 15
		' = 51.
		lin = pagelen - (lin + 4)

		lin1 = 0

        ' dclick is filled from index 1 upward and holds at most Cols column indices after the
        ' fixed ones.
        ReDim dclick(ex.Cols)

        ' Fixed columns always come first in the printed order.
        ELDETRO.pms.GrdPrint = 0
        For ww = 0 To ex.FixedCols - 1
            pms.GrdPrint = pms.GrdPrint + 1
            dclick(pms.GrdPrint) = ww
        Next

        cmp = 0
        ' To get the Column in which a Tag is kept for avoiding blank ones
        For ww = 0 To ex.Cols - 1
            ex.Row = 1
            ex.Col = ww
            If ex.CellBackColor.Equals(Color.Red) Then
                pms.GrdPrint = pms.GrdPrint + 1
                dclick(pms.GrdPrint) = ww
                cmp = 1
            End If
        Next

        ' When no column in row 1 is red, every column after the fixed ones is printed in grid
        ' order.
        If cmp = 0 Then
            For ww = pms.GrdPrint To ex.Cols - 1
                ex.Row = 1
                ex.Col = ww
                pms.GrdPrint = pms.GrdPrint + 1
                dclick(pms.GrdPrint) = ww
                cmp = 1
            Next
        End If

        q = 1
        v = 0
        For v = 1 To pms.GrdPrint
            t = dclick(v)
            ex.Row = 0
            ex.Col = t
            ' Column width in twips is divided by 135 to get a character width. For example, 1350
            ' twips gives pwid 10.
            pwid = VB.Int(ex.ColWidth(t) / 135)
            s = ex.TextMatrix(0, t)
            s = Mid(ex.TextMatrix(0, t), 1, pwid)
            ' ColAlignment values 6, 7 and 8 are the grid's right-aligned settings. For these, the
            ' text is right-set into a fixed-length buffer, trimmed, and tabbed so that it ends at
            ' the column's right edge. A 3-character heading in a 10-wide column starts at q + 7.
            If ex.ColAlignment(t) = 7 Then
                h1.Value = RSet(s, Len(h1.Value))
                blanks = Len(Left(LTrim(h1.Value), pwid))
                Print(1, TAB(q + (pwid - blanks)), Left(LTrim(h1.Value), pwid))
            ElseIf ex.ColAlignment(t) = 6 Then
                h2.Value = RSet(s, Len(h2.Value))
                blanks = Len(Left(LTrim(h2.Value), pwid))
                Print(1, TAB(q + (pwid - blanks)), Left(LTrim(h2.Value), pwid))
            ElseIf ex.ColAlignment(t) = 8 Then
                h3.Value = RSet(s, Len(h3.Value))
                blanks = Len(Left(LTrim(h3.Value), pwid))
                Print(1, TAB(q + (pwid - blanks)), Left(LTrim(h3.Value), pwid))
            Else
                s = Mid(ex.TextMatrix(0, t), 1, pwid) & " "
                Print(1, TAB(q), s)
            End If
            ' Each column takes its width plus one separating space.
            q = q + (pwid + 1)
        Next v
	
		PrintLine(1, TAB(1), Chr(18) & New String("-", line1))
		If printmode = 1 Then
			Print(1, Chr(18))
		ElseIf printmode = 2 Then 
			Print(1, Chr(15))
		End If
        page = 1

        ' Rows rw through rev are printed inclusively.
        For row = rw To rev Step 1

            q = 1
            flag = 0
            For co = 1 To pms.GrdPrint

                col = dclick(co)
                ex.Row = row
                cell = 1
                cp = 0

                ' A row whose column-0 cell is blue is printed as a dashed rule instead of cells.
                ' The jump to Jjj skips the line spacing and the page-break check for that row.
                For f = 0 To 0 Step 1
                    ex.Col = 0
                    If ex.CellBackColor.Equals(Color.Blue) Then
                        cp = 1
                        Exit For
                    End If
                Next f

                If cp = 1 Then
                    PrintLine(1, TAB(1), New String("-", line1))
                    GoTo Jjj
                End If

                ex.Col = col
                ii = 0
                ' Yellow cells are wrapped in the ESC G / ESC H printer escape pair.
                If ex.CellBackColor.Equals(Color.Yellow) Then
                    ii = 1
                End If
                pwid = VB.Int(ex.ColWidth(col) / 135)
                s = ex.TextMatrix(row, col)
                If ex.ColAlignment(col) = 7 Then
                    h1.Value = RSet(s, Len(h1.Value))
                    ' Grid row 1 gets the same right-edge placement as the headings. Other rows
                    ' print the rightmost pwid characters of the buffer.
                    If row = 1 Then
                        blanks = Len(Left(LTrim(h1.Value), pwid))
                        If ii = 1 Then
                            Print(1, TAB(q + (pwid - blanks)), Chr(27) & "G" & Left(LTrim(h1.Value), pwid) & Chr(27) & "H")
                        Else
                            Print(1, TAB(q + (pwid - blanks)), Left(LTrim(h1.Value), pwid))
                        End If
                    Else
                        If ii = 1 Then
                            Print(1, TAB(q), Chr(27) & "G" & Right(h1.Value, pwid) & Chr(27) & "H")
                        Else
                            Print(1, TAB(q), Right(h1.Value, pwid))
                        End If
                    End If
                ElseIf ex.ColAlignment(col) = 6 Then
                    h2.Value = RSet(s, Len(h2.Value))
                    If row = 1 Then
                        blanks = Len(Left(LTrim(h2.Value), pwid))
                        If ii = 1 Then
                            Print(1, TAB(q + (pwid - blanks)), Chr(27) & "G" & Left(LTrim(h2.Value), pwid) & Chr(27) & "H")
                        Else
                            Print(1, TAB(q + (pwid - blanks)), Left(LTrim(h2.Value), pwid))
                        End If
                    Else
                        If ii = 1 Then
                            Print(1, TAB(q), Chr(27) & "G" & Right(h2.Value, pwid) & Chr(27) & "H")
                        Else
                            Print(1, TAB(q), Right(h2.Value, pwid))
                        End If
                    End If
                ElseIf ex.ColAlignment(col) = 8 Then
                    h3.Value = RSet(s, Len(h3.Value))
                    If row = 1 Then
                        blanks = Len(Left(LTrim(h3.Value), pwid))
                        If ii = 1 Then
                            Print(1, TAB(q + (pwid - blanks)), Chr(27) & "G" & Left(LTrim(h3.Value), pwid) & Chr(27) & "H")
                        Else
                            Print(1, TAB(q + (pwid - blanks)), Left(LTrim(h3.Value), pwid))
                        End If
                    Else
                        If ii = 1 Then
                            Print(1, TAB(q), Chr(27) & "G" & Right(h3.Value, pwid) & Chr(27) & "H")
                        Else
                            Print(1, TAB(q), Right(h3.Value, pwid))
                        End If
                    End If
                Else
                    s = Mid((ex.TextMatrix(row, col)), 1, pwid) & " "
                    If ii = 1 Then
                        Print(1, TAB(q), Chr(27) & "G" & s & Chr(27) & "H")
                    Else
                        Print(1, TAB(q), s)
                    End If
                End If
                ' After a yellow cell the next column starts two positions further along than
                ' usual.
                If ii = 1 Then
                    q = q + (pwid + 3)
                Else
                    q = q + (pwid + 1)
                End If
                If ex.CellBackColor.Equals(Color.Yellow) Then
                    ii = 0

                End If
            Next co

            ' Row 1 is followed by a rule and the pitch code, which separates it from the rows
            ' below.
            If row = 1 Then
                PrintLine(1, TAB(1), Chr(18) & New String("-", line1))
                If printmode = 1 Then
                    Print(1, Chr(18))
                ElseIf printmode = 2 Then
                    Print(1, Chr(15))
                End If
            End If

            ' Each extra blank line from linespace is counted in lin1, so blank lines count toward
            ' the page length.
            For sp = 1 To linespace - 1
                lin1 = lin1 + 1
                PrintLine(1, TAB(1), " ")
            Next sp

            ' A page ends when row plus blank lines is a multiple of lin and rows remain. With lin
            ' 51 and linespace 1, the break comes after row 51.
            If ((row + lin1) Mod lin = 0) And row < rows Then
                PrintLine(1, TAB(1), Chr(18) & New String("-", line1))
                q = 1
                If footer Then
                    If note = 1 Then
                        PrintLine(1, cell1)
                        PrintLine(1, cell2)
                    End If
                End If
                ' The page footer prints the page number and "Contd...", then four line feeds.
                ' "Contd..." is printed again before the next page's headings.
                PrintLine(1, TAB(line1 - 20), "Page : " & page, TAB(line1 - 10), "Contd...")

                For k = 1 To 4
                    Print(1, Chr(10))
                Next k

                PrintLine(1, TAB(line1 - 10), "Contd...")
                page = page + 1
                If comphead Then
                    CompanyHeadDosGeneralReport(j)
                    PrintLine(1, TAB(1), New String("-", line1))
                End If

                If rhead Then
                    a = GridPrintHead(frm, j)
                    Print(1, " ")
                End If

                If printmode = 1 Then
                    Print(1, Chr(18))
                ElseIf printmode = 2 Then
                    Print(1, Chr(15))
                End If

                ' Each pass replaces t with the next entry of dclick, and the loop leaves once v
                ' reaches pms.GrdPrint. The headings are therefore repeated in the same column
                ' order as on the first page.
                v = 0
                For t = 0 To cols - 1 Step 1
                    If pms.GrdPrint > 0 Then
                        If v = pms.GrdPrint Then
                            Exit For
                        End If
                        v = v + 1
                        t = dclick(v)

                    End If
                    ex.Row = 0
                    ex.Col = t
                    pwid = VB.Int(ex.ColWidth(t) / 135)
                    s = ex.TextMatrix(0, t)
                    s = Mid(ex.TextMatrix(0, t), 1, pwid) & " "
                    If ex.ColAlignment(t) = 7 Then
                        h1.Value = RSet(s, Len(h1.Value))
                        blanks = Len(Left(LTrim(h1.Value), pwid))
                        Print(1, TAB(q + (pwid - blanks)), Left(LTrim(h1.Value), pwid))
                    ElseIf ex.ColAlignment(t) = 6 Then
                        h2.Value = RSet(s, Len(h2.Value))
                        blanks = Len(Left(LTrim(h2.Value), pwid))
                        Print(1, TAB(q + (pwid - blanks)), Left(LTrim(h2.Value), pwid))
                    ElseIf ex.ColAlignment(t) = 8 Then
                        h3.Value = RSet(s, Len(h3.Value))
                        blanks = Len(Left(LTrim(h3.Value), pwid))
                        Print(1, TAB(q + (pwid - blanks)), Left(LTrim(h3.Value), pwid))
                    Else
                        s = Mid(ex.TextMatrix(0, t), 1, pwid) + " "
                        Print(1, TAB(q), s)
                    End If
                    q = q + (pwid + 1)
                Next t
                PrintLine(1, TAB(1), Chr(18) & New String("-", line1))
                If printmode = 1 Then
                    Print(1, Chr(18))
                ElseIf printmode = 2 Then
                    Print(1, Chr(15))
                End If
            End If
Jjj:
        Next row
        ' The last page always gets the remark lines when footer is set, whether or not note is 1.
        PrintLine(1, TAB(1), Chr(18) & New String("-", line1))
		Print(1, Chr(18))
		If footer Then
            PrintLine(1, cell1)
            PrintLine(1, cell2)
        End If
		PrintLine(1, TAB(line1 - 10), "Page : " & page)
		For k = 1 To 4
			Print(1, Chr(10))
		Next k
		GridPrintSelected = 1
		FileClose(1)
		' Clearing dclick and pms.GrdPrint leaves no column list behind for the next report.
		For co = 1 To pms.GrdPrint
            dclick(co) = -1
        Next
        pms.GrdPrint = 0
        Exit Function

	End Function 
End Module
