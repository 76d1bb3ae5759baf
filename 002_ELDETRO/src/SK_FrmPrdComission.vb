' Runs one commission entry screen: a serial number in Text1, date ranges typed into masked boxes,
' a detail grid and a doctor picker. Text1 is checked, reserved and saved against the "commission"
' table through the shared SK_ helpers over pms.G_Con, and Sk_GetCommissionsno then loads the
' record. The date boxes work in pairs (MaskEdBox2 with MaskEdBox3, MaskEdBox6 with MaskEdBox7):
' each is normalised by Sk_MaskDateConversion and checked before focus may leave it. A doctor
' chosen in Text10 zeroes Text4 and disables the manual fields Text11, Text12, Text23 and Text24.
' Nearly every handler resumes past runtime errors, so a failing step is skipped silently.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports DateFormatDll
Partial Friend Class SK_FrmPrdComission
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid whose typed keys go to Sk_SerialNoValidate's sibling helper Sk_Setsearchtext, together
    ''' with Frame6 and Label11, while SelChange and LeaveCell recolour its current cell.
    ''' </summary>
    Public WithEvents MSHFlexGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text20 As System.Windows.Forms.TextBox
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid


    ''' <summary>
    ''' Cancelling the event keeps focus in the box. A text that is not a date is accepted only when
    ''' IsMaskDateBlank reports the mask empty. A valid date is reformatted by pms.DateFormat before
    ''' it is compared with the To box.
    ''' </summary>
    Private Sub MaskEdBox2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox2.Validating
        ' Any runtime error, for example CDate on a half-typed To date, resumes at the next
        ' statement, so the handler never throws out of validation.
        On Error GoTo err_Renamed
        ' Cancel is worked on as a local copy and written back once at the end, so each branch
        ' only has to set it.
        Dim Cancel As Boolean = eventArgs.Cancel
        MaskEdBox2.Text = Sk_MaskDateConversion(MaskEdBox2.Text)
        If Not IsDate(MaskEdBox2.Text) Then
            If Not IsMaskDateBlank(MaskEdBox2) Then
                Cancel = True
            End If
        Else
            MaskEdBox2.Text = CStr(pms.DateFormat(MaskEdBox2))
            ' With its spaces removed, an empty date mask reads "//", so the range check is
            ' skipped while the To box is still blank.
            If VB.Replace(MaskEdBox3.Text, " ", "") <> "//" And VB.Replace(MaskEdBox3.Text, " ", "") <> "//" Then
                ' For example, From on the 15th and To on the 10th of the same month gives To <
                ' From, so the message shows and focus stays here.
                If CDate(MaskEdBox3.Text) < CDate(MaskEdBox2.Text) Then
                    MsgBox("From Date Must Be Less Than To Date ???", MsgBoxStyle.Information)
                    MaskEdBox2.Focus()
                    Cancel = True
                End If
            End If
        End If
        eventArgs.Cancel = Cancel
        Exit Sub
err_Renamed:
        Resume Next
    End Sub


    ' The From date keys as the To date (MaskEdBox3) does.
    Private Sub MaskEdBox2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox2.Enter
        On Error Resume Next
        MaskEdBox2.SelectAll()
        MaskEdBox2.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub MaskEdBox2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox2.KeyDown
        On Error Resume Next
        ' Every date box passes its key events to the shared Keyb and KeyF helpers, so keyboard
        ' behaviour stays the same across the form.
        Call Keyb((eventArgs))
    End Sub

    Private Sub MaskEdBox2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox2.KeyPress
        On Error Resume Next
        KeyF((eventArgs))
        ' The character KeyValidate returns replaces the typed one, so whatever code it hands back
        ' is what actually reaches the box.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub MaskEdBox2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox2.Leave
        On Error Resume Next
        MaskEdBox2.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub MaskEdBox3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox3.Enter
        On Error Resume Next
        MaskEdBox3.SelectAll()
        MaskEdBox3.BackColor = System.Drawing.Color.Lime
    End Sub


    Private Sub MaskEdBox3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox3.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Call Keyb((eventArgs))
    End Sub


    Private Sub MaskEdBox3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox3.KeyPress
        On Error Resume Next
        KeyF((eventArgs))
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(KeyValidate(KeyAscii))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub


    Private Sub MaskEdBox3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox3.Leave
        On Error Resume Next
        MaskEdBox3.BackColor = System.Drawing.Color.White
    End Sub


    ''' <summary>
    ''' Unlike the From box, this handler does not reformat the text or compare it against
    ''' MaskEdBox2. It relies on pms.DateCheck alone to reject a date.
    ''' </summary>
    Private Sub MaskEdBox3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox3.Validating
        On Error GoTo err_Renamed
        Dim Errmsg As Integer
        MaskEdBox3.Text = Sk_MaskDateConversion(MaskEdBox3.Text)
        If Not IsDate(MaskEdBox3.Text) Then
            If Not IsMaskDateBlank(MaskEdBox3) Then
                eventArgs.Cancel = True
            End If
        Else
            ' A DateCheck result of 1 cancels the event and keeps focus here; any other value lets
            ' the date stand.
            Errmsg = CInt(pms.DateCheck(MaskEdBox3))
            If Errmsg = 1 Then
                eventArgs.Cancel = True
            End If
            GoTo Cont
        End If
Cont:
        Exit Sub
err_Renamed:
        Resume Next
    End Sub


    Private Sub MaskEdBox6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox6.Enter
        On Error Resume Next
        MaskEdBox6.SelectAll()
        MaskEdBox6.BackColor = System.Drawing.Color.Lime
    End Sub


    Private Sub MaskEdBox6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox6.KeyDown
        On Error Resume Next
        Call Keyb((eventArgs))
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text20.Focus()
        End If
    End Sub


    Private Sub MaskEdBox6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox6.KeyPress
        On Error Resume Next
        Call KeyF((eventArgs))
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(KeyValidate(KeyAscii))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub


    Private Sub MaskEdBox6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox6.Leave
        On Error Resume Next
        MaskEdBox6.BackColor = System.Drawing.Color.White
    End Sub


    ''' <summary>
    ''' Same shape as the MaskEdBox2 handler. A non-date that is not a blank mask cancels at once
    ''' and jumps to Cont, so the Cancel value is still written back.
    ''' </summary>
    Private Sub MaskEdBox6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox6.Validating
        On Error GoTo err_Renamed
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim errmsg As Integer
        MaskEdBox6.Text = Sk_MaskDateConversion(MaskEdBox6.Text)
        If Not IsDate(MaskEdBox6.Text) Then
            If Not IsMaskDateBlank(MaskEdBox6) Then
                Cancel = True
                GoTo Cont
            End If
        Else
            ' A DateCheck result of 1 rejects the date; any other result leaves Cancel as it was
            ' on entry.
            errmsg = CInt(pms.DateCheck(MaskEdBox6))
            If errmsg = 1 Then
                Cancel = True
            End If
            GoTo Cont
        End If
        If VB.Replace(MaskEdBox7.Text, " ", "") <> "//" Then
            If CDate(MaskEdBox7.Text) < CDate(MaskEdBox6.Text) Then
                MsgBox("From Date Must Be Less Than To Date ???", MsgBoxStyle.Information)
                MaskEdBox6.Focus()
                Cancel = True
            End If
        End If
Cont:
        eventArgs.Cancel = Cancel
        Exit Sub
err_Renamed:
        Resume Next
    End Sub


    Private Sub MaskEdBox7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox7.Enter
        On Error Resume Next
        MaskEdBox7.SelectAll()
        MaskEdBox7.BackColor = System.Drawing.Color.Lime
    End Sub


    Private Sub MaskEdBox7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox7.KeyDown
        On Error Resume Next
        Call Keyb((eventArgs))
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text20.Focus()
        End If
    End Sub


    Private Sub MaskEdBox7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox7.KeyPress
        On Error Resume Next
        Call KeyF((eventArgs))
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(KeyValidate(KeyAscii))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub


    Private Sub MaskEdBox7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox7.Leave
        On Error Resume Next
        MaskEdBox7.BackColor = System.Drawing.Color.White
    End Sub


    ''' <summary>
    ''' The To date is rejected when it is not a date or blank mask, when DateCheck returns 1, or
    ''' when it falls before MaskEdBox6. It is reformatted only after DateCheck has passed.
    ''' </summary>
    Private Sub MaskEdBox7_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox7.Validating
        On Error GoTo err_Renamed
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim errmsg As Integer
        MaskEdBox7.Text = Sk_MaskDateConversion(MaskEdBox7.Text)
        If Not IsDate(MaskEdBox7.Text) Then
            If Not IsMaskDateBlank(MaskEdBox7) Then
                Cancel = True
                GoTo Cont
            End If
        Else
            errmsg = CInt(pms.DateCheck(MaskEdBox7))
            If errmsg = 1 Then
                Cancel = True
                GoTo Cont
            End If
            MaskEdBox7.Text = CStr(pms.DateFormat(MaskEdBox7))
        End If
        ' Example: From on the 15th and To on the 10th gives To < From, so the message shows and
        ' the cancel keeps focus here. A blank To, which reads "//" without spaces, is not
        ' compared at all.
        If VB.Replace(MaskEdBox7.Text, " ", "") <> "//" Then
            If CDate(MaskEdBox7.Text) < CDate(MaskEdBox6.Text) Then
                MsgBox("To Date Must Be Greater Than From Date ???", MsgBoxStyle.Information)
                MaskEdBox7.Focus()
                Cancel = True
            End If
        End If
Cont:
        eventArgs.Cancel = Cancel
        Exit Sub
err_Renamed:
        Resume Next
    End Sub


    ''' <summary>
    ''' A double-click removes the current detail row through Sk_RemoveCommissiondetailgridItem, and
    ''' so does Enter in the KeyPress handler below, so both gestures behave the same.
    ''' </summary>
    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
        On Error Resume Next
        Sk_RemoveCommissiondetailgridItem()
        Exit Sub
    End Sub


    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        On Error Resume Next
        If eventArgs.keyAscii = Asc(vbCr) Then
            Sk_RemoveCommissiondetailgridItem()
        End If
        Exit Sub
    End Sub


    Private Sub MSHFlexGrid1_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.EnterCell
        On Error Resume Next
        ' Row 0 is never coloured; only data rows from 1 upward get the yellow cursor. The Leave
        ' and LeaveCell handlers reset that cell to white, so just one highlighted cell remains.
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        End If
    End Sub


    Private Sub MSHFlexGrid1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Enter
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        End If
    End Sub


    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        On Error Resume Next
        Dim keyCode As Short = eventArgs.keyCode
        Dim shift As Short = eventArgs.shift
        ' 65 with bit 2 of shift is Ctrl+A, and 120 with no modifiers is F9. Ctrl+Shift+A gives
        ' shift 3, and 3 And 2 = 2, so it matches as well. Both jump to Text13.
        If (keyCode = 65 And (shift And 2) > 0) Or (keyCode = 120 And shift = 0) Then
            Text13.Focus()
        End If
        ' Key code 27 is Escape, which leaves the grid for Command2.
        If keyCode = 27 Then
            Command2.Focus()
        End If
    End Sub


    Private Sub MSHFlexGrid1_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.LeaveCell
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
        End If
    End Sub


    Private Sub MSHFlexGrid1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Leave
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
        End If
    End Sub


    Private Sub MSHFlexGrid1_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseMoveEvent) Handles MSHFlexGrid1.MouseMoveEvent
    End Sub

    Private Sub MSHFlexGrid2_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid2.KeyPressEvent
        On Error Resume Next
        ' Every key typed in the result grid goes to Sk_Setsearchtext along with the form, Text1,
        ' Label11 and Frame6, so searching happens without leaving the grid.
        Call Sk_Setsearchtext(Me, Text1, Label11, eventArgs.keyAscii, Frame6, 0)
        Exit Sub
    End Sub


    Private Sub MSHFlexGrid2_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.LeaveCell
        On Error Resume Next
        ' LeaveCell restores the normal colour and SelChange paints the newly selected cell, so
        ' only the current cell shows as selected.
        MSHFlexGrid2.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
        Exit Sub
    End Sub


    Private Sub MSHFlexGrid2_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.SelChange
        On Error Resume Next
        MSHFlexGrid2.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Runs on every change to Text1. It checks against Text16, saves the number, loads the record,
    ''' then calls SK_PrevMultiIntSno with key code 0. Because errors resume next, a failure in one
    ''' call does not stop the later calls.
    ''' </summary>
    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        On Error GoTo err_Renamed
        Call SK_CheckMultiIntSno(Text1, Text16, "Sno", "noofitems", "commission", pms.G_Con, "")
        Call SK_SavemultiIntSno(Text1, "Sno", "commission", pms.G_Con, "")
        Call Sk_GetCommissionsno()
        Call SK_PrevMultiIntSno(CShort(0), Text1, "Sno", "noofitems", "commission", pms.G_Con, MaskEdBox1.Text, "", 0)
        Exit Sub
err_Renamed:
        Resume Next
    End Sub


    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        Text1.SelectAll()
        Text1.BackColor = System.Drawing.Color.Lime
    End Sub


    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error GoTo err_Renamed
        ' The machine name is passed as the reservation owner to SK_MultiIntNoCreatable and is
        ' also shown in the refusal message.
        Dim G_Computername As String = String.Empty
        G_Computername = My.Computer.Name.ToString
        ' Escape confirms the number: it checks the reservation, saves, then loads the record if
        ' Check2 is ticked. Focus then goes to the first data cell of the grid (Rows > 1 means at
        ' least one row beyond row 0), or else to the first enabled of Text11, Text12 and Text24,
        ' in that order.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If SK_MultiIntNoCreatable(Text1, "Sno", "noofitems", "commission", pms.G_Con, G_Computername, "", "") = False Then
                MsgBox("Please Try Other No !!!" & Chr(13) & "No Reserved By " & G_Computername & " ???", MsgBoxStyle.Information)
                Text1.Focus()
            Else
                If SK_SavemultiIntSno(Text1, "Sno", "commission", pms.G_Con, "") = True Then
                    ' Check2 is also handed to SK_SerialNoValidate on each keypress. A ticked box
                    ' here triggers a single Sk_GetCommissionsno load and is then cleared, so the
                    ' record is not loaded again.
                    If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
                        Call Sk_GetCommissionsno()
                        Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If
                    If MSHFlexGrid1.Rows > 1 Then
                        MSHFlexGrid1.Focus()
                        MSHFlexGrid1.Row = 1
                        MSHFlexGrid1.Col = 1
                        MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
                    Else
                        If Text11.Enabled Then
                            Text11.Focus()
                        ElseIf Text12.Enabled Then
                            Text12.Focus()
                        ElseIf Text24.Enabled Then
                            Text24.Focus()
                        End If
                    End If
                End If
            End If
        End If
        Exit Sub
err_Renamed:
        Resume Next
    End Sub


    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error GoTo err_Renamed
        Call KeyF((eventArgs))
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call SK_SerialNoValidate(KeyAscii, Check2)
        ' The key is read again from the event after SK_SerialNoValidate, so KeyValidate sees the
        ' current KeyChar instead of the earlier copy.
        KeyAscii = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(KeyValidate(KeyAscii))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        Exit Sub
err_Renamed:
        Resume Next
    End Sub


    Private Sub Text1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
        On Error GoTo err_Renamed
        ' SK_PrevMultiIntSno receives MaskEdBox1.Text, so an invalid or empty date is replaced
        ' with today in dd/MM/yyyy before the call.
        If Not IsDate(MaskEdBox1.Text) Then
            MaskEdBox1.Text = VB.Format(Today, "dd/MM/yyyy")
        End If
        Call SK_PrevMultiIntSno(CShort(eventArgs.KeyCode), Text1, "Sno", "noofitems", "commission", pms.G_Con, MaskEdBox1.Text, "", 0)
        ' F2 opens the serial number grid through Sk_CommissionSnoGrid.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            Call Sk_CommissionSnoGrid()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Then
            ' The mask is removed before the text is cleared, so the box can be fully emptied. The
            ' "##/##/####" mask is then restored and today's date written in.
            MaskEdBox1.Mask = ""
            MaskEdBox1.Text = ""
            MaskEdBox1.Mask = "##/##/####"
            MaskEdBox1.Text = VB.Format(Today, "dd/MM/yyyy")
            ' A new number is requested through Sk_AcceptcommissionSno only when Text1 is empty,
            ' so Insert never overwrites a number that has already been typed.
            If Text1.Text.Trim.Length = 0 Then
                Call Sk_AcceptcommissionSno()
            End If
        End If
        Exit Sub
err_Renamed:
        Resume Next
    End Sub


    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
        On Error Resume Next
        Text1.BackColor = System.Drawing.Color.White
    End Sub


    ''' <summary>
    ''' Runs the same reservation and save steps as Escape in KeyDown, but without moving focus. A
    ''' refused reservation or a failed save cancels the event, so the user cannot leave Text1.
    ''' </summary>
    Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
        On Error GoTo err_Renamed
        Dim G_Computername As String = String.Empty
        G_Computername = My.Computer.Name.ToString
        If SK_MultiIntNoCreatable(Text1, "Sno", "noofitems", "commission", pms.G_Con, G_Computername, "", "") = False Then
            MsgBox("Please Try Other No !!!" & Chr(13) & "No Reserved By " & G_Computername & " ???", MsgBoxStyle.Information)
            eventArgs.Cancel = True
        Else
            If SK_SavemultiIntSno(Text1, "Sno", "commission", pms.G_Con, "") = False Then
                eventArgs.Cancel = True
            Else
                If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
                    Call Sk_GetCommissionsno()
                    Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
                End If
            End If
        End If
        Exit Sub
err_Renamed:
        Resume Next
    End Sub

    Private Sub Text10_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.TextChanged
        On Error Resume Next
        ' Any non-blank doctor text sets Text4 to "0" and locks the four manual fields. Clearing
        ' Text10 unlocks them but leaves Text4 as it is.
        If Text10.Text.Trim <> "" Then
            Text4.Text = "0"
            Text11.Enabled = False
            Text12.Enabled = False
            Text23.Enabled = False
            Text24.Enabled = False
        Else
            Text11.Enabled = True
            Text12.Enabled = True
            Text23.Enabled = True
            Text24.Enabled = True
        End If
    End Sub

    Private Sub Text10_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.DoubleClick
        On Error GoTo err_Renamed
        Dim sss As String = String.Empty
        Dim sssfld As String = String.Empty
        Dim ssswid As String = String.Empty
        Dim sssalign As String = String.Empty
        ' sssfld, ssswid and sssalign are parallel comma lists with nine entries each, one per
        ' column of the SELECT in sss. Adding a column means extending all four together.
        sssfld = "NO,DOCTOR NAME,ADDRESS1,ADDRESS2,CITY,PHONE,QUALIFICATION,REGNO,SPECNAME"
        ssswid = "1000,3000,3000,3000,2000,2000,2000,2000,2000"
        sssalign = "1,1,1,1,1,1,1,1,1"
        sss = "SELECT Doctor.sno, Doctor.Pname, Doctor.Address1, Doctor.Address2, Doctor.City, Doctor.phone1, Doctor.Qualification, Doctor.RegNo, Doctor.specname FROM Doctor order By doctor.pname"
        ' The picker fills Text10 from the Doctor query, with Text3 also passed in. SK_Strvalidate
        ' then looks up Pname against Sno in Doctor so that Text4 matches the choice.
        Call Sk_MultiColSelectionWindow(Text10, sss, pms.G_Con, Text3, sssfld, ssswid, sssalign, 1, 0, Nothing, "", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        Call SK_Strvalidate(Text10, Text4, "Sno", "Pname", "Doctor", pms.G_Con, "")
        Exit Sub
err_Renamed:
        Resume Next
    End Sub

    Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
        On Error Resume Next
        Text10.SelectAll()
        Text10.BackColor = System.Drawing.Color.Lime
    End Sub


    Private Sub Text10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
        On Error GoTo err_Renamed
        Dim Retstring1 As Boolean
        Dim Retstring2 As Boolean
        Call Keyb((eventArgs))
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape moves on to Text13 only when Text10 is blank or SK_Strvalidate accepts the
            ' name; otherwise focus stays here. "=" binds tighter than Or, so the test reads
            ' Retstring1 Or (Retstring2 = True).
            Retstring1 = (Text10.Text.Trim = "")
            Retstring2 = SK_Strvalidate(Text10, Text4, "Sno", "Pname", "Doctor", pms.G_Con, "")
            If Retstring1 Or Retstring2 = True Then
                Text13.Focus()
            End If
        End If
        Exit Sub
err_Renamed:
        Resume Next
    End Sub
End Class
