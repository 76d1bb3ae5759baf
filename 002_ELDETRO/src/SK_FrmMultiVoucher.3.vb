' Handles the events of the multi-voucher journal form: choosing a voucher type, adjusting debit
' or credit bills, accepting or saving the voucher, printing, date entry and closing. A
' voucher-type button sets Text2 and its series. The next voucher number is then drawn into Text1
' from the MJournal table, using the series in Text16 and the date in MaskEdBox1. Command8 commits
' the voucher, rebuilds the group-head form frmAcGroupHead_MJRL and asks for confirmation. On Yes
' it logs, resolves print settings, prepares the next number or reloads group-head data, and moves
' focus to the first entry field. Mouse handlers on Command5, Command7, Command8 and Command9 all
' forward to the form's MouseDown, so a right-click on them opens the favourites menu.
#Region "Imports "

Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.Compatibility
Imports DateFormatDll
Imports ELDETRO.GlobalHelpLauncher

#End Region


Partial Class SK_FrmMultiVoucher
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Command6 is a control array of voucher-type buttons, and the Index of the clicked one picks
	''' the matching caption in Text18.
	''' </summary>
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
		On Error Resume Next
		Dim Index As Integer = Command6.GetIndex(eventSender)
		' Clicking the type that is already current does nothing, so the voucher number in Text1
		' is not drawn again.
		If Text18(Index).Text.Trim <> Text2.Text.Trim Then 
            Text2.Text = Text18(Index).Text.Trim
            ' Validates Text2 against the Sno, Vchname and Vchtype columns and fills Text15.
            ' SK_GetVchTypedetail must run after this, because it reads the type just set.
            Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text2, Text15, "Sno", "Vchname", "Vchtype", G_Con, "")
            SK_GetVchTypedetail(Me)

            ' The Boolean passed to JK_NewMultiSeriesNo_All is False when Text16 holds no series
            ' and True when it does. The date is parsed from MaskEdBox1, so an unparsable date
            ' there raises an error, which On Error Resume Next skips past.
            If Text16.Text.Trim = "" Then
                pmsessgballMjournal.JK_NewMultiSeriesNo_All(Text1, Text16.Text, CDate(MaskEdBox1.Text), Text19.Text, "MJournal", "mno", "mdate", False, 0, Me.Handle.ToInt32, 0)
            Else
                pmsessgballMjournal.JK_NewMultiSeriesNo_All(Text1, Text16.Text, CDate(MaskEdBox1.Text), Text19.Text, "MJournal", "mno", "mdate", True, 0, Me.Handle.ToInt32, 0)
            End If
			SK_ModMultiVoucher.Sk_GetVchnameButtonFocus(Me, Text18(Index).Text)
            ' Puts the chosen type's caption in the window title, e.g. " MULTI VOUCHER [ JOURNAL
            ' ]".
            Me.Text = " MULTI VOUCHER [ " & Text18(Index).Text.Trim & " ]"
			Call MaskEdBox1.Focus()
		End If
		
		Index = 0
	End Sub
	
	Private Sub Command6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Enter
		On Error Resume Next
		Dim Index As Integer = Command6.GetIndex(eventSender)
		' SK_VchButtonFocus may recolour the buttons. Afterwards only a button still at 65280 (the
		' OLE value of lime green) is switched to 33023 (orange), so any other colour it was given
		' is left alone.
		SK_ModMultiVoucher.SK_VchButtonFocus(Me, Command6(Index))
        If System.Drawing.ColorTranslator.ToOle(Command6(Index).BackColor) = 65280 Then Command6(Index).BackColor = System.Drawing.ColorTranslator.FromOle(33023)
		' Frame11 is hidden whenever any of these buttons takes focus.
		Me.Frame11.Visible = False
		
		Index = 0
	End Sub
	
	Private Sub Command6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command6.KeyDown
		On Error Resume Next
		Dim Index As Integer = Command6.GetIndex(eventSender)
        ' Escape sends the user back to the voucher number box.
        If eventArgs.KeyCode = Keys.Escape Then
            Text1.Focus()
        End If
		
		Index = 0
	End Sub
	
	Private Sub Command6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Leave
		On Error Resume Next
		Dim Index As Integer = Command6.GetIndex(eventSender)
        ' Turns the orange focus colour back to lime, the reverse of Command6_Enter. Buttons of
        ' any other colour keep it.
        If System.Drawing.ColorTranslator.ToOle(Command6(Index).BackColor) = 33023 Then Command6(Index).BackColor = System.Drawing.ColorTranslator.FromOle(65280)
		
		Index = 0
	End Sub
	
	''' <summary>
	''' DR ADJUST: adjusts the first DR party's bills for the amount shown in Label22 and writes the
	''' adjusted total into LBLDRADJ.
	''' </summary>
	Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
		
		Dim amount As Double
		Dim C As Integer
        Command7.Focus()
        If Val(Text14.Text) = 3 Then
            amount = Val(Label22.Text)
        Else
            amount = Val(Label22.Text)
        End If
		' Nothing is adjusted unless Label22 holds a positive amount. Text such as "" or "abc"
		' gives Val = 0 and is skipped.
		If Val(amount) > 0 Then
			' The 1 asks SK_GetAdjPcode for the debit-side party code. Command5 passes 2 for the
			' credit side.
			C = SK_GetAdjPcode(Me, 1)
            Call Sk_AdjustBill(Val(Text1.Text), Val(C), MaskEdBox1.Text, Val(amount), LBLDRADJ, ADJ_TYPE.ADJ_MJRNDR)
		End If
        C = 0
        amount = Nothing
    End Sub
	
	' CR ADJUST: the credit-side twin of DR ADJUST (Command7), adjusting the first CR party's bills into LBLCRADJ.
	Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
		Dim amount As Double
		Dim C As Integer
		Command5.Focus()
		amount = Val(Label22.Text)
		If Val(amount) > 0 Then
			C = SK_GetAdjPcode(Me, 2)
			Call Sk_AdjustBill(Val(Text1.Text), Val(C), MaskEdBox1.Text, Val(amount), LBLCRADJ, ADJ_TYPE.ADJ_MJRNCR)
		End If
	End Sub
	
	''' <summary>
	''' Handles both adjust buttons and forwards to the form's MouseDown. The button is rebuilt from
	''' its MouseButtons flag: a right-click gives &amp;H200000 \ &amp;H100000 = 2, then 2 *
	''' &amp;H100000 = MouseButtons.Right again. The pixel-to-twip-to-pixel conversion is a round
	''' trip.
	''' </summary>
	Private Sub Command7_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command7.MouseDown, Command5.MouseDown
		On Error Resume Next
		Dim Button As Integer = eventArgs.Button \ &H100000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        SK_FrmMultiVoucher_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(Button * &H100000, 0, VB6.TwipsToPixelsX(X), VB6.TwipsToPixelsY(Y), 0))
		
		Button = 0
		X = 0
		Y = 0
	End Sub
	
    ''' <summary>
    ''' Accept/Save: commits the voucher, then confirms, logs, finds the print format, and readies
    ''' the form for the next entry.
    ''' </summary>
    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
        Dim knakodisplay As Integer
        Dim strFpath As String = String.Empty
        Dim strRetValue As String = String.Empty

		Command8.Focus()

        Dim nResult As MsgBoxResult
        Dim nStyle As MsgBoxStyle

        ' Positions on the previous number in the series before committing. The trailing flag is
        ' True only when a series is set in Text16.
        If Text16.Text.Trim <> "" Then
            pmsessgballMjournal.SK_PrevMultiStrSnoDAOAll(Me, 0, Text1, Text16.Text, "mno", "", "mjournal", Db, Me.MaskEdBox1.Text, "mdate", 0, 0, 0, Text19.Text, 0, Text16.Text, Me.Handle.ToInt32, True)
        Else
            pmsessgballMjournal.SK_PrevMultiStrSnoDAOAll(Me, 0, Text1, "", "mno", "", "mjournal", Db, Me.MaskEdBox1.Text, "mdate", 0, 0, 0, Text19.Text, 0, "", Me.Handle.ToInt32, False)
        End If

        ' Check6 chooses the mode: unchecked accepts under the number in Text1, and checked saves
        ' as a new voucher using Text27.
        If Check6.CheckState = CheckState.Unchecked Then
            Call SK_AcceptMultiVoucherNo(Me, jkfrmAdvPaymentVoucher, pmsFrmRevChargVhrobjControl, Text1.Text, pmsFrmRevChargVhrobjControl, frmAcGroupHead_MJRL, Nothing)
        End If
        If Check6.CheckState = CheckState.Checked Then Call SK_SaveAsMultiVoucherNo(Me, Text27.Text, jkfrmAdvPaymentVoucher, pmsFrmRevChargVhrobjControl, Text1.Text, pmsFrmRevChargVhrobjControl, frmAcGroupHead_MJRL)
		Label37.Text = "0.00"
        ' The group-head form is closed and rebuilt for "MJRL" after every commit, so no data from
        ' the committed voucher carries over.
        frmAcGroupHead_MJRL.Close()
        frmAcGroupHead_MJRL = New pmsCommonNet4v2.frmAcGroupHead
        pmsLoadAcGroupHead(frmAcGroupHead_MJRL, "MJRL")

        nStyle = MsgBoxStyle.Question Or MsgBoxStyle.YesNo
        nResult = MsgBox("Are You Sure", nStyle)

		' Everything below runs only on Yes. On No, focus simply returns to the voucher number.
		If nResult = MsgBoxResult.Yes Then
			strRetValue = Text1.Text
            WriteUserlog(Text, strRetValue, "", "", "", "", "", "", Nothing, 1, 0)
			' When the invoiceformatselection parameter is off, the print path is read from
			' pms.Mytable900. Otherwise the MJOURNAL print dialog is shown for this voucher
			' number.
			If GetParameterDataTable("invoiceformatselection", False, 0) = False Then

				pms.Mytable900.MoveFirst()

				If pms.Mytable900.RecordCount > 0 Then
                    pms.Mytable900.MoveFirst()
					' Stops on the first row whose recordname is MJOURNAL, ignoring case and
					' spaces. The recordset stays on that row, so the invoiceprintno read below
					' comes from it. If no row matches, knakodisplay stays 0 and no path is read.
					Do While pms.Mytable900.EOF = False
						If (pms.Mytable900.Fields("recordname").Value.ToString.Trim.ToUpper = "MJOURNAL") Then
							knakodisplay = 1
						End If
						If (knakodisplay = 1) Then
							Exit Do
						Else
							pms.Mytable900.MoveNext()
						End If
					Loop
				End If

				If (knakodisplay = 1) Then
                    strFpath = pms.Mytable900.Fields("invoiceprintno").Value
                End If
            Else
                    dorlelioShowPrintDialog("MJOURNAL", "", "MJOURNAL", strRetValue, "00", "", "", False)
            End If

			' A button caption of "&Accept" means new-entry mode, so the next number is drawn as
			' in Command6_Click. In any other mode the group-head data for the current voucher is
			' reloaded.
			If Command3.Text = "&Accept" Then

				'CSno will be 1 in case of New Voucher.
				If Text16.Text.Trim = "" Then
					pmsessgballMjournal.JK_NewMultiSeriesNo_All(Text1, Text16.Text, CDate(MaskEdBox1.Text), Text19.Text, "MJournal", "mno", "mdate", False, 0, Me.Handle.ToInt32, 0)
				Else
					pmsessgballMjournal.JK_NewMultiSeriesNo_All(Text1, Text16.Text, CDate(MaskEdBox1.Text), Text19.Text, "MJournal", "mno", "mdate", True, 0, Me.Handle.ToInt32, 0)
				End If
			Else
				pmsReadAcGroupHeadData(frmAcGroupHead_MJRL, Text1.Text, "MJRL")
			End If
			' Focus after saving: Text3 when Check7 is checked, Text13 for voucher type 3, and
			' Text10 otherwise.
			If Check7.CheckState = CheckState.Checked Then
				Text3.Focus()
			Else
				If Val(Text14.Text) = 3 Then
					Text13.Focus()
				Else
					Text10.Focus()
				End If
			End If
		Else
			Text1.Focus()
		End If

        strFpath = Nothing
        knakodisplay = Nothing
        strRetValue = Nothing
        nResult = Nothing
        nStyle = Nothing
    End Sub
	
	Private Sub Command8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command8.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = Keys.Escape Then
            Text1.Focus()
        End If
		
	End Sub
	
	Private Sub Command8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Enter
        On Error Resume Next
		Command8.BackColor = System.Drawing.ColorTranslator.FromOle(33023)
		Me.Frame11.Visible = False
		
	End Sub
	
	Private Sub Command8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Leave
        On Error Resume Next
		Command8.BackColor = System.Drawing.ColorTranslator.FromOle(65280)
		
	End Sub
	
	Private Sub Command8_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command8.MouseDown
		On Error Resume Next
		Dim Button As Integer = eventArgs.Button \ &H100000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        SK_FrmMultiVoucher_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(Button * &H100000, 0, VB6.TwipsToPixelsX(X), VB6.TwipsToPixelsY(Y), 0))
		
		Button = 0
		X = 0
		Y = 0
	End Sub
	
    ''' <summary>
    ''' Close button. Style 33 is MsgBoxStyle.OKCancel (1) plus Question (32).
    ''' </summary>
    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        On Error Resume Next
        Dim Response As Object
        Dim Style As Object = 33
        Dim Msg As Object
        Dim msgname As Object
        Command9.Focus()

        msgname = LTrim(RTrim(Command9.Text))
        ' Mid from position 2 drops the first character of the caption. For example, "&Close"
        ' becomes "Close", so the prompt reads "    Close !!!" followed by a new line and "Close
        ' This Window.".
        Msg = Space(4) & Mid(msgname, 2, Len(msgname)) & " !!! " & Chr(13) & _
             "Close This Window."
        Response = MsgBox(Msg, Style)
        If Response = MsgBoxResult.Ok Then
            ' Turning off AutoValidate before closing means a Validating handler that cancels,
            ' such as an invalid date, cannot stop the form from closing.
            Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
            Me.Close()
        Else
            'MAIN RECORD BLANK 
            If Text1.Text = "" Then Text1.Focus()
            Me.Close()
        End If
    End Sub

    Private Sub Command9_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command9.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = Keys.Escape Then
            Text1.Focus()
        End If

    End Sub
	
	Private Sub Command9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Enter
        On Error Resume Next
        Command9.BackColor = System.Drawing.ColorTranslator.FromOle(33023)
        Me.Frame11.Visible = False

    End Sub
	
	Private Sub Command9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Leave
        On Error Resume Next
        Command9.BackColor = System.Drawing.ColorTranslator.FromOle(65280)

    End Sub
	
	Private Sub Command9_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command9.MouseDown
		On Error Resume Next
		Dim Button As Integer = eventArgs.Button \ &H100000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        SK_FrmMultiVoucher_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(Button * &H100000, 0, VB6.TwipsToPixelsX(X), VB6.TwipsToPixelsY(Y), 0))

		Button = 0
		X = 0
		Y = 0
	End Sub
	
	Private Sub SK_FrmMultiVoucher_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' KeyData \ &H10000 turns the modifier flags into bits: Shift gives 1, Ctrl 2 and Alt 4.
        ' For example, Ctrl+Shift gives (&H20000 Or &H10000) \ &H10000 = 3, so both cntCon and
        ' cntShift are True.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        ' F1 without Ctrl opens help for this form.
        If Not (eventArgs.Control) And eventArgs.KeyCode = Keys.F1 Then
            ShowCurrentHelp(Me)
        End If

        Dim cntTr As System.Object
        cntTr = (Shift And 4) > 0
        Dim cntCon As System.Object
        cntCon = (Shift And 2) > 0
        Dim cntShift As System.Object
        cntShift = (Shift And 1) > 0
        ' Each held modifier gets its own shortcut pass over the voucher-type buttons and the two
        ' lists. More than one pass can run for the same key.
        If CBool(cntCon) Then
            SKP_CtrlShortcutActivate(KeyCode, Command6, List1, List2)
        End If
        If CBool(cntTr) Then
            SKP_AltShortcutActivate(KeyCode, Command6, List1, List2)
        End If
        If CBool(cntShift) Then
            SKP_ShiftShortcutActivate(KeyCode, Command6, List1, List2)
        End If

        ' The unmodified shortcut pass runs for every key, whether or not a modifier is held.
        SKP_ShortcutActivate(KeyCode, Command6, List1, List2)
        ' Ctrl+D clicks CR ADJUST (Command5) and Ctrl+E clicks DR ADJUST (Command7).
        If (cntCon And (eventArgs.KeyCode = Keys.D)) Then Command5.PerformClick()
        If (cntCon And (eventArgs.KeyCode = Keys.E)) Then Command7.PerformClick()

        If eventArgs.Alt Then
            ' Alt+C or Alt+R moves focus to the Close button. They do not close the form.
            If eventArgs.KeyCode = Keys.C OrElse eventArgs.KeyCode = Keys.R Then
                Command9.Focus()
            End If
        End If

        KeyCode = Nothing
        Shift = Nothing
        cntTr = Nothing
        cntCon = Nothing
        cntShift = Nothing

    End Sub

    Private Sub SK_FrmMultiVoucher_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Every form-level key press goes through RejectValidate, which is passed Check1. The key
        ' char is then set back to its own value.
        Call Sk_Mod_Req_Globalfunction.RejectValidate(KeyAscii, Check1)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

    End Sub

    Private Sub SK_FrmMultiVoucher_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' Load order: the MJournal series correction runs first, then the "MJRL" group head is
        ' loaded, and only then are the controls set up.
        mpCorrectSeriesCSnoMjrl()
        pmsLoadAcGroupHead(frmAcGroupHead_MJRL, "MJRL")
        ' With CausesValidation off, clicking Close does not fire Validating on the field being
        ' left, such as an invalid date in MaskEdBox1.
        Command9.CausesValidation = False
        ' Label36 and Label37, the current-balance display, are shown only when the ShowCurrentBal
        ' parameter is on.
        If (GetParameterDataTable("ShowCurrentBal", False, 0) = True) Then
            Label36.Visible = True
            Label37.Visible = True
        Else
            Label36.Visible = False
            Label37.Visible = False
        End If
        ' The voucher date starts as today, in dd/MM/yyyy format.
        MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
        Command1.BackColor = System.Drawing.Color.Lime
    End Sub
	
    Private Sub SK_FrmMultiVoucher_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        On Error Resume Next
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        ' Only the right button (Button = 2) does anything. It opens the favourites menu entry for
        ' this form under the MDI parent.
        If Button = 2 Then
            Call asShowFavouritMenu(Me, "Multi Voucher", "mnuaccmultivoucher_Click", "MDI")
        End If

        Button = 0
        X = 0
        Y = 0
    End Sub

    Private Sub SK_FrmMultiVoucher_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        ' On close, SK_CheckMultiStrSno is run on the voucher number in Text1, with Text19 and the
        ' Mno and noofitem columns of MJournal.
        Call Sk_Mod_Req_Globalfunction.SK_CheckMultiStrSno(Text1, Text19, "Mno", "noofitem", "MJournal", G_Con, Me.Handle.ToInt32)

    End Sub
	
    Private Sub MaskEdBox1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Enter
        On Error Resume Next
        TextSelect(MaskEdBox1)
        Frame11.Visible = False
        ' While a date box has focus it is lime, and its Leave handler turns it back to white.
        MaskEdBox1.BackColor = System.Drawing.Color.Lime

    End Sub
	
    Private Sub MaskEdBox1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox1.KeyDown
        On Error Resume Next
        ' Keyb gets the raw key first. The form-specific keys are handled after it.
        Keyb(eventArgs)

        If eventArgs.KeyCode = Keys.Escape Then
            Text3.Focus()
        End If


        ' The Down arrow acts like Tab and moves to the next control.
        If eventArgs.KeyCode = Keys.Down Then
            SendKeys.Send(vbTab)
        End If


    End Sub

    Private Sub MaskEdBox1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox1.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' RejectValidate is given Check3 here, not Check1 as at form level, before Enter is
        ' checked.
        Call Sk_Mod_Req_Globalfunction.RejectValidate(KeyAscii, Check3)
        ' Enter expands a partly typed date with Sk_Fulldate, then jumps to the first open entry
        ' field. That is Text3 if Frame2 is visible, otherwise Text13 if it is visible, otherwise
        ' Text7 if it can take focus, and Text10 as the last choice.
        If KeyAscii = 13 Then
            Call SK_G_Mod_Globalfunction.Sk_Fulldate(MaskEdBox1)
            If (Frame2.Visible = True) Then
                Text3.Focus()
            Else
                If (Text13.Visible = True) Then
                    Text13.Focus()
                Else
                    If (Text7.CanFocus = True) Then
                        Text7.Focus()
                    Else
                        Text10.Focus()
                    End If
                End If
            End If
        End If
        ' KeyValidate may change the character. A result of 0 marks the key as handled, so it
        ' never reaches the box.
        KeyAscii = KeyValidate(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
        KeyAscii = Nothing
    End Sub
	
	Private Sub MaskEdBox1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Leave
		MaskEdBox1.BackColor = System.Drawing.Color.White
	End Sub
	
    Private Sub MaskEdBox1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox1.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim value As Integer
        ' A blank mask passes validation, while any other text that is not a date cancels focus
        ' change. For a real date, DateCheck returning 1 cancels, and the text is rewritten
        ' through DateFormat either way.
        If Not IsDate(MaskEdBox1.Text) Then
            If IsMaskDateBlank(MaskEdBox1) = False Then Cancel = True
        Else
            value = DateCheck(MaskEdBox1)
            If (value = 1) Then Cancel = True
            MaskEdBox1.Text = DateFormat(MaskEdBox1)
        End If

        ' The result is copied back to the event only at the end. If anything above fails, Cancel
        ' keeps the value it had on entry.
        eventArgs.Cancel = Cancel
        Cancel = Nothing
        value = Nothing
    End Sub

    Private Sub MaskEdBox2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox2.Enter
        On Error Resume Next
        TextSelect(MaskEdBox2)
        MaskEdBox2.BackColor = System.Drawing.Color.Lime

    End Sub

    Private Sub MaskEdBox2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox2.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub MaskEdBox2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox2.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            Call SK_G_Mod_Globalfunction.Sk_Fulldate(MaskEdBox2)
        End If

        ' Unlike MaskEdBox3, which calls KeyF only on Enter, this box passes every key to KeyF.
        KeyF(eventArgs)
        KeyAscii = KeyValidate(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
        KeyAscii = Nothing
    End Sub

    Private Sub MaskEdBox2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox2.Leave
        MaskEdBox2.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub MaskEdBox2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox2.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim value As Integer
        ' Uses the same rule as MaskEdBox1: blank is allowed, other non-dates are rejected, and
        ' DateCheck decides for real dates.
        If Not IsDate(MaskEdBox2.Text) Then
            If IsMaskDateBlank(MaskEdBox2) = False Then Cancel = True
        Else
            value = DateCheck(MaskEdBox2)
            If (value = 1) Then Cancel = True
            MaskEdBox2.Text = DateFormat(MaskEdBox2)
        End If


        eventArgs.Cancel = Cancel
        Cancel = Nothing
        value = Nothing
    End Sub
	
    Private Sub MaskEdBox3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox3.Enter
        On Error Resume Next
        TextSelect(MaskEdBox3)
        MaskEdBox3.BackColor = System.Drawing.Color.Lime

    End Sub

    Private Sub MaskEdBox3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox3.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
	
	Private Sub MaskEdBox3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox3.KeyPress
        On Error Resume Next
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' Enter fills out the date and then calls KeyF. Other keys go only through KeyValidate.
        If KeyAscii = 13 Then
            Call SK_G_Mod_Globalfunction.Sk_Fulldate(MaskEdBox3)
            KeyF(eventArgs)
        End If

        KeyAscii = KeyValidate(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
        KeyAscii = Nothing
    End Sub
	
	Private Sub MaskEdBox3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox3.Leave
		MaskEdBox3.BackColor = System.Drawing.Color.White
	End Sub
	
End Class
