' Handles focus, keys and validation for four input boxes. Text222 and Text223 hold two
' percentages, and accepted values are joined into Text32 as "first+second". Text224 and Text225
' are alternative inputs: each is turned into an amount by Sk_RateWithoutTax_250310, then into a
' percentage of Val(Text8) × Val(Text23) written to Text222. Each box turns lime on Enter; on
' Leave it is checked, normalised with Val, set back to white and DistributionCalTotal
' recalculates the form. Every handler uses On Error Resume Next, so a failing statement is
' skipped and the handler carries on.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports DateFormatDll.Module1

Partial Friend Class Form3
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Selecting all text lets a typed value replace the old one; the lime colour is reset to white
	''' in Text222_Leave.
	''' </summary>
	Private Sub Text222_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text222.Enter
		On Error Resume Next
        ' Text222_Leave turns TabStop off again, so unless saleStopOnDiscount is set the box is a
        ' tab stop only while it has focus.
        If saleStopOnDiscount = False Then Text222.TabStop = True
		Text222.SelectAll()
        Text222.BackColor = System.Drawing.Color.Lime
	End Sub
	
	
	''' <summary>
	''' Key-down shortcuts for the first percentage. Each test is independent, so one key can match
	''' several branches, which run in the order written.
	''' </summary>
	Private Sub Text222_KeyDown(ByVal eventSender As System.Object, ByVal EventArgs As System.Windows.Forms.KeyEventArgs) Handles Text222.KeyDown
		On Error Resume Next
		Dim Tax, TaxP, DisRate As Double
		Dim Ratenew, discper As Double
        ' Key code 32 is Space, with or without modifiers, so Ctrl+Space also runs this conversion
        ' before the Ctrl+Space branch below. Example: Text8 = 200, Text23 = 1 and 30 typed gives
        ' 30 / 200 × 100 = 15.00. The format always shows two decimals and at most four.
        If EventArgs.KeyCode = 32 Then
            Tax = Val(Text8.Text)
            TaxP = Val(Text23.Text)

            Ratenew = Val(Text222.Text)
            ' With Double operands a zero product does not raise an error; the result is infinity
            ' or NaN, and that is what gets formatted.
            discper = (Ratenew / (Tax * TaxP)) * 100
            Text222.Text = Format(discper, "########0.00##")
        End If
		If EventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
			TextPrd.Focus()
		End If
        If EventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            ' Runs the same checks as leaving the box. The Cancel flag on this fresh argument
            ' object is never read, so a bad value does not hold focus here.
            Text222_Validating(Text222, New System.ComponentModel.CancelEventArgs())
        End If
		' Clicked on every key-down, not only for the shortcuts.
		Command1.PerformClick()
		' Keyb receives every key-down, including the shortcut keys handled around it.
		Keyb(EventArgs)
		If EventArgs.KeyCode = System.Windows.Forms.Keys.F5 And EventArgs.Control Then
			Module7.CashDisAfterBillForm(Me)
		End If
		If EventArgs.KeyCode = System.Windows.Forms.Keys.F5 And EventArgs.Shift Then
			Module7.CashDisAfterBillFormSingle(Me, Text222, 1)
		End If
        ' And binds tighter than Or, so the test reads (Ctrl+D) or plain F11.
        If EventArgs.KeyCode = Windows.Forms.Keys.D And EventArgs.Control Or EventArgs.KeyCode = Windows.Forms.Keys.F11 Then
            If pms.Mytable328.Fields("multidiscount").Value <> 0 Or pms.Mytable328.Fields("BookMultiDiscount").Value = True Then
                Dim newcash, localcash As Double
                ' If the text cannot be converted, the assignment is skipped and newcash stays 0,
                ' so MultiDisc is called with 0.
                newcash = CDbl(Text222.Text.Trim())
                localcash = newcash
                Text222.Text = Module4.MultiDisc(newcash)
            End If
        End If
        ' When Text222 is hidden, the combined Text32 string is sent with 0 and False instead of
        ' the two separate boxes.
        If EventArgs.KeyCode = Keys.I And EventArgs.Control Then

            If Text222.Visible Then
                asSaveDiscountFromInvoice(txtPcode.Text, Val(TextPrd.AccessibleDescription), Text222.Text, Combo9.Text, Text223.Text, True)
            Else
                ' Same call as in the branch above, used when the first box is not shown.
                asSaveDiscountFromInvoice(txtPcode.Text, Val(TextPrd.AccessibleDescription), Text32.Text, Combo9.Text, 0, False)
            End If


        End If
        ' Replaces the box with the percentage by which Text43 exceeds Text8, and only when both
        ' are positive. Example: Text43 = 120 and Text8 = 100 give 20.00.
        If EventArgs.KeyCode = System.Windows.Forms.Keys.Space And EventArgs.Control Then
			
			Dim MRP, MRPprice As Double
			
			If Val(Text43.Text) > 0 And Val(Text8.Text) > 0 Then
				MRPprice = 0
				MRPprice = Val(Text43.Text)
				MRP = Val(Text8.Text)
				' Negative when Text43 is below Text8, for example 90 against 100 gives -10.
				MRPprice = ((MRPprice - MRP) / MRP) * 100
				Text222.Text = Format(MRPprice, "#######0.00##")
			End If
		End If

        ' Multiplying by Text23 and then dividing by Text8 × Text23 cancels Text23 whenever it is
        ' non-zero. Example: 30 with Text8 = 200 gives 15.00.
        If EventArgs.KeyCode = System.Windows.Forms.Keys.F And EventArgs.Control Then

            Tax = Val(Text8.Text)
            TaxP = Val(Text23.Text)
            DisRate = Val(Text222.Text)
            DisRate = DisRate * TaxP
            discper = (DisRate / (Tax * TaxP)) * 100
            Text222.Text = Format(discper, "########0.00##")
        End If

	End Sub
	
	''' <summary>
	''' Enter goes to KeyF. Any other character moves focus away when Text225 or Text224 holds a
	''' value, so the first percentage cannot be typed while those are in use.
	''' </summary>
	Private Sub Text222_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text222.KeyPress
		On Error Resume Next
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = 13 Then
			KeyF(eventArgs)
		Else
            ' If both boxes are positive the second Focus call wins and Text224 gets focus.
            If KeyAscii <> 0 Then
                If Val(Text225.Text) > 0 Then
                    Text225.Focus()
                End If
                If Val(Text224.Text) > 0 Then
                    Text224.Focus()
                End If
            End If
		End If
	End Sub
	
	''' <summary>
	''' Shows a message and refocuses on a bad value, but still normalises the text and recalculates
	''' totals afterwards.
	''' </summary>
	Private Sub Text222_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text222.Leave
		On Error Resume Next
        ' Undoes the TabStop set in Text222_Enter.
        If saleStopOnDiscount = False And Text222.TabStop = True Then Text222.TabStop = False
        ' IsNumeric returns a Boolean; with Option Strict Off it compares equal to 0 when the text
        ' is not numeric. Empty text is let through with no message.
        If IsNumeric(Text222.Text) = 0 Then
            If Text222.Text.Trim().Length > 0 Then
                MsgBox("Please Insert Numeric Value")
                Text222.Focus()
            End If
        Else
            ' The accepted range is -100 to 100 inclusive.
            If Val(Text222.Text) > 100 Then
                MsgBox("Please Insert Num between 1-100 ")
                Text222.Focus()
            Else
                If Val(Text222.Text) < -100 Then
                    MsgBox("Please Insert Num between 1-100 ")
                    Text222.Focus()
                Else
                    ' Text32 is rebuilt only for values in range. Val on each box turns blank text
                    ' into 0, giving for example "10+0".
                    Text32.Text = Trim(Val(Text222.Text).ToString) & "+" & Trim(Val(Text223.Text).ToString)
                End If
            End If
        End If
        ' Normalises the text, so blank becomes "0" and a leading number such as "12abc" becomes
        ' "12".
        Text222.Text = Val(Text222.Text)
        ' Totals are recalculated even after an error message, using the normalised value.
        DistributionCalTotal(Me)

        Text222.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Same range and number checks as Text222_Leave, but a bad value sets Cancel, which keeps
    ''' focus in the box instead of showing a message.
    ''' </summary>
    Sub Text222_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text222.Validating
        On Error Resume Next
        ' Skips all checks while the form closes, so an invalid value cannot block closing.
        If isFormClosing Then
            eventArgs.Cancel = False
            Return
        End If
        If IsNumeric(Text222.Text) = 0 Then
            If Text222.Text.Trim().Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text222.Text) > 100 Then
                eventArgs.Cancel = True
            Else
                If Val(Text222.Text) < -100 Then
                    eventArgs.Cancel = True
                Else
                    Text32.Text = Trim(Val(Text222.Text).ToString) & "+" & Trim(Val(Text223.Text).ToString)
                End If
            End If
        End If

        ' Runs even when Cancel is set, so the rejected text is replaced by its Val result.
        Text222.Text = Val(Text222.Text)
    End Sub
    ''' <summary>
    ''' Mirrors Text222_Enter for the second percentage, including the TabStop toggling undone in
    ''' Text223_Leave.
    ''' </summary>
    Private Sub Text223_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text223.Enter
        On Error Resume Next
        If saleStopOnDiscount = False Then Text223.TabStop = True
        Text223.SelectAll()
        Text223.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Key-down shortcuts for the second percentage. They mirror Text222_KeyDown except for the
    ''' Space conversion and PageDown, and here Command1 is not clicked on every key.
    ''' </summary>
    Private Sub Text223_KeyDown(ByVal eventSender As System.Object, ByVal EventArgs As System.Windows.Forms.KeyEventArgs) Handles Text223.KeyDown
        On Error Resume Next
        Dim Tax, TaxP, DisRate As Double
        Dim Ratenew, discper As Double

        If EventArgs.KeyCode = 32 Then

            Tax = Val(Text8.Text)
            TaxP = Val(Text23.Text)
            DisRate = Val(Text222.Text)
            Ratenew = Val(Text223.Text)
            ' The first percentage is turned into an amount of the base Text8 × Text23, so the
            ' second percentage applies to what remains after the first.
            DisRate = DisRate * (Tax * TaxP) / 100
            ' Example: Text8 = 200, Text23 = 1, Text222 = 10 gives a first amount of 20. Typing 18
            ' then gives 18 / (200 − 20) × 100 = 10.00.
            discper = (Ratenew / ((Tax * TaxP) - DisRate)) * 100
            Text223.Text = Format(discper, "########0.00##")

        End If
        If EventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
            TextPrd.Focus()
        End If
        If EventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            ' Calls the button handler directly instead of validating the box first as Text222
            ' does on PageDown.
            Command1_Click(Command1, New System.EventArgs())
        End If
        Keyb(EventArgs)
        If EventArgs.KeyCode = System.Windows.Forms.Keys.F5 And EventArgs.Control Then
            Module7.CashDisAfterBillForm(Me)
        End If
        If EventArgs.KeyCode = System.Windows.Forms.Keys.F5 And EventArgs.Shift Then
            ' The third argument tells CashDisAfterBillFormSingle this is the second box; Text222
            ' passes 1.
            Module7.CashDisAfterBillFormSingle(Me, Text223, 2)
        End If
        If EventArgs.KeyCode = Windows.Forms.Keys.D And EventArgs.Control Or EventArgs.KeyCode = Windows.Forms.Keys.F11 Then
            If pms.Mytable328.Fields("multidiscount").Value <> 0 Or pms.Mytable328.Fields("BookMultiDiscount").Value = True Then
                Dim newcash, localcash As Double
                newcash = CDbl(Text223.Text.Trim())
                localcash = newcash
                Text223.Text = Module4.MultiDisc(newcash)
            End If
        End If
        If EventArgs.KeyCode = Keys.I And EventArgs.Control Then

            If Text222.Visible Then
                asSaveDiscountFromInvoice(txtPcode.Text, Val(TextPrd.AccessibleDescription), Text222.Text, Combo9.Text, Text223.Text, True)
            Else
                asSaveDiscountFromInvoice(txtPcode.Text, Val(TextPrd.AccessibleDescription), Text32.Text, Combo9.Text, 0, False)
            End If


        End If
        If EventArgs.KeyCode = System.Windows.Forms.Keys.Space And EventArgs.Control Then

            Dim MRP, MRPprice As Double

            If Val(Text43.Text) > 0 And Val(Text8.Text) > 0 Then
                MRPprice = 0
                MRPprice = Val(Text43.Text)
                MRP = Val(Text8.Text)
                MRPprice = ((MRPprice - MRP) / MRP) * 100
                Text223.Text = Format(MRPprice, "#######0.00##")
            End If
        End If

        If EventArgs.KeyCode = System.Windows.Forms.Keys.F And EventArgs.Control Then

            Tax = Val(Text8.Text)
            TaxP = Val(Text23.Text)
            DisRate = Val(Text223.Text)
            DisRate = DisRate * TaxP
            discper = (DisRate / (Tax * TaxP)) * 100
            Text223.Text = Format(discper, "########0.00##")
        End If
    End Sub

    ''' <summary>
    ''' Every key press is passed to KeyF, not only Enter as in Text222_KeyPress.
    ''' </summary>
    Private Sub Text223_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text223.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Same checks as Text222_Leave, applied to the second percentage; Text32 is rebuilt from both
    ''' boxes.
    ''' </summary>
    Private Sub Text223_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text223.Leave
        On Error Resume Next
        If saleStopOnDiscount = False And Text223.TabStop = True Then Text223.TabStop = False
        If IsNumeric(Text223.Text) = 0 Then
            If Text223.Text.Trim().Length > 0 Then
                MsgBox("Please Insert Numeric Value")
                Text223.Focus()
            End If
        Else
            If Val(Text223.Text) > 100 Then
                MsgBox("Please Insert Num between 1-100 ")
                Text223.Focus()
            Else
                If Val(Text223.Text) < -100 Then
                    MsgBox("Please Insert Num between 1-100 ")
                    Text223.Focus()
                Else
                    ' Rebuilds the same combined string as Text222_Leave, so either box leaving
                    ' keeps Text32 in step.
                    Text32.Text = Trim(Val(Text222.Text).ToString) & "+" & Trim(Val(Text223.Text).ToString)
                End If
            End If
        End If
        Text223.Text = Val(Text223.Text)
        DistributionCalTotal(Me)
        Text223.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Like Text222_Validating: bad values set Cancel, and the text is normalised with Val whatever
    ''' the result.
    ''' </summary>
    Sub Text223_Validating(ByVal eventSender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text223.Validating
        On Error Resume Next
        If isFormClosing Then
            e.Cancel = False
            Return
        End If
        If IsNumeric(Text223.Text) = 0 Then
            If Text223.Text.Trim().Length > 0 Then
                e.Cancel = True
            End If
        Else
            If Val(Text223.Text) > 100 Then
                e.Cancel = True
            Else
                If Val(Text223.Text) < -100 Then
                    e.Cancel = True
                Else
                    Text32.Text = Trim(Val(Text222.Text).ToString) & "+" & Trim(Val(Text223.Text).ToString)
                End If
            End If
        End If

        Text223.Text = Val(Text223.Text)
    End Sub

    ''' <summary>
    ''' Highlights and selects all the text; the white colour is restored in Text224_Leave.
    ''' </summary>
    Private Sub Text224_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text224.Enter
        On Error Resume Next
        Text224.SelectAll()
        Text224.BackColor = System.Drawing.Color.Lime

    End Sub
    Private Sub Text224_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text224.KeyDown
        On Error Resume Next
        If e.KeyCode = System.Windows.Forms.Keys.PageUp Then
            TextPrd.Focus()
        End If
        Keyb(e)
    End Sub
    ''' <summary>
    ''' Enter does nothing while Text28 is non-zero. A positive value clears Text223 and moves on to
    ''' it. Zero clears Text222 and moves on to it. A negative value does nothing.
    ''' </summary>
    Private Sub Text224_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text224.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            ' Exit Sub leaves the key press unhandled, so focus stays in Text224.
            If Val(Text28.Text) <> 0 Then Exit Sub
            ' When the next box is hidden or not a tab stop, KeyF handles the Enter instead.
            If Val(Text224.Text) > 0 Then
                Text223.Text = CStr(0)
                If Text223.TabStop And Text223.Visible Then
                    Text223.Focus()
                Else
                    KeyF(e)
                End If
            Else
                ' Only exact zero reaches this branch; negative values fall through with no
                ' action.
                If Val(Text224.Text) = 0 Then
                    ''' @ change for discount on m.r.p. in free entry if discoun 2nd is 0 then go to 1 discoun and vice versa
                    Text222.Text = CStr(0)
                    If Text222.TabStop And Text222.Visible Then
                        Text222.Focus()
                    Else
                        KeyF(e)
                    End If
                End If
            End If
        Else

        End If
    End Sub
    ''' <summary>
    ''' Converts a positive entry into a first percentage in Text222. Zero skips the conversion, and
    ''' non-numeric text gets a message but still reaches the normalising and recalculation steps.
    ''' </summary>
    Private Sub Text224_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text224.Leave
        On Error Resume Next
        Dim Tax, TaxP, DisRate As Double
        Dim Ratenew, discper As Double
        If IsNumeric(Text224.Text) = 0 Then
            If Text224.Text.Trim().Length > 0 Then
                MsgBox("Please Enter Numeric Value")
                Text224.Focus()
            End If
        Else
            ' Zero leaves Text222 as it is, then jumps to the common cleanup.
            If Val(Text224.Text) = 0 Then GoTo ssdd
            ' The entry, Combo10 and Text43 go to Sk_RateWithoutTax_250310, and the amount it
            ' returns is taken as a percentage of Text8 × Text23, as in the Space shortcut of
            ' Text222.
            DisRate = Sk_RateWithoutTax_250310(Val(Text224.Text), Combo10.Text, Val(Text43.Text))
            Tax = Val(Text8.Text)
            TaxP = Val(Text23.Text)
            Ratenew = Val(DisRate)
            discper = (Ratenew / (Tax * TaxP)) * 100
            
            Text222.Text = Format(discper, "########0.00##")
        End If
ssdd:
        ' Reached by both branches and by the jump, so non-numeric text such as "abc" becomes "0"
        ' after its message.
        Text224.Text = Val(Text224.Text)
        Text224.BackColor = System.Drawing.Color.White
        DistributionCalTotal(Me)
    End Sub
    ''' <summary>
    ''' Repeats the Text224_Leave conversion so Text222 is updated even when validation runs without
    ''' Leave. Non-numeric text sets Cancel.
    ''' </summary>
    Sub Text224_Validating(ByVal eventSender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text224.Validating
        On Error Resume Next

        Dim Tax, TaxP, DisRate As Double
        Dim Ratenew, discper As Double

        If IsNumeric(Text224.Text) = 0 Then
            If Text224.Text.Trim().Length > 0 Then
                e.Cancel = True
            End If
        Else
            If Val(Text224.Text) = 0 Then GoTo ssdd
            DisRate = Sk_RateWithoutTax_250310(Val(Text224.Text), Combo10.Text, Val(Text43.Text))
            Tax = Val(Text8.Text)
            TaxP = Val(Text23.Text)
            Ratenew = Val(DisRate)
            discper = (Ratenew / (Tax * TaxP)) * 100
            Text222.Text = Format(discper, "########0.00##")
        End If
ssdd:
        Text224.Text = Val(Text224.Text)
    End Sub
    ''' <summary>
    ''' Highlights and selects all the text; the white colour is restored in Text225_Leave.
    ''' </summary>
    Private Sub Text225_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text225.Enter
        On Error Resume Next
        Text225.SelectAll()
        Text225.BackColor = System.Drawing.Color.Lime

    End Sub
    Private Sub Text225_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text225.KeyDown
        On Error Resume Next
        If e.KeyCode = System.Windows.Forms.Keys.PageUp Then
            TextPrd.Focus()
        End If

        Keyb(e)
    End Sub
    ''' <summary>
    ''' Enter does nothing while Text28 is non-zero. Otherwise it picks the next box from Text225's
    ''' value and which boxes are visible.
    ''' </summary>
    Private Sub Text225_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text225.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            If Val(Text28.Text) <> 0 Then Exit Sub
            ' A positive value clears Text224 and moves focus to the second percentage.
            If Val(Text225.Text) > 0 And Text223.Visible = True Then
                Text224.Text = CStr(0)
                Text223.Focus()
            Else
                ' A zero value clears the first percentage and moves to Text224. The existing
                ' comment says this blocks the default value that would otherwise land in Text222.
                If Val(Text225.Text) = 0 And Text224.Visible = True Then
                    Text222.Text = CStr(0)
                    ' STOP DEFAULT DISCOUNT IF FOCUS ON ON_MRP 
                    Text224.Focus()

                Else
                    ' Used for negative values or when the target boxes are hidden; Text45 is the
                    ' fallback when Text222 is hidden too.
                    If Text222.Visible Then
                        Text222.Focus()
                    Else
                        Text45.Focus()
                    End If


                End If
            End If
        Else

        End If
    End Sub
    ''' <summary>
    ''' Like Text224_Leave, but the entry is multiplied by Text23 before it goes to
    ''' Sk_RateWithoutTax_250310. The text is not normalised here; Text225_Validating does that.
    ''' </summary>
    Private Sub Text225_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text225.Leave
        On Error Resume Next
        Dim Tax, TaxP, TrnRate, DisRate As Double
        Dim Ratenew, discper As Double

        If IsNumeric(Text225.Text) = 0 Then
            If Text225.Text.Trim().Length > 0 Then
                MsgBox("Please Enter Numeric Value")
                Text225.Focus()
            End If
        Else
            If Val(Text225.Text) = 0 Then GoTo ssdd
            Tax = Val(Text8.Text)
            TaxP = Val(Text23.Text)
            TrnRate = Val(Text225.Text)
            ' Example: with Text23 = 2, an entry of 50 is passed to the conversion as 100.
            DisRate = Sk_RateWithoutTax_250310(TrnRate * TaxP, Combo10.Text, Val(Text43.Text))
            Ratenew = Val(DisRate)
            discper = (Ratenew / (Tax * TaxP)) * 100
            Text222.Text = Format(discper, "########0.00##")
        End If
' Non-numeric text and zero both arrive here, so totals are recalculated in every case.
ssdd:
        DistributionCalTotal(Me)
        Text225.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Unlike the other Validating handlers here, this one never sets Cancel. It reports
    ''' non-numeric text with a message and refocus, then repeats the Text225_Leave conversion into
    ''' Text222.
    ''' </summary>
    Sub Text225_Validating(ByVal eventSender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text225.Validating
        On Error Resume Next
        Dim Tax, TaxP, TrnRate, DisRate As Double
        Dim Ratenew, discper As Double
        If IsNumeric(Text225.Text) = 0 Then
            If Text225.Text.Trim().Length > 0 Then
                MsgBox("Please Enter Numeric Value")
                Text225.Focus()
            End If
        Else
            If Val(Text225.Text) = 0 Then GoTo ssdd
            Tax = Val(Text8.Text)
            TaxP = Val(Text23.Text)
            TrnRate = Val(Text225.Text)
            DisRate = Sk_RateWithoutTax_250310(TrnRate * TaxP, Combo10.Text, Val(Text43.Text))
            Ratenew = Val(DisRate)
            discper = (Ratenew / (Tax * TaxP)) * 100
            Text222.Text = Format(discper, "########0.00##")
        End If
ssdd:
        ' Reached on every path, so the box always ends up holding its Val result.
        Text225.Text = Val(Text225.Text)
    End Sub
End Class
