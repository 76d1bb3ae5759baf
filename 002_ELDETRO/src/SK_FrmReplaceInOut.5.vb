' Event handlers for the replace-in and replace-out entry form: batch number, quantity and rate
' boxes, the party picker and the tax plan picker. Most boxes share one keyboard pattern. KeyDown
' passes the key to Keyb and then checks PageUp/PageDown focus jumps. KeyPress upper-cases
' letters, and on Enter it either opens a selection window, when the box is blank or fails
' SK_Strvalidate, or calls KeyF. The party box resolves the chosen name into Text73 and then loads
' that party's billingon value. Each handler starts with On Error Resume Next, so a failing step
' is skipped silently and the remaining steps still run.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class SK_FrmReplaceInOut
    Inherits System.Windows.Forms.Form
#Region "Sk_Replace In Batchcheck"
#Region "Sk_Replace In Batchcheck"
	''' <summary>
	''' Keyb sees every key first; only after it returns do PageUp and PageDown move focus to Text43
	''' and Command4.
	''' </summary>
	Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next
		Keyb(eventArgs)
        If KeyCode = System.Windows.Forms.Keys.PageUp Then
            Text43.Focus()
        End If
        If KeyCode = System.Windows.Forms.Keys.PageDown Then
            Command4.Focus()
        End If
	End Sub
	Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		' Lower-case ASCII letters are shifted by 32 to upper case, for example "b" (98) becomes
		' "B" (66), so batch numbers are always typed in capitals.
		If (KeyAscii >= 97 And KeyAscii <= 122) Then
			eventArgs.KeyChar = Chr((KeyAscii - 32))
			KeyAscii = Asc(eventArgs.KeyChar)
			If KeyAscii = 0 Then
				eventArgs.Handled = True
			End If
		End If
		' On Enter with an empty batch box a batch list opens for the values of Text70 and Text71;
		' Val turns non-numeric text there into 0.
		If KeyAscii = 13 Then
			If Text2.Text.Trim = "" Then
                ' The checkbox picks which list opens: the purchase-return batch list when
                ' checked, the ordinary replace-in batch list otherwise. Both lists fill Text2 and
                ' Text6.
                If ChKCompSuppRplin.Checked = True Then
                    Sk_RplInPurReturnSelectionwindow(Me, Text2, CDbl(Val(Text70.Text)), CDbl(Val(Text71.Text)), G_Con, Text6, Nothing)
                Else
                    Sk_RplInSelectionwindow(Me, Text2, CDbl(Val(Text70.Text)), CDbl(Val(Text71.Text)), G_Con, Text6, Nothing)
                End If

			Else

                ' When a batch is already typed, Enter goes to KeyF instead of reopening the list.
                KeyF(eventArgs)
            End If
		End If
	End Sub
	Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
		On Error Resume Next

		' FromOle reads &HC0FFFF as BGR, which gives red 255, green 255, blue 192, a pale yellow
		' that marks the box as no longer active.
		Text2.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)

	End Sub
	''' <summary>
	''' The incoming Cancel value is captured here and written back unchanged at the end, so a bad
	''' batch number never holds focus in Text2; it only resets the dependent fields.
	''' </summary>
	Private Sub Text2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text2.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		On Error Resume Next
        ' Runs only when Sk_ValidRplInBatchno rejects the batch typed in Text2 for the product in
        ' Text70; a valid batch leaves every other field untouched.
        If Sk_ValidRplInBatchno(Text70.Text, Text2.Text) = False Then
            ' The mask is removed before the text is cleared and set again afterwards, so the box
            ' ends up empty with its mask back in place: day/month/year when UseDateInDMY is set,
            ' month/year otherwise.
            MaskEdBox2.Mask = ""
            MaskEdBox2.Text = ""
            MaskEdBox2.Mask = If(UseDateInDMY, "##/##/####", "##/####")
            Text22.Text = ""
            Text4.Text = ""
            Text8.Text = ""
            Text9.Text = ""
            Text11.Text = ""
            ' Text4 and Text9 are cleared and then refilled with the MRP and SRATE values as
            ' defaults. The format keeps two decimals and at least one integer digit, for example
            ' "12.5" becomes "12.50" and blank text becomes "0.00".
            Text4.Text = Format(CDbl(Val(MRP.Text)), "########0.00")
            Text9.Text = Format(CDbl(Val(SRATE.Text)), "########0.00")
        End If
		eventArgs.Cancel = Cancel
	End Sub
#End Region

#End Region
#Region "Sk_Replace In Nos"
	''' <summary>
	''' Entering the box selects all its text so typing replaces it, and turns the background lime
	''' to show the active field.
	''' </summary>
	Private Sub Text20_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Enter
		On Error Resume Next

		Text20.SelectAll()
		Text20.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text20_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text20.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next
		' This box has no PageUp/PageDown jumps; only Keyb handles its keys.
		Keyb(eventArgs)

	End Sub
	Private Sub Text20_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If (KeyAscii >= 97 And KeyAscii <= 122) Then
			eventArgs.KeyChar = Chr((KeyAscii - 32))
			KeyAscii = Asc(eventArgs.KeyChar)
			If KeyAscii = 0 Then
				eventArgs.Handled = True
			End If
		End If

        ' KeyF runs for every key press here, not only for Enter as in the batch and party boxes.
        KeyF(eventArgs)

	End Sub
	Private Sub Text20_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Leave
		On Error Resume Next

		Text20.BackColor = System.Drawing.Color.White
		' The value is normalised to two decimals on exit, so "7" becomes "7.00" and empty or
		' non-numeric text becomes "0.00".
		Text20.Text = Format(CDbl(Val(Text20.Text)), "########0.00")
	End Sub
	Private Sub Text21_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.TextChanged
		On Error Resume Next
        ' Command8 is in the tab order only while no party name is entered.
        If LTrim(RTrim(Text21.Text)) = "" Then
            Command8.TabStop = True
        Else
            Command8.TabStop = False
        End If
	End Sub
	Private Sub Text21_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.DoubleClick
		On Error Resume Next
        Dim P_S As String = String.Empty
        Dim P_Strings As String = String.Empty
        Dim P_Width As String = String.Empty
        Dim P_Visible As String = String.Empty

		' Header, width and visibility lists are positional and hold 18 entries each, one for each
		' of the 18 columns the queries select. Adding or removing a column means editing all four
		' in step.
		P_Strings = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,DISTRICT,PINCODE,PHONE1,PHONE2,PHONE3,LST NO,CST NO,DL NO,FAX NO,EMAIL,GROUP UNDER,CONTACT PERSON"
		P_Width = "1000,3000,3000,3000,2000,2000,2000,2000,1500,1500,1500,2000,2000,2000,2000,2000,2000,3000"
        P_Visible = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        ' When the company/supplier box is checked the list holds parties with accounttype 2 or
        ' the Supplier flag set; otherwise it holds accounttype 1 parties.
        If ChkCompSuppOut.CheckState = System.Windows.Forms.CheckState.Checked Then
            ' The outer joins keep every party row even without a matching district or account
            ' group; in that case the district and group columns come back null.
            P_S = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist, Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3, Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax, Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson  From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno)  on Party.Partydistrict = District.Districtno where accounttype=2 Or Supplier = True Order By Party.Pname"
            ' P_S1 is the same query with no where clause, so every party regardless of type is
            ' passed to the window as well.
            P_S1 = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist, Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno, Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join  (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno Order By Party.Pname"
            Sk_MultiColSelectionWindow(Text21, P_S, G_Con, Text35, P_Strings, P_Width, P_Visible, 1, 0, Nothing, "COMPANY/SUPPLIER SELECTION WINDOW", 0, 0, P_S1, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        Else
            P_S = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist, Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3, Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax, Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson  From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno)  on Party.Partydistrict = District.Districtno where accounttype=1 Order By Party.Pname"
            P_S1 = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist, Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno, Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join  (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno Order By Party.Pname"
            Sk_MultiColSelectionWindow(Text21, P_S, G_Con, Text35, P_Strings, P_Width, P_Visible, 1, 0, Nothing, "PARTY SELECTION WINDOW", 0, 0, P_S1, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        End If
        ' After a pick, SK_Strvalidate runs against the Party table's Pcode and pname columns with
        ' Text21 and Text73. Text73 is then read as the party code.
        SK_Strvalidate(Text21, Text73, "Pcode", "pname", "Party", G_Con, "")
        Dim RR1 As New ADODB.Recordset
        Dim SSQL As String = String.Empty
        Dim no As Int32 = 0
        ' Val makes a blank or non-numeric Text73 become 0, so only a number is put into the SQL
        ' text.
        SSQL = "select * from party where pcode=" & CDbl(Val(Text73.Text)) & ""
        ' A static cursor is opened because ADO reports a real RecordCount for it, which the check
        ' below depends on.
        RR1.Open(SSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic)

        no = RR1.RecordCount
        ' Only the first matching row's billingon is copied. When no party matches,
        ' txtoutbillingon keeps whatever it held before.
        If no > 0 Then

            txtoutbillingon.Text = RR1.Fields("billingon").Value
        End If
        RR1.Close()

        P_S = Nothing
        P_Strings = Nothing
        P_Width = Nothing
        P_Visible = Nothing
        RR1 = Nothing
        SSQL = Nothing
        no = Nothing
	End Sub
	Private Sub Text21_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Enter
        Dim Selstr As String = String.Empty
		On Error Resume Next
		' Only selects the existing text; Selstr starts empty, so the text is left as it is.
		Text21.SelectAll()
		If Not Selstr = "" Then
			Text21.Text = Selstr
		End If
		Selstr = ""
	End Sub
	Private Sub Text21_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text21.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next
		Keyb(eventArgs)
        If KeyCode = System.Windows.Forms.Keys.PageDown Then
            ' PageDown leaves the party box for Text39 only when the box is blank or the name
            ' resolves; otherwise focus stays.
            If Text21.Text.Trim = "" Or SK_Strvalidate(Text21, Text73, "Pcode", "pname", "Party", G_Con, "") = True Then
                Text39.Focus()
            End If
        End If
        ' Comparison binds tighter than And, so each test reads "Control is held and the key is
        ' X".
        If eventArgs.Control And KeyCode = System.Windows.Forms.Keys.L Then
            ' Ctrl+L only sets the shared PartyCre flag to 1; nothing else in this handler reads
            ' it.
            PartyCre = 1
        End If
        If eventArgs.Control And KeyCode = System.Windows.Forms.Keys.D Then
            ' TempCtrl records Text21 as the control that opened the grid before the grid is
            ' cleared and filled.
            TempCtrl = Text21
            GridClearReplcin_out(Me)
            Dim I As Object
            ' Ctrl+D fills AxMSHFlexGrid1 with outstanding details for the party code in Text73
            ' and shows the grid above the other controls.
            I = Sk_OutstandingDetail_250310(Text73.Text, AxMSHFlexGrid1)
            AxMSHFlexGrid1.Visible = True
            AxMSHFlexGrid1.BringToFront()
            ' Rows - 1 is the last row, for example Rows = 5 selects row 4. Column 3 is selected,
            ' and the grid scrolls down if that row is off screen.
            AxMSHFlexGrid1.Row = AxMSHFlexGrid1.Rows - 1
            AxMSHFlexGrid1.Col = 3
            If AxMSHFlexGrid1.get_RowIsVisible(AxMSHFlexGrid1.Rows - 1) = False Then
                AxMSHFlexGrid1.TopRow = AxMSHFlexGrid1.Rows - 1
            End If
            AxMSHFlexGrid1.Focus()
            Text21.Focus()
            AxMSHFlexGrid1.Focus()
        End If
        ' Ctrl+E shows the party ledger through PartyLedgerReplcin_out, with TempCtrl set to
        ' Text21 first, then leaves focus on the grid.
        If eventArgs.Control And KeyCode = System.Windows.Forms.Keys.E Then
            TempCtrl = Text21
            PartyLedgerReplcin_out(Me)
            Text21.Focus()
            AxMSHFlexGrid1.Focus()
        End If
	End Sub
	Private Sub Text21_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text21.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
        Dim P_S As String = String.Empty
		If (KeyAscii >= 97 And KeyAscii <= 122) Then
			eventArgs.KeyChar = Chr((KeyAscii - 32))
			KeyAscii = Asc(eventArgs.KeyChar)
			If KeyAscii = 0 Then
				eventArgs.Handled = True
			End If
		End If

        Dim P_Strings As String = String.Empty
        Dim P_Width As String = String.Empty
        Dim P_Visible As String = String.Empty
        Dim TEMPRS As New ADODB.Recordset
        Dim TEMPSTRING As String = String.Empty
        Dim no As Int32
        If KeyAscii = 13 Then
            ' Or evaluates both sides, so SK_Strvalidate runs even when the box is blank. The list
            ' opens when the name is empty or does not resolve to a party.
            If Text21.Text.Trim = "" Or SK_Strvalidate(Text21, Text73, "Pcode", "pname", "Party", G_Con, "") = False Then

                P_Strings = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,DISTRICT,PINCODE,PHONE1,PHONE2,PHONE3,LST NO,CST NO,DL NO,FAX NO,EMAIL,GROUP UNDER,CONTACT PERSON"
                ' Same columns as the double-click path, except the party name column is 3500 wide
                ' here against 3000 there.
                P_Width = "1000,3500,3000,3000,2000,2000,2000,2000,1500,1500,1500,2000,2000,2000,2000,2000,2000,3000"
                P_Visible = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"

                If ChkCompSuppOut.CheckState = System.Windows.Forms.CheckState.Checked Then
                    P_S = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist, Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3, Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax, Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson  From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno)  on Party.Partydistrict = District.Districtno where accounttype=2 Or Supplier = True Order By Party.Pname"
                    P_S1 = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist, Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno, Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join  (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno Order By Party.Pname"
                    Sk_MultiColSelectionWindow(Text21, P_S, G_Con, Text35, P_Strings, P_Width, P_Visible, 1, 0, Nothing, "COMPANY/SUPPLIER SELECTION WINDOW", 0, 0, P_S1, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Else
                    P_S = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist, Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3, Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax, Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson  From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno)  on Party.Partydistrict = District.Districtno where accounttype=1 Order By Party.Pname"
                    P_S1 = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist, Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno, Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join  (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno Order By Party.Pname"
                    Sk_MultiColSelectionWindow(Text21, P_S, G_Con, Text35, P_Strings, P_Width, P_Visible, 1, 0, Nothing, "PARTY SELECTION WINDOW", 0, 0, P_S1, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                End If
                ' Resolves the pick into Text73 so the billingon lookup below uses the selected
                ' party's code.
                SK_Strvalidate(Text21, Text73, "Pcode", "pname", "Party", G_Con, "")
                no = 0
                TEMPSTRING = "select * from party where pcode=" & CDbl(Val(Text73.Text)) & ""
                TEMPRS.Open(TEMPSTRING, G_Con, ADODB.CursorTypeEnum.adOpenStatic)

                no = TEMPRS.RecordCount
                If no > 0 Then

                    txtoutbillingon.Text = TEMPRS.Fields("billingon").Value
                End If
                TEMPRS.Close()
            Else


                ' A name that already resolves sends Enter to KeyF instead of reopening the list.
                KeyF(eventArgs)
            End If
        End If

        P_S = Nothing
        P_Strings = Nothing
        P_Width = Nothing
        P_Visible = Nothing
        TEMPRS = Nothing
        TEMPSTRING = Nothing
        no = Nothing

	End Sub
	Private Sub Text21_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Leave
		On Error Resume Next
		Text21.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
	End Sub
	''' <summary>
	''' Setting Cancel keeps focus in the party box until SK_Strvalidate accepts the name in Text21.
	''' </summary>
	Private Sub Text21_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text21.Validating
		On Error Resume Next

        'Party Name Validation
        If SK_Strvalidate(Text21, Text73, "Pcode", "pname", "Party", G_Con, "") = False Then
            eventArgs.Cancel = True
        End If

		eventArgs.Cancel = eventArgs.Cancel
	End Sub
	Private Sub Text22_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text22.Enter
		On Error Resume Next

		' Select-all on entry plus a lime background marks this rate box as active, matching
		' Text20.
		Text22.SelectAll()
		Text22.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text22_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text22.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next
		Keyb(eventArgs)
        ' Same focus jumps as the batch and tax plan boxes: PageUp to Text43, PageDown to
        ' Command4.
        If KeyCode = System.Windows.Forms.Keys.PageUp Then
            Text43.Focus()
        End If
        If KeyCode = System.Windows.Forms.Keys.PageDown Then
            Command4.Focus()
        End If
	End Sub
	Private Sub Text22_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text22.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If (KeyAscii >= 97 And KeyAscii <= 122) Then
			eventArgs.KeyChar = Chr((KeyAscii - 32))
			KeyAscii = Asc(eventArgs.KeyChar)
			If KeyAscii = 0 Then
				eventArgs.Handled = True
			End If
		End If
        ' As in Text20, every key press, after upper-casing, is also passed to KeyF.
        KeyF(eventArgs)
	End Sub
	Private Sub Text22_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text22.Leave
		On Error Resume Next

		Text22.BackColor = System.Drawing.Color.White
		' The rate is normalised to two decimals when leaving, for example "45" becomes "45.00".
		Text22.Text = Format(CDbl(Val(Text22.Text)), "########0.00")

		On Error Resume Next
	End Sub
	Private Sub Text22_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text22.MouseMove
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		On Error Resume Next
        Dim P_M As String = String.Empty
		P_M = "Please Enter The Inv Rate."
        ' The balloon tip is shown again on every mouse move over the box, attached to the box's
        ' window handle and titled "REPLACE IN".
        ShowToolTip(Text22.Handle.ToInt32, P_M, "REPLACE IN", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
        P_M = Nothing
	End Sub
	Private Sub Text23_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.Enter
		On Error Resume Next

		Text23.SelectAll()
		Text23.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text23_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text23.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next
		Keyb(eventArgs)
        ' Text23 uses its own jump targets: PageUp to Text39, PageDown to Text53.
        If KeyCode = System.Windows.Forms.Keys.PageUp Then

            Text39.Focus()
        End If

        If KeyCode = System.Windows.Forms.Keys.PageDown Then

            Text53.Focus()
        End If
	End Sub
	Private Sub Text23_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text23.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If (KeyAscii >= 97 And KeyAscii <= 122) Then
			eventArgs.KeyChar = Chr((KeyAscii - 32))
			KeyAscii = Asc(eventArgs.KeyChar)
			If KeyAscii = 0 Then
				eventArgs.Handled = True
			End If
		End If
        KeyF(eventArgs)
	End Sub
	Private Sub Text23_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.Leave
		On Error Resume Next

		' Only the background is reset on leave; unlike the rate boxes, this value is not
		' reformatted.
		Text23.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub Text24_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text24.TextChanged
		On Error Resume Next

        ' Command15 joins the tab order only while no tax plan is entered.
        If Text24.Text.Trim = "" Then
            Command15.TabStop = True
        Else
            Command15.TabStop = False
        End If
        ' The product total is recalculated on every text change, so each typed character can
        ' change the total; it is recalculated again on leave.
        SK_ModReplaceInOut.Sk_RplInProdTotal(Me)

	End Sub
	Private Sub Text24_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text24.DoubleClick
		On Error Resume Next
        Dim Str As String = String.Empty
        ' Lists each tax plan name once (Distinct), limited to plans whose Applicablefor is 1, in
        ' name order.
        Str = "Select Distinct Taxname As Tax From Taxplan Where Applicablefor = (1) Order by Taxname"
        Sk_Selectionwindow(Text24, Str, "TAX PLAN LIST", G_Con, Text28, 0)
        ' After a pick, SK_Strvalidate runs against the taxplan table's Sno and taxName columns
        ' with Text24 and TextBox1.
        SK_Strvalidate(Text24, TextBox1, "Sno", "taxName", "taxplan", G_Con, "")
        Str = vbNullString

	End Sub
	Private Sub Text24_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text24.Enter
        Dim Selstr As String = String.Empty
		On Error Resume Next

		Text24.SelectAll()
		If Not Selstr = "" Then
			Text24.Text = Selstr
		End If
		Selstr = ""
	End Sub
	Private Sub Text24_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text24.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next
		Keyb(eventArgs)
        If KeyCode = System.Windows.Forms.Keys.PageUp Then
            Text43.Focus()
        End If
        If KeyCode = System.Windows.Forms.Keys.PageDown Then
            Command4.Focus()
        End If
	End Sub
	Private Sub Text24_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text24.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
        Dim Str As String = String.Empty
		If (KeyAscii >= 97 And KeyAscii <= 122) Then
			eventArgs.KeyChar = Chr((KeyAscii - 32))
			KeyAscii = Asc(eventArgs.KeyChar)
			If KeyAscii = 0 Then
				eventArgs.Handled = True
			End If
		End If
		If KeyAscii = 13 Then

            ' Enter on a blank or unresolved tax plan opens the list. A valid plan name sends the
            ' key to KeyF instead.
            If Text24.Text.Trim = "" Or SK_Strvalidate(Text24, TextBox1, "Sno", "taxName", "taxplan", G_Con, "") = False Then
                Str = "Select Distinct Taxname As Tax From Taxplan Where Applicablefor = (1) Order by Taxname"
                Sk_Selectionwindow(Text24, Str, "TAX PLAN LIST", G_Con, Text28, 0)
                SK_Strvalidate(Text24, TextBox1, "Sno", "taxName", "taxplan", G_Con, "")
            Else


                KeyF(eventArgs)
            End If
        End If

        Str = vbNullString
	End Sub
	Private Sub Text24_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text24.Leave
		On Error Resume Next

		' Recalculating on leave also covers changes that did not raise TextChanged while the box
		' had focus.
		Text24.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
        SK_ModReplaceInOut.Sk_RplInProdTotal(Me)

	End Sub
	Private Sub Text24_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text24.MouseMove
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		On Error Resume Next
        Dim P_M As String = String.Empty
		' The tip tells the user that Enter or a double-click opens the tax plan list, matching
		' the KeyPress and DoubleClick handlers above.
		P_M = "Enter Or Double click Open To List of Taxplan."
        ShowToolTip(Text24.Handle.ToInt32, P_M, "REPLACE IN", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
        P_M = Nothing
	End Sub
#End Region
End Class
