' Event handlers for a data-entry form that keeps numbered records in the rsm and asm tables
' through G_Con and shows them in TreeView1. Each text box turns lime on entry and white on exit,
' and its keystrokes pass through shared filters. When a number is entered, the form checks
' through Sk_MultiIntNoCreatable that the number is free and then saves it with
' SK_SavemultiIntSno. If Check4 is ticked, it also fetches the next number and clears Check4. The
' tree's mouse handlers share Nodx: MouseDown sets it, and MouseMove and MouseUp read the first
' letter of its key to set the drag flag or choose which popup labels to enable. Closing the form
' clears that shared state.
Option Strict Off
Option Explicit On
Imports pmsCommonNet4v2.pms
Imports DateFormatDll
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class SK_FrmDRAMSR
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' These controls are declared WithEvents so that the Handles clauses below can attach their
    ''' events.
    ''' </summary>
    Public WithEvents Command10 As System.Windows.Forms.Button
    Public WithEvents TreeView1 As System.Windows.Forms.TreeView
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    Public WithEvents MaskEdBox4 As System.Windows.Forms.MaskedTextBox
    Public WithEvents ChkpartydsmAc As System.Windows.Forms.CheckBox
    Public WithEvents txtpcodepartydsmno As System.Windows.Forms.TextBox
    Public WithEvents txtpcodersmpartyno As System.Windows.Forms.TextBox
    Public WithEvents txtpcodeasmpartyno As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Restores the normal white background once focus leaves the box.
    ''' </summary>
    Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
        On Error Resume Next
        Text4.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Runs as focus leaves Text4. It first asks Sk_MultiIntNoCreatable whether the rsmno in Text4
    ''' can be used against the rsm table. On False, the message shows whatever stringreserve holds
    ''' after the call, focus jumps to Text1 and nothing is saved. Only when the save succeeds and
    ''' Check4 is ticked does it call SK_GetDSMno.
    ''' </summary>
    Private Sub Text4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text4.Validating
        On Error Resume Next
        Dim stringreserve As String = String.Empty
        If Sk_Mod_Req_Globalfunction.Sk_MultiIntNoCreatable(Text4, "rsmno", "rsmname", "rsm", G_Con, stringreserve, "", "") = False Then
            MsgBox("Please Try Other No !!!" & vbCr & "No Reserved By " & stringreserve & " ???", MsgBoxStyle.Information)
            Text1.Focus()
            Exit Sub
        End If

        If Sk_Mod_Req_Globalfunction.SK_SavemultiIntSno(Text4, "rsmno", "rsm", G_Con, "") Then
            ' This parses as (CheckState = Checked) = True, so it is simply a test for whether the
            ' box is ticked.
            If Check4.CheckState = System.Windows.Forms.CheckState.Checked = True Then
                Call SK_ModDSMRSMASM.SK_GetDSMno()
                ' Unticking here makes the number fetch run once per tick rather than on every
                ' later validation.
                Check4.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End If
        stringreserve = Nothing
    End Sub

    ''' <summary>
    ''' Hides Frame10 whenever this box gains focus, selects its text and marks it as the active
    ''' field.
    ''' </summary>
    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next
        Frame10.Visible = False
        Call TextSelect(Text5)
        Text5.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' F2 opens the grid lookup, and Up and Down move through a fixed field order, Text6 above and
    ''' Text10 below.
    ''' </summary>
    Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            Call SK_ModDSMRSMASM.Sk_ASMGrid()
        End If

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Text6.Focus()
        End If

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            Text10.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Each key first goes through the special-character filter. A result in the range 97–122 (a–z)
    ''' is then upper-cased, so 'b' (98) becomes 'B' (66), before KeyF sees the event.
    ''' </summary>
    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        Dim keyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidateSpecialChar(keyAscii))
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
        On Error Resume Next
        Text5.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Runs on every change to Text6, including changes made by Text6_Enter and by
    ''' SK_PrevMultiIntSno. Each change checks the asmno against the asm table (passing Text12
    ''' along), saves it, and then calls SK_GetASMno.
    ''' </summary>
    Private Sub Text6_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.TextChanged
        On Error Resume Next
        Sk_Mod_Req_Globalfunction.SK_CheckMultiIntSno(Text6, Text12, "asmno", "asmname", "asm", G_Con, "")
        Sk_Mod_Req_Globalfunction.SK_SavemultiIntSno(Text6, "asmno", "asm", G_Con, "")
        Call SK_ModDSMRSMASM.SK_GetASMno()
    End Sub

    ''' <summary>
    ''' Up, Down and Escape do not simply move focus. They first repeat the check-and-save done by
    ''' Text6_Validating, and focus moves only if that save succeeds. A failed availability check
    ''' shows the reservation message and sends focus to Text1.
    ''' </summary>
    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next
        Dim stringreserve As String = String.Empty

        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            Call SK_ModDSMRSMASM.Sk_ASMGrid()
        End If

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then

            If Sk_Mod_Req_Globalfunction.Sk_MultiIntNoCreatable(Text6, "asmno", "asmname", "asm", G_Con, stringreserve, "", "") = False Then
                MsgBox("Please Try Other No !!!" & vbCr & "No Reserved By " & stringreserve & " ???", MsgBoxStyle.Information)
                Text1.Focus()
                Exit Sub
            End If

            If Sk_Mod_Req_Globalfunction.SK_SavemultiIntSno(Text6, "asmno", "asm", G_Con, "") Then
                If Check4.CheckState = System.Windows.Forms.CheckState.Checked = True Then
                    Call SK_ModDSMRSMASM.SK_GetASMno()
                    Check4.CheckState = System.Windows.Forms.CheckState.Unchecked
                End If

                If eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Then
                    MaskEdBox4.Mask = ""
                    MaskEdBox4.Text = ""
                    MaskEdBox4.Mask = "##/##/####"
                    MaskEdBox4.Text = Format(Today, "dd/MM/yyyy")
                End If
                ' After a successful save, Up goes to Text3, Down goes to Text5 and Escape goes to
                ' Text10.
                If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
                    Text3.Focus()
                End If

                If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
                    Text5.Focus()
                End If

                If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
                    Text10.Focus()
                End If
            End If
        End If
        stringreserve = Nothing
    End Sub

    ''' <summary>
    ''' KeyF runs on the raw key before any filtering. KeyValidate then filters the key, and
    ''' SK_SerialNoValidate receives the filtered code together with Check4.
    ''' </summary>
    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        On Error Resume Next
        KeyF(eventArgs)

        Dim keyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(keyAscii))
        keyAscii = Asc(eventArgs.KeyChar)
        Sk_Mod_Req_Globalfunction.SK_SerialNoValidate(keyAscii, Check4)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    ''' <summary>
    ''' An empty or non-numeric Text6 gives Val = 0, so entering it fetches a fresh number from
    ''' SK_NewMultiIntSNo, keyed on the MaskEdBox4 date and the dateofjoin column. For example, a
    ''' blank box is filled, while "15" is kept. Writing Text6.Text raises TextChanged, which saves
    ''' the new number.
    ''' </summary>
    Private Sub Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Enter
        On Error Resume Next
        Frame10.Visible = False
        If Val(Text6.Text) <= CDbl("0") Then
            Text6.Text = Sk_Mod_Req_Globalfunction.SK_NewMultiIntSNo("asmno", "asm", G_Con, MaskEdBox4.Text, "dateofjoin")
        End If
        Call TextSelect(Text6)
        Text6.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Pressing Insert resets MaskEdBox4 to today. The mask is cleared before the text so the old
    ''' value is not forced through the pattern, then ##/##/#### is reapplied and today's date is
    ''' written as dd/MM/yyyy. Every key release is also passed to SK_PrevMultiIntSno with
    ''' Date.MinValue and 0 as its date and count arguments.
    ''' </summary>
    Private Sub Text6_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyUp
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Then
            MaskEdBox4.Mask = ""
            MaskEdBox4.Text = ""
            MaskEdBox4.Mask = "##/##/####"
            MaskEdBox4.Text = Format(Today, "dd/MM/yyyy")
        End If
        Sk_Mod_Req_Globalfunction.SK_PrevMultiIntSno(eventArgs.KeyCode, Text6, "asmno", "asmname", "asm", G_Con, Date.MinValue, "", 0)
    End Sub

    Private Sub Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Leave
        On Error Resume Next
        Text6.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text6.Validating
        On Error Resume Next
        Dim stringreserve As String = String.Empty
        If Sk_Mod_Req_Globalfunction.Sk_MultiIntNoCreatable(Text6, "asmno", "asmname", "asm", G_Con, stringreserve, "", "") = False Then
            MsgBox("Please Try Other No !!!" & vbCr & "No Reserved By " & stringreserve & " ???", MsgBoxStyle.Information)
            Text1.Focus()
            Exit Sub
        End If

        If Sk_Mod_Req_Globalfunction.SK_SavemultiIntSno(Text6, "asmno", "asm", G_Con, "") Then
            If Check4.CheckState = System.Windows.Forms.CheckState.Checked = True Then
                Call SK_ModDSMRSMASM.SK_GetASMno()
                Check4.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End If
        stringreserve = Nothing
    End Sub

    ''' <summary>
    ''' Hides Frame10 when Text7 gains focus, selects its contents and highlights it.
    ''' </summary>
    Private Sub Text7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Enter
        On Error Resume Next
        Frame10.Visible = False
        Call TextSelect(Text7)
        Text7.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' F2 opens the MSR grid, and Up returns to Text11. Down has no handling here.
    ''' </summary>
    Private Sub Text7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text7.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            Call SK_ModDSMRSMASM.Sk_MSRGrid()
        End If

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Text11.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Unlike Text5, this box does not upper-case letters, and KeyF sees the key before KeyValidate
    ''' filters it.
    ''' </summary>
    Private Sub Text7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress
        On Error Resume Next
        KeyF(eventArgs)

        Dim keyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(keyAscii))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Leave
        On Error Resume Next
        Text7.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Node details load on a click only while Check1 is ticked. The Enter key in
    ''' TreeView1_KeyPress loads them regardless of Check1.
    ''' </summary>
    Private Sub TreeView1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TreeView1.Click
        On Error Resume Next
        If Check1.Checked = True Then
            Call SK_ModDSMRSMASM.SK_GetTreeviewNdetail()
        End If
    End Sub

    Private Sub TreeView1_DragOver(ByRef Source As Control, ByRef x As Single, ByRef y As Single, ByRef State As Short)
        On Error Resume Next
        If indrag = True Then
        End If
    End Sub

    Private Sub TreeView1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TreeView1.Enter
        On Error Resume Next
        Frame10.Visible = False
    End Sub

    ''' <summary>
    ''' Keys.Enter has the value 13, the same code as the carriage-return character that the Enter
    ''' key produces in KeyPress.
    ''' </summary>
    Private Sub TreeView1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TreeView1.KeyPress
        Dim keyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If keyAscii = System.Windows.Forms.Keys.Enter Then
            Call SK_ModDSMRSMASM.SK_GetTreeviewNdetail()
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    ''' <summary>
    ''' Stores the node under the pointer in Nodx for MouseMove and MouseUp to read. Nodx becomes
    ''' Nothing when no node lies at the converted point.
    ''' </summary>
    Private Sub TreeView1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseDown
        On Error Resume Next
        Dim x As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        Nodx = TreeView1.GetNodeAt(CInt(x), CInt(y))
        x = 0 : y = 0
    End Sub

    ''' <summary>
    ''' Every move resets Command3's colour and hides the Picture1 popup. When Nodx is Nothing,
    ''' reading Nodx.Key raises an error that On Error Resume Next skips, so rtag stays empty and no
    ''' drag starts.
    ''' </summary>
    Private Sub TreeView1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseMove
        On Error Resume Next
        Dim x As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        Dim dx As String = String.Empty
        Dim rtag As String = String.Empty
        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Picture1.Visible = False
        If MouseButtons = 1 Then
            rtag = Nodx.Key
            If Not rtag = "" Then
                dx = Strings.Left(Trim(Nodx.Key), 1)
                ' The comparison ignores case, so a key such as "d5" is also excluded from
                ' dragging. Only non-D nodes can set indrag, and only while Check1 is ticked.
                If dx.ToUpper <> "D" Then
                    If Check1.CheckState = System.Windows.Forms.CheckState.Checked = True Then
                        indrag = True
                    End If
                End If
            End If
        End If

        x = 0 : y = 0
        dx = Nothing
        rtag = Nothing
    End Sub

    ''' <summary>
    ''' Only a right-button release shows the popup. The popup is placed 150 twips below the
    ''' pointer, and the node type decides which of Label10(0)…(4) are enabled.
    ''' </summary>
    Private Sub TreeView1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseUp
        On Error Resume Next
        Dim x As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then

            ' With no node under the pointer, only Label10(0) is offered.
            If Nodx Is Nothing Then
                Label10(0).Enabled = True
                Label10(1).Enabled = False
                Label10(2).Enabled = False
                Label10(3).Enabled = False
                Label10(4).Enabled = False
                Picture1.Top = VB6.TwipsToPixelsY(y + 150)
                Picture1.Left = VB6.TwipsToPixelsX(x)
                Picture1.Visible = True
            Else
                ' The first letter of the trimmed key picks the labels, and the match is
                ' case-sensitive. For example, key "R12" gives "R", which enables labels 1, 2 and
                ' 4. Each of D, R, A and M enables a window of two adjacent labels plus label 4. A
                ' key with any other first letter shows no popup.
                Select Case Strings.Left(Trim(Nodx.Key), 1)
                    Case "D"
                        Label10(0).Enabled = True
                        Label10(1).Enabled = True
                        Label10(2).Enabled = False
                        Label10(3).Enabled = False
                        Label10(4).Enabled = True
                        Picture1.Top = VB6.TwipsToPixelsY(y + 150)
                        Picture1.Left = VB6.TwipsToPixelsX(x)
                        Picture1.Visible = True
                    Case "R"
                        Label10(0).Enabled = False
                        Label10(1).Enabled = True
                        Label10(2).Enabled = True
                        Label10(3).Enabled = False
                        Label10(4).Enabled = True
                        Picture1.Top = VB6.TwipsToPixelsY(y + 150)
                        Picture1.Left = VB6.TwipsToPixelsX(x)
                        Picture1.Visible = True
                    Case "A"
                        Label10(0).Enabled = False
                        Label10(1).Enabled = False
                        Label10(2).Enabled = True
                        Label10(3).Enabled = True
                        Label10(4).Enabled = True
                        Picture1.Top = VB6.TwipsToPixelsY(y + 150)
                        Picture1.Left = VB6.TwipsToPixelsX(x)
                        Picture1.Visible = True
                    Case "M"
                        Label10(0).Enabled = False
                        Label10(1).Enabled = False
                        Label10(2).Enabled = False
                        Label10(3).Enabled = True
                        Label10(4).Enabled = True
                        Picture1.Top = VB6.TwipsToPixelsY(y + 150)
                        Picture1.Left = VB6.TwipsToPixelsX(x)
                        Picture1.Visible = True
                End Select
            End If
        End If

        x = 0 : y = 0
    End Sub

    Private Sub ChkpartydsmAc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkpartydsmAc.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Focus on the checkbox highlights txtpcodepartydsmno rather than the checkbox itself, and the
    ''' Leave handler below reverts that same box.
    ''' </summary>
    Private Sub ChkpartydsmAc_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkpartydsmAc.Enter
        On Error Resume Next
        Call TextSelect(ChkpartydsmAc)
        txtpcodepartydsmno.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub ChkpartydsmAc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkpartydsmAc.Leave
        On Error Resume Next
        txtpcodepartydsmno.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Here KeyValidate filters the key before KeyF sees it, the reverse of the order in Text6 and
    ''' Text7.
    ''' </summary>
    Private Sub txtpcodepartydsmno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpcodepartydsmno.KeyPress
        On Error Resume Next
        Dim keyAscii As Short = Asc(e.KeyChar)
        e.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(keyAscii))
        KeyF(e)
    End Sub

    ''' <summary>
    ''' The party checkboxes only forward keys to KeyF; they do no filtering.
    ''' </summary>
    Private Sub Chkrsmparty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Chkrsmparty.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub txtpcodersmpartyno_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpcodersmpartyno.Enter
        On Error Resume Next
        Call TextSelect(txtpcodersmpartyno)
        txtpcodersmpartyno.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtpcodersmpartyno_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpcodersmpartyno.Leave
        On Error Resume Next
        txtpcodersmpartyno.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Uses the same filter-then-KeyF order as the other party-code boxes.
    ''' </summary>
    Private Sub txtpcodersmpartyno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpcodersmpartyno.KeyPress
        On Error Resume Next
        Dim keyAscii As Short = Asc(e.KeyChar)
        e.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(keyAscii))
        KeyF(e)
    End Sub

    Private Sub Chkasmparty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Chkasmparty.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub txtpcodeasmpartyno_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpcodeasmpartyno.Enter
        On Error Resume Next
        Call TextSelect(txtpcodeasmpartyno)
        txtpcodeasmpartyno.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtpcodeasmpartyno_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpcodeasmpartyno.Leave
        On Error Resume Next
        txtpcodeasmpartyno.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub txtpcodeasmpartyno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpcodeasmpartyno.KeyPress
        On Error Resume Next
        Dim keyAscii As Short = Asc(e.KeyChar)
        e.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(keyAscii))
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Highlights the DSM party box when it gains focus, as ChkpartydsmAc_Enter also does.
    ''' </summary>
    Private Sub txtpcodepartydsmno_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpcodepartydsmno.Enter
        On Error Resume Next
        txtpcodepartydsmno.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtpcodepartydsmno_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpcodepartydsmno.Leave
        On Error Resume Next
        txtpcodepartydsmno.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' When Check3 is ticked, closing needs a Yes answer. Otherwise the form closes at once.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim myans As MsgBoxResult
        On Error Resume Next
        Frame10.Visible = False

        If Check3.CheckState = System.Windows.Forms.CheckState.Checked = True Then
            myans = MsgBox("Close ???" & vbCr & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            If myans = MsgBoxResult.Yes Then
                Me.Close()
            End If
        Else
            Me.Close()
        End If
        myans = Nothing
    End Sub

    ''' <summary>
    ''' Each of the four date boxes runs the same range check. The check's own message and Focus
    ''' call are the only response, because e.Cancel is left untouched.
    ''' </summary>
    Private Sub MaskEdBox2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MaskEdBox2.Validating
        On Error Resume Next
        If Not mpValidateJoinDate(MaskEdBox2) Then
        End If
    End Sub

    Private Sub MaskEdBox3_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MaskEdBox3.Validating
        On Error Resume Next
        If Not mpValidateJoinDate(MaskEdBox3) Then
        End If
    End Sub

    Private Sub MaskEdBox4_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MaskEdBox4.Validating
        On Error Resume Next
        If Not mpValidateJoinDate(MaskEdBox4) Then
        End If
    End Sub

    Private Sub MaskEdBox5_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MaskEdBox5.Validating
        On Error Resume Next
        If Not mpValidateJoinDate(MaskEdBox5) Then
        End If
    End Sub

    ''' <summary>
    ''' Accepts a date from the fixed lower bound below up to today, inclusive. p_txt is late-bound,
    ''' so any object with Text and Focus members works under Option Strict Off. For example, text
    ''' with a year before 1980 fails the first test. It then shows the message, refocuses the
    ''' control and returns False. A date later than today fails the second test in the same way.
    ''' </summary>
    Public Function mpValidateJoinDate(ByVal p_txt As Object) As Boolean
        Dim V_fromdate As String
        Dim V_todate As String
        Dim V_txt As String
        On Error Resume Next
        V_fromdate = "01/01/1980"
        ' holds min value... minimum date
        V_todate = Format(Now, "dd/MM/yyyy")
        V_txt = p_txt.Text
        If CDate(V_txt) < CDate(V_fromdate) Then
            MsgBox("Please Enter Proper Date.")
            p_txt.Focus()
            mpValidateJoinDate = False
            Exit Function
        End If
        If CDate(V_txt) > CDate(V_todate) Then
            MsgBox("Please Enter Proper Date.")
            p_txt.Focus()
            mpValidateJoinDate = False
            Exit Function
        End If
        mpValidateJoinDate = True
    End Function

    ''' <summary>
    ''' The button reverses the text-box scheme: it takes the FromOle colour while focused and turns
    ''' lime when focus leaves.
    ''' </summary>
    Private Sub Command10_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command10.Enter
        On Error Resume Next
        Command10.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
    End Sub

    Private Sub Command10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command10.Leave
        On Error Resume Next
        Command10.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Resets indrag and Nodx so that a later open of the form starts with no drag in progress and
    ''' no stale node from this session.
    ''' </summary>
    Private Sub SK_FrmDRAMSR_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        On Error Resume Next
        System.GC.Collect()
        indrag = False
        Nodx = Nothing
    End Sub
End Class
