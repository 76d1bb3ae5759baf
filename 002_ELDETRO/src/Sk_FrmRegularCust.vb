' Runs a data-entry screen for regular-customer records: a serial number in Text1 with its date in
' MaskEdBox1, a party in Text2, a doctor in Text3, a date range in MaskEdBox2 and MaskEdBox3,
' products picked in Text4 and listed in MSHFlexGrid1, and remarks in Text8. Loading, saving,
' deleting and grid edits are handed to module routines that receive the form itself. The handlers
' here check each field, open multi-column pick lists built from fixed SQL over G_Con, and move
' focus with Enter, Escape, Down arrow and Ctrl+A. Text1's number must be reservable for this
' computer before it is saved, and it is checked again when the form closes.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports DateFormatDll
Friend Class Sk_FrmRegularCust
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Set to zero each time the form loads, before SK_PrepareRegularCustForm runs.
	''' </summary>
	Dim P_PrdCount As Integer
	''' <summary>
	''' Because of the New in its declaration, this selection form is created when this form is
	''' constructed, so each instance of this form owns its own copy.
	''' </summary>
	Dim P_ProdForm As New SK_FrmProdSelectionUnv
	
	''' <summary>
	''' Nothing happens unless the user answers Yes, so a No or a dismissed box leaves the form open
	''' with all entries as they were.
	''' </summary>
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        If MsgBox("Close ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Regular Customer") = MsgBoxResult.Yes Then
            ' Closing a form validates the focused control, and several Validating handlers here
            ' set Cancel (for example Text2 with an unknown party name), which would stop the
            ' close. Turning automatic validation off first lets a confirmed close go through
            ' whatever the fields hold.
            Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
            Me.Close()
        End If
	End Sub
	
	''' <summary>
	''' Works with the matching Leave handler to give the focused button a different back colour;
	''' Command1 to Command4 all pair Enter and Leave this way with the same two OLE colour values.
	''' </summary>
	Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        On Error Resume Next
        Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
    End Sub
	
	Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
	
	''' <summary>
	''' Escape (key code 27) on any of the first three buttons sends focus back to the serial number
	''' in Text1; every other key is left alone.
	''' </summary>
	Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Select Case KeyCode
            Case 27
                Text1.Focus()

        End Select
    End Sub
	
	''' <summary>
	''' Saving is done entirely by Sk_AcceptRegularCustno, which is given the whole form so it can
	''' read the fields and the grid.
	''' </summary>
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Sk_AcceptRegularCustno(Me, Nothing)
    End Sub
	
	Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
    End Sub
	
	Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
	
	Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Select Case KeyCode
            Case 27
                Text1.Focus()

        End Select
    End Sub
	
	''' <summary>
	''' Deletion of the current entry is left to Sk_DeleteRegularCustno, which receives the form.
	''' </summary>
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Sk_DeleteRegularCustno(Me)
    End Sub
	
	Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
        On Error Resume Next
        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
    End Sub
	
	Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
        On Error Resume Next
        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
	
	Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Select Case KeyCode
            Case 27
                Text1.Focus()

        End Select
    End Sub
	
	''' <summary>
	''' SK_FillRegularCustdetail receives the form and does all the work for this button.
	''' </summary>
	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        On Error Resume Next
        SK_FillRegularCustdetail(Me)
    End Sub
	
	Private Sub Command4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Enter
        On Error Resume Next
        Command4.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
    End Sub
	
	Private Sub Command4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Leave
        On Error Resume Next
        Command4.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
	
	''' <summary>
	''' Calls the same routine as Command2, but passes the number 1 as the first argument in place
	''' of the form.
	''' </summary>
	Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        On Error Resume Next
        Sk_AcceptRegularCustno(1, Nothing)
    End Sub
	
	''' <summary>
	''' The other form is shown first, and only then is this form set as its MDI parent.
	''' </summary>
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        On Error Resume Next
        CK_RefBy_230509.Show()
        CK_RefBy_230509.MdiParent = Me
    End Sub
	
	''' <summary>
	''' Command6, Command7 and Command9 use the named colours Red on focus and Lime on leave instead
	''' of the OLE values used by Command1 to Command4.
	''' </summary>
	Private Sub Command6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Enter
        On Error Resume Next
        Command6.BackColor = System.Drawing.Color.Red
    End Sub
	
	Private Sub Command6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Leave
        On Error Resume Next
        Command6.BackColor = System.Drawing.Color.Lime
    End Sub
	
	''' <summary>
	''' ProductCre is set to 1 and Text4 is handed to globalPrdCtr before the main window's
	''' mnuprdent menu item is fired through PerformClick, so both values are already in place when
	''' that menu item's handler runs.
	''' </summary>
	Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        On Error Resume Next
        ProductCre = 1
        globalPrdCtr = Text4
        MDIForm1.mnuprdent.PerformClick()
    End Sub
	
	Private Sub Command7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Enter
        On Error Resume Next
        Command7.BackColor = System.Drawing.Color.Red
    End Sub
	
	Private Sub Command7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Leave
        On Error Resume Next
        Command7.BackColor = System.Drawing.Color.Lime
    End Sub
	
	''' <summary>
	''' Prepares Form16 before the party-entry menu handler runs. ToChild gets both window handles,
	''' PartyCre is set to 1, and Form16's group combo and group number are filled in. The menu's
	''' Click handler is then called directly with a fresh EventArgs. Focus goes to Text2 before
	''' that call, and again afterwards only when PartyCre reads 0 once the call returns.
	''' </summary>
	Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        On Error Resume Next
        ToChild(Me.Handle.ToInt32, Form16.Handle.ToInt32)
        PartyCre = 1
        Form16.Combo2.Text = "PARTY(Sundry Deb)"
        Form16.TxtgroupNo.Text = CStr(1)
        Text2.Focus()
        MDIForm1.mnupartyent_Click(Nothing, New System.EventArgs())
        If PartyCre = 0 Then
            Text2.Focus()
        End If
    End Sub
	
	Private Sub Command9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Enter
        On Error Resume Next
        Command9.BackColor = System.Drawing.Color.Red
    End Sub
	
	Private Sub Command9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Leave
        On Error Resume Next
        Command9.BackColor = System.Drawing.Color.Lime
    End Sub
	
	''' <summary>
	''' Clicking the bare surface of the form re-runs Sk_RevalidateProdSelection with the product
	''' field Text4 and Check3.
	''' </summary>
	Private Sub Sk_FrmRegularCust_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Click
        On Error Resume Next
        Sk_RevalidateProdSelection(Me, Text4, Check3)
	End Sub
	
	''' <summary>
	''' Each key that reaches this form-level handler triggers the same product revalidation as a
	''' click, whatever the key.
	''' </summary>
	Private Sub Sk_FrmRegularCust_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Sk_RevalidateProdSelection(Me, Text4, Check3)
    End Sub
	
	''' <summary>
	''' Each character that reaches the form-level KeyPress is handed to RejectValidate together
	''' with Check1.
	''' </summary>
	Private Sub Sk_FrmRegularCust_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        RejectValidate(KeyAscii, Check1)
    End Sub
	
	''' <summary>
	''' The form is set up by SK_PrepareRegularCustForm first. The focus and tab-order settings that
	''' follow are applied after it, so they are the ones that take effect.
	''' </summary>
	Private Sub Sk_FrmRegularCust_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        P_PrdCount = 0
        SK_PrepareRegularCustForm(Me)
        ' With CausesValidation off, moving focus to the Close button does not fire the Validating
        ' event of the field being left, so an invalid field cannot keep the user from reaching
        ' Close.
        Command1.CausesValidation = False
        ' Text1 and MaskEdBox1 start outside the tab order so Tab skips them at first; Text2_Enter
        ' puts both back in once Text2 receives focus.
        Text1.TabStop = False
        MaskEdBox1.TabStop = False
        Text2.Focus()
    End Sub

    ''' <summary>
    ''' On close, runs the same SK_CheckMultiIntSno call that Text1_TextChanged makes on the current
    ''' serial number. JK_FormClosed also handles this event.
    ''' </summary>
    Private Sub Sk_FrmRegularCust_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        SK_CheckMultiIntSno(Text1, Text9, "Sno", "pcode", "RegularCust", G_Con, "")
    End Sub
	
	''' <summary>
	''' Selecting all the text on entry means the first typed character replaces the whole date
	''' rather than being inserted into it.
	''' </summary>
	Private Sub MaskEdBox1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Enter
        On Error Resume Next
        MaskEdBox1.SelectAll()
        MaskEdBox1.BackColor = Color.Lime
    End Sub
	
	''' <summary>
	''' Keyb sees every key first. Then Down arrow (40) sends a Tab to move to the next control in
	''' tab order, and Escape (27) jumps to Text5.
	''' </summary>
	Private Sub MaskEdBox1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox1.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Keyb(eventArgs)
        If KeyCode = 40 Then
            SendKeys.Send(vbTab)
        End If
        If KeyCode = 27 Then
            Text5.Focus()
        End If
    End Sub
	
	''' <summary>
	''' Enter (13) runs Sk_Fulldate on the box before KeyF is handed the key, so the date is
	''' completed first.
	''' </summary>
	Private Sub MaskEdBox1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox1.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            Sk_Fulldate(MaskEdBox1)
        End If
        KeyF(eventArgs)
    End Sub
	
	Private Sub MaskEdBox1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Leave
        MaskEdBox1.BackColor = System.Drawing.Color.White
    End Sub
	
	''' <summary>
	''' Normalises the text with Sk_MaskDateConversion and then handles three cases. Text that is
	''' neither a date nor a blank mask is rejected and focus is put back. A blank mask is accepted
	''' as it is. A real date is accepted unless DateCheck returns 1, and in both outcomes the text
	''' is rewritten in dd/MM/yyyy form.
	''' </summary>
	Private Sub MaskEdBox1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox1.Validating
        On Error Resume Next
        MaskEdBox1.Text = Sk_MaskDateConversion(MaskEdBox1.Text)
        If Not IsDate(MaskEdBox1.Text) Then
            If Not IsMaskDateBlank(MaskEdBox1) Then
                eventArgs.Cancel = True
                MaskEdBox1.Focus()
            End If
        Else
            If DateCheck(MaskEdBox1) = 1 Then
                eventArgs.Cancel = True
            End If
            MaskEdBox1.Text = DateFormat(MaskEdBox1)
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub
	
	''' <summary>
	''' Selects the whole mask on entry so that typing overwrites the From date.
	''' </summary>
	Private Sub MaskEdBox2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox2.Enter
        On Error Resume Next
        MaskEdBox2.SelectAll()
    End Sub
	
	''' <summary>
	''' Down arrow (40) moves on with a Tab after Keyb has seen the key; unlike MaskEdBox1, Escape
	''' has no special target here.
	''' </summary>
	Private Sub MaskEdBox2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox2.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Keyb(eventArgs)
        If KeyCode = 40 Then
            SendKeys.Send(vbTab)
        End If
    End Sub
	
	''' <summary>
	''' Enter completes the date through Sk_Fulldate before the key goes on to KeyF, the same as in
	''' MaskEdBox1.
	''' </summary>
	Private Sub MaskEdBox2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox2.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            Sk_Fulldate(MaskEdBox2)
        End If
        KeyF(eventArgs)
    End Sub
	
	''' <summary>
	''' Same three cases as MaskEdBox1; this box holds the From date that MaskEdBox3 is compared
	''' against.
	''' </summary>
	Private Sub MaskEdBox2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox2.Validating
        On Error Resume Next
        MaskEdBox2.Text = Sk_MaskDateConversion(MaskEdBox2.Text)
        If Not IsDate(MaskEdBox2.Text) Then
            If Not IsMaskDateBlank(MaskEdBox2) Then
                eventArgs.Cancel = True
                MaskEdBox2.Focus()
            End If
        Else
            If DateCheck(MaskEdBox2) = 1 Then
                eventArgs.Cancel = True
            End If
            MaskEdBox2.Text = DateFormat(MaskEdBox2)
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub
	
	Private Sub MaskEdBox3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox3.Enter
        On Error Resume Next
        MaskEdBox3.SelectAll()
    End Sub
	
	Private Sub MaskEdBox3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox3.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Keyb(eventArgs)
        If KeyCode = 40 Then
            SendKeys.Send(vbTab)
        End If
    End Sub
	
	Private Sub MaskEdBox3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox3.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            Sk_Fulldate(MaskEdBox3)
        End If
        KeyF(eventArgs)
    End Sub
	
	''' <summary>
	''' Unlike the first two boxes, DateCheck is not called here. Instead, a valid To date earlier
	''' than a valid From date in MaskEdBox2 is refused with a message. Equal dates pass because the
	''' test is strictly less-than, and a blank or invalid From date skips the comparison.
	''' </summary>
	Private Sub MaskEdBox3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox3.Validating
        On Error Resume Next
        MaskEdBox3.Text = Sk_MaskDateConversion(MaskEdBox3.Text)
        If Not IsDate(MaskEdBox3.Text) Then
            If Not IsMaskDateBlank(MaskEdBox3) Then
                eventArgs.Cancel = True
                MaskEdBox3.Focus()
            End If
        Else
            ' Reformatting comes before the comparison, so both CDate calls read text in the same
            ' dd/MM/yyyy shape under the same culture.
            MaskEdBox3.Text = DateFormat(MaskEdBox3)
            If IsDate(MaskEdBox2.Text) Then
                If CDate(MaskEdBox3.Text) < CDate(MaskEdBox2.Text) Then
                    MsgBox("Please Enter The To Date Greater Than From Date")
                    eventArgs.Cancel = True
                End If
            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub
	
	''' <summary>
	''' Parses the control's Text with CDate under the current culture and returns it in dd/MM/yyyy
	''' form, with day and month padded to two digits and the year to four. Every caller here
	''' reaches it only after IsDate has accepted the text. The parameter is a late-bound Object,
	''' which Option Strict Off allows, so any control with a Text property can be passed.
	''' </summary>
	Function DateFormat(ByRef target As Object) As Object
        On Error Resume Next
        Dim str As String = String.Empty
        str = target.Text
        DateFormat = Format(CDate(target.Text), "dd/MM/yyyy")
        str = Nothing
    End Function

    ''' <summary>
    ''' A double-click on the grid hands the whole form to SK_RemoveRegularCustdetailItem, which
    ''' removes the product line.
    ''' </summary>
    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
        On Error Resume Next
        SK_RemoveRegularCustdetailItem(Me)
    End Sub

    ''' <summary>
    ''' Enter (13) in the grid does the same as a double-click, so lines can be removed from the
    ''' keyboard.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        On Error Resume Next
        If eventArgs.keyAscii = 13 Then
            SK_RemoveRegularCustdetailItem(Me)
        End If
    End Sub

    ''' <summary>
    ''' Row 0 is never coloured. Only cells in rows 1 and up get the yellow highlight, which
    ''' LeaveCell and Leave reset to white.
    ''' </summary>
    Private Sub MSHFlexGrid1_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.EnterCell
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        End If
    End Sub

    ''' <summary>
    ''' Colours the current cell when the grid itself gains focus, since EnterCell alone does not
    ''' cover that case.
    ''' </summary>
    Private Sub MSHFlexGrid1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Enter
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        End If
    End Sub

    ''' <summary>
    ''' The grid control passes modifier keys as a bit mask in shift, with 2 set for Ctrl. For
    ''' Ctrl+A, shift is 2, 2 And 2 gives 2, and ctrl is True, so focus returns to Text4. Escape
    ''' goes to Text8 whatever modifiers are held.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        On Error Resume Next
        Dim ctrl As Object = (eventArgs.shift And 2) > 0
        If eventArgs.keyCode = System.Windows.Forms.Keys.A Then
            If ctrl Then
                Text4.Focus()
            End If
        End If
        If eventArgs.keyCode = 27 Then
            Text8.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Clears the highlight from the cell being left, again skipping row 0.
    ''' </summary>
    Private Sub MSHFlexGrid1_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.LeaveCell
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
        End If
    End Sub

    Private Sub MSHFlexGrid1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Leave
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
        End If
    End Sub

    ''' <summary>
    ''' Runs on every change to Text1, including each typed digit and any text set by code. The
    ''' number is checked and saved through the serial-number routines, and Sk_GetRegularCustno then
    ''' loads whatever record matches it.
    ''' </summary>
    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        On Error Resume Next
        SK_CheckMultiIntSno(Text1, Text9, "Sno", "pcode", "RegularCust", G_Con, "")
        SK_SavemultiIntSno(Text1, "Sno", "RegularCust", G_Con, "")
        Sk_GetRegularCustno(Me)
    End Sub

    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        Text1.SelectAll()
        Text1.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Escape (27) runs the same reserve-then-save sequence as Text1_Validating, but on success it
    ''' moves focus straight to Text4. The computer name is passed to Sk_MultiIntNoCreatable and
    ''' shown in the message when the number cannot be used.
    ''' </summary>
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim reserve As Boolean
        Dim computer As String = String.Empty
        computer = My.Computer.Name
        Select Case KeyCode
            Case 27
                reserve = Sk_MultiIntNoCreatable(Text1, "Sno", "pcode", "RegularCust", G_Con, computer, "", "")
                If reserve = False Then
                    MsgBox("Please Try Other No !!!" & vbCr & "No Reserved By " & computer & " ???", MsgBoxStyle.Information)
                    Text1.Focus()
                Else
                    ' Check2 works as a one-shot flag: the record is reloaded only when it is
                    ' checked, and it is cleared right afterwards so the next save does not reload
                    ' again.
                    If SK_SavemultiIntSno(Text1, "Sno", "RegularCust", G_Con, "") Then
                        If Not Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
                        Else
                            Sk_GetRegularCustno(Me)
                            Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
                        End If
                        Text4.Focus()
                    End If
                End If

        End Select
    End Sub

    ''' <summary>
    ''' The typed code passes through KeyValidate and is written back as the key character before
    ''' KeyF sees it, so KeyF always gets the filtered key.
    ''' </summary>
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(KeyValidate(KeyAscii))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Every released key goes to JK_PrevMultiIntSno, together with the date in MaskEdBox1 and the
    ''' Sdate column, before the F2 check below.
    ''' </summary>
    Private Sub Text1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Strsql As String = String.Empty
        Dim InfoCol As String = String.Empty
        Dim Strarr As String
        Dim k As String
        InfoCol = "Serial No,Entry Date,Customer Name,Ref.By Doctor"
        Strarr = "1200,1300,2000,2500"
        KeyCode = eventArgs.KeyCode
        JK_PrevMultiIntSno(eventArgs.KeyCode, Text1, "Sno", "pcode", "RegularCust", G_Con, MaskEdBox1.Text, "Sdate", 0)
        Select Case KeyCode
            ' F2 (113) opens a list of all regular customers ordered by date and then serial
            ' number, with the date formatted as dd/MM/yyyy inside the query. Both joins are inner
            ' joins, so only entries whose party and doctor both exist appear. The four captions
            ' in InfoCol match the four widths in Strarr.
            Case 113
                Strsql = "SELECT RegularCust.Sno, Format(RegularCust.Sdate,'dd/MM/yyyy') , party.pname As Customer, Doctor.Pname As Doctor FROM (RegularCust INNER JOIN party ON RegularCust.Pcode = party.pcode) INNER JOIN Doctor ON RegularCust.Doctorno = Doctor.sno Order By RegularCust.Sdate,RegularCust.Sno"
                Sk_MultiColSelectionWindow(Text1, Strsql, G_Con, Text1, InfoCol, Strarr, k, 1, 0, Nothing, "LIST OF REGULAR CUSTOMERS", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Text1.Focus()
        End Select
    End Sub

    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
        Text1.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Acts as the gate for leaving Text1. The number must be creatable for this computer and must
    ''' save through SK_SavemultiIntSno; either failure sets Cancel, which keeps focus in Text1.
    ''' Cancel starts from the incoming value, so this handler can only turn it on. On success, a
    ''' checked Check2 reloads the record and is then cleared.
    ''' </summary>
    Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim reserve As Boolean
        Dim computer As String = String.Empty
        computer = My.Computer.Name
        reserve = Sk_MultiIntNoCreatable(Text1, "Sno", "pcode", "RegularCust", G_Con, computer, "", "")
        If reserve = False Then
            MsgBox("Please Try Other No !!!" & vbCr & "No Reserved By " & computer & " ???", MsgBoxStyle.Information)
            Cancel = True

        Else
            If SK_SavemultiIntSno(Text1, "Sno", "RegularCust", G_Con, "") = False Then
                Cancel = True
            Else
                If Not Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
                Else
                    Sk_GetRegularCustno(Me)
                    Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
                End If
            End If
        End If

        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' A double-click always opens the party list, even when Text2 already holds a valid name,
    ''' whereas Enter opens it only for a blank or unknown name. The first query lists only parties
    ''' whose accounttype is 1, and the second lists every party and is passed as a separate
    ''' argument. The 18 captions, 18 widths and 18 flags line up with the 18 selected columns.
    ''' </summary>
    Private Sub Text2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.DoubleClick
        On Error Resume Next
        Dim Strsql As String = String.Empty
        Dim InfoCol As String = String.Empty
        Dim Newstrarr As String = String.Empty
        Dim Strarr2 As String = String.Empty
        Dim StrSql2 As String = String.Empty
        InfoCol = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,DISTRICT,PINCODE,PHONE1,PHONE2,PHONE3,BST NO,CST NO" _
                  & ",DL NO,FAX NO,EMAIL,GROUP UNDER,CONTACT PERSON"
        Newstrarr = "1000,3000,3000,3000,2000,2000,2000,2000,1500,1500,1500,2000,2000,2000,2000,2000,2000,3000"

        Strarr2 = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        ' Party is left-joined to groupaccount, and that result is on the preserved side of the
        ' right join to District, so parties with no matching group or district still appear, with
        ' blanks in those columns.
        Strsql = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2," _
                 & " Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1," _
                 & "Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno," _
                 & "Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson" _
                 & " From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno)" _
                 & " on Party.Partydistrict = District.Districtno" _
                 & " Where Party.accounttype = (1) Order By Party.Pname"
        StrSql2 = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2," _
              & " Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1," _
              & "Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno," _
              & "Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson" _
              & " From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno)" _
              & " on Party.Partydistrict = District.Districtno" _
              & " Order By Party.Pname"
        Sk_MultiColSelectionWindow(Text2, Strsql, G_Con, Text3, InfoCol, Newstrarr, Strarr2, 1, 0, Nothing, "PARTY SELECTION WINDOW", 0, 0, StrSql2, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        ' After the window closes, Sk_Strvalidate checks whatever name Text2 now holds against
        ' Party, passing Text10 along.
        Sk_Strvalidate(Text2, Text10, "Pcode", "pname", "Party", G_Con, "")
    End Sub

    ''' <summary>
    ''' Text1 and MaskEdBox1 rejoin the tab order here, undoing the Load setting once the party
    ''' field has had focus.
    ''' </summary>
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        Dim Prev_Rec As String
        Text2.SelectAll()
        If Text1.TabStop = False Then Text1.TabStop = True
        If MaskEdBox1.TabStop = False Then MaskEdBox1.TabStop = True
        Text2.BackColor = System.Drawing.Color.Lime
        If Not Prev_Rec = "" Then
            Text2.Text = Prev_Rec
        End If
        Prev_Rec = ""
    End Sub

    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' Works on the local KeyAscii rather than on the event. Lowercase codes 97 to 122 are turned
    ''' into capitals first; for example 'a' (97) becomes 'A' (65).
    ''' </summary>
    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim strsql As String = String.Empty
        Dim InfoCol As String = String.Empty
        Dim Newstrarr As String = String.Empty
        Dim Strarr2 As String = String.Empty
        Dim StrSql2 As String = String.Empty
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
        End If
        ' Enter opens the party list only when Text2 is blank or Sk_Strvalidate finds no match. A
        ' recognised name passes Enter on to KeyF instead.
        If KeyAscii = 13 Then
            If Text2.Text.Trim = "" Or Not Sk_Strvalidate(Text2, Text10, "Pcode", "pname", "Party", G_Con, "") Then
                InfoCol = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,DISTRICT,PINCODE,PHONE1,PHONE2,PHONE3,BST NO,CST NO" _
            & ",DL NO,FAX NO,EMAIL,GROUP UNDER,CONTACT PERSON"
                Newstrarr = "1000,3000,3000,3000,2000,2000,2000,2000,1500,1500,1500,2000,2000,2000,2000,2000,2000,3000"

                Strarr2 = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
                strsql = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2," _
                      & " Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1," _
                      & "Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno," _
                      & "Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson" _
                      & " From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno)" _
                      & " on Party.Partydistrict = District.Districtno" _
                      & " Where Party.accounttype = (1) Order By Party.Pname"
                StrSql2 = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2," _
                   & " Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1," _
                   & "Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno," _
                   & "Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson" _
                   & " From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno)" _
                   & " on Party.Partydistrict = District.Districtno" _
                   & " Order By Party.Pname"
                Sk_MultiColSelectionWindow(Text2, strsql, G_Con, Text3, InfoCol, Newstrarr, Strarr2, 1, 0, Nothing, "PARTY SELECTION WINDOW", 0, 0, StrSql2, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Sk_Strvalidate(Text2, Text10, "Pcode", "pname", "Party", G_Con, "")
            Else
                KeyF(eventArgs)
            End If
        End If
        ' The character is always rewritten from the local KeyAscii, so any earlier change to
        ' eventArgs.KeyChar in this handler, including one made by KeyF, is replaced. A code of 0
        ' is marked handled so that nothing is inserted.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        Text2.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    ''' <summary>
    ''' Keeps focus in Text2 until Sk_Strvalidate accepts the name against Party; there is no
    ''' separate blank test here.
    ''' </summary>
    Private Sub Text2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text2.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        If Not Sk_Strvalidate(Text2, Text10, "Pcode", "pname", "Party", G_Con, "") Then
            Cancel = True
        End If

        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' The doctor list passes the same query as both query arguments, listing every doctor by name.
    ''' MaskEdBox2 is passed where the party list passes Text3. The 9 captions, widths and flags
    ''' match the 9 selected columns.
    ''' </summary>
    Private Sub Text3_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.DoubleClick
        On Error Resume Next
        Dim Strsql As String
        Dim strsql2 As String
        Dim InfoCol As String
        Dim Strarr As String
        Dim Strarr2 As String
        InfoCol = "NO,DOCTOR NAME,ADDRESS1,ADDRESS2,CITY,PHONE,QUALIFICATION,REG NO,SPECIFICATION"
        Strarr = "1000,3000,3000,3000,2000,2000,2000,2000,2000"

        Strarr2 = "1,1,1,1,1,1,1,1,1"
        Strsql = "SELECT Doctor.sno, Doctor.Pname, Doctor.Address1, Doctor.Address2, Doctor.City, Doctor.phone1, Doctor.Qualification, Doctor.RegNo, Doctor.specname FROM Doctor Order By Doctor.Pname"
        strsql2 = Strsql
        Sk_MultiColSelectionWindow(Text3, Strsql, G_Con, MaskEdBox2, InfoCol, Strarr, Strarr2, 1, 0, Nothing, "DOCTOR SELECTION WINDOW", 0, 0, strsql2, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")

        ' Sk_StrValidate runs on Text3 after the window closes, against Doctor with Text11, so a
        ' name picked from the list is checked right away.
        Sk_Strvalidate(Text3, Text11, "Sno", "pname", "Doctor", G_Con, "")
    End Sub

    Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
        On Error Resume Next
        Dim Prev_Rec As String
        Text3.SelectAll()
        Text3.BackColor = System.Drawing.Color.Lime
        If Not Prev_Rec = "" Then
            Text3.Text = Prev_Rec
        End If
        Prev_Rec = ""
    End Sub

    Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' Capitals are produced by changing eventArgs.KeyChar directly instead of a local code. Enter
    ''' then opens the doctor list only for a blank or unmatched name, as in the party field.
    ''' </summary>
    Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        On Error Resume Next
        Dim Strsql As String = String.Empty
        Dim strsql2 As String
        Dim InfoCol As String
        Dim Strarr As String
        Dim Strarr2 As String
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If

        If Asc(eventArgs.KeyChar) = 13 Then
            If Text3.Text.Trim = "" Or Not Sk_Strvalidate(Text3, Text11, "Sno", "pname", "Doctor", G_Con, "") Then
                InfoCol = "NO,DOCTOR NAME,ADDRESS1,ADDRESS2,CITY,PHONE,QUALIFICATION,REG NO,SPECIFICATION"
                Strarr = "1000,3000,3000,3000,2000,2000,2000,2000,2000"

                Strarr2 = "1,1,1,1,1,1,1,1,1"
                Strsql = "SELECT Doctor.sno, Doctor.Pname, Doctor.Address1, Doctor.Address2, Doctor.City, Doctor.phone1, Doctor.Qualification, Doctor.RegNo, Doctor.specname FROM Doctor Order By Doctor.Pname"
                strsql2 = Strsql
                Sk_MultiColSelectionWindow(Text3, Strsql, G_Con, MaskEdBox2, InfoCol, Strarr, Strarr2, 1, 0, Nothing, "DOCTOR SELECTION WINDOW", 0, 0, strsql2, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Sk_Strvalidate(Text3, Text11, "Sno", "pname", "Doctor", G_Con, "")
            Else
                KeyF(eventArgs)
            End If
        End If
    End Sub

    Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
        Text3.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    ''' <summary>
    ''' Focus stays in Text3 until the name matches a Doctor row by pname.
    ''' </summary>
    Private Sub Text3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text3.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        If Not Sk_Strvalidate(Text3, Text11, "Sno", "pname", "Doctor", G_Con, "") Then Cancel = True
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Unlike the party and doctor double-clicks, this one checks first and opens the product list
    ''' only when Text4 is blank or names no product; otherwise the event arguments are passed to
    ''' KeyF. Text5 is passed as the fourth argument, and the same query fills both query slots.
    ''' </summary>
    Private Sub Text4_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.DoubleClick
        On Error Resume Next
        Dim Strsql As String
        Dim InfoCol As String
        Dim Strarr As String
        Dim Strarr2 As String
        InfoCol = "NO,PRODUCT NAME,PNO,PACKING,COMPANY,GROUP,P.TAX,S.TAX,CASES"
        Strarr = "1000,3000,1000,3000,3000,2500,2000,2000,2000,2500"

        Strarr2 = "1,1,1,1,1,1,1,1,1,1"

        If Text4.Text.Trim = "" Or Not Sk_Strvalidate(Text4, Text12, "Pno1", "pname", "Product", G_Con, "PNo") Then
            ' The query builds the packing text with PACK1 & ' X ' & PACK2, so packs of 10 and 15
            ' show as '10 X 15'. The left join keeps products whose company has no Party row, with
            ' a blank company.
            Strsql = "SELECT PRODUCT.PNO1,PRODUCT.PNAME,PRODUCT.PNO," _
                     & "(PRODUCT.PACK1 & ' X ' & PRODUCT.PACK2) AS PACKING,PARTY.PNAME AS COMPANY," _
                     & "PRODUCT.groupname, PRODUCT.PURCHASETAX,PRODUCT.SALETAX,PRODUCT.noofcase FROM PRODUCT LEFT JOIN PARTY ON PRODUCT.company =PARTY.PCODE ORDER BY PRODUCT.PNAME "
            Sk_MultiColSelectionWindow(Text4, Strsql, G_Con, Text5, InfoCol, Strarr, Strarr2, 1, 0, Nothing, "PRODUCT SELECTION WINDOW", 0, 0, Strsql, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            Sk_Strvalidate(Text4, Text12, "pno1", "pname", "product", G_Con, "PNo")
        Else
            KeyF(eventArgs)
        End If
    End Sub

    Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        On Error Resume Next
        Dim Prev_Rec As String
        Text4.SelectAll()
        Text4.BackColor = System.Drawing.Color.Lime
        If Not Prev_Rec = "" Then
            Text4.Text = Prev_Rec
        End If
        Prev_Rec = ""
    End Sub

    ''' <summary>
    ''' KeyData keeps the modifier flags above the low 16 bits, so integer division by &amp;H10000
    ''' leaves 1 for Shift, 2 for Ctrl and 4 for Alt. For Ctrl+A, KeyData is &amp;H20041, Shift
    ''' becomes 2, and Ctrl is True.
    ''' </summary>
    Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Ctrl As Object
        Ctrl = (Shift And &H2) > 0
        Select Case KeyCode
            Case 65
                If Ctrl Then
                    ' Rows > 1 means there is at least one line below row 0. The cursor goes to
                    ' row 1, column 0, and that cell is tinted as the grid takes focus.
                    If MSHFlexGrid1.Rows > 1 Then
                        MSHFlexGrid1.Row = 1
                        MSHFlexGrid1.Col = 0
                        MSHFlexGrid1.Focus()
                        MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
                    End If
                End If

        End Select
        ' Keyb sees the key only after the Ctrl+A check. Escape then moves to Text8 only when
        ' Text4 is blank or holds a known product; otherwise this handler leaves focus where it
        ' is.
        Keyb(eventArgs)
        Select Case KeyCode
            Case 27
                If Text4.Text.Trim = "" Or Sk_Strvalidate(Text4, Text12, "Pno1", "pname", "Product", G_Con, "PNo") Then Text8.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Follows the same pattern as Text3: uppercase in place, then on Enter open the product list
    ''' only for a blank or unmatched name, and hand a recognised name to KeyF.
    ''' </summary>
    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        On Error Resume Next
        Dim Strsql As String
        Dim InfoCol As String
        Dim Strarr As String
        Dim Strarr2 As String
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            If Text4.Text.Trim = "" Or Not Sk_Strvalidate(Text4, Text12, "Pno1", "pname", "Product", G_Con, "PNo") Then
                InfoCol = "NO,PRODUCT NAME,PNO,PACKING,COMPANY,GROUP,P.TAX,S.TAX,CASES"
                Strarr = "1000,3000,1000,3000,3000,2500,2000,2000,2000,2500"

                Strarr2 = "1,1,1,1,1,1,1,1,1,1"

                Strsql = "SELECT PRODUCT.PNO1,PRODUCT.PNAME,PRODUCT.PNO," _
                         & "(PRODUCT.PACK1 & ' X ' & PRODUCT.PACK2) AS PACKING,PARTY.PNAME AS COMPANY," _
                         & "PRODUCT.groupname, PRODUCT.PURCHASETAX,PRODUCT.SALETAX,PRODUCT.noofcase FROM PRODUCT LEFT JOIN PARTY ON PRODUCT.company =PARTY.PCODE ORDER BY PRODUCT.PNAME "
                Sk_MultiColSelectionWindow(Text4, Strsql, G_Con, Text5, InfoCol, Strarr, Strarr2, 1, 0, Nothing, "PRODUCT SELECTION WINDOW", 0, 0, Strsql, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Sk_Strvalidate(Text4, Text12, "pno1", "pname", "product", G_Con, "PNo")
            Else
                KeyF(eventArgs)
            End If
        End If
    End Sub

    Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
        On Error Resume Next
        Text4.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    ''' <summary>
    ''' Focus stays in Text4 until Sk_Strvalidate finds the name in Product, with PNo as the extra
    ''' column.
    ''' </summary>
    Private Sub Text4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text4.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        If Not Sk_Strvalidate(Text4, Text12, "Pno1", "pname", "Product", G_Con, "PNo") Then Cancel = True
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next
        Text5.SelectAll()
        Text5.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' Text5 to Text8 uppercase codes 97 to 122 in the same way and pass the key to KeyF; none of
    ''' them looks anything up.
    ''' </summary>
    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        KeyF(eventArgs)
    End Sub

    Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
        Text5.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Enter
        On Error Resume Next
        Text6.SelectAll()
    End Sub

    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        On Error Resume Next
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Val reads leading numeric text and the format forces two decimals. For example, '12.5'
    ''' becomes '12.50', 'abc' becomes '0.00', and '1,234' becomes '1.00' because Val stops at the
    ''' comma.
    ''' </summary>
    Private Sub Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Leave
        On Error Resume Next
        Text6.Text = Format(Val(Text6.Text), "########0.00")
    End Sub

    Private Sub Text7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Enter
        Text7.SelectAll()
        Text7.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text7.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Text7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress
        On Error Resume Next
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        KeyF(eventArgs)
    End Sub

    Private Sub Text7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Leave
        Text7.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Enter
        On Error Resume Next
        Text8.SelectAll()
        Text8.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Escape (27) goes to Command2 when the grid has any line below row 0, and to Command1 when it
    ''' is empty.
    ''' </summary>
    Private Sub Text8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text8.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Keyb(eventArgs)
        Select Case KeyCode
            Case 27
                If MSHFlexGrid1.Rows > 1 Then
                    Command2.Focus()
                Else
                    Command1.Focus()
                End If

        End Select
        ' NMasterCall gets every key after the Escape handling, together with the form, Text8, its
        ' caret position and selection length, and the Remarks column of Regularcust.
        Call NMasterCall(eventArgs, Me, Text8, G_Con, Text8.SelectionStart, Text8.SelectionLength, "Remarks", "Regularcust", "")
    End Sub
	
	Private Sub Text8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
        On Error Resume Next
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        KeyF(eventArgs)
    End Sub
	
	Private Sub Text8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Leave
        Text8.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Also handles FormClosed, next to Sk_FrmRegularCust_FormClosed. It creates a jkMemoryCleaner
    ''' and calls FlushMem once the form has closed.
    ''' </summary>
    Private Sub JK_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim pCleaner As New jkMemoryCleaner
        pCleaner.FlushMem()
    End Sub
End Class
