' Handles keyboard and focus events for a voucher entry form, covering its grids, the
' voucher-number box Text1 and Text10. Pressing Enter on a row of MSHFlexGrid1 moves that row's
' four cells back into the edit boxes and closes the gap in the grid, unless Sk_BillAdjValidateDAO
' reports an adjustment for the voucher. Text1's change, key and validation handlers check and
' reserve the number for this window handle through shared DAO helpers, then clear the form and
' reload that voucher's record. The grid handler switches pms.Mytable3 to the "party2" index for
' lookups and returns through err_handler, so "party1" is put back on every exit.
Option Strict Off
Option Explicit On
Partial Friend Class Form7JK
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Enter pulls the selected row into Combo3 and Text3 to Text5 for editing and removes it from
	''' the grid. Escape in modify mode re-enables Command1 and Command3. Because On Error Resume
	''' Next is active, a failed seek or grid call falls through to the next line instead of
	''' aborting.
	''' </summary>
	Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        Dim t As Object
        On Error Resume Next
        pms.Mytable3.Index = "party2"
		If eventArgs.keyAscii = 13 Then 
			If MSHFlexGrid1.Rows > 0 Then
                Dim mrno As Integer = MSHFlexGrid1.Row
                Dim j As Integer
                Dim smcode As Object
                Dim xpcode As Object
                Dim vno As Object
                Dim sdramount As Double
                ' Column 1 holds the party code used as the seek key on the party2 index.
                smcode = MSHFlexGrid1.get_TextMatrix(mrno, 1)
                pms.Mytable3.Seek("=", smcode)
                If pms.Mytable3.NoMatch = False Then
                    Dim typetrue As Boolean
                    vno = Text1.Text
                    pms.Mytable3.Index = "party2"
                    ' Scans every grid row for the first party whose accounttype is 2, keeping its
                    ' pname and the column-3 amount as gross. For example, rows with codes A (type
                    ' 1) and B (type 2, amount 500) give t = B's pname and gross = 500.
                    For j = 0 To MSHFlexGrid1.Rows - 1
                        pms.Mytable3.Seek("=", LTrim(RTrim(MSHFlexGrid1.get_TextMatrix(j, 1))))
                        If pms.Mytable3.NoMatch = False Then
                            If pms.Mytable3.Fields("accounttype").Value = 2 Then
                                t = pms.Mytable3.Fields("pname").Value
                                gross = Val(MSHFlexGrid1.get_TextMatrix(j, 3))
                                Exit For
                            End If
                        End If
                    Next
                    ' Seeks with the value t on the same party2 index; xpcode is kept only when
                    ' the record found is again of accounttype 2.
                    pms.Mytable3.Seek("=", t)
                    If pms.Mytable3.NoMatch = False Then 'FND REC OF PARTY CODE
                        If pms.Mytable3.Fields("accounttype").Value = 2 Then
                            xpcode = pms.Mytable3.Fields("pcode").Value
                        End If
                    End If
                    sdramount = gross
                    pms.Mytable3.Index = "party1"
                    ' Passes the voucher number and the gross amount; a True result leaves the row
                    ' untouched in the grid and jumps straight to the exit label.
                    typetrue = Sk_BillAdjValidateDAO(vno, SK_ModAdjustBill.ADJ_TYPE.ADJ_VHR, pms.Db, 1, sdramount)
                    If typetrue = True Then
                        MsgBox("Adjustment Present ! Please Check")
                        GoTo err_handler
                    End If
                End If
                ' The four cells are copied into the edit controls before they are blanked, so the
                ' line can be amended and added again.
                Combo3.Text = MSHFlexGrid1.get_TextMatrix(mrno, 0)
                Text3.Text = MSHFlexGrid1.get_TextMatrix(mrno, 1)
                Text4.Text = MSHFlexGrid1.get_TextMatrix(mrno, 2)
                Text5.Text = MSHFlexGrid1.get_TextMatrix(mrno, 3)
                MSHFlexGrid1.set_TextMatrix(mrno, 0, "")
                MSHFlexGrid1.set_TextMatrix(mrno, 1, "")
                MSHFlexGrid1.set_TextMatrix(mrno, 2, "")
                MSHFlexGrid1.set_TextMatrix(mrno, 3, "")
                ' Text7 holds a line count that is kept in step with the grid, one less per
                ' removed row.
                Text7.Text = Val(Text7.Text) - 1
                ' Shifts each later row up by one. With 5 rows (0 to 4) and row 2 removed, row 3
                ' moves to 2 and row 4 to 3. The Rows decrement then drops the old last row, which
                ' by then duplicates row 3.
                For j = mrno To MSHFlexGrid1.Rows - 2
                    MSHFlexGrid1.set_TextMatrix(j, 0, MSHFlexGrid1.get_TextMatrix(j + 1, 0))
                    MSHFlexGrid1.set_TextMatrix(j, 1, MSHFlexGrid1.get_TextMatrix(j + 1, 1))
                    MSHFlexGrid1.set_TextMatrix(j, 2, MSHFlexGrid1.get_TextMatrix(j + 1, 2))
                    MSHFlexGrid1.set_TextMatrix(j, 3, MSHFlexGrid1.get_TextMatrix(j + 1, 3))
                Next
                MSHFlexGrid1.Rows = MSHFlexGrid1.Rows - 1
                ' SetBalanceV receives the form only after the grid has shrunk, so it sees the
                ' reduced set of lines.
                SetBalanceV(Me)
            End If
			Text3.Focus()
		Else
			If eventArgs.keyAscii = 27 And Command1.Text = "&Modify" Then
				Command1.Enabled = True 
				Command3.Enabled = True
				Command1.Focus()
			End If
		End If

' Reached by normal fall-through as well as by the adjustment GoTo, so the party1 index is
' restored in both cases.
err_handler: 
		pms.Mytable3.Index = "party1"
    End Sub
	
	''' <summary>
	''' Escape hides MSHFlexGrid2 and returns focus to C_ctrl.
	''' </summary>
	Private Sub MSHFlexGrid2_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid2.KeyPressEvent
		On Error Resume Next
		If eventArgs.keyAscii = 27 Then 
			C_ctrl.Focus()
            MSHFlexGrid2.Visible = False
		End If
	End Sub
	
	
	''' <summary>
	''' Escape without Shift, Ctrl or Alt hides MSHFlexGrid3. If Text3 was locked while the grid was
	''' open, Text3, Text15 and Frames 1, 3 and 5 are unlocked first.
	''' </summary>
	Private Sub MSHFlexGrid3_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid3.KeyDownEvent
		On Error Resume Next
		If eventArgs.keyCode = 27 And eventArgs.shift = 0 Then
			If Text3.ReadOnly = True Then
				Text3.ReadOnly = False
				If Text15.ReadOnly = True Then
					Text15.ReadOnly = False
				End If
				If Frame3.Enabled = False Then Frame3.Enabled = True
				If Frame5.Enabled = False Then Frame5.Enabled = True
                If Frame1.Enabled = False Then Frame1.Enabled = True
            End If
			C_ctrl.Focus()
            MSHFlexGrid3.Visible = False
		End If
	End Sub
	' For Visibility of Record
	 Public Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
		' Every change of the voucher number goes through the same steps. It rejects the number
		' held in Text78, checks and saves the new one for this window, and rebuilds the
		' money-detail form. It then clears and reloads the voucher and finally retitles the form.
		On Error Resume Next

		If Command1.Text <> "&Modify" Then
		End If
		Dim amtr As Object
		Dim TypeStrings As String
        ' JK_RejectAll runs only when Text78 holds a positive number, receiving it with the
        ' voucher table and this window's handle.
        If Val(Text78.Text) > 0 Then
            pmsessgballVoucher.JK_RejectAll(Text78.Text, "voucher", Me.Handle.ToInt32, 1, Text1)
        End If
		Call SK_CheckMultiStrSnoDAO(Text1, Text78, "mno", "", "voucher", pms.Db, Me.Handle.ToInt32.ToString)
		Call SK_SavemultiStrSnoDAO(Text1, "mno", "voucher", pms.Db, Me.Handle.ToInt32)
		' The money-detail form is closed and recreated so that nothing from the previous voucher
		' is carried into the cleared form.
		jkfrmAdvPaymentVoucher.Close()
		jkfrmAdvPaymentVoucher = New frmMoneyDetail
		VoucherClear(Me, jkfrmAdvPaymentVoucher, pmsFrmRevChargVhrobjControl)
		 ' Command7 is disabled only for an expense entry that is not an advance payment; every
		 ' other combination enables it.
		 If Raddexpense.Checked Then
            If Me.cbAdvancePayment.Checked = False Then
                Command7.Enabled = False
            Else
                Command7.Enabled = True
            End If
        Else
            Command7.Enabled = True
        End If
		' Another fresh frmMoneyDetail is created after clearing and is passed to
		' VoucherRecordRead with the number in Text1.
		jkfrmAdvPaymentVoucher = New frmMoneyDetail
		VoucherRecordRead(Me, (Text1.Text), jkfrmAdvPaymentVoucher, pmsFrmRevChargVhrobjControl, 0)
		rKCheckAccount(Me, MSHFlexGrid1, 1)
		TypeStrings = String.Empty
		' The caption's type text is column 1 of the first row marked Dr; with no Dr row it stays
		' empty.
		For amtr = 0 To MSHFlexGrid1.Rows - 1
            If MSHFlexGrid1.get_TextMatrix(amtr, 0) = "Dr" Then
                TypeStrings = MSHFlexGrid1.get_TextMatrix(amtr, 1)
                Exit For
            End If
        Next amtr
		' "&Accept" on Command1 marks new-entry mode; any other caption is treated as editing.
		If Command1.Text = "&Accept" Then
			dmChangeFrmCaption(Me, "Voucher Entry ", "V.No. ", Text1.Text, TypeStrings)
        Else
            dmChangeFrmCaption(Me, "Voucher Edit ", "V.No. ", Text1.Text, TypeStrings)
        End If
    End Sub
	
	
	''' <summary>
	''' Selects the whole voucher number and shows the box in lime while it has focus; Text1_Leave
	''' sets it back to white.
	''' </summary>
	Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
		On Error Resume Next
		If Not Len(LTrim(RTrim(Text1.Text))) < 0 Then
			Text1.SelectionStart = 0
			Text1.SelectionLength = Len(Text1.Text)
        End If
        Text1.SelectAll()

        Text1.BackColor = System.Drawing.Color.Lime
	End Sub
	
	
	''' <summary>
	''' Escape re-runs the availability check with this machine's name. On failure the user is told
	''' and kept in the box. Otherwise the number is saved for this window, and when that save
	''' returns False the form is cleared and the voucher reloaded before focus moves to Combo1.
	''' </summary>
	Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
		On Error Resume Next
		Dim KeyCode As Integer = eventArgs.KeyCode
		Dim abc As Boolean
        Dim cName As String
        cName = String.Empty
		cName = My.Computer.Name
		If KeyCode = 27 Then
			abc = Sk_MultiStrNoCreatableDAO(Text1, "mno", "", "voucher", pms.Db, cName, "", Me.Handle.ToInt32.ToString)
            If abc = False Then
                MsgBox("Please Try Other Reg No !!!" & Chr(13) & "Reg No Reserved By " & cName & " ???", MsgBoxStyle.Information)
                Text1.Focus()
            Else
                If SK_SavemultiStrSnoDAO(Text1, "mno", "voucher", pms.Db, Me.Handle.ToInt32.ToString) = False Then
                    jkfrmAdvPaymentVoucher = New frmMoneyDetail
                    Call VoucherClear(Me, jkfrmAdvPaymentVoucher, pmsFrmRevChargVhrobjControl)
                    Call VoucherRecordRead(Me, (Text1.Text), jkfrmAdvPaymentVoucher, pmsFrmRevChargVhrobjControl, 0)
                    Combo1.Focus()
                Else
                    Combo1.Focus()
                End If
            End If
        End If
    End Sub
	Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
		On Error Resume Next
		' KeyValidate may change or zero the key code. A zero marks the key as handled so it is
		' dropped, and Enter is turned into Tab to move to the next field.
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		Call KeyValidate(KeyAscii)
		If KeyAscii = 13 Then Call SendKeys.Send("{tab}")
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
        eventArgs.Handled = True
    End If
    End Sub
	''' <summary>
	''' F2 (113) runs the previous-number helper and then opens a voucher picker; Insert (45) puts
	''' today's date into Text2. The helper call at the end runs for every key released, F2
	''' included.
	''' </summary>
	Private Sub Text1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
		On Error Resume Next
		Dim KeyCode As Integer = eventArgs.KeyCode
		Dim j As String
		Dim queryContentA As String
		Dim xdate As Date
        Dim headerA As String
        Dim clwA As String
        Dim firstcharA As String
        Dim abc As Boolean
		Dim cName As String
		cName = String.Empty
		j = String.Empty
		queryContentA = String.Empty
		cName = My.Computer.Name
		xdate = Text2.Text
		If KeyCode = 113 Then
			Call pmsessgballVoucher.SK_PrevMultiStrSnoDAOAll(Me, KeyCode, Text1, "", "mno", "", "voucher", pms.Db, Text2.Text, "mdate", 0, 0, 0, Text78.Text, 0, "", Me.Handle.ToInt32, False)
        End If
        If KeyCode = 45 Then Text2.Text = Format(Date.Now, "dd/MM/yyyy")
		headerA = String.Empty
		clwA = String.Empty
		firstcharA = String.Empty
		If KeyCode = 113 Then
			' headerA, clwA and firstcharA are comma-separated per-column lists for the picker:
			' titles, widths and a per-column setting.
			headerA = "MNO,MDATE,PARTY, NARRATION,MOP,MOPNO,MOPDATE,MOPBANK,PAYABALE AT,GROSS,CLEARDATE,ITEMS,PRINTED"
			clwA = "1000,1200,3000,1500,3000,1000,2000"
			firstcharA = "1,1,1,1,1,1,1,1,11,7"
            ' The comboascdsc parameter chooses ascending or descending order; the two queries
            ' differ only in their ORDER BY direction.
            If GetParameterDataTable("comboascdsc", False, 0) = True Then

                ' Lists one row per voucher having a debit line. It shows the party name from the
                ' last joined detail row, the MOP code spelled out (C cash, H cheque, D draft, E
                ' ECS, R card) and the summed debit amount as gross. Val(MNO) sorts numerically,
                ' so 10 follows 9 rather than 1.
                queryContentA = "SELECT [VOUCHER].MNO,  Format([VOUCHER].MDATE,'dd/MM/yyyy'),last(PARTY.PNAME) as pname, [VOUCHER].NARRATION, (IIF([VOUCHER].MOP = 'C', 'CASH', IIF([VOUCHER].MOP = 'H', 'CHEQUE', IIF([VOUCHER].MOP = 'D', 'DRAFT', IIF([VOUCHER].MOP = 'E', 'ECS', IIF([VOUCHER].MOP = 'R', 'CARD')))))) AS MODE, [VOUCHER].MOPNO, [VOUCHER].MOPDATE, [VOUCHER].MOPBANK, [VOUCHER].MOPPAY, sum(VOUCHERDETAIL.DRAMOUNT) as dramount, [VOUCHER].CLEARDATE, [VOUCHER].NOOFITEM,[VOUCHER].PRINTCOPY FROM (([VOUCHER] LEFT OUTER JOIN VOUCHERDETAIL ON VOUCHER.MNO = VOUCHERDETAIL.MNO) LEFT OUTER JOIN PARTY ON VOUCHERDETAIL.PCODE = PARTY.PCODE) WHERE  VOUCHERDETAIL.DRAMOUNT > 0 group by [VOUCHER].MNO,  [VOUCHER].MDATE, [VOUCHER].NARRATION, [VOUCHER].MOP, [VOUCHER].MOPNO, [VOUCHER].MOPDATE, [VOUCHER].MOPBANK, [VOUCHER].MOPPAY,  [VOUCHER].CLEARDATE, [VOUCHER].NOOFITEM,[VOUCHER].PRINTCOPY ORDER BY val([VOUCHER].Mno) ASC"

            Else
                queryContentA = "SELECT [VOUCHER].MNO, format([VOUCHER].MDATE,'dd/MM/yyyy'),last(PARTY.PNAME) as pname,[VOUCHER].NARRATION, (IIF([VOUCHER].MOP = 'C', 'CASH', IIF([VOUCHER].MOP = 'H', 'CHEQUE', IIF([VOUCHER].MOP = 'D', 'DRAFT', IIF([VOUCHER].MOP = 'E', 'ECS', IIF([VOUCHER].MOP = 'R', 'CARD')))))) AS MODE, [VOUCHER].MOPNO, [VOUCHER].MOPDATE, [VOUCHER].MOPBANK, [VOUCHER].MOPPAY, sum(VOUCHERDETAIL.DRAMOUNT) as dramount, [VOUCHER].CLEARDATE, [VOUCHER].NOOFITEM,[VOUCHER].PRINTCOPY FROM  (([VOUCHER] LEFT OUTER JOIN VOUCHERDETAIL ON VOUCHER.MNO = VOUCHERDETAIL.MNO) LEFT OUTER JOIN PARTY ON VOUCHERDETAIL.PCODE = PARTY.PCODE) WHERE     VOUCHERDETAIL.DRAMOUNT > 0 group by [VOUCHER].MNO,  [VOUCHER].MDATE, [VOUCHER].NARRATION, [VOUCHER].MOP, [VOUCHER].MOPNO, [VOUCHER].MOPDATE, [VOUCHER].MOPBANK, [VOUCHER].MOPPAY,  [VOUCHER].CLEARDATE, [VOUCHER].NOOFITEM,[VOUCHER].PRINTCOPY ORDER BY val([VOUCHER].Mno) DESC"
            End If
            ' A result of -1 means no voucher was picked, and the box is reselected for typing.
            j = Sk_MultiColSelectionWindow(Text1, queryContentA, pms.G_Con, Text2, headerA, clwA, firstcharA, 0, 0, Nothing, "VOUCHER  SELECTION", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            If j = -1 Then
                Text1.SelectAll()
                Text1.Focus()
            End If
            ' After the picker, the number in Text1 goes through the same availability check as in
            ' Text1_KeyDown.
            abc = Sk_MultiStrNoCreatableDAO(Text1, "mno", "", "voucher", pms.Db, cName, "", Me.Handle.ToInt32.ToString)
            If abc = False Then
                MsgBox("Please Try Other Reg No !!!" & Chr(13) & "Reg No Reserved By " & cName & " ???", MsgBoxStyle.Information)
                Text1.Focus()

            End If
        End If
    pmsessgballVoucher.SK_PrevMultiStrSnoDAOAll(Me, KeyCode, Text1, "", "mno", "", "voucher", pms.Db, Text2.Text, "mdate", 0, 0, 0, Text78.Text, 0, "", Me.Handle.ToInt32, False)
    End Sub
	
	
	Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
		On Error Resume Next
		
		' In new-entry mode, a number already present under the voucher1 index is refused with a
		' message and focus is sent back.
		If Command1.Text = "&Accept" Then 
			pms.mytable11.Index = "voucher1"
			pms.mytable11.Seek("=", LTrim(RTrim(Text1.Text)))
			If pms.mytable11.NoMatch = False Then
                MsgBox("Duplicate No. Not Allowed", MsgBoxStyle.OkOnly, "Voucher")
				Text1.Focus()
			End If
		End If
		Text1.BackColor = System.Drawing.Color.White
	End Sub
	
	
	Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
		On Error Resume Next
		Dim abc As Boolean
		Dim reserveno As String
		reserveno = String.Empty
		reserveno = My.Computer.Name
		' When the box is empty and focus is moving to Command2, all checks are skipped so that
		' button can be used without a number.
		If Text1.Text.Trim = "" Then
            If Me.ActiveControl.Name.ToLower = "Command2".ToLower Then
                Exit Sub
            End If
		End If
		abc = Sk_MultiStrNoCreatableDAO(Text1, "mno", "", "voucher", pms.Db, reserveno, "", Me.Handle.ToInt32.ToString)
        If abc = False Then
            MsgBox("Please Try Other Reg No !!!" & Chr(13) & "Reg No Reserved By " & reserveno & " ???", MsgBoxStyle.Information)
            eventArgs.Cancel = True
        Else
            If SK_SavemultiStrSnoDAO(Text1, "mno", "voucher", pms.Db, Me.Handle.ToInt32) = False Then
                jkfrmAdvPaymentVoucher = New frmMoneyDetail
                Call VoucherClear(Me, jkfrmAdvPaymentVoucher, pmsFrmRevChargVhrobjControl)
                Call VoucherRecordRead(Me, Text1.Text, jkfrmAdvPaymentVoucher, pmsFrmRevChargVhrobjControl, 0)
            End If
        End If
        ' Apart from the availability check, the number must be blank or a positive number. For
        ' example, "ABC" and "0" cancel, while "" and "12" pass this rule.
        If Not IsNumeric(Text1.Text) Then
			If Len(LTrim(RTrim(Text1.Text))) > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text1.Text) <= 0 Then
                eventArgs.Cancel = True
            End If
        End If
		' Any cancellation from either check keeps focus in the box.
		If eventArgs.Cancel Then 
			Text1.Focus()
		End If
    End Sub
		
	Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
		On Error Resume Next
		Text10.SelectAll()
	End Sub
	
	''' <summary>
	''' Up arrow (38) sends Shift+Tab to move to the previous control.
	''' </summary>
	Private Sub Text10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
		On Error Resume Next
		Dim KeyCode As Integer = eventArgs.KeyCode
		If KeyCode = 38 Then Call SendKeys.Send("+{Tab}")
	End Sub
	Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
		On Error Resume Next
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		
		' Enter becomes Tab, and the key code is written back unchanged.
		If KeyAscii = 13 Then Call SendKeys.Send("{Tab}")
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
        eventArgs.Handled = True
    End If
	End Sub
End Class
