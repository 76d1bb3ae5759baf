' Prints a company heading to the printer file on channel 1 and returns a running line count. Up
' to nine non-blank layout strings come from pms.Mytable900. Each holds "~"-terminated entries of
' four comma-separated parts: field, tab column, style code and width. Each entry is resolved
' against the company record in pms.Mytable1000, cut to the width, wrapped in escape codes chosen
' by the style, aligned and printed. If headrefby is set, party prefby values are then printed in
' centred lines joined by "*".
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop

Partial Module Module3
	
	
	Function CompanyHeadDosGeneral4HalfCustom() As Object
		' Any runtime error, such as a missing field or a Null value, skips only the failing
		' statement, so the heading is printed as far as possible.
		On Error Resume Next
		On Error Resume Next
		Dim LineNo, ThisHead, ILine As Object
		Dim HeadField, ThisField, HeadLine, LineCol, CP, CLeft, CLen As Object
		Dim SPR As New VB6.FixedLengthString(25)
		Dim I As Object
		Dim strLine1 As String = String.Empty

        Dim HeadPosition, ThisString As Object
        Dim HeadCount, HeadText, TabPos As Object
        Dim SizeVal As Short

		Dim Topval, LeftVal As Object
		Dim OUTVAL As String = String.Empty

		
		Dim HEAD(10) As Object
		HeadCount = 1
		' Blank headlineN fields are skipped and the rest are packed from HEAD(1), so HeadCount
		' ends one past the last stored line.
		For ThisHead = 1 To 9
			HeadField = "headline" & LTrim(Str(ThisHead))
			If Len(LTrim(RTrim(pms.Mytable900.Fields(HeadField).Value))) > 0 Then
				HEAD(HeadCount) = RTrim(pms.Mytable900.Fields(HeadField).Value)
				HeadCount = HeadCount + 1
			End If
		Next 
		' The last pass reads an unfilled slot whose length is 0, so its inner loop does not run.
		For I = 1 To HeadCount
			HeadText = HEAD(I)
			LineCol = Len(HeadText)
			CP = 1
			' Only text ending in "~" is printed; any text after the last "~" is ignored.
			Do While CP < LineCol
				CLeft = InStr(CP, HeadText, "~")
				If CLeft > 0 Then
					CLen = Mid(HeadText, CP, CLeft - CP)
					CP = CLeft + 1
					
					' For "NAME,10,BC,40~" the entry is "NAME,10,BC,40". This gives field NAME,
					' TopVal "10" (used as the tab column), LeftVal "BC" (used as the style) and
					' SizeVal 40 (the text after the third comma).
					HeadPosition = InStr(1, CLen, ",")
					ThisField = Mid(CLen, 1, HeadPosition - 1)
					ILine = HeadPosition + 1
					HeadPosition = InStr(ILine, CLen, ",")
					TopVal = Mid(CLen, ILine, HeadPosition - ILine)
					ILine = HeadPosition + 1
					HeadPosition = InStr(ILine, CLen, ",")
					LeftVal = Mid(CLen, ILine, HeadPosition - ILine)
					ILine = HeadPosition + 1
					SizeVal = Val(Mid(CLen, ILine, Len(CLen) - HeadPosition))
					ILine = HeadPosition + 1
					ThisString = ""
					' A known field name is replaced by that company column, with leading blanks
					' removed. Any other name is printed as literal text.
					Select Case UCase(ThisField)
						Case "NAME"
							ThisString = LTrim(pms.Mytable1000.Fields("name").Value)
						Case "ADDRESS1"
							ThisString = LTrim(pms.Mytable1000.Fields("address1").Value)
						Case "ADDRESS2"
							ThisString = LTrim(pms.Mytable1000.Fields("address2").Value)
						Case "CITY"
							ThisString = LTrim(pms.Mytable1000.Fields("city").Value)
						Case "STATE"
							ThisString = LTrim(pms.Mytable1000.Fields("state").Value)
						Case "PINCODE"
							ThisString = LTrim(pms.Mytable1000.Fields("pincode").Value)
						Case "PHONE1"
							ThisString = LTrim(pms.Mytable1000.Fields("phone1").Value)
						Case "PHONE2"
							ThisString = LTrim(pms.Mytable1000.Fields("phone2").Value)
						Case "PHONE3"
							ThisString = LTrim(pms.Mytable1000.Fields("phone3").Value)
						Case "FAXNO"
							ThisString = LTrim(pms.Mytable1000.Fields("faxno").Value)
						Case "EMAIL"
							ThisString = LTrim(pms.Mytable1000.Fields("email").Value)
						Case "WEBSITE"
							ThisString = LTrim(pms.Mytable1000.Fields("WEBSITE").Value)
						Case "DLNO"
							ThisString = LTrim(pms.Mytable1000.Fields("DLNO").Value)
						Case "BSTNO"
							ThisString = LTrim(pms.Mytable1000.Fields("bstno").Value)
						Case "CSTNO"
							ThisString = LTrim(pms.Mytable1000.Fields("cstno").Value)
						Case "NATURE"
							ThisString = LTrim(pms.Mytable1000.Fields("nature").Value)
						Case "DASH"
							' Rules are six characters shorter than the width: width 40 gives 34
							' characters.
							ThisString = New String("-"c, SizeVal - 6)
						Case "DDASH"
							ThisString = New String("="c, SizeVal - 6)
						Case Else
							ThisString = ThisField
					End Select
					' Every value except DASH is cut to SizeVal characters.
					Select Case UCase(ThisField)
						Case "DASH"
						Case Else
							ThisString = Mid(ThisString, 1, SizeVal)
					End Select
					OUTVAL = ""
					' The first letters pick the escape prefix and the last letter picks left,
					' right or centre alignment to SizeVal. The escape bytes are part of the
					' string handed to the aligner. An unknown code leaves OUTVAL empty.
					Select Case UCase(LeftVal)
						Case "BL"
							OUTVAL = AlignLeft(Chr(27) & "!" & Chr(8) + ThisString + Chr(27) + "!"c + Chr(0), SizeVal)
						Case "BR"
							OUTVAL = AlignRight(Chr(27) & "!" & Chr(8) + ThisString + Chr(27) + "!"c + Chr(0), SizeVal)
						Case "BC"
							OUTVAL = AlignCentre(Chr(27) & "!" & Chr(8) + ThisString + Chr(27) + "!"c + Chr(0), SizeVal)
						Case "DBC"
							OUTVAL = AlignCentre(Chr(27) & "!" & Chr(16) & Chr(27) & "!" & Chr(32) + ThisString + Chr(27) + "!"c + Chr(0), SizeVal)
						Case "DL"
							OUTVAL = AlignLeft(Chr(27) & "W" & "1"c + ThisString + Chr(27) + "W"c + "0"c, SizeVal)
						Case "DR"
							OUTVAL = AlignRight(Chr(27) & "W" & "1"c + ThisString + Chr(27) + "W"c + "0"c, SizeVal)
						Case "DC"
							OUTVAL = AlignCentre(Chr(27) & "W" & "1"c + ThisString + Chr(27) + "W"c + "0"c, SizeVal)
						Case "CL"
							OUTVAL = AlignLeft(Chr(27) & "!" & Chr(4) + ThisString + Chr(27) + "!"c + Chr(0), SizeVal)
						Case "CR"
							OUTVAL = AlignRight(Chr(27) & "!" & Chr(4) + ThisString + Chr(27) + "!"c + Chr(0), SizeVal)
						Case "CC"
							OUTVAL = AlignCentre(Chr(27) & "!" & Chr(4) + ThisString + Chr(27) + "!"c + Chr(0), SizeVal)
						Case "NL"
							OUTVAL = AlignLeft(Chr(27) & "!" & Chr(0) + ThisString + Chr(27) + "!"c + Chr(0), SizeVal)
						Case "NR"
							OUTVAL = AlignRight(Chr(27) & "!" & Chr(0) + ThisString + Chr(27) + "!"c + Chr(0), SizeVal)
						Case "NC"
							OUTVAL = AlignCentre(Chr(27) & "!" & Chr(0) + ThisString + Chr(27) + "!"c + Chr(0), SizeVal)
						Case "NLU"
							OUTVAL = AlignLeft(Chr(27) & "!" & Chr(0) & Chr(27) & "!" & Chr(128) + ThisString + Chr(27) + "!"c + Chr(0), SizeVal)
						Case "NRU"
							OUTVAL = AlignRight(Chr(27) & "!" & Chr(0) & Chr(27) & "!" & Chr(128) + ThisString + Chr(27) + "!"c + Chr(0), SizeVal)
						Case "NCU"
							OUTVAL = AlignCentre(Chr(27) & "!" & Chr(0) & Chr(27) & "!" & Chr(128) + ThisString + Chr(27) + "!"c + Chr(0), SizeVal)
						Case "ML"
							OUTVAL = AlignLeft(Chr(27) & "!" & Chr(1) + ThisString + Chr(27) + "!"c + Chr(0), SizeVal)
						Case "MR"
							OUTVAL = AlignRight(Chr(27) & "!" & Chr(1) + ThisString + Chr(27) + "!"c + Chr(0), SizeVal)
						Case "MC"
							OUTVAL = AlignCentre(Chr(27) & "!" & Chr(1) + ThisString + Chr(27) + "!"c + Chr(0), SizeVal)
					End Select
					' Print adds no line end. TAB moves to the next line only when the column is
					' already passed, so an entry with a smaller column than the one before starts
					' a new line.
					Print(1, TAB(TopVal), OUTVAL)
				End If
			Loop 
		Next 
		LineNo = I
		
		If pms.Mytable900.Fields("headrefby").Value = True Then
			' Names come from parties with accounttype 2, sorted by prefby.
			pms.mytemp = pms.Db.OpenRecordset("select party.prefby from party where accounttype=2 order by prefby", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
			If pms.mytemp.RecordCount > 0 Then
				pms.mytemp.MoveFirst()
			End If
			HeadLine = "**"
            TabPos = 1
			Print(1, TAB(1), Chr(15))
			Do While pms.mytemp.EOF = False
				' The line is flushed before a name that would take it past 135 characters. The
				' centring column for a 35-character line is (135 - 35) / 2 = 50.
				If Len(HeadLine) + Len(LTrim(RTrim(pms.mytemp.Fields("prefby").Value))) > 135 Then
					TabPos = (135 - Len(LTrim(RTrim(HeadLine)))) / 2
					PrintLine(1, TAB(TabPos), HeadLine)
					LineNo = LineNo + 1
					HeadLine = ""
				End If
				' Blank names are skipped. Each other name is followed by "*", so the output reads
				' like "**A*B**".
				If Len(LTrim(RTrim(pms.mytemp.Fields("prefby").Value))) > 0 Then
					HeadLine = HeadLine + LTrim(RTrim(pms.mytemp.Fields("prefby").Value))
					HeadLine = HeadLine + "*"
				End If
				pms.mytemp.MoveNext()
			Loop 
			' The closing "*" is added, and the last partial line is always printed and counted.
			HeadLine = HeadLine + "*"
			TabPos = (135 - Len(LTrim(RTrim(HeadLine)))) / 2
			PrintLine(1, TAB(TabPos), HeadLine)
			LineNo = LineNo + 1
			HeadLine = ""
		End If
		CompanyHeadDosGeneral4HalfCustom = LineNo
	End Function
End Module
