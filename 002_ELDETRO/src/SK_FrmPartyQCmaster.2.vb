' Code-behind for a form on which the user selects, inspects and drags controls (buttons, labels,
' masked boxes and flex grids) around the Picture7 canvas. Enter, Click and MouseDown handlers
' copy the selected control's caption or mask, position, size and tab index into the properties
' fields. Positions and sizes are shown in twips. They record the kind of control in Cont and its
' array index in Ind. The drag handlers raise per-kind flags such as LBlDrag or CMDDrag, and
' Picture7_DragDrop reads them with Ind to move the matching control to the drop point. Load
' resets the id counters and fetches the next serial number.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports adoPMS
Imports Microsoft.Office
Partial Friend Class Sk_FrmPartyQCmaster
	Inherits System.Windows.Forms.Form


	''' <summary>
	''' Hidden by each selection handler below; only the grid handler shows a panel again, and that
	''' one is Picture4.
	''' </summary>
	Public WithEvents Picture3 As System.Windows.Forms.Panel
	''' <summary>
	''' Text15 to Text18 receive the selected grid's Rows, Cols, FixedRows and FixedCols when a grid
	''' is pressed.
	''' </summary>
	Public WithEvents Text18 As System.Windows.Forms.TextBox
	Public WithEvents Text17 As System.Windows.Forms.TextBox
	Public WithEvents Text16 As System.Windows.Forms.TextBox
	Public WithEvents Text15 As System.Windows.Forms.TextBox
	''' <summary>
	''' Grid-properties panel, made visible only by MSHFlexGrid1_MouseDownEvent while Command13
	''' reads "Hide Properties Window".
	''' </summary>
	Public WithEvents Picture4 As System.Windows.Forms.Panel
	Public WithEvents Text21 As System.Windows.Forms.TextBox
	Public WithEvents Text20 As System.Windows.Forms.TextBox
	Public WithEvents Text14 As System.Windows.Forms.TextBox
	''' <summary>
	''' Text8 to Text12 form the common properties block: caption or mask, then left, top, height
	''' and width, each converted from pixels to twips.
	''' </summary>
	Public WithEvents Text12 As System.Windows.Forms.TextBox
	Public WithEvents Text11 As System.Windows.Forms.TextBox
	Public WithEvents Text10 As System.Windows.Forms.TextBox
	Public WithEvents Text9 As System.Windows.Forms.TextBox
	Public WithEvents Text8 As System.Windows.Forms.TextBox
	''' <summary>
	''' Shows the selected control as its name followed by a bracketed value: the caption for
	''' buttons, the DoDragDrop result for labels, masked boxes and grids.
	''' </summary>
	Public WithEvents Combo2 As System.Windows.Forms.ComboBox
	Public WithEvents Label13 As System.Windows.Forms.Label
	''' <summary>
	''' Label17/Text20 show a list entry for the masked box or grid, and Label18/Text21 show the tab
	''' index; the handlers enable or disable them per kind.
	''' </summary>
	Public WithEvents Label17 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label18 As System.Windows.Forms.Label
	Public WithEvents MSHFlexGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Public WithEvents Frame6 As System.Windows.Forms.GroupBox
	''' <summary>
	''' Passed to RejectValidate on every key press of the form.
	''' </summary>
	Public WithEvents Check2 As System.Windows.Forms.CheckBox

	''' <summary>
	''' Sets the flag that Picture7_DragDrop checks to move Command5(Ind) to the drop point.
	''' </summary>
	Private Sub Command5_DragOver(ByRef Index As Short, ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single, ByRef State As Short)
		On Error Resume Next
		CMDDrag = True
	End Sub

	Private Sub Command5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Enter
		On Error Resume Next
		' Index is the element's position in the Command5 control array, resolved from the sender.
		Dim Index As Integer = Command5.GetIndex(eventSender)
		Dim ControlName As String = String.Empty
		Dim ControlCaption As String = String.Empty
		Cont = "CMD"

		Ind = Index

		Picture4.Visible = False
		Picture3.Visible = False

		' Buttons get a tab index field but no list field, so Text20 is disabled and Text21
		' enabled.
		Label17.Enabled = False
		Text20.Enabled = False
		Label18.Enabled = True
		Text21.Enabled = True

		ControlName = Command5(Index).Name
		ControlCaption = Command5(Index).Text

		Label6.Text = " Caption"
		Combo2.Text = ControlName & "(" & ControlCaption & ")"
		Text8.Text = Command5(Index).Text
		' PixelsToTwipsX converts from screen pixels; at 96 DPI one pixel is 15 twips, so a Left
		' of 100 pixels shows as 1500.
		Text9.Text = PixelsToTwipsX(Command5(Index).Left).ToString()
		Text10.Text = PixelsToTwipsY(Command5(Index).Top).ToString()
		Text11.Text = PixelsToTwipsY(Command5(Index).Height).ToString()
		Text12.Text = PixelsToTwipsX(Command5(Index).Width).ToString()
		Text21.Text = Command5(Index).TabIndex.ToString()
		' The alignment field applies only to labels, so it is disabled for buttons.
		Label13.Enabled = False
		Text14.Enabled = False
		ControlCaption = Nothing
		ControlName = Nothing
	End Sub

	Private Sub Command5_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command5.MouseDown
		On Error Resume Next
		Dim Index As Integer = Command5.GetIndex(eventSender)
		Ind = Index
		' Option Strict Off lets the integer 1 be assigned to Text, so the pressed button's
		' caption becomes "1".
		Command5(Index).Text = 1
		' Resetting the local has no effect outside this handler; Ind keeps the index for the
		' drop.
		Index = 0
	End Sub

	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
		On Error Resume Next
		' The four handlers Command6_Click to Command9_Click differ only in the button they
		' highlight and the tag they write to Text7 ("CMD", "LBL", "TXT", "MASK").
		Check1.CheckState = System.Windows.Forms.CheckState.Checked
		Command6.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
		Text7.Text = "CMD"
		' Each of the other seven buttons in the group (Command6 to 11, 15, 16) that still has the
		' highlight colour &H80FF is reset to &HFF00. After the click, the clicked button is the
		' only one of the eight carrying &H80FF.
		If System.Drawing.ColorTranslator.ToOle(Command7.BackColor) = &H80FF Then
			Command7.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
		If System.Drawing.ColorTranslator.ToOle(Command8.BackColor) = &H80FF Then
			Command8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
		If System.Drawing.ColorTranslator.ToOle(Command9.BackColor) = &H80FF Then
			Command9.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
		If System.Drawing.ColorTranslator.ToOle(Command10.BackColor) = &H80FF Then
			Command10.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
		If System.Drawing.ColorTranslator.ToOle(Command11.BackColor) = &H80FF Then
			Command11.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
		If System.Drawing.ColorTranslator.ToOle(Command15.BackColor) = &H80FF Then
			Command15.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
		If System.Drawing.ColorTranslator.ToOle(Command16.BackColor) = &H80FF Then
			Command16.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
	End Sub
	Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
		On Error Resume Next
		Check1.CheckState = System.Windows.Forms.CheckState.Checked
		Command7.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
		Text7.Text = "LBL"
		If System.Drawing.ColorTranslator.ToOle(Command6.BackColor) = &H80FF Then
			Command6.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
		If System.Drawing.ColorTranslator.ToOle(Command8.BackColor) = &H80FF Then
			Command8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
		If System.Drawing.ColorTranslator.ToOle(Command9.BackColor) = &H80FF Then
			Command9.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
		If System.Drawing.ColorTranslator.ToOle(Command10.BackColor) = &H80FF Then
			Command10.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
		If System.Drawing.ColorTranslator.ToOle(Command11.BackColor) = &H80FF Then
			Command11.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
		If System.Drawing.ColorTranslator.ToOle(Command15.BackColor) = &H80FF Then
			Command15.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
		If System.Drawing.ColorTranslator.ToOle(Command16.BackColor) = &H80FF Then
			Command16.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
	End Sub
	Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
		On Error Resume Next
		Check1.CheckState = System.Windows.Forms.CheckState.Checked
		Command8.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
		Text7.Text = "TXT"
		If System.Drawing.ColorTranslator.ToOle(Command6.BackColor) = &H80FF Then
			Command6.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
		If System.Drawing.ColorTranslator.ToOle(Command7.BackColor) = &H80FF Then
			Command7.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
		If System.Drawing.ColorTranslator.ToOle(Command9.BackColor) = &H80FF Then
			Command9.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
		If System.Drawing.ColorTranslator.ToOle(Command10.BackColor) = &H80FF Then
			Command10.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
		If System.Drawing.ColorTranslator.ToOle(Command11.BackColor) = &H80FF Then
			Command11.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
		If System.Drawing.ColorTranslator.ToOle(Command15.BackColor) = &H80FF Then
			Command15.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
		If System.Drawing.ColorTranslator.ToOle(Command16.BackColor) = &H80FF Then
			Command16.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
	End Sub
	Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
		On Error Resume Next
		Check1.CheckState = System.Windows.Forms.CheckState.Checked
		Command9.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
		Text7.Text = "MASK"
		If System.Drawing.ColorTranslator.ToOle(Command6.BackColor) = &H80FF Then
			Command6.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
		If System.Drawing.ColorTranslator.ToOle(Command7.BackColor) = &H80FF Then
			Command7.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
		If System.Drawing.ColorTranslator.ToOle(Command8.BackColor) = &H80FF Then
			Command8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
		If System.Drawing.ColorTranslator.ToOle(Command10.BackColor) = &H80FF Then
			Command10.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
		If System.Drawing.ColorTranslator.ToOle(Command11.BackColor) = &H80FF Then
			Command11.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
		If System.Drawing.ColorTranslator.ToOle(Command15.BackColor) = &H80FF Then
			Command15.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
		If System.Drawing.ColorTranslator.ToOle(Command16.BackColor) = &H80FF Then
			Command16.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		End If
	End Sub

	Private Sub Sk_FrmPartyQCmaster_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
		' The key is handed to RejectValidate as a Short code. The character written back is
		' rebuilt from eventArgs, not from KeyAscii.
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Sk_Mod_Req_Globalfunction.RejectValidate(KeyAscii, Check2)
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	Private Sub Sk_FrmPartyQCmaster_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error Resume Next
		' AllowResize guards the layout pass so ResizeSelectionFormjk runs once, however many
		' times Load is raised.
		If AllowResize = True Then
			Sk_Mod_Req_Globalfunction.ResizeSelectionFormjk(Me, False, 0, 0)
			AllowResize = False
		End If
		' A .NET scroll bar can only reach Maximum - LargeChange + 1, so adding LargeChange - 1
		' makes the reachable top equal the size difference. For example, 6000 minus 4000 with
		' LargeChange 500 gives Maximum 2499 and a usable range of 0 to 2000.
		VScroll1.Maximum = PixelsToTwipsY(Picture7.Height) - PixelsToTwipsX(Picture6.Width) + VScroll1.LargeChange - 1
		HScroll1.Maximum = PixelsToTwipsX(Picture7.Width) - PixelsToTwipsX(Picture6.Width) + HScroll1.LargeChange - 1
		' Every id counter starts again at 1 each time the form loads.
		TxtId = 1
		MTxtId = 1
		LblId = 1
		MskId = 1
		CmbId = 1
		CmdId = 1
		MshId = 1
		' Text1 receives the next serial number computed from the Sno column of [QCmaster] over
		' the shared pms.G_Con connection.
		Text1.Text = Sk_Mod_Req_Globalfunction.SK_NewIntSNo("Sno", "[QCmaster]", pms.G_Con)
		Call Sk_ModPartyQCMaster.Sk_GetCmbLinkTables()
		' Clicking Command3 will not raise validation on the control that currently has focus.
		Command3.CausesValidation = False
	End Sub
	''' <summary>
	''' Ends a text-box drag started elsewhere if the mouse is released over the form itself.
	''' </summary>
	Private Sub Sk_FrmPartyQCmaster_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
		On Error Resume Next
		TxtDrag = False
	End Sub
	Private Sub HScroll1_Change(ByVal newScrollValue As Integer)
		On Error Resume Next
		' The canvas is shifted left by the scroll value in twips. A value of 2000 places Picture7
		' at -2000 twips, about -133 pixels at 96 DPI.
		Picture7.Left = TwipsToPixelsX(0 - newScrollValue)
	End Sub

	Private Sub Label5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label5.Click
		On Error Resume Next
		Dim Index As Integer = Label5.GetIndex(eventSender)

		Dim cont2 As Object
		Dim CN As String = String.Empty
		Picture3.Visible = False
		Picture4.Visible = False
		CN = Label5(Index).Name
		' DoDragDrop blocks until the drag ends and returns a DragDropEffects value. That result,
		' not the caption, is what cont2 holds and Combo2 later shows in brackets.
		cont2 = Label5(Index).DoDragDrop(Index, System.Windows.Forms.DragDropEffects.Copy)
		Label6.Text = " Caption"
		Combo2.Text = CN & "(" & cont2 & ")"
		Text8.Text = Label5(Index).Text
		Text9.Text = PixelsToTwipsX(Label5(Index).Left).ToString()
		Text10.Text = PixelsToTwipsY(Label5(Index).Top).ToString()
		Text11.Text = PixelsToTwipsY(Label5(Index).Height).ToString()
		Text12.Text = PixelsToTwipsX(Label5(Index).Width).ToString()
		' Only labels enable the alignment field, which receives the TextAlign enum name such as
		' "TopLeft".
		Label13.Enabled = True
		Text14.Enabled = True
		Text14.Text = Label5(Index).TextAlign.ToString()
		Text20.Text = ""
		Text21.Text = ""
		Cont = "LBL"
		Ind = Index

		' Labels have neither a list entry nor a tab index field, so both are cleared above and
		' disabled here.
		Label17.Enabled = False
		Text20.Enabled = False
		Label18.Enabled = False
		Text21.Enabled = False
		cont2 = Nothing
		Index = Nothing
		CN = Nothing
	End Sub

	''' <summary>
	''' MouseDown, MouseMove and MouseUp form the label drag cycle. Down raises LBlDrag and stores
	''' Ind, Move starts DoDragDrop while the flag is up, and Up lowers it. Picture7_DragDrop also
	''' lowers it after moving Label5(Ind).
	''' </summary>
	Private Sub Label5_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label5.MouseDown
		On Error Resume Next
		Dim Index As Integer = Label5.GetIndex(eventSender)
		LBlDrag = True
		Ind = Index
		Index = Nothing
	End Sub

	Private Sub Label5_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label5.MouseMove
		On Error Resume Next
		Dim Index As Integer = Label5.GetIndex(eventSender)
		' Without the flag check, any hover over a label would start a drag.
		If LBlDrag = True Then
			Label5(Index).DoDragDrop(Index, System.Windows.Forms.DragDropEffects.Copy)
		End If
		Index = Nothing
	End Sub
	Private Sub Label5_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label5.MouseUp
		On Error Resume Next
		LBlDrag = False
	End Sub
	''' <summary>
	''' Sets the flag that makes Picture7_DragDrop move MaskEdBox1(Ind) to the drop point.
	''' </summary>
	Private Sub MaskEdBox1_DragOver(ByRef Index As Short, ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single, ByRef State As Short)
		On Error Resume Next
		MSKDrag = True
	End Sub

	Private Sub MaskEdBox1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Enter
		On Error Resume Next
		Dim Index As Short = MaskEdBox1.GetIndex(eventSender)
		Dim cont2 As Object
		Dim CN As String = String.Empty
		Picture3.Visible = False
		Picture4.Visible = False

		Label17.Enabled = True
		Text20.Enabled = True
		Label18.Enabled = True
		Text21.Enabled = True

		' The masked box's text is forced to 1 while it has focus; MaskEdBox1_Leave sets it back
		' to 0.
		MaskEdBox1(Index).Text = 1
		CN = MaskEdBox1(Index).Name
		' Entering a masked box immediately starts a copy drag, and cont2 receives its returned
		' effect.
		cont2 = MaskEdBox1(Index).DoDragDrop(Index, System.Windows.Forms.DragDropEffects.Copy)
		Label6.Text = " Mask"
		Combo2.Text = CN & "(" & cont2 & ")"
		Label13.Enabled = False
		Text14.Enabled = False
		Cont = "MSK"
		Ind = Index

		' For masked boxes the first properties field holds the Mask string instead of a caption.
		Text8.Text = MaskEdBox1(Index).Mask
		Text9.Text = PixelsToTwipsX(MaskEdBox1(Index).Left).ToString()
		Text10.Text = PixelsToTwipsY(MaskEdBox1(Index).Top).ToString()
		Text11.Text = PixelsToTwipsY(MaskEdBox1(Index).Height).ToString()
		Text12.Text = PixelsToTwipsX(MaskEdBox1(Index).Width).ToString()
		Text21.Text = MaskEdBox1(Index).TabIndex.ToString()
		' The list is read at Index - 1, so element 3 shows item 2 of List14.
		Text20.Text = GetItemString(List14, Index - 1)
		Index = 0
		cont2 = Nothing
		CN = Nothing
	End Sub

	Private Sub MSHFlexGrid1_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.ClickEvent
		On Error Resume Next
		Dim Index As Integer = MSHFlexGrid1.GetIndex(eventSender)
		Ind = Index
		' The parentheses pass copies of the Text23 and Picture5 references, so
		' SK_SetcursorQCMasterGrid cannot replace the form's own controls even through a ByRef
		' parameter.
		Call sk_ModpartyQCMaster.SK_SetcursorQCMasterGrid(MSHFlexGrid1.Item(Index), (Text23), (Picture5))
	End Sub
	Private Sub MaskEdBox1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Leave
		On Error Resume Next
		Dim Index As Integer = MaskEdBox1.GetIndex(eventSender)
		MaskEdBox1(Index).Text = 0
	End Sub
	''' <summary>
	''' Focusing a grid does the same as clicking it: it records Ind and repositions the cursor
	''' elements over that grid.
	''' </summary>
	Private Sub MSHFlexGrid1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Enter
		On Error Resume Next
		Dim Index As Integer = MSHFlexGrid1.GetIndex(eventSender)
		Ind = Index
		Call sk_ModpartyQCMaster.SK_SetcursorQCMasterGrid(MSHFlexGrid1.Item(Index), (Text23), (Picture5))
	End Sub
	Private Sub MSHFlexGrid1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Leave
		Dim Index As Integer = MSHFlexGrid1.GetIndex(eventSender)
	End Sub
	Private Sub MSHFlexGrid1_MouseDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseDownEvent) Handles MSHFlexGrid1.MouseDownEvent
		On Error Resume Next
		Dim Index As Integer = MSHFlexGrid1.GetIndex(eventSender)
		Dim cont2 As Object
		Dim CN As String = String.Empty
		Picture3.Visible = False
		Label17.Enabled = True
		Text20.Enabled = True
		Label18.Enabled = True
		Text21.Enabled = True
		CN = MSHFlexGrid1.Item(Index).Name
		' As with labels, the drag starts on press, and Combo2 shows the grid's name with the
		' returned drag effect.
		cont2 = MSHFlexGrid1.Item(Index).DoDragDrop(Index, System.Windows.Forms.DragDropEffects.Copy)
		Label6.Text = " Text"
		Combo2.Text = CN & "(" & cont2 & ")"
		Label13.Enabled = False
		Text14.Enabled = False
		' Command13's caption serves as the state of the properties window. The grid panel is
		' placed at a fixed position of 8880 by 3900 twips only when that window is showing.
		If Command13.Text = "Hide Properties Window" Then
			Picture4.Visible = True
			Picture4.Top = TwipsToPixelsY(3900)
			Picture4.Left = TwipsToPixelsX(8880)
			Picture4.Height = TwipsToPixelsY(975)
			Picture4.Width = TwipsToPixelsX(2775)
			Picture4.BringToFront()
		End If
		Cont = "MSH"
		Ind = Index

		Text9.Text = PixelsToTwipsX(MSHFlexGrid1.Item(Index).Left).ToString()
		Text10.Text = PixelsToTwipsY(MSHFlexGrid1.Item(Index).Top).ToString()
		Text11.Text = PixelsToTwipsY(MSHFlexGrid1.Item(Index).Height).ToString()
		Text12.Text = PixelsToTwipsX(MSHFlexGrid1.Item(Index).Width).ToString()
		' Rows and Cols count the fixed rows and columns as well, which Text17 and Text18 show
		' separately.
		Text15.Text = MSHFlexGrid1.Item(Index).Rows.ToString()
		Text16.Text = MSHFlexGrid1.Item(Index).Cols.ToString()
		Text21.Text = MSHFlexGrid1.Item(Index).TabIndex.ToString()

		Text17.Text = MSHFlexGrid1.Item(Index).FixedRows.ToString()
		Text18.Text = MSHFlexGrid1.Item(Index).FixedCols
		' Grids read their list entry from List15 with the same one-lower offset used for masked
		' boxes.
		Text20.Text = GetItemString(List15, Index - 1)

		Index = 0
		cont2 = Nothing
		CN = Nothing
	End Sub

	Private Sub MSHFlexGrid1_MouseUpEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseUpEvent) Handles MSHFlexGrid1.MouseUpEvent
		On Error Resume Next
		MSHDrag = False
	End Sub
    Private Sub MSHFlexGrid2_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid2.KeyPressEvent
        On Error Resume Next
        ' Key presses in MSHFlexGrid2 are passed to Sk_Setsearchtext together with the form,
        ' Text1, Label11 and Frame6.
        SK_G_Mod_Globalfunction.Sk_Setsearchtext(Me, Text1, Label11, eventArgs.keyAscii, Frame6, 0)
    End Sub
    Private Sub MSHFlexGrid2_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.LeaveCell
        On Error Resume Next
        ' Restores the cell being left to the &H80000005 background, undoing the &HFF00 highlight
        ' that SelChange applies.
        MSHFlexGrid2.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
    End Sub
    Private Sub MSHFlexGrid2_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.SelChange
        On Error Resume Next
        MSHFlexGrid2.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub

    ''' <summary>
    ''' Converts the drop point from twips to pixels and moves whichever control the raised flags
    ''' name. Each flag is checked on its own, so two raised flags move two controls. Text-box drags
    ''' move Source itself, while the other kinds move the array element at Ind. Ind must therefore
    ''' have been set by that kind's MouseDown or Enter handler before the drop.
    ''' </summary>
    Private Sub Picture7_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single)
        On Error Resume Next
        If TxtDrag = True Then
            Source.Top = TwipsToPixelsY(y)
            Source.Left = TwipsToPixelsX(x)

            ' Each branch lowers its own flag so a later drop does not move the same control
            ' again.
            TxtDrag = False
        End If
        If MTxtDrag = True Then
            Source.Top = TwipsToPixelsY(y)
            Source.Left = TwipsToPixelsX(x)
            MTxtDrag = False
        End If
        If LBlDrag = True Then
            Label5(Ind).Top = TwipsToPixelsY(y)
            Label5(Ind).Left = TwipsToPixelsX(x)
            LBlDrag = False
        End If
        If MSKDrag = True Then
            MaskEdBox1(Ind).Top = TwipsToPixelsY(y)
            MaskEdBox1(Ind).Left = TwipsToPixelsX(x)
            MSKDrag = False
        End If
        If CMBDrag = True Then
            Combo1(Ind).Top = TwipsToPixelsY(y)
            Combo1(Ind).Left = TwipsToPixelsX(x)
            CMBDrag = False
        End If
        If CMDDrag = True Then
            Command5(Ind).Top = TwipsToPixelsY(y)
            Command5(Ind).Left = TwipsToPixelsX(x)
            CMDDrag = False
        End If
        ' The grid element is moved through Item(Ind) because MSHFlexGrid1 is a control array of
        ' ActiveX grids.
        If MSHDrag = True Then
            MSHFlexGrid1.Item(Ind).Top = TwipsToPixelsY(y)
            MSHFlexGrid1.Item(Ind).Left = TwipsToPixelsX(x)
            MSHDrag = False
        End If
    End Sub


End Class
