' Event handlers for a holiday-management form that handle keyboard and focus behaviour rather
' than data. Text boxes turn lime on entry and white on exit. Typed letters are uppercased before
' KeyF sees them, and Ctrl+A or F9 in an input moves focus into a matching flex grid at row 1,
' column 0, painting that cell yellow. Three buttons share a close prompt built from Command3's
' caption. Text9's validation must pass before SK_AddSundaysBetweenDate receives its text.
#Region "Imports"

Imports System.Data.OleDb
Imports System.Drawing.Bitmap
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Security.Cryptography
Imports ADODB
Imports System.Drawing
Imports DateFormatDll

#End Region

Partial Friend Class Sk_FrmHolidayManagement
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can bind to them; MSHFlexGrid1 is the grid
    ''' that MaskEdBox1's shortcut jumps into.
    ''' </summary>
    Public WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents MaskEdBox5 As System.Windows.Forms.MaskedTextBox
    Public WithEvents MaskEdBox2 As System.Windows.Forms.MaskedTextBox
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

#Region "Validating"

    Private Sub Text9_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Text9.Validating
        On Error Resume Next
        ' Cancel is copied to a local so that only the final assignment decides whether focus
        ' stays in Text9.
        Dim Cancel As Boolean = eventArgs.Cancel
        ' When Sk_DayNameValidate returns False, the event is cancelled, focus remains in Text9
        ' and SK_AddSundaysBetweenDate is not called with the rejected text.
        If Not Sk_DayNameValidate(Text9) Then
            Cancel = True
        Else
            SK_AddSundaysBetweenDate(Text9.Text)
        End If
        eventArgs.Cancel = Cancel
    End Sub

#End Region

#Region "Enter"

    ''' <summary>
    ''' Each of the four text boxes selects its whole content on entry so typing replaces it; the
    ''' lime colour is undone by the matching Leave handler.
    ''' </summary>
    Private Sub TxtAddress_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles TxtAddress.Enter
        On Error Resume Next
        TxtAddress.SelectAll()
        TxtAddress.BackColor = Color.Lime
    End Sub

    Private Sub TxtContactNo_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles TxtContactNo.Enter
        On Error Resume Next
        TxtContactNo.SelectAll()
        TxtContactNo.BackColor = Color.Lime
    End Sub

    Private Sub TxtMessage_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles TxtMessage.Enter
        On Error Resume Next
        TxtMessage.SelectAll()
        TxtMessage.BackColor = Color.Lime
    End Sub

    Private Sub TxtName_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles TxtName.Enter
        On Error Resume Next
        TxtName.SelectAll()
        TxtName.BackColor = Color.Lime
    End Sub
#End Region

#Region "Keydown"

    Private Sub TxtAddress_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtAddress.KeyDown
        On Error Resume Next
        With eventArgs
            ' VB evaluates = before And before Or, so this reads (Ctrl held And key is A) Or key
            ' is F9; F9 alone also triggers the jump.
            If .Control And .KeyCode = Keys.A Or .KeyCode = Keys.F9 Then
                ' Rows > 1 guarantees row 1 exists; with an empty grid the key is ignored and
                ' focus stays here.
                If MSHFlexGrid5.Rows > 1 Then
                    MSHFlexGrid5.Focus()
                    MSHFlexGrid5.Row = 1
                    MSHFlexGrid5.Col = 0
                    ' CellBackColor applies to the cell selected by the Row and Col settings just
                    ' made, so these assignments must come first.
                    MSHFlexGrid5.CellBackColor = Color.Yellow
                End If
            End If
            ' Keyb still receives every key, including the shortcut keys already acted on above.
            Keyb(eventArgs)
            ' Escape sends focus to ListView1 after Keyb has processed the key.
            If .KeyCode = Keys.Escape Then ListView1.Focus()
        End With
    End Sub

    Private Sub TxtContactNo_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtContactNo.KeyDown
        On Error Resume Next
        With eventArgs
            ' Same grid shortcut as TxtAddress; all four text boxes jump into MSHFlexGrid5.
            If .Control And .KeyCode = Keys.A Or .KeyCode = Keys.F9 Then
                If MSHFlexGrid5.Rows > 1 Then
                    MSHFlexGrid5.Focus()
                    MSHFlexGrid5.Row = 1
                    MSHFlexGrid5.Col = 0
                    MSHFlexGrid5.CellBackColor = Color.Yellow
                End If
            End If
            Keyb(eventArgs)
            If .KeyCode = Keys.Escape Then ListView1.Focus()
        End With
    End Sub

    Private Sub TxtMessage_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtMessage.KeyDown
        With eventArgs
            ' Unlike the two handlers above, this one has no On Error Resume Next, so a grid error
            ' here is not suppressed.
            If .Control And .KeyCode = Keys.A Or .KeyCode = Keys.F9 Then
                If MSHFlexGrid5.Rows > 1 Then
                    MSHFlexGrid5.Focus()
                    MSHFlexGrid5.Row = 1
                    MSHFlexGrid5.Col = 0
                    MSHFlexGrid5.CellBackColor = Color.Yellow
                End If
            End If
            Keyb(eventArgs)
            If .KeyCode = Keys.Escape Then ListView1.Focus()
        End With
    End Sub

    Private Sub TxtName_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtName.KeyDown
        With eventArgs
            If .Control And .KeyCode = Keys.A Or .KeyCode = Keys.F9 Then
                If MSHFlexGrid5.Rows > 1 Then
                    MSHFlexGrid5.Focus()
                    MSHFlexGrid5.Row = 1
                    MSHFlexGrid5.Col = 0
                    MSHFlexGrid5.CellBackColor = Color.Yellow
                End If
            End If
            Keyb(eventArgs)
            If .KeyCode = Keys.Escape Then ListView1.Focus()
        End With
    End Sub


    Private Sub Sk_FrmHolidayManagement_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        ' Not binds tighter than And, so help opens only for F1 pressed without Ctrl.
        If Not e.Control And e.KeyCode = Keys.F1 Then
            GlobalHelpLauncher.ShowCurrentHelp(Me)
        End If
    End Sub

#End Region

#Region "Keypress"
    Private Sub TxtAddress_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtAddress.KeyPress
        On Error Resume Next
        With eventArgs
            ' Codes 97 to 122 are lowercase a to z; for example 'b' (98) becomes 'B' before KeyF
            ' sees the key, and other characters pass unchanged.
            If Asc(.KeyChar) >= 97 And Asc(.KeyChar) <= 122 Then .KeyChar = UCase(Chr(Asc(.KeyChar)))
            KeyF(eventArgs)
            ' The key is re-assigned through Asc and Chr after KeyF has run, so any change KeyF
            ' made is kept.
            .KeyChar = Chr(Asc(.KeyChar))
        End With
    End Sub

    Private Sub TxtContactNo_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtContactNo.KeyPress
        On Error Resume Next
        With eventArgs
            ' Here KeyF runs first, and then the code returned by KeyValidateOnlyNumeric replaces
            ' the key, so the numeric filter sees KeyF's result.
            KeyF(eventArgs)
            .KeyChar = ChrW(KeyValidateOnlyNumeric(Asc(.KeyChar)))
            .KeyChar = Chr(Asc(.KeyChar))
        End With
    End Sub

    Private Sub TxtMessage_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtMessage.KeyPress
        On Error Resume Next
        With eventArgs
            If Asc(.KeyChar) >= 97 And Asc(.KeyChar) <= 122 Then .KeyChar = UCase(Chr(Asc(.KeyChar)))
            KeyF(eventArgs)
            .KeyChar = Chr(Asc(.KeyChar))
        End With
    End Sub

    Private Sub TxtName_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtName.KeyPress
        On Error Resume Next
        With eventArgs
            ' Same uppercasing as TxtAddress, but without the trailing Asc/Chr re-assignment.
            If Asc(.KeyChar) >= 97 And Asc(.KeyChar) <= 122 Then .KeyChar = UCase(Chr(Asc(.KeyChar)))
            KeyF(eventArgs)
        End With
    End Sub
#End Region

#Region "Leave"

    ''' <summary>
    ''' Restores the colour set in TxtAddress_Enter; each Leave handler pairs with its Enter
    ''' handler.
    ''' </summary>
    Private Sub TxtAddress_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles TxtAddress.Leave
        On Error Resume Next
        TxtAddress.BackColor = Color.White
    End Sub

    Private Sub TxtContactNo_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles TxtContactNo.Leave
        On Error Resume Next
        TxtContactNo.BackColor = Color.White
    End Sub

    Private Sub TxtMessage_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles TxtMessage.Leave
        On Error Resume Next
        TxtMessage.BackColor = Color.White
    End Sub

    Private Sub TxtName_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles TxtName.Leave
        On Error Resume Next
        TxtName.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' MaskEdBox1 uses GotFocus and LostFocus for the same select-and-highlight pattern the text
    ''' boxes get from Enter and Leave.
    ''' </summary>
    Private Sub MaskEdBox1_GotFocus(sender As Object, e As System.EventArgs) Handles MaskEdBox1.GotFocus
        On Error Resume Next
        MaskEdBox1.SelectAll()
        MaskEdBox1.BackColor = Color.Lime
    End Sub

    Private Sub MaskEdBox1_LostFocus(sender As Object, e As System.EventArgs) Handles MaskEdBox1.LostFocus
        On Error Resume Next
        MaskEdBox1.BackColor = Color.White
    End Sub



#End Region

#Region "CommandButtonClicked"
    Private Sub Button1_Click(sender As Object, e As System.EventArgs) Handles Button1.Click
        On Error Resume Next
        Dim A As MsgBoxStyle
        Dim msgstr1 As String = String.Empty, msgstr2 As String = String.Empty
        Dim msg As MsgBoxResult
        A = MsgBoxStyle.OkCancel Or MsgBoxStyle.Question
        msgstr1 = Command3.Text.Trim()
        ' Mid from position 2 drops the caption's first character; a caption "&Exit" yields "
        ' Exit !!! ", a carriage return, then "Close This Window.". An empty caption gives just
        ' the spaces and the suffix.
        msgstr2 = Space(4) & Mid(msgstr1, 2, msgstr1.Length) & " !!! " & Chr(13) & "Close This Window."
        msg = MsgBox(msgstr2, A)
        ' Only OK closes the form; Cancel leaves it open with nothing changed.
        If msg = MsgBoxResult.Ok Then
            Me.Close()
        End If
        A = MsgBoxStyle.OkOnly : msgstr1 = Nothing : msgstr2 = Nothing : msg = Nothing
    End Sub

    ''' <summary>
    ''' Identical to Button1_Click; all three buttons read Command3's caption, not their own.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As System.EventArgs) Handles Button2.Click
        On Error Resume Next
        Dim A As MsgBoxStyle
        Dim msgstr1 As String = String.Empty, msgstr2 As String = String.Empty
        Dim msg As MsgBoxResult
        A = MsgBoxStyle.OkCancel Or MsgBoxStyle.Question
        msgstr1 = LTrim(RTrim(Command3.Text))
        msgstr1 = Command3.Text.Trim()
        msgstr2 = Space(4) & Mid(msgstr1, 2, msgstr1.Length) & " !!! " & Chr(13) & "Close This Window."
        msg = MsgBox(msgstr2, A)
        If msg = MsgBoxResult.Ok Then
            Me.Close()
        End If
        A = MsgBoxStyle.OkOnly : msgstr1 = Nothing : msgstr2 = Nothing : msg = Nothing
    End Sub

    Private Sub Button3_Click(sender As Object, e As System.EventArgs) Handles Button3.Click
        On Error Resume Next
        Dim A As MsgBoxStyle
        Dim msgstr1 As String = String.Empty, msgstr2 As String = String.Empty
        Dim msg As MsgBoxResult
        A = MsgBoxStyle.OkCancel Or MsgBoxStyle.Question
        msgstr1 = Command3.Text.Trim()
        msgstr2 = Space(4) & Mid(msgstr1, 2, msgstr1.Length) & " !!! " & Chr(13) & "Close This Window."
        msg = MsgBox(msgstr2, A)
        If msg = MsgBoxResult.Ok Then
            Me.Close()
        End If
        A = MsgBoxStyle.OkOnly : msgstr1 = Nothing : msgstr2 = Nothing : msg = Nothing
    End Sub
#End Region

#Region "keyup"
    Private Sub MaskEdBox3_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox3.KeyUp
        On Error Resume Next
        ' Modifiers must equal Control exactly, so Ctrl+Shift+A does not trigger this, whereas the
        ' PreviewKeyDown handlers accept Ctrl with other modifiers.
        If e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.A Then
            If MSHFlexGrid4.Rows > 1 Then
                MSHFlexGrid4.Row = 1
                MSHFlexGrid4.Col = 0
                MSHFlexGrid4.CellBackColor = Color.Yellow
                MSHFlexGrid4.Focus()
            End If
        End If
    End Sub
#End Region

#Region "PreviewKeyDown"
    ''' <summary>
    ''' PreviewKeyDown runs before KeyDown, so focus moves to MSHFlexGrid1 before the masked box
    ''' would normally handle the key.
    ''' </summary>
    Private Sub MaskEdBox1_PreviewKeyDown(sender As Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles MaskEdBox1.PreviewKeyDown
        On Error Resume Next
        If e.Control And e.KeyCode = Keys.A Or e.KeyCode = Keys.F9 Then
            If MSHFlexGrid1.Rows > 1 Then
                MSHFlexGrid1.Focus()
                MSHFlexGrid1.Row = 1
                MSHFlexGrid1.Col = 0
                MSHFlexGrid1.CellBackColor = Color.Yellow
            End If
        End If
    End Sub
    ''' <summary>
    ''' MaskEdBox5, 2, 3 and 6 only select their text on focus, with no colour change, unlike
    ''' MaskEdBox1.
    ''' </summary>
    Private Sub MaskEdBox5_GotFocus(sender As Object, e As System.EventArgs) Handles MaskEdBox5.GotFocus
        On Error Resume Next
        MaskEdBox5.SelectAll()
    End Sub
    Private Sub MaskEdBox2_GotFocus(sender As Object, e As System.EventArgs) Handles MaskEdBox2.GotFocus
        On Error Resume Next
        MaskEdBox2.SelectAll()
    End Sub
    Private Sub MaskEdBox3_GotFocus(sender As Object, e As System.EventArgs) Handles MaskEdBox3.GotFocus
        On Error Resume Next
        MaskEdBox3.SelectAll()
    End Sub
    Private Sub MaskEdBox6_GotFocus(sender As Object, e As System.EventArgs) Handles MaskEdBox6.GotFocus
        On Error Resume Next
        MaskEdBox6.SelectAll()
    End Sub
    ''' <summary>
    ''' MaskEdBox2 maps to MSHFlexGrid3, MaskEdBox3 to MSHFlexGrid4 and MaskEdBox6 to MSHFlexGrid5.
    ''' </summary>
    Private Sub MaskEdBox2_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles MaskEdBox2.PreviewKeyDown
        On Error Resume Next
        If e.Control And e.KeyCode = Keys.A Or e.KeyCode = Keys.F9 Then
            If MSHFlexGrid3.Rows > 1 Then
                MSHFlexGrid3.Focus()
                MSHFlexGrid3.Row = 1
                MSHFlexGrid3.Col = 0
                MSHFlexGrid3.CellBackColor = Color.Yellow
            End If
        End If
    End Sub
    Private Sub MaskEdBox3_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles MaskEdBox3.PreviewKeyDown
        On Error Resume Next
        ' The operands are ordered differently, but And still binds first, so the condition
        ' matches the other handlers: F9, or Ctrl with A.
        If e.KeyCode = Keys.F9 Or e.Control And e.KeyCode = Keys.A Then
            If MSHFlexGrid4.Rows > 1 Then
                MSHFlexGrid4.Row = 1
                MSHFlexGrid4.Col = 0
                MSHFlexGrid4.CellBackColor = Color.Yellow
                ' Here focus moves after the cell is coloured, the reverse of the other grid
                ' jumps.
                MSHFlexGrid4.Focus()
            End If
        End If
    End Sub

    Private Sub MaskEdBox6_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles MaskEdBox6.PreviewKeyDown
        On Error Resume Next
        If e.Control And e.KeyCode = Keys.A Or e.KeyCode = Keys.F9 Then
            ' MSHFlexGrid5 is also the target of the four text boxes' KeyDown shortcut, so both
            ' routes land on the same cell.
            If MSHFlexGrid5.Rows > 1 Then
                MSHFlexGrid5.Focus()
                MSHFlexGrid5.Row = 1
                MSHFlexGrid5.Col = 0
                MSHFlexGrid5.CellBackColor = Color.Yellow
            End If
        End If
    End Sub

#End Region

End Class
