' Handles the protocol form's user events, passing most work to shared SK_ routines that take the
' form itself or a few of its controls. The buttons route to routines that accept, delete or close
' the batch record. The grids' Enter and double-click route to item-removal routines, and Escape
' on buttons or grids moves focus between Text1 and Command2. Handlers that touch the database
' open their own ADODB connection from PmsConMfg, pass it to a helper and close it before
' returning. Text19 copies its text into Text2 and triggers a batch lookup on every change.
Option Strict Off
Option Explicit On

Partial Friend Class SK_FrmProtocol
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can bind to them.
    ''' </summary>
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text19 As System.Windows.Forms.TextBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Command5 As System.Windows.Forms.Label
    Public WithEvents Command4 As System.Windows.Forms.Label
    Public WithEvents Command7 As System.Windows.Forms.Label
    Public WithEvents Command8 As System.Windows.Forms.Label

    '================================================================================
    '   CONTROL NORMALIZER — Arial 8.25 Bold, Black text on Lime BackColor
    '================================================================================
    Private Sub NormalizeProtocolOkLabels()
        ' Each label gets a height of 21 and its own width, so Command5, for example, ends up 52
        ' by 21 pixels.
        FormatProtocolOkLabel(Command4, 48, 21)
        FormatProtocolOkLabel(Command5, 52, 21)
        FormatProtocolOkLabel(Command7, 47, 21)
        FormatProtocolOkLabel(Command8, 51, 21)
    End Sub

    ''' <summary>
    ''' Overwrites the label's text, font, colours, border and size, and BringToFront keeps it on
    ''' top of any sibling control that overlaps it.
    ''' </summary>
    Private Sub FormatProtocolOkLabel(ByVal ctrl As Label, ByVal w As Integer, ByVal h As Integer)
        ctrl.Text = "OK"
        ctrl.Font = New Font("Arial", 8.25, FontStyle.Bold)
        ctrl.ForeColor = Color.Black
        ctrl.BackColor = Color.Lime
        ctrl.TextAlign = ContentAlignment.MiddleCenter
        ctrl.BorderStyle = BorderStyle.FixedSingle
        ctrl.Size = New Size(w, h)
        ctrl.Visible = True
        ctrl.BringToFront()
    End Sub

    ''' <summary>
    ''' Under On Error Resume Next a failing Open or helper call does not stop the handler, so Close
    ''' at CloseCon is still reached.
    ''' </summary>
    Private Sub SK_FrmProtocol_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Con_Closing As New ADODB.Connection
        On Error Resume Next
        Con_Closing.Open(PmsConMfg)
        ' A False result from SK_UnloadForm skips the SK_CheckMultiIntSno check and goes straight
        ' to closing the connection.
        If SK_UnloadForm(Check1, "Reject ???") = False Then GoTo CloseCon
        Call SK_CheckMultiIntSno(Text1, Text12, "Sno", "fnoofitems", "Batchtable", Con_Closing, "")
CloseCon:
        Con_Closing.Close()
        ' Forces a garbage collection once the closing connection has been released.
        GC.Collect()
    End Sub

    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Call SK_AcceptBatchtableSno(Me)
    End Sub

    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        Dim Msg1 As String = String.Empty
        ' Deletion is offered only when SK_ValidProtocol returns False for Text2's text; on True
        ' the user is told to clear the processing detail first and focus goes back to Text2.
        If SK_ValidProtocol(Text2.Text) = False Then
            ' The MsgBox result lands in a String, so Yes becomes "6"; with Option Strict Off that
            ' string is converted back to a number to compare with vbYes.
            Msg1 = MsgBox("Delete ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If Msg1 = vbYes Then Call SK_DeleteBatchtableSno(Me)
        Else
            MsgBox("First Remove Processing/BMR Detail ???", MsgBoxStyle.Information)
            Text2.Focus()
        End If
    End Sub

    Private Sub Command1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then Text1.Focus()
    End Sub

    Private Sub Command6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then Text1.Focus()
    End Sub

    Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click
        Dim Mymsg As MsgBoxResult
        On Error Resume Next
        Mymsg = MsgBox("Close ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Protocol")
        ' 6 is the numeric value of MsgBoxResult.Yes.
        If Mymsg = 6 Then
            ' Turning validation off lets Close proceed even if the focused control's Validating
            ' handler would cancel.
            Me.AutoValidate = Windows.Forms.AutoValidate.Disable
            Me.Close()
        End If
        Mymsg = Nothing
    End Sub

    Private Sub Command3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then Text1.Focus()
    End Sub

    Private Sub Command2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then Text1.Focus()
    End Sub

    Private Sub SK_FrmProtocol_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        On Error Resume Next
        ' Passes the pressed character and Check1 to RejectValidate.
        Call RejectValidate(eventSender.KeyChar, Check1)
        e.KeyChar = Chr(Asc(e.KeyChar.ToString))
    End Sub

    Private Sub Text17_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text17.GotFocus
        On Error Resume Next
        Text17.SelectAll()
    End Sub

    Private Sub Text17_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text17.LostFocus
        On Error Resume Next
        ' Val reads digits up to the first non-numeric character, so "12.5" shows as "12.50", "7x"
        ' as "7.00" and "abc" or an empty box as "0.00".
        Text17.Text = Format(Val(Text17.Text), "########0.00")
    End Sub

    Private Sub MSHFlexGrid3_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent)
        Dim Con_My As New ADODB.Connection
        On Error Resume Next
        Con_My.Open(PmsConMfg)
        ' Only Enter (ASCII 13) runs SK_Strvalidate with Text19 and Text1 against batchtable's Sno
        ' and Batchtablename columns; any other key just opens and closes the connection.
        If e.keyAscii = 13 Then
            Call SK_Strvalidate(Text19, Text1, "Sno", "Batchtablename", "batchtable", Con_My, "")
        End If
        Con_My.Close()
    End Sub

    Private Sub dgPcd_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgPcd.DoubleClick
        Call Sk_RemoveProdCostdetailgriditem(Me)
    End Sub

    Private Sub dgPcd_KeyDownEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgPcd.KeyDown
        On Error Resume Next
        Dim ShKey
        ' e.Shift is Boolean: True converts to -1, and -1 And 2 is 2, so ShKey is True; False
        ' gives 0 and ShKey False.
        ShKey = (e.Shift And &H2) > 0
        ' Shift+A or F9 jumps to this grid's entry box (Text15), and Escape moves to Command2.
        If (e.KeyCode = Keys.A And ShKey) Or (e.KeyCode = Keys.F9) Then Text15.Focus()
        If e.KeyCode = Keys.Escape Then Command2.Focus()
        If e.KeyCode = Keys.Enter Then
            ' Suppressing the key stops the grid's own Enter handling, so Enter only removes the
            ' selected item.
            e.SuppressKeyPress = True
            Call Sk_RemoveProdCostdetailgriditem(Me)
        End If
    End Sub

    Private Sub dgMfg_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMfg.DoubleClick
        On Error Resume Next
        Call Sk_RemoveOthersCostdetailgriditem(Me)
    End Sub

    Private Sub dgIn_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgIn.DoubleClick
        On Error Resume Next
        Call Sk_RemoveFindetailgriditem(Me)
    End Sub

    Private Sub dgIn_KeyDownEven(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgIn.KeyDown
        On Error Resume Next
        Dim ShKey
        ShKey = (e.Shift And &H2) > 0
        ' Same key scheme as dgPcd, with Text6 as the entry box for dgIn.
        If (e.KeyCode = Keys.A And ShKey) Or (e.KeyCode = Keys.F9) Then Text6.Focus()
        If e.KeyCode = Keys.Escape Then Command2.Focus()
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Call Sk_RemoveFindetailgriditem(Me)
        End If
    End Sub

    Private Sub dgMfg_KeyDownEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgMfg.KeyDown
        On Error Resume Next
        Dim ShKey
        ShKey = (e.Shift And &H2) > 0
        ' Same key scheme, with Text16 as the entry box for dgMfg.
        If (e.KeyCode = Keys.A And ShKey) Or (e.KeyCode = Keys.F9) Then Text16.Focus()
        If e.KeyCode = Keys.Escape Then Command2.Focus()
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Call Sk_RemoveOthersCostdetailgriditem(Me)
        End If
    End Sub

    Private Sub dgOut_KeyDownEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgOut.KeyDown
        On Error Resume Next
        Dim ShKey
        ShKey = (e.Shift And &H2) > 0
        ' Same key scheme, with Text8 as the entry box for dgOut, and Enter removes through
        ' Sk_RemoveSindetailgriditem.
        If (e.KeyCode = Keys.A And ShKey) Or (e.KeyCode = Keys.F9) Then Text8.Focus()
        If e.KeyCode = Keys.Escape Then Command2.Focus()
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Call Sk_RemoveSindetailgriditem(Me)
        End If
    End Sub

    Private Sub dgOut_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgOut.DoubleClick
        On Error Resume Next
        Call Sk_RemoveSindetailgriditem(Me)
    End Sub

    Private Sub Text19_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text19.TextChanged
        On Error Resume Next
        ' Text2 is updated before SK_GetBatchtableSno runs, so the routine sees both boxes holding
        ' the same value.
        Text2.Text = Text19.Text
        Call SK_GetBatchtableSno(Me)
    End Sub

    Private Sub Text19_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text19.GotFocus
        On Error Resume Next
        ' Focus never stays on Text19; it is passed on to Text2 straight away.
        Text2.Focus()
    End Sub

    Private Sub Text6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text6.LostFocus
        ' FromOle reads the value in BGR order, giving red FF, green FF and blue C0, a pale yellow
        ' tint left behind when focus leaves.
        Text6.BackColor = ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub Text8_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text8.LostFocus
        Text8.BackColor = ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub Text15_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text15.LostFocus
        Text15.BackColor = ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub Text16_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text16.LostFocus
        Text16.BackColor = ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub Text4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text4.LostFocus
        ' Text4 and Text1 go back to plain white, unlike the tinted entry boxes above.
        Text4.BackColor = Color.White
    End Sub

    Private Sub Text1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text1.LostFocus
        Text1.BackColor = Color.White
    End Sub

End Class
