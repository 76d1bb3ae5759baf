' Places a floating text box over a cell of Rk_FlexGrid1 so the cell can be edited in place, and
' wires up focus handlers for the scroll-data options and the grid. Each of the two editor methods
' checks for a specific grid column. It copies that cell's text into txtMover, converts the cell's
' twip geometry to pixels, and focuses the box. The four option handlers share one pattern: on
' entry they show page 0 of SSTab1 and put help text in Label5, and on leaving they clear it. Grid
' events either open a font dialog or highlight the entered cell and refresh a field description.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6.Support
Partial Friend Class Sk_FrmPara
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts only when the grid has more than one row and the current column is 1. The cell's text,
    ''' position and size are copied to txtMover, with small twip offsets so the box lines up over
    ''' the cell.
    ''' </summary>
    Sub Rk_ShowTextlocation(Optional ByRef SetMaxLength As Short = 0)
		' Any runtime error skips to the next statement, so a failure part way can leave txtMover
		' only partly moved or filled.
		On Error Resume Next
		
		Dim SetRow As Integer
		Dim SetColumn As Integer
		Dim SetNewrow As Integer
		Dim SetNewcolumn As Integer
		
		If Rk_FlexGrid1.Rows > 1 Then
			If Rk_FlexGrid1.Col = 1 Then
				SetNewrow = Rk_FlexGrid1.Row
				SetNewcolumn = Rk_FlexGrid1.Col
				txtMover.MaxLength = 0
				SetRow = SetNewrow
				SetColumn = SetNewcolumn
				Rk_FlexGrid1.Row = SetRow
				Rk_FlexGrid1.Col = SetColumn
				txtMover.Text = Rk_FlexGrid1.get_TextMatrix(SetRow, SetColumn)
				' Offsets are added in twips before conversion. For example, CellTop 1000 becomes
				' 1065 twips, which is 71 pixels at 15 twips per pixel.
				txtMover.Top = VB6.TwipsToPixelsY(Rk_FlexGrid1.CellTop + 65)
				txtMover.Left = VB6.TwipsToPixelsX(Rk_FlexGrid1.CellLeft - 40)
				txtMover.Height = VB6.TwipsToPixelsY(Rk_FlexGrid1.CellHeight)
				txtMover.Width = VB6.TwipsToPixelsX(Rk_FlexGrid1.CellWidth)
				txtMover.Visible = True
				txtMover.SelectionStart = 0
				' Selecting the whole text means the first keystroke replaces the old cell value.
				txtMover.SelectionLength = Len(txtMover.Text)
				' The limit is set only after the text is loaded, so it governs what the user
				' types next; the default of 0 comes from the optional parameter.
				txtMover.MaxLength = SetMaxLength
				' BringToFront keeps the box above the grid before it takes focus.
				txtMover.BringToFront()
				txtMover.Focus()
			End If
		End If
		
		
		SetRow = 0
		SetColumn = 0
		SetNewrow = 0
		SetNewcolumn = 0
	End Sub
	
	''' <summary>
	''' Same in-place editor as Rk_ShowTextlocation, but only for column 2. It uses a larger
	''' vertical offset and no horizontal shift.
	''' </summary>
	Sub rKShowTxtLocation(Optional ByRef SetMlength As Short = 0)
		On Error Resume Next
		Dim SetRow As Integer
		Dim SetColumn As Integer
		Dim SetNewrow As Integer
		Dim SetNewcolumn As Integer
		
		If Rk_FlexGrid1.Rows > 1 Then
			If Rk_FlexGrid1.Col = 2 Then
				SetNewrow = Rk_FlexGrid1.Row
				SetNewcolumn = Rk_FlexGrid1.Col
				txtMover.MaxLength = 0
				SetRow = SetNewrow
				SetColumn = SetNewcolumn
				Rk_FlexGrid1.Row = SetRow
				Rk_FlexGrid1.Col = SetColumn
				txtMover.Text = Rk_FlexGrid1.get_TextMatrix(SetRow, SetColumn)
				' For example, CellTop 1000 plus 190 gives 1190 twips, about 79 pixels at 15 twips
				' per pixel.
				txtMover.Top = VB6.TwipsToPixelsY(Rk_FlexGrid1.CellTop + 190)
				txtMover.Left = VB6.TwipsToPixelsX(Rk_FlexGrid1.CellLeft)
				txtMover.Height = VB6.TwipsToPixelsY(Rk_FlexGrid1.CellHeight)
				txtMover.Width = VB6.TwipsToPixelsX(Rk_FlexGrid1.CellWidth)
				txtMover.Visible = True
				txtMover.SelectionStart = 0
				txtMover.SelectionLength = Len(txtMover.Text)
				txtMover.MaxLength = SetMlength
				txtMover.BringToFront()
				txtMover.Focus()
			End If
		End If
		
		SetRow = 0
		SetColumn = 0
		SetNewrow = 0
		SetNewcolumn = 0
	End Sub
	
	Private Sub optScrlData1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optScrlData1.Enter
		On Error Resume Next
		' Entering any of the four options switches to the first tab so the option and its help
		' text in Label5 are visible together.
		SSTab1.SelectedIndex = 0
		Label5.Text = "SCROLL DATA:->" & vbCr & "1,2,3 IN CUSTOMER ACCORDING FOR DEFAULT SCORLL (P.OUT,S.OUT,EXPIRY)."
	End Sub
	
	Private Sub optScrlData1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles optScrlData1.KeyPress
		On Error Resume Next
		' Character code 13 is the Enter key, which moves focus on to cmbDistStock.
		If Asc(eventArgs.KeyChar) = 13 Then
			cmbDistStock.Focus()
		End If
	End Sub
	
	Private Sub optScrlData1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optScrlData1.Leave
		On Error Resume Next
		' Clearing Label5 on leave stops the help text from lingering after focus moves elsewhere.
		Label5.Text = ""
	End Sub
	
	Private Sub optScrlData2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optScrlData2.Enter
		On Error Resume Next
		SSTab1.SelectedIndex = 0
		Label5.Text = "SCROLL DATA:->" & vbCr & "1,2,3 IN CUSTOMER ACCORDING FOR DEFAULT SCORLL (P.OUT,S.OUT,EXPIRY)."
	End Sub
	
	Private Sub optScrlData2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles optScrlData2.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) = 13 Then
			cmbDistStock.Focus()
		End If
	End Sub
	
	Private Sub optScrlData2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optScrlData2.Leave
		On Error Resume Next
		Label5.Text = ""
	End Sub
	
	
	Private Sub optScrlData3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optScrlData3.Enter
		On Error Resume Next
		SSTab1.SelectedIndex = 0
		Label5.Text = "SCROLL DATA:->" & vbCr & "1,2,3 IN CUSTOMER ACCORDING FOR DEFAULT SCORLL (P.OUT,S.OUT,EXPIRY)."
	End Sub
	
	Private Sub optScrlData3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles optScrlData3.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) = 13 Then
			cmbDistStock.Focus()
		End If
	End Sub
	
	Private Sub optScrlData3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optScrlData3.Leave
		On Error Resume Next
		Label5.Text = ""
	End Sub
	
	Private Sub optScrlData4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optScrlData4.Enter
		On Error Resume Next
		SSTab1.SelectedIndex = 0
		Label5.Text = "SCROLL DATA:->" & vbCr & "1,2,3 IN CUSTOMER ACCORDING FOR DEFAULT SCORLL (P.OUT,S.OUT,EXPIRY)."
	End Sub
	
	Private Sub optScrlData4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles optScrlData4.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) = 13 Then
			cmbDistStock.Focus()
		End If
	End Sub
	Private Sub optScrlData4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optScrlData4.Leave
		On Error Resume Next
		Label5.Text = ""
	End Sub
	
	Private Sub Rk_FlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Rk_FlexGrid1.DblClick
		On Error Resume Next
		' A double-click anywhere on the grid opens the font dialog through the shared module.
		Call Sk_ModPara.Rk_ShowFontDialogbox()
	End Sub
	Private Sub Rk_FlexGrid1_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Rk_FlexGrid1.EnterCell
		On Error Resume Next
		' Row 0 is skipped, so only rows after the first get the lime background. The field
		' description is refreshed for every cell entered, whatever its row.
		If Rk_FlexGrid1.Row > 0 Then
			Rk_FlexGrid1.CellBackColor = System.Drawing.Color.Lime
		End If
		Call Rk_ShowDescFieldName()
	End Sub
End Class
