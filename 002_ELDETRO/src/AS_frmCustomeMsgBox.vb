' A button-choice dialog for up to ten buttons: clicking a button writes that button's number, 1
' to 10, into the hidden label lblOpr and hides the form. Pressing Escape writes 0 instead.
' Because the form is hidden rather than closed, the instance and lblOpr stay available after the
' choice is made. Each button turns red while it has focus and returns to the colour from OLE
' value &HFF00 when focus leaves. Command11 acts as a focus relay: entering it sends focus to the
' button numbered in lblFocus.
Option Strict Off
Option Explicit On
Partial Friend Class AS_frmCustomeMsgBox
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Option Strict Off lets the Integer 1 be converted to the text "1" on assignment. The label's
    ''' value is the only record of which button was chosen.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        'On Error Resume Next
        lblOpr.Text = 1
        ' Hide leaves the form instance alive, so lblOpr keeps its value after the dialog
        ' disappears.
        Me.Hide()
    End Sub
    ''' <summary>
    ''' The red background marks the button that currently has focus. Each Enter handler below is
    ''' paired with a Leave handler that removes the colour again.
    ''' </summary>
    Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        'On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Red
    End Sub
    ''' <summary>
    ''' Focus moving elsewhere restores the normal colour, so at most one of these buttons shows red
    ''' at a time.
    ''' </summary>
    Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
        'On Error Resume Next
        Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    ''' <summary>
    ''' Focus that reaches Command11 is passed straight on, so Command11 never keeps focus. Val
    ''' reads lblFocus as a number. For example, "3" sends focus to Command3, and its Enter handler
    ''' turns it red. Text that Val reads as 0 (such as "x"), and any number outside 1 to 10 (such
    ''' as 11), fall to the Else branch and send focus to Command1.
    ''' </summary>
    Private Sub Command11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command11.Enter
        'On Error Resume Next
        If Val(lblFocus.Text) = 1 Then
            Command1.Focus()
        ElseIf Val(lblFocus.Text) = 2 Then
            Command2.Focus()
        ElseIf Val(lblFocus.Text) = 3 Then
            Command3.Focus()
        ElseIf Val(lblFocus.Text) = 4 Then
            Command4.Focus()
        ElseIf Val(lblFocus.Text) = 5 Then
            Command5.Focus()
        ElseIf Val(lblFocus.Text) = 6 Then
            Command6.Focus()
        ElseIf Val(lblFocus.Text) = 7 Then
            Command7.Focus()
        ElseIf Val(lblFocus.Text) = 8 Then
            Command8.Focus()
        ElseIf Val(lblFocus.Text) = 9 Then
            Command9.Focus()
        ElseIf Val(lblFocus.Text) = 10 Then
            Command10.Focus()
        Else
            Command1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Leaving Command11 resets lblCount to "1". Because Command11_Enter always moves focus to
    ''' another button, this reset runs on each pass through Command11.
    ''' </summary>
    Private Sub Command11_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command11.Leave
        lblCount.Text = "1"
    End Sub
    ''' <summary>
    ''' Command2 through Command10 follow the same pattern as Command1: each writes its own number
    ''' into lblOpr and hides the form. A button's number and its value in lblOpr must match for the
    ''' caller's reading to be correct.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        'On Error Resume Next
        lblOpr.Text = 2
        Me.Hide()
    End Sub
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        'On Error Resume Next
        lblOpr.Text = 3
        Me.Hide()
    End Sub
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        'On Error Resume Next
        lblOpr.Text = 4
        Me.Hide()
    End Sub
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        'On Error Resume Next
        lblOpr.Text = 5
        Me.Hide()
    End Sub
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        'On Error Resume Next
        lblOpr.Text = 6
        Me.Hide()
    End Sub
    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        'On Error Resume Next
        lblOpr.Text = 7
        Me.Hide()
    End Sub
    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
        'On Error Resume Next
        lblOpr.Text = 8
        Me.Hide()
    End Sub
    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        'On Error Resume Next
        lblOpr.Text = 9
        Me.Hide()
    End Sub
    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        'On Error Resume Next
        lblOpr.Text = 10
        Me.Hide()
    End Sub

    ''' <summary>
    ''' The Enter/Leave pairs for Command2 through Command10 repeat Command1's highlight logic. Any
    ''' change to the highlight or normal colour has to be made in every handler to stay consistent.
    ''' </summary>
    Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
        'On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
        'On Error Resume Next
        Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
        'On Error Resume Next
        Command3.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
        'On Error Resume Next
        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Enter
        'On Error Resume Next
        Command4.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Leave
        'On Error Resume Next
        Command4.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Enter
        'On Error Resume Next
        Command5.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Leave
        'On Error Resume Next
        Command5.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Enter
        'On Error Resume Next
        Command6.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Leave
        'On Error Resume Next
        Command6.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Enter
        'On Error Resume Next
        Command7.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Leave
        'On Error Resume Next
        Command7.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Enter
        'On Error Resume Next
        Command8.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Leave
        'On Error Resume Next
        Command8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Enter
        'On Error Resume Next
        Command9.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Leave
        'On Error Resume Next
        Command9.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Enter
        'On Error Resume Next
        Command10.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Leave
        'On Error Resume Next
        Command10.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub

    ''' <summary>
    ''' Form-level key handling. It provides the keyboard route for dismissing the dialog without
    ''' choosing a button.
    ''' </summary>
    Private Sub AS_frmCustomeMsgBox_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        'On Error Resume Next
        'Find out which key is pressed
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Escape Then
            ' 0 cannot come from any button, whose numbers start at 1, so it separates an Escape
            ' dismissal from a real choice.
            lblOpr.Text = 0 'assign the index of the command button to the hidden opr-label
            Me.Hide()
        End If
        ' This check is separate from the Escape check. A null character is marked Handled so it
        ' is discarded instead of processed further.
        If Asc(eventArgs.KeyChar) = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub AS_frmCustomeMsgBox_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    End Sub
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        Dim KeyAscii As Integer = 0
        ' As in the form handler, a null character typed into Text1 is marked Handled and
        ' discarded. All other characters pass through unchanged.
        If Asc(eventArgs.KeyChar) = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        Dim KeyAscii As Integer = 0
        ' Text2 uses the same null-character filter as Text1, so both text boxes accept identical
        ' input.
        If Asc(eventArgs.KeyChar) = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
End Class
