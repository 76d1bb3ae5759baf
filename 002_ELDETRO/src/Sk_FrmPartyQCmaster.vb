' Lets the user lay out a form of controls for a QC master record and edit the properties of each
' one. Tool buttons choose which kind of control to place. They write a type code into Text7 and
' move the orange highlight onto the chosen button. Entering a combo from the Combo1 array fills
' the property panels from that combo, and it records "CMB" in Cont and the array index in Ind.
' Combo3, Combo4, Combo5 and Command4 later read Cont and Ind, so a combo must gain focus before
' its link detail can be saved or the combo deleted.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class Sk_FrmPartyQCmaster
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only sets the shared CMBDrag flag. The parameters are ByRef in the old array-event style and
    ''' are not read here.
    ''' </summary>
    Private Sub Combo1_DragOver(ByRef Index As Short, ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single, ByRef State As Short)
        On Error Resume Next
        CMBDrag = True
    End Sub
    ''' <summary>
    ''' Fills the property panels from the combo that just gained focus and makes it the current
    ''' control for later link-detail edits and deletion. On Error Resume Next means a failing step
    ''' is skipped and the rest still runs.
    ''' </summary>
    Private Sub Combo1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.Enter
        On Error Resume Next
        Dim Index As Integer = Combo1.GetIndex(eventSender)
        Dim result As Object
        Dim ModeStr As String = String.Empty
        Picture4.Visible = False
        Label17.Enabled = True
        Text20.Enabled = True
        Label18.Enabled = True
        Text21.Enabled = True
        ' While a combo holds focus its text is "1", and Combo1_Leave sets it back to "0". Text8
        ' below is read after this assignment, so it shows the new "1" and not the text the combo
        ' had before.
        Combo1(Index).Text = 1
        ModeStr = Combo1(Index).Name
        ' Starts a copy drag that carries the array index. The effect it returns is shown in
        ' Combo2 next to the combo's name, for example "Combo1(Copy)" when the drop is copied.
        result = Combo1(Index).DoDragDrop(Index, System.Windows.Forms.DragDropEffects.Copy)
        Label6.Text = " Text"
        Combo2.Text = ModeStr & "(" & result & ")"


        Label13.Enabled = False
        Text14.Enabled = False
        ' These two shared fields are what Combo3/4/5_Leave and Command4_Click read, so they must
        ' be set before any of those run.
        Cont = "CMB"
        Ind = Index
        Text8.Text = Combo1(Index).Text
        ' Positions are shown in twips rather than pixels. At 96 DPI one pixel is 15 twips, so a
        ' combo at Left = 40 px shows 600.
        Text9.Text = VB6.PixelsToTwipsX(Combo1(Index).Left)
        Text10.Text = VB6.PixelsToTwipsY(Combo1(Index).Top)
        Text11.Text = VB6.PixelsToTwipsY(Combo1(Index).Height)

        Text12.Text = VB6.PixelsToTwipsX(Combo1(Index).Width)

        Text21.Text = Combo1(Index).TabIndex
        ' The control array here is treated as 1-based while List13 is 0-based, so combo index 3
        ' reads list entry 2.
        Text20.Text = VB6.GetItemString(List13, Index - 1)
        ' Runs after Ind is set, because the link detail is looked up by that index.
        Call Sk_GetCmbLinkDetail(Ind)
        ' The button caption doubles as the panel state: "Hide Properties Window" means the panels
        ' are already open, so the combo panel is shown as well.
        If Command13.Text = "Hide Properties Window" Then
            Picture3.Visible = True
            ' The combo panel starts at 3900 twips, just below Picture2, which runs from 1680 to
            ' 1680 + 2235 = 3915 twips. The two panels therefore overlap by 15 twips, about one
            ' pixel at 96 DPI.
            Picture3.Top = VB6.TwipsToPixelsY(3900)
            Picture3.Left = VB6.TwipsToPixelsX(8880)
            Picture3.Height = VB6.TwipsToPixelsY(915)
            Picture3.Width = VB6.TwipsToPixelsX(2775)
            Picture3.BringToFront()
        End If
        Index = Nothing
        result = Nothing
        ModeStr = Nothing
    End Sub
    Private Sub Combo1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.Leave
        On Error Resume Next
        Dim Index As Integer = Combo1.GetIndex(eventSender)
        ' Puts the combo's text back to "0" when focus leaves, the pair of the "1" set on Enter.
        Combo1(Index).Text = 0
        Index = Nothing
    End Sub
    ''' <summary>
    ''' Passes the trimmed name in Combo3 to Sk_GetTableFields twice, once with Combo4 and once with
    ''' Combo5, so that both field boxes follow the same selection.
    ''' </summary>
    Private Sub Combo3_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.SelectedIndexChanged
        On Error Resume Next
        Call Sk_GetTableFields(Combo3.Text.Trim, Combo4)
        Call Sk_GetTableFields(Combo3.Text.Trim, Combo5)
    End Sub
    Private Sub Combo3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.Enter
        On Error Resume Next
        ' Selects all existing text on entry so that typing replaces the value instead of adding
        ' to it.
        Combo3.SelectAll()
    End Sub
    Private Sub Combo3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.Leave
        On Error Resume Next
        ' Saves the link detail only when the last control entered was a combo. Ind then still
        ' holds that combo's index, which is the record the detail is written to.
        If Cont = "CMB" Then
            Call Sk_SetCmbLinkDetail(Ind)
        End If
    End Sub

    Private Sub Combo4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo4.Enter
        On Error Resume Next
        Combo4.SelectAll()
    End Sub
    Private Sub Combo4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo4.Leave
        On Error Resume Next
        ' Same save rule as Combo3_Leave: any change in this box is written for combo Ind, but
        ' only while Cont is "CMB".
        If Cont = "CMB" Then
            Call Sk_SetCmbLinkDetail(Ind)
        End If
    End Sub
    Private Sub Combo5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo5.Enter
        On Error Resume Next
        Combo5.SelectAll()
    End Sub
    Private Sub Combo5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo5.Leave
        On Error Resume Next
        ' Same save rule as Combo3 and Combo4, so whichever of the three boxes is left last
        ' triggers the write.
        If Cont = "CMB" Then
            Call Sk_SetCmbLinkDetail(Ind)
        End If
    End Sub
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Dim MsgResult As MsgBoxResult
        ' Chr(13) breaks the prompt onto two lines. The delete runs only when the user answers
        ' Yes, and any other answer leaves the record alone.
        MsgResult = MsgBox("Delete ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
        If MsgResult = MsgBoxResult.Yes Then
            Call SK_DeleteQCmasterno()
        End If
        MsgResult = Nothing
    End Sub
    Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        On Error Resume Next
        ' As an OLE colour &H80FF is read as blue-green-red, giving red FF and green 80, which is
        ' orange. It marks the focused button, and &HFF00 (pure green) is the normal colour
        ' restored on Leave.
        Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
    End Sub
    Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
        On Error Resume Next
        ' Escape on any action button sends focus back to Text1 without doing the button's action.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Chooses the combo tool. It ticks Check1, highlights this button and writes "CMB" into Text7.
    ''' Every other tool button that still shows the orange highlight is set back to green, so only
    ''' one tool looks selected.
    ''' </summary>
    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        On Error Resume Next
        Check1.CheckState = System.Windows.Forms.CheckState.Checked
        Command10.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
        Text7.Text = "CMB"
        ' Each check compares the OLE value of the current colour with orange, so only buttons
        ' that are exactly orange are reset. Any other colour is left untouched.
        If System.Drawing.ColorTranslator.ToOle(Command6.BackColor) = &H80FF Then
            Command6.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
        If System.Drawing.ColorTranslator.ToOle(Command7.BackColor) = &H80FF Then
            Command7.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
        If System.Drawing.ColorTranslator.ToOle(Command8.BackColor) = &H80FF Then
            Command8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
        If System.Drawing.ColorTranslator.ToOle(Command9.BackColor) = &H80FF Then
            Command9.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
        If System.Drawing.ColorTranslator.ToOle(Command11.BackColor) = &H80FF Then
            Command11.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
        If System.Drawing.ColorTranslator.ToOle(Command15.BackColor) = &H80FF Then
            Command15.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
        If System.Drawing.ColorTranslator.ToOle(Command16.BackColor) = &H80FF Then
            Command16.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
    End Sub
    ''' <summary>
    ''' Chooses the grid tool with code "MSH". It follows the same pattern as Command10, with
    ''' Command10 now among the buttons reset instead of this one.
    ''' </summary>
    Private Sub Command11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command11.Click
        On Error Resume Next
        Check1.CheckState = System.Windows.Forms.CheckState.Checked
        Command11.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
        Text7.Text = "MSH"
        If System.Drawing.ColorTranslator.ToOle(Command6.BackColor) = &H80FF Then
            Command6.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
        If System.Drawing.ColorTranslator.ToOle(Command7.BackColor) = &H80FF Then
            Command7.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
        If System.Drawing.ColorTranslator.ToOle(Command8.BackColor) = &H80FF Then
            Command8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
        If System.Drawing.ColorTranslator.ToOle(Command9.BackColor) = &H80FF Then
            Command9.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
        If System.Drawing.ColorTranslator.ToOle(Command10.BackColor) = &H80FF Then
            Command10.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
        If System.Drawing.ColorTranslator.ToOle(Command15.BackColor) = &H80FF Then
            Command15.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
        If System.Drawing.ColorTranslator.ToOle(Command16.BackColor) = &H80FF Then
            Command16.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
    End Sub

    ''' <summary>
    ''' Clears the control list and sets all seven id counters back to 1, so the next control of
    ''' each type is numbered from 1 again. Command2 passes these counters on.
    ''' </summary>
    Private Sub Command12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command12.Click
        On Error Resume Next
        Call Sk_ClearCtrlList()
        MTxtId = 1
        TxtId = 1
        LblId = 1
        MskId = 1
        CmbId = 1
        CmdId = 1
        MshId = 1
        Picture3.Visible = False
        Picture2.Visible = False
        Picture4.Visible = False
        ' Resets the toggle caption to match the hidden panels, so the next Command13 click shows
        ' them again.
        Command13.Text = "Show Properties Window"
    End Sub

    ''' <summary>
    ''' Toggles the property panels, using the button caption as the only record of whether they are
    ''' open. Picture2 always opens. Picture3 is added only when the current control is a combo, and
    ''' Picture4 only when it is a grid.
    ''' </summary>
    Private Sub Command13_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command13.Click
        On Error Resume Next
        If Command13.Text = "Show Properties Window" Then
            If Cont = "CMB" Then
                Picture3.Visible = True
                Picture3.Top = VB6.TwipsToPixelsY(3900)
                Picture3.Left = VB6.TwipsToPixelsX(8880)
                Picture3.Height = VB6.TwipsToPixelsY(915)
                Picture3.Width = VB6.TwipsToPixelsX(2775)
                Picture3.BringToFront()
            End If

            If Cont = "MSH" Then
                Picture4.Visible = True
                Picture4.Top = VB6.TwipsToPixelsY(3900)
                Picture4.Left = VB6.TwipsToPixelsX(8880)
                ' The grid panel sits at the same spot as the combo panel but is 60 twips taller
                ' (975 against 915). Only one of the two is shown, chosen by Cont.
                Picture4.Height = VB6.TwipsToPixelsY(975)
                Picture4.Width = VB6.TwipsToPixelsX(2775)
                Picture4.BringToFront()
            End If
            Picture2.Visible = True
            Picture2.Top = VB6.TwipsToPixelsY(1680)
            Picture2.Left = VB6.TwipsToPixelsX(8880)
            Picture2.Height = VB6.TwipsToPixelsY(2235)
            Picture2.Width = VB6.TwipsToPixelsX(2775)
            Picture2.BringToFront()
            Command13.Text = "Hide Properties Window"
        Else
            ' Hiding closes all three panels whatever Cont is, so no panel is left open by a
            ' change of current control.
            Picture2.Visible = False
            Picture3.Visible = False
            Picture4.Visible = False
            Command13.Text = "Show Properties Window"
        End If
    End Sub
    Private Sub Command14_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command14.Click
        On Error Resume Next

        ' Opens the file dialog in the WArea folder, filtered to *.Rpt files. The chosen path is
        ' copied into Text22 and focus moves there.
        CommonDialog1Open.InitialDirectory = WArea
        CommonDialog1Open.Filter = "Report File (*.Rpt)|*.Rpt"
        CommonDialog1Open.FilterIndex = 2
        CommonDialog1Open.ShowDialog()
        Text22.Text = CommonDialog1Open.FileName
        Text22.Focus()
    End Sub
    Private Sub Command14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command14.Enter
        On Error Resume Next
        Command14.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
    End Sub
    Private Sub Command14_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command14.Leave
        On Error Resume Next
        Command14.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command14_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command14.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub
    Private Sub Command15_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command15.Click
        On Error Resume Next
        Check1.CheckState = System.Windows.Forms.CheckState.Checked
        Command15.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
        Text7.Text = "TMASK"
        If System.Drawing.ColorTranslator.ToOle(Command6.BackColor) = &H80FF Then
            Command6.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
        If System.Drawing.ColorTranslator.ToOle(Command7.BackColor) = &H80FF Then
            Command7.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
        If System.Drawing.ColorTranslator.ToOle(Command8.BackColor) = &H80FF Then
            Command8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
        If System.Drawing.ColorTranslator.ToOle(Command10.BackColor) = &H80FF Then
            Command10.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
        If System.Drawing.ColorTranslator.ToOle(Command11.BackColor) = &H80FF Then
            Command11.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
        If System.Drawing.ColorTranslator.ToOle(Command9.BackColor) = &H80FF Then
            Command9.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
        If System.Drawing.ColorTranslator.ToOle(Command16.BackColor) = &H80FF Then
            Command16.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
    End Sub

    Private Sub Command16_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command16.Click
        On Error Resume Next
        Check1.CheckState = System.Windows.Forms.CheckState.Checked
        Command16.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
        Text7.Text = "MTXT"
        If System.Drawing.ColorTranslator.ToOle(Command6.BackColor) = &H80FF Then
            Command6.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
        If System.Drawing.ColorTranslator.ToOle(Command8.BackColor) = &H80FF Then
            Command8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
        If System.Drawing.ColorTranslator.ToOle(Command9.BackColor) = &H80FF Then
            Command9.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
        If System.Drawing.ColorTranslator.ToOle(Command10.BackColor) = &H80FF Then
            Command10.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
        If System.Drawing.ColorTranslator.ToOle(Command11.BackColor) = &H80FF Then
            Command11.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
        If System.Drawing.ColorTranslator.ToOle(Command15.BackColor) = &H80FF Then
            Command15.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
        If System.Drawing.ColorTranslator.ToOle(Command7.BackColor) = &H80FF Then
            Command7.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
    End Sub
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        ' Hands the seven per-type id counters to the accept routine. The argument order, starting
        ' with TxtId and ending with MTxtId, must match that routine's parameters and differs from
        ' the order in which Command12 resets them.
        Call SK_AcceptQCmasterno(TxtId, LblId, MskId, CmbId, CmdId, MshId, MTxtId)
    End Sub
    Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
    End Sub
    Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Dim MsgResult As MsgBoxResult
        ' Check2 decides whether closing needs a Yes/No confirmation. Without it the form closes
        ' at once.
        If Check2.Checked = True Then
            MsgResult = MsgBox("Close ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
            If MsgResult = MsgBoxResult.Yes Then
                Close()
            End If
        Else
            ' Turns off automatic validation before closing, so validation handlers on the focused
            ' control do not run as the form closes.
            AutoValidate = System.Windows.Forms.AutoValidate.Disable
            Close()
        End If
        MsgResult = Nothing
    End Sub
    Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
        On Error Resume Next
        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
    End Sub
    Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
        On Error Resume Next
        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Deletes the current control chosen by Cont and Ind. Each type has its own control array and
    ''' its own list (List2 labels, List1 text boxes, List16 "MTXT" boxes, List3 combos, List4
    ''' buttons, List5 masked boxes, List6 grids). Nothing is unloaded unless Sk_Ctrllist first
    ''' confirms that the index is in that type's list.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        On Error Resume Next
        If Cont = "LBL" Then
            If Sk_Ctrllist(Ind, List2) Then
                Label5.Unload(Ind)
                Call Sk_RemoveCtrlList(Ind, List2)
            End If
        End If

        If Cont = "TXT" Then
            If Sk_Ctrllist(Ind, List1) Then
                Text5.Unload(Ind)
                Call Sk_RemoveCtrlList(Ind, List1)
            End If
        End If

        If Cont = "MTXT" Then
            If Sk_Ctrllist(Ind, List16) Then
                Text24.Unload(Ind)
                Call Sk_RemoveCtrlList(Ind, List16)
            End If
        End If

        If Cont = "CMB" Then
            If Sk_Ctrllist(Ind, List3) Then
                ' For a combo the control is unloaded first, then its link detail is deleted, and
                ' only then is the index taken out of List3.
                Combo1.Unload(Ind)
                Call Sk_DelCmbLinkDetail(Ind)
                Call Sk_RemoveCtrlList(Ind, List3)
            End If
        End If

        If Cont = "CMD" Then
            If Sk_Ctrllist(Ind, List4) Then
                Command5.Unload(Ind)
                Call Sk_RemoveCtrlList(Ind, List4)
            End If
        End If

        If Cont = "MSK" Then
            If Sk_Ctrllist(Ind, List5) Then
                MaskEdBox1.Unload(Ind)
                Call Sk_RemoveCtrlList(Ind, List5)
            End If
        End If

        If Cont = "MSH" Then
            If Sk_Ctrllist(Ind, List6) Then
                ' A grid also has its fixed-row detail deleted before its index leaves List6,
                ' matching the combo order above.
                MSHFlexGrid1.Unload(Ind)
                Call Sk_DelMshFixedDetail(Ind)
                Call Sk_RemoveCtrlList(Ind, List6)
            End If
        End If

        ' All panels close after a delete and the caption is reset, so no panel is left showing
        ' properties of the removed control.
        Picture3.Visible = False
        Picture2.Visible = False
        Picture4.Visible = False
        Command13.Text = "Show Properties Window"
    End Sub
End Class
