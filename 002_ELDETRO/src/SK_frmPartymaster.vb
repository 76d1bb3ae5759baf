' Runs a party master entry screen. Keystrokes are filtered or uppercased, and a group combo is
' checked against the groupaccount table. Loading, saving, deleting and the previous-code lookup
' go to SK_ModPartyMaster. Each change to the party code in Text1 is checked against the Party
' table before SK_GetPrevPartyno runs. Most boxes turn green on Enter after saving their colour in
' the one shared Bckcolor field, and restore it on Leave, so the saved value is only right while
' one highlighted box holds focus at a time. Nearly every handler uses On Error Resume Next, so a
' failing step is skipped and the next line still runs.
Option Strict Off
Option Explicit On
Imports DateFormatDll
Friend Class SK_frmPartymaster
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Holds the OLE colour of whichever highlighted box was entered last, so that box's Leave can
	''' restore it. Text6, Text11 and txtmaskcreation use fixed colours instead and never touch it.
	''' Because it is an Object, it is converted back to Integer at run time under Option Strict
	''' Off.
	''' </summary>
	Dim Bckcolor As Object
    ''' <summary>
    ''' Left at 0, Load calls rk_ShowPartymaster(0, False, 0). A caller that sets any other value
    ''' before the form loads skips that call.
    ''' </summary>
    Public AutoloadAllow As Integer = 0 '' call showhistory when form call with entry
    '*****************************For FULL TEXTBOX COLOR*********************
	Private Sub Combo1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.DoubleClick
		On Error Resume Next
		Dim Mysql As String
        ' Lists every group name, sorted, in the selection window with Combo1 as target. The name
        ' is then rechecked against groupaccount through SK_Strvalidate, which pairs Combo1 with
        ' Text7 and the groupaccno and groupname columns.
        Mysql = "Select groupname As B From groupaccount Order By groupname"
        Sk_ModSelection.Sk_Selectionwindow(Combo1, Mysql, "ACCOUNT GROUP LIST", pms.G_Con, Text9, 0)
        Sk_Mod_Req_Globalfunction.SK_Strvalidate(Combo1, Text7, "groupaccno", "groupname", "groupaccount", pms.G_Con, "")
        Mysql = Nothing
    End Sub
	Private Sub Combo1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.Enter
		On Error Resume Next
		Combo1.SelectAll()
		' Saves the current colour as an OLE integer before painting the box green, so
		' Combo1_Leave can put it back. &HFF00 is green because OLE colours are in blue-green-red
		' order.
		Bckcolor = CInt(System.Drawing.ColorTranslator.ToOle(Combo1.BackColor))
		Combo1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	Private Sub Combo1_KeyDown(ByVal eventSender As System.Object, ByVal EventArgs As System.Windows.Forms.KeyEventArgs) Handles Combo1.KeyDown
		On Error Resume Next
		' Key-down codes here and in most boxes go to Keyb, while their KeyPress handlers pass
		' characters to KeyF.
		Keyb(EventArgs)
	End Sub
	Private Sub Combo1_KeyPress(ByVal eventSender As System.Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo1.KeyPress
		On Error Resume Next
		Dim Mysql As String = String.Empty
		' Codes 97 to 122 are lowercase a to z. For example, 'b' (98) is replaced by 'B' before
		' the combo receives it.
		If Asc(EventArgs.KeyChar) >= 97 And Asc(EventArgs.KeyChar) <= 122 Then
			EventArgs.KeyChar = CChar(Chr(Asc(EventArgs.KeyChar)).ToString.ToUpper)
		End If
		If Asc(EventArgs.KeyChar) = 13 Then
            ' On Enter, a blank combo or a name that SK_Strvalidate rejects opens the group list
            ' and validates again. Or does not short-circuit, so SK_Strvalidate also runs for
            ' blank text. Only an accepted name passes Enter on to KeyF.
            If Combo1.Text.Trim = "" Or Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(Combo1, Text7, "groupaccno", "groupname", "groupaccount", pms.G_Con, "") Then
                Mysql = "Select groupname As B From groupaccount Order By groupname"
                Sk_ModSelection.Sk_Selectionwindow(Combo1, Mysql, "ACCOUNT GROUP LIST", pms.G_Con, Text9, 0)
                Sk_Mod_Req_Globalfunction.SK_Strvalidate(Combo1, Text7, "groupaccno", "groupname", "groupaccount", pms.G_Con, "")
            Else
                KeyF(EventArgs)
            End If
        End If
        Mysql = Nothing
    End Sub
	Private Sub Combo1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.Leave
		Combo1.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
	End Sub
	Private Sub Combo1_Validating(ByVal eventSender As System.Object, ByVal EventArgs As System.ComponentModel.CancelEventArgs) Handles Combo1.Validating
		On Error Resume Next
		' Cancelling keeps focus in the combo until SK_Strvalidate accepts its text, so the user
		' cannot tab away with a group it rejects.
		If Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(Combo1, Text7, "groupaccno", "groupname", "groupaccount", pms.G_Con, "") Then
			EventArgs.Cancel = True
		End If
		EventArgs.Cancel = EventArgs.Cancel
	End Sub
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		On Error Resume Next
		Dim Msg As MsgBoxResult
		' SK_DeletePartyno runs only when the user answers Yes to this question.
		Msg = MsgBox("Delete ???" & vbCr & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
		If Msg = MsgBoxResult.Yes Then
			SK_ModPartyMaster.SK_DeletePartyno()
		End If
		Msg = 0
	End Sub
    Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
        On Error Resume Next
        ' Escape on any of the three buttons sends focus back to the party code box.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub

    Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub

    Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub
    Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
		On Error Resume Next
		' Buttons turn orange (&H80FF in blue-green-red order) when focused. On Leave they always
		' return to green rather than to a saved colour.
		Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
	End Sub
	Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
		On Error Resume Next
		Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        SK_ModPartyMaster.SK_AcceptPartyno()
    End Sub
    Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
    End Sub
    Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Me.Close()
    End Sub
    Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
        On Error Resume Next
        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
    End Sub
    Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
        On Error Resume Next
        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub SK_frmPartymaster_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        On Error Resume Next
        ' The form-level KeyPress hands the character code to RejectValidate together with Check1.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        RejectValidate(KeyAscii, Check1)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub SK_frmPartymaster_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        On Error Resume Next
        If AutoloadAllow = 0 Then SK_ModPartyMaster.rk_ShowPartymaster(0, False, 0) '' call showhistory when form call with entry
    End Sub

    Private Sub SK_frmPartymaster_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
		' On close, the party code in Text1 is checked once more against Party's Pcode and Pname
		' columns, with Text3 as the companion box.
		SK_CheckMultiIntSno(Text1, Text3, "Pcode", "Pname", "Party", pms.G_Con, "")
	End Sub
	Private Sub MSHFlexGrid2_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid2.KeyPressEvent
		On Error Resume Next
		' Keys typed in the grid are forwarded to Sk_Setsearchtext along with Text1, Label11 and
		' Frame6.
		Sk_Setsearchtext(Me, Text1, Label11, eventArgs.keyAscii, Frame6, 0)
	End Sub
	Private Sub MSHFlexGrid2_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.LeaveCell
		On Error Resume Next
		' The cell being left returns to &H80000005, the OLE system window colour, while SelChange
		' paints the newly selected cell green, so only the current cell stands out.
		MSHFlexGrid2.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
	End Sub
	Private Sub MSHFlexGrid2_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.SelChange
		On Error Resume Next
		MSHFlexGrid2.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        On Error Resume Next
        ' Runs on every change, including each keystroke. The code is first checked against Party,
        ' then passed to SK_SavemultiIntSno, and only after both steps does SK_GetPrevPartyno run.
        SK_CheckMultiIntSno(Text1, Text3, "Pcode", "Pname", "Party", pms.G_Con, "")
        SK_SavemultiIntSno(Text1, "Pcode", "Party", pms.G_Con, "")
        SK_ModPartyMaster.SK_GetPrevPartyno()
    End Sub
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        Text1.SelectAll()
        Bckcolor = CInt(System.Drawing.ColorTranslator.ToOle(Text1.BackColor))
        Text1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        ' F2 opens the party grid through Sk_PartyGrid. Escape jumps to Command2, the button whose
        ' Click calls SK_AcceptPartyno.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then SK_ModPartyMaster.Sk_PartyGrid()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Command2.Focus()
        End If
	End Sub
	Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        ' KeyF sees the raw key first. KeyValidate then maps its character code, and ChrW of the
        ' returned value becomes the character Text1 receives.
        KeyF(eventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(KeyValidate(KeyAscii))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Each key release passes its key code to SK_PrevMultiIntSno for Text1 against Party's
        ' Pcode and Pname columns. Date.MinValue, the empty string and 0 fill the remaining
        ' arguments.
        Sk_Mod_Req_Globalfunction.SK_PrevMultiIntSno(KeyCode, Text1, "Pcode", "Pname", "Party", pms.G_Con, Date.MinValue, "", 0)
    End Sub
    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
        ' Restores the colour saved by Text1_Enter. That colour is correct only if no other
        ' highlighted box has entered in between.
        Text1.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
    End Sub
    Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
        On Error Resume Next
        Text10.SelectAll()
        Bckcolor = CInt(System.Drawing.ColorTranslator.ToOle(Text10.BackColor))
        Text10.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Text10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
	End Sub
	Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
		On Error Resume Next
		' Uses the same uppercase rule as Combo1, turning codes 97 to 122 into capitals, and then
		' every key goes on to KeyF.
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = CChar(Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper)
		End If
		KeyF(eventArgs)
	End Sub
	Private Sub Text10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Leave
		Text10.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
	End Sub
    Private Sub Text11_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.DoubleClick
        On Error Resume Next
        Dim Mysql As String = String.Empty
        ' The billing list is a fixed comma-separated string of seven rate names rather than a
        ' query, so Sk_SelectionwindowTx is used. Command2 is passed as its last argument, where
        ' Text6 passes Text11.
        Mysql = "InstRate,MRP,MSRRate,NetRate,PurchaseRate,SaleRate,TradeRate"
        Sk_ModSelection.Sk_SelectionwindowTx(Text11, Mysql, "Billing On List", Command2)
        Mysql = Nothing
    End Sub
	Private Sub Text11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
		On Error Resume Next
		Text11.SelectAll()
		' Uses the fixed Lime colour and does not store Bckcolor. Its Leave therefore paints light
		' yellow (&HC0FFFF) whatever colour the box had before.
		Text11.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text11_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyDown
		On Error Resume Next
		Keyb(eventArgs)
	End Sub
	Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
        On Error Resume Next
        Dim Mysql As String = String.Empty
        ' Only Enter is handled: blank text opens the billing list, and any other text goes to
        ' KeyF. Other keys are neither uppercased nor passed on, so letter case is settled only in
        ' Validating.
        If Asc(eventArgs.KeyChar) = 13 Then
            If Text11.Text.Trim = "" Then
                Mysql = "InstRate,MRP,MSRRate,NetRate,PurchaseRate,SaleRate,TradeRate"
                Sk_ModSelection.Sk_SelectionwindowTx(Text11, Mysql, "Billing On List", Command2)
            Else
                KeyF(eventArgs)
            End If
        End If
        Mysql = Nothing
    End Sub
    Private Sub Text11_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Leave
        On Error Resume Next
        Text11.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    Private Sub Text11_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text11.Validating
        On Error Resume Next
        Dim Mystr As String = String.Empty
        ' The comparison uses trimmed, lower-cased text, so ' saleRATE ' passes as SaleRate,
        ' although the box text itself is not rewritten. Blank is allowed. Anything outside the
        ' seven names shows a message and cancels, which holds focus in Text11.
        Mystr = Text11.Text.Trim.ToLower
        If Mystr = "" Then
        ElseIf Mystr = "SaleRate".ToLower Then
        ElseIf Mystr = "TradeRate".ToLower Then
        ElseIf Mystr = "InstRate".ToLower Then
        ElseIf Mystr = "PurchaseRate".ToLower Then
        ElseIf Mystr = "NetRate".ToLower Then
        ElseIf Mystr = "MRP".ToLower Then
        ElseIf Mystr = "MSRRate".ToLower Then
        Else
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
        End If
        eventArgs.Cancel = eventArgs.Cancel
        Mystr = Nothing
    End Sub
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        Text2.SelectAll()
        ' If tab stops on Text1 and txtmaskcreation have been switched off, entering Text2 turns
        ' them back on so tabbing can reach them again.
        If Text1.TabStop = False Then Text1.TabStop = True
        If txtmaskcreation.TabStop = False Then txtmaskcreation.TabStop = True
        Bckcolor = CInt(System.Drawing.ColorTranslator.ToOle(Text2.BackColor))
        Text2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
	Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
		On Error Resume Next
		Keyb(eventArgs)
	End Sub
	Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = CChar(Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper)
		End If
		KeyF(eventArgs)
	End Sub
	Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
		Text2.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
	End Sub
	''' <summary>
	''' Text4, Text5, Text8 and Text9 follow the same pattern as Text2. Each gets a green highlight
	''' with its colour saved in Bckcolor, uppercases a to z, and sends every key to KeyF.
	''' </summary>
	Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
		On Error Resume Next
		Text4.SelectAll()
		Bckcolor = CInt(System.Drawing.ColorTranslator.ToOle(Text4.BackColor))
		Text4.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
		On Error Resume Next
		Keyb(eventArgs)
	End Sub
	Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = CChar(Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper)
		End If
		KeyF(eventArgs)
	End Sub
	Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
		Text4.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
	End Sub
	Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
		On Error Resume Next
		Text5.SelectAll()
		Bckcolor = CInt(System.Drawing.ColorTranslator.ToOle(Text5.BackColor))
		Text5.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
		On Error Resume Next
		Keyb(eventArgs)
	End Sub
	Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = CChar(Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper)
		End If
		KeyF(eventArgs)
	End Sub
	Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
		Text5.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
	End Sub
    Private Sub Text6_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.DoubleClick
        On Error Resume Next
        Dim Mysql As String = String.Empty
        ' Status offers only Continue or Dis Continue, with Text11 passed as the selection
        ' window's last argument.
        Mysql = "Continue,Dis Continue"
        Sk_ModSelection.Sk_SelectionwindowTx(Text6, Mysql, "Status", Text11)
        Mysql = Nothing
    End Sub
    Private Sub Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Enter
        On Error Resume Next
        Text6.SelectAll()
        Text6.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        On Error Resume Next
        Dim Mysql As String = String.Empty
        If Asc(eventArgs.KeyChar) = 13 Then
            If Text6.Text.Trim = "" Then
                Mysql = "Continue,Dis Continue"
                Sk_ModSelection.Sk_SelectionwindowTx(Text6, Mysql, "Status", Text11)
            Else
                ' Unlike the other boxes, a filled status box moves on by sending a Tab keystroke
                ' instead of calling KeyF.
                System.Windows.Forms.SendKeys.Send("{tab}")
            End If
        End If
        Mysql = Nothing
    End Sub

    Private Sub Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Leave
        On Error Resume Next
        Text6.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    Private Sub Text6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text6.Validating
        On Error Resume Next
        Dim Mystr As String = String.Empty
        Mystr = Text6.Text.Trim.ToLower
        ' Blank is allowed. Otherwise the trimmed, lower-cased text must match one of the two
        ' statuses, so 'continue' passes, but 'cont' shows a message and cancels.
        If Mystr = "" Then
        Else
            If Mystr = "Continue".ToLower Then
            ElseIf Mystr = "Dis Continue".ToLower Then
            Else
                MsgBox("Invalid Entry")
                eventArgs.Cancel = True
            End If
            Mystr = Nothing
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub
    Private Sub Text8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Enter
        On Error Resume Next
        Text8.SelectAll()
		Bckcolor = CInt(System.Drawing.ColorTranslator.ToOle(Text8.BackColor))
		Text8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	Private Sub Text8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text8.KeyDown
		On Error Resume Next
		Keyb(eventArgs)
	End Sub
	Private Sub Text8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = CChar(Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper)
		End If
		KeyF(eventArgs)
	End Sub
	Private Sub Text8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Leave
		Text8.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
	End Sub
	''' <summary>
	''' Text9 is also the box handed to Sk_Selectionwindow when the group list opens from Combo1.
	''' </summary>
	Private Sub Text9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Enter
		On Error Resume Next
		Text9.SelectAll()
		Bckcolor = CInt(System.Drawing.ColorTranslator.ToOle(Text9.BackColor))
		Text9.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	Private Sub Text9_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown
		On Error Resume Next
		Keyb(eventArgs)
	End Sub
	Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = CChar(Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper)
		End If
		KeyF(eventArgs)
	End Sub
	Private Sub Text9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Leave
		On Error Resume Next
		Text9.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
    End Sub
    Private Sub txtmaskcreation_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtmaskcreation.Enter
        On Error Resume Next
        ' Uses fixed Lime and White rather than Bckcolor, so entering the date box leaves the
        ' previous box's saved colour untouched.
        txtmaskcreation.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub txtmaskcreation_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtmaskcreation.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub txtmaskcreation_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtmaskcreation.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub txtmaskcreation_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtmaskcreation.Leave
        On Error Resume Next
        txtmaskcreation.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub txtmaskcreation_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtmaskcreation.Validating
        On Error Resume Next
        Dim IsBlank As Boolean
        ' Text that IsDate accepts is rewritten by pms.DateFormat. Otherwise IsMaskDateBlank
        ' decides whether the mask is simply empty, which is allowed. Anything else cancels and
        ' puts focus back in the box.
        If Not IsDate(txtmaskcreation.Text) Then
            IsBlank = IsMaskDateBlank(txtmaskcreation)
            If Not IsBlank Then
                eventArgs.Cancel = True
                txtmaskcreation.Focus()
            End If
        Else
            txtmaskcreation.Text = pms.DateFormat(txtmaskcreation)
        End If
        eventArgs.Cancel = eventArgs.Cancel
        IsBlank = 0
    End Sub

    Private Sub txtmaskcreation_GotFocus(sender As Object, e As EventArgs) Handles txtmaskcreation.GotFocus
        On Error Resume Next
        ' Selects the whole date only when JK_IsNullDate, called with 2, returns False.
        If Not JK_IsNullDate(txtmaskcreation, 2) Then txtmaskcreation.SelectAll()
    End Sub

    Private Sub SK_frmPartymaster_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Clears the shared colour and forces a full garbage collection. FormClosing comes before
        ' FormClosed, so this runs before the final party code check.
        Bckcolor = Nothing
        GC.Collect()
    End Sub
End Class
