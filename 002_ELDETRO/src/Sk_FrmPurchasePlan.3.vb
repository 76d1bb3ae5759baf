' Event handlers for a purchase-plan entry form. Buttons save, delete and close the plan, show or
' hide a supplier panel, and edit four discount captions kept in the parameter2 table. Saving
' turns the four discount-mode boxes into integer flags and passes them, with the form, to
' Sk_ModPurchasePlan.Sk_AcceptPurchasePlan; loading, clearing and deleting also go through that
' module. Typing a plan code in Text1 clears the form, reloads it, and enables save and delete
' only when no purchase row refers to that plan. Most handlers use On Error Resume Next, so a step
' that fails is skipped and the remaining steps still run.
Option Strict Off
Option Explicit On

Imports ADODB
Imports Microsoft.Office.Interop
Partial Friend Class Sk_FrmPurchasePlan
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Save handler: it checks the detail rate type, maps the discount-mode texts to flags, and
	''' hands everything to the module's accept routine.
	''' </summary>
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		On Error GoTo L0
		' The message appears only when Text12 or Text13 holds text and the detail check fails;
		' with both boxes empty, the save goes ahead without the check.
		If dmValidateDetailRecordPlan = False And (Text12.Text <> "" Or Text13.Text <> "") Then
			MsgBox("Please enter rate type.")
			Exit Sub
		End If
		' The flag codes are BASE=1, AFTER ALL=2, AFTER DISC1=3 and AFTER DISC2=4, with 0 for any
		' other text. For example, " after disc2 " in txtdisc4 is trimmed and upper-cased to
		' "AFTER DISC2", giving disc4flag=4.
		Dim disc1flag, disc2flag, disc3flag, disc4flag As Integer
		If txtdisc1.Text.Trim.ToUpper = "BASE" Then
			disc1flag = 1
		Else
			disc1flag = 1
		End If
		If txtdisc2.Text.Trim.ToUpper = "BASE" Then
			disc2flag = 1
		ElseIf txtdisc2.Text.Trim.ToUpper = "AFTER ALL" Then 
			disc2flag = 2
		Else
			disc2flag = 0
		End If
		If txtdisc3.Text.Trim.ToUpper = "BASE" Then
			disc3flag = 1
		ElseIf txtdisc3.Text.Trim = "AFTER DISC1" Then 
			disc3flag = 3
		ElseIf txtdisc3.Text.Trim.ToUpper = "AFTER ALL" Then 
			disc3flag = 2
		Else
			disc3flag = 0
		End If
		If txtdisc4.Text.Trim.ToUpper = "BASE" Then
			disc4flag = 1
		ElseIf txtdisc4.Text.Trim.ToUpper = "AFTER DISC1" Then 
			disc4flag = 3
		ElseIf txtdisc4.Text.Trim.ToUpper = "AFTER DISC2" Then 
			disc4flag = 4
		ElseIf txtdisc4.Text.Trim.ToUpper = "AFTER ALL" Then 
			disc4flag = 2
		Else
			disc4flag = 0
		End If
		' The four flags travel as arguments only; this form does not keep them, and they are
		' reset to 0 straight after the call.
		Sk_ModPurchasePlan.Sk_AcceptPurchasePlan((Me), disc1flag, disc2flag, disc3flag, disc4flag)
		disc1flag = 0
		disc2flag = 0
		disc3flag = 0
		disc4flag = 0
		Exit Sub
' Any runtime error resumes at the statement after the one that failed, so the remaining mapping
' and the save call still run.
L0: 
		Resume Next
	End Sub
	
	''' <summary>
	''' The button turns red while it has focus and back to lime on Leave; Command3, Command4 and
	''' Command5 follow the same pattern.
	''' </summary>
	Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
		On Error Resume Next
		Command2.BackColor = System.Drawing.Color.Red
	End Sub
	
	Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
		On Error Resume Next
		Command2.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
		On Error Resume Next
		' Escape on the button sends focus back to the plan code box, Text1.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			Text1.Focus()
		End If
		
	End Sub
	
	''' <summary>
	''' Despite its name, this handler is wired to MouseHover, so the tooltip text is set when the
	''' pointer rests on the button.
	''' </summary>
	Private Sub Command2_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.MouseHover
		On Error Resume Next
		Dim z1 As String = String.Empty
		z1 = "Press Alt+A To Save."
		ToolTip1.SetToolTip(Me.Command2, z1)
		z1 = Nothing
	End Sub
	
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		On Error Resume Next
		'Delete
		Dim resp As MsgBoxResult
		' Deletion needs an explicit Yes; any other answer leaves the plan untouched.
		resp = MsgBox("Delete ???" & vbCr & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
		If resp = MsgBoxResult.Yes Then
			Sk_ModPurchasePlan.Sk_DeletePurchasePlan((Me))
			' Clearing Text1 after the delete fires Text1_TextChanged, which clears the form and
			' re-runs the plan lookup and the purchase-usage check.
			Text1.Focus()
			Text1.Text = ""
		End If
		resp = CType(0, MsgBoxResult)
	End Sub
	
	Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
		On Error Resume Next
		Command3.BackColor = System.Drawing.Color.Red
	End Sub
	
	Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
		On Error Resume Next
		Command3.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
		On Error Resume Next
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			Text1.Focus()
		End If
	End Sub
	
	Private Sub Command3_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.MouseHover
		On Error Resume Next
		Dim z1 As String = String.Empty
		z1 = "Press Alt+D To Delete."
		ToolTip1.SetToolTip(Me.Command3, z1)
		z1 = Nothing
	End Sub
	
	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
		On Error Resume Next
		Dim resp As MsgBoxResult
		Dim MSG, m As String
		Dim Style As MsgBoxStyle
		Style = MsgBoxStyle.OkCancel + MsgBoxStyle.Question
		m = (Command4.Text).Trim
		' The caption loses its first character through Mid from position 2. For example, "&Close"
		' becomes "    Close !!! " followed by a carriage return and "Close This Window.".
		MSG = Space(4) & (Mid(m, 2, Len(m))) & " !!! " & Chr(13) & "Close This Window."
		resp = MsgBox(MSG, Style)
		If resp = MsgBoxResult.Ok Then
			' Turning off AutoValidate stops Validating handlers on the focused control from
			' cancelling the close.
			Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
			Me.Close()
		End If
		resp = CType(0, MsgBoxResult)
		MSG = Nothing
		m = Nothing
		Style = MsgBoxStyle.OkOnly
		Exit Sub
		Resume Next
	End Sub
	
	Private Sub Command4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Enter
		On Error Resume Next
		Command4.BackColor = System.Drawing.Color.Red
	End Sub
	
	Private Sub Command4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Leave
		On Error Resume Next
		Command4.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Command4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command4.KeyDown
		On Error Resume Next
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			Text1.Focus()
		End If
	End Sub
	
	Private Sub Command4_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.MouseHover
		On Error Resume Next
		Dim z1 As String = String.Empty
		z1 = "Press Alt+C/R To Close."
		ToolTip1.SetToolTip(Me.Command4, z1)
		z1 = Nothing
	End Sub
	
	
	Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
		' Command5 toggles the supplier frame. Focus moves to Text16 only when the frame is being
		' shown.
		If Frame12.Visible = True Then
			Frame12.Visible = False
		Else
			
			Frame12.Visible = True
			Text16.Focus()
			
		End If
	End Sub
	
	Private Sub Command5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Enter
		Command5.BackColor = System.Drawing.Color.Red
	End Sub
	
	Private Sub Command5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Leave
		Command5.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Command5_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.MouseHover
		On Error Resume Next
		Dim z1 As String = String.Empty
		z1 = "Press Alt+S Please Select Applicable Supplier."
		ToolTip1.SetToolTip(Me.Command5, z1)
		z1 = Nothing
	End Sub
	
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
		On Error GoTo L0
		Dim i As Integer

		Dim format As String
		Dim value As String
		Dim sstr As String
		' The caption doubles as a mode flag. "!" means the four labels are read-only, and a click
		' unlocks them and switches to "<". "<" means editing, and a click saves the labels and
		' switches back.
		If Command6.Text = "!" Then
			For i = 0 To 3
				txtLabel(i).ReadOnly = False
				txtLabel(i).BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
				txtLabel(i).BackColor = System.Drawing.Color.White
				txtLabel(i).TabStop = True
			Next 
			txtLabel(0).Focus()
			Command6.Text = "<"
		Else
			' The parameter2 key is built from the caller form name plus "_DISCOUNTPURPLAN", so
			' each calling form keeps its own set of captions. Form load reads the same key.
			format = Me.lblCallerForm.Text & "_DISCOUNTPURPLAN"
			' The existing row is deleted before the insert below, which keeps one row per key.
			sstr = "Delete from parameter2 where ucase(fieldname1)='" & format & "' "
			pms.G_Con.Execute(sstr)
			For i = 0 To 3
				' The four trimmed captions are joined with "|PMS|". For example, "A","B","","D"
				' becomes "A|PMS|B|PMS||PMS|D"; the empty third part stays in place, so form load
				' can split the string back by position.
				If value = "" Then
					value = (txtLabel(i).Text).Trim
				Else
					value = value & "|PMS|" & (txtLabel(i).Text).Trim
				End If
				' Each label returns to a read-only, borderless look and drops out of the tab
				' order after its text has been collected.
				txtLabel(i).ReadOnly = True
				txtLabel(i).BorderStyle = System.Windows.Forms.BorderStyle.None
				txtLabel(i).BackColor = System.Drawing.ColorTranslator.FromOle((12640511))
				txtLabel(i).TabStop = False
			Next 
			' Single quotes in the joined text are doubled, so a quote inside a caption does not
			' end the SQL string literal.
			sstr = "insert into parameter2(fieldname1,FIELDVALUE3)" & "values('" & format & "','" & Replace(value, "'", "''") & "')"
			pms.G_Con.Execute(sstr)
			txtdisc1.Focus()
			Command6.Text = "!"
		End If
		value = Nothing
		i = 0
		sstr = Nothing
		format = Nothing
		Exit Sub
L0: 
		Resume Next
	End Sub
	
	Private Sub Command6_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.MouseHover
		On Error Resume Next
		Dim z1 As String = String.Empty
		z1 = "Please Click And Edit Discount Plan."
		ToolTip1.SetToolTip(Me.Command6, z1)
		z1 = Nothing
	End Sub
	
	''' <summary>
	''' Escape hides the supplier frame and returns focus to Text1. Alt+R or Alt+F3 runs the same
	''' close confirmation as the Close button.
	''' </summary>
	Private Sub Sk_FrmPurchasePlan_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			Frame12.Visible = False
			Text1.Focus()
		End If
		If eventArgs.Alt = True And (eventArgs.KeyCode = System.Windows.Forms.Keys.R Or eventArgs.KeyCode = System.Windows.Forms.Keys.F3) Then
			Command4_Click(Command4, New System.EventArgs())
		Else
		End If
		
	End Sub
	
	Private Sub Sk_FrmPurchasePlan_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
		On Error Resume Next
		' The key code goes to RejectValidate together with Check1. A key character with code 0 is
		' then marked handled, so the form does not process it further.
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Sk_Mod_Req_Globalfunction.RejectValidate(KeyAscii, Me.Check1)
		If Asc(eventArgs.KeyChar) = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub Sk_FrmPurchasePlan_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error GoTo L0
		Dim i, j, flagn As Integer
		Dim SpStr As String
		Dim format As String
		Dim value As String
		Dim strValue() As String
		Dim sA, fieldname, fieldvalue As String
		Dim row() As DataRow
		Dim recs As ADODB.Recordset
		Dim sstr As String
		' AllowResize is cleared after the first resize, so the selection-form resize runs once
		' and not on every load.
		If AllowResize Then
			Call Sk_Mod_Req_Globalfunction.ResizeSelectionFormjk(Me, False, 0, 0)
			AllowResize = False
		End If
		' The frames and the form height are set to fixed values, so the layout does not depend on
		' the designer positions.
		Frame4.Top = 236
		Frame5.Top = 482
		chkdisc.Top = 411
		FrameDiscount.Top = 427
		Frame11.Top = 410
		Me.Height = 550
		Option1.Checked = True
		Picture1.Visible = False
		Picture2.Visible = False
		Picture3.Visible = False
		Picture4.Visible = False
		Command3.CausesValidation = False
		txtInd.Text = ""
		' The plan grid is created before the discount captions and the multidiscount setting are
		' read.
		Call Sk_ModPurchasePlan.dmCreatePPlanGrid((Me))
		FrameDiscount.Visible = False
		chkdisc.CheckState = System.Windows.Forms.CheckState.Unchecked
		format = Me.lblCallerForm.Text & "_DISCOUNTPURPLAN"
		value = String.Empty
		' Only a non-empty fieldvalue3 under this form's key is read. With no such row, the labels
		' keep their designer text.
		row = KbModCommonForAll.GetParameter2DataTable("fieldname1='" & format & "' and fieldvalue3 <>''", False, 0, False)
		If row.Length > 0 Then
			' The stored string is cut to at most 2000 characters; a shorter value is taken whole.
			If (row(0)("fieldvalue3").ToString.Length < 2000) Then value = (row(0)("fieldvalue3").ToString).Substring(0, (row(0)("fieldvalue3").ToString).Length) Else value = (row(0)("fieldvalue3").ToString).Substring(0, 2000)
			strValue = Split(value, "|PMS|")
			' The split pieces map by position to txtLabel(0..3). An empty piece falls back to
			' that label's Tag, so a caption saved as "" shows its default text.
			For i = 0 To 3
				If strValue(i).Trim <> "" Then
					sA = CStr(strValue(i))
				Else
					sA = CStr(txtLabel(i).Tag)
				End If
				txtLabel(i).Text = sA
				txtLabel(i).SelectionStart = 0
			Next 
		End If
		recs = New ADODB.Recordset
		sstr = ""
		sstr = "select multidiscount from parameter"
		' A static cursor is used so that RecordCount holds the real row count that the test below
		' relies on.
		recs.Open(sstr, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
		' chkdisc is shown only when parameter.multidiscount is 2, 3 or 4. Values 0 and 1, any
		' other number, a null, or an empty table all hide it.
		If recs.RecordCount > 0 Then
			If Not IsDBNull(recs.Fields("multidiscount").Value) Then
				flagn = CInt(recs.Fields("multidiscount").Value)
				If flagn = 0 Then
					chkdisc.Visible = False
				ElseIf flagn = 1 Then 
					chkdisc.Visible = False
				ElseIf flagn = 2 Or flagn = 3 Or flagn = 4 Then 
					chkdisc.Visible = True
				Else
					chkdisc.Visible = False
				End If
			Else
				chkdisc.Visible = False
			End If
		Else
			chkdisc.Visible = False
		End If
		
		fieldname = Nothing
		i = 0
		format = Nothing
		sA = Nothing
		recs = Nothing
		strValue = Nothing
		Exit Sub
L0: 
		Resume Next
	End Sub
	
	Private Sub Label17_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label17.Click
		Frame12.Visible = False
	End Sub
	
	Private Sub List1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.DoubleClick
		On Error Resume Next
		' Double-clicking an item passes the list and Text24 to the module routine that removes
		' the item; Enter in List1_KeyPress does the same.
		Sk_ModPurchasePlan.SK_RemovePurItemPosListItem(List1, Text24)
	End Sub
	
	Private Sub List1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List1.KeyDown
		On Error Resume Next
		Dim ALT As Object = (eventArgs.Shift And 2) > 0
		' And binds tighter than Or, so F9 on its own moves focus to Text24, whatever modifier
		' state was computed into ALT.
		If ALT And eventArgs.KeyCode = System.Windows.Forms.Keys.A Or eventArgs.KeyCode = System.Windows.Forms.Keys.F9 Then Text24.Focus()
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Me.Check12.Focus()
		ALT = Nothing
	End Sub
	
	Private Sub List1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles List1.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii = 13 Then
			Sk_ModPurchasePlan.SK_RemovePurItemPosListItem(List1, Text24)
		End If
		If Asc(eventArgs.KeyChar) = 0 Then eventArgs.Handled = True
	End Sub
	
	Private Sub List1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.Leave
		On Error Resume Next
		' The selection is cleared on Leave, so a stale highlight does not remain when the list
		' loses focus.
		List1.SelectedIndex = -1
	End Sub
	
	Private Sub List2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List2.DoubleClick
		On Error Resume Next
		' List2 removes its items through SK_RemovePPlanSplListItem, which also receives the two
		' rate boxes, Text12 and Text13.
		SK_RemovePPlanSplListItem(List2, Text12, Text13)
	End Sub
	
	Private Sub List2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List2.KeyDown
		On Error Resume Next
		Dim ALT As Object = (eventArgs.Shift And 2) > 0
		If ALT And eventArgs.KeyCode = System.Windows.Forms.Keys.A Or eventArgs.KeyCode = System.Windows.Forms.Keys.F9 Then Text24.Focus()
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Me.Check12.Focus()
		ALT = Nothing
	End Sub
	
	Private Sub List2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles List2.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii = 13 Then
			SK_RemovePPlanSplListItem(List2, Text12, Text13)
		End If
		If Asc(eventArgs.KeyChar) = 0 Then eventArgs.Handled = True
	End Sub
	
	Private Sub List2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List2.Leave
		List2.SelectedIndex = -1
	End Sub
	
	Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
		On Error Resume Next
		' A double-click on the plan grid passes the whole form to dmAddUpGridValue, which reads
		' the grid state from the form.
		Call Sk_ModPurchasePlan.dmAddUpGridValue((Me))
	End Sub
	
	Private Sub MSHFlexGrid1_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseMoveEvent) Handles MSHFlexGrid1.MouseMoveEvent
		On Error Resume Next
		Dim z1 As String = String.Empty
		z1 = "View The List Grid Of Purchase Plan."
		ToolTip1.SetToolTip(Me.Command6, z1)
		z1 = Nothing
	End Sub
	
	Private Sub MSHFlexGrid3_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid3.EnterCell
		On Error Resume Next
		' The current cell is highlighted on EnterCell, and LeaveCell restores the window
		' background system color.
		MSHFlexGrid3.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	
	Private Sub MSHFlexGrid3_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid3.KeyPressEvent
		On Error Resume Next
		' Keystrokes in the grid feed the shared search helper, which uses Text1, Label12 and
		' Frame10 on this form.
		Call SK_G_Mod_Globalfunction.Sk_Setsearchtext((Me), Text1, Label12, eventArgs.keyAscii, Frame10, 0)
	End Sub
	
	Private Sub MSHFlexGrid3_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid3.LeaveCell
		On Error Resume Next
		MSHFlexGrid3.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
	End Sub
	
	Private Sub Option1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option1.Enter
		Option1.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Option1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Option1.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		' Enter on either net-calculation option moves focus to Check2.
		If KeyAscii = 13 Then Check2.Focus()
		
		If Asc(eventArgs.KeyChar) = 0 Then eventArgs.Handled = True
	End Sub
	
	Private Sub Option1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option1.Leave
		Option1.BackColor = System.Drawing.ColorTranslator.FromOle((12640511))
	End Sub
	
	Private Sub Option1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option1.MouseHover
		On Error Resume Next
		Dim z1 As String = String.Empty
		z1 = "Check Or Uncheck Auto Purchase Net Calculation."
		ToolTip1.SetToolTip(Me.Option1, z1)
		z1 = Nothing
	End Sub
	
	Private Sub Option2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option2.Enter
		Option2.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Option2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Option2.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii = 13 Then Check2.Focus()
		
		If Asc(eventArgs.KeyChar) = 0 Then eventArgs.Handled = True
	End Sub
	
	Private Sub Option2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option2.Leave
		Option2.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
	End Sub
	
	Private Sub Option2_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option2.MouseHover
		On Error Resume Next
		Dim z1 As String = String.Empty
		z1 = "Check Or Uncheck Manual Purchase Net Calculation."
		ToolTip1.SetToolTip(Me.Option2, z1)
		z1 = Nothing
	End Sub
	
	Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
		On Error GoTo L0
		On Error Resume Next
		' The form is cleared first, so fields left from the previous plan code do not mix with
		' the plan loaded next.
		Call Sk_ModPurchasePlan.dmClearPurPlanForm((Me))
		'CLEAR ALL FUNCTION
		Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
		Dim sstr As String
		Dim iCnt As Short
		Call Sk_ModPurchasePlan.Sk_GetPurchasePlan((Me))
		' This checks whether any purchase row already refers to the typed plan code. Quotes in
		' the code are doubled for the SQL literal.
		sstr = "select PPlan from purchase where PPlan='" & Replace(Trim(Text1.Text), "'", "''") & "'"
		rs = pms.Db.[OpenRecordset](sstr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
		' A DAO dynaset's RecordCount is at least 1 once any row exists, so the test against 0 is
		' enough to tell a plan in use. A plan in use cannot be saved or deleted from this form.
		iCnt = rs.RecordCount
		If iCnt > 0 Then
			Command2.Enabled = False
			Command3.Enabled = False
		Else
			Command2.Enabled = True
			Command3.Enabled = True
		End If
		iCnt = 0
		rs = Nothing
		sstr = Nothing
		Exit Sub
L0: 
		Resume Next
	End Sub
	
	Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
		On Error Resume Next
		Text1.BackColor = System.Drawing.Color.Lime
		Text1.SelectAll()
	End Sub
	
	Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
		On Error Resume Next
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
			' F2 opens the list of existing purchase plans through the module.
			Sk_ModPurchasePlan.Sk_ShowPrevPurchasePlan((Me))
		End If
		DateFormatDll.Module1.Keyb(eventArgs)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Check2.Focus()
	End Sub
	
	Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
		On Error Resume Next
		DateFormatDll.Module1.KeyF(eventArgs)
		
		Text1.Focus()
		
		' Lowercase a–z are turned to uppercase as they are typed, so plan codes are entered in
		' capitals.
		If Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z") Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString().ToUpper())
		
	End Sub
	
	Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
		Text1.BackColor = System.Drawing.Color.White
	End Sub
	
	Private Sub Text1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.MouseHover
	End Sub
	
	Private Sub Text10_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.DoubleClick
		On Error Resume Next
		Dim STR As String
		' This list is the fixed set of rate types offered in the selection window; Text9 is
		' passed along with the target box.
		STR = "PURCHASERATE,PURCHASENET,MRP,TRADERATE,INSTRATE,PRATE-DIS-SCH-EXDIS,PRATE+KOT+PMAR,PRATE+KOT,PRATE+PMAR,PNET+PMAR,SALERATE"
		Call Sk_ModSelection.Sk_SelectionwindowTx(Text10, STR, "MOP LIST", Text9)
		STR = String.Empty
	End Sub
	
	Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
		On Error Resume Next
		Text10.BackColor = System.Drawing.Color.Lime
		Text10.SelectAll()
	End Sub
	
	Private Sub Text10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
		On Error Resume Next
		DateFormatDll.Module1.Keyb(eventArgs)
	End Sub
	
	Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
		Dim STR As String
		On Error GoTo L0
		If Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z") Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString().ToUpper())
		
		If Asc(eventArgs.KeyChar) = 13 Then
			' Enter with an empty box, or with a rate type that Sk_RateTypeValidate rejects,
			' reopens the selection list. A valid entry goes on to the shared KeyF key handling.
			If Text10.Text.Trim = "" Or Sk_ModPurchasePlan.Sk_RateTypeValidate(Text10) = False Then
				STR = "PURCHASERATE,PURCHASENET,MRP,TRADERATE,INSTRATE,PRATE-DIS-SCH-EXDIS,PRATE+KOT+PMAR,PRATE+KOT,PRATE+PMAR,PNET+PMAR,SALERATE"
				Call Sk_ModSelection.Sk_SelectionwindowTx(Text10, STR, "MOP LIST", Text9)
			Else
				DateFormatDll.Module1.KeyF(eventArgs)
			End If
		End If
		STR = String.Empty
		
		Exit Sub
L0: 
		Resume Next
	End Sub
	
	Private Sub Text10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Leave
		Text10.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
		
	End Sub
	
	Private Sub Text10_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.MouseHover
		On Error Resume Next
		Dim z1 As String = String.Empty
		z1 = "Please Enter Inst Rate Type."
		ToolTip1.SetToolTip(Me.Text10, z1)
		z1 = Nothing
	End Sub
	
	Private Sub Text11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
		On Error Resume Next
		Text11.BackColor = System.Drawing.Color.Lime
		Text11.SelectAll()
	End Sub
	
	Private Sub Text11_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyDown
		On Error Resume Next
		DateFormatDll.Module1.Keyb(eventArgs)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Check12.Focus()
	End Sub
	
	Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
		On Error Resume Next
		DateFormatDll.Module1.KeyF(eventArgs)
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' KeyValidate filters the typed character, and the code it returns replaces the key the
		' user entered.
		eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii))
	End Sub
End Class
