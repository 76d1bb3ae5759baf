' Handles keyboard, focus and validation events for a set of entry boxes on Form12 that take
' amounts, quantities and reference text. Most boxes turn lime when they gain focus and white when
' they lose it, and most pass keystrokes through the shared Keyb and Keyf routines before their
' own handling. Escape moves focus to different targets depending on whether ListGrid3 holds more
' than one row, and PageDown in several boxes runs Command1_Click directly. Numeric boxes cancel
' validation on non-empty text that is not numeric. When pms.sectorId is 5 or useMultiUnit is 1,
' the quantity boxes load a multi-unit panel through pmsClsMultiUnit_UC.
Option Strict Off
Option Explicit On
Imports DateFormatDll
Partial Friend Class Form12
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	''' <summary>
	''' Discount entry box; Ctrl+D in Text23 shows Frame15 and moves focus here.
	''' </summary>
	Public WithEvents txtPrdDisc As System.Windows.Forms.TextBox
	''' <summary>
	''' Its text is converted with CInt and passed to the multi-unit panel loader, so it must hold a
	''' whole number for that call to run.
	''' </summary>
	Public WithEvents lblUnitNo As System.Windows.Forms.Label
	''' <summary>
	''' Multi-unit control handed to dmLoadMultiUnitPanelForRetail from both Text26 and Text3.
	''' </summary>
	Public WithEvents PmsUCMultiUnit1 As pmsUCMultiUnit
	''' <summary>
	''' Passed to the panel loader together with the panel control and the lblpack text.
	''' </summary>
	Public WithEvents txtStripBoxLocation As System.Windows.Forms.TextBox
	Public WithEvents lblpack As System.Windows.Forms.Label
#End Region
    Private Sub Text21_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text21.KeyPress
        ' On Error Resume Next, used in every handler here, skips any failing statement silently,
        ' so a handler can finish with some of its steps undone.
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' The key code goes through KeyValidate and the result replaces the typed character, so a
        ' key can be swapped before Keyf sees it.
        eventArgs.KeyChar = ChrW(KeyValidate(KeyAscii))
        Keyf(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event Text21.LostFocus may fire when form is initialized. Analyze th16'12045  'http://www.vbtonet.com/ewis/ewi12045.aspx'ory.
    Private Sub Text21_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.LostFocus
        On Error Resume Next
        Text21.BackColor = System.Drawing.Color.White
    End Sub
	'UPGRADE_WARNING: Event Text21.Validating may fire when form is initialized. Analyze th26'12045  'http://www.vbtonet.com/ewis/ewi12045.aspx'ory.
	Public Sub Text21_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text21.Validating
        On Error Resume Next
        ' Blank text is accepted; only non-empty text that is not numeric, or a negative number,
        ' cancels validation and keeps focus in the box.
        If Not IsNumeric(Text21.Text) Then
            If (Text21.Text.Trim.Length > 0) Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text21.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                ' Accepted values are rewritten with two decimals, e.g. 12.5 becomes 12.50 and 7
                ' becomes 7.00; the # digits drop leading zeros while the 0 before the point keeps
                ' one, so .5 shows as 0.50.
                Text21.Text = Format(Val(Text21.Text), "########0.00")

            End If
        End If

        eventArgs.Cancel = eventArgs.Cancel
	End Sub
    Private Sub Text22_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text22.GotFocus
        On Error Resume Next
        Text22.SelectAll()
        Text22.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text22_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text22.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape goes to ListGrid3 at row 1, column 0 when the grid has more than one row,
            ' otherwise to Text43.
            If ListGrid3.Rows > 1 Then
                ListGrid3.BringToFront()
                ListGrid3.Focus()
                ListGrid3.Row = 1
                ListGrid3.Col = 0
            Else
                If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
                    Text43.Focus()
                End If
            End If
        End If
        Keyb(eventArgs)
        ' And binds tighter than Or, so GetNMaster is called for F2 with or without any modifier,
        ' for Insert, and for Ctrl+D.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Or eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control Then GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text22)
        ' Shift+F2 has already reached GetNMaster on the line above, so both lookups run for it;
        ' the length of the selected text is passed along.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then SK_GetNarration_PMS("credit", "refno", Text22, Len(Text22.SelectedText), 0)
    End Sub
    Private Sub Text22_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text22.KeyPress
        On Error Resume Next
        ' Codes 97 to 122 are the lowercase letters a to z.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString)
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            Keyf(eventArgs)
        End If
        If Asc(eventArgs.KeyChar) = 39 Then
            eventArgs.KeyChar.ToString()
        End If
        ' Every character leaving this handler is uppercased, whatever the earlier checks did, so
        ' typed letters reach the box in uppercase.
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar.ToString.ToUpper()))
    End Sub
    'UPGRADE_WARNING: Event Text22.LostFocus may fire when form is initialized. Analyze th22'12045  'http://www.vbtonet.com/ewis/ewi12045.aspx'ory.
    Private Sub Text22_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text22.LostFocus
        On Error Resume Next
        Text22.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text23_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.GotFocus
        On Error Resume Next
        Text23.SelectAll()
        Text23.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text23_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text23.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        ' Keys.Next is PageDown; it runs the Command1 click handler directly, as if the button had
        ' been pressed.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next Then
            Call Command1_Click(Command1, New System.EventArgs())
        End If
        ' Escape goes to Command2 when ListGrid3 has more than one row, otherwise to Command3.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If ListGrid3.Rows > 1 Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If
        ' The comparison runs first and And then combines it with the Control flag, so only Ctrl+D
        ' reveals Frame15 and puts the cursor in the discount box.
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
            Frame15.Visible = True
            txtPrdDisc.Focus()
        End If

    End Sub
    Private Sub Text23_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text23.KeyPress
        On Error Resume Next
        ' Only lowercase letters a to z are uppercased; digits and other characters pass
        ' unchanged.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar.ToString.ToUpper()))
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            Keyf(eventArgs)
        End If
    End Sub
    'UPGRADE_WARNING: Event Text23.LostFocus may fire when form is initialized. Analyze th23'12045  'http://www.vbtonet.com/ewis/ewi12045.aspx'ory.
    Private Sub Text23_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.LostFocus
        On Error Resume Next
        Text23.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text24_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text24.GotFocus
        On Error Resume Next
        Text24.SelectAll()
        Text24.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text24_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text24.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        ' PageDown and Escape behave as in Text23, without the Ctrl+D discount shortcut.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next Then
            Call Command1_Click(Command1, New System.EventArgs())
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If ListGrid3.Rows > 1 Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If
    End Sub
    Private Sub Text24_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text24.KeyPress
        On Error Resume Next
        Call Keyf(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event Text24.LostFocus may fire when form is initialized. Analyze th24'12045  'http://www.vbtonet.com/ewis/ewi12045.aspx'ory.
    Private Sub Text24_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text24.LostFocus
        On Error Resume Next

        Text24.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text25_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text25.GotFocus
        On Error Resume Next
        Text25.SelectAll()
        Text25.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text25_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text25.KeyDown
        On Error Resume Next
        ' Unlike Text23, Text24 and Text26, this box calls neither Keyb nor the PageDown action
        ' and reacts only to Escape.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If ListGrid3.Rows > 1 Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If
    End Sub
    Private Sub Text25_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text25.KeyPress
        On Error Resume Next
        Call Keyf(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event Text25.LostFocus may fire when form is initialized. Analyze th26'12045  'http://www.vbtonet.com/ewis/ewi12045.aspx'ory.
    Private Sub Text25_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text25.LostFocus
        On Error Resume Next

        Text25.BackColor = System.Drawing.Color.White
    End Sub
	Private Sub Text25_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text25.Validating
        On Error Resume Next
        ' Negatives are not refused here, so -3 is accepted and shown as -3.00; blank text stays
        ' blank.
        If Not IsNumeric(Text25.Text) Then
            If (Text25.Text.Trim.Length > 0) Then
                eventArgs.Cancel = True
            End If
        Else
            Text25.Text = Format(Val(Text25.Text), "########0.00")

        End If

        eventArgs.Cancel = eventArgs.Cancel

	End Sub
    Private Sub Text26_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text26.GotFocus
        On Error Resume Next
        Text26.SelectAll()
        Text26.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text26_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text26.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next Then
            Call Command1_Click(Command1, New System.EventArgs())
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If ListGrid3.Rows > 1 Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If
    End Sub
    Private Sub Text26_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text26.KeyPress
        On Error Resume Next

        ' Keyf runs before the multi-unit check, so it sees every key, including ones the panel
        ' later suppresses.
        Keyf(eventArgs)
        'If For Multi Unit Panel
        If pms.sectorId = 5 Or useMultiUnit = 1 Then
            Dim quitPanel As String = String.Empty
            ' The panel is loaded only for keys that IsNumeric accepts, such as digits, and only
            ' when pms.sectorId is 5 or useMultiUnit is 1.
            If IsNumeric(eventArgs.KeyChar) Then
                Dim clsUC As New pmsClsMultiUnit_UC

                ' Text45 is read with Val, so blank gives 0, and the "F" flag and control names go
                ' to the loader. A "Y" result marks the key handled so it never reaches the box;
                ' if a conversion here throws, the statement is skipped, quitPanel stays empty and
                ' the key goes through.
                quitPanel = clsUC.dmLoadMultiUnitPanelForRetail(Text26, txtStripBoxLocation, PmsUCMultiUnit1, CInt(lblUnitNo.Text), CLng(Val(Text45.Text)), Text13.Text.Trim, dtMUnitcdt, False, lblpack.Text, Text14.Name, Text3.Name, Text26.Name, "F", Text78)
                If quitPanel = "Y" Then
                    eventArgs.Handled = True
                End If
            End If
            ' End If for multi Unit
        End If

    End Sub
    'UPGRADE_WARNING: Event Text26.LostFocus may fire when form is initialized. Analyze th21'12045  'http://www.vbtonet.com/ewis/ewi12045.aspx'ory.
    Private Sub Text26_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text26.LostFocus
        On Error Resume Next
        ' CreditCalAdd runs each time the quantity box loses focus, before the highlight is
        ' cleared; if it fails, the colour still resets.
        Call CreditCalAdd(Me, "")
        Text26.BackColor = System.Drawing.Color.White
    End Sub
	Private Sub Text26_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text26.Validating
        On Error Resume Next
        ' SK_NetQty receives the Text45 value and the typed text, and its result replaces the text
        ' before the checks below, so they apply to the returned quantity.
        Text26.Text = SK_NetQty(Val(Text45.Text), Text26.Text)

        If Not IsNumeric(Text26.Text) Then
            If (Text26.Text.Trim.Length > 0) Then
                eventArgs.Cancel = True
            End If
        Else
            ' Negative quantities are refused; other numbers are kept as returned, without
            ' two-decimal formatting.
            If Val(Text26.Text) < 0 Then
                eventArgs.Cancel = True
            End If
        End If

        eventArgs.Cancel = eventArgs.Cancel

	End Sub
    Private Sub Text27_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text27.GotFocus
        On Error Resume Next
        ' Text27 selects its text on focus but is not recoloured here.
        Text27.SelectAll()

    End Sub

    Private Sub Text27_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text27.KeyPress
        On Error Resume Next
        Keyf(eventArgs)

    End Sub

    Private Sub Text27_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text27.Validating
        On Error Resume Next
        ' Only non-empty text that is not numeric is refused; negatives and any number of decimals
        ' pass unchanged.
        If Not IsNumeric(Text27.Text) Then
            If (Text27.Text.Trim.Length > 0) Then
                eventArgs.Cancel = True
            End If
        End If


        eventArgs.Cancel = eventArgs.Cancel


    End Sub

    Private Sub Text3_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.GotFocus
        On Error Resume Next
        Text3.SelectAll()
        Text3.BackColor = System.Drawing.Color.Lime
        'If For Multi Unit Panel
        If pms.sectorId = 5 Or useMultiUnit = 1 Then
            ' In multi-unit mode the panel loads as soon as Text3 gains focus, with the "Q" flag
            ' and a different set of control names from Text26's; the return value is ignored.
            Dim clsUC As New pmsClsMultiUnit_UC
            clsUC.dmLoadMultiUnitPanelForRetail(Text3, txtStripBoxLocation, PmsUCMultiUnit1, CInt(lblUnitNo.Text), CLng(Val(Text45.Text)), Text13.Text.Trim, dtMUnitcdt, False, lblpack.Text, Text26.Name, Text21.Name, Text3.Name, "Q", Text78)
            ' The lime highlight set above is undone in multi-unit mode, so Text3 stays white
            ' while the panel is in use.
            Text3.BackColor = System.Drawing.Color.White
        End If
        ' End If for multi Unit

    End Sub

End Class
