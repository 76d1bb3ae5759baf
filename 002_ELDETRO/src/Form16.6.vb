' Handles keyboard, focus and validation for a group of party-master text fields, and runs a
' one-time migration that builds the transport master from party data. Most fields follow the same
' pattern: Enter paints the box lime and selects its text, Leave paints it white, the Enter key
' moves on with Tab, Up arrow moves back with Shift+Tab, and PageUp/PageDown jump to fixed
' controls. Date fields are checked against the financial year read from pms.Mytable1000, and
' numeric fields reject non-numeric or negative input. Several fields open the shared master
' lookup GetNMaster, and on Shift+F2 also a narration list from a party column.
' TransportsPartyMaster copies distinct transport names into transportmaster once, then records
' that in InternalPara so later calls stop early.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Drawing.Printing
Partial Friend Class Form16
	Inherits System.Windows.Forms.Form
	'-----------SK2- Property Leave Event Start
	Private Sub Text23_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.Leave
		On Error Resume Next
		' The duplicate check runs on every Leave, even when the box is empty, but the message is
		' shown only for non-empty text.
		Text23.BackColor = System.Drawing.Color.White
		Dim n As Integer
		' A static cursor is opened so that RecordCount returns the real number of matching rows;
		' a forward-only cursor could report -1 and the check would never fire.
		Dim rs As New ADODB.Recordset
		Dim cmdDl As New ADODB.Command
		Dim str As String
		str = String.Empty
		str = "Select party.dlno,party.pname from party where party.dlno=?"
		cmdDl.ActiveConnection = pms.G_Con
		cmdDl.CommandText = str
		' The trimmed dlno is passed as a parameter rather than joined into the SQL text, so
		' quotes in the number cannot break the query.
		cmdDl.Parameters.Append(cmdDl.CreateParameter("dlno", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, Trim(Text23.Text)))
		rs.Open(cmdDl, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
		n = rs.RecordCount
		If n > 0 Then
			' The warning only appears while Command1's caption is "&Accept"; under any other
			' caption a matching dlno passes silently.
			If Command1.Text = "&Accept" Then
				If Text23.Text.Trim <> "" Then
					MsgBox("Duplicate Dlno. Please Check it !!!" & Chr(13) & _
					"Party Name Having DLNO. " & rs.Fields("Pname").Value)
				End If
			End If
		End If
		' The recordset is closed on every path through the method, including when no match was
		' found.
		If Not rs Is Nothing Then
			rs.Close()
		End If
		n = 0
		rs = Nothing
		str = Nothing
	End Sub
	Private Sub Text24_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text24.Enter
		On Error Resume Next
		Text24.SelectAll()
		Text24.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text24_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text24.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		' Modifier bits sit above bit 16 in KeyData, so dividing by &H10000 gives 1 for Shift, 2
		' for Ctrl and 4 for Alt. For example, Shift+F2 is &H10071, which gives 1.
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next
		' PageDown and PageUp act only with no modifier held and jump straight to fixed controls
		' rather than the next tab stop.
		If KeyCode = System.Windows.Forms.Keys.PageDown And Shift = 0 Then Command3.Focus()
		If KeyCode = System.Windows.Forms.Keys.PageUp And Shift = 0 Then Text31.Focus()
		' Key code 38 is the Up arrow, which moves focus back one tab stop.
		If KeyCode = 38 Then System.Windows.Forms.SendKeys.Send("+{Tab}")
	End Sub
	Private Sub Text24_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text24.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii = 13 Then System.Windows.Forms.SendKeys.Send("{tab}")
		eventArgs.KeyChar = Chr(KeyAscii)
		' Setting KeyAscii to 0 in a KeyPress handler suppresses the character by marking the
		' event handled; the same pattern is used by every KeyPress handler here.
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	Private Sub Text24_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text24.Leave
		On Error Resume Next
		Text24.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub Text24_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text24.Validating
		Dim mDate As Date
		On Error Resume Next
		' Sk_MaskDateConversion normalises the typed text first, so the range checks and any value
		' kept in the box use its converted form.
		Text24.Text = Sk_MaskDateConversion(Text24.Text)
		mDate = Nothing
		' Text that is only slashes or blanks counts as empty and skips both range checks, so the
		' field may be left blank.
		If Text24.Text.Replace("/", "").Trim <> "" Then
			' The lower bound is ten years before the financial year's start. If yearfrom falls in
			' year Y, dates earlier than the same day in Y-10 are rejected and focus stays in the
			' box.
			mDate = CDate(pms.Mytable1000.Fields("yearfrom").Value).AddYears(-10)
			If CDate(Text24.Text) < mDate Then
				MsgBox("Can Be Made Ten Year Behind The FinanCial Only Valid UpTo")
				eventArgs.Cancel = True
				Text24.Focus()
			End If
		End If
		If Text24.Text.Replace("/", "").Trim <> "" Then
			' The upper bound for this date is three years after the financial year's end, while
			' Text25 allows ten.
			mDate = CDate(pms.Mytable1000.Fields("yearto").Value).AddYears(3)
			If CDate(Text24.Text) > mDate Then
				MsgBox("Can Be Made Three Year Behind Ten FinanCial Only Dues Date")
				eventArgs.Cancel = True
				Text24.Focus()
			End If
		End If
	End Sub
	Private Sub Text25_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text25.Enter
		On Error Resume Next
		Text25.SelectAll()
		Text25.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text25_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text25.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next
		If KeyCode = 38 Then System.Windows.Forms.SendKeys.Send("+{Tab}")
		If KeyCode = System.Windows.Forms.Keys.PageDown And Shift = 0 Then TxtBillingOn.Focus()
		If KeyCode = System.Windows.Forms.Keys.PageUp And Shift = 0 Then Text1.Focus()
	End Sub
	Private Sub Text25_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text25.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii = 13 Then System.Windows.Forms.SendKeys.Send("{tab}")
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	Private Sub Text25_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text25.Leave
		On Error Resume Next
		Text25.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub Text25_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text25.Validating
		Dim mDate As Date
		On Error Resume Next
		Text25.Text = Sk_MaskDateConversion(Text25.Text)
		mDate = Nothing
		If Text25.Text.Replace("/", "").Trim <> "" Then
			mDate = CDate(pms.Mytable1000.Fields("yearfrom").Value).AddYears(-10)
			If CDate(Text25.Text) < mDate Then
				MsgBox("Can Be Made Ten Year Behind The FinanCial Only Creation Date")
				eventArgs.Cancel = True
				Text25.Focus()
			End If
		End If
		If Text25.Text.Replace("/", "").Trim <> "" Then
			' Same lower bound as Text24, but the upper bound here is yearto plus ten years.
			mDate = CDate(pms.Mytable1000.Fields("yearto").Value).AddYears(10)
			If CDate(Text25.Text) > mDate Then
				MsgBox("               PLEASE !!!" & Chr(13) & _
				"Date In Range Of Financial Year.")
				eventArgs.Cancel = True
				Text25.Focus()
			End If
		End If
	End Sub
	Private Sub Text26_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text26.Enter
		On Error Resume Next
		Text26.SelectAll()
	End Sub
	''' <summary>
	''' Has no declared return type and never assigns a result, so callers get Nothing. Every error
	''' is caught and shown in a message box, so the method does not throw.
	''' </summary>
	Public Function TransportsPartyMaster()
		' Migration: runs once per database, guarded by the InternalPara key AddTransPortMasterFromParty.
		If isTransportMasterMigrationRunning Then Exit Function
		' Blocks re-entry while a migration is already in progress. The Finally block clears the
		' flag on every exit, including the early Exit Function inside Try.
		isTransportMasterMigrationRunning = True
		Dim _countRows() As DataRow
		Dim cmd As System.Data.OleDb.OleDbCommand
		Dim str As String = String.Empty
		Dim strline As String
		Dim strret As String
		Dim progressShown As Boolean = False

		Try
			_countRows = GetParameter2DataTable("fieldname1='" & "AddTransPortMasterFromParty" & "'", False, 0, True)
			' A stored FieldValue1 of 1 means the migration already ran. In that case the method
			' returns before any message, progress bar or SQL.
			If _countRows.Length > 0 AndAlso Val(_countRows(0)("FieldValue1").ToString) = 1 Then Exit Function

			' The shared OleDb connection is created and opened only when needed, and it is left
			' open afterwards for other code to reuse.
			If G_OleCon Is Nothing Then G_OleCon = New System.Data.OleDb.OleDbConnection(ADOStrcnn)
			If G_OleCon.State = ConnectionState.Closed Then G_OleCon.Open()

			strline = "TransPortsMaster MASTER: Now, You Can Add Description Of Through TransPortsMaster." & vbCrLf & _
				"(Menu: Master Creation->Party->TransPortsMaster Entry)." & vbCrLf & _
				"Gather All TransPortsMaster From Party Master To TransPortsMaster. Then You Can Able To Select TransPortsMaster In Party Master."
			' The user sees an information box explaining the new transport master before any data
			' is changed.
			strret = ShowCustomeMsgBoxJK(strline, " &OK", "TransPortsMaster Master.", "", "1", enmMsgBoxStyle.MsgInfo, 0, Nothing, Nothing, "", False, 3)

			Call JK_ShowProgressbar("TransPortsMaster Data Preparing For New System.", "Please Wait...", Me, 0, 0, "", False)
			' This flag records that the progress bar was actually shown, so Finally closes it
			' only in that case, not after an early exit or an error before this point.
			progressShown = True

			' Copies each distinct, non-null, non-empty party transport name that transportmaster
			' does not yet hold. A second run therefore adds only names still missing.
			str = "insert into transportmaster (transportname) select distinct p.transport from party as p where p.transport Is Not Null and p.transport<>'' and not exists (select * from transportmaster as t where t.transportname = p.transport)"
			cmd = New System.Data.OleDb.OleDbCommand(str, G_OleCon)
			cmd.ExecuteNonQuery()

			' Persist migration flag in InternalPara (ADOStrcnn4)
			Using cn As New System.Data.OleDb.OleDbConnection(ADOStrcnn4)
				cn.Open()
				' The flag is written through the ADOStrcnn4 connection, which is separate from
				' G_OleCon. An update is tried first.
				Using cmdUpd As New System.Data.OleDb.OleDbCommand("Update InternalPara Set FieldValue1=1 Where FieldName1='AddTransPortMasterFromParty'", cn)
					' ExecuteNonQuery returns the affected row count. Zero means no
					' AddTransPortMasterFromParty row exists yet, so one is inserted with value 1.
					If cmdUpd.ExecuteNonQuery() = 0 Then
						Using cmdIns As New System.Data.OleDb.OleDbCommand("Insert into InternalPara (FieldName1,FieldValue1) values('AddTransPortMasterFromParty',1)", cn)
							cmdIns.ExecuteNonQuery()
						End Using
					End If
				End Using
			End Using

			' Verify persistence
			_countRows = GetParameter2DataTable("fieldname1='" & "AddTransPortMasterFromParty" & "'", True, 2000, True)
			' If the flag cannot be read back, an exception is thrown so the Catch block reports
			' it. The next call would then run the migration again.
			If _countRows.Length = 0 Then
				Throw New Exception("InternalPara flag AddTransPortMasterFromParty was saved but could not be read again. Please check database connection used for InternalPara.")
			End If
		Catch ex As Exception
			MessageBox.Show(ex.Message, "TransPortsMaster Migration Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		Finally
			If progressShown Then JK_CloseProgressbar()
			isTransportMasterMigrationRunning = False
		End Try
	End Function
	Private Sub Text26_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text26.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next
		If KeyCode = 38 Then System.Windows.Forms.SendKeys.Send("+{Tab}")
		If KeyCode = System.Windows.Forms.Keys.PageDown And Shift = 0 Then TxtType.Focus()
		If KeyCode = System.Windows.Forms.Keys.PageUp And Shift = 0 Then TxtMsrInfo.Focus()
		' KeyCode ignores modifiers, so the plain F2 test already covers every F2 combination. The
		' lookup therefore opens for any F2, Insert or Ctrl+D.
		If (KeyCode = System.Windows.Forms.Keys.F2 And Shift = 1) Or KeyCode = System.Windows.Forms.Keys.F2 Or (KeyCode = System.Windows.Forms.Keys.F2 And Shift = 2) Or (KeyCode = System.Windows.Forms.Keys.F2 And Shift = 4) Or KeyCode = System.Windows.Forms.Keys.Insert Or (KeyCode = System.Windows.Forms.Keys.D And Shift = 2) Then
			Call GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text26)
		End If
		' On Shift+F2 both GetNMaster and the narration list for party.transport run, in that
		' order. The selected text length is passed along with the column.
		If KeyCode = System.Windows.Forms.Keys.F2 And Shift = 1 Then
			Call SK_GetNarration_PMS("party", "transport", Text26, Len(Text26.SelectedText), 0)
		End If
	End Sub
	Private Sub Text26_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text26.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		' The bounds are the codes of "a" and "z" (97 and 122). Subtracting 32 turns a lowercase
		' letter into its capital, so "t" (116) becomes "T" (84). Other characters pass unchanged.
		If KeyAscii >= Asc(LCase(Chr(65))) And KeyAscii <= Asc(LCase(Chr(90))) Then KeyAscii = KeyAscii - 32
		If KeyAscii = 13 Then System.Windows.Forms.SendKeys.Send("{tab}")
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	Private Sub Text27_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text27.Enter
		On Error Resume Next
		Text27.BackColor = System.Drawing.Color.Lime
		Text27.SelectAll()
	End Sub
	Private Sub Text27_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text27.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next
		If KeyCode = System.Windows.Forms.Keys.PageDown And Shift = 0 Then TxtType.Focus()
		If KeyCode = System.Windows.Forms.Keys.PageUp And Shift = 0 Then TxtMsrInfo.Focus()
		If KeyCode = 38 Then System.Windows.Forms.SendKeys.Send("+{Tab}")
		' Escape jumps from this field to TxtPartyRange.
		If KeyCode = System.Windows.Forms.Keys.Escape Then TxtPartyRange.Focus()
	End Sub
	Private Sub Text27_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text27.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii = 13 Then System.Windows.Forms.SendKeys.Send("{tab}")
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	Private Sub Text27_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text27.Leave
		On Error Resume Next
		Text27.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub Text27_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text27.Validating
		On Error Resume Next
		' Empty or blank text is allowed. Non-numeric or negative text cancels validation and
		' keeps focus in the box.
		If IsNumeric(Text27.Text) = False Then
			If Text27.Text.Trim.Length > 0 Then eventArgs.Cancel = True
		Else
			If Val(Text27.Text) < 0 Then
				eventArgs.Cancel = True
			Else
				' Valid input is rewritten with two decimals, so "12.5" becomes "12.50" and "7"
				' becomes "7.00".
				Text27.Text = Format(Val(Text27.Text), "########0.00")
			End If
		End If
	End Sub
	Private Sub Text28_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text28.Enter
		On Error Resume Next
		Text28.BackColor = System.Drawing.Color.Lime
		Text28.SelectAll()
	End Sub
	Private Sub Text28_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text28.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next
		If KeyCode = System.Windows.Forms.Keys.PageDown And Shift = 0 Then TxtType.Focus()
		If KeyCode = System.Windows.Forms.Keys.PageUp And Shift = 0 Then TxtMsrInfo.Focus()
		If KeyCode = 38 Then System.Windows.Forms.SendKeys.Send("+{Tab}")
	End Sub
	Private Sub Text28_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text28.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii = 13 Then System.Windows.Forms.SendKeys.Send("{tab}")
		' The Enter check runs before the filter, and KeyValidateSpecialCharR turns a typed "."
		' into 0, so the decimal point is dropped from this field.
		KeyAscii = KeyValidateSpecialCharR(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	''' <summary>
	''' Returns 0 when the key is a character in STRSearch (only "." here), and otherwise returns
	''' the key unchanged. Because the parameter is ByRef, the caller's variable is also set to 0 on
	''' a match.
	''' </summary>
	Function KeyValidateSpecialCharR(ByRef Intkeyvalue As Short) As Short
		On Error Resume Next
		Dim STRSearch As String
		STRSearch = String.Empty
		STRSearch = "."
		' InStr returns the 1-based position of the character within STRSearch, and 0 if it is
		' absent, so any positive result is a match.
		If InStr(STRSearch, Chr(Intkeyvalue)) > 0 Then
			Intkeyvalue = 0
		End If
		KeyValidateSpecialCharR = Intkeyvalue
		STRSearch = Nothing
	End Function
	Private Sub Text28_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text28.Leave
		On Error Resume Next
		Text28.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub Text28_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text28.Validating
		On Error Resume Next
		If IsNumeric(Text28.Text) = False Then
			If Text28.Text.Trim.Length > 0 Then eventArgs.Cancel = True
		Else
			' Unlike Text27 and Text30, this field is not reformatted after passing. Because "."
			' is blocked on input, it holds whole numbers.
			If Val(Text28.Text) < 0 Then eventArgs.Cancel = True
		End If
	End Sub
	Private Sub Text29_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text29.Enter
		On Error Resume Next
		Text29.BackColor = System.Drawing.Color.Lime
		Text29.SelectAll()
	End Sub
	Private Sub Text29_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text29.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next
		If KeyCode = System.Windows.Forms.Keys.PageDown And Shift = 0 Then TxtBillingOn.Focus()
		If KeyCode = System.Windows.Forms.Keys.PageUp And Shift = 0 Then Text1.Focus()
		If KeyCode = 38 Then System.Windows.Forms.SendKeys.Send("+{Tab}")
		If (KeyCode = System.Windows.Forms.Keys.F2 And Shift = 1) Or KeyCode = System.Windows.Forms.Keys.F2 Or (KeyCode = System.Windows.Forms.Keys.F2 And Shift = 2) Or (KeyCode = System.Windows.Forms.Keys.F2 And Shift = 4) Or KeyCode = System.Windows.Forms.Keys.Insert Or (KeyCode = System.Windows.Forms.Keys.D And Shift = 2) Then
			Call GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text29)
		End If
		If KeyCode = System.Windows.Forms.Keys.F2 And Shift = 1 Then
			Call SK_GetNarration_PMS("party", "prefby", Text29, Len(Text29.SelectedText), 0)
		End If
	End Sub
	Private Sub Text29_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text29.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		' Same uppercasing as Text26, done through ToUpper instead of subtracting 32.
		If KeyAscii >= Asc(LCase(Chr(65))) And KeyAscii <= Asc(LCase(Chr(90))) Then KeyAscii = Asc(CStr(Chr(KeyAscii)).ToUpper)
		If KeyAscii = 13 Then System.Windows.Forms.SendKeys.Send("{tab}")
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	Private Sub Text29_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text29.Leave
		On Error Resume Next
		Text29.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
		On Error Resume Next
		Text3.BackColor = System.Drawing.Color.Lime
		Text3.SelectAll()
	End Sub
	Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next
		If KeyCode = System.Windows.Forms.Keys.PageDown And Shift = 0 Then TxtType.Focus()
		If KeyCode = System.Windows.Forms.Keys.PageUp And Shift = 0 Then TxtMsrInfo.Focus()
		If KeyCode = 38 Then System.Windows.Forms.SendKeys.Send("+{Tab}")
		If (KeyCode = System.Windows.Forms.Keys.F2 And Shift = 1) Or KeyCode = System.Windows.Forms.Keys.F2 Or (KeyCode = System.Windows.Forms.Keys.F2 And Shift = 2) Or (KeyCode = System.Windows.Forms.Keys.F2 And Shift = 4) Or KeyCode = System.Windows.Forms.Keys.Insert Or (KeyCode = System.Windows.Forms.Keys.D And Shift = 2) Then
			Call GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text3)
		End If
		If KeyCode = System.Windows.Forms.Keys.F2 And Shift = 1 Then
			Call SK_GetNarration_PMS("party", "address1", Text3, Len(Text3.SelectedText), 0)
		End If
		' Escape goes to Command1 only when Text2 is filled and Combo2 reads exactly
		' "MANAGEMENT(PERSONAL)". Otherwise it goes to Text31.
		If KeyCode = System.Windows.Forms.Keys.Escape Then
			If Text2.Text <> "" And Combo2.Text = "MANAGEMENT(PERSONAL)" Then
				Command1.Focus()
			Else
				Text31.Focus()
			End If
		End If
	End Sub
	Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii >= Asc(LCase(Chr(65))) And KeyAscii <= Asc(LCase(Chr(90))) Then KeyAscii = Asc(CStr(Chr(KeyAscii)).ToUpper)
		' Double quote (34), apostrophe, comma and backtick (96) are dropped from the address text
		' by zeroing the key.
		If KeyAscii = Asc(Chr(34)) Or KeyAscii = Asc("'") Or KeyAscii = Asc(",") Or KeyAscii = Asc(Chr(96)) Then
			KeyAscii = 0
		End If
		If KeyAscii = 13 Then System.Windows.Forms.SendKeys.Send("{tab}")
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
		On Error Resume Next
		Text3.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub Text30_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text30.Enter
		On Error Resume Next
		Text30.BackColor = System.Drawing.Color.Lime
		Text30.SelectAll()
	End Sub
	Private Sub Text30_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text30.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next
		' Here PageDown and PageUp jump only with Shift held (Shift = 1), unlike the other fields,
		' which require no modifier.
		If KeyCode = System.Windows.Forms.Keys.PageDown And Shift = 1 Then TxtBillingOn.Focus()
		If KeyCode = System.Windows.Forms.Keys.PageUp And Shift = 1 Then Text1.Focus()
		If KeyCode = 38 Then System.Windows.Forms.SendKeys.Send("+{Tab}")
	End Sub
	Private Sub Text30_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text30.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii = 13 Then System.Windows.Forms.SendKeys.Send("{tab}")
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	Private Sub Text30_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text30.Leave
		On Error Resume Next
		Text30.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub Text30_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text30.Validating
		On Error Resume Next
		If IsNumeric(Text30.Text) = False Then
			If Text30.Text.Trim.Length > 0 Then eventArgs.Cancel = True
		Else
			If Val(Text30.Text) < 0 Then
				eventArgs.Cancel = True
			Else
				' Same two-decimal rewrite as Text27, for example "3" becomes "3.00".
				Text30.Text = Format(Val(Text30.Text), "########0.00")
			End If
		End If
	End Sub
	Private Sub Text31_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text31.Enter
		On Error Resume Next
		Text31.BackColor = System.Drawing.Color.Lime
		Text31.SelectAll()
	End Sub
	Private Sub Text31_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text31.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next
		If KeyCode = System.Windows.Forms.Keys.PageDown And Shift = 0 Then TxtType.Focus()
		If KeyCode = System.Windows.Forms.Keys.PageUp And Shift = 0 Then TxtMsrInfo.Focus()
		If KeyCode = 38 Then System.Windows.Forms.SendKeys.Send("+{Tab}")
		If (KeyCode = System.Windows.Forms.Keys.F2 And Shift = 1) Or KeyCode = System.Windows.Forms.Keys.F2 Or (KeyCode = System.Windows.Forms.Keys.F2 And Shift = 2) Or (KeyCode = System.Windows.Forms.Keys.F2 And Shift = 4) Or KeyCode = System.Windows.Forms.Keys.Insert Or (KeyCode = System.Windows.Forms.Keys.D And Shift = 2) Then
			Call GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text31)
		End If
		If KeyCode = System.Windows.Forms.Keys.F2 And Shift = 1 Then
			' Shift+F2 lists narrations from party.contactperson after the GetNMaster lookup above
			' has run.
			Call SK_GetNarration_PMS("party", "contactperson", Text31, Len(Text31.SelectedText), 0)
		End If
		If KeyCode = System.Windows.Forms.Keys.Escape Then
			' Escape moves focus back to TxtPartyType.
			TxtPartyType.Focus()
		End If
	End Sub
	Private Sub Text31_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text31.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii >= Asc(LCase(Chr(65))) And KeyAscii <= Asc(LCase(Chr(90))) Then KeyAscii = Asc(CStr(Chr(KeyAscii)).ToUpper)
		If KeyAscii = 13 Then System.Windows.Forms.SendKeys.Send("{tab}")
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
End Class
