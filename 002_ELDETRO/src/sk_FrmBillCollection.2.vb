' Handles the buttons, keys, date boxes and grid clicks of the bill-wise collection form. Accept
' or Modify (Command3, or Command1, which can also print), Delete (Command4) and Close (Command5)
' each ask for confirmation first. They then call the shared routine that matches whether Option1
' or Option2 is checked, and record the action with PmsUtl.WriteUserlog. The flag upstackmodify is
' set from Command3's caption before saving and is read again in FormClosed to choose between
' UpLoadStack and popping DispStack. Almost every handler starts with On Error Resume Next, so a
' failing step is skipped and the following steps still run.
Option Strict Off
Option Explicit On

Imports PmsUtl
Imports DateFormatDll
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Sk_FrmBillCollection
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves like Command3_Click and then may print. In Accept mode it also calls JK_AcceptAll and
    ''' JK_NewMultiSeriesNo_All, and the user log is written last.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        ' Passed to the old-bill save and to the user log. Here it starts as Nothing, while
        ' Command3_Click and Command4_Click pass a new empty list.
        Dim WorkMsg As Object = Nothing
        Dim MsgString As String = String.Empty, AnsMsg As DialogResult = DialogResult.None
        Dim Print_Que As String = String.Empty
        ' The ampersand is removed before comparing, so "&Accept" and "Accept" both give 1 and any
        ' other caption gives 2. The value picks the log text and is sent as the log's action
        ' code.
        Dim auth As Integer = IIf(Command3.Text.Replace("&", "") = "Accept", 1, 2)
        Dim BNo As String = Text1.Text.Trim
        If Command3.Text = "&Accept" Then Print_Que = "Accept Print" Else Print_Que = "Modify Print"
        AnsMsg = MessageBox.Show(Print_Que & vbCr & "Are you sure?", "Billwise Collection", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If AnsMsg = DialogResult.No Then Exit Sub
        ' Only the exact caption "&Modify" sets the flag. FormClosed reads it later to decide
        ' whether to call UpLoadStack.
        If Command3.Text = "&Modify" Then upstackmodify = True Else upstackmodify = False
        ' Keeps the untrimmed bill number from before the save routines run, so that PrintDialog
        ' gets it in Text5.
        MsgString = Text1.Text
        If Option2.Checked Then Call Sk_AcceptOldBillColl(Me, WorkMsg)
        If Option1.Checked Then Call Sk_AcceptCurrBillColl(Me)
        ' Lets pending window messages run before the print parameter is checked and the dialog
        ' opens.
        Application.DoEvents()
        ' When this parameter lookup returns False, printing is skipped. Otherwise PrintDialog
        ' gets its tag, bill number and combo text before VB6.ShowForm shows it modally (style 1).
        If GetParameterDataTable("invoiceformatselection", False, 0) = False Then
        Else
            PrintDialog.Frame8.Visible = True
            PrintDialog.Tag = "BILLCOLLECTION"
            PrintDialog.Text5.Text = MsgString
            PrintDialog.Combo1.Text = "BILLCOLLECTION"
            VB6.ShowForm(PrintDialog, 1, Nothing)
        End If
        ' This block runs only when the caption is exactly "Accept" with no ampersand, unlike the
        ' "&Accept" tests above.
        If Command3.Text = "Accept" Then
            pmsessgballBillCollection.JK_AcceptAll(Text1.Text, "[BillAdjustment]", Me.Handle.ToInt32)
            ' Receives the Text1 control itself, along with the date from MaskEdBox1 and Text7's
            ' text, over the BillAdjustment table's Sno and Sdate columns.
            pmsessgballBillCollection.JK_NewMultiSeriesNo_All(Me.Text1, "", Me.MaskEdBox1.Text, Me.Text7.Text, "BillAdjustment", "Sno", "Sdate", False, 0, Handle.ToInt32, 0)
            ' Puts focus back on whichever collection mode is checked, ready for the next entry.
            If Option1.Checked Then
                Option1.Focus()
            End If
            If Option2.Checked Then
                Option2.Focus()
            End If
        Else
        End If
        ' Action code 1 or 2 comes from auth, and 1802 is passed unchanged. WorkMsg carries
        ' whatever the old-bill save put in it.
        PmsUtl.WriteUserlog(IIf(auth = 1, "Money Receipt Bill Wise Entry", "Money Receipt Bill Wise Edit"), BNo, "MONEY RECEIPT", "", "", "", "", "", WorkMsg, auth, 1802)
        MsgString = Nothing : AnsMsg = Nothing : Print_Que = Nothing
    End Sub
    ''' <summary>
    ''' Save without printing: confirm, set upstackmodify, call the save routine for the checked
    ''' option, then write the user log. It does not call JK_AcceptAll or JK_NewMultiSeriesNo_All.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Dim AnsMsg As DialogResult = DialogResult.None
        Dim MsgString As String = String.Empty
        Dim Workmsg As New List(Of UserLogModel)
        Dim auth As Integer = IIf(Command3.Text.Replace("&", "") = "Accept", 1, 2)
        Dim BNo As String = Text1.Text.Trim
        If Command3.Text = "&Accept" Then MsgString = "Accept." Else MsgString = "Modify."
        AnsMsg = MessageBox.Show(MsgString & vbCr & "Are you sure?", "Billwise Collection", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If AnsMsg = DialogResult.No Then Exit Sub
        If Command3.Text = "&Modify" Then upstackmodify = True Else upstackmodify = False
        ' Only the old-bill path fills Workmsg. The current-bill routine receives just the form.
        If Option2.Checked Then Call Sk_AcceptOldBillColl(Me, Workmsg)
        If Option1.Checked Then Call Sk_AcceptCurrBillColl(Me)
        PmsUtl.WriteUserlog(IIf(auth = 1, "Money Receipt Bill Wise Entry", "Money Receipt Bill Wise Edit"), BNo, "MONEY RECEIPT", "", "", "", "", "", Workmsg, auth, 1802)
        Application.DoEvents()
        AnsMsg = DialogResult.None : MsgString = Nothing
    End Sub
    Private Sub Command3_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' KeyData divided by &H10000 leaves the modifier bits: 1 for Shift, 2 for Control and 4
        ' for Alt.
        Dim Shift As Short = CShort(eventArgs.KeyData \ &H10000)
        On Error Resume Next
        ' Escape sends focus back to the bill number box Text1. Command4 and Command5 do the same.
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Gives the focused button its highlight colour, hides the Text20/Picture3 pair and clears
    ''' Check7. The Command4 and Command5 Enter handlers do the same.
    ''' </summary>
    Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
        On Error Resume Next
        Command3.BackColor = ColorTranslator.FromOle(&H80FF)
        Text20.Visible = False
        Picture3.Visible = False
        Check7.CheckState = 0
    End Sub
    ''' <summary>
    ''' Restores the normal button colour when focus leaves.
    ''' </summary>
    Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
        On Error Resume Next
        Command3.BackColor = ColorTranslator.FromOle(&HFF00)
    End Sub
    ''' <summary>
    ''' Delete: runs the lookup, asks for confirmation, then deletes, rejects and logs with action
    ''' code 3.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        On Error Resume Next
        Dim Ans As MsgBoxResult
        Dim WorkMsg As New List(Of UserLogModel)
        Dim BNo As String = Text1.Text.Trim
        ' Runs before the confirmation prompt and receives Text1 as a control, so Text1 may hold a
        ' different value when the delete steps run.
        pmsessgballBillCollection.SK_PrevMultiStrSnoDAOAll(Me, 0, Text1, "", "Sno", "", "BillAdjustment", Db, Me.MaskEdBox1.Text, "Sdate", 0, 0, 0, Text7.Text, 0, "", Handle.ToInt32, False)
        ' If the box was blank when the button was pressed, the log uses whatever Text1 holds
        ' after the lookup call.
        If BNo = "" Then BNo = Text1.Text.Trim
        Ans = MsgBox("Delete." & vbCr & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If Ans = MsgBoxResult.Yes Then
            ' JK_DeleteAll runs only when the form is not in Accept mode, that is, when an
            ' existing bill is being changed. Sk_DeleteOldBillColl and JK_RejectAll run in either
            ' mode.
            If Command3.Text <> "&Accept" Then
                Call pmsessgballBillCollection.JK_DeleteAll(Text1.Text, "BillAdjustment", Me.Handle.ToInt32)
            End If
            Call Sk_DeleteOldBillColl(Me, WorkMsg)
            ' Uses Text7 and flag 1, the same call the Close button makes before closing.
            Call pmsessgballBillCollection.JK_RejectAll(Me.Text7.Text, "BillAdjustment", Me.Handle.ToInt32, 1, Nothing)
            PmsUtl.WriteUserlog("Money Receipt Bill Wise Delete", BNo, "MONEY RECEIPT", "", "", "", "", "", WorkMsg, 3, 1802)
        End If
        Ans = Nothing
    End Sub
    Private Sub Command4_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command4.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = CShort(eventArgs.KeyData \ &H10000)
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub
    Private Sub Command4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Enter
        On Error Resume Next
        Command4.BackColor = ColorTranslator.FromOle(&H80FF)
        Text20.Visible = False
        Picture3.Visible = False
        Check7.CheckState = 0
    End Sub
    Private Sub Command4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Leave
        On Error Resume Next
        Command4.BackColor = ColorTranslator.FromOle(&HFF00)
    End Sub
    ''' <summary>
    ''' Close: asks for confirmation, rejects pending BillAdjustment work through JK_RejectAll,
    ''' clears the controls and closes the form.
    ''' </summary>
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        On Error Resume Next
        Dim Style As MsgBoxStyle
        Dim Title As String = String.Empty, Msg As String = String.Empty
        Dim Response As MsgBoxResult
        ' Define buttons.
        Style = MsgBoxStyle.OkCancel + MsgBoxStyle.Question
        ' Define title.
        Title = Command5.Text.Trim
        ' Mid from position 2 drops the caption's first character. For example, a caption of
        ' "&Close" would give "    Close !!! " followed by the prompt.
        Msg = Space(4) & Mid(Title, 2, Title.Length) & " !!! " & vbCr & "Close This Window."
        Response = MsgBox(Msg, Style)
        If Response = MsgBoxResult.Ok Then    ' User chose OK. 
            ' Turning off auto-validation stops the date boxes' Validating handlers from
            ' cancelling focus changes while the form closes.
            Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
            Call pmsessgballBillCollection.JK_RejectAll(Me.Text7.Text, "BillAdjustment", Me.Handle.ToInt32, 1, Nothing)
            Me.Controls.Clear()
            Close()
        End If
        Style = Nothing : Title = Nothing : Msg = Nothing : Response = Nothing
    End Sub
    Private Sub Command5_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command5.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = CShort(eventArgs.KeyData \ &H10000)
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub
    Private Sub Command5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Enter
        On Error Resume Next
        Command5.BackColor = ColorTranslator.FromOle(&H80FF)
        Text20.Visible = False
        Picture3.Visible = False
        Check7.CheckState = 0
    End Sub
    Private Sub Command5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Leave
        On Error Resume Next
        Command5.BackColor = ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Sk_FrmBillCollection_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Example: Alt+R gives KeyData &H40052; dividing by &H10000 gives 4, so the Alt test below
        ' passes.
        Dim Shift As Short = CShort(eventArgs.KeyData \ &H10000)
        On Error Resume Next
        ' F1 opens help unless Control (bit 2) is held.
        If (Shift And 2) = 0 And KeyCode = System.Windows.Forms.Keys.F1 Then
            GlobalHelpLauncher.ShowCurrentHelp(Me)
        End If
        If (Shift And 4) > 0 And Not KeyCode = 0 Then
            ' With Alt held, key code 82 (Keys.R) or 114 (Keys.F3) runs the Close button's
            ' handler, including its confirmation prompt.
            If (KeyCode = 82 Or KeyCode = 114) Then
                Command5_Click(Command5, New System.EventArgs())
            End If
        Else
        End If
    End Sub
    Private Sub Sk_FrmBillCollection_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        On Error Resume Next
        ' Every key typed on the form goes through RejectValidate with its character code and
        ' Check1.
        RejectValidate(Asc(eventArgs.KeyChar), Check1)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    ''' <summary>
    ''' Fills default party codes and their names before SK_OpenBillCollectionForm sets up the rest
    ''' of the form.
    ''' </summary>
    Private Sub Sk_FrmBillCollection_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        P_Cl = My.Computer.Name.ToString
        Text10.Text = 1
        ' SK_CodeStr looks up Pname by Pcode in Party. Val turns the code text into a number, and
        ' non-numeric text becomes 0.
        Text2.Text = SK_CodeStr("Pname", "Pcode", Val(Text10.Text), "Party", G_Con)
        Text5.Text = Sk_ChequeAccountNo()
        Text3.Text = SK_CodeStr("Pname", "Pcode", Val(Text5.Text), "Party", G_Con)
        Text6.Text = 9
        Text4.Text = SK_CodeStr("Pname", "Pcode", Val(Text6.Text), "Party", G_Con)
        ' Taking these boxes out of the tab order lets Tab skip the number, date and looked-up
        ' name fields.
        Text1.TabStop = False : MaskEdBox1.TabStop = False
        Text2.TabStop = False : Text3.TabStop = False : Text4.TabStop = False
        Call SK_OpenBillCollectionForm(Me)
        ' Clicking Close does not trigger validation of the focused date box, so an invalid date
        ' cannot block closing.
        Command5.CausesValidation = False
        asResizeForm(Me, False, 0, 0)
    End Sub
    Private Sub Sk_FrmBillCollection_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        ' Runs on every close, before the drill-down stack is handled.
        SK_CheckMultiIntSno(Text1, Text7, "Sno", "Sdate", "BillAdjustment", G_Con, "")
        ' When drill-down is active, a Modify save leads to UpLoadStack and a reset of
        ' upstackmodify. Otherwise the stack index drops by one and the form stored at that slot
        ' is brought forward and maximised; for example, DispStack 3 becomes 2 and DispRecord(2,
        ' 1) is shown.
        If drildownvar = True Then
            If upstackmodify = True Then
                checkUpLoadStack = UpLoadStack()
                upstackmodify = False
                chkvar = True
            Else
                If drildownvar = True Then
                    DispStack = DispStack - 1
                    Dim MForm1 As System.Windows.Forms.Form = DispRecord(DispStack, 1)
                    MForm1.BringToFront()
                    MForm1.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    chkvar = True
                End If
            End If
        End If
    End Sub
    Private Sub MaskEdBox1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Enter
        On Error Resume Next
        MaskEdBox1.Focus() : MaskEdBox1.SelectAll()
        Me.Check7.CheckState = 0
    End Sub
    Private Sub MaskEdBox1_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox1.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = CShort(eventArgs.KeyData \ &H10000)
        On Error Resume Next
        ' Keyb and KeyF handle navigation keys for the date boxes. MaskEdBox3 uses the grid
        ' routines instead.
        Keyb(eventArgs)
    End Sub
    Private Sub MaskEdBox1_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox1.KeyPress
        On Error Resume Next
        ' Enter (character 13) first completes the date with Sk_Fulldate, then KeyF runs.
        If Asc(eventArgs.KeyChar) = 13 Then
            Sk_Fulldate(MaskEdBox1)
        End If
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub MaskEdBox1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Leave
        On Error Resume Next
        MaskEdBox1.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' The Cancel value is kept in a local and written back at the end, so a skipped error step
    ''' still leaves eventArgs.Cancel set. A non-date keeps focus unless the mask is blank, and a
    ''' date that DateCheck rejects with 1 also keeps focus, though the text is reformatted either
    ''' way.
    ''' </summary>
    Private Sub MaskEdBox1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox1.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        Dim ret As Integer
        If IsDate(MaskEdBox1.Text) = False Then
            If IsMaskDateBlank(MaskEdBox1) = False Then Cancel = True
        Else
            ret = DateCheck(MaskEdBox1) : If ret = 1 Then Cancel = True
            MaskEdBox1.Text = DateFormat(MaskEdBox1)
        End If
        eventArgs.Cancel = Cancel : ret = Nothing
    End Sub
    Private Sub MaskEdBox2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox2.TextChanged
        On Error Resume Next
        ' Any edit to a range date clears Check5. MaskEdBox4 does the same.
        Check5.CheckState = 0
    End Sub
    Private Sub MaskEdBox2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox2.Enter
        On Error Resume Next
        MaskEdBox2.SelectAll()
        MaskEdBox2.BackColor = Color.Lime
        Text20.Visible = False
        Picture3.Visible = False
        Check7.CheckState = 0
    End Sub
    Private Sub MaskEdBox2_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox2.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = CShort(eventArgs.KeyData \ &H10000)
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub MaskEdBox2_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox2.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            Sk_Fulldate(MaskEdBox2)
        End If
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub MaskEdBox2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox2.Leave
        On Error Resume Next
        MaskEdBox2.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' Same checks as MaskEdBox1. In addition, with Option1 checked and Text13 or Text14 above
    ''' zero, the bills are reloaded whether the box is blank or holds a date. For example, Text13
    ''' "0" and Text14 "250" give Val 250, so the reload runs.
    ''' </summary>
    Private Sub MaskEdBox2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox2.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        Dim ret As Integer
        If IsDate(MaskEdBox2.Text) = False Then
            If IsMaskDateBlank(MaskEdBox2) = False Then
                Cancel = True
            Else
                If Option1.Checked = True Then
                    If Val(Text13.Text) > 0 Or Val(Text14.Text) > 0 Then
                        Call Sk_GetBillsForCurrentColl(Me)
                    End If
                End If
            End If
        Else
            ' The reload below still runs when DateCheck returns 1, even though Cancel keeps focus
            ' here.
            ret = DateCheck(MaskEdBox2) : If ret = 1 Then Cancel = True
            MaskEdBox2.Text = DateFormat(MaskEdBox2)
            If Option1.Checked = True Then
                If Val(Text13.Text) > 0 Or Val(Text14.Text) > 0 Then
                    Call Sk_GetBillsForCurrentColl(Me)
                End If
            End If
        End If
        eventArgs.Cancel = Cancel : ret = Nothing
    End Sub
    ''' <summary>
    ''' Copies a valid date into the current grid cell as it is typed, and blanks the cell
    ''' otherwise.
    ''' </summary>
    Private Sub MaskEdBox3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox3.TextChanged
        On Error Resume Next
        If IsDate(MaskEdBox3.Text) = True Then
            MSHFlexGrid1.Text = MaskEdBox3.Text
        Else
            MSHFlexGrid1.Text = ""
        End If
    End Sub
    Private Sub MaskEdBox3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox3.Enter
        On Error Resume Next
        ' Keeps the grid out of the tab order while this editor is active.
        MaskEdBox3.SelectAll() : MSHFlexGrid1.TabStop = False
    End Sub
    Private Sub MaskEdBox3_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox3.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = CShort(eventArgs.KeyData \ &H10000)
        On Error Resume Next
        ' The grid move routine is chosen by the checked option. End then sends a Tab to move past
        ' the editor.
        If Option2.Checked = True Then Call Sk_MovetoGridForOldColl(Me, eventArgs)
        If Option1.Checked = True Then Call Sk_MovetoGridForCurrentColl(Me, eventArgs)
        If KeyCode = System.Windows.Forms.Keys.End Then
            SendKeys.Send(vbTab)
        End If
    End Sub
    ''' <summary>
    ''' Unlike the other date boxes, this one calls no KeyF after completing the date.
    ''' </summary>
    Private Sub MaskEdBox3_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox3.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            Sk_Fulldate(MaskEdBox3)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    ''' <summary>
    ''' Rejects a non-blank non-date but, unlike the other date boxes, skips DateCheck and only
    ''' reformats.
    ''' </summary>
    Public Sub MaskEdBox3_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox3.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        If IsDate(MaskEdBox3.Text) = False Then
            If IsMaskDateBlank(MaskEdBox3) = False Then Cancel = True
        Else
            MaskEdBox3.Text = DateFormat(MaskEdBox3)
        End If
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub MaskEdBox4_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox4.TextChanged
        On Error Resume Next
        Check5.CheckState = 0
    End Sub
    Private Sub MaskEdBox4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox4.Enter
        On Error Resume Next
        MaskEdBox4.BackColor = Color.Lime
        Text20.Visible = False
        Picture3.Visible = False
        Check7.CheckState = 0
    End Sub
    Private Sub MaskEdBox4_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox4.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = CShort(eventArgs.KeyData \ &H10000)
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub MaskEdBox4_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox4.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            Sk_Fulldate(MaskEdBox4)
        End If
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub MaskEdBox4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox4.Leave
        On Error Resume Next
        MaskEdBox4.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' Same logic as MaskEdBox2_Validating, reloading bills for the current collection under the
    ''' same conditions.
    ''' </summary>
    Private Sub MaskEdBox4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox4.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        Dim ret As Integer
        If IsDate(MaskEdBox4.Text) = False Then
            If IsMaskDateBlank(MaskEdBox4) = False Then
                Cancel = True
            Else
                If Option1.Checked = True Then
                    If Val(Text13.Text) > 0 Or Val(Text14.Text) > 0 Then
                        Call Sk_GetBillsForCurrentColl(Me)
                    End If
                End If
            End If
        Else
            ret = DateCheck(MaskEdBox4) : If ret = 1 Then Cancel = True
            MaskEdBox4.Text = DateFormat(MaskEdBox4)
            If Option1.Checked = True Then
                If Val(Text13.Text) > 0 Or Val(Text14.Text) > 0 Then
                    Call Sk_GetBillsForCurrentColl(Me)
                End If
            End If
        End If
        eventArgs.Cancel = Cancel : ret = Nothing
    End Sub
    Private Sub MSHFlexGrid1_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.ClickEvent
        On Error Resume Next
        ' With Option2 checked, columns 0–4 set the cursor for party-wise entry, and any column
        ' above 0 clears Check7, so columns 1–4 do both. Otherwise only columns 5–11 set the
        ' cursor for date-wise entry, using MaskEdBox3 as the editor.
        If Option2.Checked = True Then
            If MSHFlexGrid1.Col < 5 Then
                Call SK_SetcursorPartyWiseColl(MSHFlexGrid1, Text20, Picture3)
            End If
            If MSHFlexGrid1.Col > 0 Then Check7.CheckState = 0
        Else
            If MSHFlexGrid1.Col > 4 And MSHFlexGrid1.Col < 12 Then
                Call SK_SetcursorDateWiseColl(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
            End If
        End If
    End Sub
End Class
