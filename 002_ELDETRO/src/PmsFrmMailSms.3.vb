' Handles focus, keyboard, double-click and validation events for this form's text fields. Most
' fields select their whole text on entry and pass keys through the shared helpers Keyb, KeyF and
' KeyValidate. Some fields also switch the SSTab1 page, reformat numbers to two decimals, or open
' pick lists through Sk_SelectionwindowTx for phone fields, SMS types and SMTP servers. The SMS
' type in Text23 drives the rest of the layout: it shows or hides Frame13, Check3, Command10 and
' the invoice-type controls, moves and resizes the dg grid, and empties the grid. Text21 and
' Text23 share Text23.TabStop, which Text21_Enter turns on and Text23_Leave turns off.
Option Strict Off
Option Explicit On

Imports DateFormatDll
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class PmsFrmMailSms
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shown with LblInvoicetype only when the SMS type is "INVOICE BULK SMS"; in that case it is
    ''' also the last argument passed to Sk_SelectionwindowTx.
    ''' </summary>
    Public WithEvents TxtInvoiceType As System.Windows.Forms.TextBox
    Public WithEvents txtPMobileNos As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Visible only for the "MESSAGES" SMS type, where it takes the upper part of the area that dg
    ''' otherwise fills.
    ''' </summary>
    Public WithEvents Frame13 As System.Windows.Forms.GroupBox
    Public WithEvents Command10 As System.Windows.Forms.Button
    Public WithEvents Check3 As System.Windows.Forms.CheckBox
    Public WithEvents Text23 As System.Windows.Forms.TextBox
    Public WithEvents Text21 As System.Windows.Forms.TextBox
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Text11 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Moved, resized and emptied (Rows and Cols set to 0) each time an SMS type is picked or Enter
    ''' is pressed in Text23.
    ''' </summary>
    Public WithEvents dg As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents LblInvoicetype As System.Windows.Forms.Label
    Public WithEvents Text18 As System.Windows.Forms.TextBox
    Public WithEvents dgSMSMsgSetting As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    Public WithEvents Text19 As System.Windows.Forms.TextBox
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents Text20 As System.Windows.Forms.TextBox
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text26 As System.Windows.Forms.TextBox
    Public WithEvents Text25 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Entry handlers switch pages here: Text14 and Text21 select page 0, while Text10 and Text20
    ''' select page 2.
    ''' </summary>
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
    Public WithEvents Command3 As System.Windows.Forms.Button

    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next

        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
        End If
    End Sub

    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next

        ' Enter (13) reaches KeyF before the character goes through KeyValidate, so KeyF sees the
        ' raw key.
        If Asc(eventArgs.KeyChar) = 13 Then KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        ' Asc returns the character's code in the current ANSI code page and Chr maps it back, so
        ' the key is round-tripped through that code page before the box receives it.
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
        On Error Resume Next

        Dim Cancel As Boolean = eventArgs.Cancel
        eventArgs.Cancel = Cancel
        Cancel = False
    End Sub

    Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
        On Error Resume Next

        Text10.SelectAll()
        SSTab1.SelectedIndex = 2
    End Sub

    Private Sub Text10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
        On Error Resume Next

        Dim KeyCode As Integer = eventArgs.KeyCode
        Keyb(eventArgs)
        ' KeyCode is read before Keyb runs, so the Escape test (27) uses the key as it arrived.
        ' Escape moves focus to Command3.
        If KeyCode = 27 Then
            Command3.Focus()
        End If
    End Sub

    Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
        On Error Resume Next

        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Leave
        On Error Resume Next

        ' Only positive values are reformatted, e.g. "12.5" becomes "12.50". A blank, zero or
        ' non-numeric entry gives Val 0 and is left as typed.
        If Val(Text10.Text) > 0 Then Text10.Text = Format(Val(Text10.Text), "########0.00")
    End Sub

    Private Sub Text11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
        On Error Resume Next

        Text11.SelectAll()
    End Sub

    Private Sub Text11_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyDown
        On Error Resume Next

        ' Dividing KeyData by &H10000 moves the modifier bits down to Shift=1, Ctrl=2, Alt=4. For
        ' example, Ctrl+D is &H20044, which gives 2.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' True when the Ctrl bit (2) is set in the shifted modifier value.
        Dim CtrlDown As Object = (Shift And 2) > 0
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
        End If
    End Sub

    Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
        On Error Resume Next

        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        If Asc(eventArgs.KeyChar) = 13 Then
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text11_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyUp
        On Error Resume Next

        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
    End Sub

    Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
        On Error Resume Next

        Text12.SelectAll()
    End Sub

    Private Sub Text12_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyDown
        On Error Resume Next

        Dim Shift As Short = eventArgs.KeyData \ &H10000

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Left Then
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Right Then
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
        End If
        Dim CtrlDown As Object = (Shift And 2) > 0
        ' Matches Ctrl+D or F11 on its own. CtrlDown is an Object, so the And is evaluated
        ' late-bound.
        If (CtrlDown And eventArgs.KeyCode = System.Windows.Forms.Keys.D) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F11) Then


        End If
        Shift = 0
        CtrlDown = Nothing

    End Sub

    Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        On Error Resume Next

        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

    End Sub

    Private Sub Text12_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyUp
        On Error Resume Next

        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

    End Sub

    Private Sub Text13_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Enter
        On Error Resume Next

        Text13.SelectAll()
    End Sub

    Private Sub Text13_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text13.KeyDown
        On Error Resume Next

        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim CtrlDown As Object = (Shift And 2) > 0
        Shift = 0
        CtrlDown = Nothing

    End Sub

    Private Sub Text13_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text13.KeyPress
        On Error Resume Next

        ' KeyValidate runs before the Enter test, so the test sees the character as KeyValidate
        ' returned it.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        If Asc(eventArgs.KeyChar) = 13 Then
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

    End Sub

    Private Sub Text13_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text13.KeyUp
        On Error Resume Next

        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

    End Sub

    Private Sub Text14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Enter
        On Error Resume Next

        Text14.SelectAll()
        SSTab1.SelectedIndex = 0
    End Sub

    Private Sub Text14_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text14.KeyDown
        On Error Resume Next

        Keyb(eventArgs)
    End Sub

    Private Sub Text14_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text14.KeyPress
        On Error Resume Next

        ' Here KeyF gets the raw key and KeyValidate runs afterwards. Text2_KeyPress uses the
        ' opposite order.
        KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text14_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Leave
        On Error Resume Next

        ' Unlike Text10, this always reformats, so a blank or non-numeric entry becomes "0.00"
        ' (Val gives 0 and the format keeps one digit before the point).
        Text14.Text = Format(Val(Text14.Text), "########0.00")
    End Sub

    Private Sub Text18_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.DoubleClick
        On Error Resume Next

        Dim qur As String = String.Empty
        ' A comma-separated list of choices is passed with a window title, and dgSMSMsgSetting is
        ' the final argument.
        qur = "PHONE1,PHONE2,PHONE3"
        Call Sk_SelectionwindowTx(Text18, qur, "PARTY'S PHONE FIELDS ", dgSMSMsgSetting)
        qur = Nothing

    End Sub

    Private Sub Text18_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.Enter
        On Error Resume Next

        Text18.SelectAll()
    End Sub

    Private Sub Text18_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text18.KeyDown
        On Error Resume Next

        Keyb(eventArgs)
    End Sub

    Private Sub Text18_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text18.KeyPress
        On Error Resume Next
        Dim qur As String = String.Empty


        ' Lowercase ASCII letters (97 to 122) are uppercased as typed, e.g. 'p' (112) becomes 'P',
        ' so entries match the uppercase list values.
        If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper()
        End If
        ' Enter on a blank field opens the same phone-field list as a double-click. With text
        ' present, Enter goes to KeyF instead.
        If (Asc(eventArgs.KeyChar) = 13) Then
            If Text18.Text.Trim() = "" Then
                qur = "PHONE1,PHONE2,PHONE3"
                Call Sk_SelectionwindowTx(Text18, qur, "PARTY'S PHONE FIELDS ", dgSMSMsgSetting)
            Else
                KeyF(eventArgs)

            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text18_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text18.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next

        eventArgs.Cancel = Cancel

    End Sub

    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next

        Text2.SelectAll()
    End Sub

    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next

        Keyb(eventArgs)
    End Sub

    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next

        ' KeyValidate runs first, so KeyF receives the already validated character.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text20_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Enter
        On Error Resume Next

        Text20.SelectAll()
        ' Entering this field brings up page 2, the same page that Text10 selects.
        SSTab1.SelectedIndex = 2

    End Sub

    Private Sub Text20_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text20.KeyDown
        On Error Resume Next

        Dim Shift As Short = eventArgs.KeyData \ &H10000


        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' VB's Or does not short-circuit, so SK_Strvalidate runs even when Text20 is blank.
            ' Focus moves to Command3 when the field is blank or that check returns true.
            If (Text20.Text.Trim = "" Or SK_Strvalidate(Text20, Text19, _
                                      "msrno", "msrname", "msr", _
                                      G_Con, "")) Then Command3.Focus()
        End If


    End Sub

    Private Sub Text20_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
        On Error Resume Next

        ' Only Enter is forwarded to KeyF. Other keys reach the box unchanged, with no KeyValidate
        ' step.
        If Asc(eventArgs.KeyChar) = 13 Then
            KeyF(eventArgs)
        End If
    End Sub

    Private Sub Text21_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.DoubleClick
        On Error Resume Next

        ' Passes the mobile-number box together with the SMS type currently shown in Text23.
        Call PMSModMailSMS.AddMobileNoFromParty(Text21, Text23.Text)
    End Sub

    Private Sub Text21_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Enter
        On Error Resume Next

        Text21.SelectAll()
        SSTab1.SelectedIndex = 0
        ' Text23 joins the tab order once this field is entered, and Text23_Leave removes it again
        ' when focus leaves Text23.
        Text23.TabStop = True
    End Sub

    Private Sub Text21_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text21.KeyDown
        On Error Resume Next

        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F11 Then
            ' F11 does the same as double-clicking the field.
            Call PMSModMailSMS.AddMobileNoFromParty(Text21, Text23.Text)


        End If
    End Sub

    Private Sub Text21_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text21.KeyPress
        On Error Resume Next

        ' Uses KeyValidateMobile, not the KeyValidate filter used by the other fields.
        eventArgs.KeyChar = ChrW(KeyValidateMobile(Asc(eventArgs.KeyChar)))
        If Asc(eventArgs.KeyChar) = 13 Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text23_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.DoubleClick
        On Error Resume Next
        ' The same five SMS types appear in Text23_KeyPress and Text23_Validating, so all three
        ' lists must change together.
        Dim qur As String = "SALES OUTSTANDING,DWM STATUS,MESSAGES,SALEINVOICEWISE OUTSTANDING,INVOICE BULK SMS"
        ' The test uses the text before the pick. TxtInvoiceType is passed only when the field
        ' already reads "INVOICE BULK SMS"; otherwise Text21 is passed.
        If Text23.Text = "INVOICE BULK SMS" Then
            Call Sk_SelectionwindowTx(Text23, qur, "SMS TYPES ", TxtInvoiceType)
        Else
            Call Sk_SelectionwindowTx(Text23, qur, "SMS TYPES ", Text21)
        End If
        ' The layout follows the type now in the box. In every branch the grid's bottom edge is
        ' the same: 2970+3240 and 765+5445 both give 6210 twips.
        If Text23.Text = "MESSAGES" Then
            ' For "MESSAGES", the check box and button are hidden and Frame13 is shown above the
            ' shortened grid, with focus in txtPMobileNos.
            Check3.Visible = False : Command10.Visible = False : Frame13.Visible = True
            dg.Top = VB6.TwipsToPixelsY(2970)
            dg.Height = VB6.TwipsToPixelsY(3240)
            txtPMobileNos.Focus()
            LblInvoicetype.Visible = False : TxtInvoiceType.Visible = False
        ElseIf Text23.Text = "INVOICE BULK SMS" Then
            LblInvoicetype.Visible = True : TxtInvoiceType.Visible = True
            ' For invoice bulk SMS, Check3 and Command10 move right to 8100 and 9726 twips. The
            ' other types use 5310 and 6975.
            Check3.Left = VB6.TwipsToPixelsX(8100)
            Command10.Left = VB6.TwipsToPixelsX(9726)
            Check3.Visible = True : Command10.Visible = True : Frame13.Visible = False
            dg.Top = VB6.TwipsToPixelsY(765)
            dg.Height = VB6.TwipsToPixelsY(5445)
        Else
            Check3.Visible = True : Command10.Visible = True : Frame13.Visible = False
            dg.Top = VB6.TwipsToPixelsY(765)
            dg.Height = VB6.TwipsToPixelsY(5445)
            LblInvoicetype.Visible = False : TxtInvoiceType.Visible = False
            Check3.Left = VB6.TwipsToPixelsX(5310)
            Command10.Left = VB6.TwipsToPixelsX(6975)
        End If
        ' The grid is emptied after every pick so rows built for an earlier type are not left
        ' showing.
        dg.Rows = 0
        dg.Cols = 0
        qur = Nothing

    End Sub

    Private Sub Text23_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.Enter
        On Error Resume Next

        Text23.SelectAll()

    End Sub

    Private Sub Text23_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text23.KeyDown
        On Error Resume Next

        Keyb(eventArgs)

    End Sub

    Private Sub Text23_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text23.KeyPress
        On Error Resume Next

        Dim qur As String = String.Empty

        If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper()
        End If
        If (Asc(eventArgs.KeyChar) = 13) Then
            ' The grid is emptied on every Enter, even when the type is already valid and Enter
            ' just moves on through KeyF.
            dg.Rows = 0
            dg.Cols = 0

            ' The pick list opens only when the trimmed text is not one of the five types. A valid
            ' type falls to the Else branch and KeyF.
            If (Text23.Text.Trim <> "SALES OUTSTANDING" And Text23.Text.Trim <> "DWM STATUS" And Text23.Text.Trim <> "MESSAGES" And Text23.Text.Trim <> "SALEINVOICEWISE OUTSTANDING" And Text23.Text.Trim <> "INVOICE BULK SMS") Then

                qur = "SALES OUTSTANDING,DWM STATUS,MESSAGES,SALEINVOICEWISE OUTSTANDING,INVOICE BULK SMS"
                ' This test uses the untrimmed text, while the check above trims it.
                If Text23.Text = "INVOICE BULK SMS" Then
                    Call Sk_SelectionwindowTx(Text23, qur, "SMS TYPES ", TxtInvoiceType)
                Else
                    Call Sk_SelectionwindowTx(Text23, qur, "SMS TYPES ", Text21)
                End If

                If Text23.Text = "MESSAGES" Then
                    Check3.Visible = False : Command10.Visible = False : Frame13.Visible = True
                    dg.Top = VB6.TwipsToPixelsY(2970)
                    dg.Height = VB6.TwipsToPixelsY(3240)
                    ' Same layout as Text23_DoubleClick, so both copies must be changed together.
                    txtPMobileNos.Focus()
                    LblInvoicetype.Visible = False : TxtInvoiceType.Visible = False
                ElseIf Text23.Text = "INVOICE BULK SMS" Then
                    LblInvoicetype.Visible = True : TxtInvoiceType.Visible = True
                    Check3.Left = VB6.TwipsToPixelsX(8100)
                    Command10.Left = VB6.TwipsToPixelsX(9726)
                    Check3.Visible = True : Command10.Visible = True : Frame13.Visible = False
                    dg.Top = VB6.TwipsToPixelsY(765)
                    dg.Height = VB6.TwipsToPixelsY(5445)
                Else
                    Check3.Visible = True : Command10.Visible = True : Frame13.Visible = False

                    dg.Top = VB6.TwipsToPixelsY(765)
                    dg.Height = VB6.TwipsToPixelsY(5445)
                    LblInvoicetype.Visible = False : TxtInvoiceType.Visible = False
                    Check3.Left = VB6.TwipsToPixelsX(5310)
                    Command10.Left = VB6.TwipsToPixelsX(6975)
                End If
            Else
                KeyF(eventArgs)

            End If

        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        qur = Nothing
    End Sub

    Private Sub Text23_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.Leave
        On Error Resume Next

        ' Undoes the TabStop set in Text21_Enter.
        Text23.TabStop = False
    End Sub

    Private Sub Text23_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text23.Validating
        On Error Resume Next

        Dim qur As String = String.Empty
        qur = Text23.Text
        ' Empty text passes without a check. Otherwise the trimmed, uppercased text is compared,
        ' so " messages " is accepted as "MESSAGES", and text of only spaces trims to "" and is
        ' accepted.
        If qur <> "" Then
            qur = Text23.Text.Trim.ToUpper

            If qur.ToUpper = "SALES OUTSTANDING" Then
                Exit Sub
            ElseIf qur.ToUpper = "DWM STATUS" Then
                Exit Sub
            ElseIf qur.ToUpper = "MESSAGES" Then
                Exit Sub
            ElseIf qur.ToUpper = "SALEINVOICEWISE OUTSTANDING" Then
                Exit Sub
            ElseIf qur.ToUpper = "INVOICE BULK SMS" Then
                Exit Sub
            ElseIf qur = "" Then
                Exit Sub

            Else
                ' Any other value shows the message and sets Cancel, which keeps focus in Text23.
                MsgBox("Invalid Entry")
                eventArgs.Cancel = True


            End If
        End If

    End Sub

    Private Sub Text25_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text25.Enter
        On Error Resume Next

        Text25.SelectAll()
    End Sub

    Private Sub Text25_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text25.KeyDown
        On Error Resume Next

        Keyb(eventArgs)
    End Sub

    Private Sub Text25_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text25.KeyPress
        On Error Resume Next

        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text26_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text26.DoubleClick
        On Error Resume Next

        Dim qur As String = String.Empty
        ' After a server is picked, Check2 and the port in Text2 are set to match: gmail is
        ' checked with 587, live is checked with 25, and yahoo is unchecked with 587.
        qur = "smtp.gmail.com,smtp.live.com,smtp.mail.yahoo.com"
        Call Sk_SelectionwindowTx(Text26, qur, "DEFAULT SMTP SERVERS", Text26)
        ' Text that matches none of the three names leaves Check2 and Text2 as they were. The
        ' numeric port is assigned to Text2.Text through implicit conversion under Option Strict
        ' Off.
        If Text26.Text.Trim = "smtp.gmail.com" Then
            Check2.CheckState = System.Windows.Forms.CheckState.Checked : Text2.Text = 587
        ElseIf Text26.Text.Trim = "smtp.live.com" Then
            Check2.CheckState = System.Windows.Forms.CheckState.Checked : Text2.Text = 25
        ElseIf Text26.Text.Trim = "smtp.mail.yahoo.com" Then
            Check2.CheckState = System.Windows.Forms.CheckState.Unchecked : Text2.Text = 587
        End If
    End Sub

    Private Sub Text26_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text26.Enter
        On Error Resume Next

        Text26.SelectAll()
    End Sub
End Class
