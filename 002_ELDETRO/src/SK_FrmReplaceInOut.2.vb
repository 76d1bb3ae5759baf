' Event handlers for the buttons of the replace in/out form. Each button calls shared SK_ routines
' that accept, delete or total replace-in and replace-out entries, or opens a master-entry form.
' Replace-in buttons read and log the Text1, Text20, Text13, Text14 and Text18 fields under code
' 3401. Replace-out buttons use Text37, Text58, Text65, Text64 and Text60 under code 3501, with
' the same accept-then-log and confirm-delete-then-log steps. Master-entry buttons set shared
' globals or hand a target text box to SK_MasterForm before the entry form opens. Every handler
' starts with On Error Resume Next, so a failing statement is skipped and the rest of the handler
' still runs.
Imports pmsCommonNet4
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Class SK_FrmReplaceInOut
    Inherits System.Windows.Forms.Form
#Region "BUTTON EVENTS"
    ''' <summary>
    ''' Escape on a replace-out button sends focus back to Text37, the field whose text the
    ''' replace-out accept and delete write to the user log; the replace-in buttons do the same with
    ''' Text1.
    ''' </summary>
    Private Sub Command12_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Command12.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Text37.Focus()
    End Sub
    Private Sub Command12_Enter(eventSender As Object, eventArgs As EventArgs) Handles Command12.Enter
        On Error Resume Next
        ' Red marks the button that has focus; the Leave handler below restores its colour when
        ' focus moves on.
        Command12.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command12_Leave(eventSender As Object, eventArgs As EventArgs) Handles Command12.Leave
        On Error Resume Next
        ' ColorTranslator.FromOle reads &HFF00 as an OLE colour with red in the low byte, so red
        ' is 0, green is 255 and blue is 0. That is the same green as the Color.Lime that
        ' Command15 to Command18 set directly.
        Command12.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command12_MouseDown(eventSender As Object, eventArgs As MouseEventArgs) Handles Command12.MouseDown
        On Error Resume Next
        ' Clicks on the button are passed to the form-level SK_FrmReplaceInOut_MouseDown with the
        ' form as sender. X and Y go through the VB6 TwipsToPixelsX/Y helpers, the button value is
        ' multiplied by &H100000, and click count and wheel delta are fixed at 0. Every button's
        ' MouseDown below repeats this forwarding unchanged.
        Call SK_FrmReplaceInOut_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(eventArgs.Button * &H100000, System.Windows.Forms.MouseButtons), 0, CInt(VB6.TwipsToPixelsX(eventArgs.X)), CInt(VB6.TwipsToPixelsY(eventArgs.Y)), 0))
    End Sub
    Private Sub Command12_MouseMove(eventSender As Object, eventArgs As MouseEventArgs) Handles Command12.MouseMove
        On Error Resume Next
        Dim MyStr As String = String.Empty
        MyStr = "Press Alt+C or Alt+R or Click for Close Form."
        ' The balloon tooltip is requested on each MouseMove event over the button. The button's
        ' window handle anchors it, the third argument is the title, and -1 is passed for the last
        ' two arguments.
        Call ShowToolTip(Command12.Handle.ToInt32, MyStr, "REPLACE OUT", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
        MyStr = Nothing
    End Sub
#End Region
    Private Sub Command13_Click(eventSender As Object, eventArgs As EventArgs) Handles Command13.Click
        On Error Resume Next
        Dim List As New List(Of UserLogModel)
        ' Accepts the replace-out entry in mode 0, passing the replace-out other-info form and a
        ' new empty UserLogModel list. The list is then handed as it stands to the log call on the
        ' next line.
        Call SK_AcceptReplaceOutSno(Me, pmsFrmOtherInforplout, 0, List)
        ' The log runs after the accept in every case. Its action flag comes from Command2's
        ' caption, the replace-in accept button, not from Command13. With the "&" mnemonics
        ' removed, a caption of exactly "Accept" gives 1 and any other caption gives 2; for
        ' example "&Accept" becomes "Accept" and yields 1.
        Call WriteUserlog_Thread(Me.Text, Text37.Text, "REPLACE IN/OUT", Val(Text58.Text), Val(Text65.Text), Val(Text64.Text), Val(Text60.Text), "", List, IIf(Command2.Text.Replace("&", "") = "Accept", 1, 2), 3501)
    End Sub
    Private Sub Command13_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Command13.KeyDown
        On Error Resume Next
        ' Escape from the replace-out accept button returns focus to Text37, like the other
        ' out-side buttons.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Text37.Focus()
    End Sub
    Private Sub Command13_Enter(eventSender As Object, eventArgs As EventArgs) Handles Command13.Enter
        On Error Resume Next
        Command13.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command13_Leave(eventSender As Object, eventArgs As EventArgs) Handles Command13.Leave
        On Error Resume Next
        Command13.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command13_MouseDown(eventSender As Object, eventArgs As MouseEventArgs) Handles Command13.MouseDown
        On Error Resume Next
        Call SK_FrmReplaceInOut_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(eventArgs.Button * &H100000, System.Windows.Forms.MouseButtons), 0, CInt(VB6.TwipsToPixelsX(eventArgs.X)), CInt(VB6.TwipsToPixelsY(eventArgs.Y)), 0))
    End Sub
    Private Sub Command13_MouseMove(eventSender As Object, eventArgs As MouseEventArgs) Handles Command13.MouseMove
        On Error Resume Next
        Dim MyStr As String = String.Empty
        MyStr = Nothing
    End Sub
    Private Sub Command14_Click(eventSender As Object, eventArgs As EventArgs) Handles Command14.Click
        On Error Resume Next
        Dim list As New List(Of UserLogModel)
        Dim myans As MsgBoxResult
        ' Chr(13) puts the question on its own line in the message box; only a Yes answer runs the
        ' delete on the next line.
        myans = MsgBox("Delete ???" + Chr(13) + "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If myans = MsgBoxResult.Yes Then Call SK_DeleteReplaceOutSno(Me, list)
        ' This log call sits outside the If, so an entry with action 3 and code 3501 is written
        ' whether Yes or No was chosen. The list stays empty when the delete did not run.
        Call WriteUserlog_Thread("ReplaceOut Delete", Text37.Text, "REPLACE IN/OUT", Val(Text58.Text), Val(Text65.Text), Val(Text64.Text), Val(Text60.Text), "", list, 3, 3501)
        ' When the additional-info button is visible, the "RPLOUT" other-info data for the number
        ' in Text37 is saved with mode 2. It is then read back with mode 1 on the next line, in
        ' that order, after the delete or its refusal.
        If CmdAdditionalInfo.Visible = True Then asSaveOtherInfoForm(pmsFrmOtherInforplout, Text37.Text, "RPLOUT", 2)
        If CmdAdditionalInfo.Visible = True Then asReadOtherInfoForm(pmsFrmOtherInforplout, Text37.Text, "RPLOUT", 1)
        myans = CType(0, MsgBoxResult)
    End Sub
    Private Sub Command14_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Command14.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Text37.Focus()
    End Sub
    Private Sub Command14_Enter(eventSender As Object, eventArgs As EventArgs) Handles Command14.Enter
        On Error Resume Next
        Command14.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command14_Leave(eventSender As Object, eventArgs As EventArgs) Handles Command14.Leave
        On Error Resume Next
        Command14.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command14_MouseDown(eventSender As Object, eventArgs As MouseEventArgs) Handles Command14.MouseDown
        On Error Resume Next
        Call SK_FrmReplaceInOut_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(eventArgs.Button * &H100000, System.Windows.Forms.MouseButtons), 0, CInt(VB6.TwipsToPixelsX(eventArgs.X)), CInt(VB6.TwipsToPixelsY(eventArgs.Y)), 0))
    End Sub
    Private Sub Command14_MouseMove(eventSender As Object, eventArgs As MouseEventArgs) Handles Command14.MouseMove
        On Error Resume Next
        Dim MyStr As String = String.Empty
        MyStr = "Press Alt+D or Click  for Delete Record."
        Call ShowToolTip(Command14.Handle.ToInt32, MyStr, "REPLACE IN/OUT", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
        MyStr = Nothing
    End Sub
    Private Sub Command15_Click(eventSender As Object, eventArgs As EventArgs) Handles Command15.Click
        On Error Resume Next
        ' The shared NewTaxNameCre flag and the "SALE" choice in Form19's combo4 are both set
        ' before SK_MasterForm opens Form19. Text24 is passed as the target text box, and 1 as the
        ' third argument.
        pms.NewTaxNameCre = 1
        Form19.combo4.Text = "SALE"
        Call SK_MasterForm(Text24, Form19, 1)
    End Sub
    Private Sub Command15_Enter(eventSender As Object, eventArgs As EventArgs) Handles Command15.Enter
        On Error Resume Next
        ' Command15 to Command18 use Color.Red and Color.Lime directly instead of the FromOle
        ' value the other buttons use.
        Command15.BackColor = Color.Red
    End Sub
    Private Sub Command15_Leave(eventSender As Object, eventArgs As EventArgs) Handles Command15.Leave
        On Error Resume Next
        Command15.BackColor = Color.Lime
    End Sub
    Private Sub Command15_MouseDown(eventSender As Object, eventArgs As MouseEventArgs) Handles Command15.MouseDown
        On Error Resume Next
        Call SK_FrmReplaceInOut_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(eventArgs.Button * &H100000, System.Windows.Forms.MouseButtons), 0, CInt(VB6.TwipsToPixelsX(eventArgs.X)), CInt(VB6.TwipsToPixelsY(eventArgs.Y)), 0))
    End Sub
    Private Sub Command16_Click(eventSender As Object, eventArgs As EventArgs) Handles Command16.Click
        On Error Resume Next
        Dim frm3 As New PmsConversionNet4.Main With {
            .G_conJK = G_Con,
            .Mytable328JK = Mytable328
        }
        ' A new godown master form is created on every click and opened through SK_MasterForm with
        ' Text41 as its target; Command18 does the same for Text40.
        Dim CHILDfrm16 As New PmsConversionNet4.pmsgodownmaster
        Call SK_MasterForm(Text41, CHILDfrm16, 1)
    End Sub
    Private Sub Command16_Enter(eventSender As Object, eventArgs As EventArgs) Handles Command16.Enter
        On Error Resume Next
        Command16.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command16_Leave(eventSender As Object, eventArgs As EventArgs) Handles Command16.Leave
        On Error Resume Next
        Command16.BackColor = Color.Lime
    End Sub
    Private Sub Command16_MouseDown(eventSender As Object, eventArgs As MouseEventArgs) Handles Command16.MouseDown
        On Error Resume Next
        Call SK_FrmReplaceInOut_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(eventArgs.Button * &H100000, System.Windows.Forms.MouseButtons), 0, CInt(VB6.TwipsToPixelsX(eventArgs.X)), CInt(VB6.TwipsToPixelsY(eventArgs.Y)), 0))
    End Sub
    Private Sub Command16_MouseMove(eventSender As Object, eventArgs As MouseEventArgs) Handles Command16.MouseMove
        On Error Resume Next
        Dim MyStr As String = String.Empty
        MyStr = "Press Enter or Click for Create New godown."
        ' The title reads "REPLACE IN", so this godown button belongs to the replace-in side,
        ' while Command18 carries no tooltip.
        Call ShowToolTip(Command16.Handle.ToInt32, MyStr, "REPLACE IN", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
        MyStr = Nothing
    End Sub
    Private Sub Command17_Click(eventSender As Object, eventArgs As EventArgs) Handles Command17.Click
        On Error Resume Next
        pms.NewTaxNameCre = 1
        ' Same steps as Command15, targeting Text46 instead of Text24; Form19 is the same shared
        ' instance, so its combo4 is reset to "SALE" on each click.
        Form19.combo4.Text = "SALE"
        Call SK_MasterForm(Text46, Form19, 1)
    End Sub
    Private Sub Command17_Enter(eventSender As Object, eventArgs As EventArgs) Handles Command17.Enter
        On Error Resume Next
        Command17.BackColor = Color.Red
    End Sub
    Private Sub Command17_Leave(eventSender As Object, eventArgs As EventArgs) Handles Command17.Leave
        On Error Resume Next
        Command17.BackColor = Color.Lime
    End Sub
    Private Sub Command17_MouseDown(eventSender As Object, eventArgs As MouseEventArgs) Handles Command17.MouseDown
        On Error Resume Next
        Call SK_FrmReplaceInOut_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(eventArgs.Button * &H100000, System.Windows.Forms.MouseButtons), 0, CInt(VB6.TwipsToPixelsX(eventArgs.X)), CInt(VB6.TwipsToPixelsY(eventArgs.Y)), 0))
    End Sub
    Private Sub Command17_MouseMove(eventSender As Object, eventArgs As MouseEventArgs) Handles Command17.MouseMove
        On Error Resume Next
        Dim MyStr As String = String.Empty
        MyStr = "Press Enter or Click for Create New Tax Paln."
        Call ShowToolTip(Command17.Handle.ToInt32, MyStr, "REPLACE OUT", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
        MyStr = Nothing
    End Sub
    Private Sub Command18_Click(eventSender As Object, eventArgs As EventArgs) Handles Command18.Click
        On Error Resume Next
        Dim frm3 As New PmsConversionNet4.Main With {
            .G_conJK = G_Con,
            .Mytable328JK = Mytable328
        }
        Dim CHILDfrm16 As New PmsConversionNet4.pmsgodownmaster
        ' Text40 is the target here, against Text41 for Command16; otherwise the two handlers
        ' match line for line.
        Call SK_MasterForm(Text40, CHILDfrm16, 1)
    End Sub
    Private Sub Command18_Enter(eventSender As Object, eventArgs As EventArgs) Handles Command18.Enter
        On Error Resume Next
        Command18.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command18_Leave(eventSender As Object, eventArgs As EventArgs) Handles Command18.Leave
        On Error Resume Next
        Command18.BackColor = Color.Lime
    End Sub
    Private Sub Command18_MouseDown(eventSender As Object, eventArgs As MouseEventArgs) Handles Command18.MouseDown
        On Error Resume Next
        Call SK_FrmReplaceInOut_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(eventArgs.Button * &H100000, System.Windows.Forms.MouseButtons), 0, CInt(VB6.TwipsToPixelsX(eventArgs.X)), CInt(VB6.TwipsToPixelsY(eventArgs.Y)), 0))
    End Sub
    Private Sub Command18_MouseMove(eventSender As Object, eventArgs As MouseEventArgs) Handles Command18.MouseMove
        On Error Resume Next
        Dim MyStr As String = String.Empty
        MyStr = Nothing
    End Sub
#Region "ACCEPT BUTTON"
    Private Sub Command2_Click(eventSender As Object, eventArgs As EventArgs) Handles Command2.Click
        On Error Resume Next
        Dim List As New List(Of UserLogModel)
        ' Accepts the replace-in entry in mode 0 with the replace-in other-info form. The list it
        ' receives is then logged under code 3401 with Text1 and the numeric values of Text20,
        ' Text13, Text14 and Text18.
        Call SK_AcceptReplaceInSno(Me, pmsFrmOtherInforplin, 0, List)
        ' The 1-or-2 action flag uses the same Command2 caption test as the replace-out accept;
        ' Val turns a blank or non-numeric field into 0.
        Call WriteUserlog_Thread(Me.Text, Text1.Text, "REPLACE IN/OUT", Val(Text20.Text), Val(Text13.Text), Val(Text14.Text), Val(Text18.Text), "", List, IIf(Command2.Text.Replace("&", "") = "Accept", 1, 2), 3401)
    End Sub
    Private Sub Command2_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next
        ' Escape returns to Text1, the replace-in counterpart of Text37.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Text1.Focus()
    End Sub
    Private Sub Command2_Enter(eventSender As Object, eventArgs As EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command2_Leave(eventSender As Object, eventArgs As EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command2_MouseDown(eventSender As Object, eventArgs As MouseEventArgs) Handles Command2.MouseDown
        On Error Resume Next
        Call SK_FrmReplaceInOut_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(eventArgs.Button * &H100000, System.Windows.Forms.MouseButtons), 0, CInt(VB6.TwipsToPixelsX(eventArgs.X)), CInt(VB6.TwipsToPixelsY(eventArgs.Y)), 0))
    End Sub
    Private Sub Command2_MouseMove(eventSender As Object, eventArgs As MouseEventArgs) Handles Command2.MouseMove
        On Error Resume Next
        Dim MyStr As String = String.Empty
    End Sub
#End Region
#Region "DELT BUTTON"
    Private Sub Command3_Click(eventSender As Object, eventArgs As EventArgs) Handles Command3.Click
        On Error Resume Next
        Dim list As New List(Of UserLogModel)
        Dim myans As MsgBoxResult
        ' The replace-in delete follows the same order as Command14: confirm, delete only on Yes,
        ' then always log action 3, here under 3401.
        myans = MsgBox("Delete ???" + Chr(13) + "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If myans = MsgBoxResult.Yes Then Call SK_DeleteReplaceInSno(Me, list)
        Call WriteUserlog_Thread("ReplaceIn Delete", Text1.Text, "REPLACE IN/OUT", Val(Text20.Text), Val(Text13.Text), Val(Text14.Text), Val(Text18.Text), "", list, 3, 3401)
        ' The "RPLIN" other-info data is saved with mode 2 and then read with mode 1, only while
        ' cmdAddlInfo is visible; it is keyed by Text1.
        If cmdAddlInfo.Visible = True Then asSaveOtherInfoForm(pmsFrmOtherInforplin, Text1.Text, "RPLIN", 2)
        If cmdAddlInfo.Visible = True Then asReadOtherInfoForm(pmsFrmOtherInforplin, Text1.Text, "RPLIN", 1)
        myans = CType(0, MsgBoxResult)
    End Sub
    Private Sub Command3_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Command3.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Text1.Focus()
    End Sub
    Private Sub Command3_Enter(eventSender As Object, eventArgs As EventArgs) Handles Command3.Enter
        On Error Resume Next
        Command3.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command3_Leave(eventSender As Object, eventArgs As EventArgs) Handles Command3.Leave
        On Error Resume Next
        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command3_MouseDown(eventSender As Object, eventArgs As MouseEventArgs) Handles Command3.MouseDown
        On Error Resume Next
        Call SK_FrmReplaceInOut_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(eventArgs.Button * &H100000, System.Windows.Forms.MouseButtons), 0, CInt(VB6.TwipsToPixelsX(eventArgs.X)), CInt(VB6.TwipsToPixelsY(eventArgs.Y)), 0))
    End Sub
    Private Sub Command3_MouseMove(eventSender As Object, eventArgs As MouseEventArgs) Handles Command3.MouseMove
        On Error Resume Next
        Dim MyStr As String = String.Empty
    End Sub
#End Region
#Region "OP_REPLACEIN_SELECTITEM"
    Private Sub Command4_Click(eventSender As Object, eventArgs As EventArgs) Handles Command4.Click
        On Error Resume Next
        ' Replace-in product totals are recomputed before SK_FillReplIndetailgrid fills the
        ' replace-in detail grid, in the same order Command10 uses for the out side.
        Call Sk_RplInProdTotal(Me)
        Call SK_FillReplIndetailgrid(Me)
    End Sub
    Private Sub Command4_Enter(eventSender As Object, eventArgs As EventArgs) Handles Command4.Enter
        On Error Resume Next
        Command4.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command4_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Command4.KeyDown
        On Error Resume Next
        ' This button answers PageUp rather than Escape, moving back to Text43.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then Text43.Focus()
    End Sub
    Private Sub Command4_Leave(eventSender As Object, eventArgs As EventArgs) Handles Command4.Leave
        On Error Resume Next
        Command4.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command4_MouseDown(eventSender As Object, eventArgs As MouseEventArgs) Handles Command4.MouseDown
        On Error Resume Next
        Call SK_FrmReplaceInOut_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(eventArgs.Button * &H100000, System.Windows.Forms.MouseButtons), 0, CInt(VB6.TwipsToPixelsX(eventArgs.X)), CInt(VB6.TwipsToPixelsY(eventArgs.Y)), 0))
    End Sub
    Private Sub Command4_MouseMove(eventSender As Object, eventArgs As MouseEventArgs) Handles Command4.MouseMove
        On Error Resume Next
        Dim MyStr As String = String.Empty
    End Sub
#End Region
#Region "PRODUCT_BUTTON"
    Private Sub Command5_Click(eventSender As Object, eventArgs As EventArgs) Handles Command5.Click
        On Error Resume Next
        ' ProductCre and globalPrdCtr are shared globals set before the product-entry menu handler
        ' is called directly with a Nothing sender. Text38 is the control stored in globalPrdCtr.
        ProductCre = 1
        globalPrdCtr = Text38
        MDIForm1.mnuprdent_Click(Nothing, New EventArgs())
    End Sub
    Private Sub Command5_Enter(eventSender As Object, eventArgs As EventArgs) Handles Command5.Enter
        On Error Resume Next
        Command5.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command5_Leave(eventSender As Object, eventArgs As EventArgs) Handles Command5.Leave
        On Error Resume Next
        Command5.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command5_MouseDown(eventSender As Object, eventArgs As MouseEventArgs) Handles Command5.MouseDown
        On Error Resume Next
        Call SK_FrmReplaceInOut_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(eventArgs.Button * &H100000, System.Windows.Forms.MouseButtons), 0, CInt(VB6.TwipsToPixelsX(eventArgs.X)), CInt(VB6.TwipsToPixelsY(eventArgs.Y)), 0))
    End Sub
    Private Sub Command5_MouseMove(eventSender As Object, eventArgs As MouseEventArgs) Handles Command5.MouseMove
        On Error Resume Next
        Dim MyStr As String = String.Empty
        MyStr = "To Add New Product Click Here."
        Call ShowToolTip(Command5.Handle.ToInt32, MyStr, "REPLACE IN", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
        MyStr = Nothing
    End Sub
#End Region
#Region "SUNDRY_BUTTON"
    Private Sub Command6_Click(eventSender As Object, eventArgs As EventArgs) Handles Command6.Click
        On Error Resume Next
        ' ToChild gets this form's handle and Form16's handle before anything else. The
        ' flag-plus-target pattern of Command5 then follows with PartyCre and Text26, and the
        ' party-entry menu handler is invoked.
        Call ToChild(Handle.ToInt32, Form16.Handle.ToInt32)
        PartyCre = 1
        globalPartyCtr = Text26
        MDIForm1.mnupartyent_Click(Nothing, New EventArgs())
        ' The party type is written into Form16's Combo2 only after the menu handler has returned.
        Form16.Combo2.Text = "PARTY(Sundry Deb) 1"
    End Sub
    Private Sub Command6_Enter(eventSender As Object, eventArgs As EventArgs) Handles Command6.Enter
        On Error Resume Next
        Command6.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command6_Leave(eventSender As Object, eventArgs As EventArgs) Handles Command6.Leave
        On Error Resume Next
        Command6.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command6_MouseDown(eventSender As Object, eventArgs As MouseEventArgs) Handles Command6.MouseDown
        On Error Resume Next
        Call SK_FrmReplaceInOut_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(eventArgs.Button * &H100000, System.Windows.Forms.MouseButtons), 0, CInt(VB6.TwipsToPixelsX(eventArgs.X)), CInt(VB6.TwipsToPixelsY(eventArgs.Y)), 0))
    End Sub
    Private Sub Command6_MouseMove(eventSender As Object, eventArgs As MouseEventArgs) Handles Command6.MouseMove
        On Error Resume Next
        Dim MyStr As String = String.Empty
    End Sub
#End Region

    Private Sub Command7_Click(eventSender As Object, eventArgs As EventArgs) Handles Command7.Click
        On Error Resume Next
        ' Calls the replace-in accept with mode 1 and Nothing instead of a list, and writes no
        ' user log, unlike the mode 0 path of Command2.
        Call SK_AcceptReplaceInSno(Me, pmsFrmOtherInforplin, 1, Nothing)
    End Sub
    Private Sub Command7_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Command7.KeyDown
        On Error Resume Next
        ' The Escape target depends on the active tab: index 0 focuses Text1 and index 1 focuses
        ' Text37. Any other index leaves focus where it is.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If SSTab1.SelectedIndex = 0 Then Text1.Focus()
            If SSTab1.SelectedIndex = 1 Then Text37.Focus()
        End If
    End Sub
    Private Sub Command7_Enter(eventSender As Object, eventArgs As EventArgs) Handles Command7.Enter
        On Error Resume Next
        Command7.BackColor = Color.Red
    End Sub
    Private Sub Command7_Leave(eventSender As Object, eventArgs As EventArgs) Handles Command7.Leave
        On Error Resume Next
        Command7.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub

    Private Sub cmdAddlInfo_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdAddlInfo.Click
        On Error Resume Next
        ' The button becomes a tab stop from its first click onward.
        cmdAddlInfo.TabStop = True
        ' The same "RPLIN" other-info form that the replace-in save and delete write and read.
        pmsFrmOtherInforplin.lblOtherInfoType.Text = "RPLIN"
        ' ShowDialog is modal, so the Focus call on the dialog's Text1 runs only after the dialog
        ' has been closed.
        pmsFrmOtherInforplin.ShowDialog()
        pmsFrmOtherInforplin.Text1.Focus()
    End Sub
    Private Sub cmdAddlInfo_Enter(eventSender As Object, eventArgs As EventArgs) Handles cmdAddlInfo.Enter
        On Error Resume Next
        cmdAddlInfo.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub cmdAddlInfo_Leave(eventSender As Object, eventArgs As EventArgs) Handles cmdAddlInfo.Leave
        On Error Resume Next
        cmdAddlInfo.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub

    ''' <summary>
    ''' OK of the replace-out line: the replace-in OK (Command4) for the out side, totals first and
    ''' then the replace-out detail grid.
    ''' </summary>
    Private Sub Command10_Click(eventSender As Object, eventArgs As EventArgs) Handles Command10.Click
        On Error Resume Next
        Call Sk_RplOutProdTotal(Me)
        Call SK_FillReplOutdetailgrid(Me)
    End Sub
    Private Sub Command10_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Command10.KeyDown
        On Error Resume Next
        ' PageUp steps back to the replace-out product (Text53), the field the out entries jump to.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then Text53.Focus()
    End Sub
    Private Sub Command10_MouseDown(eventSender As Object, eventArgs As MouseEventArgs) Handles Command10.MouseDown
        On Error Resume Next
        Call SK_FrmReplaceInOut_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(eventArgs.Button * &H100000, System.Windows.Forms.MouseButtons), 0, CInt(VB6.TwipsToPixelsX(eventArgs.X)), CInt(VB6.TwipsToPixelsY(eventArgs.Y)), 0))
    End Sub

    Private Sub CommandButton_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Enter
        On Error Resume Next
        ' The focused button turns Red and turns back on Leave, as for Command12 to Command14.
        CType(eventSender, System.Windows.Forms.Button).BackColor = System.Drawing.Color.Red
    End Sub
    ''' <summary>
    ''' This shared pair is wired by Handles to Command10 only; every other button keeps its own
    ''' Enter and Leave handlers with the same colours.
    ''' </summary>
    Private Sub CommandButton_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Leave
        On Error Resume Next
        CType(eventSender, System.Windows.Forms.Button).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
End Class
