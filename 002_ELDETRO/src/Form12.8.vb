' Event handlers for the credit entry form's item line. They look up the product, pick its tax
' rate, fill default values, check each typed field and route the keyboard. Pressing Enter in
' Text13 runs ShowBatchWindow, which opens the batch browser for the item coded in Text44 and then
' reads the product, party and company tables. Leaving Text13 repeats that lookup to fill the MRP
' and rate. Leaving Text14 or Text20 recalculates the line through CreditCalAdd. The handlers
' share the form-level recordsets Mtableparty and Mtablecompany, the state codes Ps_code and
' cs_code, and the KCount counter for Enter presses.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Access
Imports DateFormatDll
Partial Friend Class Form12
	Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs the batch browser for the item in Text44, then applies the credit discount and the
    ''' product's tax, pack and type to the line. ShowAll is passed unchanged to rkBatchBrowsingCDT.
    ''' </summary>
    Sub ShowBatchWindow(Optional ByVal ShowAll As Integer = 0)
        ' Any statement that raises an error is skipped and execution goes on, so a failed
        ' recordset open leaves the later field reads failing silently rather than stopping the
        ' method.
        On Error Resume Next
        Dim RsRecordProd As Dao.Recordset
        Dim ItemData As Integer
        Dim StrSQL1, StrSQL2, StrSQL3, StrSQL4 As String
        Dim lproductcode As Double

        Dim ProductCount As Integer = 0

        StrSQL1 = String.Empty
        StrSQL2 = String.Empty
        StrSQL3 = String.Empty
        StrSQL4 = String.Empty

        ' With no item chosen, nothing is looked up and focus goes to Text41.
        If Text44.Text = "" Then
            Text41.Focus()

        Else
            ' The item number is taken from Text44's AccessibleDescription. Val turns a blank or
            ' non-numeric value into 0, so Text45 then reads "0".
            Text45.Text = Val(Text44.AccessibleDescription).ToString

            ' Text44 and the rate and MRP boxes are handed to the browser, which may change them
            ' before the lookups below.
            rkBatchBrowsingCDT(Me, "CREDIT", CInt(Val(Text45.Text)), Text44, "", Text13, Text21, Text21, Text10, Nothing, Nothing, Text13, "", ShowAll)
            ' A positive discount is written to Text14 only when that box is blank, so a discount
            ' the user typed is kept. For example, 5 becomes "5.00".
            lproductcode = DiscountMasterCredit(Me)
            If VB.Val(lproductcode) > 0 Then
                If Text14.Text.Trim = "" Then
                    Text14.Text = VB.Format(VB.Val(lproductcode), "########0.00")
                End If
            End If
            Text14.Text = Text14.Text
            ' Text44 is read again after the browser has run, so clearing it there skips the table
            ' lookups.
            StrSQL4 = Text44.Text
            If StrSQL4 = "" Then

            Else
                ItemData = Val(Text45.Text)
                ' The product is matched on pno1 using the numeric item code. If several rows
                ' match, only the first row's fields are used.
                StrSQL1 = "select * from product where pno1=" & ItemData & " "
                RsRecordProd = pms.Db.OpenRecordset(StrSQL1, Dao.RecordsetTypeEnum.dbOpenDynaset)
                ProductCount = RsRecordProd.RecordCount

                ' A blank party box gives Val 0, so the query looks for party code 0.
                StrSQL2 = "select * from party where pcode=" & Val(Text42.Text) & " "

                Mtableparty = pms.Db.OpenRecordset(StrSQL2, Dao.RecordsetTypeEnum.dbOpenDynaset)

                ' No filter is applied, so the first company row supplies the company state code.
                StrSQL3 = "select * from company"
                Mtablecompany = pms.Db.OpenRecordset(StrSQL3, Dao.RecordsetTypeEnum.dbOpenDynaset)

                ' A null state code on either side becomes 0. A party and a company that both lack
                ' a code therefore count as the same state and get saletax.
                If IsDBNull(Mtableparty.Fields("statecode").Value) Then
                    Ps_code = 0
                Else
                    Ps_code = Mtableparty.Fields("statecode").Value
                End If
                If Not IsDBNull(Mtablecompany.Fields("statecode").Value) Then
                    cs_code = Mtablecompany.Fields("statecode").Value
                Else
                    cs_code = 0
                End If
                ' A DAO dynaset reports a nonzero RecordCount as soon as it holds any row, so this
                ' test means at least one product matched.
                If ProductCount > 0 Then
                    ' Same state uses saletax. A different state uses saletaxRetail, falling back
                    ' to saletax when the retail value is empty.
                    If Ps_code = cs_code Then
                        Text50.Text = RsRecordProd.Fields("saletax").Value.ToString
                    Else
                        ' For example, party state 27 and company state 24 take this branch, and a
                        ' retail value of "12" ends up in Text50.
                        If RsRecordProd.Fields("saletaxRetail").Value <> "" Then
                            Text50.Text = RsRecordProd.Fields("saletaxRetail").Value.ToString
                        Else
                            Text50.Text = RsRecordProd.Fields("saletax").Value.ToString
                        End If
                    End If
                    ' The pack goes into txtCommon(6).Text and the product type into its Tag, and
                    ' each is blanked when the column is null.
                    If Not IsDBNull(RsRecordProd.Fields("prodpack").Value) Then
                        txtCommon(6).Text = RsRecordProd.Fields("prodpack").Value
                    Else
                        txtCommon(6).Text = ""
                    End If
                    If Not IsDBNull(RsRecordProd.Fields("producttype").Value) Then
                        txtCommon(6).Tag = RsRecordProd.Fields("producttype").Value
                    Else
                        txtCommon(6).Tag = ""
                    End If
                End If
                ' Only the product recordset is closed here. Mtableparty and Mtablecompany stay
                ' open in their form-level fields.
                If Not RsRecordProd Is Nothing Then RsRecordProd.Close()
            End If
            RsRecordProd = Nothing
            ItemData = 0
            StrSQL1 = Nothing
            StrSQL2 = Nothing
            StrSQL3 = Nothing
            StrSQL4 = Nothing
            lproductcode = 0
            ProductCount = 0
        End If
    End Sub

 	
	Private Sub Text13_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text13.KeyPress
		' Codes 97 to 122 are lowercase a to z, so typed letters reach the box in uppercase.
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
		End If
		
		' Double quote, single quote, comma and backtick are each replaced by the null character,
		' so they are never entered.
		If Asc(eventArgs.KeyChar) = 34 Or Asc(eventArgs.KeyChar) = 39 Or Asc(eventArgs.KeyChar) = 44 Or Asc(eventArgs.KeyChar) = 96 Then
			eventArgs.KeyChar = Chr(0)
		End If
		
		' The case change and character filter above still run when Text44 is blank. Only the
		' Enter lookup is skipped.
		If Text44.Text.Trim = "" Then Exit Sub
		If Asc(eventArgs.KeyChar) = 13 Then
            ShowBatchWindow(0)

        End If
    End Sub
	
    ''' <summary>
    ''' Runs the same product and state lookup as ShowBatchWindow, then fills the MRP and rate boxes
    ''' only where they are still empty.
    ''' </summary>
    Private Sub Text13_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.LostFocus
        On Error Resume Next
        Dim Sm As Integer
        Dim StrSql1, StrSql2, StrSql4 As String
        StrSql1 = String.Empty
        StrSql2 = String.Empty
        StrSql4 = String.Empty

        Text13.BackColor = System.Drawing.Color.White
        Dim RsRecordProd As Dao.Recordset
        Dim ProductCount As Integer = 0
        StrSql4 = Text44.Text
        ' An empty item box leaves Text13's background as white and does no lookup.
        If StrSql4 = "" Then Exit Sub
        Sm = Val(Text45.Text)
        StrSql1 = "select * from product where pno1=" & Sm & ""
        RsRecordProd = pms.Db.OpenRecordset(StrSql1, Dao.RecordsetTypeEnum.dbOpenDynaset)
        ProductCount = RsRecordProd.RecordCount
        StrSql2 = "select * from party where pcode=" & Val(Text42.Text) & " "
        Mtableparty = pms.Db.OpenRecordset(StrSql2, Dao.RecordsetTypeEnum.dbOpenDynaset)
        ' Null state codes become "" here, where ShowBatchWindow uses 0. Two empty codes still
        ' compare equal.
        Mtablecompany = pms.Db.OpenRecordset("select * from company")
        If Not IsDBNull(Mtableparty.Fields("statecode").Value) Then
            Ps_code = Mtableparty.Fields("statecode").Value
        Else
            Ps_code = ""
        End If
        If Not IsDBNull(Mtablecompany.Fields("statecode").Value) Then
            cs_code = Mtablecompany.Fields("statecode").Value
        Else
            cs_code = ""
        End If
        ' The saletaxRetail assignment comes after the state comparison and runs on both paths, so
        ' Text50 ends up with the retail value, or blank when it is null.
        If ProductCount > 0 Then
            If Ps_code = cs_code Then
                If Not IsDBNull(RsRecordProd.Fields("saletax").Value) Then
                    Text50.Text = RsRecordProd.Fields("saletax").Value
                Else
                    Text50.Text = ""
                End If
            End If
            If Not IsDBNull(RsRecordProd.Fields("saletaxRetail").Value) Then
                Text50.Text = RsRecordProd.Fields("saletaxRetail").Value
            Else
                Text50.Text = ""
            End If
            ' MRP is shown with two decimals, for example 45.5 becomes "45.50". The sale rate goes
            ' through DecimalUpto24Num. Neither box is overwritten when it already has text.
            If Text21.Text = "" Then Text21.Text = VB.Format(VB.Val(RsRecordProd.Fields("mrp").Value.ToString), "##########0.00")
            If Text10.Text = "" Then Text10.Text = DecimalUpto24Num(VB.Val(RsRecordProd.Fields("salerate").Value.ToString))
        End If
        If Not RsRecordProd Is Nothing Then RsRecordProd.Close()
        Sm = 0
        StrSql1 = Nothing
        StrSql2 = Nothing
        StrSql4 = Nothing
        RsRecordProd = Nothing
        ProductCount = 0
    End Sub
	
	Private Sub Text14_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.GotFocus
		On Error Resume Next
		Text14.SelectAll()
		 Text14.BackColor = System.Drawing.Color.Lime
	End Sub
	
	''' <summary>
	''' Page Down submits the line through Command1_Click. Escape moves focus to Command2 when
	''' ListGrid3 has more than one row, and to Command3 otherwise.
	''' </summary>
	Private Sub Text14_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text14.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		' Dividing KeyData by &H10000 moves the modifier flags into the low bits: Shift becomes 1,
		' Control 2 and Alt 4.
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next
		
		' Validating is called first so that Text14 holds its two-decimal form before
		' Command1_Click runs. The Cancel flag on the new args object is not read afterwards.
		If KeyCode = System.Windows.Forms.Keys.Next Then
			Text14_Validating(eventSender, New System.ComponentModel.CancelEventArgs(False))
			Command1_Click(Command1, New System.EventArgs())
		End If
		Keyb(eventArgs)
		If KeyCode = System.Windows.Forms.Keys.Escape Then
			If ListGrid3.Rows > 1 Then
				Command2.Focus()
			Else
				Command3.Focus()
			End If
		End If
	End Sub
	
	Private Sub Text14_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text14.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
	End Sub
	
	''' <summary>
	''' Leaving the discount box recalculates the line through CreditCalAdd, then restores the white
	''' background.
	''' </summary>
	Private Sub Text14_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.LostFocus
		On Error Resume Next
        CreditCalAdd(Me, "")
        Text14.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Accepts a blank value or a number from -100 to 100 and reformats it to two decimals. For
    ''' example, "12.5" becomes "12.50", while "150" or "abc" cancels and keeps focus in the box.
    ''' </summary>
    Public Sub Text14_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text14.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        If Not IsNumeric(Text14.Text) Then
            If Text14.Text.Trim.Length > 0 Then
                Cancel = True
            End If
        Else
            If Val(Text14.Text) > 100 Then
                Cancel = True
            Else
                If Val(Text14.Text) < -100 Then
                    Cancel = True
                Else
                    Text14.Text = VB.Format(Val(Text14.Text), "########0.00")
                End If
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub
	
	Private Sub Text15_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.GotFocus
		On Error Resume Next
		Dim TextLength As Integer
		TextLength = Text15.Text.Length
		If TextLength > 0 Then
			Text15.SelectionStart = 0
			Text15.SelectionLength = TextLength
		End If
		TextLength = 0
	End Sub
	
	Private Sub Text15_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text15.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
	End Sub
	
	''' <summary>
	''' A value that is not a date is accepted only when IsMaskDateBlank reports the box blank.
	''' Otherwise focus returns to Text15. A valid date is rewritten by DateFormat.
	''' </summary>
	Private Sub Text15_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text15.Validating
		On Error Resume Next
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim Flags As Boolean
		If Not IsDate(Text15.Text) Then
            Flags = IsMaskDateBlank(Text15)
            If Not Flags Then
                Cancel = True
                Text15.Focus()
            End If

        Else
            Text15.Text = DateFormat(Text15)
		End If
		eventArgs.Cancel = Cancel
		Flags = False
	End Sub
	
	Private Sub Text16_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.GotFocus
		On Error Resume Next
		Text16.SelectAll()
		 Text16.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text16_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text16.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next
		If KeyCode = 27 Then
			If ListGrid3.Rows > 1 Then
				Command2.Focus()
			Else
				Command3.Focus()
			End If
		End If
	End Sub
	
	''' <summary>
	''' Enter jumps straight to Command2 without passing through KeyF.
	''' </summary>
	Private Sub Text16_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text16.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii = 13 Then
			Command2.Focus()
		End If
	End Sub
	
	Private Sub Text16_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.LostFocus
		On Error Resume Next
		 Text16.BackColor = System.Drawing.Color.White
	End Sub
	
	''' <summary>
	''' Accepts a blank value or any number, with no range limit. Text17, Text18 and Text20 use the
	''' same check.
	''' </summary>
	Private Sub Text16_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text16.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		On Error Resume Next
		If Not IsNumeric(Text16.Text) Then
			If Text16.Text.Trim.Length > 0 Then
				Cancel = True
			End If
		End If
		eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub Text17_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text17.GotFocus
		On Error Resume Next
		Text17.SelectAll()
		 Text17.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text17_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text17.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next
		If KeyCode = 27 Then
			If ListGrid3.Rows > 1 Then
				Command2.Focus()
			Else
				Command3.Focus()
			End If
		End If
	End Sub
	
	Private Sub Text17_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text17.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
	End Sub
	
	Private Sub Text17_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text17.LostFocus
		On Error Resume Next
		 Text17.BackColor = System.Drawing.Color.White
	End Sub
	
	Private Sub Text17_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text17.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		On Error Resume Next
		If Not IsNumeric(Text17.Text) Then
			If Text17.Text.Trim.Length > 0 Then
				Cancel = True
			End If
		End If
		eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub Text18_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.GotFocus
		On Error Resume Next
		Text18.SelectAll()
		 Text18.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text18_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text18.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next
		If KeyCode = 27 Then
			If ListGrid3.Rows > 1 Then
				Command2.Focus()
			Else
				Command3.Focus()
			End If
		End If
	End Sub
	
	Private Sub Text18_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text18.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
	End Sub
	
	Private Sub Text18_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.LostFocus
		On Error Resume Next
		 Text18.BackColor = System.Drawing.Color.White
	End Sub
	
	Private Sub Text18_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text18.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		On Error Resume Next
		If Not IsNumeric(Text18.Text) Then
			If Text18.Text.Trim.Length > 0 Then
				Cancel = True
			End If
		End If
		eventArgs.Cancel = Cancel
	End Sub
	
	''' <summary>
	''' Escape sends focus to the first data cell of ListGrid3 when it has more than one row, and to
	''' Text43 otherwise.
	''' </summary>
	Private Sub Text19_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text19.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next
		
		If KeyCode = 27 Then
			If ListGrid3.Rows > 1 Then
                ListGrid3.BringToFront()
                ListGrid3.Focus()
                ListGrid3.Row = 1
                ListGrid3.Col = 0
            Else
				If KeyCode = 27 Then
					Text43.Focus()
				End If
			End If
		End If
		
		' In multiline remarks mode, the handler returns before Keyb and the master lookups, so
		' arrow keys and Enter behave as normal text editing.
		If RkCheckRemarksMultiline() = 1 Then
			Exit Sub
		End If
		
		Keyb(eventArgs)
		
		' And binds tighter than Or. The lookup therefore fires on F2 alone or with any modifier,
		' on Insert (45), and on Ctrl+D (68).
		If KeyCode = 113 Or KeyCode = 113 And eventArgs.Shift Or KeyCode = 113 And eventArgs.Control Or KeyCode = 113 And eventArgs.Alt Or KeyCode = 45 Or KeyCode = 68 And eventArgs.Control Then
            GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text19)
        End If
		
		' Shift+F2 matches the test above as well, so it runs GetNMaster and then the remarks
		' narration lookup.
		If KeyCode = 113 And eventArgs.Shift Then
			SK_GetNarration_PMS("credit", "remarks", Text19, Len(Text19.SelectedText), 0)
		End If
	End Sub
	
	Private Sub Text19_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text19.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		
		' Text19 is uppercased like Text13, but only the single quote is removed here.
		If KeyAscii >= 97 And KeyAscii <= 122 Then
			eventArgs.KeyChar = Chr(KeyAscii - 32)
		End If
		
		
		If KeyAscii = 39 Then
            eventArgs.KeyChar = Chr(0)
        End If
		
		' In multiline mode, KCount counts consecutive Enter presses. Any other key resets it to
		' 0.
		If RkCheckRemarksMultiline() = 1 Then
			
			If KeyAscii <= 12 Or KeyAscii >= 14 Then
				KCount = 0
				
			ElseIf KeyAscii = 13 Then 
				KCount = KCount + 1
				
				' On the third Enter in a row, the key is turned into a backspace and focus moves
				' to Check1.
				If KCount = 3 Then
					
					Dim Ctr As Integer
					' Each pass assigns the same backspace, so the loop has the effect of a single
					' assignment.
					For Ctr = 10 To 1 Step -1
						eventArgs.KeyChar = Chr(8)
					Next Ctr
					Check1.Focus()
				End If
			End If
		Else
			If KeyAscii = 13 Then
                KeyF(eventArgs)
            End If
		End If
	End Sub
	
	''' <summary>
	''' A right-click in multiline mode opens the font dialog and applies the chosen font and colour
	''' to the selected text.
	''' </summary>
	Private Sub Text19_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text19.MouseDown
		' MouseButtons.Left is &H100000 and Right is &H200000, so dividing gives 1 or 2 and Button
		' = 2 means a right-click.
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		On Error Resume Next
		
		Dim temp As Integer
		Dim TEMP1 As Integer
		If RkCheckRemarksMultiline() = 1 Then
			If Button = 2 Then
				
				With cd1Font
					.ShowApply = True
					.ShowColor = True
					.FontMustExist = True
					.ShowEffects = True
					
					' The selection is saved before the dialog opens and restored after focus
					' returns. The font and colour are then applied to the same range of text.
					TEMP1 = eventSender.SelectionStart
					temp = eventSender.SelectionLength
					.Font = eventSender.SelectionFont
					
					If .ShowDialog() = Windows.Forms.DialogResult.OK Then
						eventSender.Focus()
						eventSender.SelectionStart = TEMP1
						eventSender.SelectionLength = temp
						eventSender.SelectionFont = .Font
						eventSender.SelectionColor = .Color
					End If
				End With
			End If
		End If
		temp = 0
		TEMP1 = 0
	End Sub
	
	Private Sub Text2_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.GotFocus
		On Error Resume Next
		Text2.SelectAll()
		 Text2.BackColor = System.Drawing.Color.Lime
	End Sub
	
	''' <summary>
	''' Works like Text19's handler, but the master lookup and narration use the city field instead
	''' of remarks.
	''' </summary>
	Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next
		If KeyCode = 27 Then
			If ListGrid3.Rows > 1 Then
                ListGrid3.BringToFront()
                ListGrid3.Focus()
                ListGrid3.Row = 1
                ListGrid3.Col = 0
            Else
				If KeyCode = 27 Then
					Text43.Focus()
				End If
			End If
		End If
		
		Keyb(eventArgs)
		
		' Unlike Text19, F2 alone does nothing here. The lookup needs F2 with a modifier,
		' Shift+Insert or Ctrl+D.
		If KeyCode = 113 And eventArgs.Shift Or KeyCode = 113 And eventArgs.Control Or KeyCode = 113 And eventArgs.Alt Or KeyCode = 45 And eventArgs.Shift Or KeyCode = 68 And eventArgs.Control Then
            GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text2)
		End If
		
		If KeyCode = 113 And eventArgs.Shift Then
			SK_GetNarration_PMS("credit", "city", Text2, Len(Text2.SelectedText), 0)
		End If
	End Sub
	
	Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii >= 97 And KeyAscii <= 122 Then
			eventArgs.KeyChar = Chr(KeyAscii - 32)
		End If
		If KeyAscii = 13 Then
            KeyF(eventArgs)
        End If
	End Sub
	
	Private Sub Text2_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.LostFocus
		On Error Resume Next
		 Text2.BackColor = System.Drawing.Color.White
	End Sub
	
	Private Sub Text20_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.GotFocus
		On Error Resume Next
		Text20.SelectAll()
		 Text20.BackColor = System.Drawing.Color.Lime
	End Sub
	
	''' <summary>
	''' Keyb runs before the Page Down check here, whereas Text14 runs it after.
	''' </summary>
	Private Sub Text20_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text20.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next
		Keyb(eventArgs)
		' Page Down validates Text20 and then submits through Command1_Click, the same sequence as
		' Text14.
		If KeyCode = System.Windows.Forms.Keys.Next Then

			Text20_Validating(eventSender, New System.ComponentModel.CancelEventArgs(False))
			Command1_Click(Command1, New System.EventArgs())
		End If
		If KeyCode = System.Windows.Forms.Keys.Escape Then
			If ListGrid3.Rows > 1 Then
				Command2.Focus()
			Else
				Command3.Focus()
			End If
		End If
	End Sub
	
	Private Sub Text20_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
	End Sub
	
	Private Sub Text20_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.LostFocus
		On Error Resume Next
        CreditCalAdd(Me, "")

        Text20.BackColor = System.Drawing.Color.White
    End Sub
	
	''' <summary>
	''' Public, so other code can call it directly. This handler accepts a blank value or any
	''' number.
	''' </summary>
	Public Sub Text20_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text20.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		On Error Resume Next
		If Not IsNumeric(Text20.Text) Then
			If Text20.Text.Trim.Length > 0 Then
				Cancel = True
			End If
		End If
		eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub Text21_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.GotFocus
		On Error Resume Next
		Text21.SelectAll()
		 Text21.BackColor = System.Drawing.Color.Lime
	End Sub
	
	''' <summary>
	''' Page Down and Escape work as in Text14. Ctrl+D additionally hands the MRP to
	''' MrpToOtherRateCredit.
	''' </summary>
	Private Sub Text21_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text21.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next
		Keyb(eventArgs)
		If KeyCode = System.Windows.Forms.Keys.Next Then
			Text21_Validating(eventSender, New System.ComponentModel.CancelEventArgs(False))
			Command1_Click(Command1, New System.EventArgs())
		End If
		If KeyCode = 27 Then
			If ListGrid3.Rows > 1 Then
				Command2.Focus()
			Else
				Command3.Focus()
			End If
		End If
		
		' Keys.D is 68, so this runs on Ctrl+D.
		If eventArgs.Control And KeyCode = 68 Then
			MrpToOtherRateCredit(Me)
		End If
	End Sub
End Class
