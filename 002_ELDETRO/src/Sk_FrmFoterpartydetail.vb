' A Windows Forms screen where the user picks a party in Combo1, fills MSHFlexGrid1 with Command1,
' removes grid rows, and closes through a confirmation on Command3. The handlers here only move
' focus, recolour controls, route keys and run validation. Loading, filling and removing rows are
' handed to SK_ModFooterpartydetail, while list refresh and text checks go to
' SK_G_Mod_Globalfunction. The cdm flag links Combo1's DropDown and KeyDown handlers, so Escape
' first closes an open list and only a later Escape moves on to Command3. Most handlers use On
' Error GoTo with an empty label, so a runtime error just ends that handler silently.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports DateFormatDll.Module1
Partial Friend Class Sk_FrmFoterpartydetail
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Set True when Combo1's list drops down. Combo1_KeyDown reads it and clears it on Escape, so
	''' that Escape only dismisses the list instead of also jumping to Command3.
	''' </summary>
	Dim cdm As Boolean
	
	Private Sub Combo1_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.DropDown
		On Error GoTo ErrPart
		cdm = True
		Exit Sub
ErrPart: 
	End Sub
	
	Private Sub Combo1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.Enter
		On Error GoTo ErrPart
		Combo1.SelectAll()
		' Refills Combo1's items every time it gains focus, by passing the bracketed names and 0
		' to the shared helper. The cast relies on Combo1 being the ActiveControl during its own
		' Enter event; if the cast fails, the error skips the Lime colour.
		SK_G_Mod_Globalfunction.SK_RefreshCmbList((CType(Me.ActiveControl, System.Windows.Forms.ComboBox)), "[pname]", "[Party]", "[Pcode]", 0)
		Combo1.BackColor = System.Drawing.Color.Lime
		Exit Sub
ErrPart: 
	End Sub
	
	Private Sub Combo1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Combo1.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error GoTo ErrPart
		' Every key goes through the shared Keyb routine before this form's own checks.
		DateFormatDll.Module1.Keyb(eventArgs)
		' In VB, = binds before And, and And before Or, so this reads as (Ctrl with A) Or F9. F9
		' alone also jumps to the grid. Rows > 1 means at least one data row exists below header
		' row 0.
		If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.A Or eventArgs.KeyCode = System.Windows.Forms.Keys.F9 Then
			If MSHFlexGrid1.Rows > 1 Then
				MSHFlexGrid1.Focus()
				' Selects the first data cell and paints it yellow, matching what EnterCell does
				' for later moves.
				MSHFlexGrid1.Row = 1
				MSHFlexGrid1.Col = 0
				MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
			End If
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			If cdm Then
				cdm = False
			Else
				Me.Command3.Focus()
			End If
		End If
		Exit Sub
ErrPart: 
	End Sub
	
	Private Sub Combo1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo1.KeyPress
		Dim KeyAscii As Short = VB.Asc(eventArgs.KeyChar)
		On Error GoTo ErrPart
		' Enter on blank text goes to Command3 and skips KeyF. Any other text is passed to KeyF.
		If KeyAscii = 13 Then
			If Combo1.Text.Trim = "" Then
				Command3.Focus()
			Else
				DateFormatDll.Module1.KeyF(eventArgs)
			End If
		End If
		Exit Sub
ErrPart: 
	End Sub
	
	Private Sub Combo1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.Leave
		On Error GoTo ErrPart
		Combo1.BackColor = System.Drawing.Color.White
		Exit Sub
ErrPart: 
	End Sub
	
	Private Sub Combo1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo1.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		On Error GoTo ErrPart
		' SK_Cmbtextvalidate returning False sets Cancel, which keeps focus in Combo1, with Text1
		' given as its companion box. On an error, control falls through to EventExitSub, so
		' Cancel keeps its incoming value.
		Cancel = Not SK_G_Mod_Globalfunction.SK_Cmbtextvalidate(Combo1, Text1)
		GoTo EventExitSub
ErrPart: 
EventExitSub: 
		eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub Combo2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.Enter
		On Error GoTo ErrPart
		Combo2.SelectAll()
		Combo2.BackColor = System.Drawing.Color.Lime
		Exit Sub
ErrPart: 
	End Sub
	
	Private Sub Combo2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo2.KeyPress
		Dim KeyAscii As Short = VB.Asc(eventArgs.KeyChar)
		On Error GoTo ErrPart
		DateFormatDll.Module1.KeyF(eventArgs)
		Exit Sub
ErrPart: 
	End Sub
	
	Private Sub Combo2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.Leave
		On Error GoTo ErrPart
		Combo2.BackColor = System.Drawing.Color.White
		Exit Sub
ErrPart: 
	End Sub
	
	Private Sub Combo2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo2.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		On Error GoTo ErrPart
		' Same rule as Combo1_Validating, with Combo2 checked against Text2.
		Cancel = Not SK_G_Mod_Globalfunction.SK_Cmbtextvalidate(Combo2, Text2)
		GoTo EventExitSub
ErrPart: 
EventExitSub: 
		eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		On Error GoTo ErrPart
		SK_ModFooterpartydetail.Sk_FillFooterpartydetailGrid()
		Exit Sub
ErrPart: 
	End Sub
	
	Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error GoTo ErrPart
		' Escape (27) returns focus to Combo1 so another party can be picked.
		If KeyCode = 27 Then
			Combo1.Focus()
		End If
		Exit Sub
ErrPart: 
	End Sub
	
	Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
		On Error GoTo ErrPart
		' FromOle reads 0x00BBGGRR, so &H80FF is red FF, green 80, blue 00, an orange focus
		' colour. &HFF00 in Leave is pure green.
		Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
		Exit Sub
ErrPart: 
	End Sub
	
	Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
		On Error GoTo ErrPart
		Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		Exit Sub
ErrPart: 
	End Sub
	
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		Dim yy As MsgBoxResult
		On Error GoTo ErrPart
		' Only a Yes answer closes the form. No leaves it and the grid as they are.
		yy = MsgBox("Reject ???" & vbCr & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
		If yy = MsgBoxResult.Yes Then
			Me.Close()
		End If
		Exit Sub
ErrPart: 
	End Sub
	
	Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error GoTo ErrPart
		If KeyCode = 27 Then
			Combo1.Focus()
		End If
		Exit Sub
ErrPart: 
	End Sub
	
	Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
		On Error GoTo ErrPart
		Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
		Exit Sub
ErrPart: 
	End Sub
	
	Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
		On Error GoTo ErrPart
		Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		Exit Sub
ErrPart: 
	End Sub
	
	Private Sub Sk_FrmFoterpartydetail_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error GoTo ErrPart
		' All initial setup of the form is handed to the module.
		SK_ModFooterpartydetail.Sk_ShowFooterPartydetailForm()
		Exit Sub
ErrPart: 
	End Sub
	
	Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
		On Error GoTo ErrPart
		' Double-click and Enter in the grid both use this same removal routine.
		SK_ModFooterpartydetail.Sk_RemoveFooterpartydetailGridItem()
		Exit Sub
ErrPart: 
	End Sub
	
	Private Sub MSHFlexGrid1_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.EnterCell
		On Error GoTo ErrPart
		' Row 0 is the header, so it is never painted. This check is repeated in Enter, LeaveCell
		' and Leave.
		If MSHFlexGrid1.Row > 0 Then
			MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
		End If
		Exit Sub
ErrPart: 
	End Sub
	
	Private Sub MSHFlexGrid1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Enter
		On Error GoTo ErrPart
		If MSHFlexGrid1.Row > 0 Then
			MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
		End If
		Exit Sub
ErrPart: 
	End Sub
	
	Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
		On Error GoTo ErrPart
		' 65 is the A key and 120 is F9. No Ctrl check is made here, so a plain A also sends focus
		' back to Combo1.
		If eventArgs.keyCode = 65 Or eventArgs.keyCode = 120 Then
			Combo1.Focus()
		End If
		If eventArgs.keyCode = 27 Then
			Command3.Focus()
		End If
		Exit Sub
ErrPart: 
	End Sub
	
	Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
		On Error GoTo ErrPart
		' keyAscii 13 is Enter, which removes an item just like a double-click.
		If eventArgs.keyAscii = 13 Then
			SK_ModFooterpartydetail.Sk_RemoveFooterpartydetailGridItem()
		End If
		Exit Sub
ErrPart: 
	End Sub
	
	Private Sub MSHFlexGrid1_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.LeaveCell
		On Error GoTo ErrPart
		If MSHFlexGrid1.Row > 0 Then
			' LeaveCell whitens the old cell before EnterCell paints the new one yellow, so only
			' the current cell stays highlighted.
			MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
		End If
		Exit Sub
ErrPart: 
	End Sub
	
	Private Sub MSHFlexGrid1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Leave
		On Error GoTo ErrPart
		If MSHFlexGrid1.Row > 0 Then
			MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
		End If
		Exit Sub
ErrPart: 
	End Sub

    Private Sub Sk_FrmFoterpartydetail_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Requests a full garbage collection as the form closes. Unlike the other handlers, this
        ' one has no On Error guard.
        GC.Collect()
    End Sub
End Class
