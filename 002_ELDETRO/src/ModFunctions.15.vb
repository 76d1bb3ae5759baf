' Shows and drives a username autocomplete list under a text box. On a first call it checks
' whether the typed text already matches a row exactly. If not, it loads the rows whose username
' starts with that text into a grid on UsernameList, places that form under the box inside the
' box's form, and sets the box's Tag to "20". Later calls with that Tag send key codes to the open
' list: they accept or cancel a choice, move the highlight, or refilter the list.
Option Strict Off
Option Explicit On

Imports ADODB
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Compatibility
Imports ELDETRO.PmsUtl
Partial Module ModFunctions
	Public Function Sk_UserListWindow(ByRef P_Nbox As System.Windows.Forms.TextBox, ByRef P_Fld As Object, ByRef P_Tbl As Object, ByRef P_Con As ADODB.Connection, Optional ByRef KeyCode As Short = 0) As Object
		' Any failing step, such as a query or grid call, is skipped and the next line runs, so
		' errors never reach the caller.
		On Error Resume Next

		Dim Nfl, Fld, Ky, En_Index, KP_SalesBillNo, Rw, Tbl_Hi, Ipf, Vpf, Psh, Lf, Tp As Object
		Dim Rsn68 As New ADODB.Recordset
		Dim UsernameList As Object
		Dim Rectx As RECT
		Dim PForm_Hd As RECT
		Dim Twx, Trx, Plf, Ptp As Object
		Nfl = 0

		' Tag "20" marks that the list is already open for this box; any other value means the
		' list must be built.
		If P_Nbox.Tag <> "20" Then ''NON READONLY GRID OPEN CONDITION
			If LTrim(RTrim(P_Nbox.Text)) <> "" Then
				Rsn68.Open("Select * From " & P_Tbl & " Where Ltrim(Rtrim(" & P_Fld & ")) = '" & Replace(LTrim(RTrim(P_Nbox.Text)), "'", "''") & "'", P_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
				KP_SalesBillNo = Rsn68.RecordCount
				Rsn68.Close()
				' A list is offered only when no row matches the trimmed text exactly; an exact
				' match leaves the box as typed.
				If KP_SalesBillNo = 0 Then
					Fld = Replace(P_Nbox.Text, "'", "''") & "%"
					' The trailing % makes LIKE a prefix match on Username, limited to
					' autocomplete rows; Count over P_Fld skips rows where that field is null.
					Rsn68.Open("Select Count(" & P_Fld & ") As Nfl From " & P_Tbl & " Where Ltrim(Rtrim(Username)) Like '" & Fld & "' And Autocomplete = True", P_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
					If Rsn68.Fields("Nfl").Value <> "" Then
						Nfl = Rsn68.Fields("Nfl").Value
					Else
						Nfl = 0
					End If
					Rsn68.Close()

					If Val(Nfl) > 0 Then
						UsernameList.MSHFlexGrid1.Rows = 1
						Rw = UsernameList.MSHFlexGrid1.RowHeight(0)

						' Grid height in twips is row height times match count plus 100, capped at
						' 1550 above four matches; three matches with 240-twip rows give 820.
						If Val(Nfl) > 4 Then
							Vpf = 1550
						Else
							Vpf = (Val(Rw) * Val(Nfl)) + 100
						End If

						Rsn68.Open("Select " & P_Fld & " As Pn From " & P_Tbl & " Where Ltrim(Rtrim(Username)) Like '" & Fld & "' And Autocomplete = True Order By " & P_Fld & "", P_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
						If Not Rsn68.EOF Then
							UsernameList.MSHFlexGrid1.Recordset = Rsn68
						End If
						Rsn68.Close()

						GetWindowRect(P_Nbox.Handle.ToInt32, Rectx)
						GetWindowRect(P_Nbox.FindForm.Handle.ToInt32, PForm_Hd)
						' Both rectangles are screen pixels, so these differences place the list
						' just below the box, relative to the form's window.
						Tbl_Hi = Rectx.Bottom - PForm_Hd.Top - 20
						Tp = Rectx.Left_Renamed - PForm_Hd.Left_Renamed - 5
						' Width converts back to the box's pixel width; height goes from twips to
						' pixels, so 820 at 15 twips per pixel is about 55.
						Twx = VB6.PixelsToTwipsX(P_Nbox.Width) / VB6.TwipsPerPixelX
						Trx = Val(Vpf) / VB6.TwipsPerPixelX
						Plf = Tp * VB6.TwipsPerPixelX
						Ipf = VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) - 3100
						Ptp = Tbl_Hi * VB6.TwipsPerPixelX
						Psh = VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) - 2950
						' Near the screen's right or bottom edge the list shifts left by the box
						' width, or moves up by its own height.
						If Val(Plf) > Val(Ipf) Then 'bug 4327
							Tp = (Val(Plf) - VB6.PixelsToTwipsX(P_Nbox.Width)) / VB6.TwipsPerPixelX
						End If
						If Val(Ptp) > Val(Psh) Then 'bug 4327
							Tbl_Hi = (Val(Ptp) - Val(Vpf)) / VB6.TwipsPerPixelX
						End If

						UsernameList.MSHFlexGrid1.ColWidth(0) = 2950
						UsernameList.MSHFlexGrid1.ColAlignment(0) = 1
						' Setting the child style and parenting the list to the box's form makes
						' the SetWindowPos coordinates relative to that form.
						SetWindowLong(UsernameList.hwnd, -16, &H40000000)
						SetParent(UsernameList.hwnd, P_Nbox.FindForm.Handle.ToInt32)
						SetWindowPos(UsernameList.hwnd, 0, Tp, Tbl_Hi, Twx, Trx, 32)
						With UsernameList
							SK_ResetMlisttext(.MSHFlexGrid1, P_Nbox.Text)
						End With
						' Label1 records which box owns the list, and focus and the caret return
						' to the box so typing can continue.
						UsernameList.Label1.text = P_Nbox.Name : UsernameList.Show()
						P_Nbox.Focus()
						P_Nbox.Tag = "20"
						Lf = Len(P_Nbox.Text)
						P_Nbox.SelectionStart = Lf + 1
					End If
				End If
			End If
			Sk_UserListWindow = KeyCode
		Else ''READONLY GRID KEY EVENTS HERE
			' Enter and space both copy the highlighted row into the box, clear the Tag and close
			' the list.
			If KeyCode = 13 Then
				UsernameList.Timer1.Enabled = False
				En_Index = UsernameList.MSHFlexGrid1.Row
				P_Nbox.Tag = ""
				Ky = UsernameList.MSHFlexGrid1.TextMatrix(En_Index, 0)
				UsernameList.close()
				P_Nbox.Text = Ky
				Lf = Len(P_Nbox.Text)
				P_Nbox.SelectionStart = Lf + 1
			ElseIf KeyCode = 32 Then 'space key
				UsernameList.Timer1.Enabled = False
				En_Index = UsernameList.MSHFlexGrid1.Row
				P_Nbox.Tag = ""
				Ky = UsernameList.MSHFlexGrid1.TextMatrix(En_Index, 0)
				UsernameList.close()
				P_Nbox.Text = Ky
				Lf = Len(P_Nbox.Text)
				P_Nbox.SelectionStart = Lf + 1
			ElseIf KeyCode = 27 Then
				UsernameList.Timer1.Enabled = False
				UsernameList.close()
				Lf = Len(P_Nbox.Text)
				P_Nbox.SelectionStart = Lf + 1
			ElseIf KeyCode = 40 Then
				' The arrow keys restore the old row's color, highlight the next or previous row
				' within 0 to Rows - 1, and scroll one row when it leaves view.
				UsernameList.Timer1.Enabled = False
				En_Index = UsernameList.MSHFlexGrid1.Row
				If En_Index < UsernameList.MSHFlexGrid1.Rows - 1 Then
					UsernameList.MSHFlexGrid1.CellBackColor = &H80000005
					UsernameList.MSHFlexGrid1.Row = En_Index + 1
					UsernameList.MSHFlexGrid1.CellBackColor = &HFF00

				End If
				If UsernameList.MSHFlexGrid1.RowIsVisible(UsernameList.MSHFlexGrid1.Row) = False Then
					UsernameList.MSHFlexGrid1.TopRow = UsernameList.MSHFlexGrid1.TopRow + 1
				End If
				Lf = Len(P_Nbox.Text)
				P_Nbox.SelectionStart = Lf + 1
				UsernameList.Timer1.Enabled = True


			ElseIf KeyCode = 38 Then
				UsernameList.Timer1.Enabled = False
				En_Index = UsernameList.MSHFlexGrid1.Row
				If En_Index > 0 Then
					UsernameList.MSHFlexGrid1.CellBackColor = &H80000005
					UsernameList.MSHFlexGrid1.Row = En_Index - 1
					UsernameList.MSHFlexGrid1.CellBackColor = &HFF00

					If UsernameList.MSHFlexGrid1.RowIsVisible(UsernameList.MSHFlexGrid1.Row) = False Then
						UsernameList.MSHFlexGrid1.TopRow = UsernameList.MSHFlexGrid1.TopRow - 1
					End If
				End If
				Lf = Len(P_Nbox.Text)
				P_Nbox.SelectionStart = Lf + 1
				UsernameList.Timer1.Enabled = True
			Else
				' Other keys refilter the grid; an untrimmed exact match on P_Fld, or a blank box,
				' closes the list and clears the Tag.
				UsernameList.Timer1.Enabled = False
				SK_ResetMlisttext(UsernameList.MSHFlexGrid1, P_Nbox.Text)
				Rsn68.Open("Select * From " & P_Tbl & " Where " & P_Fld & " = '" & Replace(P_Nbox.Text, "'", "''") & "'", P_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
				KP_SalesBillNo = Rsn68.RecordCount
				Rsn68.Close()
				UsernameList.Timer1.Enabled = True
				If KP_SalesBillNo > 0 Then
					UsernameList.close() : P_Nbox.Tag = ""
				End If
				If LTrim(RTrim(P_Nbox.Text)) = "" Then
					UsernameList.close()
					P_Nbox.Tag = ""
				End If
				' Only this branch and the opening path return the key code; Escape and the arrow
				' keys leave the return value unset.
				Sk_UserListWindow = KeyCode
			End If
		End If
	End Function
End Module
