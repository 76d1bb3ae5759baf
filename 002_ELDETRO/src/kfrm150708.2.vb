' Handles input events for a patient entry form. Enter in the combos and the checkbox is turned
' into Tab so focus moves on, leaving the day, month or year combo recomputes age through
' dmCalculateAge, and choosing a registration number loads that patient's details. Age texts are
' kept as one '::'-joined string in the parameter2 row whose FieldName1 is 'PrescAgeText' and
' FieldValue1 is 1; cmbAgeMask_Leave checks the typed text with dmCheckAgeTextInTable and
' dmValidateAgeText before offering to add it. Diagnoses are picked in comboDiag over the
' MSFLEXOther grid, where column 2 holds the chosen item's data number and txtDiagNo carries that
' number from the selection handler to the key handler.
Imports ELDETRO.KbModCommonForAll

Partial Friend Class kfrm150708
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents Text91 As System.Windows.Forms.TextBox
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents DTPicker1 As AxMSComCtl2.AxDTPicker
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents dg As System.Windows.Forms.DataGridView
    Public WithEvents DgDaignosis As System.Windows.Forms.DataGridView
    Public WithEvents btnClose As System.Windows.Forms.Button
#End Region 

	Private Sub Check4_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check4.CheckStateChanged
		On Error Resume Next
		' Keeps chkReceipt in the same checked state as Check4 whenever Check4 changes.
		chkReceipt.CheckState = Check4.CheckState
	End Sub
	
	Private Sub Check4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check4.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' Character 13 is Enter; sending Tab moves focus to the next control in tab order, the
		' same pattern used by the other KeyPress handlers here.
		If KeyAscii = 13 Then
			SendKeys.Send("{tab}")
		End If
	End Sub
	
	Private Sub Check4_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check4.MouseMove
		
	End Sub
	
	Private Sub cmbAgeMask_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmbAgeMask.KeyDown
		
		Dim cn As System.Data.OleDb.OleDbConnection = New System.Data.OleDb.OleDbConnection(pms.ADOStrcnn)
		
		Dim strSQL As String
		Dim strAdd As String
		Dim dt As DataTable = New DataTable
		Dim cmd As System.Data.OleDb.OleDbCommand
		Dim ds As DataSet
		Dim sql As String = String.Empty
		Dim Found As Boolean = False
		
		cn.Open()
		cn.Close()
	End Sub
	
	''' <summary>
	''' Returns True when cmbAgeMask.Text matches one of the '::'-separated entries in Alist,
	''' ignoring case, so the result depends on the combo's current text rather than on a parameter.
	''' For example Alist "YRS::MTHS" with text "mths" gives True; an empty Alist gives False at
	''' once.
	''' </summary>
	Private Function dmValidateAgeText(ByVal Alist As String) As Boolean
		On Error Resume Next
		Dim i As Integer
		
		Dim pNms() As String
		If Alist = "" Then
			dmValidateAgeText = False
			Exit Function
		End If
		
		pNms = Split(Alist, "::")
		dmValidateAgeText = False
		For i = 0 To UBound(pNms)
			
			If UCase(cmbAgeMask.Text) = UCase(pNms(i)) Then
				dmValidateAgeText = True
				Exit Function
			End If
		Next 
		
	End Function
	
	Private Sub cmbAgeMask_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbAgeMask.KeyPress
		On Error Resume Next
		
		If Asc(eventArgs.KeyChar) = 13 Then
			SendKeys.Send("{tab}")
		End If
	End Sub
	
	Private Sub cmbAgeMask_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbAgeMask.Leave
		On Error Resume Next
		Dim strAdd As String = System.String.Empty
		Dim sql As String = String.Empty
		' Blank or all-space text is ignored, so leaving the combo empty never prompts.
		If LTrim(RTrim(cmbAgeMask.Text)) = "" Then
			Exit Sub
		End If
		
		' A text already stored in the list needs no action.
		If dmCheckAgeTextInTable(cmbAgeMask.Text) = True Then
			Exit Sub
		End If
		
		If MsgBox("Value Not Exist,Do You Want To Sava?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
			cmbAgeMask.Focus()
			Exit Sub
		End If
		
		Dim Value As String = String.Empty
		Dim dt As DataTable = New DataTable
		Dim RecCount As Integer
		' Only the first returned row is read, so the whole age-text list is expected to sit in a
		' single FiledValue2 value.
		sql = "Select FiledValue2 from parameter2 where FieldName1 = 'PrescAgeText' and FieldValue1 = 1"
		dt = pmsFillDataTable(sql, ADOStrcnn)
		RecCount = dt.Rows.Count
		If RecCount > 0 Then
			
			' A null FiledValue2 is passed as an empty string, which dmValidateAgeText reports as
			' not found, so the text is treated as new.
			If dmValidateAgeText(IIf(IsDBNull(dt.Rows(0)("FiledValue2")), "", dt.Rows(0)("FiledValue2"))) = False Then
				
				strAdd = dt.Rows(0)("FiledValue2")
				' When the stored value is empty the typed text becomes the whole list; otherwise
				' it is appended after '::', e.g. "YRS" plus "mths" gives "YRS::MTHS".
				If IIf(IsDBNull(dt.Rows(0)("FiledValue2")), "", strAdd) = "" Then
					strAdd = UCase(cmbAgeMask.Text)
				Else
					strAdd = strAdd & "::" & UCase(cmbAgeMask.Text)
				End If
				' 255 matches the 255-character parameter size used when the row is first
				' inserted.
				If Len(strAdd) > 255 Then
					MsgBox("Can't Accept,Reached Limit.")
				Else
					MsgBox("Saved Successfully!")
					dmShowAgeText()
				End If
				
			Else
				MsgBox("Please Enter Other,This Value Already Exist.")
			End If
		Else
            ' With no matching row yet, a new parameter2 row is inserted with the uppercased text
            ' as its only entry. The value goes in as a parameter, and the write uses G_Con while
            ' the read above uses ADOStrcnn.
            Dim insCmd As New ADODB.Command
            insCmd.ActiveConnection = G_Con
            insCmd.CommandText = "insert into parameter2 (FieldName1,FieldValue1,FiledValue2) values ('PrescAgeText',1,?)"
            insCmd.Parameters.Append(insCmd.CreateParameter("FiledValue2", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, UCase(cmbAgeMask.Text)))
            insCmd.Execute()
            MsgBox("Saved Successfully!")
            dmShowAgeText()
		End If
		
	End Sub
	
	''' <summary>
	''' Looks valueAG up in the stored '::' list after trimming and uppercasing it. Stored entries
	''' are compared as they are, so a match depends on them being uppercase, as the insert in
	''' cmbAgeMask_Leave writes them. For example " mths " becomes "MTHS" and matches in
	''' "YRS::MTHS". Because of On Error Resume Next, any failure leaves the result at False.
	''' </summary>
	Private Function dmCheckAgeTextInTable(ByVal valueAG As String) As Boolean
		On Error Resume Next
		Dim i As Integer
		Dim Value As String = String.Empty
		Dim dt As DataTable = New DataTable
		Dim sql As String = String.Empty
		Dim Lists() As String
		
		dmCheckAgeTextInTable = False
		
		sql = "Select FiledValue2 from parameter2 where FieldName1 = 'PrescAgeText' and FieldValue1 = 1"
		dt = pmsFillDataTable(sql, ADOStrcnn)
		If dt.Rows.Count > 0 Then
			Value = IIf(IsDBNull(dt.Rows(0)("FiledValue2")), "", dt.Rows(0)("FiledValue2"))
			If Value = "" Then
				Exit Function
			Else
				Lists = Split(Value, "::")
				For i = 0 To UBound(Lists)
					If UCase(LTrim(RTrim(valueAG))) = Lists(i) Then
						dmCheckAgeTextInTable = True
						Exit Function
					End If
				Next i
			End If
		Else
			dmCheckAgeTextInTable = False
            Exit Function
		End If
	End Function
	
	Private Sub cmbDay_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbDay.KeyPress
		On Error Resume Next
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		
		If KeyAscii = 13 Then
			SendKeys.Send("{tab}")
		End If
	End Sub
	
	Private Sub cmbDay_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDay.Leave
		On Error Resume Next
		' Age is recomputed each time the day, month or year combo loses focus, so editing any one
		' part of the date refreshes txtageIntext.
		dmCalculateAge(txtageIntext)
		
	End Sub
	
	Private Sub cmbMonth_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbMonth.KeyPress
		On Error Resume Next
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		
		If KeyAscii = 13 Then
			SendKeys.Send("{tab}")
		End If
	End Sub
	
	Private Sub cmbMonth_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbMonth.Leave
		
		On Error Resume Next
		
		dmCalculateAge(txtageIntext)
		
	End Sub
	
	Sub cmbregno_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbregno.SelectedIndexChanged
		On Error Resume Next
		
		K_Read_PatientDetails_By_RegNo(cmbregno.Text, 1, 0)
		
	End Sub
	
	Private Sub cmbYear_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmbYear.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Return Then
        End If
		
	End Sub
	
	Private Sub cmbYear_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbYear.KeyPress
		On Error Resume Next
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		
		If KeyAscii = 13 Then
			SendKeys.Send("{tab}")
		End If
	End Sub
	
	Private Sub cmbYear_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbYear.Leave
		On Error Resume Next
		dmCalculateAge(txtageIntext)
		
	End Sub
	
	Private Sub comboDiag_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboDiag.TextChanged
		On Error Resume Next
		
		' Clearing the diagnosis text also zeroes the current grid row's column 2, so a stale
		' diagnosis number is not kept without its name.
		If Trim(comboDiag.Text) = "" Then
			MSFLEXOther.TextMatrix(MSFLEXOther.Row, 2) = 0
		End If
		
	End Sub
	
	Private Sub comboDiag_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboDiag.SelectedIndexChanged
		On Error Resume Next
		Dim LCnt As Short
		
		LCnt = comboDiag.SelectedIndex
        ' Resetting to 0 first leaves 0 showing if reading the item data fails, since errors are
        ' skipped here.
        txtDiagNo.Text = 0
        txtDiagNo.Text = Compatibility.VB6.GetItemData(Me.comboDiag, LCnt)
		
	End Sub
	
	Private Sub comboDiag_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboDiag.Enter
		On Error Resume Next
		
		txtOtherMove.Visible = False
		DropCombo(comboDiag, 0)
		
	End Sub
	
	''' <summary>
	''' Enter or Escape writes the chosen diagnosis name into the current grid cell and its item
	''' data into column 2, then checks for duplicates. Because the current row is written before
	''' the scan, it is counted too, so a duplicate needs a count above 1. For example, with ids 5,
	''' 7, 5 in rows 1 to 3 and row 3 current, rows 1 and 3 bring the count to 2.
	''' </summary>
	Private Sub comboDiag_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comboDiag.KeyDown
		On Error Resume Next
		
		Dim Cnt As Integer
		Dim MaxRows As Short
		Dim ACol As Integer
		Dim ARow As Integer
		Dim DuplicateCount As Short
		Dim DuplicateFlag As Boolean
		
		MaxRows = MSFLEXOther.Rows
		ACol = MSFLEXOther.Col
		ARow = MSFLEXOther.Row
		
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Return Then
			If ACol = 0 Then
				MSFLEXOther.TextMatrix(MSFLEXOther.Row, MSFLEXOther.Col) = Compatibility.VB6.GetItemString(comboDiag, comboDiag.SelectedIndex)
                MSFLEXOther.TextMatrix(MSFLEXOther.Row, 2) = txtDiagNo.Text
                DuplicateFlag = False

                ' Row 0 is skipped by starting at 1. A selected item whose data is 0 never counts
                ' as a duplicate.
                For Cnt = 1 To MSFLEXOther.Rows - 1
                    If MSFLEXOther.TextMatrix(Cnt, 2) <> "" And Compatibility.VB6.GetItemData(comboDiag, comboDiag.SelectedIndex) <> 0 Then
                        If Val(CStr(Compatibility.VB6.GetItemData(comboDiag, comboDiag.SelectedIndex))) = Val(MSFLEXOther.TextMatrix(Cnt, 2)) Then
                            DuplicateCount += 1
                            If DuplicateCount > 1 Then
                                DuplicateFlag = True
                                Exit For
                            End If

                        End If
                    End If

				Next 
				
				' An empty combo list always lets the entry through.
				If comboDiag.Items.Count = 0 Then
					DuplicateFlag = False
				End If
				
				' On a duplicate the name and number are cleared and the method leaves before the
				' edit cursor is repositioned.
				If DuplicateFlag = True Then
					MsgBox("Duplicate not allowed!")
					MSFLEXOther.TextMatrix(MSFLEXOther.Row, MSFLEXOther.Col) = ""
					MSFLEXOther.TextMatrix(MSFLEXOther.Row, 2) = 0
					Exit Sub
				Else
					comboDiag.Visible = False
					MSFLEXOther.Focus()
					' After a valid pick, focus returns to the grid at column 1, and
					' DM_SetcursorForOtherDetailEdit is then called with the grid, txtOtherMove
					' and Picture1.
					MSFLEXOther.Col = 1
				End If
                DM_SetcursorForOtherDetailEdit(MSFLEXOther, txtOtherMove, Picture1)
            End If
		End If
		
		' Escape stores and checks the selection like Enter, but only rows whose column 2 is
		' non-zero are scanned, and the grid column is left unchanged.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			MSFLEXOther.TextMatrix(MSFLEXOther.Row, MSFLEXOther.Col) = Compatibility.VB6.GetItemString(comboDiag, comboDiag.SelectedIndex)
            MSFLEXOther.TextMatrix(MSFLEXOther.Row, 2) = txtDiagNo.Text


            DuplicateFlag = False

            For Cnt = 1 To MSFLEXOther.Rows - 1
                If Val(MSFLEXOther.TextMatrix(Cnt, 2)) <> 0 Then
                    If Compatibility.VB6.GetItemData(comboDiag, comboDiag.SelectedIndex) <> 0 Then
                        If Val(CStr(Compatibility.VB6.GetItemData(comboDiag, comboDiag.SelectedIndex))) = Val(MSFLEXOther.TextMatrix(Cnt, 2)) Then
                            DuplicateCount += 1
                            If DuplicateCount > 1 Then
                                DuplicateFlag = True
                                Exit For
                            End If

                        End If
                    End If
                End If

            Next

            If comboDiag.Items.Count = 0 Then
                DuplicateFlag = False
            End If
			
			If DuplicateFlag = True Then
				MsgBox("Duplicate not allowed!")
				MSFLEXOther.TextMatrix(MSFLEXOther.Row, MSFLEXOther.Col) = ""
				MSFLEXOther.TextMatrix(MSFLEXOther.Row, 2) = 0
			Else
				comboDiag.Visible = False
				MSFLEXOther.Focus()
			End If
		Else
			If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape And comboDiag.Visible = False Then
				SendKeys.Send("{tab}")
			End If
		End If
		
	End Sub
End Class
