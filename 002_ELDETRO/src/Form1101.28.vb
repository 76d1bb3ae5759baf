' Handles input on a sales form's discount boxes, its sale plan lookup and its sales-return
' salesman lookup. Text222 and Text223 take two percentage discounts, which are joined as "a+b"
' into Text32. Text224 and Text225 take amounts, which are turned back into a percentage in
' Text222 using Sk_RateWithoutTax_250310 and the rate and quantity in Text8 and Text23. Validating
' handlers cancel the focus change for non-empty non-numeric text or values outside -100 to 100.
' The Leave handlers report problems with message boxes and call TransferOutCalTotal so totals
' follow each edit. Lookup boxes check typed names against the database on Enter and open a
' selection window when the check fails.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports DateFormatDll
Partial Friend Class Form1101
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' txtSalesManCode is passed, with the pcode and pname columns of party, to SK_Strvalidate
	''' alongside the name box; the TextChanged handler sets it to "0" when the name is blank.
	''' </summary>
	Public WithEvents txtSalesManCode As System.Windows.Forms.TextBox
	Public WithEvents txtSalesReturnSalesMan As System.Windows.Forms.TextBox

	'Sales Form
	Sub Text222_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text222.Validating
		' Accepts a blank box or a number from -100 to 100; any other text cancels the focus
		' change. Only an accepted number rebuilds Text32, e.g. 10 and 5 give "10+5".
		On Error Resume Next

		If Not IsNumeric(Text222.Text) Then
			If Text222.Text.Trim.Length > 0 Then
				eventArgs.Cancel = True
			End If
		ElseIf Val(Text222.Text) > 100 Then
			eventArgs.Cancel = True
		ElseIf Val(Text222.Text) < -100 Then
			eventArgs.Cancel = True
		Else
			Text32.Text = Val(Text222.Text).ToString.Trim & "+" & Val(Text223.Text).ToString.Trim
		End If
		' Runs after every branch, so blank text becomes "0", and text such as "12x", which
		' IsNumeric rejects, is rewritten to 12 by Val while focus is still held.
		Text222.Text = Val(Text222.Text)
	End Sub

	''' <summary>
	''' Selects the box text through TextSelect and marks it lime while it has focus; the Leave
	''' handler turns it back to white.
	''' </summary>
	Private Sub Text223_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text223.Enter
		On Error Resume Next
		call TextSelect(Text223)
		Text223.BackColor = System.Drawing.Color.Lime
	End Sub

	''' <summary>
	''' Each key test is separate, so a combination such as Ctrl+Shift+Space can match more than one
	''' block; every block reads its inputs from the other boxes at the moment of the key press.
	''' </summary>
	Private Sub Text223_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text223.KeyDown
		On Error Resume Next
		Dim p_sOriginalStr As String = String.Empty
		Dim p_sReturnDiscString As String = String.Empty
		Dim iTOutDisc As Double
		Dim dRate As Double
		Dim dDisc As Double
		Dim iQty As Double
		Dim iPack As Double
		Dim dTotRate As Double
		Dim T_Out_Dis As Double
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Space And eventArgs.Shift <> 0 Then

			' Shift+Space treats the entered Text223 value as an amount and turns it into a
			' percentage of the value left after the Text222 discount. Example: rate 50, quantity
			' 10 and first discount 10 take 50 off 500, so an entry of 45 becomes 45 / 450 * 100 =
			' 10.
			dRate = Val(Text8.Text)
			iQty = Val(Text23.Text)
			dDisc = Val(Text222.Text)
			iTOutDisc = Val(Text223.Text)

			iPack = dDisc * (dRate * iQty) / 100
			iTOutDisc = iTOutDisc / ((dRate * iQty) - iPack) * 100
			Text223.Text = CStr(Format(iTOutDisc, "########0.00##"))
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
			TextPrd.Focus()
		End If
		' PageDown runs the Text223 validation with a fresh CancelEventArgs, then calls the
		' Command1 click handler directly.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            'pgdn= it is for calculation
            Call Text223_Validating(Text222, New System.ComponentModel.CancelEventArgs())
            Command1_Click(Command1, New System.EventArgs())
		End If

		If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
			call Keyb(eventArgs)
		End If
		' Ctrl+F5 and Shift+F5 hand the form to the cash discount routines; the Shift form also
		' passes this box and 2.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F5 And eventArgs.Control <> 0 Then
			Call CashDisAfterBillForm(Me)
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F5 And eventArgs.Shift <> 0 Then
			Call CashDisAfterBillFormSingle(Me, Text223, 2)
		End If
		If (eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control <> 0) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F11 And eventArgs.Shift <> 0) Then
			' Ctrl+D or Shift+F11 rewrites the box through MultiDisc only when the multidiscount
			' or BookMultiDiscount parameter is set; the current trimmed text is what MultiDisc
			' receives.
			If (GetParameterDataTable("multidiscount", False, 0) <> 0) Or (GetParameterDataTable("BookMultiDiscount", False, 0) = True) Then
				p_sOriginalStr = Text223.Text.Trim
				p_sReturnDiscString = p_sOriginalStr
				Text223.Text = MultiDisc(p_sReturnDiscString)
			End If
		End If

		If eventArgs.KeyCode = System.Windows.Forms.Keys.I And eventArgs.Control <> 0 Then
			If Text222.Visible = True Then
				asSaveDiscountFromInvoice(Cutting(TextParty), Val(TextPrd.AccessibleDescription), Text222.Text, Combo9.Text, Text223.Text, True)
			Else
				asSaveDiscountFromInvoice(Cutting(TextParty), Val(TextPrd.AccessibleDescription), Text32.Text, Combo9.Text, 0, False)
			End If
		End If

        ' KeyCode 32 is Space, so Ctrl+Space derives the percentage by which Text43 exceeds Text8,
        ' only when both are positive. Example: 110 against 100 gives (110 - 100) / 100 * 100 =
        ' 10.
        If eventArgs.KeyCode = 32 And eventArgs.Control <> 0 Then
            If Val(Text43.Text) > 0 And Val(Text8.Text) > 0 Then
                T_Out_Dis = 0
                T_Out_Dis = ((Val(Text43.Text) - Val(Text8.Text)) / Val(Text8.Text)) * 100.0#
                Text223.Text = Format(T_Out_Dis, "#######0.00##")
            End If
        End If : p_sOriginalStr = Nothing : p_sReturnDiscString = Nothing : iTOutDisc = 0 : dRate = 0 : dDisc = 0 : iQty = 0 : iPack = 0 : dTotRate = 0 : T_Out_Dis = 0
	End Sub

	''' <summary>
	''' Enter is passed to KeyF; other characters are written back unchanged.
	''' </summary>
	Private Sub Text223_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text223.KeyPress
		On Error Resume Next

		If Asc(eventArgs.KeyChar) = 13 Then
            Call KeyF(eventArgs)

		End If
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub

	''' <summary>
	''' Applies the same range check as the Validating handler, but reports through message boxes
	''' and refocuses instead of cancelling. It then normalises the text through Val and
	''' recalculates totals with TransferOutCalTotal, even after a rejected entry.
	''' </summary>
	Private Sub Text223_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text223.Leave
		On Error Resume Next

        If Not IsNumeric(Text223.Text) Then
            If Text223.Text.Trim.Length > 0 Then
                MsgBox("Please Insert Numeric Value")
                Text223.Focus()
            End If
        ElseIf Val(Text223.Text) > 100 Then
            MsgBox("Please Insert Num between 1-100 ")
            Text223.Focus()

        ElseIf Val(Text223.Text) < -100 Then
            MsgBox("Please Insert Num between 1-100 ")
            Text223.Focus()
        Else
            Text32.Text = Val(Text222.Text).ToString.Trim & "+" & Val(Text223.Text).ToString.Trim
        End If
		Text223.Text = CStr(Val(Text223.Text))
        Call TransferOutCalTotal(Me)
        Text223.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Serves both as the Validating handler and as the check called from PageDown. Its rules match
    ''' Text222_Validating, and the final Val rewrite turns blank text into "0".
    ''' </summary>
    Sub Text223_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text223.Validating
        On Error Resume Next

        If Not IsNumeric(Text223.Text) Then
            If Text223.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        ElseIf Val(Text223.Text) > 100 Then
            eventArgs.Cancel = True
        ElseIf Val(Text223.Text) < -100 Then
            eventArgs.Cancel = True
        Else
            Text32.Text = Val(Text222.Text).ToString.Trim & "+" & Val(Text223.Text).ToString.Trim
        End If
        Text223.Text = CStr(Val(Text223.Text))
    End Sub

	Private Sub Text224_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text224.Enter
		On Error Resume Next
		call TextSelect(Text224)
		Text224.BackColor = System.Drawing.Color.Lime
	End Sub

	''' <summary>
	''' PageUp returns to the product box and Up goes to Keyb, as in the other discount boxes.
	''' </summary>
	Private Sub Text224_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text224.KeyDown
		On Error Resume Next

		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
			TextPrd.Focus()
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
			call Keyb(eventArgs)
		End If
	End Sub

	''' <summary>
	''' Characters first pass through KeyValidate. When Text28 is non-zero, every non-Enter key is
	''' replaced by Chr(0), so the box cannot be typed into. When Text28 is zero, Enter with a
	''' positive amount clears Text225 and moves to Text223; Enter with zero clears Text222 and
	''' moves to it.
	''' </summary>
	Private Sub Text224_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text224.KeyPress
		On Error Resume Next

		eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))

		If Asc(eventArgs.KeyChar) = 13 Then
			If Val(Text28.Text) = 0 Then
				If Val(Text224.Text) > 0 Then
					Text225.Text = 0
					Text223.Focus()
				ElseIf Val(Text224.Text) = 0 Then
					Text222.Text = 0
					Text222.Focus()
				End If
			End If
		Else
			If Val(Text28.Text) <> 0 Then eventArgs.KeyChar = Chr(0)
		End If
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub

	''' <summary>
	''' Turns a non-zero amount into a percentage for Text222. The Sk_RateWithoutTax_250310 result
	''' for the amount, the Combo10 choice and Text43 is divided by rate times quantity. Example: a
	''' result of 50 with rate 100 and quantity 5 gives 50 / 500 * 100 = 10. A zero amount leaves
	''' Text222 as it was.
	''' </summary>
	Private Sub Text224_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text224.Leave
		On Error Resume Next

        Dim T_Out_Dis As Double
        Dim T_Out_Amt As Double
        Dim TOutd_Qty As Double
        Dim iPack As Double
        Dim dRateWithoutTax As Double

        If Not IsNumeric(Text224.Text) Then
            If Text224.Text.Trim.Length > 0 Then
                MsgBox("Please Enter Numeric Value")
                Text224.Focus()
            End If
        ElseIf Val(Text224.Text) <> 0 Then
            dRateWithoutTax = Sk_RateWithoutTax_250310((Val(Text224.Text)), Combo10.Text, (Val(Text43.Text)))
            iPack = Val(Text8.Text)
            TOutd_Qty = Val(Text23.Text)
            T_Out_Amt = Val(dRateWithoutTax)
            T_Out_Dis = (T_Out_Amt / (iPack * TOutd_Qty)) * 100
            Text222.Text = Format(T_Out_Dis, "########0.00##")
        End If
        Text224.Text = CStr(Val(Text224.Text))

        Text224.BackColor = System.Drawing.Color.White
        TransferOutCalTotal(Me)
        T_Out_Dis = 0 : T_Out_Amt = 0 : TOutd_Qty = 0 : iPack = 0 : dRateWithoutTax = 0
    End Sub

	''' <summary>
	''' Repeats the Leave conversion without the message or the total recalculation. It cancels
	''' focus only for non-empty non-numeric text; there is no -100 to 100 check here.
	''' </summary>
	Sub Text224_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text224.Validating
		On Error Resume Next

        Dim T_Out_Dis As Double
        Dim T_Out_Amt As Double
        Dim TOutd_Qty As Double
        Dim iPack As Double
        Dim dRateWithoutTax As Double

        If Not IsNumeric(Text224.Text) Then
            If Text224.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        ElseIf Val(Text224.Text) <> 0 Then
            dRateWithoutTax = Sk_RateWithoutTax_250310((Val(Text224.Text)), Combo10.Text, (Val(Text43.Text)))
            iPack = Val(Text8.Text)
            TOutd_Qty = Val(Text23.Text)
            T_Out_Amt = Val(dRateWithoutTax)
            T_Out_Dis = (T_Out_Amt / (iPack * TOutd_Qty)) * 100
            Text222.Text = Format(T_Out_Dis, "########0.00##")
        End If
        Text224.Text = CStr(Val(Text224.Text))
        T_Out_Dis = 0 : T_Out_Amt = 0 : TOutd_Qty = 0 : iPack = 0 : dRateWithoutTax = 0
    End Sub

	''' <summary>
	''' Same focus highlight as the other discount boxes.
	''' </summary>
	Private Sub Text225_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text225.Enter
		On Error Resume Next
		call TextSelect(Text225)
		Text225.BackColor = System.Drawing.Color.Lime
	End Sub

	Private Sub Text225_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text225.KeyDown
		On Error Resume Next

		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
			TextPrd.Focus()
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
			call Keyb(eventArgs)
		End If
	End Sub

	''' <summary>
	''' Follows the same keyboard rules as Text224 with the roles swapped: a positive amount clears
	''' Text224 and moves to Text223, while a zero amount clears Text222 and moves to Text224.
	''' </summary>
	Private Sub Text225_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text225.KeyPress
		On Error Resume Next

		eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
		If Asc(eventArgs.KeyChar) = 13 Then
			If Val(Text28.Text) = 0 Then
				If Val(Text225.Text) > 0 Then
					Text224.Text = "0"
					Text223.Focus()
				ElseIf Val(Text225.Text) = 0 Then
					Text222.Text = "0"
					Text224.Focus()
				End If
			End If
		Else
			If Val(Text28.Text) <> 0 Then eventArgs.KeyChar = Chr(0)
		End If
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub

	''' <summary>
	''' Differs from Text224 in that the entry is a per-unit amount, multiplied by the quantity
	''' before conversion. Example: 10 per unit with quantity 5 sends 50; a returned 50 with rate
	''' 100 gives 50 / 500 * 100 = 10 in Text222. Totals are recalculated whatever the entry.
	''' </summary>
	Private Sub Text225_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text225.Leave
		On Error Resume Next

        Dim T_Out_Dis As Double
        Dim T_Out_Amt As Double
        Dim TOutd_Qty As Double
        Dim iPack As Double
        Dim dRateWithoutTax As Double

        If Not IsNumeric(Text225.Text) Then
            If Text225.Text.Trim.Length > 0 Then
                MsgBox("Please Enter Numeric Value")
                Text225.Focus()
            End If
        ElseIf Val(Text225.Text) <> 0 Then
            iPack = Val(Text8.Text)
            TOutd_Qty = Val(Text23.Text)
            T_Out_Amt = Val(Text225.Text)
            dRateWithoutTax = Sk_RateWithoutTax_250310((T_Out_Amt * TOutd_Qty), Combo10.Text, (Val(Text43.Text)))
            dRateWithoutTax = Val(dRateWithoutTax)
            T_Out_Dis = (dRateWithoutTax / (iPack * TOutd_Qty)) * 100
            Text222.Text = Format(T_Out_Dis, "########0.00##")
        End If
        Call TransferOutCalTotal(Me)

        Text225.BackColor = System.Drawing.Color.White
        T_Out_Dis = 0 : TOutd_Qty = 0 : T_Out_Amt = 0 : iPack = 0 : dRateWithoutTax = 0
    End Sub

    ''' <summary>
    ''' Never sets Cancel; bad text is reported with a message box and a refocus instead. It also
    ''' rewrites the box through Val, which Text225_Leave does not.
    ''' </summary>
    Sub Text225_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text225.Validating
        On Error Resume Next
        Dim T_Out_Dis As Double
        Dim T_Out_Amt As Double
        Dim TOutd_Qty As Double
        Dim iPack As Double
        Dim dRateWithoutTax As Double

        If Not IsNumeric(Text225.Text) Then
            If Text225.Text.Trim.Length > 0 Then
                MsgBox("Please Enter Numeric Value")
                Text225.Focus()
            End If
        ElseIf Val(Text225.Text) <> 0 Then
            iPack = Val(Text8.Text)
            TOutd_Qty = Val(Text23.Text)
            T_Out_Amt = Val(Text225.Text)
            dRateWithoutTax = Sk_RateWithoutTax_250310((T_Out_Amt * TOutd_Qty), Combo10.Text, (Val(Text43.Text)))
            dRateWithoutTax = Val(dRateWithoutTax)
            T_Out_Dis = (dRateWithoutTax / (iPack * TOutd_Qty)) * 100
            Text222.Text = Format(T_Out_Dis, "########0.00##")
        End If
        Text225.Text = CStr(Val(Text225.Text))
        T_Out_Dis = 0 : TOutd_Qty = 0 : T_Out_Amt = 0 : iPack = 0 : dRateWithoutTax = 0
    End Sub

    ''' <summary>
    ''' Checks the DL No of the party in TextParty against Text6 through asValidateDLNo. Result 1
    ''' only warns and lets the caller proceed. Result 2 warns, returns focus to the party box and
    ''' returns False. Any other result returns True without a message.
    ''' </summary>
    Private Function asCheckDLNOForTOUT() As Boolean
        On Error Resume Next

        asCheckDLNOForTOUT = False
        Dim p_sPCode As String = String.Empty
        Dim p_lCheckDLNO As Integer = 0
        Dim p_bProceed As Boolean = Nothing

        ' The value checked is the Cutting1 output for the party box text, converted to a number
        ' by Val.
        p_sPCode = Cutting1(TextParty.Text)

        p_lCheckDLNO = asValidateDLNo(Val(p_sPCode), Text6.Text)

        p_bProceed = True
        Select Case p_lCheckDLNO
            Case 1
                MsgBox("DL No for selected party is expired!", MsgBoxStyle.Information, "Invalid DL No")
                p_bProceed = True
            Case 2
                MsgBox("Can not proceed with selected party!" & vbCr & "DL No for selected party is expired!", MsgBoxStyle.Information, "Invalid DL No")
                TextParty.Focus()
                p_bProceed = False
        End Select

        asCheckDLNOForTOUT = p_bProceed
        p_sPCode = Nothing : p_bProceed = Nothing : p_lCheckDLNO = Nothing
    End Function

	''' <summary>
	''' Opens the selection window over the distinct SALEplan names for txtSalePlan, with Combo9
	''' passed alongside.
	''' </summary>
	Private Sub txtSalePlan_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSalePlan.DoubleClick
		On Error Resume Next

		Dim sqlstring As String

		sqlstring = "Select Distinct [name] As PPlan From SALEplan Order by [name]"

        Sk_Selectionwindow(txtSalePlan, sqlstring , "SALE PLAN", pms.G_Con, Combo9, 1)
		sqlstring = Nothing
	End Sub

	Private Sub txtSalePlan_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSalePlan.Enter
		On Error Resume Next
		call TextSelect(txtSalePlan)
		txtSalePlan.BackColor = System.Drawing.Color.Lime
	End Sub

	''' <summary>
	''' Lowercase a to z are raised to uppercase. On Enter, a name SK_StrvalidateSingle rejects
	''' against saleplan opens the same list as a double-click; an accepted name moves on through
	''' KeyF.
	''' </summary>
	Private Sub txtSalePlan_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSalePlan.KeyPress
		On Error Resume Next

		Dim sqlstring As String
		sqlstring = ""

		If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper

        If Asc(eventArgs.KeyChar) = 13 Then
            If SK_StrvalidateSingle(txtSalePlan, "name", "saleplan", pms.G_Con, 0, "name", Nothing) = False Then
                sqlstring = "Select Distinct [name] As PPlan From SALEplan Order by [name]"
                Call Sk_Selectionwindow(txtSalePlan, sqlstring, "SALE PLAN", pms.G_Con, Combo9, 1)
            Else
                KeyF(eventArgs)
            End If
        End If
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

        sqlstring = Nothing
	End Sub

	''' <summary>
	''' Restores the unfocused background in place of the lime set on Enter.
	''' </summary>
	Private Sub txtSalePlan_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSalePlan.Leave
		On Error Resume Next
		txtSalePlan.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
	End Sub

	''' <summary>
	''' Clearing the name resets the code box to "0", so an earlier salesman's code is not kept with
	''' a blank name.
	''' </summary>
	Private Sub txtSalesReturnSalesMan_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSalesReturnSalesMan.TextChanged
		On Error Resume Next

        If Trim(txtSalesReturnSalesMan.Text) = "" Then
            txtSalesManCode.Text = "0"
        End If
	End Sub

	''' <summary>
	''' Lists parties with accounttype 30 in a multi-column window with six headings and widths,
	''' then runs SK_Strvalidate on the name and code boxes.
	''' </summary>
	Private Sub txtSalesReturnSalesMan_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSalesReturnSalesMan.DoubleClick
        On Error Resume Next

        Dim ColName As String
        Dim ColWidth As String
        Dim TblFormat As String
        Dim sSql As String

        ColName = "PCODE,PARTYNAME,ADDRESS1,ADDRESS2,CITY,STATE"
        ColWidth = "1000,2200,1200,1200,1200,1200"
        TblFormat = "1,1,1,1,1"
        sSql = "SELECT PCODE,PNAME,address1,address2,city,state FROM PARTY where accounttype = 30 order By PNAME"
        Call Sk_MultiColSelectionWindow(txtSalesReturnSalesMan, sSql, pms.G_Con, Command9, ColName, ColWidth, TblFormat, 1, 0, Nothing, "Salesman List", 0, 1, sSql, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        SK_Strvalidate(txtSalesReturnSalesMan, txtSalesManCode, "pcode", "pname", "party", pms.G_Con, "")
        ColName = Nothing : ColWidth = Nothing : TblFormat = Nothing : sSql = Nothing
	End Sub

	Private Sub txtSalesReturnSalesMan_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSalesReturnSalesMan.KeyPress
		On Error Resume Next

		' Subtracting 32 maps a-z (97-122) to A-Z (65-90).
		If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)

        Dim Result As Boolean

        Dim ColName As String
        Dim ColWidth As String
        Dim TblFormat As String
        Dim sSql As String

        ' Enter with a blank name, or one SK_Strvalidate rejects, opens the salesman list and
        ' validates again; otherwise KeyF moves on.
        If Asc(eventArgs.KeyChar) = 13 Then
            Result = SK_Strvalidate(txtSalesReturnSalesMan, txtSalesManCode, "pcode", "pname", "party", pms.G_Con, "")
            If Trim(txtSalesReturnSalesMan.Text) = "" Or Result = False Then
                ColName = "PCODE,PARTYNAME,ADDRESS1,ADDRESS2,CITY,STATE"
                ColWidth = "1000,2200,1200,1200,1200,1200"
                TblFormat = "1,1,1,1,1"
                sSql = "SELECT PCODE,PNAME,address1,address2,city,state FROM PARTY where accounttype = 30 order By PNAME"
                Call Sk_MultiColSelectionWindow(txtSalesReturnSalesMan, sSql, pms.G_Con, Command9, ColName, ColWidth, TblFormat, 1, 0, Nothing, "Salesman List", 0, 1, sSql, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Call SK_Strvalidate(txtSalesReturnSalesMan, txtSalesManCode, "pcode", "pname", "party", pms.G_Con, "")
            Else : KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

        ColName = Nothing : TblFormat = Nothing : ColWidth = Nothing : sSql = Nothing : Result = False

    End Sub

    ''' <summary>
    ''' Keeps focus in the box while SK_Strvalidate reports the name as not valid.
    ''' </summary>
    Private Sub txtSalesReturnSalesMan_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtSalesReturnSalesMan.Validating
        On Error Resume Next

        Dim Result As Boolean
        Result = SK_Strvalidate(txtSalesReturnSalesMan, txtSalesManCode, "pcode", "pname", "party", pms.G_Con, "")
        If Result = False Then
            eventArgs.Cancel = True
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub

End Class
