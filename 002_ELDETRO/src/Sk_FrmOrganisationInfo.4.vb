' Handles the keyboard, focus and validation events for an organisation details form whose fields
' are spread over a tab control. The company number in Text1 is checked with
' Sk_MultiIntNoCreatable and passed to SK_SavemultiIntSno against the "master" table through P_Con
' on Escape, on validation and on text change, and the details are reloaded through
' Sk_GetOrganisationInfo. Check2 acts as a one-shot flag that is cleared after each such reload.
' The two masked date boxes accept only a real date or a blank mask, and a valid incorporation
' date fills an empty renewal date. Most text boxes share one pattern: select all and turn lime on
' entry, send KeyDown to Keyb and KeyPress to KeyF, and Escape in some fields steps focus
' backward.
Option Strict Off
Option Explicit On

Imports DateFormatDll
Partial Friend Class Sk_FrmOrganisationInfo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses in this file can attach to their events; Text24
    ''' is only ever passed as the partner of Text1 in the SK_CheckMultiIntSno calls.
    ''' </summary>
    Public WithEvents Text24 As System.Windows.Forms.TextBox
    Public WithEvents Text19 As System.Windows.Forms.TextBox
    Public WithEvents Text23 As System.Windows.Forms.TextBox
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents Text11 As System.Windows.Forms.TextBox
    Public WithEvents Text20 As System.Windows.Forms.TextBox
    Public WithEvents MaskEdBox2 As System.Windows.Forms.MaskedTextBox
    Public WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text21 As System.Windows.Forms.TextBox
    Public WithEvents Text18 As System.Windows.Forms.TextBox
    Public WithEvents Text17 As System.Windows.Forms.TextBox
    Public WithEvents Text16 As System.Windows.Forms.TextBox
    Public WithEvents Text15 As System.Windows.Forms.TextBox
    Public WithEvents Text25 As System.Windows.Forms.TextBox
    Public WithEvents List1 As System.Windows.Forms.CheckedListBox
    Public WithEvents txtaperson As System.Windows.Forms.TextBox
    Public WithEvents Text26 As System.Windows.Forms.TextBox
    Public WithEvents txtBankName As System.Windows.Forms.TextBox
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Check2 As System.Windows.Forms.CheckBox

    '--------- ORG NAME ---------
    Private Sub Sk_FrmOrganisationInfo_FormClosed(ByVal eventSender As Object, ByVal eventArgs As FormClosedEventArgs) Handles Me.FormClosed
        ' Runs the same number check as Text1_TextChanged, then passes Text1's text and True to
        ' SK_ShowAllCompany, so whatever number is in Text1 at closing is the one used; this
        ' handler has no On Error statement, so an exception here is not suppressed.
        Call SK_CheckMultiIntSno(Text1, Text24, "companyno", "name", "master", P_Con, "")
        Call SK_ShowAllCompany(Text1.Text, True)
    End Sub
    '---- AREA OF ORGANISATION ----
    Private Sub List1_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles List1.Enter
        On Error Resume Next
        ' Entering a list that has items highlights row 0 so the arrow keys start from the top;
        ' with an empty list the selection is left alone.
        If List1.Items.Count > 0 Then List1.SelectedIndex = 0
    End Sub
    Private Sub List1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles List1.Leave
        On Error Resume Next
        ' Clearing the selection on leaving, where -1 means no selection, makes the next Enter
        ' start again at row 0.
        List1.SelectedIndex = -1
    End Sub
    Private Sub List1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles List1.KeyDown
        ' In a single-line If the Else pairs with the nearest If, so Escape with a non-blank Text2
        ' switches to the second tab (index 1) and focuses txtaperson, while Escape with Text2
        ' blank focuses Command3; this ends the backward path Text20, Text15, List1. There is no
        ' On Error here, so a failing Focus call would raise.
        If e.KeyCode = Keys.Escape Then If Text2.Text.Trim <> "" Then Me.SSTab1.SelectedIndex = 1 : Me.txtaperson.Focus() Else Command3.Focus()
        ' Enter only switches to the second tab without choosing a control; List1_KeyPress does
        ' the same for the Enter character, and setting the same index twice has no further
        ' effect.
        If e.KeyCode = Keys.Enter Then Me.SSTab1.SelectedIndex = 1
    End Sub
    Private Sub List1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles List1.KeyPress
        On Error Resume Next
        ' Character 13 is the carriage return sent by Enter; every other character falls through
        ' to the list's default handling.
        If Asc(e.KeyChar) = 13 Then ' Comment or uncomment this line to allow other chars
            Me.SSTab1.SelectedIndex = 1
            Exit Sub ' Comment or uncomment this line to allow other chars
        End If
    End Sub

    '--------- DATE OF INCOURPORATION -------------
    Private Sub MaskEdBox1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox1.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub MaskEdBox1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox1.KeyPress
        On Error Resume Next
        ' On Enter the box is handed to Sk_Fulldate before KeyF runs, so anything Sk_Fulldate
        ' writes into the mask is already in place when KeyF handles the key.
        If Asc(eventArgs.KeyChar) = 13 Then Sk_Fulldate(MaskEdBox1)
        Call KeyF(eventArgs)

    End Sub
    Private Sub MaskEdBox1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox1.Validating
        On Error Resume Next
        ' A value that is not a date is refused, with Cancel keeping focus in the box, unless
        ' IsMaskDateBlank reports the mask empty; a blank date is therefore accepted but a partial
        ' one is not. Under On Error Resume Next an exception in these calls leaves Cancel false
        ' and lets focus move on.
        If IsDate(MaskEdBox1.Text) = False Then
            If IsMaskDateBlank(MaskEdBox1) = False Then eventArgs.Cancel = True
        Else
            ' The text is reformatted first so that Sk_NexFyearDate receives the normalised date.
            MaskEdBox1.Text = DateFormat(MaskEdBox1)
            ' The renewal date is derived only when MaskEdBox2 does not already hold a valid date,
            ' so a renewal date already entered is kept when the incorporation date is changed
            ' later.
            If IsDate(MaskEdBox2.Text) = False Then
                MaskEdBox2.Text = Sk_NexFyearDate(MaskEdBox1.Text)

            End If
        End If
    End Sub
    '------------ FINANCIAL YEAR RENEWAL DATE ---------------
    Private Sub MaskEdBox2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox2.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub MaskEdBox2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox2.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then Sk_Fulldate(MaskEdBox2)
        Call KeyF(eventArgs)
    End Sub
    Private Sub MaskEdBox2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox2.Validating
        On Error Resume Next
        ' Same rule as the incorporation date: a blank mask passes, any other non-date keeps focus
        ' here; this box derives nothing from its value.
        If IsDate(MaskEdBox2.Text) = False Then
            If IsMaskDateBlank(MaskEdBox2) = False Then eventArgs.Cancel = True
        Else
            MaskEdBox2.Text = DateFormat(MaskEdBox2)
        End If
    End Sub

    '--------- COMPANY NO ------------
    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        On Error Resume Next
        Dim tempstr As String = String.Empty
        Dim tempstr1 As String = String.Empty
        ' Is and = share precedence and are evaluated left to right, so this reads (P_Con Is
        ' Nothing) = False; the number check and save run only when a connection object exists.
        If P_Con Is Nothing = False Then
            If P_Con Is Nothing Then
                P_Con = New ADODB.Connection
                tempstr1 = WArea & "\" & MasterFile & ".accdb"
                tempstr = Sk_GetConStr(tempstr1)
                P_Con.Open(tempstr)
            End If

            ' The check runs before the save on each change, with the same table and column
            ' arguments as the Escape and Validating paths.
            Call SK_CheckMultiIntSno(Text1, Text24, "companyno", "name", "master", P_Con, "")
            SK_SavemultiIntSno(Text1, "companyno", "master", P_Con, "")
        End If
        ' This call sits outside the connection test, so the details are reloaded on every change
        ' of Text1 even without a connection, with any error skipped by On Error Resume Next.
        Call Sk_GetOrganisationInfo()

    End Sub
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        ' Selecting all on entry lets the first keystroke replace the whole number.
        Text1.SelectAll()
    End Sub
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        Dim strcomp As String = String.Empty


        ' The machine name is passed to Sk_MultiIntNoCreatable and shown in the refusal message,
        ' so the message names this computer.
        strcomp = My.Computer.Name.ToString

        ' Escape path: when the number cannot be created, show the message and keep focus in
        ' Text1; otherwise save it, and only if the save succeeds and Check2 is checked, reload
        ' the details and clear Check2, giving one reload per check of Check2.
        If eventArgs.KeyCode = Keys.Escape Then
            If Sk_MultiIntNoCreatable(Text1, "companyno", "name", "master", P_Con, strcomp, "", "") = False Then
                MsgBox("Please Try Other No !!!" & vbCr & "No Reserved By " & strcomp & " ???", MsgBoxStyle.Information) : Text1.Focus()
            Else
                If SK_SavemultiIntSno(Text1, "companyno", "master", P_Con, "") Then
                    If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then

                        Call Sk_GetOrganisationInfo()

                        Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If
                End If
            End If
        End If

        ' Keyb runs after the Escape handling for every key, Escape included, so anything it does
        ' to focus follows the Focus call in the refusal branch.
        Call Keyb(eventArgs)
        strcomp = Nothing
    End Sub
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        ' Order matters: KeyF sees the character as typed, KeyValidate may then replace it, and
        ' SK_SerialNoValidate receives the replaced code together with Check2.
        eventArgs.KeyChar = Chr(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
        Call SK_SerialNoValidate(Asc(eventArgs.KeyChar), Check2)
    End Sub
    Private Sub Text1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
        On Error Resume Next
        ' Every released key is sent with the same table and column names as the other number
        ' calls; the Date.MinValue, empty string and 0 arguments are fixed for this form.
        Call SK_PrevMultiIntSno(eventArgs.KeyCode, Text1, "companyno", "name", "master", P_Con, Date.MinValue, "", 0)
    End Sub
    Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
        On Error Resume Next
        Dim strcomp As String = String.Empty


        strcomp = My.Computer.Name.ToString

        ' Mirrors the Escape path but uses Cancel instead of Focus: a refused number or a failed
        ' save keeps focus in Text1, so leaving the box needs a number that passes both steps.
        If Sk_MultiIntNoCreatable(Text1, "companyno", "name", "master", P_Con, strcomp, "", "") = False Then
            MsgBox("Please Try Other No !!!" & vbCr & "No Reserved By " & strcomp & " ???", MsgBoxStyle.Information)
            eventArgs.Cancel = True
        Else
            If SK_SavemultiIntSno(Text1, "companyno", "master", P_Con, "") = False Then
                eventArgs.Cancel = True
            Else
                ' As on Escape, a checked Check2 triggers exactly one reload and is then cleared.
                If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then

                    Call Sk_GetOrganisationInfo()

                    Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
                End If
            End If


        End If
        strcomp = Nothing
    End Sub

    '--------------------------------------------- ORGANISATION LIST -------------------------------------------
    '-------------- ORGANISATION  ----------
    Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
        On Error Resume Next
        ' Each text box selects its content and turns lime on entry, marking the field being
        ' edited.
        Text10.SelectAll()
        Text10.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)

    End Sub
    Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
        On Error Resume Next
        ' Codes 97 to 122 are ASCII a to z; with Option Strict Off the one-character string from
        ' ToUpper converts back to Char, so typing "a" (97) stores "A" (65). Any other character
        ' passes through unchanged before KeyF runs.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar)).ToString.ToUpper
        Call KeyF(eventArgs)

    End Sub
    '----- FOOTER ----
    Private Sub Text11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
        On Error Resume Next
        Text11.SelectAll()
        Text11.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text11_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
        On Error Resume Next
        ' Same lowercase-to-uppercase conversion as Text10, applied before KeyF.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar)).ToString.ToUpper
        Call KeyF(eventArgs)

    End Sub
    Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
        On Error Resume Next
        Text12.SelectAll()
        Text12.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text12_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        On Error Resume Next
        ' Same lowercase-to-uppercase conversion as Text10, applied before KeyF.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar)).ToString.ToUpper
        Call KeyF(eventArgs)

    End Sub
    Private Sub Text13_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Enter
        On Error Resume Next
        Text13.SelectAll()
        Text13.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text13_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text13.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub Text13_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text13.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar)).ToString.ToUpper
        Call KeyF(eventArgs)
    End Sub
    Private Sub Text14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Enter
        On Error Resume Next
        Text14.SelectAll()
        Text14.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text14_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text14.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub Text14_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text14.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar)).ToString.ToUpper
        Call KeyF(eventArgs)
    End Sub
    Private Sub Text15_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Enter
        On Error Resume Next
        Text15.SelectAll()
        Text15.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text15_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text15.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        ' Keyb runs first, then Escape sends focus back to List1, one step of the backward path.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then List1.Focus()
    End Sub
    Private Sub Text15_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text15.KeyPress
        On Error Resume Next

        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar)).ToString.ToUpper
        Call KeyF(eventArgs)
    End Sub
    Private Sub Text16_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.Enter
        On Error Resume Next
        Text16.SelectAll()
        Text16.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text16_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text16.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub Text16_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text16.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar)).ToString.ToUpper
        Call KeyF(eventArgs)

    End Sub
    Private Sub Text17_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text17.Enter
        On Error Resume Next
        Text17.SelectAll()
        Text17.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text17_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text17.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub Text17_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text17.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar)).ToString.ToUpper
        Call KeyF(eventArgs)
    End Sub
    Private Sub Text18_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.Enter
        On Error Resume Next
        Text18.SelectAll()
        Text18.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text18_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text18.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub Text18_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text18.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar)).ToString.ToUpper
        Call KeyF(eventArgs)
    End Sub
    Private Sub Text19_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Enter
        On Error Resume Next
        Text19.SelectAll()
        Text19.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text19_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text19.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub Text19_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text19.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        ' KeyF sees the typed character first, then it is replaced by the code that
        ' KeyValidateOtherAdj returns; Text25 uses the same pair in the same order.
        eventArgs.KeyChar = Chr(SK_G_Mod_Globalfunction.KeyValidateOtherAdj(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        Text2.SelectAll()
        Text2.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar)).ToString.ToUpper
        Call KeyF(eventArgs)
    End Sub
    Private Sub Text20_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Enter
        On Error Resume Next
        Text20.SelectAll()
        Text20.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text20_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text20.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        ' Escape from Text20 goes back to Text15, whose own Escape goes on to List1.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Text15.Focus()
    End Sub
    Private Sub Text20_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar)).ToString.ToUpper
        Call KeyF(eventArgs)

    End Sub
    Private Sub Text21_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Enter
        On Error Resume Next
        Text21.SelectAll()
        Text21.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text21_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text21.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub Text21_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text21.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar).ToString.ToUpper)
        Call KeyF(eventArgs)

    End Sub
    Private Sub Text23_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.Enter
        On Error Resume Next
        Text23.SelectAll()
        Text23.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text23_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text23.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub Text23_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text23.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar).ToString.ToUpper)
        Call KeyF(eventArgs)
    End Sub
    Private Sub Text25_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text25.Enter
        On Error Resume Next
        ' Text25 and Text26 select their text on entry but, unlike the other boxes, are not turned
        ' lime.
        Text25.SelectAll()
    End Sub
    Private Sub Text25_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text25.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub Text25_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text25.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = Chr(SK_G_Mod_Globalfunction.KeyValidateOtherAdj(Asc(eventArgs.KeyChar)))
    End Sub
    '-----------------------------
    Private Sub Text26_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text26.DoubleClick
        On Error Resume Next
        Dim str1 As String = String.Empty
        Dim strsex As String = String.Empty
        ' The organisation nature choices come only from this fixed comma-separated list, so
        ' adding a choice means adding it to this string.
        strsex = "LIMITED,PVTLTD,PROPRIETORSHIP,PARTNERSHIP,SOCIETY,NGO,OTHER"
        Call Sk_SelectionwindowTx(Text26, strsex, "LIST OF ORG NATURE", txtBankName)

        ' The result is read back from Text26 after the selection window returns, trimmed and
        ' uppercased; an empty value matches the "" case.
        str1 = Text26.Text.Trim.ToUpper
        Select Case str1.ToUpper
            Case "LIMITED"
            Case "PVTLTD"
            Case "PROPRIETORSHIP"
            Case "PARTNERSHIP"
            Case "SOCIETY"
            Case "NGO"
            Case "OTHER"
            Case "" : Exit Select
        End Select
        str1 = Nothing
        strsex = Nothing
    End Sub

    Private Sub Text26_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text26.Enter
        On Error Resume Next
        Text26.SelectAll()

    End Sub
    Private Sub Text26_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text26.KeyDown
        On Error Resume Next
        ' KeyDown is only passed to Keyb; choosing a value here is done by double-clicking.
        Call Keyb(eventArgs)

    End Sub


End Class
