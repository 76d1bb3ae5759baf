' Prints report page headers to printer file 1, using printer escape sequences and TAB column
' positioning. HalfPageHeadGraphics builds a three-row boxed header: a top border, a label row
' taken from tval, and a bottom border, with each column at its Tabs position.
' CreditPrintDosGeneral4444HalfPageHead_SReturn frames a label row between dashed rules and can
' repeat it for a second side-by-side page. Both functions read Tabs and tval from index 1, skip
' non-positive tabs and return the number of rows printed.
Option Strict Off
Option Explicit On
Imports ADODB
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Partial Module ModDos
	'=========================================================================
	Public Function HalfPageHeadGraphics(InP As String, ByRef Tabs() As Integer, ByRef tval() As String) As Integer
		Dim Prefix As Object
		Dim Suffix As Object
		Dim t As Object
		Dim t1 As Object
		Dim TAB1 As Object
		Dim lasttabs As Object
		Dim k As Object
		Dim linestart As Object
		Dim ts As Object
		Dim comma As Object
		Dim j As Object
		Dim i As Object
		Dim col As Object
		Dim countlines As Object
		Dim P As String = String.Empty
		Dim S As String = String.Empty
		Dim s1 As String = String.Empty
		Dim S2 As String = String.Empty

		Prefix = pms.Mytable1000.Fields("prefix").Value
		Suffix = pms.Mytable1000.Fields("suffix").Value

		'Print topmargin lines
		Print(1, ChrW(27) & "6")
		' The print-mode sequence chosen by printmidstyle is sent before each row; a value other
		' than 1 to 3 sends nothing.
		If pms.Mytable900.Fields("printmidstyle").Value = 1 Then
			Print(1, ChrW(27) & "!" & ChrW(1))
		ElseIf pms.Mytable900.Fields("printmidstyle").Value = 2 Then
			Print(1, ChrW(27) & "!" & ChrW(4))
		ElseIf pms.Mytable900.Fields("printmidstyle").Value = 3 Then
			Print(1, ChrW(27) & "!" & ChrW(0))
		End If

		'sorting should be done for overlapping to work
		For t = 1 To UBound(Tabs)
			' This exchange sort puts the tabs in ascending column order. Because Tabs is passed
			' ByRef, the caller's array is also left sorted. Index 0 is never compared.
			For t1 = 1 To t - 1
				If Tabs(t) < Tabs(t1) Then
					TAB1 = Tabs(t)
					Tabs(t) = Tabs(t1)
					Tabs(t1) = TAB1
				End If
			Next t1
		Next t
		lasttabs = 9999
		For k = 1 To UBound(Tabs)
			If Tabs(k) > lasttabs < lasttabs Then lasttabs = Tabs(k)
		Next k
		linestart = lasttabs
		'Start from below
		ts = 0
		comma = 0
		j = 2
		' In the top border, the first positive tab gets only a junction character. Each later tab
		' is preceded by filler from just after the previous tab; for example, tabs 5 and 12 put
		' junctions at columns 5 and 12, with six fillers for columns 6 to 11.
		For i = ts + 1 To UBound(Tabs)
			If Tabs(i) > 0 Then
				If comma = 0 Then
					Print(1, TAB(Tabs(i)), Chr(203))
					comma = 1
				Else
					For col = j To Tabs(i) - 1
						Print(1, Chr(205))
					Next col
					Print(1, TAB(Tabs(i)), Chr(203))
				End If
				j = Tabs(i) + 1
			End If
		Next i
		' countlines starts as Nothing, which the late-bound addition treats as zero, so the
		' function returns 3.
		countlines = countlines + 1
		If pms.Mytable900.Fields("printmidstyle").Value = 1 Then
			' TAB(1) moves to the next line because the print position is already past column 1,
			' and this is what separates the rows.
			Print(1, TAB(1), ChrW(27) & "!" & ChrW(1))
		ElseIf pms.Mytable900.Fields("printmidstyle").Value = 2 Then
			Print(1, TAB(1), ChrW(27) & "!" & ChrW(4))
		ElseIf pms.Mytable900.Fields("printmidstyle").Value = 3 Then
			Print(1, TAB(1), ChrW(27) & "!" & ChrW(0))
		End If
		comma = 0
		' The first positive tab gets no label; each later tab prints a divider followed by its
		' tval entry, so the labels sit between the border junctions.
		For t = 1 To UBound(Tabs)
			If Tabs(t) > 0 Then
				If comma = 0 Then
					comma = 1
				Else
					Print(1, TAB(Tabs(t)), Chr(186) & tval(t))
				End If
			End If
		Next t
		countlines = countlines + 1
		j = 2
		comma = 0
		ts = 0
		If pms.Mytable900.Fields("printmidstyle").Value = 1 Then
			Print(1, TAB(1), ChrW(27) & "!" & ChrW(1))
		ElseIf pms.Mytable900.Fields("printmidstyle").Value = 2 Then
			Print(1, TAB(1), ChrW(27) & "!" & ChrW(4))
		ElseIf pms.Mytable900.Fields("printmidstyle").Value = 3 Then
			Print(1, TAB(1), ChrW(27) & "!" & ChrW(0))
		End If
		' The bottom border uses the same gap-filling walk as the top border but a different
		' junction character.
		For i = ts + 1 To UBound(Tabs)
			If Tabs(i) > 0 Then
				If comma = 0 Then
					Print(1, TAB(Tabs(i)), Chr(202))
					comma = 1
				Else
					For col = j To Tabs(i) - 1
						Print(1, Chr(205))
					Next col
					Print(1, TAB(Tabs(i)), Chr(202))
				End If
				j = Tabs(i) + 1
			End If
		Next i
		Print(1, TAB(1), ChrW(27) & "!" & ChrW(0))

		countlines = countlines + 1
		HalfPageHeadGraphics = countlines
	End Function
	'===========================================================================
	Public Function CreditPrintDosGeneral4444HalfPageHead_SReturn(InP As String, ByRef Tabs() As Integer, ByRef tval() As String, MyTemp900 As Object) As Integer
		Dim tab2 As Object
		Dim comma As Object
		Dim t As Object
		Dim maxtabs As Object
		Dim Prefix As String = String.Empty
		Dim Suffix As String = String.Empty
		Dim P As String = String.Empty
		Dim S As String = String.Empty
		Dim s1 As String = String.Empty
		Dim S2 As String = String.Empty

		' Starts a new line and resets the print mode before drawing a dashed rule that is
		' prodlinesize characters wide.
		Print(1, TAB(1), Chr(27), "!"c, Chr(0))
		Print(1, New String("-"c, MyTemp900.Fields("prodlinesize").Value))
		If MyTemp900.Fields("page2").Value = True Then
			' When page2 is set, a second rule is drawn on the same line, starting at
			' page2posline.
			tab2 = MyTemp900.Fields("page2posline").Value
			Print(1, TAB(tab2), New String("-"c, MyTemp900.Fields("prodlinesize").Value))
		End If
		comma = comma + 1

		PrintStyle("")

		For t = 1 To UBound(Tabs)
			If Tabs(t) > 0 Then
				' hline decides whether a vertical bar comes before each label; when it is set, a
				' closing bar ends the row.
				If MyTemp900.Fields("hline").Value = False Then
					Print(1, TAB(Tabs(t)), tval(t))
				Else
					Print(1, TAB(Tabs(t)), "|", tval(t))
				End If
			End If
		Next t
		If MyTemp900.Fields("hline").Value = False Then
		Else
			Print(1, "|")
		End If


		If MyTemp900.Fields("page2").Value = True Then
			' The second page repeats the labels shifted right by page2pos columns.
			maxtabs = MyTemp900.Fields("page2pos").Value
			For t = 1 To UBound(Tabs)
				If Tabs(t) > 0 Then
					If MyTemp900.Fields("hline").Value = False Then
						Print(1, TAB(maxtabs + Tabs(t)), tval(t))
					Else
						Print(1, TAB(maxtabs + Tabs(t)), "|", tval(t))
					End If
				End If
			Next t
			If MyTemp900.Fields("hline").Value = False Then
			Else
				Print(1, "|")
			End If
		End If

		comma = comma + 1
		'Bottom lines

		Print(1, TAB(1), Chr(27), "!"c, Chr(0))
		Print(1, New String("-"c, MyTemp900.Fields("prodlinesize").Value))
		If MyTemp900.Fields("page2").Value = True Then
			tab2 = MyTemp900.Fields("page2posline").Value
			Print(1, TAB(tab2), New String("-"c, MyTemp900.Fields("prodlinesize").Value))
		End If
		comma = comma + 1
		' comma starts as Nothing, which counts as zero, and counts the rule, label and rule rows,
		' so 3 is returned.
		CreditPrintDosGeneral4444HalfPageHead_SReturn = comma
	End Function
End Module
