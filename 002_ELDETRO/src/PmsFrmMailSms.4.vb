' Handles keyboard, mouse and validation events for the text boxes on the mail and SMS settings
' form. Most boxes pass key events to the shared helpers Keyb (KeyDown) and KeyF (KeyPress), and
' select their whole text when entered. Several boxes offer a fixed or database-backed pick list
' through Sk_SelectionwindowTx or Sk_Selectionwindow, on double-click or on Enter when the text is
' not already a listed value. Their Validating handlers then cancel leaving the box for anything
' else. The message type box decides whether Frame14 or txtPAcGroup is shown, and changing the
' message type or invoice type empties the dg grid. Most handlers start with On Error Resume Next,
' so a failing helper call leaves the handler running instead of raising.
Imports VB = Microsoft.VisualBasic
Imports DateFormatDll
Partial Friend Class PmsFrmMailSms
    Inherits System.Windows.Forms.Form
    Public WithEvents TxtMessageType As System.Windows.Forms.TextBox
    Public WithEvents txtPAcGroup As System.Windows.Forms.TextBox
    Public WithEvents TxtFromdate As System.Windows.Forms.MaskedTextBox
    ''' <summary>
    ''' Frame14 and txtPAcGroup are shown in turn, never both: Frame14 for the COUNTER SALE message
    ''' type and txtPAcGroup for any other type.
    ''' </summary>
    Public WithEvents Frame14 As System.Windows.Forms.Panel
    Public WithEvents Txtmgtperson As System.Windows.Forms.TextBox
    Public WithEvents CmdOk As System.Windows.Forms.Button
    ''' <summary>
    ''' Holds the Pcode that matches the name in Txtmgtperson. It is refilled by SK_Strvalidate and
    ''' reset to 0 when the name is cleared.
    ''' </summary>
    Public WithEvents txtmgtPersonNo As System.Windows.Forms.TextBox
    Public WithEvents TxtMgt As System.Windows.Forms.TextBox
    Public WithEvents Check5 As System.Windows.Forms.CheckBox
    Public WithEvents txtMover As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Shows the "Char: n/max" count for txtMover, but only while the SMS message grid has column 5
    ''' selected.
    ''' </summary>
    Public WithEvents lblSMSSettingCharCount As System.Windows.Forms.Label
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents Text27 As System.Windows.Forms.TextBox
    Public WithEvents Text28 As System.Windows.Forms.TextBox

    Private Sub Text26_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text26.KeyDown
        On Error Resume Next

        ' KeyData keeps the modifier flags above bit 16, so integer division by &H10000 leaves 1
        ' for Shift, 2 for Ctrl and 4 for Alt, or a sum of these. A bare F11 gives 0.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim MainCaption As String
        MainCaption = String.Empty
        '*** Function to trap alphanumeric keys with modifiers ie, CTRL ,ALT or SHIFT key
        Call Keyb(eventArgs)
        ' Only an unmodified F11 opens the server list. With Shift+F11, KeyData is &H1007A, so
        ' Shift is 1 and nothing happens.
        If Shift = 0 And eventArgs.KeyCode = System.Windows.Forms.Keys.F11 Then
            MainCaption = "smtp.gmail.com,smtp.live.com,smtp.mail.yahoo.com"
            Call Sk_SelectionwindowTx(Text26, MainCaption, "DEFAULT SMTP SERVERS", Text26)
            ' After the pick, the chosen host presets the port box Text2 and the Check2 option.
            ' Any other host text leaves both as they were.
            If Text26.Text.Trim = "smtp.gmail.com" Then
                Check2.CheckState = CheckState.Checked
                Text2.Text = 587
            ElseIf Text26.Text.Trim = "smtp.live.com" Then
                Check2.CheckState = CheckState.Checked
                Text2.Text = 25
            ElseIf Text26.Text.Trim = "smtp.mail.yahoo.com" Then
                Check2.CheckState = CheckState.Unchecked
                Text2.Text = 587
            End If
        End If
        MainCaption = Nothing
    End Sub
    Private Sub Text26_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text26.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    Private Sub Text27_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text27.Enter
        On Error Resume Next
        Text27.SelectAll()
    End Sub
    Private Sub Text27_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text27.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub Text27_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text27.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text28_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text28.Enter
        On Error Resume Next
        Text28.SelectAll()
        ' Entering this box brings tab index 3 of SSTab1 to the front, so the field is on the
        ' visible page even when reached by keyboard.
        SSTab1.SelectedIndex = 3
    End Sub
    Private Sub Text28_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text28.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub Text28_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text28.KeyPress
        On Error Resume Next
        ' Enter (code 13) first applies the extra mail settings through asSetMailSettingExtra, and
        ' only then lets KeyF handle the key.
        If Asc(eventArgs.KeyChar) = 13 Then
            Call asSetMailSettingExtra()
        End If
        Call KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text4_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.DoubleClick
        On Error Resume Next
        Dim strSql As String
        strSql = String.Empty
        strSql = "Select Areaname As B From Area Order By Areaname"
        strSql = Nothing
    End Sub
    Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        On Error Resume Next
        Text4.SelectAll()
    End Sub
    Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        On Error Resume Next
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
        End If
    End Sub
    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            Call KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text4.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub Text6_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.DoubleClick
        On Error Resume Next
        Call AddEmailFromParty(Text6)
    End Sub
    Private Sub Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Enter
        On Error Resume Next
        Text6.SelectAll()
        ' Text6 and Text9 both switch SSTab1 to tab index 2 on entry, so focus never lands on a
        ' hidden page.
        SSTab1.SelectedIndex = 2
    End Sub
    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' VB's Or does not short-circuit, so SK_Strvalidate runs against the district table
            ' even when Text20 is blank. Focus moves to Command3 if either test holds.
            If Text20.Text.Trim = "" Or SK_Strvalidate(Text6, Text5, "districtno", "districtname", "district", pms.G_Con, "") = True Then
                Command3.Focus()
            End If
        End If
    End Sub
    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        On Error Resume Next
        ' Capital letters A–Z (codes 65–90) are turned to lower case as they are typed; for
        ' example 'A' (65) becomes 'a'.
        If Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90 Then
            eventArgs.KeyChar = CChar(Chr(Asc(eventArgs.KeyChar)).ToString.ToLower)
        End If
        ' On Enter, an empty box opens the party e-mail picker through AddEmailFromParty. A
        ' non-empty box passes the key to KeyF instead.
        If Asc(eventArgs.KeyChar) = 13 Then
            If Text6.Text.Trim = "" Then
                Call AddEmailFromParty(Text6)
            Else
                Call KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text6.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub Text9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Enter
        On Error Resume Next
        Text9.SelectAll()
        SSTab1.SelectedIndex = 2
    End Sub
    Private Sub Text9_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown
        On Error Resume Next
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Command3.Focus()
        End If
    End Sub
    Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub TxtFromdate_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtFromdate.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub txtFromDate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtFromdate.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

    End Sub
    Private Sub txtFromDate_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles TxtFromdate.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim iDateCheck As Integer
        Dim bMaskBlank As Boolean
        ' The masked text is first normalised by Sk_MaskDateConversion, so IsDate tests the
        ' converted string and not the raw mask.
        TxtFromdate.Text = PmsUtl.Sk_MaskDateConversion(TxtFromdate.Text)
        If Not IsDate(TxtFromdate.Text) Then

            ' A mask with nothing typed counts as acceptable and lets focus leave. A partly filled
            ' or impossible date cancels the move and puts focus back.
            bMaskBlank = IsMaskDateBlank(TxtFromdate)
            If bMaskBlank = False Then
                eventArgs.Cancel = True
                TxtFromdate.Focus()
            End If

        Else

            ' A parsable date is still checked by pms.DateCheck, and a result of 1 cancels leaving
            ' the box. Either way the text is then rewritten through pms.DateFormat.
            iDateCheck = pms.DateCheck(TxtFromdate)
            If iDateCheck = 1 Then
                eventArgs.Cancel = True
            End If

            TxtFromdate.Text = pms.DateFormat(TxtFromdate)
        End If
        iDateCheck = 0
        bMaskBlank = False
    End Sub
    Private Sub TxtInvoiceType_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtInvoiceType.DoubleClick
        On Error Resume Next
        Dim MainCaption As String
        MainCaption = String.Empty
        MainCaption = "SALE,TOUT,MONEY RECIEPT,VOUCHER,EMI ALERT"
        ' The pick list is a fixed comma-separated caption of five invoice types, with Check3 as
        ' the control passed on after the choice.
        Call Sk_SelectionwindowTx(TxtInvoiceType, MainCaption, "INVOICE TYPES ", Check3)

        ' Setting the dg grid to zero rows and columns discards any rows loaded for the previous
        ' invoice type.
        dg.Rows = 0
        dg.Cols = 0
        MainCaption = Nothing
    End Sub
    Private Sub TxtInvoiceType_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtInvoiceType.Enter
        On Error Resume Next

        TxtInvoiceType.SelectAll()

    End Sub
    Private Sub TxtInvoiceType_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtInvoiceType.KeyPress
        On Error Resume Next
        Dim MainCaption As String = String.Empty
        If Asc(eventArgs.KeyChar) = 13 Then

            dg.Rows = 0
            dg.Cols = 0

            ' This test compares the trimmed text exactly, with case, so typing "sale" and
            ' pressing Enter opens the list. Validating, by contrast, upper-cases the text before
            ' checking it.
            If TxtInvoiceType.Text.Trim <> "SALE" And TxtInvoiceType.Text.Trim <> "TOUT" And TxtInvoiceType.Text.Trim <> "MONEY RECIEPT" And TxtInvoiceType.Text.Trim <> "VOUCHER" And TxtInvoiceType.Text.Trim <> "EMI ALERT" Then
                MainCaption = "SALE,TOUT,MONEY RECIEPT,VOUCHER,EMI ALERT"
                Call Sk_SelectionwindowTx(TxtInvoiceType, MainCaption, "INVOICE TYPES ", Check3)

            Else
                Call KeyF(eventArgs)
            End If

        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

        MainCaption = Nothing
    End Sub
    Private Sub TxtInvoiceType_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles TxtInvoiceType.Validating
        On Error Resume Next
        Dim strMainCaption As String
        strMainCaption = String.Empty
        ' The text is trimmed and upper-cased, so " voucher " is accepted as VOUCHER. An empty box
        ' is also accepted; any other text shows a message and cancels.
        strMainCaption = TxtInvoiceType.Text.Trim.ToUpper
        If strMainCaption.ToUpper = ("SALE") Then
            Exit Sub
        ElseIf strMainCaption.ToUpper = ("TOUT") Then
            Exit Sub
        ElseIf strMainCaption.ToUpper = ("MONEY RECIEPT") Then
            Exit Sub
        ElseIf strMainCaption.ToUpper = ("VOUCHER") Then
            Exit Sub
        ElseIf strMainCaption.ToUpper = ("EMI ALERT") Then
            Exit Sub
        ElseIf strMainCaption = "" Then
            Exit Sub
        Else
            MsgBox("Invalid Entry")

            eventArgs.Cancel = True
        End If
        strMainCaption = Nothing
    End Sub
    Private Sub TxtMessageType_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtMessageType.DoubleClick
        On Error Resume Next
        Dim MainCaption As String
        MainCaption = String.Empty
        ' The visibility is set from the current text before the list opens, and set again
        ' afterwards from the chosen value. Focus then goes to TxtFromdate for COUNTER SALE and to
        ' txtPAcGroup otherwise.
        If TxtMessageType.Text.Trim = "COUNTER SALE" Then
            Me.Frame14.Visible = True
            Me.txtPAcGroup.Visible = False
        Else
            Me.Frame14.Visible = False
            Me.txtPAcGroup.Visible = True
        End If
        MainCaption = "ACCOUNT GROUP WISE,COUNTER SALE,HQTR WISE"
        Call Sk_SelectionwindowTx(TxtMessageType, MainCaption, "SMS TYPES ", txtPAcGroup)
        If TxtMessageType.Text.Trim = "COUNTER SALE" Then
            Me.Frame14.Visible = True
            Me.txtPAcGroup.Visible = False
            TxtFromdate.Focus()
        Else
            Me.Frame14.Visible = False
            Me.txtPAcGroup.Visible = True
            txtPAcGroup.Focus()
        End If
        ' Choosing a message type empties the dg grid, so no rows from the previous type remain.
        dg.Rows = 0
        dg.Cols = 0
        MainCaption = Nothing
    End Sub
    Private Sub TxtMessageType_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtMessageType.Enter
        On Error Resume Next
        TxtMessageType.SelectAll()
    End Sub
    Private Sub TxtMessageType_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtMessageType.KeyPress
        On Error Resume Next

        Dim MainCaption As String = String.Empty


        ' Lower-case letters a–z (codes 97–122) are raised to capitals, keeping the text
        ' comparable with the upper-case type names.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))

        ' KeyPress fires before the typed character is added to Text, so this test sees the old
        ' text. Typing the final E of COUNTER SALE does not show Frame14 until the next key or
        ' Enter.
        If TxtMessageType.Text.Trim = "COUNTER SALE" Then
            Me.Frame14.Visible = True
            Me.txtPAcGroup.Visible = False
        Else
            Me.Frame14.Visible = False
            Me.txtPAcGroup.Visible = True
        End If
        If Asc(eventArgs.KeyChar) = 13 Then

            dg.Rows = 0
            dg.Cols = 0

            ' Enter on a value that is not one of the three exact type names opens the type list.
            ' A listed value passes the key to KeyF.
            If TxtMessageType.Text.Trim <> "ACCOUNT GROUP WISE" And TxtMessageType.Text.Trim <> "COUNTER SALE" And TxtMessageType.Text.Trim <> "HQTR WISE" Then

                MainCaption = "ACCOUNT GROUP WISE,COUNTER SALE,HQTR WISE"
                Call Sk_SelectionwindowTx(TxtMessageType, MainCaption, "SMS TYPES ", txtPAcGroup)

                If TxtMessageType.Text.Trim = "COUNTER SALE" Then
                    Me.Frame14.Visible = True
                    Me.txtPAcGroup.Visible = False
                    TxtFromdate.Focus()
                Else
                    Me.Frame14.Visible = False
                    Me.txtPAcGroup.Visible = True
                    txtPAcGroup.Focus()
                End If

            Else
                Call KeyF(eventArgs)
            End If

        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

        MainCaption = Nothing
    End Sub
    Private Sub TxtMgt_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtMgt.DoubleClick
        On Error Resume Next
        Dim MainCaption As String
        MainCaption = String.Empty
        MainCaption = "PHONE1,PHONE2,PHONE3"
        Call Sk_SelectionwindowTx(TxtMgt, MainCaption, "COMPANY'S PHONE FIELDS ", Check5)

        MainCaption = Nothing
    End Sub
    Private Sub TxtMgt_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtMgt.Enter
        On Error Resume Next
        TxtMgt.SelectAll()
    End Sub
    Private Sub TxtMgt_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtMgt.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub TxtMgt_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtMgt.KeyPress
        On Error Resume Next
        Dim MainCaption As String = String.Empty

        ' Lower-case letters are raised to capitals as typed, matching the upper-case
        ' PHONE1–PHONE3 names.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper)

        If Asc(eventArgs.KeyChar) = 13 Then
            ' Enter on an empty box opens the phone-field list. With any text present, including
            ' an unlisted one, the key goes to KeyF and Validating judges the value.
            If TxtMgt.Text.Trim = "" Then
                MainCaption = "PHONE1,PHONE2,PHONE3"
                Call Sk_SelectionwindowTx(TxtMgt, MainCaption, "COMPANY'S PHONE FIELDS ", Check5)
            Else
                Call KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

        MainCaption = Nothing
    End Sub
    Private Sub TxtMgt_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles TxtMgt.Validating
        On Error Resume Next

        Dim strMainCaption As String
        strMainCaption = String.Empty
        ' Only PHONE1, PHONE2, PHONE3 (in any case, after trimming) or an empty box may leave.
        ' Anything else shows an information message and cancels.
        strMainCaption = TxtMgt.Text.Trim.ToUpper

        If strMainCaption = "PHONE1".ToUpper Then
            Exit Sub
        ElseIf strMainCaption = "PHONE2".ToUpper Then
            Exit Sub
        ElseIf strMainCaption = "PHONE3".ToUpper Then
            Exit Sub
        ElseIf strMainCaption = "" Then
            Exit Sub

        Else
            MsgBox("Invalid Entry.", MsgBoxStyle.Information)
            eventArgs.Cancel = True
        End If
        strMainCaption = Nothing

        strMainCaption = Nothing
    End Sub
    Private Sub Txtmgtperson_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtmgtperson.TextChanged
        On Error Resume Next

        ' Clearing the name also resets the linked number box to 0; VB converts the number to the
        ' text "0".
        If Txtmgtperson.Text.Trim = "" Then
            txtmgtPersonNo.Text = 0
        End If


    End Sub
    Private Sub Txtmgtperson_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtmgtperson.DoubleClick
        On Error Resume Next
        Dim MainCaption As String
        MainCaption = String.Empty
        MainCaption = ""
        ' The list query returns Pname and pcode for parties with accounttype 30 whose status is
        ' 'Continue'.
        MainCaption = "select Pname,pcode  from party where accounttype=30 AND status='Continue'"
        Call Sk_Selectionwindow(Txtmgtperson, MainCaption, "MGT PERSON", pms.G_Con, CmdOk, False)
        ' Running SK_Strvalidate after the pick, with the Party table's Pcode and Pname columns,
        ' refills txtmgtPersonNo for the name just chosen.
        Call SK_Strvalidate(Txtmgtperson, txtmgtPersonNo, "Pcode", "Pname", "Party", pms.G_Con, "")

        MainCaption = Nothing
    End Sub
    Private Sub Txtmgtperson_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtmgtperson.Enter
        On Error Resume Next
        Txtmgtperson.SelectAll()

    End Sub
    Private Sub Txtmgtperson_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txtmgtperson.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper)
        End If
        Dim MainCaption As String
        MainCaption = String.Empty
        MainCaption = ""
        If Asc(eventArgs.KeyChar) = 13 Then
            ' On Enter, a blank name or one SK_Strvalidate rejects opens the person list and then
            ' revalidates. A name it accepts passes the key to KeyF.
            If Txtmgtperson.Text.Trim = "" Or SK_Strvalidate(Txtmgtperson, txtmgtPersonNo, "Pcode", "Pname", "Party", pms.G_Con, "") = False Then
                MainCaption = "select Pname,pcode  from party where accounttype=30 AND status='Continue'"
                Call Sk_Selectionwindow(Txtmgtperson, MainCaption, "MGT PERSON", pms.G_Con, CmdOk, False)
                Call SK_Strvalidate(Txtmgtperson, txtmgtPersonNo, "Pcode", "Pname", "Party", pms.G_Con, "")
            Else
                Call KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

        MainCaption = Nothing
    End Sub
    Private Sub Txtmgtperson_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Txtmgtperson.Validating
        On Error Resume Next
        ' Leaving the box is cancelled whenever SK_Strvalidate returns False for the current name
        ' against Party.
        If SK_Strvalidate(Txtmgtperson, txtmgtPersonNo, "Pcode", "Pname", "Party", pms.G_Con, "") = False Then
            eventArgs.Cancel = True
        End If
    End Sub
    Private Sub txtMover_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMover.TextChanged
        On Error Resume Next
        ' The count shows only while the SMS settings grid's column 5 is selected. For example, 42
        ' characters with a MaxLength of 160 show "Char: 42/160"; in any other column the label is
        ' cleared.
        If dgSMSMsgSetting.Col = 5 Then
            lblSMSSettingCharCount.Text = "Char: " & Len(txtMover.Text) & "/" & txtMover.MaxLength
        Else
            lblSMSSettingCharCount.Text = ""
        End If
    End Sub
    Private Sub txtMover_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        On Error Resume Next
        Dim sTxt As String = String.Empty
        Dim sPrevTxt As String = String.Empty
        Dim sCurrTxt As String = String.Empty
        Dim sNextTxt As String = String.Empty
        Dim Pos As Integer
        Dim RsReport As String
        RsReport = String.Empty
        ' Only a drop coming from an MSHFlexGrid is handled; any other source leaves the text
        ' alone.
        If TypeOf Source Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
            txtMover.Focus()
            ' The text is split at the caret. With "HELLO" and the caret at 2, Left gives "HE" and
            ' Mid from position 3 gives "LLO", because Mid counts from 1.
            sPrevTxt = VB.Left(txtMover.Text, txtMover.SelectionStart)
            If txtMover.Text <> "" Then sNextTxt = Mid(txtMover.Text, txtMover.SelectionStart + 1)
            Pos = txtMover.SelectionStart
            RsReport = sPrevTxt + sCurrTxt + sNextTxt
            txtMover.Text = RsReport
            ' The caret is placed just after the inserted piece, at the old caret position plus
            ' its length.
            txtMover.SelectionStart = Pos + Len(sCurrTxt)

        End If
        sTxt = Nothing
        sPrevTxt = Nothing
        sCurrTxt = Nothing
        sNextTxt = Nothing
        Pos = Nothing
        RsReport = Nothing
    End Sub
    Private Sub txtMover_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMover.Enter
        ' Repeats the TextChanged count so the label is correct as soon as the box is entered,
        ' before any typing.
        If dgSMSMsgSetting.Col = 5 Then
            lblSMSSettingCharCount.Text = "Char: " & Len(txtMover.Text) & "/" & txtMover.MaxLength
        Else
            lblSMSSettingCharCount.Text = ""
        End If
    End Sub
End Class
