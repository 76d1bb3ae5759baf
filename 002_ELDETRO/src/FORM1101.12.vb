' Handles keyboard, focus and validation events for the entry fields of Form1101. Entering a field
' usually paints it lime and selects its text, and leaving paints it white. In key handlers, Enter
' goes to KeyF, Up arrow goes to Keyb, and PageUp/PageDown combinations jump to TextPrd,
' TextParty, Command1 or Command4. Most Validating handlers let blank text pass, reject other text
' that is not a number or date, and reformat accepted values. TransferOutCalTotal is rerun when
' Text11, Text12 or Text15 change, but only while Text14 holds a nonzero value. Every method turns
' on On Error Resume Next, so a failing statement is skipped silently and the handler carries on.
Option Strict Off
Option Explicit On

Imports DateFormatDll

Partial Class Form1101
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' MSHFlexGrid2 is hidden again on Escape, and Frame8 with Textprddetail is brought up by
    ''' Ctrl+D or F11 from Text1. Command4 is the PageDown target of several amount fields, and
    ''' txtBatchToPrint2 is passed to the F2 conversion in Text1.
    ''' </summary>
    Public WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents MSHFlexGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents txtBatchToPrint2 As System.Windows.Forms.TextBox
    Public WithEvents Frame8 As System.Windows.Forms.GroupBox
    Public WithEvents Textprddetail As System.Windows.Forms.TextBox

    ''' <summary>
    ''' KeyAscii is read before anything changes, so only Enter (13) reaches KeyF. The last line
    ''' writes the same character back, so other keys pass through as typed. The same pattern
    ''' repeats in the other KeyPress handlers.
    ''' </summary>
    Private Sub MaskEdBox1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii = 13 Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    ''' <summary>
    ''' A real date passes, and so does a mask that IsMaskDateBlankExp reports as blank. Any other
    ''' text cancels validation and pulls focus back, so a half-typed date cannot be left behind.
    ''' </summary>
    Private Sub MaskEdBox1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox1.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim Blank As Boolean
        On Error Resume Next
        If Not IsDate(MaskEdBox1.Text) Then
            Blank = IsMaskDateBlankExp(MaskEdBox1, False)
            If Blank = False Then
                Cancel = True
                MaskEdBox1.Focus()
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' The Enter/Leave pair marks the focused field: lime after TextSelect on entry, white again on
    ''' Leave.
    ''' </summary>
    Private Sub MaskEdBox2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox2.Enter
        On Error Resume Next
        TextSelect(MaskEdBox2)

        MaskEdBox2.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub MaskEdBox2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox2.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        ' Keys.Next is PageDown. The Validating handler is called by hand with a fresh
        ' CancelEventArgs, then Command1_Click runs, and the Cancel result is not looked at.
        If (KeyCode = System.Windows.Forms.Keys.Next) Then
            MaskEdBox2_Validating(MaskEdBox2, New System.ComponentModel.CancelEventArgs(Cancel:=False))
            Command1_Click(Command1, New System.EventArgs())
        End If
        ' 38 is the Up arrow key code, and Keyb receives the whole KeyEventArgs.
        If KeyCode = 38 Then
            Keyb(eventArgs)
        End If

    End Sub
    Private Sub MaskEdBox2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox2.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii = 13 Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub MaskEdBox2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox2.Leave
        On Error Resume Next
        MaskEdBox2.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Public, and it only copies the incoming Cancel flag back unchanged, so MaskEdBox2 never
    ''' holds focus on validation.
    ''' </summary>
    Public Sub MaskEdBox2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox2.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent)
        Dim KeyCode As Short = eventArgs.keyCode

        On Error Resume Next
        ' On Escape (27), the first locked control in the order TextPrd, TextParty, Text8, Combo10
        ' is unlocked and focused. Whichever block fires first also unlocks the other three, so
        ' the later conditions find nothing left to unlock. TempCtrl.Focus at the end then takes
        ' focus regardless of which block ran.
        If KeyCode = 27 Then
            If TextPrd.ReadOnly = True Then
                TextPrd.ReadOnly = False : TextPrd.Focus()
                If TextParty.ReadOnly = True Then TextParty.ReadOnly = False
                If Text8.ReadOnly = True Then Text8.ReadOnly = False
                If Combo10.Enabled = False Then Combo10.Enabled = True
            End If
            If TextParty.ReadOnly = True Then
                TextParty.ReadOnly = False : TextParty.Focus()
                If TextPrd.ReadOnly = True Then TextPrd.ReadOnly = False
                If Text8.ReadOnly = True Then Text8.ReadOnly = False
                If Combo10.Enabled = False Then Combo10.Enabled = True
            End If
            If Text8.ReadOnly = True Then
                Text8.ReadOnly = False : Text8.Focus()
                If TextPrd.ReadOnly = True Then TextPrd.ReadOnly = False
                If TextParty.ReadOnly = True Then TextParty.ReadOnly = False
                If Combo10.Enabled = False Then Combo10.Enabled = True
            End If
            If Combo10.Enabled = False Then
                Combo10.Enabled = True : Combo10.Focus()
                If TextPrd.ReadOnly = True Then TextPrd.ReadOnly = False
                If TextParty.ReadOnly = True Then TextParty.ReadOnly = False
                If Combo10.Enabled = False Then Combo10.Enabled = True
            End If
            TempCtrl.Focus()
        End If
    End Sub
    Private Sub MSHFlexGrid2_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid2.KeyDownEvent
        Dim KeyCode As Short = eventArgs.keyCode

        On Error Resume Next
        ' Focus is moved to Combo8 before the grid is hidden, so it lands on Combo8 rather than
        ' wherever hiding the focused grid would send it.
        If KeyCode = 27 Then
            Combo8.Focus()
            MSHFlexGrid2.Visible = False
        End If
    End Sub

    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next

        TextSelect(Text1)

        Text1.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim mm As Integer = 0
        Dim n As Integer = 0
        Dim i1 As Integer
        Dim s() As String
        ' b and h hold the first two dimensions parsed from Text1. V is the running product of
        ' every dimension, each divided by 12.
        Dim b As Double = 0
        Dim h As Double = 0
        Dim V As Double = 0

        On Error Resume Next

        ' VB precedence reads this as (Ctrl And D) Or F11. So F11 opens Frame8 with any modifiers,
        ' while D needs Ctrl held.
        If eventArgs.Control And KeyCode = System.Windows.Forms.Keys.D Or KeyCode = System.Windows.Forms.Keys.F11 Then
            Frame8.Visible = True
            Frame8.BringToFront()
            Textprddetail.Focus()
        End If
        ' With Ctrl held, neither this PageDown action nor the PageUp jump below fires.
        If KeyCode = System.Windows.Forms.Keys.Next And Not eventArgs.Control Then
            Command1_Click(Command1, New System.EventArgs())
        End If
        If KeyCode = System.Windows.Forms.Keys.PageUp And Not eventArgs.Control Then
            TextPrd.Focus()
        End If
        If KeyCode = 38 Then
            Keyb(eventArgs)
        End If
        'CONV X TO RATE
        If KeyCode = System.Windows.Forms.Keys.F2 Then
            ' Val turns blank or non-numeric text into 0. mm therefore comes from
            ' TextPrd.AccessibleDescription and n from the RCutting result for TextParty, both
            ' defaulting to 0.
            mm = Val(TextPrd.AccessibleDescription)
            n = Val(RCutting(TextParty))
            asConvertBatchToPrintIntoRate(Text1.Text, Text8, n, mm, txtBatchToPrint2, Text23)
        End If
        If eventArgs.Control And KeyCode = System.Windows.Forms.Keys.I Or eventArgs.Control And KeyCode = System.Windows.Forms.Keys.NumPad9 Then
            If InStr(Text1.Text.ToUpper, "X") > 0 Then
                s = Split(Text1.Text.ToUpper, "X")
                b = 0
                h = 0
                b = Val(s(0))
                h = Val(s(1))
                ' Both leading dimensions must parse to nonzero. For example, "24X" leaves s(1)
                ' empty, Val gives 0, and nothing is written.
                If b = 0 Then Exit Sub
                If h = 0 Then Exit Sub

                V = 0
                ' Every part joins the product, not just the first two. "24x36" gives 2 × 3 =
                ' 6.00, and "24x36x6" gives 2 × 3 × 0.5 = 3.00. A zero or blank third part makes
                ' the result 0.00.
                For i1 = 0 To UBound(s)
                    If i1 = 0 Then
                        V = Val(s(i1)) / 12
                    Else
                        V = V * (Val(s(i1)) / 12)
                    End If
                Next
                Text23.Text = Format(V, "#######0.00")
                ' TransferOutCalTotal runs only after Text23 already holds the new figure.
                TransferOutCalTotal(Me)
            End If
        End If
    End Sub
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii = 13 Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
        On Error Resume Next
        Text1.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
        On Error Resume Next
        TextSelect(Text10)

        Text10.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        ' Shift is required here: plain PageUp/PageDown do nothing in Text10, unlike in Text15.
        If KeyCode = System.Windows.Forms.Keys.PageUp And eventArgs.Shift Then
            TextPrd.Focus()
        End If
        If KeyCode = System.Windows.Forms.Keys.PageDown And eventArgs.Shift Then
            Command4.Focus()
        End If
        If KeyCode = 38 Then
            Keyb(eventArgs)
        End If
    End Sub
    Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii = 13 Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Leave
        On Error Resume Next
        Text10.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text10_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text10.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        ' Non-blank text that IsNumeric rejects cancels validation, while blank passes. Accepted
        ' numbers are left as typed, unlike in Text11 and Text15.
        If Not IsNumeric(Text10.Text) Then
            If Text10.Text.Trim.Length > 0 Then Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub Text11_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.TextChanged
        On Error Resume Next
        ' Val of blank or non-numeric Text14 is 0, so nothing is recalculated until Text14 holds a
        ' nonzero number.
        If Val(Text14.Text) = 0 Then Exit Sub
        ' A zero or blank Text11 forces Text10 to 0.00 before the recalculation.
        If Val(Text11.Text) = 0 Then Text10.Text = "0.00"
        TransferOutCalTotal(Me)
    End Sub
    Private Sub Text11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
        On Error Resume Next
        TextSelect(Text11)

        Text11.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text11_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.PageUp And eventArgs.Shift Then
            TextPrd.Focus()
        End If
        If KeyCode = System.Windows.Forms.Keys.PageDown And eventArgs.Shift Then
            Command4.Focus()
        End If
        If KeyCode = 38 Then
            Keyb(eventArgs)
        End If
    End Sub
    Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii = 13 Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text11_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Leave
        On Error Resume Next
        Text11.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text11_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text11.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        If Not IsNumeric(Text11.Text) Then
            If Text11.Text.Trim.Length > 0 Then Cancel = True
        Else
            ' The accepted range is -100 to 100 inclusive. For example, "150" and "-101" cancel,
            ' while "12.5" is accepted.
            If Val(Text11.Text) > 100 Then
                Cancel = True
            ElseIf Val(Text11.Text) < -100 Then
                Cancel = True
            Else
                ' The pattern keeps at least one integer digit and two decimals, so "12.5" becomes
                ' 12.50 and ".5" becomes 0.50.
                Text11.Text = Format(Val(Text11.Text), "########0.00")
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub Text12_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.TextChanged
        On Error Resume Next
        If Val(Text14.Text) = 0 Then Exit Sub
        TransferOutCalTotal(Me)
    End Sub
    Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter

        Dim LenTemp As Integer
        On Error Resume Next
        LenTemp = Text12.Text.Trim.Length
        If LenTemp > 0 Then
            Text12.SelectionStart = 0
            Text12.SelectionLength = LenTemp
        End If
        ' A positive Text9 sends focus straight on to Command1, so Text12 cannot be edited while
        ' Text9 is above zero.
        If Val(Text9.Text) > 0 Then
            Command1.Focus()
        End If
    End Sub
    Private Sub Text12_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 38 Then
            Keyb(eventArgs)
        End If
    End Sub
    Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii = 13 Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text12_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text12.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        If Not IsNumeric(Text12.Text) Then
            If Text12.Text.Trim.Length > 0 Then Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub Text13_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.TextChanged

        On Error Resume Next
        ' Any change to Text13, whether typed or set from code, clears Check9.
        Check9.CheckState = System.Windows.Forms.CheckState.Unchecked
    End Sub
    Private Sub Text13_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Enter
        Dim Rs As DataRow()
        On Error Resume Next
        TextSelect(Text13)
        Text13.BackColor = System.Drawing.Color.Lime
        ' Only an empty Text13 consults the SALEAUTOUPDATERATE parameter row; a filled Text13 is
        ' made read-only.
        If Text13.Text.Trim.Length = 0 Then
            Rs = GetParameter2DataTable("FieldName1='SALEAUTOUPDATERATE'", False, 0, False)
            If Rs.Length > 0 Then
                ' The field becomes editable only when the first row's FieldValue1 is 4 and
                ' InsertKeyPressedOnProductBrowser is 1. Otherwise, with a row present, ReadOnly
                ' keeps whatever value it already had.
                If (Rs(0)!FieldValue1 = 4 And InsertKeyPressedOnProductBrowser = 1) Then
                    Text13.ReadOnly = False
                End If
            Else
                ' When no parameter row exists, the field is locked and focus goes back to
                ' TextPrd.
                Text13.ReadOnly = True
                TextPrd.Focus()
            End If
        Else
            Text13.ReadOnly = True
        End If
    End Sub
    Private Sub Text13_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text13.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.PageDown And eventArgs.Shift Then
            Command1.Focus()
        End If
        If KeyCode = System.Windows.Forms.Keys.PageUp And eventArgs.Shift Then
            TextPrd.Focus()
        End If
        If KeyCode = 38 Then
            Keyb(eventArgs)
        End If
    End Sub
    Private Sub Text13_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text13.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        ' Lowercase a–z are shifted down by 32 to capitals, so "b" (98) becomes "B" (66). The
        ' closing write-back reads the changed KeyChar, so the capital survives.
        If KeyAscii >= Asc("a") And KeyAscii <= Asc("z") Then eventArgs.KeyChar = Chr(KeyAscii - 32)
        If KeyAscii = 13 Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text13_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Leave
        On Error Resume Next
        Text13.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text14_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.TextChanged
        On Error Resume Next
        ' asCheckInvNatureTout runs on every change to Text14, including changes made from code.
        asCheckInvNatureTout(Me)
    End Sub
    Private Sub Text14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Enter
        On Error Resume Next
        ' A zero or blank Text14 ends the handler before TextSelect, so there is no selection and
        ' no recalculation. This field gets no lime highlight either way.
        If Val(Text14.Text) = 0 Then Exit Sub
        TextSelect(Text14)
        TransferOutCalTotal(Me)
    End Sub
    Private Sub Text14_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text14.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.PageUp And eventArgs.Shift Then
            TextPrd.Focus()
        End If
        If KeyCode = System.Windows.Forms.Keys.PageDown And eventArgs.Shift Then
            Command4.Focus()
        End If
        If KeyCode = 38 Then
            Keyb(eventArgs)
        End If
    End Sub
    Private Sub Text14_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text14.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii = 13 Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text14_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text14.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        If Not IsNumeric(Text14.Text) Then
            If Text14.Text.Trim.Length > 0 Then Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub Text15_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.TextChanged
        On Error Resume Next
        ' This uses the same gate as Text11 and Text12: there is no recalculation while Text14 is
        ' zero.
        If Val(Text14.Text) = 0 Then Exit Sub
        TransferOutCalTotal(Me)
    End Sub
    Private Sub Text15_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Enter
        On Error Resume Next
        TextSelect(Text15)
        Text15.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text15_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text15.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        ' Unlike the other amount fields, PageUp and PageDown work here without Shift.
        If KeyCode = System.Windows.Forms.Keys.PageUp Then
            TextPrd.Focus()
        End If
        If KeyCode = System.Windows.Forms.Keys.PageDown Then
            Command4.Focus()
        End If
        If KeyCode = 38 Then
            Keyb(eventArgs)
        End If

        ' Space shortcuts fill Text15 from other fields. Plain Space copies Text12, Shift+Space
        ' gives Text12 − Text4, and Ctrl+Space gives Text12 − Text4 + Text40. With 1000, 150 and
        ' 20 these come to 1000.00, 850.00 and 870.00. Ctrl+Shift+Space matches no branch.
        If Not eventArgs.Shift And Not eventArgs.Control And KeyCode = System.Windows.Forms.Keys.Space Then
            Text15.Text = Format(Val(Text12.Text), "##########0.00")
            Text15.Focus()

        ElseIf eventArgs.Shift And Not eventArgs.Control And KeyCode = System.Windows.Forms.Keys.Space Then
            Text15.Text = Format((Val(Text12.Text) - Val(Text4.Text)), "##########0.00")

        ElseIf eventArgs.Control And Not eventArgs.Shift And KeyCode = System.Windows.Forms.Keys.Space Then
            Text15.Text = Format((Val(Text12.Text) - Val(Text4.Text) + Val(Text40.Text)), "##########0.00")
        End If

    End Sub
    Private Sub Text15_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text15.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii = 13 Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text15_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Leave
        On Error Resume Next
        Text15.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text15_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text15.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        ' Blank passes. Any accepted number is rewritten with two decimals, so "7" becomes 7.00.
        If Not IsNumeric(Text15.Text) Then
            If Text15.Text.Trim.Length > 0 Then Cancel = True
        Else
            Text15.Text = Format(Val(Text15.Text), "########0.00")
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub Text16_GotFocus()
        On Error Resume Next
        ' Selects text in Me.ActiveControl, which is whichever control holds focus when this runs,
        ' not Text16 by name.
        TextSelect(Me.ActiveControl)
    End Sub

    Private Sub Text18_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.Enter
        On Error Resume Next
        Text18.BackColor = System.Drawing.Color.Lime
        ' SelectAll is called directly here instead of TextSelect.
        Text18.SelectAll()
    End Sub
    Private Sub Text18_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text18.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        ' The direction is reversed compared with the amount fields: Shift+PageDown goes to
        ' TextPrd and Shift+PageUp goes to TextParty.
        If KeyCode = System.Windows.Forms.Keys.PageDown And eventArgs.Shift Then
            TextPrd.Focus()
        End If
        If KeyCode = System.Windows.Forms.Keys.PageUp And eventArgs.Shift Then
            TextParty.Focus()
        End If
        If KeyCode = 38 Then
            Keyb(eventArgs)
        End If
    End Sub
    Private Sub Text18_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text18.KeyPress
        On Error Resume Next
        ' Every key is handed to KeyF here, not only Enter.
        Call KeyF(eventArgs)
    End Sub
    Private Sub Text18_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text18.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim Blank As Boolean
        On Error Resume Next
        ' Non-date text passes only if IsMaskDateBlank reports Text18 as blank. Otherwise
        ' validation cancels and focus returns to Text18.
        If Not IsDate(Text18.Text) Then
            Blank = IsMaskDateBlank(Text18)
            If Blank = False Then
                Cancel = True
                Text18.Focus()
            End If
        Else
            ' The comparison runs only when Text6 and Text18 are both filled. A Text6 date later
            ' than Text18 shows the message and cancels, while equal dates pass.
            If (Not IsMaskDateBlank(Text6)) And (Not IsMaskDateBlank(Text18)) Then
                If CDate(Text6.Text) > CDate(Text18.Text) Then
                    MsgBox("          Please Check !!!" & Chr(13) & "Due Date Is Less Than Inv. Date.")
                    Cancel = True
                Else
                    ' DateFormat rewrites Text18 only on this path, so a date entered while Text6
                    ' is blank stays as typed.
                    Text18.Text = DateFormat(Text18)
                End If
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub
End Class
