' Event handlers for a form that works as a layout designer for QCmaster records. Picture7 is the
' design surface: when Check1 is armed, releasing the mouse on it creates a new control of the
' kind coded in Text7 at the pointer. That new control's index is recorded in list boxes, and the
' counter for that kind moves on. Text1 holds the record number, which the Up and Down keys step
' through against the QCmaster table over the ADODB connection pms.G_Con. Text14 to Text17 apply
' alignment and grid sizes to the control picked by the shared Cont kind code and Ind index. The
' per-kind counters (TxtId, LblId, CmbId, CmdId, MskId, MshId, MTxtId) are shared state between
' placement here and SK_GetPrevQCmasterno.
Option Strict Off
Option Explicit On
Imports ADODB
Imports DateFormatDll
Imports System.Data.SqlClient
Imports System.Windows.Forms

Partial Friend Class Sk_FrmPartyQCmaster
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' The pointer position is taken as pixels, turned into twips, then turned back into pixels for
	''' Top and Left, so the control's corner lands at the release point. At 96 DPI, X = 40 becomes
	''' 600 twips and then 40 pixels again.
	''' </summary>
	Private Sub Picture7_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture7.MouseUp
        ' With On Error Resume Next, a failing step such as loading an index that already exists
        ' does not stop the rest of the branch, so the lists and counters still advance.
        On Error Resume Next
        Dim UX As Single, UY As Single
        UX = Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsX(eventArgs.X)
        UY = Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsY(eventArgs.Y)
        ' All drag flags are cleared on every release, even when no control is placed, so a drag
        ' started elsewhere ends here.
        TxtDrag = False
		MTxtDrag = False
		LBlDrag = False
		CMBDrag = False
		CMDDrag = False
		MSHDrag = False
		MSKDrag = False

        ' Check1 arms a single placement. Each branch sets it back to 0, so one click places
        ' exactly one control.
        If Check1.CheckState = 1 Then
            Select Case Text7.Text
                Case "TXT"

                    ' Load creates a new element of the Text5 control array at index TxtId. The
                    ' counter is raised afterwards, so the next textbox gets the next index. With
                    ' TxtId = 3, this adds "TextBox3", puts 3 in List1 and "TXTHEADING3" in
                    ' List12, and leaves TxtId at 4.
                    Text5.Load(TxtId)
                    Text5(TxtId).Top = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(UY)
                    Text5(TxtId).Left = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(UX)
                    Text5(TxtId).Visible = True
                    Text5(TxtId).Text = "TextBox" & TxtId
                    Text5(TxtId).Parent = Picture7
                    ' List1 and List12 are appended in the same step, so their positions line up
                    ' for textboxes placed here.
                    List1.Items.Add(TxtId)
                    List12.Items.Add("TXTHEADING" & TxtId)
                    TxtId = TxtId + 1
                    Check1.CheckState = 0
                    ' The button for this control kind is coloured with &HFF00, read as an OLE
                    ' colour value.
                    Command8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                ' Follows the same pattern as "TXT", but uses the Text24 array, its own MTxtId
                ' counter, List16 for indexes and List18 for "MULTIHEADING" names.
                Case "MTXT"

                    Text24.Load(MTxtId)
                    Text24(MTxtId).Top = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(UY)
                    Text24(MTxtId).Left = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(UX)
                    Text24(MTxtId).Visible = True
                    Text24(MTxtId).Text = "TextBox" & MTxtId
                    Text24(MTxtId).Parent = Picture7
                    List16.Items.Add(MTxtId)
                    List18.Items.Add("MULTIHEADING" & MTxtId)
                    MTxtId = MTxtId + 1
                    Check1.CheckState = 0
                    Command16.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                ' Labels only record their index, in List2. Unlike most kinds, no heading entry is
                ' added.
                Case "LBL"
                    Label5.Load(LblId)
                    Label5(LblId).Top = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(UY)
                    Label5(LblId).Left = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(UX)
                    Label5(LblId).Visible = True
                    Label5(LblId).Text = "Label" & LblId
                    Label5(LblId).Parent = Picture7
                    Check1.CheckState = 0
                    List2.Items.Add(LblId)
                    LblId = LblId + 1
                    Command7.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                ' Besides the index in List3 and the heading in List13, one blank entry is
                ' appended to each of List7, List8 and List9. Those lists therefore gain one
                ' position for each combo placed here.
                Case "CMB"

                    Combo1.Load(CmbId)
                    Combo1(CmbId).Top = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(UY)
                    Combo1(CmbId).Left = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(UX)
                    Combo1(CmbId).Visible = True
                    Combo1(CmbId).Text = "ComboBox" & CmbId
                    Combo1(CmbId).Parent = Picture7
                    Check1.CheckState = 0
                    List3.Items.Add(CmbId)
                    List7.Items.Add(" ")
                    List8.Items.Add(" ")
                    List9.Items.Add(" ")
                    List13.Items.Add("CMBHEADING" & CmbId)
                    CmbId = CmbId + 1
                    Command10.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                ' Buttons record only their index, in List4, with no heading entry.
                Case "CMD"

                    Command5.Load(CmdId)
                    Command5(CmdId).Top = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(UY)
                    Command5(CmdId).Left = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(UX)
                    Command5(CmdId).Visible = True
                    Command5(CmdId).Text = "Button" & CmdId
                    Command5(CmdId).Parent = Picture7
                    List4.Items.Add(CmdId)
                    Check1.CheckState = 0
                    CmdId = CmdId + 1
                    Command6.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                ' This box is set up for dates: the mask takes two digits, two digits and four
                ' digits. Its Text is then set to a format hint.
                Case "MASK"

                    MaskEdBox1.Load(MskId)
                    MaskEdBox1(MskId).Top = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(UY)
                    MaskEdBox1(MskId).Left = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(UX)
                    MaskEdBox1(MskId).Visible = True
                    MaskEdBox1(MskId).Mask = "##/##/####"
                    MaskEdBox1(MskId).Text = "dd/MM/yyyy"
                    MaskEdBox1(MskId).Parent = Picture7
                    List5.Items.Add(MskId)
                    List14.Items.Add("MSKHEADING" & MskId)
                    Check1.CheckState = 0
                    MskId = MskId + 1
                    Command9.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                ' Time boxes share the MaskEdBox1 array, the MskId counter, List5 and List14 with
                ' date boxes, so the two differ only in mask and in which button (Command15) is
                ' coloured.
                Case "TMASK"

                    MaskEdBox1.Load(MskId)
                    MaskEdBox1(MskId).Top = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(UY)
                    MaskEdBox1(MskId).Left = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(UX)
                    MaskEdBox1(MskId).Visible = True
                    MaskEdBox1(MskId).Mask = ""

                    MaskEdBox1(MskId).Mask = "##:## >??"
                    MaskEdBox1(MskId).Text = "hh:mm AM/PM"
                    MaskEdBox1(MskId).Parent = Picture7
                    List5.Items.Add(MskId)
                    List14.Items.Add("MSKHEADING" & MskId)
                    Check1.CheckState = 0
                    MskId = MskId + 1
                    Command15.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                ' For grids, List10 and List11 each get a starting 0 alongside the index in List6
                ' and the heading in List15.
                Case "MSH"

                    MSHFlexGrid1.Load(MshId)
                    MSHFlexGrid1(MshId).Top = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(UY)
                    MSHFlexGrid1(MshId).Left = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(UX)
                    MSHFlexGrid1(MshId).Visible = True
                    MSHFlexGrid1(MshId).Parent = Picture7
                    List6.Items.Add(MshId)
                    List15.Items.Add("MSHHEADING" & MshId)
                    List10.Items.Add(0)
                    List11.Items.Add(0)
                    MshId = MshId + 1
                    Check1.CheckState = 0
                    Command11.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)


            End Select
        End If
        UX = 0
        UY = 0
    End Sub

    ''' <summary>
    ''' Each edit of the record number calls SK_GetPrevQCmasterno with all seven per-kind counters.
    ''' </summary>
    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        On Error Resume Next
        SK_GetPrevQCmasterno(TxtId, LblId, MskId, CmbId, CmdId, MshId, MTxtId)
    End Sub

    ''' <summary>
    ''' Selecting all on entry means typed input replaces the old number.
    ''' </summary>
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        Text1.SelectAll()
    End Sub

    ''' <summary>
    ''' SK_PrevIntSno runs on every key first. After that, Up and Down move Text1 to the nearest
    ''' existing Sno below or above the current one.
    ''' </summary>
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        Dim Idx As Integer
        Dim cnt As Integer
        Dim FNo As Integer
        Dim Tmp As Integer
        Dim Mrs As Recordset
        SK_PrevIntSno(eventArgs.KeyCode, Text1, "Sno", "Startno", "QCmaster", pms.G_Con)


        Select Case eventArgs.KeyCode
            Case System.Windows.Forms.Keys.Up
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Mrs = New Recordset
                ' Val inside the query turns the text Sno into a number, so the minimum is
                ' numeric, not alphabetical.
                Mrs.Open("Select Min(val(Sno)) as sv From QCmaster ", pms.G_Con, CursorTypeEnum.adOpenStatic)
                Tmp = Mrs.Fields(0).Value
                ' A minimum of 0 or below is raised to 1.
                If Val(Tmp) <= 0 Then
                    Tmp = 1
                End If
                ' The search steps down one number at a time until a row matches, then undoes the
                ' last extra decrement. From 10, with rows 7 and 10: it tries 9 (none), 8 (none),
                ' then 7 (found). FNo ends at 6 and is restored to 7.
                If Val(Text1.Text) > Val(Tmp) Then
                    FNo = Val(Text1.Text) - 1
                    cnt = 0
                    Do While cnt <= 0
                        If Not (Mrs Is Nothing) Then Mrs.Close()
                        Mrs.Open("Select Startno From QCmaster Where Val(Sno) = '" & FNo & "'", pms.G_Con, CursorTypeEnum.adOpenStatic)
                        cnt = Mrs.RecordCount
                        FNo = Val(FNo) - 1
                    Loop
                    FNo = Val(FNo) + 1
                    Text1.Text = FNo
                Else
                    Text1.Text = Val(Tmp)
                End If
                If Not (Mrs Is Nothing) Then Mrs.Close()
                System.Windows.Forms.Cursor.Current = Cursors.Default
            Case System.Windows.Forms.Keys.Down
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Mrs = New Recordset
                Mrs.Open("Select Max(val(Sno)) as sv From QCmaster", pms.G_Con, CursorTypeEnum.adOpenStatic)
                Tmp = Mrs.Fields(0).Value
                If Val(Tmp) <= 0 Then
                    Tmp = 1
                End If
                ' This mirrors Up. From 7, with rows 7 and 10, it tries 8 and 9, finds 10, and
                ' shows 10. At or above the maximum, it shows the maximum.
                If Val(Text1.Text) < Val(Tmp) Then
                    FNo = Val(Text1.Text) + 1
                    cnt = 0
                    Do While cnt <= 0
                        If Not (Mrs Is Nothing) Then Mrs.Close()
                        Mrs.Open("Select Startno  From QCmaster Where Val(Sno) = '" & FNo & "'", pms.G_Con, CursorTypeEnum.adOpenStatic)
                        cnt = Mrs.RecordCount
                        FNo = Val(FNo) + 1
                    Loop
                    FNo = Val(FNo) - 1
                    Text1.Text = FNo
                Else
                    Text1.Text = Val(Tmp)
                End If
                If Not (Mrs Is Nothing) Then Mrs.Close()
                System.Windows.Forms.Cursor.Current = Cursors.Default
        End Select
        ' Escape moves focus to Command2 when its caption reads "&Modify", otherwise to Command3.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Command2.Text = "&Modify" Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If
        Idx = 0
        cnt = 0
        FNo = 0
        Tmp = 0
    End Sub

    ''' <summary>
    ''' The typed character goes through KeyF and is then replaced by the code KeyValidate returns
    ''' for it. The same filter is used by the other Text boxes below.
    ''' </summary>
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    ''' <summary>
    ''' F2 is handled on key release and opens SK_QCmasterGrid.
    ''' </summary>
    Private Sub Text1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
        On Error Resume Next
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.F2) Then
            SK_QCmasterGrid()
        End If
    End Sub

    ''' <summary>
    ''' Sk_MultiIntNoCreatable decides whether the number can be taken, with Tmp starting as this
    ''' computer's name. A False result shows the reservation message with whatever Tmp then holds,
    ''' and cancels validation, so focus stays in Text1.
    ''' </summary>
    Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
        On Error Resume Next
        Dim cancel As Boolean
        Dim Tmp As String = String.Empty
        Tmp = My.Computer.Name.ToString
        cancel = Sk_Mod_Req_Globalfunction.Sk_MultiIntNoCreatable(Text1, "Sno", "Startno", "[QCmaster]", pms.G_Con, Tmp, "", "")
        If cancel = False Then
            MsgBox("Please Try Other No !!!" & Chr(13) & "No Reserved By " & Tmp & " ???", MsgBoxStyle.Information)
            eventArgs.Cancel = True
        End If

        eventArgs.Cancel = eventArgs.Cancel
        Tmp = Nothing

    End Sub

    Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
        On Error Resume Next
        Text10.SelectAll()
    End Sub

    Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
        On Error Resume Next
        Text11.SelectAll()
    End Sub

    Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
        On Error Resume Next
        Text12.SelectAll()
    End Sub

    Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Enter
        On Error Resume Next
        Text14.SelectAll()
    End Sub

    Private Sub Text14_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text14.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    ''' <summary>
    ''' Alignment is applied to the control chosen by Cont and Ind. The same number means different
    ''' things by kind: Label.TextAlign takes ContentAlignment values and TextBox.TextAlign takes
    ''' HorizontalAlignment values. For example, 2 gives TopCenter on a label but Center on a
    ''' textbox.
    ''' </summary>
    Private Sub Text14_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Leave
        On Error Resume Next
        If Cont = "LBL" Then
            Label5(Ind).TextAlign = Val(Text14.Text)
        End If
        If Cont = "TXT" Then
            Text5.Item((Ind)).TextAlign = Val(Text14.Text)
        End If
        If Cont = "MTXT" Then
            Text24(Ind).TextAlign = Val(Text14.Text)
        End If

    End Sub

    Private Sub Text15_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Enter
        On Error Resume Next
        Text15.SelectAll()
    End Sub

    Private Sub Text15_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text15.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    ''' <summary>
    ''' A row count of zero or less is rejected whatever Cont holds, and focus returns to Text15. A
    ''' positive count is applied only when a grid is selected.
    ''' </summary>
    Private Sub Text15_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Leave
        On Error Resume Next
        If Val(Text15.Text) > 0 Then
            If Cont = "MSH" Then
                MSHFlexGrid1(Ind).Rows = Val(Text15.Text)
            End If
        Else
            MsgBox("Rows Cannot Be Zero ???", MsgBoxStyle.Information)
            Text15.Focus()
        End If
    End Sub

    Private Sub Text16_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.Enter
        On Error Resume Next
        Text16.SelectAll()
    End Sub

    Private Sub Text16_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text16.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    ''' <summary>
    ''' Works the same as the row count, but for the grid's column count.
    ''' </summary>
    Private Sub Text16_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.Leave
        On Error Resume Next
        If Val(Text16.Text) > 0 Then
            If Cont = "MSH" Then
                MSHFlexGrid1(Ind).Cols = Val(Text16.Text)
            End If
        Else
            MsgBox("Cols Cannot Be Zero ???", MsgBoxStyle.Information)
            Text16.Focus()
        End If
    End Sub

    Private Sub Text17_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text17.Enter
        On Error Resume Next
        Text17.SelectAll()
    End Sub

    Private Sub Text17_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text17.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    ''' <summary>
    ''' The check rejects only values larger than the grid's current Rows, so a value equal to Rows
    ''' passes on to FixedRows.
    ''' </summary>
    Private Sub Text17_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text17.Leave
        On Error Resume Next
        If Cont = "MSH" Then
            If MSHFlexGrid1(Ind).Rows < Val(Text17.Text) Then
                MsgBox("Fixed Rows Must Be Less Than Rows ???", MsgBoxStyle.Information)
                Text17.Focus()
            Else
                MSHFlexGrid1(Ind).FixedRows = Val(Text17.Text)
            End If
        End If
    End Sub

    Private Sub Text18_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.Enter
        On Error Resume Next
        Text18.SelectAll()
    End Sub

    ''' <summary>
    ''' Uses the same key filter as the other numeric boxes.
    ''' </summary>
    Private Sub Text18_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text18.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

End Class
