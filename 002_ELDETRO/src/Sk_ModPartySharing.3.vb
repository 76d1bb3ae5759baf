' Lets the user pick parties to share an amount with, places an editing box over a grid cell, and
' checks that a party's entered share fits within 100 percent. Sk_InsertPartyForSharing loads
' parties of account type 1 into the shared SK_FrmMulticolMultiSelection form, with each party's
' share already used in the month of the given date, and shows it as a dialog. It then appends
' each ticked party to the caller's grid, giving it the share still left. Sk_ValidMsrPartyPer
' checks an entered share against 100 minus the shares already used, read from the database ("M")
' or from the form's own grid ("P"). All three functions handle errors by resuming at the next
' statement.
Imports Microsoft.VisualBasic.Compatibility

Partial Module Sk_ModPartySharing

	'Modified on 17-12-2022
	'Task:- Party Sharing FOR G.ST Tranc.
	Public Function Sk_InsertPartyForSharing(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, P_Dt As Object, ByRef P_Chk As System.Windows.Forms.CheckBox) As Object 'P_Chk used ,bcoz it is called from BILLFEED
		On Error GoTo ErrFnt
		Dim fgobj As SK_FrmMulticolMultiSelection

		fgobj = SK_FrmMulticolMultiSelection
		SK_FrmMulticolMultiSelection.Text1.Text = ""
		SK_FrmMulticolMultiSelection.Text2.Text = ""
		SK_FrmMulticolMultiSelection.Label1.Text = ""

		Dim P_Rwi As Integer
		Dim I As Integer
		Dim J As Integer
		Dim L As Integer
		Dim RecCount As Integer
		Dim DtStr, PCNRemain As String
		Dim TD, TL, TT, TLT, TW, TH As Object
		Dim rct As RECT
		' The dialog is placed at the grid's screen position, converted from pixels to twips.
		Call GetWindowRect(P_Tgt.hWnd, rct)
		TT = rct.Top * VB6.TwipsPerPixelY
		TL = rct.Left * VB6.TwipsPerPixelX
		TLT = rct.bottom * VB6.TwipsPerPixelX
		TD = rct.Right * VB6.TwipsPerPixelX

		TW = SK_FrmMulticolMultiSelection.Width + TL
		TH = SK_FrmMulticolMultiSelection.Height + TT

		' If the dialog would run off the right edge of the screen, its right edge is aligned with
		' the grid's right edge instead; the same is done for the bottom edge.
		If TW > VB6.PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) Then
			TL = TD - SK_FrmMulticolMultiSelection.Width
		End If
		If TH > VB6.PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) Then
			TT = TLT - SK_FrmMulticolMultiSelection.Height
		End If
		SK_FrmMulticolMultiSelection.Top = TT
		SK_FrmMulticolMultiSelection.Left = TL

		With fgobj.MSHFlexGrid1
			'--For Column Lables--
			.Rows = 1
			.Cols = 4
			.FixedCols = 2 'for pcode and Pname
			.set_TextMatrix(0, 2, "HEAD")
			.set_ColAlignment(2, 1)
			.set_ColAlignmentFixed(2, 1)
			.set_TextMatrix(0, 3, "REMARKS")
			.set_ColAlignment(3, 1)
			.set_ColAlignmentFixed(3, 1)
		End With

		Dim RsTgt As New ADODB.Recordset
		Dim P_DateStr As String

		With fgobj.MSHFlexGrid1
			'--Select PartyCode ,PartyName, Msrper for Selected Date 
			.Rows = 2
			.Cols = 13
			.FixedRows = 1
			.FixedCols = 2 'for pcode and Pname
		End With

		DtStr = Format(P_Dt, "MMM YY")
		' Correlated subquery that sums msrper over the share rows for the current party whose
		' Sdate falls in the same month and year as P_Dt, for example every date in "Mar 23".
		PCNRemain = "Select Sum(Partysharedetail.msrper) From Partysharedetail Where Partysharedetail.Partycode = Party.Pcode And Format(Partysharedetail.Sdate,'MMM YY') = '" & DtStr & "'"

		'Modification Done from Here on dt 13-11-2015
		P_DateStr = "SELECT party.pcode, party.pname,Format(iif((" & PCNRemain & ")<>null,(" & PCNRemain & "),0),'########0.00') As Msrper, district.districtname, party.address1, party.address2, party.city, party.state, party.phone1, party.phone2, party.phone3" & " FROM party INNER JOIN district ON party.partydistrict = district.districtno" & " Where Party.accounttype = (1)" & ""

		RsTgt.Open(P_DateStr, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
		RecCount = RsTgt.RecordCount
		If RecCount > 0 Then
			' The code below reads the bound fields as grid columns 2 to 12 (code, name, shared %,
			' headquarters, addresses, city, state, phones), in the order the header labels below
			' give. Columns 0 and 1 hold the tick picture and the flag.
			fgobj.MSHFlexGrid1.Recordset = RsTgt
		Else
			' With no matching parties, the empty data row is removed, and the header row keeps
			' the colours of the fixed cells.
			fgobj.MSHFlexGrid1.Rows = fgobj.MSHFlexGrid1.Rows - 1
			For I = 0 To fgobj.MSHFlexGrid1.Cols - 1
				fgobj.MSHFlexGrid1.Row = 0
				fgobj.MSHFlexGrid1.Col = I
				fgobj.MSHFlexGrid1.CellBackColor = fgobj.MSHFlexGrid1.BackColorFixed
				fgobj.MSHFlexGrid1.CellForeColor = fgobj.MSHFlexGrid1.ForeColorFixed
			Next I
		End If
		If Not RsTgt Is Nothing Then
			RsTgt.Close()
		End If

		With fgobj.MSHFlexGrid1
			'For Blank Colunm(Contain Tick Image)
			.set_TextMatrix(0, 0, "")
			.set_ColWidth(0, 300)
			.set_ColAlignment(0, 1)
			.set_ColAlignmentFixed(0, 1) 'Flex Grid Lines Settings

			.set_TextMatrix(0, 1, "") ' For A_PartyFlag Data
			.set_ColWidth(1, 1)
			.set_ColAlignment(1, 1)
			.set_ColAlignmentFixed(1, 1) 'Flex Grid Lines Settings


			.set_TextMatrix(0, 2, "CODE")
			.set_ColWidth(2, 1000)
			.set_ColAlignment(2, 1)
			.set_ColAlignmentFixed(2, 1)

			.set_TextMatrix(0, 3, "PARTY NAME")
			.set_ColWidth(3, 3000)
			.set_ColAlignment(3, 1)
			.set_ColAlignmentFixed(3, 1)

			.set_TextMatrix(0, 4, "SHARED%")
			.set_ColWidth(4, 1100)
			.set_ColAlignment(4, 7)
			.set_ColAlignmentFixed(4, 1)

			.set_TextMatrix(0, 5, "HEAD QTR")
			.set_ColWidth(5, 2000)
			.set_ColAlignment(5, 1)
			.set_ColAlignmentFixed(5, 1)

			.set_TextMatrix(0, 6, "ADDRESS1")
			.set_ColWidth(6, 3000)
			.set_ColAlignment(6, 1)
			.set_ColAlignmentFixed(6, 1)

			.set_TextMatrix(0, 7, "ADDRESS2")
			.set_ColWidth(7, 3000)
			.set_ColAlignment(7, 1)
			.set_ColAlignmentFixed(7, 1)

			.set_TextMatrix(0, 8, "CITY")
			.set_ColWidth(8, 2000)
			.set_ColAlignment(8, 1)
			.set_ColAlignmentFixed(8, 1)

			.set_TextMatrix(0, 9, "STATE")
			.set_ColWidth(9, 2000)
			.set_ColAlignment(9, 1)
			.set_ColAlignmentFixed(9, 1)

			.set_TextMatrix(0, 10, "PHONE1")
			.set_ColWidth(10, 1500)
			.set_ColAlignment(10, 1)
			.set_ColAlignmentFixed(10, 1)


			.set_TextMatrix(0, 11, "PHONE2")
			.set_ColWidth(11, 1500)
			.set_ColAlignment(11, 1)
			.set_ColAlignmentFixed(11, 1)


			.set_TextMatrix(0, 12, "PHONE3")
			.set_ColWidth(12, 1500)
			.set_ColAlignment(12, 1)
			.set_ColAlignmentFixed(12, 1)

			If fgobj.MSHFlexGrid1.Rows > 1 Then fgobj.MSHFlexGrid1.FixedRows = 1

			' flexFillRepeat makes the next cell settings apply to the whole selection from row 1
			' to the last row. This puts the tick picture in every column-0 cell and sets every
			' column-1 flag to 0 (not selected). The grid then goes back to single-cell fill.
			.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillRepeat

			.Row = 1
			.Col = 0
			.RowSel = fgobj.MSHFlexGrid1.Rows - 1
			.ColSel = 0
			.CellPicture = fgobj.Image1.Image
			.CellPictureAlignment = 4
			.CellBackColor = fgobj.MSHFlexGrid1.BackColorFixed

			.Row = 1
			.Col = 1
			.RowSel = fgobj.MSHFlexGrid1.Rows - 1
			.ColSel = 1
			.Text = 0

			.Row = 1
			.Col = 2
			.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillSingle
			.set_ColWidth(0, 300)
			.set_ColAlignmentFixed(0, 4)
			.set_ColAlignment(0, 1)

			.set_ColWidth(1, 1)

			.Col = 2
		End With
		fgobj.Label9.Text = 2
		Call SK_Resetgridtext(SK_FrmMulticolMultiSelection.MSHFlexGrid1, SK_FrmMulticolMultiSelection.Label1.Text, 0, 0)

		' Label8 receives the number of data rows, which excludes the header.
		fgobj.Label8.Text = fgobj.MSHFlexGrid1.Rows - 1
		fgobj.ShowDialog()
		J = 1
		' Rows are copied only when Text2 holds a numeric value of zero after the dialog closes.
		' It was cleared before the dialog opened, and Val reads empty text as 0.
		If Val(fgobj.Text2.Text) = 0 Then
			For I = 1 To fgobj.MSHFlexGrid1.Rows - 1
				' Only rows whose column-1 flag reads 1 are taken. Of those, parties already at a
				' 100 percent share or more are skipped.
				If fgobj.MSHFlexGrid1.get_TextMatrix(I, 1) = 1 Then
					If 100 - Val(fgobj.MSHFlexGrid1.get_TextMatrix(I, 4)) > 0 Then
						' L acts as a first-match flag. J keeps the picker row index of the first
						' party copied, and the target grid's current row is later set to that
						' index.
						If Val(L) = 0 Then
							J = I
							L = 5
						End If
						' Each party is appended as a new last row of the target. Its share is 100
						' minus the share already used, so a party at 40.00 gets "60.00".
						P_Rwi = P_Tgt.Rows
						P_Tgt.Rows = P_Rwi + 1

						P_Tgt.set_TextMatrix(P_Rwi, 0, fgobj.MSHFlexGrid1.get_TextMatrix(I, 3)) ' Partyname
						P_Tgt.set_TextMatrix(P_Rwi, 1, fgobj.MSHFlexGrid1.get_TextMatrix(I, 5)) ' Headquarter
						P_Tgt.set_TextMatrix(P_Rwi, 2, 100 - Val(fgobj.MSHFlexGrid1.get_TextMatrix(I, 4))) ' Share% as whole Balance of Party for that is subtracted from 100%
						P_Tgt.set_TextMatrix(P_Rwi, 2, Format(Val(P_Tgt.get_TextMatrix(P_Rwi, 2)), "########0.00"))

						P_Tgt.set_TextMatrix(P_Rwi, 3, Format(CDate(P_Dt), "dd/MM/yy"))
						P_Tgt.set_TextMatrix(P_Rwi, 4, fgobj.MSHFlexGrid1.get_TextMatrix(I, 2))
						' Column 5 takes the numeric value of the target grid's Tag.
						P_Tgt.set_TextMatrix(P_Rwi, 5, Val(P_Tgt.Tag)) ' Act No.

					End If
				End If
			Next I
			If P_Tgt.Rows > 1 Then P_Tgt.FixedRows = 1
			' The caller's checkbox is ticked whenever the selection branch runs, even if no row
			' was copied.
			P_Chk.CheckState = System.Windows.Forms.CheckState.Checked
		End If

		SK_FrmMulticolMultiSelection.Close()
		P_Tgt.Row = J
		P_Tgt.Col = 2
		P_Tgt.Focus()
		fgobj = Nothing
		P_Rwi = 0
		L = 0
		J = 0
		I = 0
		RecCount = 0
		PCNRemain = vbNullString
		DtStr = vbNullString
		TH = Nothing
		TW = Nothing
		TD = Nothing
		TLT = Nothing
		TL = Nothing
		TT = Nothing
		rct = Nothing
		RsTgt = Nothing
		Exit Function
' Any runtime error resumes at the statement after the one that failed, so the function goes on
' and returns no value.
ErrFnt:
		Resume Next
	End Function

	'Modified on 17-12-2022
	'Task:- Party Sharing FOR G.ST Tranc.
	Public Function SK_SetcursorPartySharing(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_Nbox As System.Windows.Forms.TextBox, ByRef P_Container As System.Windows.Forms.Panel) As Object
		On Error GoTo ErrFnt
		Dim P_Rwi, P_CLm, P_Row, P_Col As Integer
		P_Col = P_Tgt.Col
		P_Row = P_Tgt.Row

		If P_Tgt.Rows > 1 Then
			' A value is written back only when the editing panel is already showing and the box
			' holds a positive number. Zero, negative or non-numeric text changes no cell.
			If P_Container.Visible = True Then
				If Val(P_Nbox.Text) > 0 Then
					P_Tgt.set_TextMatrix(P_Rwi, P_CLm, VB6.Format(Val(P_Nbox.Text), "########0.00"))
				End If
			End If


			P_Nbox.Tag = "10"
			P_Tgt.Focus()
			P_Rwi = P_Row
			P_CLm = P_Col
			P_Tgt.Row = P_Rwi
			P_Tgt.Col = P_CLm
			' The box opens with the text of the current cell.
			P_Nbox.Text = P_Tgt.get_TextMatrix(P_Rwi, P_CLm)

			' The panel takes the cell's width and height in pixels. It sits 160 twips below the
			' cell's top and 20 twips right of its left edge, offset by the grid's own Left.
			P_Container.Width = VB6.TwipsToPixelsX(P_Tgt.CellWidth)

			'Setting the Top & Left of the Container(Panel).
			P_Container.Top = VB6.TwipsToPixelsY(P_Tgt.CellTop + 160)
			P_Container.Left = VB6.TwipsToPixelsX(P_Tgt.CellLeft + 20 + VB6.PixelsToTwipsX(P_Tgt.Left))
			'----
			P_Container.Height = VB6.TwipsToPixelsY(P_Tgt.CellHeight + 20)

			' The text box is inset 20 twips from the left and 10 from the top. It is 80 twips
			' narrower and 20 twips shorter than the panel.
			P_Nbox.SetBounds(VB6.TwipsToPixelsX(20), VB6.TwipsToPixelsY(10), VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 20))
			'----

			P_Container.Visible = True
			P_Nbox.Visible = True
			' The panel's Tag keeps the cell text as it was when editing began.
			P_Container.Tag = P_Nbox.Text
			P_Nbox.Focus()
		End If

		P_CLm = 0
		P_Rwi = 0
		P_Col = 0
		P_Row = 0
		Exit Function
ErrFnt:
		Resume Next
	End Function

	'Modified on 17-12-2022
	'Task:- Party Sharing FOR G.ST Tranc.
	Public Function Sk_ValidMsrPartyPer(ByVal SK_FrmPartySharing As Object, ByRef P_Alp As Object, ByRef P_MSG As Object) As Boolean
		On Error GoTo ErrFnt
		Dim I, P_rowCount, LoopParty, P_MsrNo As Integer
		Dim SQLSTR, P_SDateStr As String
		Dim P_MSR, P_per, AvlPer As Double
		Dim Rs As ADODB.Recordset
		' In mode "M" the current row is read in the layout the insert function gives the target
		' grid: share in column 2, date in column 3, party code in column 4.
		If SK_FrmPartySharing.Text1.Tag = "M" Then
			P_rowCount = SK_FrmPartySharing.MSHFlexGrid1.Row
			Sk_ValidMsrPartyPer = True
			P_MSR = SK_FrmPartySharing.MSHFlexGrid1.get_TextMatrix(P_rowCount, 2)
			LoopParty = SK_FrmPartySharing.MSHFlexGrid1.get_TextMatrix(P_rowCount, 4)
			P_SDateStr = Format(CDate(SK_FrmPartySharing.MSHFlexGrid1.get_TextMatrix(P_rowCount, 3)), "MMM yy")
			Rs = New ADODB.Recordset
			P_MsrNo = SK_FrmPartySharing.MSHFlexGrid1.Tag
			' Share rows whose msrno equals the grid's Tag are left out, so the record being
			' edited is not counted against itself.
			SQLSTR = "Select Sum(msrper) As Per From Partysharedetail Where Partycode = (" & Val(LoopParty) & ") And Format(Sdate,'MMM YY') = '" & P_SDateStr & "' And msrno <> (" & Val(P_MsrNo) & ")"
			Rs.Open(SQLSTR, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
			' When the party has no other share rows that month, the used share is taken as 0.
			If (Rs.Fields("Per").Value) <> "" Then P_per = Rs.Fields("Per").Value Else P_per = 0
			If Not Rs Is Nothing Then Rs.Close()
			AvlPer = 100 - Val(P_per)
			' For example, if 75 is already used, AvlPer is 25, and entering 30 returns False.
			' P_Alp then receives 25 and P_MSG reads "...Cannot Be More Than 25.00".
			If Val(P_MSR) > Val(AvlPer) Then Sk_ValidMsrPartyPer = False : P_Alp = Val(AvlPer) : P_MSG = "Party% Cannot Be More Than " & Format(Val(AvlPer), "########0.00") & ""

		Else
			' In mode "P" the used share is the sum of column 2 over every other data row of the
			' form's grid. With other rows at 30 and 45, at most 25 is allowed for the current
			' row. Any other Tag value returns False, the Boolean default.
			If SK_FrmPartySharing.Text1.Tag = "P" Then
				P_rowCount = SK_FrmPartySharing.MSHFlexGrid1.Row
				Sk_ValidMsrPartyPer = True
				P_MSR = SK_FrmPartySharing.MSHFlexGrid1.get_TextMatrix(P_rowCount, 2)
				For I = 1 To SK_FrmPartySharing.MSHFlexGrid1.Rows - 1
					If I = P_rowCount Then Continue For
					P_per = Val(P_per) + Val(SK_FrmPartySharing.MSHFlexGrid1.get_TextMatrix(I, 2))
				Next
				AvlPer = 100 - Val(P_per)
				If Val(P_MSR) > Val(AvlPer) Then Sk_ValidMsrPartyPer = False : P_Alp = Val(AvlPer) : P_MSG = "M.S.R% Cannot Be More Than " & Format(Val(AvlPer), "########0.00") & ""
			End If
		End If
		SK_FrmPartySharing = Nothing
		I = 0
		AvlPer = 0
		P_per = 0
		P_MsrNo = 0
		P_SDateStr = Nothing
		LoopParty = 0
		P_MSR = 0
		P_rowCount = 0
		SQLSTR = Nothing
		Rs = Nothing
		Exit Function
ErrFnt:
		Resume Next
	End Function
End Module
