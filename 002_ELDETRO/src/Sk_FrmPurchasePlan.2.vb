' Handles the option checkboxes and the company/group detail entry on a purchase plan form. Each
' checkbox turns Lime on focus and returns to its OLE colour on leave. It passes keystrokes to the
' shared Keyb and KeyF routines and sets its hint text on hover. Check12, Check13, Check14 and
' Check19 each reveal a panel and move focus into its first rate box. Check18 shows or hides the
' detail section and resizes the form, but will not hide it while dmValidateDetailRecordPlan finds
' filled rows in MSHFlexGrid1. chkdisc reads the multidiscount parameter to decide how many
' discount boxes to show, and Command1 writes the panel fields into a grid row.
Option Strict Off
Option Explicit On
Imports ADODB
Imports DateFormatDll
Partial Friend Class Sk_FrmPurchasePlan
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	Public WithEvents Text16 As System.Windows.Forms.TextBox
	''' <summary>
	''' Receives focus when Escape is pressed on Check2, after Keyb has handled the key.
	''' </summary>
	Public WithEvents Text24 As System.Windows.Forms.TextBox
#End Region 

    ''' <summary>
    ''' Every checkbox uses the same pair of handlers: Enter paints it Lime, and Leave puts back the
    ''' OLE colour &amp;HC0E0FF through ColorTranslator, so the focused option stands out.
    ''' </summary>
    Private Sub Check10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check10.Enter
        Check10.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Check10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check10.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Integer division by &H10000 moves the modifier bits of KeyData down to the low bits:
        ' Shift gives 1, Ctrl 2 and Alt 4, so Ctrl+Shift gives 3.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        ' The key event goes to the shared Keyb routine. Because On Error Resume Next is active,
        ' an error raised inside Keyb ends this handler quietly instead of reaching the user.
        Call Keyb(eventArgs)

    End Sub

    Private Sub Check10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check10.KeyPress
        ' Asc gives the character code of the typed key, for example 13 for Enter, before the
        ' event is passed to the shared KeyF routine.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Call KeyF(eventArgs)

    End Sub
    Private Sub Check10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check10.Leave
        Check10.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
    End Sub
    ''' <summary>
    ''' Although named MouseMove, this is wired to MouseHover, so the tooltip text is set again each
    ''' time the pointer rests on the box.
    ''' </summary>
    Private Sub Check10_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check10.MouseHover
        On Error Resume Next
        Dim msg As String = String.Empty
        msg = "Please Select Stop On Sale Rate."
        ToolTip1.SetToolTip(Check10, msg)
        msg = Nothing


    End Sub

    ''' <summary>
    ''' Check11 uses the same colour, keyboard and hover pattern as Check10; only the hint text
    ''' differs.
    ''' </summary>
    Private Sub Check11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check11.Enter
        Check11.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Check11_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check11.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Call Keyb(eventArgs)

    End Sub

    Private Sub Check11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check11.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Call KeyF(eventArgs)

    End Sub
    Private Sub Check11_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check11.Leave
        Check11.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
    End Sub
    Private Sub Check11_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check11.MouseHover
        On Error Resume Next
        Dim msg As String = String.Empty
        msg = "Please Select Stop On Inst Rate."
        ToolTip1.SetToolTip(Check11, msg)
        msg = Nothing


    End Sub

    ''' <summary>
    ''' CheckState 1 is Checked. Checking shows Picture1 and puts the cursor in Text2, which
    ''' Command1 stores in grid column 2. Unchecking only hides the panel and leaves Text2, Text3
    ''' and Text4 as they are, so their values can still be written by Command1.
    ''' </summary>
    Private Sub Check12_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check12.CheckStateChanged
        On Error Resume Next

        If Check12.CheckState = 1 Then
            Picture1.Visible = True
            Text2.Focus()
        Else
            Picture1.Visible = False
        End If
    End Sub


    Private Sub Check12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check12.Enter
        Check12.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Check12_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check12.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Call Keyb(eventArgs)

        ' Keyb sees Escape first. Then focus jumps to Command2 when Text1 holds non-blank text,
        ' otherwise to Command4.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Text1.Text.Trim <> "" Then Command2.Focus() Else Command4.Focus()
        End If


    End Sub

    Private Sub Check12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check12.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Call KeyF(eventArgs)

    End Sub
    Private Sub Check12_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check12.Leave
        Check12.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
    End Sub
    Private Sub Check12_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check12.MouseHover
        On Error Resume Next
        Dim msg As String = String.Empty
        msg = "Please Select Sale Rate Calculation."
        ToolTip1.SetToolTip(Check12, msg)
        msg = Nothing


    End Sub

    ''' <summary>
    ''' Same show-and-focus rule as Check12, but for Picture2. Text7 gets the cursor and ends up in
    ''' grid column 4.
    ''' </summary>
    Private Sub Check13_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check13.CheckStateChanged
        On Error Resume Next

        If Check13.CheckState = 1 Then
            Picture2.Visible = True
            Text7.Focus()
        Else
            Picture2.Visible = False
        End If
    End Sub


    Private Sub Check13_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check13.Enter
        Check13.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Check13_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check13.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Call Keyb(eventArgs)

    End Sub

    Private Sub Check13_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check13.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Call KeyF(eventArgs)

    End Sub
    Private Sub Check13_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check13.Leave
        Check13.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
    End Sub
    Private Sub Check13_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check13.MouseHover
        On Error Resume Next
        Dim msg As String = String.Empty
        msg = "Please Select Trade Rate Calculation."
        ToolTip1.SetToolTip(Check13, msg)
        msg = Nothing


    End Sub

    ''' <summary>
    ''' Same show-and-focus rule for Picture3. Text10 gets the cursor and is stored by Command1 in
    ''' grid column 6.
    ''' </summary>
    Private Sub Check14_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check14.CheckStateChanged
        On Error Resume Next
        If Check14.CheckState = 1 Then
            Picture3.Visible = True
            Text10.Focus()
        Else
            Picture3.Visible = False
        End If
    End Sub


    Private Sub Check14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check14.Enter
        Check14.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Check14_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check14.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Call Keyb(eventArgs)

    End Sub

    Private Sub Check14_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check14.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Call KeyF(eventArgs)

    End Sub
    Private Sub Check14_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check14.Leave
        Check14.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
    End Sub
    Private Sub Check14_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check14.MouseHover
        On Error Resume Next
        Dim msg As String = String.Empty
        msg = "Please Select Inst Rate Calculation."
        ToolTip1.SetToolTip(Check14, msg)
        msg = Nothing


    End Sub

    ''' <summary>
    ''' Check15, Check16 and Check17 below follow the plain colour, key and hover pattern without
    ''' extra behaviour.
    ''' </summary>
    Private Sub Check15_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check15.Enter
        Check15.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Check15_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check15.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Call Keyb(eventArgs)

    End Sub

    Private Sub Check15_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check15.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Call KeyF(eventArgs)

    End Sub
    Private Sub Check15_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check15.Leave
        Check15.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
    End Sub
    Private Sub Check15_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check15.MouseHover
        On Error Resume Next
        Dim msg As String = String.Empty
        msg = "Please Select Stop On False Excise."
        ToolTip1.SetToolTip(Check15, msg)
        msg = Nothing

    End Sub

    Private Sub Check16_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check16.Enter
        Check16.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Check16_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check16.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Call Keyb(eventArgs)

    End Sub

    Private Sub Check16_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check16.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Call KeyF(eventArgs)

    End Sub
    Private Sub Check16_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check16.Leave
        Check16.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
    End Sub
    Private Sub Check16_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check16.MouseHover
        On Error Resume Next
        Dim msg As String = String.Empty
        msg = "Please Select Stop On S.DIS."
        ToolTip1.SetToolTip(Check16, msg)
        msg = Nothing

    End Sub

    Private Sub Check17_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check17.Enter
        Check17.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Check17_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check17.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Call Keyb(eventArgs)

    End Sub

    Private Sub Check17_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check17.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Call KeyF(eventArgs)

    End Sub
    Private Sub Check17_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check17.Leave
        Check17.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
    End Sub
    Private Sub Check17_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check17.MouseHover
        On Error Resume Next
        Dim msg As String = String.Empty
        msg = "Please Select Stop On Discount."
        ToolTip1.SetToolTip(Check17, msg)
        msg = Nothing


    End Sub

    ''' <summary>
    ''' Toggles the company/group detail section. The two branches must keep their positions paired.
    ''' Checked places Frame4 at 260, Frame5 at 577 and the form height at 644. Unchecked places
    ''' them at 237, 482 and 550. So Frame5 moves by 95 and the form by 94, and the lower frames
    ''' stay inside the window in both states.
    ''' </summary>
    Private Sub Check18_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check18.CheckStateChanged
        On Error GoTo L0
        On Error Resume Next
        If Check18.CheckState = 1 Then
            Frame9.Visible = True
            Frame11.Visible = True
            Command1.Visible = True
            Frame4.Top = 260
            Frame5.Top = 577
            Me.Height = 644

            chkdisc.Top = 506
            Frame11.Top = 424
            FrameDiscount.Top = 522
        Else

            ' Unchecking is refused while the grid still holds entered rows. Setting CheckState
            ' back to 1 raises this event again and runs the checked branch, so the section stays
            ' visible at full height. Exit Sub then stops the hide code from running.
            If dmValidateDetailRecordPlan() = True Then
                MsgBox("Please first remove detail record", MsgBoxStyle.OkOnly)
                Check18.CheckState = 1
                Exit Sub
            End If

            Frame9.Visible = False
            Frame11.Visible = False
            Command1.Visible = False
            Frame4.Top = 237
            Frame5.Top = 482
            Frame11.Top = 410
            chkdisc.Top = 412
            FrameDiscount.Top = 427
            Me.Height = 550
        End If
        Exit Sub
L0:
        Resume Next

    End Sub
    ''' <summary>
    ''' Reports whether the detail grid holds any entered row. It returns True at the first data row
    ''' whose column 0 is non-blank. With only the header row (Rows = 1) the loop never runs and the
    ''' result is False.
    ''' </summary>
    Public Function dmValidateDetailRecordPlan() As Boolean
        Dim J As Integer
        Dim K As Integer
        dmValidateDetailRecordPlan = False

        ' Row 0 is skipped because Command1 makes it the fixed header row.
        For J = 1 To Me.MSHFlexGrid1.Rows - 1
            For K = 0 To Me.MSHFlexGrid1.Cols - 1
                ' Only column 0, the trimmed company text written by Command1, is tested for every
                ' K. A row saved with a group but no company therefore counts as empty here.
                If Me.MSHFlexGrid1.get_TextMatrix(J, 0).Trim <> "" Then dmValidateDetailRecordPlan = True : Exit Function
            Next
        Next
        J = 0 : K = 0
    End Function
    Private Sub Check18_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check18.MouseHover
        On Error Resume Next
        Dim msg As String = String.Empty
        msg = "Please Select Company/Groupwise Setting."
        ToolTip1.SetToolTip(Check18, msg)
        msg = Nothing


    End Sub

    ''' <summary>
    ''' Same show-and-focus rule for Picture4. Text18 gets the cursor and is stored in grid column
    ''' 9, but it does not count toward Command1's check for at least one rate.
    ''' </summary>
    Private Sub Check19_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check19.CheckStateChanged
        On Error Resume Next

        If Check19.CheckState = 1 Then
            Picture4.Visible = True
            Text18.Focus()
        Else
            Picture4.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' This Enter handler and the matching Leave handler differ from the other checkboxes only in
    ''' adding On Error Resume Next around the colour change.
    ''' </summary>
    Private Sub Check19_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check19.Enter
        On Error Resume Next
        Check19.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Check19_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check19.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Call Keyb(eventArgs)


    End Sub

    Private Sub Check19_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check19.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Call KeyF(eventArgs)

    End Sub
    Private Sub Check19_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check19.Leave
        On Error Resume Next
        Check19.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
    End Sub
    Private Sub Check19_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check19.MouseHover
        On Error Resume Next
        Dim msg As String = String.Empty
        msg = "Please Select Mrp Rate Calculation."
        ToolTip1.SetToolTip(Check19, msg)
        msg = Nothing

    End Sub

    Private Sub Check2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.Enter
        Check2.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Check2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check2.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Call Keyb(eventArgs)

        ' Keyb runs first. Escape on this box then sends focus to Text24, which gives the keyboard
        ' a way back out of the option list.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Text24.Focus()

    End Sub

    Private Sub Check2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check2.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Call KeyF(eventArgs)

    End Sub
    Private Sub Check2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.Leave
        Check2.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
    End Sub
    Private Sub Check2_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.MouseHover
        On Error Resume Next
        Dim msg As String = String.Empty
        msg = "Please Select Stop On Extra Fields."
        ToolTip1.SetToolTip(Check2, msg)
        msg = Nothing


    End Sub

    ''' <summary>
    ''' Check3 through Check9 below repeat the plain colour, key and hover pattern; only their hint
    ''' texts differ.
    ''' </summary>
    Private Sub Check3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check3.Enter
        Check3.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Check3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check3.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Call Keyb(eventArgs)

    End Sub

    Private Sub Check3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check3.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Call KeyF(eventArgs)

    End Sub
    Private Sub Check3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check3.Leave
        Check3.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
    End Sub
    Private Sub Check3_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check3.MouseHover
        On Error Resume Next
        Dim msg As String = String.Empty
        msg = "Please Select Stop On Remarks."
        ToolTip1.SetToolTip(Check3, msg)
        msg = Nothing


    End Sub

    Private Sub Check4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check4.Enter
        Check4.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Check4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check4.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Call Keyb(eventArgs)

    End Sub

    Private Sub Check4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check4.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Call KeyF(eventArgs)

    End Sub
    Private Sub Check4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check4.Leave
        Check4.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
    End Sub
    Private Sub Check4_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check4.MouseHover
        On Error Resume Next
        Dim msg As String = String.Empty
        msg = "Please Select Stop On Rpl."
        ToolTip1.SetToolTip(Check4, msg)
        msg = Nothing


    End Sub

    Private Sub Check5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check5.Enter
        Check5.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Check5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check5.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Call Keyb(eventArgs)

    End Sub

    Private Sub Check5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check5.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Call KeyF(eventArgs)

    End Sub
    Private Sub Check5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check5.Leave
        Check5.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
    End Sub
    Private Sub Check5_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check5.MouseHover
        On Error Resume Next
        Dim msg As String = String.Empty
        msg = "Please Select Excise + Cst."
        ToolTip1.SetToolTip(Check5, msg)
        msg = Nothing


    End Sub

    Private Sub Check6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check6.Enter
        Check6.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Check6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check6.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Call Keyb(eventArgs)

    End Sub

    Private Sub Check6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check6.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Call KeyF(eventArgs)

    End Sub
    Private Sub Check6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check6.Leave
        Check6.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
    End Sub
    Private Sub Check6_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check6.MouseHover
        On Error Resume Next
        Dim msg As String = String.Empty
        msg = "Please Select Stop On False Scheme."
        ToolTip1.SetToolTip(Check6, msg)
        msg = Nothing


    End Sub

    Private Sub Check7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check7.Enter
        Check7.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Check7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check7.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Call Keyb(eventArgs)

    End Sub

    Private Sub Check7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check7.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Call KeyF(eventArgs)

    End Sub
    Private Sub Check7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check7.Leave
        Check7.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
    End Sub
    Private Sub Check7_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check7.MouseHover
        On Error Resume Next
        Dim msg As String = String.Empty
        msg = "Please Select Stop On Exp.Date."
        ToolTip1.SetToolTip(Check7, msg)
        msg = Nothing


    End Sub

    Private Sub Check8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check8.Enter
        Check8.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Check8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check8.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Call Keyb(eventArgs)

    End Sub

    Private Sub Check8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check8.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Call KeyF(eventArgs)

    End Sub
    Private Sub Check8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check8.Leave
        Check8.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
    End Sub
    Private Sub Check8_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check8.MouseHover
        On Error Resume Next
        Dim msg As String = String.Empty
        msg = "Please Select Stop On Tax Plan."
        ToolTip1.SetToolTip(Check8, msg)
        msg = Nothing


    End Sub

    Private Sub Check9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check9.Enter
        Check9.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Check9_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check9.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Call Keyb(eventArgs)

    End Sub

    Private Sub Check9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check9.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Call KeyF(eventArgs)

    End Sub
    Private Sub Check9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check9.Leave
        Check9.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
    End Sub
    Private Sub Check9_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check9.MouseHover
        On Error Resume Next
        Dim msg As String = String.Empty
        msg = "Please Select Stop On Trade Rate."
        ToolTip1.SetToolTip(Check9, msg)
        msg = Nothing


    End Sub

    ''' <summary>
    ''' Shows the discount frame and sizes it from the database. Errors jump to L0, whose Resume
    ''' Next continues with the line after the one that failed.
    ''' </summary>
    Private Sub chkdisc_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkdisc.CheckStateChanged
        On Error GoTo L0
        On Error GoTo L0
        Dim RsTemp As ADODB.Recordset
        Dim sql As String = ""
        Dim multidisc As Integer

        If chkdisc.CheckState = 1 Then
            FrameDiscount.Visible = True
            RsTemp = New ADODB.Recordset
            ' The multidiscount column of the parameter table decides how many discount boxes
            ' appear. A static cursor is used so that RecordCount is filled in. When the table has
            ' no row, the boxes keep whatever visibility they had before.
            sql = "select multidiscount from parameter"
            RsTemp.Open(sql, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            If RsTemp.RecordCount > 0 Then
                ' The value shows the first N boxes with their labels. For example, 3 makes
                ' txtdisc1 to txtdisc3 and txtLabel(0) to txtLabel(2) visible and hides txtdisc4
                ' and txtLabel(3). A value of 1, or anything outside 2 to 4, hides all four.
                multidisc = RsTemp.Fields("multidiscount").Value
                If multidisc = 1 Then
                    txtLabel(0).Visible = False
                    txtLabel(1).Visible = False
                    txtLabel(2).Visible = False
                    txtLabel(3).Visible = False
                    txtdisc1.Visible = False
                    txtdisc2.Visible = False
                    txtdisc3.Visible = False
                    txtdisc4.Visible = False
                ElseIf multidisc = 2 Then
                    txtLabel(0).Visible = True
                    txtLabel(1).Visible = True
                    txtLabel(2).Visible = False
                    txtLabel(3).Visible = False
                    txtdisc1.Visible = True
                    txtdisc2.Visible = True
                    txtdisc3.Visible = False
                    txtdisc4.Visible = False

                ElseIf multidisc = 3 Then
                    txtLabel(0).Visible = True
                    txtLabel(1).Visible = True
                    txtLabel(2).Visible = True
                    txtLabel(3).Visible = False
                    txtdisc1.Visible = True
                    txtdisc2.Visible = True
                    txtdisc3.Visible = True
                    txtdisc4.Visible = False
                ElseIf multidisc = 4 Then
                    txtLabel(0).Visible = True
                    txtLabel(1).Visible = True
                    txtLabel(2).Visible = True
                    txtLabel(3).Visible = True
                    txtdisc1.Visible = True
                    txtdisc2.Visible = True
                    txtdisc3.Visible = True
                    txtdisc4.Visible = True
                Else
                    txtLabel(0).Visible = False
                    txtLabel(1).Visible = False
                    txtLabel(2).Visible = False
                    txtLabel(3).Visible = False
                    txtdisc1.Visible = False
                    txtdisc2.Visible = False
                    txtdisc3.Visible = False
                    txtdisc4.Visible = False
                End If
            End If

        Else
            ' Unchecking hides the frame. The four discount values are cleared only while Command2
            ' is enabled; otherwise they are kept.
            FrameDiscount.Visible = False
            If Command2.Enabled Then
                txtdisc1.Text = ""
                txtdisc2.Text = ""
                txtdisc3.Text = ""
                txtdisc4.Text = ""
            End If

        End If
        RsTemp = Nothing
        multidisc = Nothing
        sql = Nothing
        Exit Sub
L0:
        Resume Next
    End Sub
    Private Sub chkdisc_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkdisc.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Call KeyF(eventArgs)

    End Sub
    Private Sub chkdisc_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkdisc.MouseHover
        On Error Resume Next
        Dim msg As String = String.Empty
        msg = "Please Select Discount Plan."
        ToolTip1.SetToolTip(chkdisc, msg)
        msg = Nothing


    End Sub
    ''' <summary>
    ''' Adds or replaces one detail row in MSHFlexGrid1 from the entry panels. A company (Text12) or
    ''' group (Text13) is required, plus at least one of Text2, Text7 or Text10. Errors go to L0 and
    ''' resume at the next line.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error GoTo L0
        Dim RowNo As Integer
        Dim intval As Integer
        If Text12.Text.Trim = "" And Text13.Text.Trim = "" Then
            MsgBox("Please select either company or group.")
            Text12.Focus()
            Exit Sub
        End If
        If Text2.Text = "" And Text7.Text = "" And Text10.Text = "" Then
            MsgBox("Please select at least one rate type.")
            Text2.Focus()
            Exit Sub
        End If
        ' A non-zero txtInd selects an existing row to overwrite. Otherwise a row is appended. For
        ' example, with only the header row (Rows = 1), intval becomes 2, Rows is set to 2 and
        ' RowNo is 1. An empty grid is first given its header row so that appending starts at row
        ' 1.
        If Val(txtInd.Text) <> 0 Then
            RowNo = txtInd.Text
        Else
            If MSHFlexGrid1.Rows = 0 Then MSHFlexGrid1.Rows = 1
            intval = MSHFlexGrid1.Rows + 1
            MSHFlexGrid1.Rows = intval
            RowNo = intval - 1
        End If

        ' Row 0 stays the fixed header, which dmValidateDetailRecordPlan relies on when it starts
        ' scanning at row 1.
        MSHFlexGrid1.FixedRows = 1
        MSHFlexGrid1.set_TextMatrix(RowNo, 0, LTrim(RTrim(Text12.Text)))
        MSHFlexGrid1.set_TextMatrix(RowNo, 1, Text13.Text)
        MSHFlexGrid1.set_TextMatrix(RowNo, 2, Text2.Text)
        ' Paired boxes are joined with no separator, in the order written here. Columns 5 and 7
        ' take Text6 before Text5 and Text9 before Text8. Column 10 takes Text19 then Text20.
        MSHFlexGrid1.set_TextMatrix(RowNo, 3, Text3.Text & Text4.Text)
        MSHFlexGrid1.set_TextMatrix(RowNo, 4, Text7.Text)
        MSHFlexGrid1.set_TextMatrix(RowNo, 5, Text6.Text & Text5.Text)
        MSHFlexGrid1.set_TextMatrix(RowNo, 6, Text10.Text)
        MSHFlexGrid1.set_TextMatrix(RowNo, 7, Text9.Text & Text8.Text)
        MSHFlexGrid1.set_TextMatrix(RowNo, 8, Text14.Text)
        MSHFlexGrid1.set_TextMatrix(RowNo, 9, Text18.Text)
        MSHFlexGrid1.set_TextMatrix(RowNo, 10, Text19.Text & Text20.Text)


        ' Clearing every input, txtInd included, means the next click appends a new row unless
        ' txtInd is filled again.
        Text12.Text = ""
        Text13.Text = ""
        Text14.Text = ""


        Text2.Text = ""
        Text3.Text = ""
        Text4.Text = ""
        Text5.Text = ""

        Text6.Text = ""
        Text7.Text = ""
        Text8.Text = ""
        Text9.Text = ""

        Text10.Text = ""

        Text18.Text = ""

        Text19.Text = ""
        Text20.Text = ""

        txtInd.Text = ""

        ' Focus returns to the company box so the next row can be typed at once.
        Text12.Focus()
        RowNo = 0
        intval = 0
        Exit Sub
L0:
        Resume Next
    End Sub
    ''' <summary>
    ''' Command1 uses the reverse colour scheme of the checkboxes: it turns Red while focused and
    ''' Lime once focus leaves.
    ''' </summary>
    Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        Command1.BackColor = System.Drawing.Color.Red

    End Sub
    Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
        Command1.BackColor = System.Drawing.Color.Lime

    End Sub
    ''' <summary>
    ''' Hover hint for the add button, set on every MouseHover like the checkbox hints.
    ''' </summary>
    Private Sub Command1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.MouseHover
        On Error Resume Next
        Dim msg As String = String.Empty
        msg = "Please Select Either Company Or Group."
        ToolTip1.SetToolTip(Command1, msg)
        msg = Nothing

    End Sub


End Class
