' Handles focus, keystroke and validation events for a group of text boxes on the product form.
' Most boxes follow one pattern: Enter paints the box lime and selects its text, Leave paints it
' white, and KeyDown and KeyPress pass the key to the shared DateFormatDll routines. The
' Validating handlers set Cancel to keep focus in the box when the text is rejected, and otherwise
' rewrite it in a fixed number format. Text32, Text36 and Text40 share a set of private helpers
' that filter each keystroke against a preview of the resulting text and cap the number of digits
' at 11. Most handlers start with On Error Resume Next, so a failing call is skipped and the
' handler carries on with the next statement.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports PmsSmEssNet4V2
Imports System.Collections.Generic
Partial Friend Class Form4
    Inherits System.Windows.Forms.Form
#Region "Manually Added"
    ''' <summary>
    ''' Enter (character 13) only moves focus to Command3. All other keys reach the box unchanged.
    ''' </summary>
    Private Sub Text29_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text29.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            Command3.Focus()
        End If
    End Sub
    Private Sub Text29_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text29.Validating
        On Error Resume Next
        '============================
        Dim pValue As Integer
        Dim mBlank As Boolean
        ' The text is rewritten by Sk_MaskDateConversion before it is tested. A result that is not
        ' a date is accepted only when IsMaskDateBlank reports the masked box as blank; otherwise
        ' leaving the box is cancelled and focus is put back.
        Text29.Text = PmsUtl.Sk_MaskDateConversion(Text29.Text)
        If Not IsDate(Text29.Text) Then
            mBlank = DateFormatDll.Module1.IsMaskDateBlank(Text29)
            If Not mBlank Then
                eventArgs.Cancel = True : Text29.Focus()
            End If
        Else
            ' For a parsable date, a DateCheck result of 1 cancels the focus change. DateFormat
            ' still rewrites the text on the next line whether or not the change was cancelled.
            pValue = pms.DateCheck(Text29)
            If pValue = 1 Then eventArgs.Cancel = True
            Text29.Text = pms.DateFormat(Text29)
        End If
        pValue = 0 : mBlank = False
    End Sub

    ''' <summary>
    ''' Selecting the whole text on entry lets the user's first keystroke replace the old value. The
    ''' lime colour stays until the Leave handler resets it to white. The same pattern repeats for
    ''' most boxes below.
    ''' </summary>
    Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
        On Error Resume Next
        Text3.BackColor = System.Drawing.Color.Lime
        DirectCast(Text3, System.Windows.Forms.TextBoxBase).SelectAll()
    End Sub
    Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        On Error Resume Next
        ' Key handling is delegated to the shared DateFormatDll routines: Keyb on KeyDown and KeyF
        ' on KeyPress. Many boxes in this form use the same pair.
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
        On Error Resume Next
        Text3.BackColor = System.Drawing.Color.White
        ' Val reads only the leading numeric part of the text, so a blank or non-numeric MRP in
        ' Text9 counts as 0 and any positive rate raises the warning. For example, Text3 "120"
        ' with Text9 "100" shows the message. The message is only a warning: the value is kept and
        ' focus still moves on.
        If CDbl(Val(Text3.Text)) > CDbl(Val(Text9.Text)) Then
            MsgBox("MSR Rate Should Not Be Greater Than MRP", MsgBoxStyle.OkOnly)
        End If
    End Sub
    ''' <summary>
    ''' WinForms raises Leave before Validating, so the MRP check above sees the raw text, before
    ''' DecimalUpto24 rewrites it here. A blank or all-space box is allowed. Other non-numeric text
    ''' and negative values cancel the focus change.
    ''' </summary>
    Private Sub Text3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text3.Validating
        On Error Resume Next
        If IsNumeric(Text3.Text) = False Then
            If Text3.Text.Trim.Length > 0 Then eventArgs.Cancel = True
        ElseIf Val(Text3.Text) < 0 Then
            eventArgs.Cancel = True
        Else
            Text3.Text = pms.DecimalUpto24(Text3)
        End If
    End Sub
    Private Sub Text30_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text30.Enter
        On Error Resume Next
        Text30.BackColor = System.Drawing.Color.Lime
        DirectCast(Text30, System.Windows.Forms.TextBoxBase).SelectAll()

    End Sub
    Private Sub Text30_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text30.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text30_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text30.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Text30_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text30.Leave
        On Error Resume Next
        Text30.BackColor = System.Drawing.Color.White
        ' The trade rate gets the same Val-based warning against the MRP in Text9 as the MSR rate
        ' above. Focus is not held when the warning appears.
        If CDbl(Val(Text30.Text)) > CDbl(Val(Text9.Text)) Then
            MsgBox("Trade Rate Should Not Be Greater Than MRP", MsgBoxStyle.OkOnly)
        End If
    End Sub
    ''' <summary>
    ''' This box follows the same rules as Text3: blank is allowed, non-numeric text and negative
    ''' values keep focus, and anything else is rewritten by DecimalUpto24.
    ''' </summary>
    Private Sub Text30_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text30.Validating
        On Error Resume Next
        If IsNumeric(Text30.Text) = False Then
            If Text30.Text.Trim.Length > 0 Then eventArgs.Cancel = True
        ElseIf Val(Text30.Text) < 0 Then
            eventArgs.Cancel = True
        Else
            Text30.Text = pms.DecimalUpto24(Text30)
        End If
    End Sub
    Private Sub Text31_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text31.Enter
        On Error Resume Next
        Text31.BackColor = System.Drawing.Color.Lime
        DirectCast(Text31, System.Windows.Forms.TextBoxBase).SelectAll()

    End Sub
    Private Sub Text31_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text31.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        ' The lookup fires for F2 alone or with Ctrl or Alt, for Insert without Shift, or for
        ' Ctrl+D. Shift+F2 is excluded only when neither Ctrl nor Alt is also held. GetNMaster
        ' receives the key code, the event, this form and the active control.
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And Not eventArgs.Shift) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.Insert And Not eventArgs.Shift) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control) Then
            Sk_ModGlobalForDAO.GetNMaster(eventArgs.KeyCode, eventArgs, Me, Me.ActiveControl)
        End If
    End Sub
    Private Sub Text31_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text31.KeyPress
        On Error Resume Next
        ' Enter moves focus to Combo5.
        If Asc(eventArgs.KeyChar) = 13 Then
            Combo5.Focus()
        End If

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text31_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text31.Leave
        Text31.BackColor = System.Drawing.Color.White

    End Sub
    Private Sub Text32_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text32.Enter
        ' The whole text is selected by start and length instead of SelectAll. An empty box leaves
        ' the selection as it was.
        Dim de As Integer

        On Error Resume Next
        Text32.BackColor = System.Drawing.Color.Lime
        de = Len(Text32.Text)
        If de > 0 Then
            Text32.SelectionStart = 0 : Text32.SelectionLength = de
        End If
        de = 0
    End Sub
    Private Sub Text32_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text32.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text32_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text32.KeyPress
        On Error Resume Next
        ' The box accepts at most 11 digits in total, counting digits on both sides of the decimal
        ' point.
        RkProductDecimalKeyPress(Text32, eventArgs, 11)
    End Sub
    Private Sub Text32_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text32.Leave
        On Error Resume Next
        Text32.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text32_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text32.Validating
        On Error Resume Next
        ' The helper returns True for acceptable text. Inverting its result into Cancel keeps
        ' focus in the box whenever the text is rejected.
        eventArgs.Cancel = Not RkValidateProductDecimalText(Text32, 11)
    End Sub
    Private Sub Text33_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text33.Enter
        On Error Resume Next
        Text33.BackColor = System.Drawing.Color.Lime
        DirectCast(Text33, System.Windows.Forms.TextBoxBase).SelectAll()

    End Sub
    Private Sub Text33_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text33.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And Not eventArgs.Shift) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.Insert And Not eventArgs.Shift) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control) Then
            Sk_ModGlobalForDAO.GetNMaster(eventArgs.KeyCode, eventArgs, Me, Me.ActiveControl)
        End If

        ' When CheckLanguagePms returns 1, the language setting is reapplied to Text33 on every
        ' key press in the box.
        If JK_ModTest.CheckLanguagePms() = 1 Then
            JK_ModTest.asSetLanguageToObject(Text33)
        End If
        ' F11 toggles the font setting. When CheckLanguagePms returns 0, krishna.ttf is registered
        ' from the WArea folder, and the font settings are stored and applied only if
        ' AddFontResource returns a positive value. Otherwise the settings are cleared with empty
        ' strings and reapplied to the box.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F11 Then
            Dim FontName As String = System.String.Empty
            Dim FontFileName As String = System.String.Empty
            Dim RetVal As Integer = 0
            If JK_ModTest.CheckLanguagePms() = 0 Then
                RetVal = PmsUtl.AddFontResource(WArea & "\krishna.ttf")
                If RetVal > 0 Then
                    MsgBox("Font Installed Successfully")
                    FontName = "1:Krishna"
                    FontFileName = "Krishna.ttf"
                    JK_ModTest.asSetLanguageSetting(FontFileName, FontName)
                    JK_ModTest.asSetLanguageToObject(Text33)
                End If
            Else
                FontName = ""
                FontFileName = ""
                JK_ModTest.asSetLanguageSetting(FontFileName, FontName)
                JK_ModTest.asSetLanguageToObject(Text33)
            End If
            FontName = Nothing : FontFileName = Nothing : RetVal = 0
        End If

        ' The = comparison binds tighter than And, so this test means Ctrl held and the key is E.
        ' Frame10 is then shown with its top-left corner placed at Text33's top-left corner, and
        ' focus moves into Textprddetail.
        If eventArgs.Control And eventArgs.KeyCode = Keys.E Then
            Frame10.Visible = True
            Frame10.Top = Text33.Top
            Frame10.Left = Text33.Left
            Textprddetail.Focus()
        End If
    End Sub
    Private Sub Text33_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text33.KeyPress
        On Error Resume Next
        ' Enter moves focus to _txtsubgroup_2. Escape (27) goes to Text12 when Check1 is ticked.
        ' Otherwise it goes to Command1 if Text33 holds non-blank text, or to Command2 if it does
        ' not.
        If Asc(eventArgs.KeyChar) = 13 Then
            _txtsubgroup_2.Focus()
        ElseIf Asc(eventArgs.KeyChar) = 27 Then
            If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
                Text12.Focus()
            ElseIf Text33.Text.Trim.Length > 0 Then
                Command1.Focus()
            Else
                Command2.Focus()
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

    End Sub

    Private Sub Text33_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text33.Leave
        Text33.BackColor = System.Drawing.Color.White

    End Sub

    Private Sub Text34_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text34.Enter
        On Error Resume Next
        Text34.BackColor = System.Drawing.Color.Lime
        DirectCast(Text34, System.Windows.Forms.TextBoxBase).SelectAll()

    End Sub
    Private Sub Text34_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text34.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text34_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text34.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Text34_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text34.Leave
        Text34.BackColor = System.Drawing.Color.White

    End Sub

    Private Sub Text36_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text36.Enter
        On Error Resume Next
        Text36.BackColor = System.Drawing.Color.Lime
        DirectCast(Text36, System.Windows.Forms.TextBoxBase).SelectAll()

    End Sub
    Private Sub Text36_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text36.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text36_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text36.KeyPress
        On Error Resume Next
        ' Like Text32, this box caps entry at 11 digits through the shared filter.
        RkProductDecimalKeyPress(Text36, eventArgs, 11)
    End Sub
    Private Sub Text36_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text36.Leave
        On Error Resume Next
        Text36.BackColor = System.Drawing.Color.White

    End Sub
    Private Sub Text36_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text36.Validating
        On Error Resume Next
        ' Rejected text keeps focus here. Accepted text is rewritten with up to 11 decimal places.
        eventArgs.Cancel = Not RkValidateProductDecimalText(Text36, 11)
    End Sub
    Private Sub Text37_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text37.Enter
        On Error Resume Next
        Text37.BackColor = System.Drawing.Color.Lime
        DirectCast(Text37, System.Windows.Forms.TextBoxBase).SelectAll()

    End Sub
    ''' <summary>
    ''' Enter moves focus to Text41 when it is visible, and to Text42 when it is hidden.
    ''' </summary>
    Private Sub Text37_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text37.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            If Text41.Visible = True Then
                Text41.Focus()
            Else
                Text42.Focus()
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text37_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text37.Leave
        Text37.BackColor = System.Drawing.Color.White

    End Sub
    Private Sub Text37_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text37.Validating
        On Error Resume Next
        ' Blank is allowed and negatives keep focus. Val then normalises the number, so "007.50"
        ' becomes "7.5".
        If Not IsNumeric(Text37.Text) Then
            If Text37.Text.Trim.Length > 0 Then eventArgs.Cancel = True
        ElseIf Val(Text37.Text) < 0 Then
            eventArgs.Cancel = True
        Else
            Text37.Text = Val(Text37.Text).ToString
        End If
    End Sub

    Private Sub text38_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text38.Enter
        On Error Resume Next

        ' The box does not change colour on entry. The HSN helper runs every time the box gains
        ' focus, not only when the text changes.
        Text38.SelectAll()
        dmAddHsnFromProductMasterToHsnMaster()

    End Sub
    Private Sub Text38_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text38.KeyDown
        On Error Resume Next
        ' The Up arrow jumps back to Combo21 without a lookup. The other lookup keys match
        ' Text31's set, except that Text38 is passed explicitly rather than the active control.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Combo21.Focus()
        Else
            If (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And Not eventArgs.Shift) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.Insert And Not eventArgs.Shift) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control) Then
                Sk_ModGlobalForDAO.GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text38)
            End If
        End If
    End Sub
    Private Sub text38_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text38.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            ' Enter moves focus to txtproducttype.
            txtproducttype.Focus()
        End If

    End Sub

    Private Sub Text39_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text39.Enter
        On Error Resume Next
        ' Unlike its neighbours, this box only changes colour on entry and does not select its
        ' text.
        Text39.BackColor = System.Drawing.Color.Lime


    End Sub
    Private Sub Text39_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text39.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text39_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text39.Leave
        On Error Resume Next
        Text39.BackColor = System.Drawing.Color.White


    End Sub

    Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        On Error Resume Next
        Text4.BackColor = System.Drawing.Color.Lime
        DirectCast(Text4, System.Windows.Forms.TextBoxBase).SelectAll()

    End Sub
    Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)

    End Sub
    Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
        On Error Resume Next
        Text4.BackColor = System.Drawing.Color.White
        ' The purchase rate gets the same non-blocking MRP warning as the MSR and trade rates.
        If CDbl(Val(Text4.Text)) > CDbl(Val(Text9.Text)) Then
            MsgBox("Purchase Rate Should Not Be Greater Than MRP", MsgBoxStyle.OkOnly)
        End If
    End Sub
    Private Sub Text4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text4.Validating
        On Error Resume Next
        ' Same numeric rules as Text3: blank allowed, non-numeric or negative text keeps focus,
        ' and anything else is rewritten by DecimalUpto24.
        If IsNumeric(Text4.Text) = False Then
            If Text4.Text.Trim.Length > 0 Then eventArgs.Cancel = True
        ElseIf Val(Text4.Text) < 0 Then
            eventArgs.Cancel = True
        Else
            Text4.Text = pms.DecimalUpto24(Text4)
        End If
    End Sub

    Private Sub Text40_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text40.Enter
        On Error Resume Next
        Text40.BackColor = System.Drawing.Color.Lime
        DirectCast(Text40, System.Windows.Forms.TextBoxBase).SelectAll()

    End Sub
    Private Sub Text40_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text40.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text40_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text40.KeyPress
        On Error Resume Next
        ' Text40 shares the 11-digit keystroke filter with Text32 and Text36.
        RkProductDecimalKeyPress(Text40, eventArgs, 11)
    End Sub
    Private Sub Text40_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text40.Leave
        On Error Resume Next
        Text40.BackColor = System.Drawing.Color.White

    End Sub
    Private Sub Text40_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text40.Validating
        On Error Resume Next
        eventArgs.Cancel = Not RkValidateProductDecimalText(Text40, 11)

    End Sub
    ''' <summary>
    ''' The filter checks keys in order. Enter goes to KeyF, and other control characters such as
    ''' Backspace pass untouched. A second "." is blocked unless the current selection contains the
    ''' existing dot, which the new one will replace. Any non-digit is blocked, so a minus sign
    ''' cannot be typed. A digit is blocked when the previewed text would hold more than maxDigits
    ''' digits. For example, "1234567890.5" plus "6" at the end makes 12 digits and is blocked.
    ''' </summary>
    Private Sub RkProductDecimalKeyPress(ByVal txt As System.Windows.Forms.TextBox, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs, ByVal maxDigits As Integer)
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            DateFormatDll.Module1.KeyF(eventArgs)
        ElseIf Char.IsControl(eventArgs.KeyChar) Then
            Return
        ElseIf eventArgs.KeyChar = "."c Then
            If txt.Text.IndexOf("."c) >= 0 AndAlso txt.SelectedText.IndexOf("."c) < 0 Then eventArgs.Handled = True
        ElseIf Not Char.IsDigit(eventArgs.KeyChar) Then
            eventArgs.Handled = True
        ElseIf RkProductDigitCount(RkProductPreviewText(txt, eventArgs.KeyChar)) > maxDigits Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Pasted text never passes through KeyPress, so the same limits are checked again here. The
    ''' trimmed text is allowed when blank, and rejected when it is a lone ".", has more than
    ''' maxDigits digits, fails Decimal.TryParse or is negative. For example, " 12.5000 " has 6
    ''' digits, parses to 12.5000 and is rewritten as "12.5".
    ''' </summary>
    Private Function RkValidateProductDecimalText(ByVal txt As System.Windows.Forms.TextBox, ByVal maxDigits As Integer) As Boolean
        On Error Resume Next
        Dim lStr As String = txt.Text.Trim
        Dim lValue As Decimal
        If lStr = "" Then
            Return True
        ElseIf lStr = "." Then
            Return False
        End If
        If RkProductDigitCount(lStr) > maxDigits Then Return False
        If Not Decimal.TryParse(lStr, lValue) Then Return False
        If lValue < 0 Then Return False
        txt.Text = RkFormatProductDecimalText(lValue)
        Return True
    End Function
    ''' <summary>
    ''' The preview removes the current selection and inserts the key at the caret, giving the text
    ''' as it would look after the keystroke. For example, "123" with "2" selected and key "9" gives
    ''' "193".
    ''' </summary>
    Private Function RkProductPreviewText(ByVal txt As System.Windows.Forms.TextBox, ByVal keyChar As Char) As String
        On Error Resume Next
        Return txt.Text.Remove(txt.SelectionStart, txt.SelectionLength).Insert(txt.SelectionStart, keyChar.ToString)
    End Function
    ''' <summary>
    ''' Only digit characters are counted. The point, signs and separators do not count toward the
    ''' limit.
    ''' </summary>
    Private Function RkProductDigitCount(ByVal value As String) As Integer
        On Error Resume Next
        Dim lCount As Integer
        For Each lDigit As Char In value
            If Char.IsDigit(lDigit) Then lCount += 1
        Next
        Return lCount
    End Function
    ''' <summary>
    ''' The format has eleven optional decimal places, so trailing zeros and a bare point are
    ''' dropped. For example, 5.0 becomes "5" and 0.250 becomes "0.25". Under the 11-digit cap,
    ''' ".12345678901" still fits exactly with all eleven places.
    ''' </summary>
    Private Function RkFormatProductDecimalText(ByVal value As Decimal) As String
        On Error Resume Next
        Return value.ToString("0.###########") '"11 Digits after Decimal /."
    End Function
    Private Sub Text41_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text41.Enter
        On Error Resume Next
        Text41.BackColor = System.Drawing.Color.Lime
        DirectCast(Text41, System.Windows.Forms.TextBoxBase).SelectAll()
    End Sub
    Private Sub Text41_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text41.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text41_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text41.KeyPress
        On Error Resume Next
        ' Enter goes to Check1 while it is unticked, and to Text12 once it is ticked. Other keys
        ' are not filtered in this box.
        If Asc(eventArgs.KeyChar) = 13 Then
            If Check1.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                Check1.Focus()
            Else
                Text12.Focus()
            End If
        End If
    End Sub
    Private Sub Text41_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text41.Leave
        Text41.BackColor = System.Drawing.Color.White


    End Sub
    Private Sub Text41_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text41.Validating
        On Error Resume Next
        ' Negative values are accepted here. The format keeps between two and six decimals: 3
        ' becomes "3.00" and 1.2345678 becomes "1.234568".
        If Not IsNumeric(Text41.Text) Then
            If Text41.Text.Trim.Length > 0 Then eventArgs.Cancel = True
        Else
            Text41.Text = Format(Val(Text41.Text), "########0.00####")
        End If
    End Sub
    Private Sub Text42_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text42.Enter
        On Error Resume Next
        Text42.BackColor = System.Drawing.Color.Lime
        DirectCast(Text42, System.Windows.Forms.TextBoxBase).SelectAll()
    End Sub
    Private Sub Text42_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text42.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text42_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text42.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Text42_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text42.Leave
        Text42.BackColor = System.Drawing.Color.White

    End Sub
    Private Sub Text42_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text42.Validating
        On Error Resume Next
        If Not IsNumeric(Text42.Text) Then
            If Text42.Text.Trim.Length > 0 Then eventArgs.Cancel = True
        Else
            ' This format keeps between two and four decimals: 2.5 becomes "2.50" and 1.23456
            ' becomes "1.2346".
            Text42.Text = Format(Val(Text42.Text), "########0.00##")
        End If
    End Sub
    Private Sub Text43_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text43.Enter
        On Error Resume Next
        Text43.BackColor = System.Drawing.Color.Lime
        DirectCast(Text43, System.Windows.Forms.TextBoxBase).SelectAll()
    End Sub
    Private Sub Text43_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text43.KeyDown
        On Error Resume Next
        Dim mplus As String = System.String.Empty
        Dim mplus1 As String = System.String.Empty
        Dim val_Renamed As Integer
        DateFormatDll.Module1.Keyb(eventArgs)
        ' And binds tighter than Or, so the test is Space, or Ctrl held with E. When the active
        ' control's text contains "+", Text43 is replaced by MultiDisc's result of the trimmed
        ' text, formatted with one to four decimals.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Space Or eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.E Then
            val_Renamed = InStr(Me.ActiveControl.Text, "+")
            If val_Renamed > 0 Then
                mplus1 = Text43.Text.Trim()
                mplus = mplus1
                Text43.Text = Format(MultiDisc(mplus1), "#######0.0###")
            End If
        End If

        mplus = Nothing : mplus1 = Nothing : val_Renamed = 0
    End Sub
    Private Sub Text43_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text43.KeyPress
        On Error Resume Next

        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Text43_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text43.Leave
        On Error Resume Next
        Text43.BackColor = System.Drawing.Color.White


    End Sub
    Private Sub Text43_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text43.Validating
        On Error Resume Next
        ' Text such as "10+5" that was never converted by Space or Ctrl+E fails IsNumeric and
        ' keeps focus. Numbers outside -100 to 100 inclusive are rejected, and accepted ones keep
        ' two or three decimals, so 12.5 becomes "12.50".
        If Not IsNumeric(Text43.Text) Then
            If Text43.Text.Trim.Length > 0 Then eventArgs.Cancel = True
        ElseIf Val(Text43.Text) > 100 Then
            eventArgs.Cancel = True
        ElseIf Val(Text43.Text) < -100 Then
            eventArgs.Cancel = True
        Else
            Text43.Text = Format(Val(Text43.Text), "########0.00#")
        End If
    End Sub
    Private Sub Text44_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text44.Enter
        On Error Resume Next
        Text44.BackColor = System.Drawing.Color.Lime
        DirectCast(Text44, System.Windows.Forms.TextBoxBase).SelectAll()
    End Sub
    Private Sub Text44_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text44.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text44_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text44.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub Text44_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text44.Leave
        On Error Resume Next
        Text44.BackColor = System.Drawing.Color.White
        ' SchemeCheck runs on every Leave, after the colour reset, whatever the box contains.
        pms.SchemeCheck(Text44)
    End Sub

    Private Sub Text45_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text45.Enter
        On Error Resume Next
        ' Only the entry highlight and full selection are set for this box.
        Text45.BackColor = System.Drawing.Color.Lime
        DirectCast(Text45, System.Windows.Forms.TextBoxBase).SelectAll()
    End Sub


#End Region

End Class
