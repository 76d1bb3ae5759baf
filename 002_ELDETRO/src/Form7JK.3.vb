' Event handlers for a voucher entry form. They delete the loaded voucher after a confirmation,
' run a party bill adjustment from the first Dr row of MSHFlexGrid1, pull grid rows back into the
' entry fields for editing, and move entries out of the paired List1/List2 lists. Keyboard and
' mouse shortcuts move focus between controls, and a right click on the form or on Command8 opens
' the favourite menu. The handlers share form-level state: the Mytable3 recordset, whose Seek
' index is switched between "party2" and "party1"; the gross amount; and jkfrmAdvPaymentVoucher,
' which Command9 fills and the delete path passes to VoucherLoad.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.Office.Interop.Access.Dao
Imports PMS.CommonModule
Partial Friend Class Form7JK
	Inherits System.Windows.Forms.Form

	Public WithEvents Text19 As System.Windows.Forms.TextBox
	Public WithEvents Text18 As System.Windows.Forms.TextBox
	Public WithEvents List2 As System.Windows.Forms.ListBox
	''' <summary>
	''' List1 and List2 are read and trimmed by the same index, so an entry at position N in one
	''' belongs with position N in the other.
	''' </summary>
	Public WithEvents List1 As System.Windows.Forms.ListBox
	Public WithEvents Text17 As System.Windows.Forms.TextBox
	Public WithEvents Combo6 As System.Windows.Forms.ComboBox
	''' <summary>
	''' Made visible by Ctrl+F in Form7_KeyDown, which then puts focus on Combo6.
	''' </summary>
	Public WithEvents Frame8 As System.Windows.Forms.GroupBox
	Public WithEvents Command9 As System.Windows.Forms.Button
	Public WithEvents Command8 As System.Windows.Forms.Button
	Public WithEvents Command7 As System.Windows.Forms.Button
	''' <summary>
	''' Counts the rows of MSHFlexGrid1; it drops by one whenever MSHFlexGrid1_DblClick removes a
	''' row.
	''' </summary>
	Public WithEvents Text7 As System.Windows.Forms.TextBox
	Public WithEvents Text5 As System.Windows.Forms.TextBox
	Public WithEvents Text4 As System.Windows.Forms.TextBox
	Public WithEvents Text3 As System.Windows.Forms.TextBox
	''' <summary>
	''' Combo3, Text3, Text4 and Text5 receive grid columns 0 to 3 when a row is double-clicked back
	''' for editing.
	''' </summary>
	Public WithEvents Combo3 As System.Windows.Forms.ComboBox

    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click

        ' With On Error Resume Next, a failing call is skipped and the next line still runs. The
        ' Enabled test below is read only after SK_PrevMultiStrSnoDAOAll has run, so that call's
        ' outcome decides whether the delete goes ahead.
        On Error Resume Next
        Command8.Focus()
        Dim userLogList As New List(Of UserLogModel)
        pmsessgballVoucher.SK_PrevMultiStrSnoDAOAll(Me, 0, Text1, "", "mno", "", "voucher", pms.Db, Text2.Text, "mdate", 0, 0, 0, Text78.Text, 0, "", Me.Handle.ToInt32(), False)
        If Command8.Enabled = True Then
            Dim CheckVoucher As Integer
            ' Menu7 is set before VoucherCheck runs. A result of 2 from the check stops the delete
            ' before anything is asked or changed.
            pms.Menu7 = 8013
            '**** IS VOUCHER MODIFICATION ALLOWED ****
            CheckVoucher = VoucherCheck(Me)
            If CheckVoucher = 2 Then
                Exit Sub
            End If
            Dim Bbb As Object
            Dim DeleteStyle As Integer
            Dim Style As Object
            Dim msg As Object
            Dim response As Object
            Dim Msg1 As Object
            Style = 36 '  YesNo
            Msg1 = LTrim(RTrim(Command8.Text))
            ' Mid from position 2 drops the caption's first character. For example, a caption
            ' "&Delete" gives "    Delete !!! " followed by a line break and "Are You Sure ?".
            msg = Space(4) & Mid(Msg1, 2, Len(Msg1)) & " !!! " & Chr(13) & "Are You Sure ?"
            response = MsgBox(msg, Style)
            If response = MsgBoxResult.Yes Then
                If Command1.Text <> "&Accept" Then
                    ' JK_DeleteAll is skipped while Command1 still reads "&Accept". It receives
                    ' the voucher number and this window's handle.
                    pmsessgballVoucher.JK_DeleteAll(Text1.Text, "voucher", Me.Handle.ToInt32())
                End If
                ' The voucher number is saved before VoucherDelete and VoucherLoad run. It is
                ' written back to Text1 only if Menu7 is still 8013 after those calls.
                Bbb = Text1.Text
                pms.Menu7 = 8013
                ' The caption is set first because it becomes the title passed to
                ' WriteUserlog_Thread below, together with an empty userLogList.
                Me.Text = "Voucher Delete"
                If Command1.Text = "&Modify" Then
                    DeleteStyle = 3
                End If
                VoucherDelete(Me)
                WriteUserlog_Thread(Me.Text, Text1.Text, "ACCOUNTS", "", "", "", "", "", userLogList, 3, 5101)

                ' The reload receives the advance-payment form that Command9_Click last created,
                ' with the mode "Delete".
                VoucherLoad(Me, jkfrmAdvPaymentVoucher, pmsFrmRevChargVhrobjControl, "Delete", "")

                ' Command1, Command3 and Command8 are disabled after the delete and stay off until
                ' other code turns them back on.
                Command1.Enabled = False
                Command3.Enabled = False
                Command8.Enabled = False
                If pms.Menu7 = 8013 Then
                    Text1.Text = Bbb
                End If
                If pms.Menu7 = 8011 Then
                End If
            End If
        End If
    End Sub

    Private Sub Command8_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command8.Enter
        On Error Resume Next
        ' Command8 and Command9 show red while they hold focus and lime once focus leaves.
        Command8.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command8_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command8.Leave
        On Error Resume Next
        Command8.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Command8_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command8.MouseDown
        On Error Resume Next
        ' WinForms button flags are shifted down to the VB6 codes: Left &H100000 gives 1 and Right
        ' &H200000 gives 2. The call below scales the code back up and converts twips back to
        ' pixels, so a right click on Command8 also opens the favourite menu.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        Form7_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(Button * &H100000, 0, VB6.TwipsToPixelsX(X), VB6.TwipsToPixelsY(Y), 0))
    End Sub
    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        On Error Resume Next
        Command9.Focus()
        ' Runs only when the advance-payment box is ticked. A new frmMoneyDetail replaces any
        ' earlier one, is filled from voucher Text1 by VoucherRecordRead, and is then checked by
        ' jkCheckAdvancePayment.
        If cbAdvancePayment.CheckState = CheckState.Checked Then
            jkfrmAdvPaymentVoucher = New frmMoneyDetail
            VoucherRecordRead(Me, Text1.Text, jkfrmAdvPaymentVoucher, pmsFrmRevChargVhrobjControl, 1)
            jkCheckAdvancePayment(1)
            Command9.Focus()
        End If
    End Sub
    Private Sub Command9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Enter
        On Error Resume Next
        Command9.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command9_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command9.KeyDown
        On Error Resume Next
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.Up Then
            ' The Up arrow is turned into Shift+Tab, which moves focus to the previous control in
            ' tab order.
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If
    End Sub
    Private Sub Command9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command9.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' Escape returns to Text1 in modify mode and to Combo1 otherwise. Writing KeyAscii back
        ' and marking Handled only when it is 0 lets a zero code swallow the key.
        If KeyAscii = 27 Then
            If Command1.Text = "&Modify" Then
                Text1.Focus()
            Else
                Combo1.Focus()
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub
    Private Sub Command9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Leave
        On Error Resume Next
        Command9.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Form7JK_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        ' Runs on every close, before the drill-down check: the number check on Text1/Text78 and
        ' JK_RejectAll for the current voucher and window handle. Form7_FormClosed repeats the
        ' number check afterwards.
        SK_CheckMultiStrSnoDAO(Text1, Text78, "mno", "", "voucher", pms.Db, "")
        pmsessgballVoucher.JK_RejectAll(Text1.Text, "voucher", Me.Handle.ToInt32(), 1, Nothing)
        If pms.drildownvar = True Then
            ' In drill-down mode the form is hidden, and DoEvents lets that repaint before control
            ' moves on. Either UpLoadStack runs, or DispStack drops by one and the form stored at
            ' that slot is brought to the front maximized.
            Me.Hide()
            System.Windows.Forms.Application.DoEvents()
            If upstackmodify = True Then
                checkUpLoadStack = UpLoadStack()
                chkvar = True
            Else
                If pms.drildownvar = True Then
                    DispStack = DispStack - 1
                    Dim FrmCpy As System.Windows.Forms.Form

                    FrmCpy = pms.DispRecord(DispStack, 1)
                    FrmCpy.BringToFront()
                    FrmCpy.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    chkvar = True
                End If
            End If
        End If


    End Sub
    Private Sub Form7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Lc, LA, LB As Object
        Dim Acadj As Integer
        Dim I As Integer
        ' Ctrl+D runs only if CheckAccount on the grid returns more than 0. The first grid row
        ' whose column 1 is found in Mytable3 and whose column 0 is "Dr" supplies the party name
        ' and the amount from column 2. For example, with rows (Cr, A, 500) and (Dr, B, 500), the
        ' second row gives gross 500.
        If KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control = True Then
            'PARTY A/C ADJUSTMENT
            Acadj = CheckAccount(MSHFlexGrid1, 2, 1)
            If Acadj > 0 Then
                For I = 0 To MSHFlexGrid1.Rows - 1
                    Mytable3.Seek("=", LTrim(RTrim(MSHFlexGrid1.TextMatrix(I, 1))))
                    If Mytable3.NoMatch = False Then
                        If LTrim(RTrim(MSHFlexGrid1.TextMatrix(I, 0))) = "Dr" Then
                            LA = Mytable3.Fields("pname").Value
                            gross = Val(MSHFlexGrid1.TextMatrix(I, 2))
                            Exit For
                        End If
                    End If
                Next I
                ' The seek for the party name uses whatever index Mytable3 currently has.
                ' MSHFlexGrid1_DblClick always leaves it on "party1". If no Dr row matched, LA
                ' stays empty and gross keeps its last value.
                Mytable3.Seek("=", LA)
                If Mytable3.NoMatch = False Then
                    LB = Mytable3.Fields("pcode").Value
                End If

                Dim grosspass As Double
                grosspass = gross
                Lc = Text1.Text
                ' The adjustment is recorded against voucher Text1, party code LB and the Text2
                ' value, with LabelAdj and the ADJ_VHR type.
                Sk_AdjustBillDAO(Lc, LB, Text2.Text, grosspass, LabelAdj, ADJ_TYPE.ADJ_VHR, pms.Db, False, 0, 0)
            End If
        ElseIf KeyCode = System.Windows.Forms.Keys.F And eventArgs.Control = True Then
            'CTRL-F: OPENS FAVOURITE MENU
            Frame8.Visible = True
            Combo6.Focus()
        End If
        ' These steps run after every key press, not only after Ctrl+D or Ctrl+F, so ticking
        ' Raddexpense disables Command7 on the next key press.
        Acadj = CheckAccount(MSHFlexGrid1, 2, 1)
        If Raddexpense.Checked = True Then
            Command7.Enabled = False
        End If
        'ALT-R: REFERENCE ADJUSTMENT
        If eventArgs.Alt = True Then
            ' Alt+C and Alt+R both move focus to Command2.
            If eventArgs.KeyCode = System.Windows.Forms.Keys.C Then
                Command2.Focus()
            ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.R Then
                Command2.Focus()
            End If
        End If
    End Sub
    ' The line's OK, as the journal's: the shared VoucherLineAdd.
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        VoucherLineAdd(Me)
    End Sub
    ' DR ADJUST is Ctrl+D's adjustment of the first Dr party above (as the multi voucher's DR/CR ADJUST buttons).
    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        ' The built KeyEventArgs has KeyCode D and Control True, so it enters the Ctrl+D branch of
        ' Form7_KeyDown. The steps that follow that branch also run.
        Form7_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D))
    End Sub
    Private Sub Form7_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        On Error Resume Next
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        ' Button 2 is the right button after the division by &H100000 above.
        If Button = 2 Then 'RIGHT BUTTON
            asShowFavouritMenu(Me, "Voucher", "mnuvocmainent_Click", "MDI")
        End If
    End Sub
	
	Private Sub Form7_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		On Error Resume Next
        ' UpLoadStack is called here on every close, whatever path Form7JK_FormClosing took.
        SK_CheckMultiStrSnoDAO(Text1, Text78, "mno", "", "voucher", pms.Db, "")
		UpLoadStack()
		
	End Sub
	
	Private Sub List1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.DoubleClick
		On Error Resume Next
		Dim Num As Integer
		Num = List1.SelectedIndex
		'*******
		Dim LenText As Integer
		' An empty or blank entry stops the handler before anything is moved.
		LenText = Len(LTrim(RTrim(List1.Text)))
		If LenText <= 0 Then Exit Sub
		'*******
		List1.SelectedIndex = Num
		List2.SelectedIndex = Num
		Combo6.Text = List1.Text
		Text1.Text = List2.Text
		' Text19 is used as a count and Text18 as a running total of List2 values. For example,
		' "3" and "1500" with a List2 entry of "500" become "2" and "1000". Both lists then lose
		' the same index, which keeps them aligned.
		Text19.Text = CStr(Val(Text19.Text) - 1)
		Text18.Text = CStr(Val(Text18.Text) - Val(List2.Text))
		List1.Items.RemoveAt(Num)
		List2.Items.RemoveAt(Num)
		
		Combo6.Focus()
	End Sub
	
	Private Sub List1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List1.KeyDown
		On Error Resume Next
		Dim KeyCode As Integer = eventArgs.KeyCode
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
		Dim J As Integer
		' List2's selection is moved one step ahead of List1's own move, within the list bounds,
		' so both lists point at the same index.
		If KeyCode = System.Windows.Forms.Keys.Down Then
			J = List1.SelectedIndex
			If J < List1.Items.Count - 1 Then List2.SelectedIndex = J + 1
		End If
		If KeyCode = System.Windows.Forms.Keys.Up Then
			J = List1.SelectedIndex
			If J > 0 Then List2.SelectedIndex = J - 1
		End If
		' KeyData \ &H10000 gives 2 for Control alone, since Keys.Control is &H20000. So Ctrl+A or
		' plain F9 jumps to Combo6.
		If (Shift = 2 And KeyCode = System.Windows.Forms.Keys.A) Or (Shift = 0 And KeyCode = System.Windows.Forms.Keys.F9) Then
			Combo6.Focus()
		End If
	End Sub
	
	Private Sub List1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles List1.KeyPress
		On Error Resume Next
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim Num As Integer
		' Enter does the same as a double click, except that the List2 value goes to Text17
		' instead of Text1 and focus stays on the list.
		If KeyAscii = 13 Then
			Num = List1.SelectedIndex
			'*******
			Dim LenText As Integer
			LenText = Len(LTrim(RTrim(List1.Text)))
			If LenText <= 0 Then GoTo EventExitSub
			'*******
			List1.SelectedIndex = Num
			List2.SelectedIndex = Num
			Combo6.Text = List1.Text
			Text17.Text = List2.Text
			Text19.Text = CStr(Val(Text19.Text) - 1)
			Text18.Text = CStr(Val(Text18.Text) - Val(List2.Text))
			List1.Items.RemoveAt(Num)
			List2.Items.RemoveAt(Num)
		End If
EventExitSub: 
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
        On Error Resume Next
        Dim Dt As Integer
        Dim K As Integer
        Dim Adj As Boolean
        Dim Lc, LB As Object
        Dim Lb0 As Object
        Dim Lb1 As Object
        ' The rows are looked up by code under the "party2" index. The first found row whose
        ' account has accounttype 2 supplies the name and the column 3 amount used to validate an
        ' existing bill adjustment.
        Mytable3.Index = "party2"
        If MSHFlexGrid1.Rows > 0 Then
            Dt = MSHFlexGrid1.Row
            LB = MSHFlexGrid1.TextMatrix(Dt, 1)
            Mytable3.Seek("=", LB)
            If Mytable3.NoMatch = False Then
                Lc = Text1.Text
                Mytable3.Index = "party2"
                For K = 0 To MSHFlexGrid1.Rows - 1
                    Mytable3.Seek("=", LTrim(RTrim(MSHFlexGrid1.TextMatrix(K, 1))))
                    If Mytable3.NoMatch = False Then
                        If Mytable3.Fields("accounttype").Value = 2 Then
                            Lb0 = Mytable3.Fields("pname").Value
                            gross = Val(MSHFlexGrid1.TextMatrix(K, 3))
                            Exit For
                        End If
                    End If
                Next K
                Mytable3.Seek("=", Lb0)
                If Mytable3.NoMatch = False Then
                    If Mytable3.Fields("accounttype").Value = 2 Then
                        Lb1 = Mytable3.Fields("pcode").Value
                    End If
                End If


                Dim pp As Double
                pp = gross
                Mytable3.Index = "party1"
                ' The validation runs under "party1". If it reports an adjustment, the row is left
                ' untouched and the handler exits.
                Adj = Sk_BillAdjValidateDAO(Lc, ADJ_TYPE.ADJ_VHR, pms.Db, 1, pp)
                If Adj = True Then
                    MsgBox("Adjustment Present ! Please Check")
                    Mytable3.Index = "party1"
                    Exit Sub
                End If
            End If
            ' If the row's code is not found, the adjustment check is skipped and the row is still
            ' taken.
            Combo3.Text = MSHFlexGrid1.TextMatrix(Dt, 0)
            Text3.Text = MSHFlexGrid1.TextMatrix(Dt, 1)
            Text4.Text = MSHFlexGrid1.TextMatrix(Dt, 2)
            Text5.Text = MSHFlexGrid1.TextMatrix(Dt, 3)
            MSHFlexGrid1.TextMatrix(Dt, 0) = ""
            MSHFlexGrid1.TextMatrix(Dt, 1) = ""
            MSHFlexGrid1.TextMatrix(Dt, 2) = ""
            MSHFlexGrid1.TextMatrix(Dt, 3) = ""
            Text7.Text = CStr(Val(Text7.Text) - 1)
            ' Each row below the removed one moves up by one, and the last row is dropped. For
            ' example, with 4 rows and Dt=1, rows 2 and 3 move to 1 and 2, and Rows becomes 3.
            ' SetBalanceV then recomputes from the shortened grid.
            For K = Dt To MSHFlexGrid1.Rows - 2
                MSHFlexGrid1.TextMatrix(K, 0) = MSHFlexGrid1.TextMatrix(K + 1, 0)
                MSHFlexGrid1.TextMatrix(K, 1) = MSHFlexGrid1.TextMatrix(K + 1, 1)
                MSHFlexGrid1.TextMatrix(K, 2) = MSHFlexGrid1.TextMatrix(K + 1, 2)
                MSHFlexGrid1.TextMatrix(K, 3) = MSHFlexGrid1.TextMatrix(K + 1, 3)
            Next K
            MSHFlexGrid1.Rows = MSHFlexGrid1.Rows - 1
            Call SetBalanceV(Me)
        End If
        ' Whichever path is taken, Mytable3 ends on the "party1" index.
        Mytable3.Index = "party1"

    End Sub

    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        On Error Resume Next
        ' And binds tighter than Or, so this reads as (A with Shift 2) or (F9 with Shift 0). In
        ' the grid event's VB6-style mask, 2 means Ctrl. Either key sends focus to Combo3 for a
        ' new row.
        If eventArgs.keyCode = System.Windows.Forms.Keys.A And eventArgs.Shift = 2 Or eventArgs.Shift = 0 And eventArgs.keyCode = System.Windows.Forms.Keys.F9 Then
            Combo3.Focus()
        End If
    End Sub
End Class
