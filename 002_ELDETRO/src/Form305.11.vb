' Manages focus highlighting and key handling for this form's input controls. Entering Text51
' selects its text and paints it lime, and each LostFocus handler paints its box white again, so
' the active field stands out. The End key in Textprddetail hides GroupBox1 and moves focus on.
' Combo7 opens its list when clicked and copies the selected item into its text on selection and
' on leave. Most handlers start with On Error Resume Next, so a failing statement is skipped and
' the handler carries on without raising.
Option Strict Off
Option Explicit On
Partial Friend Class Form305
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These boxes are declared WithEvents so the Handles clauses below can bind to their events;
    ''' Text37 is a RichTextBox but gets the same white reset as the plain text boxes.
    ''' </summary>
    Public WithEvents Text44 As System.Windows.Forms.TextBox
    Public WithEvents Text26 As System.Windows.Forms.TextBox
    Public WithEvents Text37 As System.Windows.Forms.RichTextBox

    ''' <summary>
    ''' The End key is a shortcut out of the product detail box; any other key falls through with no
    ''' effect.
    ''' </summary>
    Private Sub Textprddetail_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Textprddetail.KeyDown
        ' Errors are ignored here, so if a control cannot take focus the step is skipped rather
        ' than stopping the form.
        On Error Resume Next
        If e.KeyCode = Keys.End Then 'End key
            ' GroupBox1 is hidden before focus moves, so the user leaves the detail panel and
            ' lands on the next field in one keystroke.
            GroupBox1.Visible = False
            ' Visibility is checked first because a hidden control cannot receive focus; when
            ' Combo8 is hidden, Command1 gets focus instead.
            If Combo8.Visible = True Then Combo8.Focus() Else Command1.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub Text51_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text51.Enter
        On Error Resume Next
        ' SelectAll makes the first keystroke replace the old value instead of appending to it.
        Text51.SelectAll()
        ' Lime marks the box as active; Text51_LostFocus below turns it white again, and the two
        ' handlers must change together or the box will keep the wrong colour.
        Text51.BackColor = Color.Lime

    End Sub
    Private Sub Textprddetail_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Textprddetail.Enter
        On Error Resume Next
        Text1.SelectAll()
        Text1.BackColor = Color.Lime

    End Sub
#Region "Text Box leave"

    ''' <summary>
    ''' Every handler in this region restores a white background when its box loses focus, undoing
    ''' any highlight applied on entry.
    ''' </summary>
    Private Sub Text5_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text5.LostFocus
        On Error Resume Next
        Text5.BackColor = Color.White
    End Sub
    Private Sub Text6_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text6.LostFocus
        On Error Resume Next
        Text6.BackColor = Color.White

    End Sub
    Private Sub Text29_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text29.LostFocus
        On Error Resume Next
        Text29.BackColor = Color.White
    End Sub
    Private Sub Text44_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text44.LostFocus
        On Error Resume Next
        Text44.BackColor = Color.White
    End Sub
    Private Sub Text25_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text25.LostFocus
        On Error Resume Next
        Text25.BackColor = Color.White
    End Sub

    Private Sub Text26_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text26.LostFocus
        On Error Resume Next
        Text26.BackColor = Color.White
    End Sub

    Private Sub Text30_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text30.LostFocus
        On Error Resume Next
        Text30.BackColor = Color.White
    End Sub
    Private Sub Text54_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text54.LostFocus
        On Error Resume Next
        Text54.BackColor = Color.White
    End Sub

    Private Sub Text37_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text37.LostFocus
        On Error Resume Next
        Text37.BackColor = Color.White
    End Sub
    Private Sub Text52_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text52.LostFocus
        On Error Resume Next
        Text52.BackColor = Color.White
    End Sub
    Private Sub Text53_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text53.LostFocus
        On Error Resume Next
        Text53.BackColor = Color.White
    End Sub
    Private Sub Text51_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text51.LostFocus
        On Error Resume Next
        Text51.BackColor = Color.White
    End Sub
    Private Sub Text13_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text13.LostFocus
        On Error Resume Next
        Text13.BackColor = Color.White
    End Sub
    Private Sub Text43_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text43.LostFocus
        On Error Resume Next
        Text43.BackColor = Color.White
    End Sub
    Private Sub Text23_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text23.LostFocus
        On Error Resume Next
        Text23.BackColor = Color.White
    End Sub
    Private Sub Text19_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text19.LostFocus
        On Error Resume Next
        Text19.BackColor = Color.White
    End Sub
    Private Sub Text45_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text45.LostFocus
        On Error Resume Next
        Text45.BackColor = Color.White
    End Sub
    Private Sub Text8_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text8.LostFocus
        On Error Resume Next
        Text8.BackColor = Color.White
    End Sub
    Private Sub Text32_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text32.LostFocus
        On Error Resume Next
        Text32.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Unlike its neighbours, Text9 is reset on TextChanged, so it turns white on every edit,
    ''' including text assigned from code.
    ''' </summary>
    Private Sub Text9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text9.TextChanged
        On Error Resume Next
        Text9.BackColor = Color.White
    End Sub

    Private Sub Text21_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text21.LostFocus
        On Error Resume Next
        Text21.BackColor = Color.White
    End Sub

    Private Sub Text33_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text33.LostFocus
        On Error Resume Next
        Text33.BackColor = Color.White
    End Sub

    Private Sub Text35_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text35.LostFocus
        On Error Resume Next
        Text35.BackColor = Color.White
    End Sub

    Private Sub Text42_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text42.LostFocus
        On Error Resume Next
        Text42.BackColor = Color.White
    End Sub

    Private Sub Text41_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text41.LostFocus
        On Error Resume Next
        Text41.BackColor = Color.White
    End Sub

    Private Sub Text1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text1.LostFocus
        On Error Resume Next
        Text1.BackColor = Color.White
    End Sub

    Private Sub Textprddetail_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Textprddetail.LostFocus
        On Error Resume Next
        Textprddetail.BackColor = Color.White
    End Sub

#End Region

#Region "Combo Box"

    ''' <summary>
    ''' Clicking anywhere on the combo opens the list at once, without using the arrow button.
    ''' </summary>
    Private Sub Combo7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo7.Click
        Combo7.DroppedDown = True
    End Sub

    Private Sub Combo7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo7.SelectedIndexChanged
        ' SelectedItem is Nothing when no entry is selected, so the guard avoids calling ToString
        ' on Nothing. When an entry is selected, its text is written into the edit area.
        If Combo7.SelectedItem IsNot Nothing Then Combo7.Text = Combo7.SelectedItem.ToString
    End Sub

    Private Sub Combo7_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo7.Leave
        ' The copy is repeated on Leave so that, while an entry is still selected, the box ends up
        ' showing that entry's text. With no entry selected, whatever the user typed is kept.
        If Combo7.SelectedItem IsNot Nothing Then Combo7.Text = Combo7.SelectedItem.ToString
    End Sub

#End Region

End Class
