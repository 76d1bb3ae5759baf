' Keyboard, focus and lookup handling for the order form's option buttons, serial-number box
' (Text1), company box (Text10) and order-level box. Enter or Escape on an option button moves
' focus into the grid's first data cell, painted green, when the grid has rows past row 0, and
' otherwise to the next field. Text1 reserves and checks serial numbers through shared helpers
' keyed by this window's handle or the computer name; F2 opens a list of existing orders. Text10
' checks a company name against the Party table, opens a selection window when the name is blank
' or unknown, and otherwise adds it to List1, which resets the order-level selection. Every
' handler uses On Error Resume Next, so a failing call is skipped and the handler carries on.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop.Access.Dao
Partial Friend Class SK_FrmOrder
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Enter (character 13) leads to the grid when MSHFlexGrid1 has more than the single row 0: row
	''' 1, column 1 is selected and coloured with OLE colour &amp;HFF00, which is green in OLE's BGR
	''' order. With no data rows, focus moves to Check4. Option5 to Option8 repeat this exact
	''' routing.
	''' </summary>
	Private Sub Option4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Option4.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) = 13 Then
			If MSHFlexGrid1.Rows > 1 Then
				MSHFlexGrid1.Row = 1
				MSHFlexGrid1.Col = 1
				MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
				MSHFlexGrid1.Focus()
			Else
				Check4.Focus()
			End If
		End If
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		eventArgs.KeyChar = Chr(KeyAscii)
	End Sub
	''' <summary>
	''' Escape uses the same grid test as the Enter handlers but falls back to Text7 rather than
	''' Check4. So from an option button, Escape moves backward while Enter moves forward. Option6
	''' to Option8 share this handler body.
	''' </summary>
	Private Sub Option5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Option5.KeyDown
		On Error Resume Next
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		If KeyCode = System.Windows.Forms.Keys.Escape Then
			If MSHFlexGrid1.Rows > 1 Then
				MSHFlexGrid1.Row = 1
				MSHFlexGrid1.Col = 1
				MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
				MSHFlexGrid1.Focus()
			Else
				Text7.Focus()
			End If
		End If
	End Sub

	Private Sub Option5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Option5.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) = 13 Then
			If MSHFlexGrid1.Rows > 1 Then
				MSHFlexGrid1.Row = 1
				MSHFlexGrid1.Col = 1
				MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
				MSHFlexGrid1.Focus()
			Else
				Check4.Focus()
			End If
		End If
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		eventArgs.KeyChar = Chr(KeyAscii)
	End Sub
	Private Sub Option6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Option6.KeyDown
		On Error Resume Next
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		If KeyCode = System.Windows.Forms.Keys.Escape Then
			If MSHFlexGrid1.Rows > 1 Then
				MSHFlexGrid1.Row = 1
				MSHFlexGrid1.Col = 1
				MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
				MSHFlexGrid1.Focus()
			Else
				Text7.Focus()
			End If
		End If
	End Sub

	Private Sub Option6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Option6.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) = 13 Then
			If MSHFlexGrid1.Rows > 1 Then
				MSHFlexGrid1.Row = 1
				MSHFlexGrid1.Col = 1
				MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
				MSHFlexGrid1.Focus()
			Else
				Check4.Focus()
			End If
		End If
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		eventArgs.KeyChar = Chr(KeyAscii)
	End Sub
	Private Sub Option7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Option7.KeyDown
		On Error Resume Next
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		If KeyCode = System.Windows.Forms.Keys.Escape Then
			If MSHFlexGrid1.Rows > 1 Then
				MSHFlexGrid1.Row = 1
				MSHFlexGrid1.Col = 1
				MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
				MSHFlexGrid1.Focus()
			Else
				Text7.Focus()
			End If
		End If
	End Sub

	Private Sub Option7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Option7.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) = 13 Then
			If MSHFlexGrid1.Rows > 1 Then
				MSHFlexGrid1.Row = 1
				MSHFlexGrid1.Col = 1
				MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
				MSHFlexGrid1.Focus()
			Else
				Check4.Focus()
			End If
		End If
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		eventArgs.KeyChar = Chr(KeyAscii)
	End Sub
	Private Sub Option8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Option8.KeyDown
		On Error Resume Next
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		If KeyCode = System.Windows.Forms.Keys.Escape Then
			If MSHFlexGrid1.Rows > 1 Then
				MSHFlexGrid1.Row = 1
				MSHFlexGrid1.Col = 1
				MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
				MSHFlexGrid1.Focus()
			Else
				Text7.Focus()
			End If
		End If
	End Sub

	Private Sub Option8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Option8.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) = 13 Then
			If MSHFlexGrid1.Rows > 1 Then
				MSHFlexGrid1.Row = 1
				MSHFlexGrid1.Col = 1
				MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
				MSHFlexGrid1.Focus()
			Else
				Check4.Focus()
			End If
		End If
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		eventArgs.KeyChar = Chr(KeyAscii)
	End Sub
	Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
		On Error Resume Next
		If Command2.Text <> "&Modify" Then
		End If
		
		' Val returns 0 for empty or non-numeric text, so the reject call runs only when Text5
		' holds a positive number. It runs before the check and save below, so old entries for
		' this window handle are handled before a new number is reserved.
		If Val(Text5.Text) > 0 Then pmsessgballPOrder.JK_RejectAll(Text5.Text, "companyorder", CStr(Me.Handle.ToInt32), 1, Text1)
		
        ' The check comes before the save. Both pass this window's handle as text, so a
        ' reservation belongs to this form instance and not to other open copies of the form.
        Call SK_CheckMultiIntSno(Text1, Text5, "Sno", "Pcode", "companyorder", G_Con, Me.Handle.ToInt32.ToString)
        Call SK_SavemultiIntSno(Text1, "Sno", "companyorder", G_Con, Me.Handle.ToInt32.ToString)

		Call asResizeForm(Me)

		' This runs after the resize on every text change, including changes that the serial
		' helpers above make to Text1.
		Sk_GetOrderSNo(Me)
	End Sub
	
	Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
		On Error Resume Next
		Text1.SelectAll()
		Text1.BackColor = System.Drawing.Color.Lime
	End Sub
	
	''' <summary>
	''' Escape confirms the serial number. The number is checked against companyorder under this
	''' computer's name; if it is already taken, a message names that computer and focus stays in
	''' Text1.
	''' </summary>
	Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
		On Error Resume Next
		Dim cmp_Name As String = String.Empty
		cmp_Name = My.Computer.Name
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Dim i As Boolean

        If KeyCode = System.Windows.Forms.Keys.Escape Then
            i = Sk_MultiIntNoCreatable(Text1, "Sno", "Pcode", "companyorder", G_Con, cmp_Name, "", "")
            If i = False Then
                MsgBox("Please Try Other No !!!" & vbCr & "No Reserved By " & cmp_Name & " ???", MsgBoxStyle.Information)
                Text1.Focus()
            Else
                ' Only a successful save goes on to auto-numbering and focus moves. If the save
                ' fails, the handler does nothing more and focus stays where it is.
                If (SK_SavemultiIntSno(Text1, "Sno", "companyorder", G_Con, "")) Then
                    '----------For Auto Generate of Sno----------
                    If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
                        ' Check2 is cleared right after the number is generated, so auto-numbering
                        ' happens once per tick of the box and not on every Escape.
                        Call Sk_GetOrderSNo(Me)
                        Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If

                    ' A grid with fewer than one row is given a single row and receives focus; any
                    ' grid that already has rows sends focus to the company box Text10 instead.
                    If MSHFlexGrid1.Rows < 1 Then
                        MSHFlexGrid1.Rows = 1
                        MSHFlexGrid1.Col = 1
                        MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                        MSHFlexGrid1.Focus()
                    Else
                        Text10.Focus()
                    End If
                End If
            End If
        End If
		cmp_Name = vbNullString
	End Sub
	
	Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
		On Error Resume Next
        ' KeyChar is compared with Keys.Escape, whose value 27 is also the Escape character code,
        ' so this catches Escape on key press.
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Escape Then Command6.Focus()

		' The order matters: KeyF and KeyValidate may replace the character first, and
		' SK_SerialNoValidate then sees the filtered code, not the raw key.
		Call DateFormatDll.Module1.KeyF(eventArgs)
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		eventArgs.KeyChar = ChrW(KeyValidate(KeyAscii))
		
		KeyAscii = Asc(eventArgs.KeyChar)
		Call SK_SerialNoValidate(KeyAscii, Check2)

	End Sub
	
	Private Sub Text1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
		On Error Resume Next
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Dim str_Sql As String = String.Empty
		Dim str_Head As String = String.Empty
		Dim str_Width As String = String.Empty
		Dim str_Align As String = String.Empty
		
		' Every key release in Text1 is passed here with its KeyCode, together with the date, the
		' Text5 value and this window's handle. Text1_Leave repeats the call with KeyCode 0.
		pmsessgballPOrder.SK_PrevMultiStrSnoDAOAll(Me, KeyCode, Text1, "", "sno", "", "companyorder", Db, MaskEdBox1.Text, "date", 0, 0, 0, Text5.Text, 0, "", CStr(Me.Handle.ToInt32), False)

		If KeyCode = System.Windows.Forms.Keys.F2 Then
			' The headings, widths and alignments are comma lists with one entry for each of the
			' four columns the query selects (sno, formatted date, party name, narration).
			' Changing the query's columns means changing all three lists to match.
			str_Head = "S.NO.,S.DATE,SUPPLIER NAME,REMARKS"
			str_Width = "800,1300,3000,3500"
			str_Align = "7,1,1,1"

			' The comboascdsc parameter chooses the list order. Sorting on val(sno) keeps the
			' order numeric, so serial 10 comes after 9 and not between 1 and 2.
			If GetParameterDataTable("comboascdsc", False, 0) = True Then
				str_Sql = "SELECT Companyorder.Sno, Format(Companyorder.date,'dd/MM/yyyy'), party.pname, CompanyOrder.Narration FROM Companyorder LEFT JOIN party ON CompanyOrder.Pcode = party.pcode Order By val(companyorder.sno) asc,companyorder.date asc"
			Else
				str_Sql = "SELECT Companyorder.Sno, Format(Companyorder.date,'dd/MM/yyyy'), party.pname, CompanyOrder.Narration FROM Companyorder LEFT JOIN party ON CompanyOrder.Pcode = party.pcode Order By val(companyorder.sno) DESC,companyorder.date DESC"
			End If
			Sk_MultiColSelectionWindow(Text1, str_Sql, G_Con, Text6, str_Head, str_Width, str_Align, 2, 0, Nothing, "LIST OF SUPPLIER'S ORDER", 2, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, _
				"MS Sans Serif;10;0;0;0;1", "")
		Else
			str_Sql = vbNullString
			str_Head = vbNullString
			str_Width = vbNullString
			str_Align = vbNullString
		End If
	End Sub
	
	Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
		On Error Resume Next
		Dim str_Sql As String = String.Empty

        Text1.BackColor = System.Drawing.Color.White

		' The duplicate check runs only while Command2 shows "&Accept". Val turns non-numeric text
		' into 0, so such text looks up Sno = 0. A static cursor is used so that RecordCount gives
		' a real count.
		If Command2.Text = "&Accept" Then
			Dim Rs_Pass As New ADODB.Recordset
			str_Sql = "Select * From companyorder Where Sno = " & Val(Text1.Text) & ""
			Rs_Pass.Open(str_Sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
			If Rs_Pass.RecordCount > 0 Then
				MsgBox("Rec. No. Already Exist ")
				Text1.Focus()
			End If
		End If

        ' KeyCode 0 is passed, so the helper runs for this field without acting on any key.
        Call pmsessgballPOrder.SK_PrevMultiStrSnoDAOAll(Me, 0, Text1, "", "sno", "", "companyorder", Db, MaskEdBox1.Text, "date", 0, 0, 0, Text5.Text, 0, "", CStr(Me.Handle.ToInt32), False)

		str_Sql = vbNullString
	End Sub


    Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
        On Error Resume Next
        Dim Cmp_Name As String = String.Empty
        Cmp_Name = My.Computer.Name

        Dim i As Boolean
        ' Here the check goes through the DAO database Db with the window handle, while the save
        ' below uses G_Con with an empty key. A blank Text1 never shows the warning.
        i = Sk_MultiStrNoCreatableDAO(Text1, "Sno", "", "companyorder", Db, Cmp_Name, "", CStr(Me.Handle.ToInt32))
        If i = False And Text1.Text.Trim <> "" Then
            MsgBox("Please Try Other No !!!" & vbCr & "No Reserved By " & Cmp_Name & " ???", MsgBoxStyle.Information)
        Else
            If SK_SavemultiIntSno(Text1, "Sno", "companyorder", G_Con, "") = False Then

            Else
                '----------For Auto Generate of Sno----------
                If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
                    Call Sk_GetOrderSNo(Me)
                    Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
                End If
            End If
        End If
        ' Cancel is left as it came in, so this validation never keeps focus in Text1, even after
        ' the "Please Try Other No" message.
        eventArgs.Cancel = eventArgs.Cancel
        Cmp_Name = vbNullString
    End Sub
	''' <summary>
	''' Command9 is in the tab order only while no company is typed, so Tab skips the button once
	''' Text10 has a value.
	''' </summary>
	Private Sub Text10_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.TextChanged
		On Error Resume Next
		If Text10.Text.Trim = "" Then
			Command9.TabStop = True
		Else
			Command9.TabStop = False
		End If
	End Sub
	''' <summary>
	''' Which company list appears depends on Text2. When Text2 is empty, the list holds every party
	''' that is the company of some product. Otherwise it holds only companies linked in
	''' prodsupplier to the code in Text6. For example, Text6 = "15" builds the subquery "select
	''' company from prodsupplier where pcode=15".
	''' </summary>
	Private Sub Text10_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.DoubleClick
		On Error Resume Next
        Dim cmp_sql As String = String.Empty
		Dim Ln_Int As Integer
		Dim RS_COMP As ADODB.Recordset
		Dim RS_MAIN As ADODB.Recordset
		Dim SupercatCode As Integer
        Dim SuperMnfcsql As String = String.Empty

        If Text2.Text = "" Then

            ' VB's Or does not short-circuit, so SK_Strvalidate runs even when Text10 is blank.
            ' The selection window opens when the name is blank or unknown, and the name is then
            ' checked again against Party.
            If Text10.Text.Trim = "" Or SK_Strvalidate(Text10, Text11, "Pcode", "pname", "Party", G_Con, "") = False Then
                cmp_sql = "Select Distinct Party.Pname As B From Party INNER JOIN Product On Product.Company = Party.Pcode Order By Party.pname"

                Sk_Selectionwindow(Text10, cmp_sql, "COMPANY LIST", G_Con, Text10, 0)
                SK_Strvalidate(Text10, Text11, "Pcode", "pname", "Party", G_Con, "")

            Else
                ' A known name is added to List1. The order-level selection is cleared and
                ' refreshed only if List1's item count changed, so a company that was not added
                ' leaves the current selection as it is.
                Ln_Int = List1.Items.Count
                Sk_FillOrderCompList(List1, Text10, Text11, "Please Enter Company Name ???")
                If List1.Items.Count <> Ln_Int Then
                    Call Sk_ClearOrderLevelSelection(Me)
                    Call Sk_ShowOrderLevelSelection(Me, False)
                End If

            End If
        Else
            If Text10.Text.Trim = "" Or SK_Strvalidate(Text10, Text11, "Pcode", "pname", "Party", G_Con, "") = False Then
                RS_COMP = New ADODB.Recordset
                RS_MAIN = New ADODB.Recordset
                ' Val makes a blank or non-numeric Text6 into 0, so the subquery then asks for
                ' pcode=0.
                SupercatCode = Val(Text6.Text)
                SuperMnfcsql = "select company from prodsupplier where pcode=" & SupercatCode & ""
                cmp_sql = "Select Distinct Party.Pname As B From Party INNER JOIN Product On Product.Company = Party.Pcode where product.company in ( " & SuperMnfcsql & " ) Order By Party.pname"
                Sk_Selectionwindow(Text10, cmp_sql, "COMPANY LIST", G_Con, Text10, 0)
                SK_Strvalidate(Text10, Text11, "Pcode", "pname", "Party", G_Con, "")

            Else
                Ln_Int = List1.Items.Count
                Sk_FillOrderCompList(List1, Text10, Text11, "Please Enter Company Name ???")
                If List1.Items.Count <> Ln_Int Then
                    Call Sk_ClearOrderLevelSelection(Me)
                    Call Sk_ShowOrderLevelSelection(Me, False)
                End If

            End If
        End If



		cmp_sql = vbNullString
        SuperMnfcsql = vbNullString
		SupercatCode = 0
		RS_COMP = Nothing
		RS_MAIN = Nothing
	End Sub
	
	Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
		On Error Resume Next
        Dim s_Text As String
		Text10.SelectAll()
		If s_Text <> "" Then
			Text10.Text = s_Text
		End If
		s_Text = ""
		' Entering the company box puts Text1 and MaskEdBox1 back in the tab order.
		If Text1.TabStop = False Then Text1.TabStop = True
		If MaskEdBox1.TabStop = False Then MaskEdBox1.TabStop = True
		Text10.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
		On Error Resume Next
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Dim Addition As Object
		
		' KeyEventArgs.Shift is a Boolean. Under Option Strict Off, True becomes -1, and -1 And 2
		' gives 2, so Addition is true whenever Shift is held. Shift+A therefore jumps to the
		' first List1 item, but only when the list has items.
		Addition = ((eventArgs.Shift And 2) > 0)
		If KeyCode = System.Windows.Forms.Keys.A Then
			If Addition Then
				If List1.Items.Count > 0 Then
					List1.SelectedIndex = 0
					List1.Focus()
				End If
			End If
		End If
		
		Call DateFormatDll.Module1.Keyb(eventArgs)

		' Escape moves on to Check3 only when Text10 is blank or holds a valid party name. An
		' unknown name keeps focus here.
		If KeyCode = System.Windows.Forms.Keys.Escape Then
			If Text10.Text.Trim = "" Or SK_Strvalidate(Text10, Text11, "Pcode", "pname", "Party", G_Con, "") Then
				Check3.Focus()
			End If
		End If
		Addition = Nothing
    End Sub
	Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
		On Error Resume Next
        Dim cmp_sql As String = String.Empty
		Dim RS_COMP As ADODB.Recordset
		Dim RS_MAIN As ADODB.Recordset
		Dim SupercatCode As Integer
        Dim SuperMnfcsql As String = String.Empty
        Dim Ln_Int As Integer
		' Lower-case letters become upper case as they are typed, so what the user types matches
		' the upper-case names shown in the company list.
		If Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z") Then
			eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
		End If
        ' Enter follows the same branching on Text2 and Text10 as the double-click handler. If
        ' that logic changes, change both handlers together.
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            If Text2.Text = "" Then
                If Text10.Text.Trim = "" Or SK_Strvalidate(Text10, Text11, "Pcode", "pname", "Party", G_Con, "") = False Then

                    cmp_sql = "Select Distinct Party.Pname As B From Party INNER JOIN Product On Product.Company = Party.Pcode Order By Party.pname"
                    Sk_Selectionwindow(Text10, cmp_sql, "COMPANY LIST", G_Con, Text10, 0)
                    SK_Strvalidate(Text10, Text11, "Pcode", "pname", "Party", G_Con, "")

                Else
                    Ln_Int = List1.Items.Count
                    Sk_FillOrderCompList(List1, Text10, Text11, "Please Enter Company Name ???")
                    If List1.Items.Count <> Ln_Int Then
                        Call Sk_ClearOrderLevelSelection(Me)
                        Call Sk_ShowOrderLevelSelection(Me, False)
                    End If

                End If
            Else
                If Text10.Text.Trim = "" Or SK_Strvalidate(Text10, Text11, "Pcode", "pname", "Party", G_Con, "") = False Then
                    RS_COMP = New ADODB.Recordset
                    RS_MAIN = New ADODB.Recordset
                    SupercatCode = Val(Text6.Text)
                    SuperMnfcsql = "select company from prodsupplier where pcode=" & SupercatCode & ""
                    cmp_sql = "Select Distinct Party.Pname As B From Party INNER JOIN Product On Product.Company = Party.Pcode where product.company in ( " & SuperMnfcsql & " ) Order By Party.pname"
                    Sk_Selectionwindow(Text10, cmp_sql, "COMPANY LIST", G_Con, Text10, 0)
                    SK_Strvalidate(Text10, Text11, "Pcode", "pname", "Party", G_Con, "")

                Else
                    Ln_Int = List1.Items.Count
                    Sk_FillOrderCompList(List1, Text10, Text11, "Please Enter Company Name ???")
                    If List1.Items.Count <> Ln_Int Then
                        Call Sk_ClearOrderLevelSelection(Me)
                        Call Sk_ShowOrderLevelSelection(Me, False)
                    End If

                End If
            End If

        End If

        ' This test runs after the Enter branch and uses the character value 27 for Escape, moving
        ' focus to Command6 as Text1 does.
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Escape Then Command6.Focus()

		cmp_sql = vbNullString
		SupercatCode = 0
		SuperMnfcsql = vbNullString
		RS_COMP = Nothing
		RS_MAIN = Nothing
    End Sub
	
	Private Sub Text10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Leave
		On Error Resume Next
		' On leaving, the box goes to a fixed OLE colour instead of the White that Text1 gets
		' back.
		Text10.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
	End Sub
	''' <summary>
	''' An unknown company name sets Cancel, which keeps focus in Text10 until the name passes the
	''' Party check.
	''' </summary>
	Private Sub Text10_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text10.Validating
		On Error Resume Next

		If SK_Strvalidate(Text10, Text11, "Pcode", "pname", "Party", G_Con, "") = False Then
			eventArgs.Cancel = True
			Exit Sub
		End If

		eventArgs.Cancel = eventArgs.Cancel
	End Sub
	''' <summary>
	''' Clearing the order-level text also clears TextOrderLevelNo, so a number is never left
	''' without its level.
	''' </summary>
	Private Sub TextOrderLevel_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextOrderLevel.TextChanged
		On Error Resume Next
		If TextOrderLevel.Text.Trim = "" Then
			TextOrderLevelNo.Text = ""
		End If
	End Sub
	Private Sub TextOrderLevel_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextOrderLevel.DoubleClick
		On Error Resume Next
		' Passing True shows the order-level selection. After a company is added, the Text10
		' handlers clear the selection and then pass False.
		Call Sk_ShowOrderLevelSelection(Me, True)
	End Sub
	
	Private Sub TextOrderLevel_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextOrderLevel.Enter
		On Error Resume Next
		TextOrderLevel.SelectAll()
		TextOrderLevel.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub TextOrderLevel_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextOrderLevel.KeyDown
		On Error Resume Next
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		' Keyb runs before the Escape test; Escape then moves focus to Command5.
		Call DateFormatDll.Module1.Keyb(eventArgs)
		If KeyCode = System.Windows.Forms.Keys.Escape Then Command5.Focus()
	End Sub
	
	Private Sub TextOrderLevel_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextOrderLevel.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z") Then
			eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
		End If
        ' Enter opens the same order-level selection as a double-click, with True.
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            Call Sk_ShowOrderLevelSelection(Me, True)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	
End Class
