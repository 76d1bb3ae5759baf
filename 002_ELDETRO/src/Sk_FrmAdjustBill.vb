' Lets the user spread a payment over the outstanding bills listed in MSHFlexGrid1, using a text
' box (Text20) that SK_SetcursorBillDues_040410 lays over the current grid cell. Each amount typed
' there is copied into column 6 of that row and checked against the row's column 4 and against
' SK_InValidAdjAmt. The column 6 amounts are then totalled into Label4, and Label8 shows Label7
' minus that total. When the current row changes, Label9 and Label11 are filled from the row's
' columns 12–15, and Picture3.Tag records which row they describe so the same row is not rebuilt.
' Each of the three buttons puts a code in Text1 and hides the form instead of closing it, and two
' check boxes save their setting as rows in the parameter2 table.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class Sk_FrmAdjustBill
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Saves the check box as a parameter2 row under the key SHOWPREVADJJOURNAL. Any existing row
	''' is deleted first, and a row with value 1 is inserted only when the box is checked, so an
	''' unchecked box is stored as no row at all. The Load handler reads the row back through
	''' mpReturnParameterValue.
	''' </summary>
	Private Sub chkShowPrevAdjustment_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkShowPrevAdjustment.CheckStateChanged
		On Error Resume Next
		Dim ChkST As Integer
		Dim cmdStr As String = String.Empty
		Dim ContQuery As String = String.Empty
		ChkST = Me.chkShowPrevAdjustment.CheckState
		ContQuery = "SHOWPREVADJJOURNAL"
		cmdStr = "select fieldvalue1 from parameter2 where Ucase(fieldname1)='" & UCase(ContQuery) & "'"
		pms.Db.Execute("delete * from parameter2  where Ucase(fieldname1)='" & UCase(ContQuery) & "'")
		' A CheckState of 1 means Checked. Indeterminate (2) falls into the Else branch, which
		' stores nothing and forces the box to Unchecked.
		If ChkST = 1 Then
			pms.Db.Execute("insert into parameter2(fieldname1,fieldvalue1) values('" & UCase(ContQuery) & "',1)")
			Me.chkShowPrevAdjustment.CheckState = System.Windows.Forms.CheckState.Checked
		Else
			Me.chkShowPrevAdjustment.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
	End Sub

	''' <summary>
	''' Puts code "10" in Text1 and hides the form, so the code can still be read after the dialog
	''' goes away.
	''' </summary>
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		On Error Resume Next
		Text1.Text = "10"
		Me.Hide()
	End Sub

	''' <summary>
	''' Escape on the button sends focus back into the bill grid.
	''' </summary>
	Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		On Error Resume Next
		Select Case KeyCode
			Case System.Windows.Forms.Keys.Escape
				Me.MSHFlexGrid1.Focus()
		End Select
	End Sub

	''' <summary>
	''' While the button has focus it gets the highlight colour, and the cell editor overlay is
	''' hidden so it does not stay floating over the grid.
	''' </summary>
	Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
		On Error Resume Next
		Me.Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
		Me.Text20.Visible = False
		Me.Picture3.Visible = False

	End Sub

	''' <summary>
	''' Sets the button back to its colour for when it does not have focus.
	''' </summary>
	Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
		On Error Resume Next
		Me.Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub

	''' <summary>
	''' Puts code "0" in Text1 and hides the form, the same way Command1 does with "10".
	''' </summary>
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		On Error Resume Next
		Text1.Text = "0"
		Me.Hide()
	End Sub

	Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		On Error Resume Next
		Select Case KeyCode
			Case System.Windows.Forms.Keys.Escape
				Me.MSHFlexGrid1.Focus()
		End Select
	End Sub

	Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
		On Error Resume Next
		Me.Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
		Me.Text20.Visible = False
		Me.Picture3.Visible = False

	End Sub

	Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
		On Error Resume Next
		Me.Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub

	''' <summary>
	''' Refuses the "adjust all" choice if any bill already has a manual amount in column 6.
	''' Otherwise it sets code "20" and hides the form.
	''' </summary>
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		On Error Resume Next
		Dim MyTag As Double = MSHFlexGrid1.Tag
		Dim ReqAmt As Double = VB.Val(MyTag)
		Dim TotalAdj As Double = 0
		Dim intLoopCounter As Integer
		' Row 0 is the header row, so the loop adds up data rows 1 to Rows-1. Example: column 6
		' values of 0, 150 and 0 give TotalAdj = 150, so the message is shown and the form stays
		' open.
		For intLoopCounter = 1 To MSHFlexGrid1.Rows - 1
			TotalAdj = TotalAdj + Val(MSHFlexGrid1.TextMatrix(intLoopCounter, 6))
		Next
		If TotalAdj > 0 Then
			MessageBox.Show("Can not adjust all because you have already added amount manually with specific bill no." & vbNewLine & vbNewLine & "Please click on OK Button.")
			Exit Sub
		End If

		' Code "20" is set only when no amount was entered by hand.
		Text1.Text = "20"

		Me.Hide()
	End Sub

	Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		On Error Resume Next
		Select Case KeyCode
			Case System.Windows.Forms.Keys.Escape
				Me.MSHFlexGrid1.Focus()
		End Select
	End Sub

	Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
		On Error Resume Next
		Me.Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
		Me.Text20.Visible = False
		Me.Picture3.Visible = False

	End Sub

	Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
		On Error Resume Next
		Me.Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub

	''' <summary>
	''' Restores chkShowPrevAdjustment from parameter2. Setting the box to Checked here raises
	''' CheckStateChanged, which deletes and re-inserts the same row.
	''' </summary>
	Private Sub Sk_FrmAdjustBill_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim RetRs As Integer
		Dim ContQuery As String = "SHOWPREVADJJOURNAL"
		On Error Resume Next
		' The function returns a string built with Str, such as " 1" with a leading space. Option
		' Strict Off lets that string convert to the integer 1.
		RetRs = mpReturnParameterValue(ContQuery)
		If RetRs = 1 Then
			Me.chkShowPrevAdjustment.CheckState = System.Windows.Forms.CheckState.Checked
		End If
	End Sub

	''' <summary>
	''' Label8 = Label7 − Label4, formatted to two decimals. For example, 1000 and 250 give
	''' "750.00". Label7's change handler does the same sum, so a change to either label updates the
	''' balance.
	''' </summary>
	Private Sub Label4_Change() Handles Label4.TextChanged
		On Error Resume Next
		Me.Label8.Text = Format(Val(Me.Label7.Text) - Val(Me.Label4.Text), "########0.00")
	End Sub

	Private Sub Label7_Change() Handles Label7.TextChanged
		On Error Resume Next
		Me.Label8.Text = Format(Val(Me.Label7.Text) - Val(Me.Label4.Text), "########0.00")
	End Sub

	''' <summary>
	''' Opens the overlay editor when the cell entered is in column 6. It refreshes the invoice and
	''' salesperson labels only when the row differs from the one recorded in Picture3.Tag. It
	''' always reloads the earlier adjustments for the current row into grdPrevAdjDetail.
	''' </summary>
	Private Sub MSHFlexGrid1_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.EnterCell
		On Error Resume Next
		Dim TmpInvNo, TmpInvDt, TmpInvRemk, TmpSMANName As String
		If Me.MSHFlexGrid1.Col = 6 Then
			SK_SetcursorBillDues_040410(Me.MSHFlexGrid1, Me.Text20, Me.Picture3)
		End If
		' Picture3.Tag holds the last row whose details were put in the labels. Leaving the labels
		' alone for that row stops them being rebuilt each time the user moves between cells of
		' the same row.
		If Not (Me.MSHFlexGrid1.Row = Val(Me.Picture3.Tag)) Then
			Dim i As Integer
			i = Me.MSHFlexGrid1.Row
			TmpInvNo = ""
			TmpInvDt = ""
			TmpInvRemk = ""
			Me.Label9.Text = ""
			TmpSMANName = ""
			Me.Label11.Text = ""
			' Columns 12 to 15 hold the invoice number, invoice date, remarks and salesperson name
			' that feed the labels.
			TmpInvNo = Me.MSHFlexGrid1.TextMatrix(i, 12)
			TmpInvDt = Me.MSHFlexGrid1.TextMatrix(i, 13)
			TmpInvRemk = Me.MSHFlexGrid1.TextMatrix(i, 14)
			TmpSMANName = Me.MSHFlexGrid1.TextMatrix(i, 15)
			If LTrim(RTrim(TmpInvNo)) <> "" Then Me.Label9.Text = CStr(Me.Label9.Text) & "INV NO: " & TmpInvNo & "  "
			' If TmpInvDt is not a valid date, CDate raises an error. On Error Resume Next then
			' skips this statement, so the label just leaves out the date part.
			If LTrim(RTrim(TmpInvDt)) <> "" Then Me.Label9.Text = CStr(Me.Label9.Text) & "INV DATE: " & Format(CDate(TmpInvDt), "dd/MM/yy") & "  "
			If LTrim(RTrim(TmpInvRemk)) <> "" Then Me.Label9.Text = CStr(Me.Label9.Text) & "REMARKS: " & TmpInvRemk
			If LTrim(RTrim(TmpSMANName)) <> "" Then Me.Label11.Text = CStr(Me.Label11.Text) & "SALESPERSON: " & TmpSMANName
			' Records the row whose details the labels now show. The other row-change handlers
			' compare against this value.
			Me.Picture3.Tag = Me.MSHFlexGrid1.Row
		End If
		' Runs on every cell entry, even when the row is unchanged. So grdPrevAdjDetail is
		' reloaded each time.
		SK_ModAdjustBillDAO.pmsShowPrevAdjustmentDAO(Me, Me.MSHFlexGrid1, Me.MSHFlexGrid1.Row, Me.grdPrevAdjDetail, pms.Db)
	End Sub

	''' <summary>
	''' Does the same work as EnterCell when the grid gets focus, so the labels and earlier
	''' adjustments also match the current row when focus arrives from a button.
	''' </summary>
	Private Sub MSHFlexGrid1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Enter
		On Error Resume Next
		Dim TmpInvNo, TmpInvDt, TmpInvRemk, TmpSMANName As String
		If Me.MSHFlexGrid1.Col = 6 Then
			SK_SetcursorBillDues_040410(Me.MSHFlexGrid1, Me.Text20, Me.Picture3)
		End If
		If Not (Me.MSHFlexGrid1.Row = Val(Me.Picture3.Tag)) Then
			Dim i As Integer
			i = Me.MSHFlexGrid1.Row
			TmpInvNo = ""
			TmpInvDt = ""
			TmpInvRemk = ""
			Me.Label9.Text = ""
			TmpSMANName = ""
			Me.Label11.Text = ""
			TmpInvNo = Me.MSHFlexGrid1.TextMatrix(i, 12)
			TmpInvDt = Me.MSHFlexGrid1.TextMatrix(i, 13)
			TmpInvRemk = Me.MSHFlexGrid1.TextMatrix(i, 14)
			TmpSMANName = Me.MSHFlexGrid1.TextMatrix(i, 15)
			If LTrim(RTrim(TmpInvNo)) <> "" Then Me.Label9.Text = CStr(Me.Label9.Text) & "INV NO: " & TmpInvNo & "  "
			If LTrim(RTrim(TmpInvDt)) <> "" Then Me.Label9.Text = CStr(Me.Label9.Text) & "INV DATE: " & Format(CDate(TmpInvDt), "dd/MM/yy") & "  "
			If LTrim(RTrim(TmpInvRemk)) <> "" Then Me.Label9.Text = CStr(Me.Label9.Text) & "REMARKS: " & TmpInvRemk
			If LTrim(RTrim(TmpSMANName)) <> "" Then Me.Label11.Text = CStr(Me.Label11.Text) & "SALESPERSON: " & TmpSMANName
			Me.Picture3.Tag = Me.MSHFlexGrid1.Row
		End If
		SK_ModAdjustBillDAO.pmsShowPrevAdjustmentDAO(Me, Me.MSHFlexGrid1, Me.MSHFlexGrid1.Row, Me.grdPrevAdjDetail, pms.Db)
	End Sub

	''' <summary>
	''' Returns fieldvalue1 of the first parameter2 row whose name matches, ignoring case, as a
	''' string made by Str. For example, a stored 1 gives " 1", and a missing row gives " 0". Single
	''' quotes in the name are doubled so the SQL literal stays intact. If opening the recordset
	''' fails, On Error Resume Next skips the assignments that depend on it. RecordExist then keeps
	''' its default of 0, and " 0" is returned.
	''' </summary>
	Public Function mpReturnParameterValue(ByRef fieldname1 As String) As String
		Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
		Dim RecordExist As Integer
		Dim cmdstr As String = String.Empty
		On Error Resume Next
		cmdstr = "select fieldvalue1 from parameter2 where Ucase(fieldname1)='" & UCase(Replace(fieldname1, "'", "''")) & "'"
		rs = pms.Db.OpenRecordset(cmdstr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
		' A dynaset's RecordCount can be lower than the true number of rows before the last row is
		' visited. Here the code only needs to know whether it is above zero.
		RecordExist = rs.RecordCount
		If RecordExist > 0 Then
			RecordExist = 0
			RecordExist = rs.Fields("fieldvalue1").Value
		Else
			RecordExist = 0
		End If
		rs.Close()
		mpReturnParameterValue = Str(RecordExist)
	End Function

	''' <summary>
	''' Escape in the grid moves focus to Command1.
	''' </summary>
	Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
		On Error Resume Next
		If eventArgs.keyCode = System.Windows.Forms.Keys.Escape Then
			Me.Command1.Focus()
		End If
	End Sub

	''' <summary>
	''' Enter (key code 13) on a column 6 cell opens the overlay editor. This lets the user start
	''' typing an amount without clicking.
	''' </summary>
	Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
		On Error Resume Next
		If eventArgs.keyAscii = 13 Then
			If Me.MSHFlexGrid1.Col = 6 Then
				SK_SetcursorBillDues_040410(Me.MSHFlexGrid1, Me.Text20, Me.Picture3)
			End If
		End If
	End Sub

	''' <summary>
	''' Updates only the invoice and salesperson labels when the row changes. It does not open the
	''' editor or reload grdPrevAdjDetail.
	''' </summary>
	Private Sub MSHFlexGrid1_RowColChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.RowColChange
		On Error Resume Next
		Dim TmpInvNo, TmpInvDt, TmpInvRemk, TmpSMANName As String
		If Not (Me.MSHFlexGrid1.Row = Val(Me.Picture3.Tag)) Then
			Dim i As Integer
			i = Me.MSHFlexGrid1.Row
			TmpInvNo = ""
			TmpInvDt = ""
			TmpInvRemk = ""
			Me.Label9.Text = ""
			TmpSMANName = ""
			Me.Label11.Text = ""
			TmpInvNo = Me.MSHFlexGrid1.TextMatrix(i, 12)
			TmpInvDt = Me.MSHFlexGrid1.TextMatrix(i, 13)
			TmpInvRemk = Me.MSHFlexGrid1.TextMatrix(i, 14)
			TmpSMANName = Me.MSHFlexGrid1.TextMatrix(i, 15)
			If LTrim(RTrim(TmpInvNo)) <> "" Then Me.Label9.Text = CStr(Me.Label9.Text) & "INV NO: " & TmpInvNo & "  "
			If LTrim(RTrim(TmpInvDt)) <> "" Then Me.Label9.Text = CStr(Me.Label9.Text) & "INV DATE: " & Format(CDate(TmpInvDt), "dd/MM/yy") & "  "
			If LTrim(RTrim(TmpInvRemk)) <> "" Then Me.Label9.Text = CStr(Me.Label9.Text) & "REMARKS: " & TmpInvRemk
			If LTrim(RTrim(TmpSMANName)) <> "" Then Me.Label11.Text = CStr(Me.Label11.Text) & "SALESPERSON: " & TmpSMANName
			Me.Picture3.Tag = Me.MSHFlexGrid1.Row
		End If
	End Sub

	''' <summary>
	''' After scrolling, the overlay editor is no longer over its cell, so it and Picture3 are
	''' hidden.
	''' </summary>
	Private Sub MSHFlexGrid1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Scroll
		On Error Resume Next
		Me.Text20.Visible = False
		Me.Picture3.Visible = False

	End Sub

	''' <summary>
	''' Copies the typed amount into the current column 6 cell in two-decimal form, so "12.5"
	''' becomes "12.50". It then recomputes the total into Label4, which in turn updates Label8.
	''' </summary>
	Private Sub Text20_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.TextChanged
		On Error Resume Next
		If Me.MSHFlexGrid1.Col = 6 Then
			Me.MSHFlexGrid1.Text = Format(Val(Me.Text20.Text), "########0.00")
		End If
		Me.Label4.Text = Format(Val(Sk_TotalAdjAmt(Me.MSHFlexGrid1)), "########0.00")
	End Sub

	''' <summary>
	''' In column 7, double-clicking opens a selection window listing the payment modes. The chosen
	''' value goes into Text20.
	''' </summary>
	Private Sub Text20_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.DoubleClick
		Dim MopList As String = String.Empty
		If Me.MSHFlexGrid1.Col = 7 Then
			MopList = "CASH,CHEQUE,DRAFT,ECS"
			Call Sk_SelectionwindowTx(Me.Text20, MopList, "MOP LIST", Me.Text20)
		End If
	End Sub

	''' <summary>
	''' The grid is taken out of the tab order while the editor is active. Text20_Leave puts it
	''' back.
	''' </summary>
	Private Sub Text20_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Enter
		On Error Resume Next
		Me.Text20.SelectAll()
		Me.MSHFlexGrid1.TabStop = False
	End Sub

	''' <summary>
	''' The arrow keys (37–40) and Escape (27) first run the same amount checks as Enter and
	''' Validating. The move is made only if the amount passes both checks. A failed check limits
	''' the text to the allowed maximum and keeps focus in the editor.
	''' </summary>
	Private Sub Text20_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text20.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		On Error Resume Next
		Dim TmpInvNo, TmpInvDt, TmpInvRemk As String
		Dim InvalidAmt As Double
		Dim RW As Integer
		If KeyCode = 38 Or KeyCode = 40 Or KeyCode = 27 Or KeyCode = 37 Or KeyCode = 39 Then
			RW = Me.MSHFlexGrid1.Row
			' Column 4 is the highest amount allowed for the row. Example: with 500 in column 4,
			' typing 650 shows "Amount Cannot Be More Than 500.00" and resets the text to 500.00.
			If Me.MSHFlexGrid1.Col = 6 And VB.Val(Me.Text20.Text) > VB.Val(Me.MSHFlexGrid1.TextMatrix(RW, 4)) Then
				MsgBox("Amount Cannot Be More Than " & Format(VB.Val(Me.MSHFlexGrid1.TextMatrix(RW, 4)), "########0.00") & "", MsgBoxStyle.Information)
				Me.Text20.Text = Format(VB.Val(Me.MSHFlexGrid1.TextMatrix(RW, 4)), "########0.00")
				Me.Text20.Focus()
			ElseIf SK_InValidAdjAmt(Me.MSHFlexGrid1, Val(Me.Text20.Text), InvalidAmt) = True Then
				MsgBox("Amount Cannot Be More Than " & Format(VB.Val(InvalidAmt), "########0.00") & "", MsgBoxStyle.Information)
				Me.Text20.Text = Format(VB.Val(InvalidAmt), "########0.00")
				Me.Text20.Focus()
			Else
				If KeyCode = 38 Then
					' Stops at row 1 so the editor never moves onto the header row.
					If Me.MSHFlexGrid1.Row > 1 Then
						Me.MSHFlexGrid1.Row = Me.MSHFlexGrid1.Row - 1
						SK_SetcursorBillDues_040410(Me.MSHFlexGrid1, Me.Text20, Me.Picture3)
					End If
					If Not (Me.MSHFlexGrid1.Row = Val(Me.Picture3.Tag)) Then
						RW = Me.MSHFlexGrid1.Row
						TmpInvNo = ""
						TmpInvDt = ""
						TmpInvRemk = ""
						Me.Label9.Text = ""
						TmpInvNo = Me.MSHFlexGrid1.TextMatrix(RW, 12)
						TmpInvDt = Me.MSHFlexGrid1.TextMatrix(RW, 13)
						TmpInvRemk = Me.MSHFlexGrid1.TextMatrix(RW, 14)
						If LTrim(RTrim(TmpInvNo)) <> "" Then Me.Label9.Text = CStr(Me.Label9.Text) & "INV NO: " & TmpInvNo & "  "
						If LTrim(RTrim(TmpInvDt)) <> "" Then Me.Label9.Text = CStr(Me.Label9.Text) & "INV DATE: " & Format(CDate(TmpInvDt), "dd/MM/yy") & "  "
						If LTrim(RTrim(TmpInvRemk)) <> "" Then Me.Label9.Text = CStr(Me.Label9.Text) & "REMARKS: " & TmpInvRemk
						Me.Picture3.Tag = Me.MSHFlexGrid1.Row
					End If
				ElseIf KeyCode = 40 Then
					' Stops at the last data row, Rows-1.
					If Me.MSHFlexGrid1.Row < Me.MSHFlexGrid1.Rows - 1 Then
						Me.MSHFlexGrid1.Row = Me.MSHFlexGrid1.Row + 1
						SK_SetcursorBillDues_040410(Me.MSHFlexGrid1, Me.Text20, Me.Picture3)
					End If
					If Not (Me.MSHFlexGrid1.Row = Val(Me.Picture3.Tag)) Then
						RW = Me.MSHFlexGrid1.Row
						TmpInvNo = ""
						TmpInvDt = ""
						TmpInvRemk = ""
						Me.Label9.Text = ""
						TmpInvNo = Me.MSHFlexGrid1.TextMatrix(RW, 12)
						TmpInvDt = Me.MSHFlexGrid1.TextMatrix(RW, 13)
						TmpInvRemk = Me.MSHFlexGrid1.TextMatrix(RW, 14)
						If LTrim(RTrim(TmpInvNo)) <> "" Then Me.Label9.Text = CStr(Me.Label9.Text) & "INV NO: " & TmpInvNo & "  "
						If LTrim(RTrim(TmpInvDt)) <> "" Then Me.Label9.Text = CStr(Me.Label9.Text) & "INV DATE: " & Format(CDate(TmpInvDt), "dd/MM/yy") & "  "
						If LTrim(RTrim(TmpInvRemk)) <> "" Then Me.Label9.Text = CStr(Me.Label9.Text) & "REMARKS: " & TmpInvRemk
						Me.Picture3.Tag = Me.MSHFlexGrid1.Row
					End If
				ElseIf KeyCode = 37 Then
					' Left from the amount column moves the grid to column 5, hides the overlay
					' and gives focus back to the grid.
					If Me.MSHFlexGrid1.Col = 6 Then
						Me.MSHFlexGrid1.Col = Me.MSHFlexGrid1.Col - 1
						Me.Text20.Visible = False
						Me.Picture3.Visible = False
						Me.MSHFlexGrid1.Focus()
					End If
				ElseIf KeyCode = 39 Then
					' Right from column 5 moves to column 6 and opens the overlay there.
					If Me.MSHFlexGrid1.Col = 5 Then
						Me.MSHFlexGrid1.Col = Me.MSHFlexGrid1.Col + 1
						SK_SetcursorBillDues_040410(Me.MSHFlexGrid1, Me.Text20, Me.Picture3)
					End If
				ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then
					Me.Picture3.Visible = False
					Me.Text20.Visible = False
					Me.Command1.Focus()
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' In column 5, keys are filtered by KeyValidate, and in other columns lower-case letters are
	''' turned to upper case (for example "a" becomes "A"). Enter in column 6 runs the same two
	''' amount checks as KeyDown. On success it moves the editor to column 6 of the next row, or, on
	''' the last row, hides the editor and moves focus to Command1.
	''' </summary>
	Private Sub Text20_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		On Error Resume Next
		Dim InvalidAmt As Double
		Dim i As Integer
		If Me.MSHFlexGrid1.Col = 5 Then
			KeyAscii = KeyValidate(KeyAscii)
		Else
			If KeyAscii >= 97 And KeyAscii <= 122 Then KeyAscii = Asc(UCase(Chr(KeyAscii)))
		End If
		If KeyAscii = 13 Then
			If Me.MSHFlexGrid1.Col = 6 Then
				i = Me.MSHFlexGrid1.Row
				If VB.Val(Me.Text20.Text) > VB.Val(Me.MSHFlexGrid1.TextMatrix(i, 4)) Then
					MsgBox("Amount Cannot Be More Than " & Format(VB.Val(Me.MSHFlexGrid1.TextMatrix(i, 4)), "########0.00") & "", MsgBoxStyle.Information)
					Me.Text20.Text = Format(VB.Val(Me.MSHFlexGrid1.TextMatrix(i, 4)), "########0.00")
					Me.Text20.Focus()
				ElseIf SK_InValidAdjAmt(Me.MSHFlexGrid1, VB.Val(Me.Text20.Text), InvalidAmt) = True Then
					MsgBox("Amount Cannot Be More Than " & Format(VB.Val(InvalidAmt), "########0.00") & "", MsgBoxStyle.Information)
					Me.Text20.Text = Format(VB.Val(InvalidAmt), "########0.00")
					Me.Text20.Focus()
				Else
					If Me.MSHFlexGrid1.Row < Me.MSHFlexGrid1.Rows - 1 Then
						Me.MSHFlexGrid1.Row = Me.MSHFlexGrid1.Row + 1
						Me.MSHFlexGrid1.Col = 6
						SK_SetcursorBillDues_040410(Me.MSHFlexGrid1, Me.Text20, Me.Picture3)
					Else
						Me.Picture3.Visible = False
						Me.Text20.Visible = False
						Me.Command1.Focus()
					End If
				End If
			End If
		End If
		' The key code, which may have been changed, is written back to the event. A code of 0
		' marks the key as handled, so the character is dropped.
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub Text20_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Leave
		On Error Resume Next
		Me.MSHFlexGrid1.TabStop = True
	End Sub

	''' <summary>
	''' A last check when focus leaves the editor. Setting Cancel keeps focus in Text20 until the
	''' amount is within both the column 4 limit and the SK_InValidAdjAmt limit.
	''' </summary>
	Private Sub Text20_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text20.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		On Error Resume Next
		Dim RW As Integer
		Dim InvalidAmt As Double
		RW = Me.MSHFlexGrid1.Row
		If VB.Val(Me.Text20.Text) > VB.Val(Me.MSHFlexGrid1.TextMatrix(RW, 4)) Then
			MsgBox("Amount Cannot Be More Than " & Format(VB.Val(Me.MSHFlexGrid1.TextMatrix(RW, 4)), "########0.00") & "", MsgBoxStyle.Information)
			Me.Text20.Text = Format(VB.Val(Me.MSHFlexGrid1.TextMatrix(RW, 4)), "########0.00")
			Me.Text20.Focus()
			Cancel = True
		ElseIf SK_InValidAdjAmt(Me.MSHFlexGrid1, VB.Val(Me.Text20.Text), InvalidAmt) = True Then
			MsgBox("Amount Cannot Be More Than " & Format(VB.Val(InvalidAmt), "########0.00") & "", MsgBoxStyle.Information)
			Me.Text20.Text = Format(VB.Val(InvalidAmt), "########0.00")
			Me.Text20.Focus()
			Cancel = True
		End If
		eventArgs.Cancel = Cancel
	End Sub

	''' <summary>
	''' Saves Check2 under the parameter2 key NOTFILLADJAMT through G_Con rather than pms.Db. Like
	''' the other check box, it deletes the row and then inserts value 1 only when the box is
	''' checked.
	''' </summary>
	Private Sub Check2_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check2.CheckStateChanged
		On Error Resume Next
		Dim sql As String = String.Empty
		sql = "Delete from parameter2 where ucase(fieldname1)='" & "NOTFILLADJAMT" & "'"
		G_Con.Execute(sql)
		If Me.Check2.Checked = True Then
			sql = "INSERT INTO PARAMETER2 (FIELDNAME1,FIELDVALUE1)VALUES('" & "NOTFILLADJAMT" & "',1)"
			G_Con.Execute(sql)
		End If
	End Sub
End Class
