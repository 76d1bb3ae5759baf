' Writes the rows of a hierarchical flex grid to print.txt under the application path as
' fixed-width text with printer control characters. Each cell is placed at a tab column worked out
' from the grid's column widths. Cell colour selects rule lines and emphasised text. The file is
' broken into pages from the header line count and pagelen; at each break the footer remarks, the
' page number, the company heading, the report heading and the grid's first row are written again.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Math
Partial Module Module3
	''' <summary>
	''' Returns 1 for a 2-by-2 grid; otherwise returns the lines left over past the last full page.
	''' </summary>
	Public Function GridPrintAllReport(ByRef comphead As Boolean, ByRef rhead As Boolean, ByRef printmode As Short, ByRef footer As Boolean, ByRef note As Short, ByRef remarks As String, ByRef pagelen As Short, ByRef linespace As Short, ByRef PageNo As Boolean, ByRef tar As Object, ByRef pX As Object) As Object
		On Error Resume Next
		Dim testcol, temprow, totStr, ipaddpageNo, t, totl, F, eF, col, ipCol, ds, wr, wsw, ss, fc, Fwert, Pages As Object
		Dim xTemp, xMid, tl As Object
		Dim row As Long
		Dim NoLny As Short
		Dim Dsq As New VB.FixedLengthString(11)
		Dim DTsq As New VB.FixedLengthString(6)
		Dim DTsqq As New VB.FixedLengthString(4)
		Dim xRow, xCol, ll As Object
		Dim ses, dsw As Short
		Dim tgrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Dim tfrm As Form
		Dim tl1 As New VB.FixedLengthString(80)
		Dim nn As String
		nn = ""
		NoLny = 0
		ses = 1
		tgrid = tar
		xRow = tgrid.Rows
		xCol = tgrid.Cols
		tfrm = tgrid.Parent
		tl = Len(remarks)
		' Remarks longer than 70 characters are split at the first space at or after position 70;
		' for example, a space at 73 gives a 72-character first footer line, and the rest goes on
		' the second.
		If tl > 0 Then
			If tl > 70 Then
				F = InStr(70, remarks, " ")
				xMid = Mid(remarks, 1, F - 1)
				xTemp = Mid(remarks, F + 1, Len(remarks))
			Else
				xMid = remarks
				xTemp = " "
			End If
		Else
			xMid = "  "
			xTemp = " "
		End If
		' Closes any earlier use of file number 1 so that FileOpen can take it.
		FileClose(1)
		FileOpen(1, WAreaAppPath & "\print.txt", OpenMode.Output)
		ipaddpageNo = 0
		Print(1, TAB(1), Chr(&H12))
		' A 2-by-2 grid is treated as having nothing to print.
		If xRow = 2 And xCol = 2 Then
			FileClose(1)
			GridPrintAllReport = 1
			Exit Function
		End If
		' fc is set to 1 just above, so Fwert is always 80 and the 136-column width is never used.
		fc = 1
		If fc = 1 Then
			Fwert = 80
		Else
			Fwert = 136
		End If
		If comphead = True Then
			CompanyHeadDosGeneralReport(fc)
			PrintLine(1, TAB(4), New String("-", Fwert))
			ipaddpageNo = ipaddpageNo + 5
		End If
		If rhead = True Then
			Totstr = GridPrintHeadReport(tfrm, fc)
			ipaddpageNo = ipaddpageNo + Totstr
		End If
		If footer = True Then
			If note = 1 Then
				ipaddpageNo = ipaddpageNo + 2
			End If
		End If
		If printmode = 1 Then
			Print(1, Chr(&H12))
		ElseIf printmode = 2 Then
			Print(1, Chr(&HF))
		End If
		Print(1, "  ")
		ipaddpageNo = ipaddpageNo + 2
		' Example: pagelen 66, company head (5), report head returning 3, footer note (2) and
		' spacer (2) give 12, so 66 - (12 + 4) = 50 body lines per page.
		ipaddpageNo = pagelen - (ipaddpageNo + 4)
		totl = 0
		Pages = 1
		For row = 1 To xRow
			tt = 4
			For testcol = 0 To xCol - 1
				col = testcol
				tgrid.row = row - 1
				tgrid.col = col
				' A blue cell makes the whole row a dashed rule as wide as all columns combined,
				' each width divided by 135 plus one, and skips the page-break check; widths 1350
				' and 2700 give 1 + 11 + 21 = 33 dashes.
				If tgrid.CellBackColor = System.Drawing.Color.Blue Then
					eF = 1
					For t = 0 To xCol - 1
						eF = eF + Int(tgrid.ColWidth(t) / 135) + 1
					Next 
					PrintLine(1, TAB(4), New String("-", eF))
					GoTo [NeXT]
				End If
				' Yellow cells are wrapped in ESC G and ESC H, the ESC/P double-strike on and off
				' codes.
				ds = 0
				If tgrid.CellBackColor = System.Drawing.Color.Yellow Then
					ds = 1
				End If
				' Column width divided by 135 gives the character slots; 1350 gives 10.
				dsw = Int(tgrid.ColWidth(col) / 135)
				wr = tgrid.TextMatrix(row - 1, col)
				' Alignment codes 7, 6 and 8 right-align the text with RSet into buffers of 11, 6
				' and 4 characters.
				If tgrid.ColAlignment(col) = 7 Then
					Dsq.Value = RSet(LTrim(RTrim(wr)), Len(Dsq.Value))
					' The first row is left-trimmed and shifted right by the unused slots (dsw -
					' wsw); later rows keep the rightmost dsw characters of the padded buffer.
					If row = 1 Then
						wsw = Len(Microsoft.VisualBasic.Left(LTrim(Dsq.Value), dsw))
						If ds = 1 Then
							Print(1, TAB(tt + (dsw - wsw)), Chr(27) & "G" & Microsoft.VisualBasic.Left(LTrim(Dsq.Value), dsw) & Chr(27) & "H")
						Else
							Print(1, TAB(tt + (dsw - wsw)), Microsoft.VisualBasic.Left(LTrim(Dsq.Value), dsw))
						End If
					Else
						If ds = 1 Then
							Print(1, TAB(tt), Chr(27) & "G" & Microsoft.VisualBasic.Right(Dsq.Value, dsw))
							Print(1, Chr(27) & "H")
						Else
							Print(1, TAB(tt), Microsoft.VisualBasic.Right(Dsq.Value, dsw))
						End If
					End If
				ElseIf tgrid.ColAlignment(col) = 6 Then
					DTsq.Value = RSet(wr, Len(DTsq.Value))
					If row = 1 Then
						wsw = Len(Microsoft.VisualBasic.Left(LTrim(DTsq.Value), dsw))
						If ds = 1 Then
							Print(1, TAB(tt + (dsw - wsw)), Chr(27) & "G" & Microsoft.VisualBasic.Left(LTrim(DTsq.Value), dsw))
							Print(1, Chr(27) & "H")
						Else
							Print(1, TAB(tt + (dsw - wsw)), Microsoft.VisualBasic.Left(LTrim(DTsq.Value), dsw))
						End If
					Else
						If ds = 1 Then
							Print(1, TAB(tt), Chr(27) & "G" & Microsoft.VisualBasic.Right(DTsq.Value, dsw))
							Print(1, Chr(27) & "H")
						Else
							Print(1, TAB(tt), Microsoft.VisualBasic.Right(DTsq.Value, dsw))
						End If
					End If
				ElseIf tgrid.ColAlignment(col) = 8 Then
					DTsqq.Value = RSet(LTrim(RTrim(wr)), Len(DTsqq.Value))
					If row = 1 Then
						If ds = 1 Then
							Print(1, TAB(tt), Chr(27) & "G" & Microsoft.VisualBasic.Left(LTrim(DTsqq.Value), dsw))
							Print(1, Chr(27) & "H")
						Else
							Print(1, TAB(tt), Microsoft.VisualBasic.Left(LTrim(DTsqq.Value), dsw))
						End If
					Else
						If ds = 1 Then
							Print(1, TAB(tt), Chr(27) & "G" & Microsoft.VisualBasic.Right(DTsqq.Value, dsw))
							Print(1, Chr(27) & "H")
						Else
							Print(1, TAB(tt), Microsoft.VisualBasic.Right(DTsqq.Value, dsw))
						End If
					End If
				Else
					If ds = 1 Then
						wr = Mid(tgrid.TextMatrix(row - 1, col), 1, dsw)
						Print(1, TAB(tt), Chr(27) & "G" & wr)
						Print(1, Chr(27) & "H")
					Else
						wr = Mid(tgrid.TextMatrix(row - 1, col), 1, dsw)
						Print(1, TAB(tt), wr)
					End If
				End If
				' Yellow cells move the next tab stop two more columns to the right.
				If ds = 1 Then
					tt = tt + (dsw + 3)
				Else
					tt = tt + (dsw + 1)
				End If
				If tgrid.CellBackColor = System.Drawing.Color.Yellow Then
					ds = 0
				End If
			Next 
			If row = 1 Then
				PrintLine(1, TAB(4), Chr(&H12) & New String("-", Fwert))
				If printmode = 1 Then
					Print(1, Chr(&H12))
				ElseIf printmode = 2 Then
					Print(1, Chr(&HF))
				End If
			End If
			' Blank spacing lines are added to totl so that the page-break test counts them.
			For temprow = 1 To linespace - 1
				totl = totl + 1
				PrintLine(1, TAB(4), " ")
			Next 
			' The first page holds pX fewer body lines.
			If Pages = 1 Then
				ll = ipaddpageNo - pX
			Else
				ll = ipaddpageNo
			End If
			' A break happens when row plus spacing lines reaches a multiple of ll, but never
			' after the last row.
			If (row + totl) Mod ll = 0 And row < xRow Then
				Print(1, Chr(&H12))
				PrintLine(1, TAB(4), New String("-", Fwert))
				tt = 4
				If footer = True Then
					If note = 1 Then
						PrintLine(1, xMid)
						PrintLine(1, xTemp)
					End If
				End If
				If PageNo = True Then
					PrintLine(1, TAB(Fwert - 20), "Page : " & Pages, TAB(Fwert - 10), " Contd...")
				End If
				' Four line feeds are written at the end of each page.
				For ss = 1 To 4
					Print(1, vbLf)
				Next 
				Pages = Pages + 1
				' The next page opens with "Contd..." near the right margin.
				PrintLine(1, TAB(Fwert - 10), " Contd...")
				If comphead = True Then
					CompanyHeadDosGeneralReport(fc)
					PrintLine(1, TAB(4), New String("-", Fwert))
				End If
				If rhead = True Then
					Totstr = GridPrintHeadReport(tfrm, fc)
				End If
				If printmode = 1 Then
					Print(1, Chr(&H12))
				ElseIf printmode = 2 Then
					Print(1, Chr(&HF))
				End If
				' The grid's first row is written again as column headings. Right-aligned columns
				' are shifted by their unused slots.
				For ipCol = 0 To xCol - 1
					tgrid.row = 0
					tgrid.col = ipCol
					dsw = Int(tgrid.ColWidth(ipCol) / 135)
					wr = tgrid.TextMatrix(0, ipCol)
					wr = Mid(tgrid.TextMatrix(0, ipCol), 1, dsw) & " "
					If tgrid.ColAlignment(ipCol) = 7 Then
						Dsq.Value = RSet(wr, Len(Dsq.Value))
						wsw = Len(Microsoft.VisualBasic.Left(LTrim(Dsq.Value), dsw))
						Print(1, TAB(tt + (dsw - wsw)), Microsoft.VisualBasic.Left(LTrim(Dsq.Value), dsw))
					ElseIf tgrid.ColAlignment(ipCol) = 6 Then
						DTsq.Value = RSet(wr, Len(DTsq.Value))
						wsw = Len(Microsoft.VisualBasic.Left(LTrim(DTsq.Value), dsw))
						Print(1, TAB(tt + (dsw - wsw)), Microsoft.VisualBasic.Left(LTrim(DTsq.Value), dsw))
					ElseIf tgrid.ColAlignment(ipCol) = 8 Then
						DTsqq.Value = RSet(wr, Len(DTsqq.Value))
						wsw = Len(Microsoft.VisualBasic.Left(LTrim(DTsqq.Value), dsw))
						Print(1, TAB(tt + (dsw - wsw)), Microsoft.VisualBasic.Left(LTrim(DTsqq.Value), dsw))
					Else
						wr = Mid(tgrid.TextMatrix(0, ipCol), 1, dsw) & " "
						Print(1, TAB(tt), wr)
					End If
					tt = tt + (dsw + 1)
				Next 
				PrintLine(1, TAB(4), Chr(&H12) & New String("-", Fwert))
				If printmode = 1 Then
					Print(1, Chr(&H12))
				ElseIf printmode = 2 Then
					Print(1, Chr(&HF))
				End If
			End If
[NeXT]: 
		Next 
		' Each dclick entry from 1 to GrdPrint is set to True after the grid has been written.
		For testcol = 1 To GrdPrint
			dclick(testcol) = True
		Next 
		' The closing rule, the footer remarks and the last page number end the report.
		PrintLine(1, TAB(4), Chr(&H12) & New String("-", Fwert))
		PrintLine(1, Chr(&H12))
		If footer = True Then
			PrintLine(1, xMid)
			PrintLine(1, xTemp)
		End If
		If PageNo = True Then
			PrintLine(1, TAB(Fwert - 10), "Page : " & Pages)
		End If
		For ss = 1 To 4
			Print(1, vbLf)
		Next 
		FileClose(1)
		' After the loop, row is xRow + 1. With 60 rows, no spacing lines and 50 lines per page,
		' this gives 61 Mod 50 = 11.
		GridPrintAllReport = (row + totl) Mod ipaddpageNo
	End Function
End Module
