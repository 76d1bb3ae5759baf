' Handles keyboard and focus events for the text boxes of a party entry form: state selection, a
' group of upper-cased fields, and bank and identity fields. Fields turn Lime while focused and
' reset their colour on Leave. Most fields upper-case typed letters a to z and turn Enter into a
' Tab. Text6 is the only field tied to the database: it opens a StateMaster pick list and
' validates the name, passing txtstateno along. Its Leave handler then compares txtstateno with
' the first two characters of Text14. Each handler starts with On Error Resume Next, so a failing
' statement is skipped and the handler carries on.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms

Partial Friend Class Form16
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Double-click always opens the state pick list, even when Text6 already holds an accepted
    ''' name, and then runs SK_Strvalidate again.
    ''' </summary>
    Private Sub Text6_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.DoubleClick
        On Error Resume Next
        Dim SqlStr As String = String.Empty
        SqlStr = "select Distinct Statename from  StateMaster order by statename"
        Sk_ModSelection.Sk_Selectionwindow(Text6, SqlStr, "LIST OF STATE", pms.G_Con, Text7, 0)
        ' Validation runs after the selection window returns, so it checks whatever name the
        ' window left in Text6.
        Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text6, txtstateno, "StateCode", "statename", "StateMaster", pms.G_Con, "")
        SqlStr = Nothing
    End Sub

    Private Sub Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Enter
        On Error Resume Next
        Dim SqlStr As String = String.Empty
        Text6.SelectAll()
        ' Lime marks the focused field; Text6_Leave sets a different colour when focus moves on.
        Text6.BackColor = System.Drawing.Color.Lime
        ' ShowPartyState gates the automatic pick list. The first Enter sets it True before any
        ' lookup runs, so later entries skip the popup while it stays True, even if the lookup
        ' below fails.
        If ShowPartyState = False Then
            ShowPartyState = True

            ' Or does not short-circuit in VB, so SK_Strvalidate runs even when Text6 is blank.
            ' The list opens when the field is blank or the lookup returns False.
            If Text6.Text.Trim = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text6, txtstateno, "StateCode", "StateName", "StateMaster", pms.G_Con, "") = False Then
                SqlStr = "select Distinct Statename from  StateMaster order by statename"
                Sk_ModSelection.Sk_Selectionwindow(Text6, SqlStr, "LIST OF STATE", pms.G_Con, Text7, 0)
                Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text6, txtstateno, "StateCode", "statename", "StateMaster", pms.G_Con, "")
            End If
        End If
        SqlStr = Nothing
    End Sub
    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next
        ' Keys.Next is Page Down and Keys.Prior is Page Up. They jump to TxtType and TxtMsrInfo
        ' only when Shift is not held.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And Not eventArgs.Shift Then TxtType.Focus()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior And Not eventArgs.Shift Then TxtMsrInfo.Focus()
        ' Up arrow sends Shift+Tab, moving focus to the previous control in tab order.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then SendKeys.Send("+{Tab}")
        ' The plain F2 test already covers the Shift, Control and Alt variants. So this fires for
        ' F2 with any modifier, for Insert and for Ctrl+D, handing the key to GetNMaster with this
        ' form and Text6.
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift) Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt) Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Or (eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control) Then Sk_ModGlobalForDAO.GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text6)
        ' Shift+F2 reaches both the GetNMaster call above and this call, in that order.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then Sk_ModGlobalForDAO.SK_GetNarration_PMS("party", "state", Text6, Len(Text6.SelectedText), 0)
    End Sub
    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer
        Dim SqlStr As String = String.Empty

        ' ASCII codes 97 to 122 are a to z, and subtracting 32 gives the capital, so b (98)
        ' becomes B (66). Digits, punctuation and accented letters pass through unchanged.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            KeyAscii = Asc(eventArgs.KeyChar) - 32
            eventArgs.KeyChar = Chr(KeyAscii)
        End If

        ' Enter (13) reopens the pick list when the name is blank or not accepted. Otherwise it
        ' hands the event to KeyF.
        If Asc(eventArgs.KeyChar) = 13 Then
            If Text6.Text.Trim = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text6, txtstateno, "StateCode", "StateName", "StateMaster", pms.G_Con, "") = False Then
                SqlStr = "select Distinct Statename from  StateMaster order by statename"
                Sk_ModSelection.Sk_Selectionwindow(Text6, SqlStr, "LIST OF STATE", pms.G_Con, Text7, 0)
                Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text6, txtstateno, "StateCode", "statename", "StateMaster", pms.G_Con, "")
            Else
                ' KeyF is reached only for a non-blank name that SK_Strvalidate accepted.
                DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If
        SqlStr = Nothing
    End Sub
    Private Sub Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Leave
        On Error Resume Next
        ' Text6 leaves with an OLE colour value rather than the White used by the other fields.
        ' FromOle reads the value in blue-green-red byte order.
        Text6.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
        Dim Description As Object
        Dim MsgString As String = String.Empty
        Dim ReferenceNo As String = String.Empty
        Dim StateCodeFromGstin As String = String.Empty
        ' The state code check is skipped only when Command1's caption is exactly "&Modify"; any
        ' other caption, including an empty one, runs it.
        If Command1.Text <> "&Modify" Then
            ReferenceNo = Trim(Text14.Text)
            ' Left returns at most two characters, so a one-character Text14 gives a one-character
            ' prefix and an empty one gives an empty prefix.
            StateCodeFromGstin = Microsoft.VisualBasic.Left(ReferenceNo, 2)
            ' These tests use the untrimmed text, so a Text14 of only spaces passes here. It then
            ' yields an empty prefix, which counts as a mismatch below.
            If Text14.Text <> "" And txtstateno.Text <> "" Then
                ' The check applies only to these two exact party types. Any other TxtPartyType
                ' value, including different spacing inside the text, skips it.
                If TxtPartyType.Text.Trim = "REGULAR(REGISTERED)" Or TxtPartyType.Text.Trim = "COMPOSITION(REGISTERED)" Then
                    ' The comparison is plain text. With Text14 " 09ABC" the trimmed prefix is
                    ' "09", so txtstateno "09" matches while "9" is reported as a mismatch.
                    If Trim(txtstateno.Text) <> StateCodeFromGstin Then
                        MsgString = "As You Entered," & Chr(13) & "GSTIN No: " & Text14.Text & ", State Name: " & Description & ", State Code:" & StateCodeFromGstin & ", " & Chr(13) & "Party State Name: " & Text6.Text & ", State Code: " & txtstateno.Text & " " & Chr(13) & "Are Mismatching." & Chr(13) & Chr(13) & "Do You Want To Continue?"
                        ' DefaultButton2 makes No the default, so pressing Enter on the dialog
                        ' sends focus back to Text14. Yes lets focus move on as the user intended.
                        If MsgBox(MsgString, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "GSTIN") = MsgBoxResult.No Then
                            Text14.Focus()
                        Else
                        End If
                    End If
                End If
            End If
        End If
        MsgString = Nothing
        ReferenceNo = Nothing
        StateCodeFromGstin = Nothing
    End Sub
    ''' <summary>
    ''' Setting Cancel keeps focus in Text6 until SK_Strvalidate returns anything other than False,
    ''' so the user cannot tab away from an unmatched state.
    ''' </summary>
    Private Sub Text6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text6.Validating
        On Error Resume Next
        If Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text6, txtstateno, "StateCode", "statename", "StateMaster", pms.G_Con, "") = False Then
            eventArgs.Cancel = True
        End If
    End Sub
    Private Sub Text7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Enter
        On Error Resume Next
        Text7.BackColor = System.Drawing.Color.Lime
        Text7.SelectAll()
    End Sub
    Private Sub Text7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text7.KeyDown
        On Error Resume Next
        ' Text7 shares Text6's Page Down, Page Up, Up arrow and F2/Insert/Ctrl+D handling, but
        ' passes Text7 to the lookups.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And Not eventArgs.Shift Then TxtType.Focus()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior And Not eventArgs.Shift Then TxtMsrInfo.Focus()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then SendKeys.Send("+{Tab}")
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift) Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt) Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Or (eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control) Then Sk_ModGlobalForDAO.GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text7)
        ' Shift+F2 here asks for the "pincode" narration, while the same key on Text6 asks for
        ' "state".
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then Sk_ModGlobalForDAO.SK_GetNarration_PMS("party", "pincode", Text7, Len(Text7.SelectedText), 0)
    End Sub
    Private Sub Text7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress
        On Error Resume Next
        ' ToUpper on a single letter a to z gives the same result as the subtract-32 conversion in
        ' Text6_KeyPress.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        ' Enter queues a Tab but is not suppressed, so the keystroke itself still reaches the text
        ' box.
        If Asc(eventArgs.KeyChar) = 13 Then SendKeys.Send("{tab}")
    End Sub
    Private Sub Text7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Leave
        On Error Resume Next
        Text7.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Enter
        On Error Resume Next
        Text8.BackColor = System.Drawing.Color.Lime
        Text8.SelectAll()
    End Sub
    Private Sub Text8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text8.KeyDown
        On Error Resume Next
        ' Unlike the other fields, Page Down here jumps to TxtType only while Shift is held.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And eventArgs.Shift Then TxtType.Focus()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior And Not eventArgs.Shift Then TxtMsrInfo.Focus()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then SendKeys.Send("+{Tab}")
    End Sub
    Private Sub Text8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
        On Error Resume Next
        ' Enter queues a Tab first. The upper-casing then runs, and KeyValidateRk receives the
        ' possibly changed character, since all three steps read the same event.
        If Asc(eventArgs.KeyChar) = 13 Then SendKeys.Send("{tab}")
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        KeyValidateRk(eventArgs)
    End Sub
    Private Sub Text8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Leave
        On Error Resume Next
        Text8.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Enter
        On Error Resume Next
        Text9.BackColor = System.Drawing.Color.Lime
        Text9.SelectAll()
    End Sub
    Private Sub Text9_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And Not eventArgs.Shift Then TxtType.Focus()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior And Not eventArgs.Shift Then TxtMsrInfo.Focus()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then SendKeys.Send("+{Tab}")
    End Sub
    Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
        On Error Resume Next
        ' Upper-casing runs before the Enter test here, but because the two tests do not overlap,
        ' the order does not change the result.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        If Asc(eventArgs.KeyChar) = 13 Then SendKeys.Send("{tab}")
        ' KeyValidateRk sees the capital letter, as in Text8_KeyPress.
        KeyValidateRk(eventArgs)
    End Sub
    Private Sub Text9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Leave
        On Error Resume Next
        Text9.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Txtaadharno_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtaadharno.Enter
        On Error Resume Next
        Txtaadharno.BackColor = System.Drawing.Color.Lime
        Txtaadharno.SelectAll()
    End Sub
    Private Sub Txtaadharno_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Txtaadharno.KeyDown
        On Error Resume Next
        ' Only the Up arrow is handled for this field. The Page Up and Page Down jumps of the
        ' state and address fields do not apply.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then SendKeys.Send("+{Tab}")
    End Sub
    Private Sub Txtaadharno_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txtaadharno.KeyPress
        On Error Resume Next
        ' Letters typed here are upper-cased too, so any mixed-case entry is stored in capitals.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        If Asc(eventArgs.KeyChar) = 13 Then SendKeys.Send("{tab}")
    End Sub
    Private Sub Txtaadharno_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtaadharno.Leave
        On Error Resume Next
        Txtaadharno.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub TxtAcNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAcNo.Enter
        On Error Resume Next
        TxtAcNo.BackColor = System.Drawing.Color.Lime
        TxtAcNo.SelectAll()
    End Sub
    Private Sub TxtAcNo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtAcNo.KeyDown
        On Error Resume Next
        ' TxtAcNo handles only Up arrow navigation; Enter and upper-casing are done in its
        ' KeyPress handler.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then SendKeys.Send("+{Tab}")
    End Sub
    Private Sub TxtAcNo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtAcNo.KeyPress
        On Error Resume Next
        ' Letters in the account number are upper-cased like the other fields.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        If Asc(eventArgs.KeyChar) = 13 Then SendKeys.Send("{tab}")
    End Sub
    Private Sub TxtAcNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAcNo.Leave
        On Error Resume Next
        TxtAcNo.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub TxtBranchCode_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtBranchCode.Enter
        On Error Resume Next
        TxtBranchCode.BackColor = System.Drawing.Color.Lime
        TxtBranchCode.SelectAll()
    End Sub
    Private Sub TxtBranchCode_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtBranchCode.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then SendKeys.Send("+{Tab}")
    End Sub
    Private Sub TxtBranchCode_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtBranchCode.KeyPress
        On Error Resume Next
        ' Branch code input follows the same rules: a to z become capitals and Enter moves to the
        ' next control.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        If Asc(eventArgs.KeyChar) = 13 Then SendKeys.Send("{tab}")
    End Sub
    Private Sub TxtBranchCode_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtBranchCode.Leave
        On Error Resume Next
        TxtBranchCode.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub TxtBranchName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtBranchName.Enter
        On Error Resume Next
        TxtBranchName.BackColor = System.Drawing.Color.Lime
        TxtBranchName.SelectAll()
    End Sub
    Private Sub TxtBranchName_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtBranchName.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then SendKeys.Send("+{Tab}")
    End Sub
    Private Sub TxtBranchName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtBranchName.KeyPress
        On Error Resume Next
        ' Branch name input is upper-cased in full, so lower-case text cannot be typed into this
        ' field.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        If Asc(eventArgs.KeyChar) = 13 Then SendKeys.Send("{tab}")
    End Sub
    Private Sub TxtBranchName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtBranchName.Leave
        On Error Resume Next
        TxtBranchName.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub TxtEditable_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtEditable.Enter
        On Error Resume Next
        ' TxtEditable only selects its text on entry. No handler here changes its background
        ' colour.
        TxtEditable.SelectAll()
    End Sub
End Class
