' Handles keyboard and focus events for an order-entry form whose lines live in MSHFlexGrid1.
' Text21 is a floating editor: pressing Enter writes its text into the grid's current Row and Col.
' The current column decides how the text is checked, which paired columns receive the code echoed
' into Text18, and whether PurOrderCal recalculates the row. Header text boxes highlight while
' focused, route Escape and function keys, and call the shared Keyb/KeyF helpers. txtOtherAdj's
' Leave handler combines gross, tax, discount and a positive adjustment into txtGross.
Option Strict Off
Option Explicit On

Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports DateFormatDll

Partial Class SK_FrmOrder
    Inherits System.Windows.Forms.Form

	Private Sub Text21_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text21.KeyPress
		' With On Error Resume Next, a failing lookup or grid call is skipped and the next
		' statement runs, so one commit can end up only partly applied.
		On Error Resume Next
		
		Dim Col As Integer
        Dim SqlStr As String = String.Empty
        Dim rData As Integer
		Dim I As Integer
		Dim Gross As Double
		
        ' Keys for columns 4, 5 and 21 are filtered through KeyValidate. In every other column,
        ' lowercase a–z (codes 97–122) are upper-cased, so typing "b" (98) enters "B".
        If MSHFlexGrid1.Col = 4 Or MSHFlexGrid1.Col = 5 Or MSHFlexGrid1.Col = 21 Then
            eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        Else
            If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
                eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper
            End If
        End If
		' Only Enter (13) commits; other keys just type into the editor.
		If Asc(eventArgs.KeyChar) = 13 Then
			
			' The row is captured first because the commit branches later move MSHFlexGrid1.Row to
			' the next line.
			I = MSHFlexGrid1.Row
			
			If MSHFlexGrid1.Col = 4 Then
				If (Text21.Text.Trim = "") Then
                    rData = MSHFlexGrid1.get_RowData(I)
					If Text21.Text.Trim <> "" Then
						MSHFlexGrid1.set_TextMatrix(I, 25, CStr(Val(Text18.Text)))
						MSHFlexGrid1.set_TextMatrix(I, 4, Text21.Text)
					End If
				Else
					MSHFlexGrid1.set_TextMatrix(I, 4, Text21.Text)
					MSHFlexGrid1.set_TextMatrix(I, 25, CStr(Val(Text18.Text)))
					' The SK_OrderSplSel call runs only while column 29 of the row is zero; an
					' empty cell also counts, because Val("") is 0.
					If Val(MSHFlexGrid1.get_TextMatrix(I, 29)) = 0 Then SK_OrderSplSel(Me, 32, MSHFlexGrid1)
					
					PurOrderCal(Me, Val(I), Me)
					' The cursor advances only if this is not the last row, so Row never goes past
					' Rows - 1.
					If I < MSHFlexGrid1.Rows - 1 Then
						MSHFlexGrid1.Row = I + 1
					End If
					Picture2.Visible = False
					MSHFlexGrid1.Focus()
				End If
			ElseIf MSHFlexGrid1.Col = 8 Then 
				Dim IsBlnk As Boolean = ((Text21.Text.Trim = ""))
                Dim IsValid As Boolean = SK_Strvalidate(Text21, Text18, "Pcode", "pname", "Party", G_Con, "")
				' If the text is blank or unknown, a picker opens instead of committing. The query
				' unions parties linked to the row's product (RowData) through purchases,
				' transfers-in, product suppliers, and suppliers of the same company; UNION drops
				' duplicate names.
				If IsBlnk Or Not IsValid Then
                    rData = MSHFlexGrid1.get_RowData(I)
                    SqlStr = "Select Distinct Party.pname From (Party INNER JOIN Purchase On Party.Pcode = Purchase.Pcode) INNER JOIN Purchasedetail On Purchasedetail.Sno = Purchase.Sno Where Purchasedetail.Pno1 = (" & rData & ") UNION Select Distinct Party.pname From (Party INNER JOIN Transferin On Party.Pcode = Transferin.Pcode) INNER JOIN Transferindetail On Transferindetail.Sno = Transferin.Sno Where Transferindetail.Pno1 = (" & rData & ") UNION Select Distinct Party.pname From (Party INNER JOIN Prodsupplier On Party.Pcode = Prodsupplier.Pcode) INNER JOIN Product On Prodsupplier.Pno1 = Product.Pno1 Where Product.Pno1 = (" & rData & ") UNION Select Distinct Party.pname From (Party INNER JOIN Prodsupplier On Party.Pcode = Prodsupplier.Pcode) INNER JOIN Product On Prodsupplier.Company = Product.Company Where Product.Pno1 = (" & rData & ")"
					Sk_Selectionwindow(Text21, SqlStr, "SUPPLIER LIST", G_Con, Text21, 0)
					' IsBlnk1 is true when the text is non-empty. The picked name is validated a
					' second time, and columns 8 and 25 are written only if it is both non-empty
					' and known.
					Dim IsBlnk1 As Boolean = ((Text21.Text.Trim <> ""))
                    Dim IsValid1 As Boolean = SK_Strvalidate(Text21, Text18, "Pcode", "pname", "Party", G_Con, "")
					If IsBlnk1 And IsValid1 Then
						MSHFlexGrid1.set_TextMatrix(I, 25, CStr(Val(Text18.Text)))
						MSHFlexGrid1.set_TextMatrix(I, 8, Text21.Text)
					End If
				Else
					MSHFlexGrid1.set_TextMatrix(I, 8, Text21.Text)
					MSHFlexGrid1.set_TextMatrix(I, 25, CStr(Val(Text18.Text)))
					If Val(MSHFlexGrid1.get_TextMatrix(I, 29)) = 0 Then SK_OrderSplSel(Me, 32, MSHFlexGrid1)
					If I < MSHFlexGrid1.Rows - 1 Then
						MSHFlexGrid1.Row = I + 1
					End If
					Picture2.Visible = False
					MSHFlexGrid1.Focus()
				End If
			ElseIf MSHFlexGrid1.Col = 10 Then 
				Dim IsBlnk As Boolean = ((Text21.Text.Trim = ""))
				Dim IsValid As Boolean = SK_Strvalidate(Text21, Text18, "Pcode", "pname", "Party", G_Con, "")
				If IsBlnk Or Not IsValid Then 
					SqlStr = "Select pname As B From Party Where accounttype=2 Order By pname"
					Sk_Selectionwindow(Text21, SqlStr, "SUPPLIER LIST", G_Con, Text21, 0)
					Dim IsBlnk1 As Boolean = ((Text21.Text.Trim <> ""))
                    Dim IsValid1 As Boolean = SK_Strvalidate(Text21, Text18, "Pcode", "pname", "Party", G_Con, "")
                    If IsBlnk1 And IsValid1 Then
                        MSHFlexGrid1.set_TextMatrix(I, 26, CStr(Val(Text18.Text)))
                        MSHFlexGrid1.set_TextMatrix(I, 10, Text21.Text)
                    End If
                Else
                    MSHFlexGrid1.set_TextMatrix(I, 10, Text21.Text)
                    MSHFlexGrid1.set_TextMatrix(I, 26, CStr(Val(Text18.Text)))
                    If Val(MSHFlexGrid1.get_TextMatrix(I, 30)) = 0 Then SK_OrderSplSel(Me, 32, MSHFlexGrid1)
                    If I < MSHFlexGrid1.Rows - 1 Then
                        MSHFlexGrid1.Row = I + 1
                    End If
                    Picture2.Visible = False
                    MSHFlexGrid1.Focus()
                End If
            ElseIf MSHFlexGrid1.Col = 12 Then
                Dim IsBlnk As Boolean = ((Text21.Text.Trim = ""))
                Dim IsValid As Boolean = SK_Strvalidate(Text21, Text18, "Pcode", "pname", "Party", G_Con, "")
                If IsBlnk Or Not IsValid Then
                    SqlStr = "Select pname As B From Party Where accounttype=2 Order By pname"
                    Sk_Selectionwindow(Text21, SqlStr, "SUPPLIER LIST", G_Con, Text21, 0)
                    Dim IsBlnk1 As Boolean = ((Text21.Text.Trim <> ""))
                    Dim IsValid1 As Boolean = SK_Strvalidate(Text21, Text18, "Pcode", "pname", "Party", G_Con, "")
                    If IsBlnk1 And IsValid1 Then
                        MSHFlexGrid1.set_TextMatrix(I, 27, CStr(Val(Text18.Text)))
                        MSHFlexGrid1.set_TextMatrix(I, 12, Text21.Text)
                    End If
                Else
                    MSHFlexGrid1.set_TextMatrix(I, 12, Text21.Text)
                    MSHFlexGrid1.set_TextMatrix(I, 27, CStr(Val(Text18.Text)))
                    If Val(MSHFlexGrid1.get_TextMatrix(I, 31)) = 0 Then SK_OrderSplSel(Me, 32, MSHFlexGrid1)
                    If I < MSHFlexGrid1.Rows - 1 Then
                        MSHFlexGrid1.Row = I + 1
                    End If
                    Picture2.Visible = False
                    MSHFlexGrid1.Focus()
                End If
            ElseIf MSHFlexGrid1.Col = 14 Then
                Dim IsBlnk As Boolean = ((Text21.Text.Trim = ""))
                Dim IsValid As Boolean = SK_Strvalidate(Text21, Text18, "Pcode", "pname", "Party", G_Con, "")
                If IsBlnk Or Not IsValid Then
                    SqlStr = "Select pname As B From Party Where accounttype=2 Order By pname "
                    Sk_Selectionwindow(Text21, SqlStr, "SUPPLIER LIST", G_Con, Text21, 0)
                    Dim IsBlnk1 As Boolean = ((Text21.Text.Trim <> ""))
                    Dim IsValid1 As Boolean = SK_Strvalidate(Text21, Text18, "Pcode", "pname", "Party", G_Con, "")
                    If IsBlnk1 And IsValid1 Then
                        MSHFlexGrid1.set_TextMatrix(I, 28, CStr(Val(Text18.Text)))
                        MSHFlexGrid1.set_TextMatrix(I, 14, Text21.Text)
                    End If
                Else
                    MSHFlexGrid1.set_TextMatrix(I, 14, Text21.Text)
                    MSHFlexGrid1.set_TextMatrix(I, 28, CStr(Val(Text18.Text)))
                    If Val(MSHFlexGrid1.get_TextMatrix(I, 32)) = 0 Then SK_OrderSplSel(Me, 32, MSHFlexGrid1)
                    If I < MSHFlexGrid1.Rows - 1 Then
                        MSHFlexGrid1.Row = I + 1
                    End If
                    Picture2.Visible = False
                    MSHFlexGrid1.Focus()
                End If
            ElseIf MSHFlexGrid1.Col = 19 Then
                Dim IsBlnk As Boolean = ((Text21.Text.Trim = ""))
                Dim IsValid As Boolean = SK_Strvalidate(Text21, Text18, "taxname", "taxname", "taxplan", G_Con, "")
                If IsBlnk Or Not IsValid Then
                    SqlStr = "select taxplan.taxname from taxplan where orderby = 1 and applicablefor=2"
                    Sk_Selectionwindow(Text21, SqlStr, "TAX LIST", G_Con, Text21, 0)
                    Dim IsBlnk1 As Boolean = ((Text21.Text.Trim <> ""))
                    Dim IsValid1 As Boolean = SK_Strvalidate(Text21, Text18, "taxname", "taxname", "taxplan", G_Con, "")
                    If IsBlnk1 And IsValid1 Then
                        MSHFlexGrid1.set_TextMatrix(I, 19, Text21.Text)
                    End If
                Else
                    MSHFlexGrid1.set_TextMatrix(I, 19, Text21.Text)
                    ' This branch checks column 32, the same check column used for column 14.
                    If Val(MSHFlexGrid1.get_TextMatrix(I, 32)) = 0 Then SK_OrderSplSel(Me, 32, MSHFlexGrid1)
                    If I < MSHFlexGrid1.Rows - 1 Then
                        MSHFlexGrid1.Row = I + 1
                    End If
                    Picture2.Visible = False
                    MSHFlexGrid1.Focus()
                End If
                ' Unlike the party columns, column 19 always triggers PurOrderCal, on both the
                ' picker and the direct path, so tax changes reach the row totals.
                PurOrderCal(Me, Val(I), Me)
            Else
                I = MSHFlexGrid1.Row
                Col = MSHFlexGrid1.Col
                MSHFlexGrid1.set_TextMatrix(I, Col, Text21.Text)
                MSHFlexGrid1.set_TextMatrix(I, 18, CStr(Val(MSHFlexGrid1.get_TextMatrix(I, 4)) * Val(MSHFlexGrid1.get_TextMatrix(I, 16))))
                MSHFlexGrid1.set_TextMatrix(I, 18, Format(Val(MSHFlexGrid1.get_TextMatrix(I, 18)), "########0.00"))
                PurOrderCal(Me, Val(I), Me)
                Picture2.Visible = False
                MSHFlexGrid1.Focus()
                ' The gross mode passed to dm_CalculateGross_Amount comes from Command2's caption.
                ' Any caption other than "&Modify" or "&Accept" leaves txtGrossAmt unchanged.
                If Command2.Text = "&Modify" Then
                    Gross = dm_CalculateGross_Amount("Modify", 18, Me)
                    txtGrossAmt.Text = Format(Val(Gross), "#######0.00")
                End If
                If Command2.Text = "&Accept" Then
                    Gross = dm_CalculateGross_Amount("Accept", 18, Me)
                    txtGrossAmt.Text = Format(Val(Gross), "#######0.00")
                End If
            End If
			' Check9 is cleared after every Enter commit, whichever column was edited.
			Check9.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
		
		Col = 0
		rData = 0
		I = 0
		Gross = 0
	End Sub

	Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
		On Error Resume Next
		' Selecting all lets the first keystroke replace the old value. The lime background marks
		' the focused box, and the Leave handler restores white.
		Text3.SelectAll()
		Text3.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
		On Error Resume Next
		
		' Keyb runs before the Escape test, so it sees every key first.
		Call Keyb(eventArgs)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			' Escape clears the grid down to a single row and column while it holds lines. Once
			' only the fixed row is left, Escape moves on to Text7 instead.
			If MSHFlexGrid1.Rows > 1 Then
				MSHFlexGrid1.Rows = 1
				MSHFlexGrid1.Cols = 1
				MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
				MSHFlexGrid1.Focus()
			Else
				Text7.Focus()
			End If
		End If
	End Sub
	
	Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
		On Error Resume Next
		' KeyF sees the raw key before KeyValidate filters it.
		KeyF(eventArgs)
		eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
	
	Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
		On Error Resume Next
		
		Text3.BackColor = System.Drawing.Color.White
	End Sub
	
	Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
		On Error Resume Next
		
		Text4.SelectAll()
		Text4.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
		On Error Resume Next
		
		Call Keyb(eventArgs)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			If MSHFlexGrid1.Rows > 1 Then
				MSHFlexGrid1.Rows = 1
				MSHFlexGrid1.Cols = 1
				MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
				MSHFlexGrid1.Focus()
			Else
				Text7.Focus()
			End If
		End If
		
		' In each of these tests the comparison binds tighter than And, so each one means the
		' given F-key pressed together with Shift. Each combination calls a different routine on
		' this form.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F5 And eventArgs.Shift Then OrderGeneration_SKFrmOrder(Me)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F6 And eventArgs.Shift Then ProductChallanClosing_SKFrmOrder(Me)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F8 And eventArgs.Shift Then OrderGenerationMin_SKFrmOrder(Me)
	End Sub
	
	Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
		eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	
	Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
		On Error Resume Next
		
		Text4.BackColor = System.Drawing.Color.White
		' Leaving Text4 always sends focus to Check6, whichever way focus was leaving.
		Check6.Focus()
	End Sub
	
	Private Sub Text7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Enter
		On Error Resume Next
		
		Text7.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text7.KeyDown
		On Error Resume Next
		
		' Keyb is applied only while Text7 is empty; once the box has text, keys reach it without
		' Keyb.
		If Text7.Text.Trim = "" Then
			Call Keyb(eventArgs)
		End If
		' With lines in the grid, Escape goes to txtHeader. With only the fixed row, it goes to
		' Command3.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			If MSHFlexGrid1.Rows > 1 Then
				txtHeader.Focus()
			End If
			If MSHFlexGrid1.Rows = 1 Then
				Command3.Focus()
			End If
		End If
		' And binds tighter than Or, so this matches F2 with any modifier, Insert, or Ctrl+D.
		' Shift+F2 also satisfies the first test, so both GetNMaster and the narration lookup
		' below run for it.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Or eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control Then
			GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text7)
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then
			' This looks up stored text from the companyorder narration column and places it into
			' Text7, passing the current selection length.
			SK_GetNarration_PMS("companyorder", "narration", Text7, Text7.SelectedText.Length, 0)
		End If
	End Sub
	
	Private Sub Text7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress
		On Error Resume Next
		
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper
		End If
		If Asc(eventArgs.KeyChar) = 13 Then
            ' KCount is a form-level counter of Enter presses in Text7. On the third press it
            ' resets to zero and focus jumps to txtHeader.
            KCount += 1
			If KCount = 3 Then
				KCount = 0
				Dim J As Integer
				' Each pass overwrites the same KeyChar. The net effect is that this third Enter
				' arrives as a single backspace (Chr(8)) instead of a new line.
				For J = 10 To 1 Step -1
					eventArgs.KeyChar = Chr(8)
				Next 
				txtHeader.Focus()
			End If
		End If
	End Sub
	
	Private Sub Text7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Leave
		On Error Resume Next
		
		Text7.BackColor = System.Drawing.Color.White
	End Sub
	
	Private Sub txtLRNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLrNo.Enter
		On Error Resume Next
		
		txtLrNo.SelectAll()
		txtLrNo.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub txtLRNo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtLrNo.KeyDown
		On Error Resume Next
		
		' This uses the same key test as Text7, but narrations come from the CompanyOrder LRNO
		' column. Keyb runs after these lookups here, whereas Text3 and Text4 call it first.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Or eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control Then
			GetNMaster(eventArgs.KeyCode, eventArgs, Me, txtLrNo)
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then
            SK_GetNarration_PMS("CompanyOrder", "LRNO", txtLrNo, txtLrNo.SelectedText.Length, 0)
		End If
		Call Keyb(eventArgs)
	End Sub
	
	Private Sub txtLRNo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtLrNo.KeyPress
		On Error Resume Next
		
		' Upper-casing happens before KeyF, so KeyF sees the capital letter.
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper
		End If
		Call KeyF(eventArgs)
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	
	Private Sub txtLrNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLrNo.Leave
		On Error Resume Next
		
		txtLrNo.BackColor = System.Drawing.Color.White
	End Sub
	
	Private Sub txtOtherAdj_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOtherAdj.Enter
		On Error Resume Next
		
		' The text is selected on entry, but unlike the other boxes there is no highlight colour.
		txtOtherAdj.SelectAll()
	End Sub
	
	Private Sub txtOtherAdj_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOtherAdj.Leave
		Dim Gross As Double
		On Error Resume Next
		
		' Net amount is gross plus product tax minus product discount. For example, 1000 + 50 - 20
		' = 1030.
		Gross = Val(txtGrossAmt.Text) + Val(txtProdTAx.Text) - Val(txtPrdDis.Text)
		' Only a positive adjustment is added: 15 turns 1030 into 1045, while -10 or 0 leaves
		' 1030. The result is written unformatted with CStr.
		If Val(txtOtherAdj.Text) > 0 Then
			Gross = Gross + Val(txtOtherAdj.Text)
		End If
		txtGross.Text = CStr(Gross)
		Gross = 0
	End Sub
End Class
