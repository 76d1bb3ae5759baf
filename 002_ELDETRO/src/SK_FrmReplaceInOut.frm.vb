' Runs the keyboard, focus and text-change events of an entry form whose number field (Text1) is
' checked, reserved and looked up against the creditno column of the replacein table on pms.G_Con.
' Amount fields Text11 to Text19 upper-case typed letters and reformat to two decimals on leave.
' Text11 edits trigger Sk_RplInProdTotal, and Text12 to Text18 edits trigger sk_getreplingross.
' Product field Text2 opens one of two selection windows, chosen by ChKCompSuppRplin. Checkbox
' state is shared between handlers: Check2 is handed to the key validator and later decides
' whether an entry is loaded, and Check9 suppresses the automatic selection window for one entry.
' Nearly every handler uses On Error Resume Next, so a failing call is skipped and the next
' statement still runs.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports DateFormatDll
Partial Friend Class SK_FrmReplaceInOut
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Enter on the tab strip swaps the two pictures: tab 0 shows Picture1 and hides Picture3, tab
	''' 1 does the reverse, and any other index leaves both as they are.
	''' </summary>
	Private Sub SSTab1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles SSTab1.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If (KeyAscii = 13) Then
			Select Case SSTab1.SelectedIndex
				Case 0
					Picture3.Visible = False
					Picture1.Visible = True
				Case 1
					Picture1.Visible = False
					Picture3.Visible = True
			End Select
			
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
	End Sub
	''' <summary>
	''' Fires on every change to Text1, including each typed digit, so typing "12" runs this whole
	''' sequence for "1" and then again for "12". The steps run in order: check the number, save it,
	''' load the entry into the form, then read the multi-unit rows for the current text.
	''' </summary>
	Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
		On Error Resume Next
		
		Call SK_CheckMultiIntSno(Text1, Text67, "creditno", "pcode", "replacein", pms.G_Con, "")
		Call SK_SavemultiIntSno(Text1, "creditno", "replacein", pms.G_Con, "")
		Call SK_GetReplaceInSno(Me, pmsFrmOtherInforplin)
		
		Dim pmsClsMultiUnitVar_UCClass As New pmsClsMultiUnit_UC
		' A fresh pmsClsMultiUnit_UC is built on each change; its rows land in dtMUnitrplinoutIn,
		' keyed by Text1.Text.
		pmsClsMultiUnitVar_UCClass.dmReadMultiUnit(dtMUnitrplinoutIn, Text1.Text, 3401, 2, False)
		
	End Sub
	''' <summary>
	''' Every field on the form follows this pattern: on Enter it selects all text so typing
	''' replaces it and turns Lime to mark focus, and Leave puts the White background back.
	''' </summary>
	Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
		On Error Resume Next
		
		Text1.SelectAll()
		Text1.BackColor = System.Drawing.Color.Lime
		
	End Sub
	''' <summary>
	''' F2 runs two steps in sequence, first the lookup through SK_PrevMultiIntSno and then the
	''' selection window, while Escape confirms the typed number before moving on to Text43.
	''' </summary>
	Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
		On Error Resume Next
		
		Dim st1 As String = String.Empty
		' The machine name is handed to SK_MultiIntNoCreatable and shown in the reservation
		' message when the number is refused.
		st1 = My.Computer.Name
		
		Dim StrWinTitle As Object
		Dim StrWinColWidths As Object
		Dim StrWinColAlign As Object
		
		' Titles and widths each hold eleven comma-separated entries, one per column of the F2
		' query below and in the same order, so adding a column to the SELECT means extending
		' these lists too.
		StrWinTitle = "In No,In Date,Party Name,LR No,LR Date,No of Cases,Claim Date,Transport,Private Mark,Ref No,Gross"
		StrWinColWidths = "700,1400,3000, 1500, 1400,1500,1500,2000,2000,2000,1500"
		StrWinColAlign = "1,1,1,1,1,7,7,1,7"
		Dim mIndex As Short
		Dim mCtrl As TextBox
		Dim mListFields As String
		Dim mWhereClause As String
		Dim mOrderByClause As String
		Dim mConnection As ADODB.Connection
		Dim mMaskEditBox As MaskedTextBox
		Dim mDefaultValue As Date
		Dim mDefaultField As String
		Dim mMoveRecords As Integer
		' The m-variables carry "creditno", "pcode" and "replacein" under names that do not match
		' their contents; they are passed positionally, so their order matters, not their names.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
			mIndex = 0
			mCtrl = Text1
			mListFields = "creditno"
			mWhereClause = "pcode"
			mOrderByClause = "replacein"
			mConnection = pms.G_Con
			mMaskEditBox = MaskEdBox1
			' If MaskEdBox1 does not hold a valid date, CDate raises, the assignment is skipped,
			' and mDefaultValue keeps the Date default value.
			mDefaultValue = CDate(mMaskEditBox.Text)
			mDefaultField = "IssueDate"
			mMoveRecords = 0
			Call SK_PrevMultiIntSno(mIndex, mCtrl, mListFields, mWhereClause, mOrderByClause, mConnection, mDefaultValue, mDefaultField, mMoveRecords)
			' CStr writes the date back in the current culture's short date form, not necessarily
			' the dd/MM/yyyy form the Insert key puts in the box.
			mMaskEditBox.Text = CStr(mDefaultValue)
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
			' Lists every replacein row with its party name, sorted by creditdate and then
			' creditno. The LEFT JOIN keeps rows whose pcode has no party, showing a blank name.
			' Text1 and MaskEdBox1 are passed as the controls the picked row is written to.
			SK_ModSelection.Sk_MultiColSelectionWindow(Text1, "SELECT replacein.creditno, Format(replacein.creditdate,'dd/MM/yyyy'), party.pname, replacein.Lrno, replacein.Lrdate,replacein.Nofcases, replacein.Claimdate, replacein.Transport, replacein.Privatemark, replacein.refno, replacein.gross FROM replacein LEFT JOIN party ON replacein.pcode = party.pcode Order By replacein.creditdate,replacein.creditno", pms.G_Con, MaskEdBox1, StrWinTitle, StrWinColWidths, StrWinColAlign, 0, 0, Nothing, "REPLACEIN SELECTION", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			' Escape follows the same path as Validating: a refused number shows the message with
			' st1 as it stands after the call and keeps focus in Text1. An accepted number is
			' saved, the entry is loaded only when Check2 is ticked (which also clears the flag),
			' and focus moves to Text43.
			If Not SK_MultiIntNoCreatable(Text1, "creditno", "pcode", "replacein", pms.G_Con, st1, "", "") Then
				MsgBox("Please Try Other No !!!" & Chr(13) & "No Reserved By " & st1 & " ???", MsgBoxStyle.Information)
				Text1.Focus()
			Else
				If SK_SavemultiIntSno(Text1, "creditno", "replacein", pms.G_Con, "") Then
					If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
						Call SK_GetReplaceInSno(Me, pmsFrmOtherInforplin)
						Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
					End If
					Text43.Focus()
				End If
			End If
		End If
		StrWinTitle = Nothing
		StrWinColWidths = Nothing
		StrWinColAlign = Nothing
		st1 = Nothing
		
	End Sub
	Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
		On Error Resume Next
		' KeyF runs first, and the character is then re-read, so both later steps see whatever
		' KeyF left in KeyChar.
		KeyF(eventArgs)
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' Check2 goes to the validator here, and its checked state later decides whether Escape or
		' Validating loads an existing entry.
		Call Sk_Mod_Req_Globalfunction.SK_SerialNoValidate(KeyAscii, Check2)
		' Re-reading from eventArgs discards any change the validator made to its KeyAscii
		' argument; only KeyValidate's result for the current KeyChar is written back.
		KeyAscii = Asc(eventArgs.KeyChar)
		eventArgs.KeyChar = ChrW(KeyValidate(KeyAscii))
	End Sub
	Private Sub Text1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		On Error Resume Next
		' Every key release passes its key code as the first argument to SK_PrevMultiIntSno, the
		' same slot that F2 fills with mIndex 0.
		Call SK_PrevMultiIntSno(KeyCode, Text1, "creditno", "pcode", "replacein", pms.G_Con, Nothing, "", 0)
		
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Then
			' The mask is cleared before the text is emptied and then reapplied. A dd/MM/yyyy date
			' is ten characters, two digits, slash, two digits, slash, four digits, which fits
			' ##/##/####.
			MaskEdBox1.Mask = ""
			MaskEdBox1.Text = ""
			MaskEdBox1.Mask = "##/##/####"
			MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
			' Both inner branches do the same thing, so Insert always unticks ChKCompSuppRplin.
			' The box is visible only when RkCompaySupplierWiseRplInOut equals 1 and hidden
			' otherwise.
			If SK_ModReplaceInOut.RkCompaySupplierWiseRplInOut = 1 Then
				If ChKCompSuppRplin.Checked = True Then
					ChKCompSuppRplin.Checked = False
					ChKCompSuppRplin.Visible = True
				Else
					ChKCompSuppRplin.Checked = False
					ChKCompSuppRplin.Visible = True
				End If
			Else
				ChKCompSuppRplin.Checked = False
				ChKCompSuppRplin.Visible = False
			End If
			
		End If
		
	End Sub
	Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
		On Error Resume Next
		Text1.BackColor = System.Drawing.Color.White
	End Sub
	''' <summary>
	''' Cancel starts from the incoming value, so an earlier cancel is kept. A refused or unsaved
	''' number sets Cancel, which holds focus in Text1.
	''' </summary>
	Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		On Error Resume Next
		Dim st1 As String = String.Empty
		st1 = My.Computer.Name
		If Not SK_MultiIntNoCreatable(Text1, "creditno", "pcode", "replacein", pms.G_Con, st1, "", "") Then
			MsgBox("Please Try Other No !!!" & Chr(13) & "No Reserved By " & st1 & " ???", MsgBoxStyle.Information)
			Cancel = True
		Else
			If SK_SavemultiIntSno(Text1, "creditno", "replacein", pms.G_Con, "") = False Then
				Cancel = True
			Else
				If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
					Call SK_GetReplaceInSno(Me, pmsFrmOtherInforplin)
					Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
				End If
			End If
		End If
		Dim mMoveRecords As Short
		mMoveRecords = 0
		' This runs on every validation, whatever the check and save returned, with a move value
		' of 0.
		Call SK_PrevMultiIntSno(mMoveRecords, Text1, "creditno", "pcode", "replacein", pms.G_Con, Nothing, "", 0)
		eventArgs.Cancel = Cancel
		st1 = Nothing
	End Sub
	Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
		On Error Resume Next
		
		Text10.SelectAll()
		Text10.BackColor = System.Drawing.Color.Lime
		
	End Sub
	''' <summary>
	''' keyb handles the common keys first. PageUp jumps back to Text43, PageDown jumps to Command4,
	''' and Ctrl+D opens Frame15 with focus on txtPrdDisc.
	''' </summary>
	Private Sub Text10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
		On Error Resume Next
		keyb(eventArgs)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
			Text43.Focus()
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
			Command4.Focus()
		End If
		If (eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D) Then
			Frame15.Visible = True
			txtPrdDisc.Focus()
		End If
		
	End Sub
	''' <summary>
	''' Only a to z are shifted down by 32 to upper case, so 'b' (98) becomes 'B' (66); digits,
	''' punctuation and control keys pass through unchanged before KeyF. Text11 to Text19 repeat
	''' this same pattern.
	''' </summary>
	Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii >= Asc("a") And KeyAscii <= Asc("z") Then
			KeyAscii = KeyAscii - 32
			eventArgs.KeyChar = Chr(KeyAscii)
		End If
		KeyF(eventArgs)
		
	End Sub
	Private Sub Text10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Leave
		On Error Resume Next
		Text10.BackColor = System.Drawing.Color.White
		
	End Sub
	''' <summary>
	''' Any change to Text11, including the reformat done on Leave, recalculates through
	''' Sk_RplInProdTotal.
	''' </summary>
	Private Sub Text11_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.TextChanged
		On Error Resume Next
		Call Sk_RplInProdTotal(Me)
	End Sub
	Private Sub Text11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
		On Error Resume Next
		Text11.SelectAll()
		Text11.BackColor = System.Drawing.Color.Lime
		
	End Sub
	Private Sub Text11_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyDown
		On Error Resume Next
		keyb(eventArgs)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
			Text43.Focus()
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
			Command4.Focus()
		End If
		
	End Sub
	Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii >= Asc("a") And KeyAscii <= Asc("z") Then
			KeyAscii = KeyAscii - 32
			eventArgs.KeyChar = Chr(KeyAscii)
		End If
		KeyF(eventArgs)
	End Sub
	Private Sub Text11_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Leave
		On Error Resume Next
		Text11.BackColor = System.Drawing.Color.White
		' Val reads only the leading numeric part, so "12.5x" becomes 12.5 and shows as "12.50",
		' while a blank field shows "0.00". The format always keeps at least one integer digit and
		' adds no thousands separator.
		Text11.Text = Format(Val(Text11.Text), "########0.00")
		
	End Sub
	''' <summary>
	''' The balloon tip is requested on every mouse-move event over the field, not once per hover.
	''' </summary>
	Private Sub Text11_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text11.MouseMove
		On Error Resume Next
		Dim msg As String
		msg = String.Empty
		msg = "Please Enter The Discount Percent."
		Call ShowToolTip(Text11.Handle.ToInt32, msg, "REPLACE IN", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
		msg = Nothing
	End Sub
	''' <summary>
	''' Text12 to Text18 each call sk_getreplingross on change, so the reformat on Leave triggers
	''' one more recalculation whenever it changes the text.
	''' </summary>
	Private Sub Text12_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.TextChanged
		On Error Resume Next
		Call sk_getreplingross(Me)
	End Sub
	Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
		On Error Resume Next
		Text12.SelectAll()
		Text12.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text12_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyDown
		On Error Resume Next
		keyb(eventArgs)
	End Sub
	Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii >= Asc("a") And KeyAscii <= Asc("z") Then
			KeyAscii = KeyAscii - 32
			eventArgs.KeyChar = Chr(KeyAscii)
		End If
		KeyF(eventArgs)
	End Sub
	Private Sub Text12_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Leave
		On Error Resume Next
		Text12.BackColor = System.Drawing.Color.White
		Text12.Text = Format(Val(Text12.Text), "########0.00")
	End Sub
	Private Sub Text13_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.TextChanged
		On Error Resume Next
		Call sk_getreplingross(Me)
	End Sub
	Private Sub Text13_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Enter
		On Error Resume Next
		Text13.SelectAll()
		Text13.BackColor = System.Drawing.Color.Lime
		
	End Sub
	Private Sub Text13_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text13.KeyDown
		On Error Resume Next
		keyb(eventArgs)
	End Sub
	Private Sub Text13_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text13.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii >= Asc("a") And KeyAscii <= Asc("z") Then
			KeyAscii = KeyAscii - 32
			eventArgs.KeyChar = Chr(KeyAscii)
		End If
		KeyF(eventArgs)
		
	End Sub
	Private Sub Text13_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Leave
		On Error Resume Next
		Text13.BackColor = System.Drawing.Color.White
		Text13.Text = Format(Val(Text13.Text), "########0.00")
		
	End Sub
	Private Sub Text14_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.TextChanged
		On Error Resume Next
		Call sk_getreplingross(Me)
	End Sub
	Private Sub Text14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Enter
		On Error Resume Next
		Text14.SelectAll()
		Text14.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text14_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text14.KeyDown
		On Error Resume Next
		keyb(eventArgs)
	End Sub
	Private Sub Text14_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text14.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii >= Asc("a") And KeyAscii <= Asc("z") Then
			KeyAscii = KeyAscii - 32
			eventArgs.KeyChar = Chr(KeyAscii)
		End If
		KeyF(eventArgs)
	End Sub
	Private Sub Text14_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Leave
		On Error Resume Next
		Text14.BackColor = System.Drawing.Color.White
		Text14.Text = Format(Val(Text14.Text), "########0.00")
	End Sub
	Private Sub Text15_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.TextChanged
		On Error Resume Next
		Call sk_getreplingross(Me)
	End Sub
	Private Sub Text15_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Enter
		On Error Resume Next
		Text15.SelectAll()
		Text15.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text15_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text15.KeyDown
		On Error Resume Next
		keyb(eventArgs)
		' Escape leaves the grid area: Command2 gets focus when MSHFlexGrid1 has more than one
		' row, Command1 when it has exactly one, and neither when it has none.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			If MSHFlexGrid1.Rows > 1 Then Command2.Focus()
			If MSHFlexGrid1.Rows = 1 Then Command1.Focus()
		End If
	End Sub
	Private Sub Text15_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text15.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii >= Asc("a") And KeyAscii <= Asc("z") Then
			KeyAscii = KeyAscii - 32
			eventArgs.KeyChar = Chr(KeyAscii)
		End If
		KeyF(eventArgs)
	End Sub
	Private Sub Text15_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Leave
		On Error Resume Next
		Text15.BackColor = System.Drawing.Color.White
		Text15.Text = Format(Val(Text15.Text), "########0.00")
		' Text17 is reformatted here as well, which fires its TextChanged and so sk_getreplingross
		' again if the value changes; Text16's Leave does the same.
		Text17.Text = Format(Val(Text17.Text), "########0.00")
	End Sub
	Private Sub Text16_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.TextChanged
		On Error Resume Next
		Call sk_getreplingross(Me)
	End Sub
	Private Sub Text16_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.Enter
		On Error Resume Next
		Text16.SelectAll()
		Text16.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text16_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text16.KeyDown
		On Error Resume Next
		keyb(eventArgs)
	End Sub
	Private Sub Text16_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text16.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii >= Asc("a") And KeyAscii <= Asc("z") Then
			KeyAscii = KeyAscii - 32
			eventArgs.KeyChar = Chr(KeyAscii)
		End If
		KeyF(eventArgs)
	End Sub
	Private Sub Text16_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.Leave
		On Error Resume Next
		Text16.BackColor = System.Drawing.Color.White
		Text16.Text = Format(Val(Text16.Text), "########0.00")
		Text17.Text = Format(Val(Text17.Text), "########0.00")
	End Sub
	Private Sub Text17_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text17.TextChanged
		On Error Resume Next
		Call sk_getreplingross(Me)
	End Sub
	Private Sub Text17_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text17.Enter
		On Error Resume Next
		Text17.SelectAll()
		Text17.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text17_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text17.KeyDown
		On Error Resume Next
		keyb(eventArgs)
	End Sub
	Private Sub Text17_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text17.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii >= Asc("a") And KeyAscii <= Asc("z") Then
			KeyAscii = KeyAscii - 32
			eventArgs.KeyChar = Chr(KeyAscii)
		End If
		KeyF(eventArgs)
	End Sub
	Private Sub Text17_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text17.Leave
		On Error Resume Next
		Text17.BackColor = System.Drawing.Color.White
		Text17.Text = Format(Val(Text17.Text), "########0.00")
	End Sub
	Private Sub Text18_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.TextChanged
		On Error Resume Next
		Call sk_getreplingross(Me)
		
	End Sub
	Private Sub Text18_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.Enter
		On Error Resume Next
		Text18.SelectAll()
		Text18.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text18_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text18.KeyDown
		On Error Resume Next
		keyb(eventArgs)
	End Sub
	Private Sub Text18_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text18.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii >= Asc("a") And KeyAscii <= Asc("z") Then
			KeyAscii = KeyAscii - 32
			eventArgs.KeyChar = Chr(KeyAscii)
		End If
		KeyF(eventArgs)
	End Sub
	Private Sub Text18_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.Leave
		On Error Resume Next
		Text18.BackColor = System.Drawing.Color.White
		Text18.Text = Format(Val(Text18.Text), "########0.00")
		
	End Sub
	Private Sub Text19_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Enter
		On Error Resume Next
		Text19.SelectAll()
		Text19.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text19_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text19.KeyDown
		On Error Resume Next
		keyb(eventArgs)
	End Sub
	''' <summary>
	''' Text19 has no TextChanged handler, so edits to it do not trigger a recalculation.
	''' </summary>
	Private Sub Text19_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text19.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii >= Asc("a") And KeyAscii <= Asc("z") Then
			KeyAscii = KeyAscii - 32
			eventArgs.KeyChar = Chr(KeyAscii)
		End If
		KeyF(eventArgs)
		' When KeyF leaves a zero character, the key is marked handled so that nothing is inserted
		' into the box.
		If Asc(eventArgs.KeyChar) = 0 Then
			eventArgs.Handled = True
		End If
		
	End Sub
	Private Sub Text19_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Leave
		On Error Resume Next
		Text19.BackColor = System.Drawing.Color.White
		Text19.Text = Format(Val(Text19.Text), "########0.00")
	End Sub
	''' <summary>
	''' Every change to the product text reloads its batch details through
	''' RkGetRplinProductBatchdetail.
	''' </summary>
	Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.TextChanged
		On Error Resume Next
		Call RkGetRplinProductBatchdetail(Me)
	End Sub
	Private Sub Text2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.DoubleClick
		On Error Resume Next
		' The ticked checkbox picks the purchase-return selection window and the unticked one
		' picks the plain selection window. Both get Val of Text70 and Text71, where non-numeric
		' text becomes 0, and Text6 as a further target.
		If ChKCompSuppRplin.Checked = True Then
			Call Sk_RplInPurReturnSelectionwindow(Me, Text2, Val(Text70.Text), Val(Text71.Text), pms.G_Con, Text6, Nothing)
		Else
			Call Sk_RplInSelectionwindow(Me, Text2, Val(Text70.Text), Val(Text71.Text), pms.G_Con, Text6, Nothing)
		End If
	End Sub
	Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
		On Error Resume Next
		Text2.SelectAll()
		Text2.BackColor = System.Drawing.Color.Lime
		' Check8 is cleared on every entry. The selection window opens automatically unless Check9
		' is set, and clearing Check9 afterwards limits that suppression to a single entry.
		Check8.Checked = 0
		If ChKCompSuppRplin.Checked = True Then
			If Check9.Checked = 0 Then Call Sk_RplInPurReturnSelectionwindow(Me, Text2, Val(Text70.Text), Val(Text71.Text), pms.G_Con, Text6, Nothing)
		Else
			If Check9.Checked = 0 Then Call Sk_RplInSelectionwindow(Me, Text2, Val(Text70.Text), Val(Text71.Text), pms.G_Con, Text6, Nothing)
		End If
		Check9.Checked = 0
		
	End Sub
End Class
