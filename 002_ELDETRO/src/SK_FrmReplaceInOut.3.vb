' Event handlers for one part of a Windows Forms data-entry screen for replacement in and out
' records: button focus colours and tooltips, the right-click favourites menu, label captions that
' admins can edit in place, and date and expiry entry boxes. Buttons forward mouse presses to the
' form's own MouseDown handler, so one handler decides on the favourites menu. The label click
' handlers share two overlay text boxes and the MasCtrlName global, which records the label being
' edited. Date boxes take their mask from UseDateInDMY at load, and Validating and Leave then
' check what the user typed.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6.Support
Imports DateFormatDll
Partial Friend Class SK_FrmReplaceInOut
    Inherits System.Windows.Forms.Form

	Private Sub Command7_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command7.MouseDown
        On Error Resume Next
        ' Passes the press on to the form's MouseDown handler, which opens the favourites menu
        ' only when the button value it receives equals Right. The second On Error Resume Next
        ' below has no further effect.
        SK_FrmReplaceInOut_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(eventArgs.Button * &H100000, 0, VB6.TwipsToPixelsX(eventArgs.X), VB6.TwipsToPixelsY(eventArgs.Y), 0))
        On Error Resume Next
	End Sub
    Private Sub Command7_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command7.MouseMove
        On Error Resume Next
        Dim ToolTipText As String
        ToolTipText = ""
        ToolTipText = "Press Alt+P or Click for Print Preview Record."
        ' Shows a balloon tooltip titled "REPLACE IN" on this button, passing -1 for the last two
        ' arguments.
        ShowToolTip(Command7.Handle.ToInt32, ToolTipText, "REPLACE IN", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
        ToolTipText = Nothing
    End Sub

	Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
		On Error Resume Next
		
		' Passes this form's and Form16's window handles to ToChild before the party entry screen
		' is opened through the main MDI menu handler.
		ToChild(Me.Handle.ToInt32, Form16.Handle.ToInt32)
		' PartyCre and globalPartyCtr are set before the menu handler runs, so the party entry
		' screen can see them when it opens.
		PartyCre = 1
		globalPartyCtr = Text21
		MDIForm1.mnupartyent_Click(Nothing, New System.EventArgs())
		
        ' This runs after the menu handler, so the combo value is set on Form16 once the party
        ' entry screen has been opened.
        Form16.Combo2.Text = "PARTY(Sundry Deb) 1"

	End Sub
	
	Private Sub Command8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Enter
		On Error Resume Next
		
		' Red marks the focused button, and Leave turns it back to green.
		Command8.BackColor = System.Drawing.Color.Red
	End Sub
	
	Private Sub Command8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Leave
		On Error Resume Next
		
		' OLE colours are stored as BGR, so &HFF00 gives full green with no red or blue.
		Command8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	
	Private Sub Command8_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command8.MouseDown
        On Error Resume Next
        SK_FrmReplaceInOut_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(eventArgs.Button * &H100000, 0, VB6.TwipsToPixelsX(eventArgs.X), VB6.TwipsToPixelsY(eventArgs.Y), 0))
	End Sub
	Private Sub Command8_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command8.MouseMove
        On Error Resume Next
        Dim ToolTipText As String
        ToolTipText = ""
    End Sub
	Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
		On Error Resume Next
		
		' Works like Command8_Click but for products: it sets ProductCre and hands Text53 to
		' globalPrdCtr before opening product entry through the MDI menu handler.
		ProductCre = 1
		globalPrdCtr = Text53
		MDIForm1.mnuprdent_Click(Nothing, New System.EventArgs())
	End Sub
	
	Private Sub Command9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Enter
		On Error Resume Next
		
		Command9.BackColor = System.Drawing.Color.Red
	End Sub
	
	Private Sub Command9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Leave
		On Error Resume Next
		
		Command9.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	
	Private Sub Command9_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command9.MouseDown
        On Error Resume Next
        SK_FrmReplaceInOut_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(eventArgs.Button * &H100000, 0, VB6.TwipsToPixelsX(eventArgs.X), VB6.TwipsToPixelsY(eventArgs.Y), 0))
    End Sub
	Private Sub Command9_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command9.MouseMove
        On Error Resume Next
        Dim ToolTipText As String
        ToolTipText = ""
    End Sub
    Private Sub SK_FrmReplaceInOut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Click

        On Error Resume Next

        ' Each click on the form body checks both product selections again, pairing Text38 with
        ' Check8 and Text53 with Check10.
        Sk_RevalidateProdSelection(Me, Text38, Check8)

        Sk_RevalidateProdSelection(Me, Text53, Check10)

    End Sub
	
	Private Sub SK_FrmReplaceInOut_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next

        ' Does the same two checks as the Click handler, so a key press on the form gives the same
        ' result as a click.
        Sk_RevalidateProdSelection(Me, Text38, Check8)

        Sk_RevalidateProdSelection(Me, Text53, Check10)

    End Sub

	Private Sub SK_FrmReplaceInOut_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
		On Error Resume Next
		
		' Passes the character code of the key and Check1 to RejectValidate.
		RejectValidate(Asc(eventArgs.KeyChar), Check1)
	End Sub
    Private Sub SK_FrmReplaceInOut_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        On Error Resume Next
        ' Chooses the date mask. DMY mode uses a full day/month/year date, and any other mode uses
        ' month/year only. MaskEdBox10's Validating handler relies on this choice to recognise a
        ' blank box.
        If UseDateInDMY Then
            MaskEdBox2.Mask = "##/##/####"
            MaskEdBox10.Mask = "##/##/####"
        Else
            MaskEdBox2.Mask = "##/####"
            MaskEdBox10.Mask = "##/####"
        End If

        ' Sk_PrepareRplInOutForm receives the whole form and runs after the masks are set.
        Sk_PrepareRplInOutForm(Me)

        ' With CausesValidation off, clicking these two buttons does not raise Validating on the
        ' focused control. A date box whose Validating sets Cancel would otherwise keep focus and
        ' block the click.
        Command1.CausesValidation = False
        Command12.CausesValidation = False

        ' Resizing comes last, after the form has been prepared.
        asResizeForm(Me, False, 0, 0)


    End Sub

    Private Sub SK_FrmReplaceInOut_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        On Error Resume Next
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            ' Passes the screen caption and the menu handler name "mnusetreplinout_Click" to the
            ' favourites menu helper, with the "MDI" target.
            asShowFavouritMenu(Me, "Replacement IN-OUT Entry", "mnusetreplinout_Click", "MDI")
        End If

    End Sub

    Private Sub SK_FrmReplaceInOut_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next

        ' On close, SK_CheckMultiIntSno is called for the "replacein" table with columns creditno
        ' and pcode, and then for "replaceout" with Invno and pcode, using each table's pair of
        ' text boxes.
        SK_CheckMultiIntSno(Text1, Text67, "creditno", "pcode", "replacein", G_Con, "")
        SK_CheckMultiIntSno(Text37, Text68, "Invno", "pcode", "replaceout", G_Con, "")
        ' Drill-down closing is done in one of two ways: an upload of the display stack if it was
        ' changed, or else a step back to the previous form on the stack.
        If drildownvar = True Then
            If upstackmodify = True Then
                ' UpLoadStack's result is kept in checkUpLoadStack, and upstackmodify is cleared
                ' so the next close does not upload again.
                checkUpLoadStack = UpLoadStack()
                upstackmodify = False
                chkvar = True
            Else
                If drildownvar = True Then
                    ' Steps the stack down by one and shows the form stored at that new index,
                    ' maximized. For example, if DispStack is 3 it becomes 2, and DispRecord(2, 1)
                    ' is brought to the front.
                    DispStack = DispStack - 1
                    Dim frm As Form
                    frm = DispRecord(DispStack, 1)
                    frm.BringToFront()
                    frm.WindowState = FormWindowState.Maximized
                    chkvar = True
                End If
            End If

        End If
    End Sub
    Private Sub Label28_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label28.Click
        On Error Resume Next
        Dim K_strSec As String = String.Empty
        K_strSec = K_Mod_OPT_GROUP_FUNCTION.K_Return_Group(LoginOperator)
        ' Only operators whose group, trimmed and in lower case, is "admin", or the operator named
        ' "Programmer", can rename this caption. Every other operator's click does nothing.
        If Trim(LCase(K_strSec)) = "admin" Or LoginOperator = "Programmer" Then
            ' While the overlay editor is open, further label clicks are ignored, so MasCtrlName
            ' cannot switch to another label during an edit.
            If Text79.Visible = True Then Exit Sub
            ' MasCtrlName records which label the overlay text box is editing. Labels 28, 31, 32,
            ' 38, 39 and 51 share Text79, and Labels 41 to 47 share Text88.
            MasCtrlName = Label28.Name
            Text79.Visible = True
            ' The text box takes the label's position and size so that it covers the caption
            ' exactly, and then gets focus with the current caption loaded.
            Text79.Top = Label28.Top
            Text79.Left = Label28.Left
            Text79.Width = Label28.Width
            Text79.Height = Label28.Height
            Text79.Focus()
            Text79.Text = Label28.Text

        End If
        K_strSec = Nothing
    End Sub
    Private Sub Label31_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label31.Click
        On Error Resume Next
        Dim K_strSec As String = String.Empty
        K_strSec = K_Mod_OPT_GROUP_FUNCTION.K_Return_Group(LoginOperator)
        ' Same admin-only in-place edit as Label28_Click, using Text79 over Label31.
        If Trim(LCase(K_strSec)) = "admin" Or LoginOperator = "Programmer" Then
            If Text79.Visible = True Then Exit Sub
            MasCtrlName = Label31.Name
            Text79.Visible = True
            Text79.Top = Label31.Top
            Text79.Left = Label31.Left
            Text79.Width = Label31.Width
            Text79.Height = Label31.Height
            Text79.Focus()
            Text79.Text = Label31.Text

        End If
        K_strSec = Nothing
    End Sub
    Private Sub Label32_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label32.Click
        On Error Resume Next
        Dim K_strSec As String = String.Empty
        K_strSec = K_Mod_OPT_GROUP_FUNCTION.K_Return_Group(LoginOperator)
        ' Same admin-only in-place edit as Label28_Click, using Text79 over Label32.
        If Trim(LCase(K_strSec)) = "admin" Or LoginOperator = "Programmer" Then
            If Text79.Visible = True Then Exit Sub
            MasCtrlName = Label32.Name
            Text79.Visible = True
            Text79.Top = Label32.Top
            Text79.Left = Label32.Left
            Text79.Width = Label32.Width
            Text79.Height = Label32.Height
            Text79.Focus()
            Text79.Text = Label32.Text

        End If
        K_strSec = Nothing
    End Sub

	Private Sub Label38_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label38.Click
		On Error Resume Next
		Dim K_strSec As String
		K_strSec = K_Mod_OPT_GROUP_FUNCTION.K_Return_Group(LoginOperator)
		' Same admin-only in-place edit as Label28_Click, using Text79 over Label38.
		If Trim(LCase(K_strSec)) = "admin" Or LoginOperator = "Programmer" Then
			If Text79.Visible = True Then Exit Sub
			MasCtrlName = Label38.Name
			Text79.Visible = True
			Text79.Top = Label38.Top
			Text79.Left = Label38.Left
			Text79.Width = Label38.Width
			Text79.Height = Label38.Height
			Text79.Focus()
			Text79.Text = Label38.Text
			
		End If
		K_strSec = vbNullString
	End Sub
	
	Private Sub Label39_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label39.Click
		On Error Resume Next
		Dim K_strSec As String
		K_strSec = K_Mod_OPT_GROUP_FUNCTION.K_Return_Group(LoginOperator)
		' Same admin-only in-place edit as Label28_Click, using Text79 over Label39.
		If Trim(LCase(K_strSec)) = "admin" Or LoginOperator = "Programmer" Then
			If Text79.Visible = True Then Exit Sub
			MasCtrlName = Label39.Name
			Text79.Visible = True
			Text79.Top = Label39.Top
			Text79.Left = Label39.Left
			Text79.Width = Label39.Width
			Text79.Height = Label39.Height
			Text79.Focus()
			Text79.Text = Label39.Text
			
		End If
		K_strSec = vbNullString
	End Sub
	
	Private Sub Label41_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label41.Click
		On Error Resume Next
		Dim KS_strSec As String
		KS_strSec = K_Mod_OPT_GROUP_FUNCTION.K_Return_Group(LoginOperator)
		' Same check as Label28_Click, but this label uses the second overlay box, Text88. Its
		' visibility alone decides whether a new edit can start.
		If Trim(LCase(KS_strSec)) = "admin" Or LoginOperator = "Programmer" Then
			If Text88.Visible = True Then Exit Sub
			MasCtrlName = Label41.Name
			Text88.Visible = True
			Text88.Top = Label41.Top
			Text88.Left = Label41.Left
			Text88.Width = Label41.Width
			Text88.Height = Label41.Height
			Text88.Focus()
			Text88.Text = Label41.Text
		End If
		KS_strSec = vbNullString
	End Sub
	
	Private Sub Label42_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label42.Click
		On Error Resume Next
		Dim KS_strSec As String
		KS_strSec = K_Mod_OPT_GROUP_FUNCTION.K_Return_Group(LoginOperator)
		' Same admin-only in-place edit through Text88, for Label42.
		If Trim(LCase(KS_strSec)) = "admin" Or LoginOperator = "Programmer" Then
			If Text88.Visible = True Then Exit Sub
			MasCtrlName = Label42.Name
			Text88.Visible = True
			Text88.Top = Label42.Top
			Text88.Left = Label42.Left
			Text88.Width = Label42.Width
			Text88.Height = Label42.Height
			Text88.Focus()
			Text88.Text = Label42.Text
		End If
		KS_strSec = vbNullString
	End Sub
	
	Private Sub Label43_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label43.Click
		On Error Resume Next
		Dim KS_strSec As String
		KS_strSec = K_Mod_OPT_GROUP_FUNCTION.K_Return_Group(LoginOperator)
		' Same admin-only in-place edit through Text88, for Label43.
		If Trim(LCase(KS_strSec)) = "admin" Or LoginOperator = "Programmer" Then
			If Text88.Visible = True Then Exit Sub
			MasCtrlName = Label43.Name
			Text88.Visible = True
			Text88.Top = Label43.Top
			Text88.Left = Label43.Left
			Text88.Width = Label43.Width
			Text88.Height = Label43.Height
			Text88.Focus()
			Text88.Text = Label43.Text
		End If
		KS_strSec = vbNullString
	End Sub
	
	Private Sub Label44_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label44.Click
		On Error Resume Next
		Dim KS_strSec As String
		KS_strSec = K_Mod_OPT_GROUP_FUNCTION.K_Return_Group(LoginOperator)
		' Same admin-only in-place edit through Text88, for Label44.
		If Trim(LCase(KS_strSec)) = "admin" Or LoginOperator = "Programmer" Then
			If Text88.Visible = True Then Exit Sub
			MasCtrlName = Label44.Name
			Text88.Visible = True
			Text88.Top = Label44.Top
			Text88.Left = Label44.Left
			Text88.Width = Label44.Width
			Text88.Height = Label44.Height
			Text88.Focus()
			Text88.Text = Label44.Text
		End If
		KS_strSec = vbNullString
	End Sub
	
	Private Sub Label45_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label45.Click
		On Error Resume Next
		Dim KS_strSec As String
		KS_strSec = K_Mod_OPT_GROUP_FUNCTION.K_Return_Group(LoginOperator)
		' Same admin-only in-place edit through Text88, for Label45.
		If Trim(LCase(KS_strSec)) = "admin" Or LoginOperator = "Programmer" Then
			If Text88.Visible = True Then Exit Sub
			MasCtrlName = Label45.Name
			Text88.Visible = True
			Text88.Top = Label45.Top
			Text88.Left = Label45.Left
			Text88.Width = Label45.Width
			Text88.Height = Label45.Height
			Text88.Focus()
			Text88.Text = Label45.Text
		End If
		KS_strSec = vbNullString
	End Sub
	
	Private Sub Label46_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label46.Click
		On Error Resume Next
		Dim KS_strSec As String
		KS_strSec = K_Mod_OPT_GROUP_FUNCTION.K_Return_Group(LoginOperator)
		' Same admin-only in-place edit through Text88, for Label46.
		If Trim(LCase(KS_strSec)) = "admin" Or LoginOperator = "Programmer" Then
			If Text88.Visible = True Then Exit Sub
			MasCtrlName = Label46.Name
			Text88.Visible = True
			Text88.Top = Label46.Top
			Text88.Left = Label46.Left
			Text88.Width = Label46.Width
			Text88.Height = Label46.Height
			Text88.Focus()
			Text88.Text = Label46.Text
		End If
		KS_strSec = vbNullString
	End Sub
	
	Private Sub Label47_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label47.Click
		On Error Resume Next
		Dim KS_strSec As String
		KS_strSec = K_Mod_OPT_GROUP_FUNCTION.K_Return_Group(LoginOperator)
		' Same admin-only in-place edit through Text88, for Label47.
		If Trim(LCase(KS_strSec)) = "admin" Or LoginOperator = "Programmer" Then
			If Text88.Visible = True Then Exit Sub
			MasCtrlName = Label47.Name
			Text88.Visible = True
			Text88.Top = Label47.Top
			Text88.Left = Label47.Left
			Text88.Width = Label47.Width
			Text88.Height = Label47.Height
			Text88.Focus()
			Text88.Text = Label47.Text
		End If
		KS_strSec = vbNullString
	End Sub
	
	Private Sub Label51_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label51.Click
		On Error Resume Next
		Dim KS_strSec As String
		KS_strSec = K_Mod_OPT_GROUP_FUNCTION.K_Return_Group(LoginOperator)
		' Label51 uses Text79, like Labels 28 to 39, and not Text88 like the labels near it in
		' number.
		If Trim(LCase(KS_strSec)) = "admin" Or LoginOperator = "Programmer" Then
			If Text79.Visible = True Then Exit Sub
			MasCtrlName = Label51.Name
			Text79.Visible = True
			Text79.Top = Label51.Top
			Text79.Left = Label51.Left
			Text79.Width = Label51.Width
			Text79.Height = Label51.Height
			Text79.Focus()
			Text79.Text = Label51.Text
		End If
		KS_strSec = vbNullString
	End Sub


	Private Sub MaskEdBox1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Enter
		On Error Resume Next
		' Selecting all the text means typing replaces the whole date, and lime marks the box that
		' has focus.
		MaskEdBox1.SelectAll()
		MaskEdBox1.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub MaskEdBox1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox1.KeyDown
		On Error Resume Next
        Keyb(eventArgs)

	End Sub
	
	Private Sub MaskEdBox1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox1.KeyPress
		On Error Resume Next
		' On Enter (code 13), Sk_Fulldate completes the date before KeyF sees the key.
		If Asc(eventArgs.KeyChar) = 13 Then
			Sk_Fulldate(MaskEdBox1)
		End If
        KeyF(eventArgs)
		
	End Sub
	
	Private Sub MaskEdBox1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Leave
		On Error Resume Next
		MaskEdBox1.BackColor = System.Drawing.Color.White
	End Sub
	
	Private Sub MaskEdBox1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox1.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim i As Integer
		On Error Resume Next
		' A box that is still blank passes, but a part-typed value that is not a date keeps focus.
		' A real date is then checked by DateCheck, where a return value of 1 keeps focus, and
		' DateFormat rewrites the text.
		If Not IsDate(MaskEdBox1.Text) Then
			If IsMaskDateBlank(MaskEdBox1) = False Then Cancel = True
		Else
			i = DateCheck(MaskEdBox1)
			If i = 1 Then Cancel = True
			MaskEdBox1.Text = DateFormat(MaskEdBox1)
		End If
		eventArgs.Cancel = Cancel
		i = 0
	End Sub
	
	Private Sub MaskEdBox10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox10.Enter
		On Error Resume Next
		MaskEdBox10.SelectAll()
		MaskEdBox10.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub MaskEdBox10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox10.KeyDown
		On Error Resume Next
        Keyb(eventArgs)

		' After the shared Keyb handling, PageUp moves focus back to Text53 and PageDown moves it
		' forward to Command10.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
			Text53.Focus()
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
			Command10.Focus()
		End If
	End Sub
	
	Private Sub MaskEdBox10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox10.KeyPress
		On Error Resume Next
        KeyF(eventArgs)

	End Sub
	
	Private Sub MaskEdBox10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox10.Leave
		On Error Resume Next
		On Error Resume Next

        MaskEdBox10.BackColor = System.Drawing.Color.White

        ' The text is first rewritten in the display format for the current mode. If CDate fails,
        ' On Error Resume Next skips the assignment, and the IsDate check below then leaves the
        ' handler without any expiry warning.
        MaskEdBox10.Text = Format(CDate(MaskEdBox10.Text), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
        If IsDate(MaskEdBox10.Text) = False Then Exit Sub
        ' With Option Strict Off, the text is turned into a date to compare it with the current
        ' time. A past expiry gives a plain message and sends focus back to the box.
        If MaskEdBox10.Text < Now Then
            MaskEdBox10.Focus()
            MsgBox("Please Check The Expiry For This Batch !!! Expiry is " & Format(CDate(MaskEdBox10.Text), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
        Else
            Dim Resp As MsgBoxResult
            ' An expiry not yet past but on or before today plus the "nearexpirydays" parameter
            ' asks OK or Cancel. For example, with the parameter set to 30, any expiry from now up
            ' to 30 days ahead asks for confirmation.
            If MaskEdBox10.Text <= Today.AddDays(Val(GetParameterDataTable("nearexpirydays", False, 0).ToString())) Then

                ' When "defaultmboxcancel" is true, DefaultButton2 makes Cancel the preselected
                ' button, so pressing Enter rejects the expiry.
                If GetParameterDataTable("defaultmboxcancel", False, 0) = True Then
                    Resp = MsgBox("Please Check The Expiry For This Batch !!! Expiry is " & Format(CDate(MaskEdBox10.Text), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")), MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2)
                Else
                    Resp = MsgBox("Please Check The Expiry For This Batch !!! Expiry is " & Format(CDate(MaskEdBox10.Text), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")), MsgBoxStyle.OkCancel)
                End If

                ' Cancel sends focus back to the box so the expiry can be corrected, and OK lets
                ' the user move on.
                If Resp = MsgBoxResult.Cancel Then
                    MaskEdBox10.Focus()
                    Exit Sub
                End If

            End If
        End If

    End Sub
	
	Private Sub MaskEdBox10_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox10.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		On Error Resume Next
		' With spaces removed, a blank mask is only its separators: "//" for the day/month/year
		' mask and "/" for month/year. A blank box passes, and any other text must pass
		' Sk_MaskValidateMMYY or the box keeps focus.
		If MaskEdBox10.Text.Replace(" ", "") = If(UseDateInDMY, "//", "/") Then
		Else
			If Sk_MaskValidateMMYY(MaskEdBox10) = False Then Cancel = True
			eventArgs.Cancel = Cancel
		End If
	End Sub
	
	Private Sub MaskEdBox2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox2.Enter
		On Error Resume Next
		' Same focus behaviour as MaskEdBox1: select all and show lime while the box has focus.
		MaskEdBox2.SelectAll()
		MaskEdBox2.BackColor = System.Drawing.Color.Lime
	End Sub
	
End Class
