' Event handlers for the voucher-entry fields of Form7JK, so that the whole form can be worked
' from the keyboard. Each box turns lime on Enter and white on Leave. Enter becomes Tab and Up
' arrow becomes Shift+Tab, so focus moves through the fields in tab order. The voucher-number
' check looks at Command1's caption (&Accept or &Modify) and at Mytable1000's prodid to pick a
' duplicate test or a lookup. It queries the voucher table through Db, and these handlers reuse
' the shared mytemp recordset. F2, Insert and Ctrl+D open lookup helpers that write into the
' focused box.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.VisualBasic.Compatibility
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows
Imports CrystalDecisions.Windows.Forms
Imports DateFormatDll
Partial Friend Class Form7JK
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' These boxes and the grid are declared WithEvents so that the Handles clauses below can bind
	''' to them; the grid is passed to K_MOPDETAIL_MULTI_YEAR from Text11's key handler.
	''' </summary>
	Public WithEvents Text15 As System.Windows.Forms.TextBox
	Public WithEvents Text10 As System.Windows.Forms.TextBox
	Public WithEvents Text12 As System.Windows.Forms.MaskedTextBox
	Public WithEvents Text14 As System.Windows.Forms.TextBox
	Public WithEvents Text13 As System.Windows.Forms.TextBox
	Public WithEvents Text11 As System.Windows.Forms.TextBox
	Public WithEvents MSHFlexGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	
    ''' <summary>
    ''' Checks the voucher number (Text10). A blank entry passes, while text that is not numeric or
    ''' is negative is rejected. In Accept mode a positive number is checked for duplicates in the
    ''' voucher table. In Modify mode it finds the voucher to edit and loads its mno into Text1.
    ''' </summary>
    Private Sub Text10_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text10.Validating
        ' Any runtime error skips to the next statement. For example, if CDate fails on Text2, the
        ' query still runs with dateX left at its default value.
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim vh As Object
        Dim dateX, datez As Date
        ' Whitespace-only text is not numeric, but it passes because its trimmed length is 0.
        If IsNumeric(Text10.Text) = False Then
            If Len(LTrim(RTrim(Text10.Text))) > 0 Then
                Cancel = True
            End If

        ElseIf Val(Text10.Text) < 0 Then
            Cancel = True
        Else
            If Command1.Text = "&Accept" Then

                ' When prodid is 2, a number may appear only once in the whole table; when it is
                ' 3, it must be unique only within the date in Text2.
                If Mytable1000.Fields("prodid").Value = 2 Then   'voucherno
                    vh = Val(Text10.Text)
                    ' A number of zero, for example from the text "0", skips the duplicate test
                    ' entirely.
                    If vh > 0 Then
                        ' Str puts a leading space before positive numbers, so the value is
                        ' trimmed before it is placed in the SQL.
                        mytemp = Db.OpenRecordset("select voucher.* from voucher where numberd=" & LTrim(RTrim(Str(vh))), Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If mytemp.RecordCount > 0 Then
                            MsgBox("Duplicate Entry Not Allowed")
                            Cancel = True
                        End If
                    End If
                Else
                    If Mytable1000.Fields("prodid").Value = 3 Then  'Voucherno+date
                        vh = Val(Text10.Text)
                        If vh > 0 Then
                            dateX = CDate(Format(CDate(Text2.Text), "dd/MM/yyyy"))
                            ' Builds an Access #MM-dd-yyyy# literal from the date's text by taking
                            ' characters 4-5 as the month, 1-2 as the day and 7-10 as the year, so
                            ' a value shown as dd/MM/yyyy reaches the query with day and month
                            ' swapped.
                            mytemp = Db.OpenRecordset("select voucher.* from voucher where " & "((mdate=#" & Mid(dateX, 4, 2) & "-" & Mid(dateX, 1, 2) & "-" & Mid(dateX, 7, 4) & "#) and (numberd=" & LTrim(RTrim(Str(vh))) & "))", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

                            If mytemp.RecordCount > 0 Then
                                MsgBox("Duplicate Entry Not Allowed")
                                Cancel = True
                            End If
                        End If


                    End If

                End If
            ElseIf Command1.Text = "&Modify" Then
                ' The lookup runs only while Text1 is hidden; Text2's Shift+F2 handler may have
                ' made it visible and filled it.
                If Not Text1.Visible Then
                    vh = Val(Text10.Text)
                    If vh > 0 Then
                        dateX = CDate(Format(CDate(Text2.Text), "dd/MM/yyyy"))
                        mytemp = Db.OpenRecordset("select voucher.* from voucher where " & "((mdate=#" & Mid(dateX, 4, 2) & "-" & Mid(dateX, 1, 2) & "-" & Mid(dateX, 7, 4) & "#) and (numberd=" & LTrim(RTrim(Str(vh))) & "))", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If mytemp.RecordCount > 0 Then
                            mytemp.MoveFirst()
                            Text1.Clear()
                            ' Tag and Text both get the found mno, so later code can compare the
                            ' edited value with the loaded one.
                            Text1.Tag = LTrim(RTrim(mytemp.Fields("mno").Value))
                            Text1.Text = LTrim(RTrim(mytemp.Fields("mno").Value))
                        Else
                            MsgBox("Voucher No. Not Found")

                            ' After the not-found message, VoucherSerialNew is called with the
                            ' date, and the field stays focused because validation is cancelled.
                            VoucherSerialNew(Me, Nothing, Nothing, "", "", dateX)

                            Cancel = True

                        End If
                    End If
                End If
            End If
        End If
        ' The result goes back through the local Cancel, so only the branches above that set
        ' Cancel decide the outcome.
        eventArgs.Cancel = Cancel
    End Sub

	
	Private Sub Text11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
		On Error Resume Next
		Text11.SelectAll()
		Text11.BackColor = System.Drawing.Color.Lime
	End Sub
	
	''' <summary>
	''' Shift here is the modifier bits of KeyData divided by &amp;H10000, so Shift gives 1, Ctrl
	''' gives 2 and Alt gives 4. KeyCode 38 is the Up arrow.
	''' </summary>
	Private Sub Text11_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyDown
		On Error Resume Next
		Dim KeyCode As Integer = eventArgs.KeyCode
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
		Dim MM As String
		Dim i As Integer
		If KeyCode = 38 Then
			System.Windows.Forms.SendKeys.Send("+{Tab}")
		End If
		' Ctrl+E (69 with Shift = 2) or plain F12 (123 with Shift = 0) runs K_MOPDETAIL_MULTI_YEAR
		' with the box text and MSHFlexGrid2. F12 with any modifier held does nothing.
		If (KeyCode = 69 And Shift = 2) Or (KeyCode = 123 And Shift = 0) Then
            K_MOPDETAIL_MULTI_YEAR(Text11.Text, MSHFlexGrid2)
        End If
	End Sub
	
	''' <summary>
	''' Enter moves to the next field, and the letters a-z (97-122) are made upper case before the
	''' box receives them. For example, 'b' (98) is replaced by 'B' (66).
	''' </summary>
	Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
		On Error Resume Next
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
        End If

        ' The possibly changed character is written back into the event. A character code of 0 is
        ' marked handled, so the box drops it.
        eventArgs.KeyChar = Chr(KeyAscii)
		If (KeyAscii = 0) Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub Text11_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Leave
		Text11.BackColor = System.Drawing.Color.White
	End Sub
	
	Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
		On Error Resume Next
		Text12.SelectAll()
		Text12.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text12_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyDown
		On Error Resume Next
		Dim KeyCode As Integer = eventArgs.KeyCode
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
		If KeyCode = 38 Then
			System.Windows.Forms.SendKeys.Send("+{Tab}")
		End If
	End Sub
	
	Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
		On Error Resume Next
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
		If (KeyAscii = 0) Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub Text12_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Leave
		On Error Resume Next
		Text12.SelectionLength = 0
		Text12.BackColor = System.Drawing.Color.White
	End Sub
	
	''' <summary>
	''' Date box (MaskedTextBox). The text is first normalised by Sk_MaskDateConversion, then
	''' checked with IsDate, IsMaskDateBlank and DateCheck, and a valid date is rewritten through
	''' DateFormat.
	''' </summary>
	Private Sub Text12_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text12.Validating
		On Error Resume Next
		Dim Cancel As Boolean = eventArgs.Cancel
        Text12.Text = Sk_MaskDateConversion(Text12.Text)
        If Not (IsDate(Text12.Text)) Then
            ' A mask that is still blank is not treated like an invalid date, so the date may be
            ' left empty.
            If Not ((IsMaskDateBlank(Text12))) Then
                eventArgs.Cancel = True
                Text12.Focus()
            End If
        Else
            ' DateCheck's result is negated before the test, so a True (-1) result becomes 1 and
            ' counts as true in the If.
            If -DateCheck(Text12) Then eventArgs.Cancel = True
            Text12.Text = DateFormat(Text12)
        End If

        eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub Text13_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Enter
		On Error Resume Next
		Text13.SelectAll()
		Text13.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text13_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text13.KeyDown
		On Error Resume Next
		Dim i As Integer
		Dim MMX As String
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
			System.Windows.Forms.SendKeys.Send("+{Tab}")
		End If
		' Plain F2, Ctrl+F2, Alt+F2, plain Insert or Ctrl+D opens the GetNMaster lookup for this
		' box. Ctrl+Shift+F2 meets both this test and the Shift+F2 test below, so both calls run
		' in order.
		If (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And Not eventArgs.Shift) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.Insert And Not eventArgs.Shift) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control) Then
            GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text13)
        End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then
            ' Shift+F2 fetches text from the voucher table's mopbank column into Text13, passing
            ' the length of the current selection.
            SK_GetNarration_PMS("voucher", "mopbank", Text13, Len(Text13.SelectedText), 0)
        End If
	End Sub
	
	Private Sub Text13_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text13.KeyPress
		On Error Resume Next
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
		If (KeyAscii = 0) Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub Text13_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Leave
		Text13.BackColor = System.Drawing.Color.White
	End Sub
	
	Private Sub Text14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Enter
		On Error Resume Next
		Text14.SelectAll()
		Text14.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text14_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text14.KeyDown
		On Error Resume Next
		Dim i As Integer
		Dim MMX As String
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
			System.Windows.Forms.SendKeys.Send("+{Tab}")
		End If

        If (eventArgs.KeyCode = Keys.F2 And Not eventArgs.Shift) Or (eventArgs.KeyCode = Keys.F2 And eventArgs.Control) Or (eventArgs.KeyCode = Keys.F2 And eventArgs.Alt) Or (eventArgs.KeyCode = Keys.Insert And Not eventArgs.Shift) Or (eventArgs.KeyCode = Keys.D And eventArgs.Control) Then
            GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text14)
        End If


        If eventArgs.KeyCode = Keys.F2 And eventArgs.Shift Then
            ' Same lookup as Text13, but it reads the moppay column.
            SK_GetNarration_PMS("voucher", "moppay", Text14, Len(Text14.SelectedText), 0)
        End If

    End Sub
	
	Private Sub Text14_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text14.KeyPress
		On Error Resume Next
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		If KeyAscii = 13 Then
			System.Windows.Forms.SendKeys.Send("{tab}")
        End If
        If (KeyAscii >= 97 And KeyAscii <= 122) Then
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
		If (KeyAscii = 0) Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub Text14_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Leave
		Text14.BackColor = System.Drawing.Color.White
	End Sub
	
	''' <summary>
	''' When the remarks box is empty on entry, it is prefilled from Mytable327's voucherremarks,
	''' unless that trims to nothing. Any text already typed is kept.
	''' </summary>
	Private Sub Text15_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Enter
		On Error Resume Next
		Text15.SelectAll()

        If Len(LTrim(RTrim(Text15.Text))) = 0 Then
            If LTrim(RTrim(Mytable327.Fields("voucherremarks").Value)) <> "" Then
                Text15.Text = LTrim(RTrim(Mytable327.Fields("voucherremarks").Value))
            End If
        End If

        Text15.BackColor = System.Drawing.Color.Lime
	End Sub
	
	''' <summary>
	''' Enter fires before GotFocus, so selecting here again also selects the remarks that Enter has
	''' just prefilled.
	''' </summary>
	Private Sub Text15_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text15.GotFocus
		On Error Resume Next
		Text15.SelectAll()
	End Sub
	
	Private Sub Text15_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text15.KeyDown
		On Error Resume Next
		Dim i As Integer
		Dim MMX As String
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
			System.Windows.Forms.SendKeys.Send("+{Tab}")
		End If
		If (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And Not eventArgs.Shift) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.Insert And Not eventArgs.Shift) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control) Then
            GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text15)
        End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then
            ' Same narration lookup as the other boxes, but it reads the voucher table's narration
            ' column.
            SK_GetNarration_PMS("voucher", "narration", Text15, Len(Text15.SelectedText), 0)
        End If
	End Sub
	
	Private Sub Text15_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text15.KeyPress
		On Error Resume Next
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
		If (KeyAscii = 0) Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub Text15_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Leave
		Text15.BackColor = System.Drawing.Color.White
	End Sub
	
	''' <summary>
	''' Text17 is always reset on entry to 100 minus Text18, as a complementary percentage. For
	''' example, Text18 "30" gives "70", and a blank or non-numeric Text18 gives Val 0, so the
	''' result is "100".
	''' </summary>
	Private Sub Text17_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text17.Enter
		On Error Resume Next
		Dim F As Double
		Dim G As Double
		G = VB.Val(Text18.Text)
		F = CDbl(100) - G
		Text17.Text = CStr(F)
		Text17.SelectAll()
	End Sub
	
	Private Sub Text17_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text17.KeyDown
		On Error Resume Next
		Dim KeyCode As Integer = eventArgs.KeyCode
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
		If KeyCode = 38 Then
			System.Windows.Forms.SendKeys.Send("+{Tab}")
		End If
	End Sub
	
	Private Sub Text17_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text17.KeyPress
		On Error Resume Next
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		If KeyAscii = 13 Then
			System.Windows.Forms.SendKeys.Send("{tab}")
		End If

		eventArgs.KeyChar = Chr(KeyAscii)
		If (KeyAscii = 0) Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' Same rule as the first part of Text10's check: blank passes, while text that is not numeric,
	''' or a negative number, is rejected.
	''' </summary>
	Private Sub Text17_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text17.Validating
		On Error Resume Next
		Dim Cancel As Boolean = eventArgs.Cancel
		If IsNumeric(Text17.Text) = False Then
			If Len(LTrim(RTrim(Text17.Text))) > 0 Then
				Cancel = True
			End If

		ElseIf Val(Text17.Text) < 0 Then 
			Cancel = True

        End If
        eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        Dim dateX, dateY, dateP As Date
        Text2.SelectAll()
        Text2.BackColor = System.Drawing.Color.Lime
    End Sub
	
	''' <summary>
	''' Shift+F2 in Modify mode lists vouchers into Text1 for choosing the one to edit. A user level
	''' of 3 or more gets every voucher; lower levels get them only for the latest stored date.
	''' </summary>
	Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        Dim dateX, dateP As Date
        Dim dateY As Object
	If eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
		If Command1.Text = "&Modify" Then
			If Mytable100.Fields("user").Value >= 3 Then
				If eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
					' The loop walks every row, so Text1.Tag ends up holding the mno of the last
					' row read.
					mytemp = Db.OpenRecordset("select voucher.* from voucher", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
					If mytemp.RecordCount > 0 Then
						mytemp.MoveFirst()
						Text1.Visible = True
						Text1.Clear()
						Do While Not mytemp.EOF
							Text1.Tag = LTrim(RTrim(mytemp.Fields("mno").Value))
							mytemp.MoveNext()

						Loop 
						Text1.Focus()
					End If
				End If
			Else
				dateX = Text2.Text
				' A lower-level user can list vouchers only when Text2 matches max(mdate), that
				' is, the latest voucher date in the table.
				dateY = Db.OpenRecordset("select max(mdate) as dd3 from voucher", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
				If dateY.Fields("dd3").value = dateX Then
					' The date literal is built the same way as in Text10's check, with characters
					' 4-5 as the month, 1-2 as the day and 7-10 as the year.
					mytemp = Db.OpenRecordset("select voucher.* from voucher where (mdate =#" & Mid(dateX, 4, 2) & "-" & Mid(dateX, 1, 2) & "-" & Mid(dateX, 7, 4) & "#)", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

					If mytemp.RecordCount > 0 Then
						mytemp.MoveFirst()
						Text1.Visible = True
						Text1.Clear()
						Do While Not mytemp.EOF
							' Each row overwrites Text1.Text, so the box is left showing the last
							' mno returned for that date.
							Text1.Text = LTrim(RTrim(mytemp.Fields("mno").Value))
							mytemp.MoveNext()

						Loop 

						Text1.Focus()
					End If
				Else
					' For any other date Text1 is emptied and hidden, which also lets Text10's
					' Modify lookup run again.
					Text1.Visible = True
					Text1.Clear()
					Text1.Visible = False
				End If
			End If
		End If
	End If
	' PageDown (Keys.Next) jumps straight to Combo1 and skips the fields in between. Up moves back
	' one field, as in the other boxes.
	If eventArgs.KeyCode = System.Windows.Forms.Keys.Next Then
		Combo1.Focus()
	End If
	If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
		System.Windows.Forms.SendKeys.Send("+{Tab}")
	End If
	End Sub
	
	''' <summary>
	''' Only Enter is handled here, turned into Tab; other characters reach the date box unchanged.
	''' </summary>
	Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) = 13 Then
			System.Windows.Forms.SendKeys.Send("{tab}")
        End If

    End Sub
	
End Class
