' Records clearing dates for a bank's cheques. The user picks a bank in Combo2 and a from/to range
' in MaskEdBox2 and MaskEdBox3, with optional filters in the Combo1 checked list. Pressing Enter
' in MaskEdBox3 loads matching rows into MSHFlexGrid1, and column 4 of that grid is edited through
' the floating MaskEdBox4 date box. Accept/Modify (Command1, or BtnAcceptPrint which also prints)
' requires a loaded grid with at least one clear date, saves through K_EditAdd_Clear, then reruns
' kfrmclear_Load to reset for the next entry. State is shared with other modules through globals
' such as NewPartyNameFromMasterCalling, PartyCre, Mytable1000 and G_Con. Every handler here uses
' On Error Resume Next, so a failing statement is skipped and the handler carries on.
Option Strict Off
Option Explicit On
Imports ADODB
Friend Class kfrmclear
    Inherits System.Windows.Forms.Form
    Public K_RejNo As Integer


    Private Sub Combo1_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo1.KeyPress
        On Error Resume Next
        ' Key handling is delegated to the shared KeyF helper, which Combo2, Text1 and MaskEdBox1
        ' to MaskEdBox3 also call, so all these fields behave alike on the keyboard.
        KeyF(eventArgs)
    End Sub

    Private Sub Combo2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.Enter

        Dim I As Integer

        On Error Resume Next
        ' The list is rebuilt on every entry, and this runs before the name search below, so the
        ' search sees whatever items K_AddCombo_Clear leaves in the combo.
        K_AddCombo_Clear()
        ' A non-empty global means a party name was handed back from elsewhere. It is matched
        ' case-insensitively, so "abc bank" finds the item "ABC BANK", and the combo text takes
        ' the global's own casing.
        If NewPartyNameFromMasterCalling <> "" Then
            For I = 0 To Combo2.Items.Count - 1
                If Combo2.Items.Item(I).ToString.ToUpper = NewPartyNameFromMasterCalling.ToUpper Then

                    Combo2.Text = NewPartyNameFromMasterCalling
                    DropCombo(Combo2, 0)


                    Exit For

                End If
            Next
        Else
            ' Command6 sets PartyCre to 1 before opening the party entry screen. In that state
            ' this branch does nothing and the list is not dropped here.
            If PartyCre = 0 Then

                DropCombo(Combo2, 0)
                Combo2.MaxDropDownItems = 10

                Combo2.AllowDrop = True

            Else

            End If
        End If
        ' Cleared once it has been used, so the handed-back name is matched only on the first
        ' entry after it was set.
        NewPartyNameFromMasterCalling = ""
        ' A blank combo falls back to its first item so there is always a selection to validate.
        ' If the list is empty, the SelectedIndex assignment raises and the error is skipped.
        If Combo2.Text.Trim = "" Then
            Combo2.SelectedIndex = 0


        End If

        Combo2.SelectAll()
        Combo2.AllowDrop = True
        Combo2.DroppedDown = True
        ' Command6 switches these three tab stops off. Entering Combo2 switches them back on, so
        ' normal tab order returns once the user comes back to the bank field.
        If Not Text1.TabStop Then
            Text1.TabStop = True
        End If
        If Not MaskEdBox1.TabStop Then
            MaskEdBox1.TabStop = True
        End If

        If Not Combo1.TabStop Then
            Combo1.TabStop = True
        End If
        Combo2.BackColor = System.Drawing.Color.Lime
        I = 0
    End Sub
    Private Sub Combo2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo2.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Combo2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.Leave
        On Error Resume Next
        Combo2.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Combo2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo2.Validating
        On Error Resume Next
        ' A blank bank is not checked here, so the user can leave the field empty. ComboValidate
        ' returns True for an invalid entry, and Cancel keeps focus in the combo.
        If Combo2.Text.Trim <> "" Then
            If ComboValidate(Combo2) Then
                MsgBox("Invalid Selection", MsgBoxStyle.Information)
                eventArgs.Cancel = True
            End If
        End If
    End Sub
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Dim Msg As String
        Dim I As Integer
        Dim flag As Boolean
        On Error Resume Next
        Msg = String.Empty
        ' Three checks run in order before saving. The bank must be valid. Grid row 1 must be
        ' filled, because row 0 is the header and an empty cell at row 1, column 0 means nothing
        ' was retrieved. At least one data row must hold a parseable date in column 4.
        If ComboValidate(Combo2) Then
            MsgBox("Invalid Bank Selection", MsgBoxStyle.Information)
            Combo2.Focus()
            Exit Sub
        End If

        If MSHFlexGrid1.TextMatrix(1, 0) = "" Then
            MsgBox("Please Retrive Records", MsgBoxStyle.Information)
            MaskEdBox3.Focus()
            Exit Sub
        End If

        For I = 1 To MSHFlexGrid1.Rows - 1
            If IsDate(MSHFlexGrid1.TextMatrix(I, 4)) Then
                flag = True
                Exit For
            End If
        Next
        If flag = False Then
            MsgBox("Minimum One Clear Date Must Be Enter", MsgBoxStyle.Information)
            MSHFlexGrid1.Focus()
            Exit Sub
        End If
        ' The caption only chooses the confirmation wording, and it is not set anywhere in this
        ' form. Both branches make the same calls: K_EditAdd_Clear saves, kfrmclear_Load resets
        ' the form, and focus returns to Text1 for the next entry.
        If Command1.Text = "&Accept" Then
            Msg = "Accept !!!" & Chr(13) & "Are You Sure ?"
            If MsgBox(Msg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                K_EditAdd_Clear()
                kfrmclear_Load(Me, New System.EventArgs())
                Text1.Focus()
            End If
        Else
            Msg = "Modify !!!" & Chr(13) & "Are You Sure ?"
            If MsgBox(Msg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                K_EditAdd_Clear()
                kfrmclear_Load(Me, New System.EventArgs())
                Text1.Focus()
            End If
        End If
        Msg = vbNullString : I = 0 : flag = False
    End Sub
    Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        On Error Resume Next
        ' Buttons turn red while focused and lime otherwise. Input fields turn lime on entry and
        ' white on leaving.
        Command1.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
        On Error Resume Next
        ' Escape on any of the buttons returns to Text1. This pairs with Text1's own Escape
        ' handling, which jumps to a button.
        If eventArgs.KeyCode = Keys.Escape Then
            Text1.Focus()
        End If
    End Sub
    Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click

        Dim Msg As MsgBoxResult
        On Error Resume Next
        Msg = MsgBox(" Close !!!" & Chr(13) & "Close this window ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo)
        If Msg = MsgBoxResult.Yes Then
            ' K_DeleteReject_Clear runs first. The controls are then removed and AutoValidate is
            ' disabled, so Validating handlers that set Cancel, such as Combo2's, cannot stop the
            ' close.
            K_DeleteReject_Clear()
            Me.Controls.Clear()
            Me.AutoValidate = AutoValidate.Disable
            Me.Close()
        End If
        Msg = CType(0, MsgBoxResult)
    End Sub
    Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = Keys.Escape Then
            Text1.Focus()
        End If
    End Sub
    Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Dim Msg As String
        On Error Resume Next
        Msg = String.Empty
        Msg = "Delete !!!" & Chr(13) & "Are You Sure ?"
        If MsgBox(Msg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' After the delete, the form is reset through the same Load path used after Accept.
            K_Delete_Clear()
            kfrmclear_Load(Me, New System.EventArgs())
        End If
        Msg = vbNullString
    End Sub
    Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
        On Error Resume Next
        Command3.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = Keys.Escape Then
            Text1.Focus()
        End If
    End Sub
    Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
        On Error Resume Next
        Command3.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        On Error Resume Next
        ' Passes the form's window handle as both arguments of ToChild. It then sets PartyCre to
        ' 1, which Combo2_Enter checks when focus comes back.
        Call ToChild(Handle.ToInt32, Handle.ToInt32)
        PartyCre = 1
        ' These tab stops are turned back on in Combo2_Enter.
        Text1.TabStop = False : MaskEdBox1.TabStop = False : Combo1.TabStop = False
        ' The MDI party-entry menu handler is called directly, as if the menu were clicked.
        ' Form16's Combo2 is then preset to a fixed text.
        MDIForm1.mnupartyent_Click(MDIForm1.mnupartyent, System.EventArgs.Empty)
        Form16.Combo2.Text = "BANKS 17"
    End Sub
    Private Sub Command6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Enter
        On Error Resume Next
        Command6.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Leave
        On Error Resume Next
        Command6.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Runs at load and is also called directly after Accept, Modify and Delete to reset the
    ''' screen. Combo2 is re-enabled here because picking a record from MSHFlexGrid3 disables it.
    ''' </summary>
    Private Sub kfrmclear_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load


        On Error Resume Next
        K_Clear_Clear()
        K_Increament_Clear()
        K_AddCombo_Clear()
        Text1.Tag = ""
        Combo2.Enabled = True
    End Sub

    Private Sub MaskEdBox1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Enter
        On Error Resume Next
        MaskEdBox1.SelectAll()
        MaskEdBox1.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub MaskEdBox1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox1.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub MaskEdBox1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox1.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub MaskEdBox1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Leave
        On Error Resume Next
        MaskEdBox1.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub MaskEdBox1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox1.Validating

        Dim Tmp_mDate As String
        On Error Resume Next
        Tmp_mDate = String.Empty
        ' The typed text is first normalised by Sk_MaskDateConversion. If CDate then fails, the
        ' assignment is skipped and Tmp_mDate keeps its earlier value when it is passed on.
        MaskEdBox1.Text = Sk_MaskDateConversion(MaskEdBox1.Text)

        Tmp_mDate = Format(CDate(MaskEdBox1.Text), "")
        SK_DateHolidayType(Tmp_mDate)
        Tmp_mDate = Nothing
    End Sub
    Private Sub MaskEdBox2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox2.Enter
        On Error Resume Next
        MaskEdBox2.SelectAll()
        MaskEdBox2.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub MaskEdBox2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox2.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub MaskEdBox2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox2.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub MaskEdBox2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox2.Leave
        On Error Resume Next
        MaskEdBox2.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub MaskEdBox2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox2.Validating
        On Error Resume Next
        ' An empty mask reads "  /  /    ", which becomes "//" once spaces are removed. A filled
        ' box must parse as a date and also have two digits, two digits and four digits between
        ' the slashes.
        If Replace(MaskEdBox2.Text, " ", "") <> "//" Then

            If Not IsDate((MaskEdBox2.Text)) Then
                MsgBox("Invalid Date", MsgBoxStyle.Information)
                eventArgs.Cancel = True


            ElseIf MaskEdBox2.Text Like "##/##/####" = False Then
                MsgBox("Invalid Date", MsgBoxStyle.Information)
                MaskEdBox2.Focus()
                eventArgs.Cancel = True
            End If
        Else
            ' A blank from-date defaults to the yearfrom field of the current Mytable1000 record,
            ' shown as dd/MM/yyyy. A null field leaves the box empty.
            If Replace(MaskEdBox2.Text, " ", "") = "//" Then

                If Not IsDBNull(Mytable1000.Fields("yearfrom").Value) Then
                    MaskEdBox2.Text = Format(CDate(Mytable1000.Fields("yearfrom").Value), "dd/MM/yyyy")
                Else
                    MaskEdBox2.Text = ""
                End If


            End If
        End If
        ' This runs on every path, including after Cancel was set, so the box always ends up
        ' normalised.
        MaskEdBox2.Text = Sk_MaskDateConversion(MaskEdBox2.Text)
    End Sub
    Private Sub MaskEdBox3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox3.Enter
        On Error Resume Next
        MaskEdBox3.SelectAll()
        MaskEdBox3.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub MaskEdBox3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox3.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub MaskEdBox3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox3.KeyPress
        Dim I As Integer
        On Error Resume Next
        Dim Tmpdate1 As Date
        Dim tmpDate2 As Date
        Dim error1 As Boolean
        Dim Tmp_Con As String
        Dim chk(2) As Integer

        Tmp_Con = String.Empty
        ' Enter in the to-date box is what retrieves the cheques. The bank and from-date are
        ' checked first. A blank to-date defaults to the yearto field of Mytable1000.
        If Asc(eventArgs.KeyChar) = 13 Then
            If ComboValidate(Combo2) Then
                MsgBox("Invalid Bank Selection", MsgBoxStyle.Information)
                Combo2.Focus()
                Exit Sub
            End If
            If Replace(MaskEdBox2.Text, " ", "") = "//" Then
                MsgBox("Date Can't be Blank", MsgBoxStyle.Information)
                MaskEdBox2.Focus()
                error1 = False
                Exit Sub
            ElseIf Not IsDate(MaskEdBox2.Text) Then
                MsgBox("Invalid Date", MsgBoxStyle.Information)
                MaskEdBox2.Focus()
                Exit Sub
            ElseIf Replace(MaskEdBox3.Text, " ", "") <> "//" Then
                If Not IsDate(MaskEdBox3.Text) Then
                    MsgBox("Invalid Date", MsgBoxStyle.Information)
                    error1 = True
                    Exit Sub
                ElseIf MaskEdBox3.Text Like "##/##/####" = False Then
                    MsgBox("Invalid Date", MsgBoxStyle.Information)
                    MaskEdBox3.Focus()
                    Exit Sub
                End If
            Else
                If Replace(MaskEdBox3.Text, " ", "") = "//" Then
                    MaskEdBox3.Text = Format(CDate(Mytable1000.Fields("yearto").Value), "dd/MM/yyyy")
                End If
            End If

            ' DateDiff counts days from the to-date to the from-date. For example, a from-date on
            ' the 10th and a to-date on the 5th of the same month give 5, which is rejected. Equal
            ' dates give 0 and pass.
            If DateDiff(DateInterval.Day, CDate(MaskEdBox3.Text), CDate(MaskEdBox2.Text)) > 0 Then
                MsgBox("[From Date] Must Be Less Than Equal To [TO Date]", MsgBoxStyle.Information)
                error1 = True
                Exit Sub
            End If
            Tmp_Con = Combo2.Text
            Tmpdate1 = CDate(MaskEdBox2.Text)

            tmpDate2 = CDate(MaskEdBox3.Text)

            ' chk holds three 0/1 flags, one per Combo1 item. If only item 1 is checked, chk
            ' becomes {0,1,0}. If nothing is checked, all three flags are set to 1, so no
            ' selection means no filtering by these flags.
            If Combo1.CheckedItems.Count > 0 Then
                For I = 0 To Combo1.Items.Count - 1
                    If Combo1.GetItemChecked(I) = True Then
                        chk(I) = 1

                    Else
                        chk(I) = 0

                    End If

                Next
            Else
                chk(0) = 1
                chk(1) = 1
                chk(2) = 1
            End If
            ' With a serial in Text1, the saved record is read first and its cheques are then
            ' fetched with the bank, date range and flags. Without a serial, only
            ' K_ReadChequeDetail(0) is called.
            If Text1.Text <> "" Then
                K_Read_Clear(Me, Val(Text1.Text))
                Call K_ReadChequeDetailApp(Tmp_Con, Tmpdate1, tmpDate2, chk)
            Else
                Call K_ReadChequeDetail(0)

            End If
            ' The parsed dates are written back into the boxes before KeyF handles the Enter key.
            MaskEdBox2.Text = Tmpdate1
            MaskEdBox3.Text = tmpDate2
            KeyF(eventArgs)

        End If
        I = 0 : Tmpdate1 = Nothing : tmpDate2 = Nothing : error1 = False : Tmp_Con = vbNullString : chk(2) = 0
    End Sub
    Private Sub MaskEdBox3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox3.Leave
        On Error Resume Next
        MaskEdBox3.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub MaskEdBox3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox3.Validating
        On Error Resume Next
        ' The to-date box is only normalised here. Its real checks happen on Enter.
        MaskEdBox3.Text = Sk_MaskDateConversion(MaskEdBox3.Text)
    End Sub
    Private Sub MaskEdBox4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox4.Enter
        On Error Resume Next
        MaskEdBox3.SelectAll()
    End Sub

    Private Sub MaskEdBox4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox4.KeyPress
        Dim I As Integer
        On Error Resume Next
        ' MaskEdBox4 edits grid column 4. A blank date is allowed. A filled date must match the
        ' ##/##/#### pattern, must parse, and must not be earlier than the cheque's own date,
        ' which K_ClearDateLess_ThanC_CH_Date reports as True.
        If Asc(eventArgs.KeyChar) = 13 Then
            If Replace(MaskEdBox4.Text, " ", "") <> "//" Then

                If MaskEdBox4.Text Like "##/##/####" = False Then
                    MsgBox("Invalid Date", MsgBoxStyle.Information)
                    MaskEdBox4.SelectionLength = MaskEdBox4.Text.Length
                    MaskEdBox4.Focus()
                    Exit Sub

                ElseIf Not IsDate((MaskEdBox4.Text)) Then
                    MsgBox("Invalid Date", MsgBoxStyle.Information)
                    MaskEdBox4.SelectionLength = MaskEdBox4.Text.Length
                    MaskEdBox4.Focus()
                    Exit Sub

                Else

                    If K_ClearDateLess_ThanC_CH_Date() = True Then
                        MsgBox("Clear Date Must Be More Than Equal To CH/DD Date", MsgBoxStyle.Information)
                        MaskEdBox4.SelectionLength = MaskEdBox4.Text.Length
                        MaskEdBox4.Focus()
                        Exit Sub


                    End If
                End If
            End If
            ' DateCheck returning 1 blocks the entry and keeps focus in the box.
            I = DateCheck(MaskEdBox4)
            If I = 1 Then
                MaskEdBox4.Focus()
                Exit Sub


            End If
        End If
        ' Reached for every key that is not Enter, and for Enter once all checks pass. The key
        ' code, grid and editor box go to K_Text1_KeyPressClear.
        Call K_Text1_KeyPressClear(Asc(eventArgs.KeyChar), MSHFlexGrid1, MaskEdBox4, 0)
        I = 0
    End Sub
    Private Sub MaskEdBox4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox4.Leave
        On Error Resume Next
        ' Leaving repeats the format checks but not the cheque-date check. On failure focus stays
        ' in the box and K_Text1_LostFocusClear is not called.
        If Replace(MaskEdBox4.Text, " ", "") <> "//" Then

            If MaskEdBox4.Text Like "##/##/####" = False Then
                MsgBox("Invalid Date", MsgBoxStyle.Information)
                MaskEdBox4.Focus()
                Exit Sub

            ElseIf Not IsDate((MaskEdBox4.Text)) Then
                MsgBox("Invalid Date", MsgBoxStyle.Information)
                MaskEdBox4.Focus()
                Exit Sub
            End If
        End If

        Call K_Text1_LostFocusClear(MSHFlexGrid1, MaskEdBox4, 0)
    End Sub
    ''' <summary>
    ''' mnucopy is a menu array. Index 0 copies the current grid cell to the clipboard. Index 1
    ''' pastes clipboard text into column 7 for every row between Row and RowSel inclusive, in
    ''' either direction: with Row 5 and RowSel 2, rows 2 to 5 are filled. When a single row is
    ''' selected, the text goes into the current cell instead.
    ''' </summary>
    Public Sub mnucopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucopy.Click

        Dim Index As Short = mnucopy.GetIndex(eventSender)
        Dim I As Integer
        Dim Tmp_Text As String
        On Error Resume Next
        Tmp_Text = String.Empty
        If Index = 0 Then
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(MSHFlexGrid1.Text)

        ElseIf Index = 1 Then
            Tmp_Text = My.Computer.Clipboard.GetText

            If MSHFlexGrid1.RowSel > MSHFlexGrid1.Row Then
                For I = MSHFlexGrid1.Row To MSHFlexGrid1.RowSel
                    MSHFlexGrid1.TextMatrix(I, 7) = Tmp_Text
                Next
            ElseIf MSHFlexGrid1.RowSel < MSHFlexGrid1.Row Then
                For I = MSHFlexGrid1.RowSel To MSHFlexGrid1.Row
                    MSHFlexGrid1.TextMatrix(I, 7) = Tmp_Text
                Next
            Else
                If MSHFlexGrid1.RowSel = MSHFlexGrid1.Row Then
                    MSHFlexGrid1.Text = Tmp_Text
                End If
            End If
        End If
        Index = 0 : I = 0 : Tmp_Text = vbNullString
    End Sub
    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        On Error Resume Next
        ' Only keys typed in column 4 are routed to K_Grid1_KeyPressClear, along with the
        ' MaskEdBox4 editor.
        If MSHFlexGrid1.Col = 4 Then
            Call K_Grid1_KeyPressClear(eventArgs.keyAscii, MSHFlexGrid1, MaskEdBox4)
        End If
    End Sub
    Private Sub MSHFlexGrid1_MouseUpEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseUpEvent) Handles MSHFlexGrid1.MouseUpEvent
        On Error Resume Next
        ' Handles a right button (2) on column 8, where both the current column and the column
        ' under the mouse must be 8. A single-row selection shows Copy and Paste. A multi-row
        ' selection shows only Paste.
        If eventArgs.button = 2 Then

            If MSHFlexGrid1.Col = 8 And MSHFlexGrid1.MouseCol = 8 Then


                If MSHFlexGrid1.Row = MSHFlexGrid1.RowSel Then
                    mnucopy(0).Visible = True
                    mnucopy(1).Visible = True

                ElseIf MSHFlexGrid1.Row <> MSHFlexGrid1.RowSel Then
                    mnucopy(1).Visible = True
                    mnucopy(0).Visible = False
                End If
            End If
        End If
    End Sub
    Private Sub MSHFlexGrid3_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid3.DblClick

        On Error Resume Next
        ' A double-click reuses the Enter path by building a key-press event with keyAscii 13.
        MSHFlexGrid3_KeyPressEvent(MSHFlexGrid3, New AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent(13))

    End Sub

    Private Sub MSHFlexGrid3_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid3.KeyPressEvent
        On Error Resume Next
        If eventArgs.keyAscii = 13 Then
            ' Enter copies column 0 of the chosen row into Text1, which fires Text1_TextChanged
            ' and loads that record. Combo2 is disabled so the bank cannot change for a loaded
            ' record; kfrmclear_Load enables it again. Escape (27) only hides the list.
            Me.Text1.Text = MSHFlexGrid3.TextMatrix(MSHFlexGrid3.Row, 0)
            MSHFlexGrid3.Visible = False : Frame15.Visible = False : Me.Combo2.Enabled = False : Me.Text1.Focus()

        ElseIf eventArgs.keyAscii = 27 Then
            MSHFlexGrid3.Visible = False : Frame15.Visible = False : Me.Text1.Focus()
        End If
    End Sub

    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        On Error Resume Next
        ' This fires on every text change, so typing "123" runs the check, save and read chain for
        ' "1", "12" and "123". Val reads the leading digits, so "12a" reads record 12.
        If Text1.Text.Trim = "" Then
        Else
            Call SK_CheckMultiIntSno(Text1, Text2, "sno", "", "[Clear]", G_Con, "")
            Call SK_SavemultiIntSno(Text1, "sno", "[Clear]", G_Con, "")
            K_Read_Clear(Me, Val(Text1.Text))
        End If
    End Sub
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        Text1.SelectAll()
        Text1.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = Keys.F2 Then

            K_Clear_List()

        End If
        ' Insert resets all three date boxes to today. Each mask is removed before the text is
        ' cleared and then reapplied, so the new text is set against a fresh mask.
        If eventArgs.KeyCode = Keys.Insert Then
            MaskEdBox1.Mask = ""
            MaskEdBox1.Text = ""
            MaskEdBox1.Mask = "##/##/####" : MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
            MaskEdBox2.Mask = ""
            MaskEdBox2.Text = ""
            MaskEdBox2.Mask = "##/##/####" : MaskEdBox2.Text = Format(Today, "dd/MM/yyyy")
            MaskEdBox3.Mask = ""
            MaskEdBox3.Text = ""
            MaskEdBox3.Mask = "##/##/####" : MaskEdBox3.Text = Format(Today, "dd/MM/yyyy")
            Text1.Tag = ""

        End If
        ' Escape goes to Close when no bank is chosen, otherwise to Accept.
        If eventArgs.KeyCode = Keys.Escape Then
            If Combo2.Text = "" Then
                Command2.Focus()
            Else
                Command1.Focus()
            End If
        End If
    End Sub
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next

        ' Every key released in Text1 is passed to SK_PrevMultiIntSno along with the [Clear]
        ' table, its sno column and the G_Con connection.
        Call SK_PrevMultiIntSno(KeyCode, Text1, "sno", "", "[Clear]", G_Con, Nothing, "", 0)

    End Sub
    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
        On Error Resume Next
        Text1.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub kfrmclear_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        ' F1 without Ctrl opens help for this form. Alt+R or Alt+NumLock goes through the Close
        ' handler, including its confirmation.
        If e.Control = False And e.KeyCode = Keys.F1 Then : ShowCurrentHelp(Me)
        End If

        If e.Alt And (e.KeyCode = Keys.R Or e.KeyCode = Keys.NumLock) Then : Command2_Click(Command2, New System.EventArgs())
            Exit Sub
        Else

        End If
    End Sub

    Private Sub Combo1_Leave(sender As Object, e As EventArgs) Handles Combo1.Leave
        On Error Resume Next
        ' Only the highlighted selection is cleared. The check states that drive chk are kept.
        Combo1.ClearSelected()
    End Sub

    Private Sub kfrmclear_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        GC.Collect()
    End Sub

    Private Sub BtnAcceptPrint_Click(sender As Object, e As EventArgs) Handles BtnAcceptPrint.Click
        Dim Msg As String
        Dim I As Integer
        Dim flag As Boolean
        Dim TmpPrintStr As String
        On Error Resume Next
        Msg = String.Empty
        If ComboValidate(Combo2) Then
            MsgBox("Invalid Bank Selection", MsgBoxStyle.Information)
            Combo2.Focus()
            Exit Sub
        End If

        If MSHFlexGrid1.TextMatrix(1, 0) = "" Then
            MsgBox("Please Retrive Records", MsgBoxStyle.Information)
            MaskEdBox3.Focus()
            Exit Sub
        End If

        For I = 1 To MSHFlexGrid1.Rows - 1
            If IsDate(MSHFlexGrid1.TextMatrix(I, 4)) Then
                flag = True
                Exit For
            End If
        Next
        If flag = False Then
            MsgBox("Minimum One Clear Date Must Be Enter", MsgBoxStyle.Information)
            MSHFlexGrid1.Focus()
            Exit Sub
        End If
        TmpPrintStr = String.Empty
        ' The serial is captured before the save and reload, so the print call gets the serial
        ' that was shown when the button was pressed.
        TmpPrintStr = Text1.Text.Trim
        If Command1.Text = "&Accept" Then
            Msg = "Accept !!!" & Chr(13) & "Are You Sure ?"
            If MsgBox(Msg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                K_EditAdd_Clear()
                ' Printing happens after the save and before kfrmclear_Load resets the form. The
                ' checks and both branches otherwise match Command1_Click.
                dorlelioShowPrintDialog("VOUCHERCLEARDATE", "", "VOUCHERCLEARDATE", TmpPrintStr, "00", "", "", False)
                kfrmclear_Load(Me, New System.EventArgs())
                Text1.Focus()
            End If
        Else
            Msg = "Modify !!!" & Chr(13) & "Are You Sure ?"
            If MsgBox(Msg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                K_EditAdd_Clear()
                dorlelioShowPrintDialog("VOUCHERCLEARDATE", "", "VOUCHERCLEARDATE", TmpPrintStr, "00", "", "", False)
                kfrmclear_Load(Me, New System.EventArgs())
                Text1.Focus()
            End If
        End If
        Msg = vbNullString : I = 0 : flag = False
    End Sub

End Class
