Option Strict Off
Option Explicit On

''' <summary>
''' Period dialog of PmsUtl.SK_AskDateDialog: from and to dates as dd/MM/yyyy, typed or picked
''' in the calendars. Ok, or Enter on the to date, accepts (Text1 = 0); Cancel or Escape sets
''' Text1 to 1, which the caller takes as cancelled.
''' </summary>
Partial Class Sk_DateDialog

    Private syncing As Boolean

    Private Sub Sk_DateDialog_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        ' Runs each time the form is shown; a hidden form can be shown again.
        If Not Me.Visible Then Exit Sub
        Text1.Text = "1"
        MaskEdBox1.Focus()
        MaskEdBox1.SelectAll()
    End Sub

    Private Sub ShowPicked(ByVal box As MaskedTextBox, ByVal picker As DateTimePicker)
        If syncing Then Exit Sub
        syncing = True
        box.Text = Format(picker.Value, "dd/MM/yyyy")
        syncing = False
    End Sub

    Private Sub DTPicker1_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DTPicker1.ValueChanged
        ShowPicked(MaskEdBox1, DTPicker1)
    End Sub

    Private Sub DTPicker2_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DTPicker2.ValueChanged
        ShowPicked(MaskEdBox2, DTPicker2)
    End Sub

    Private Sub AcceptDates()
        For Each box As MaskedTextBox In New MaskedTextBox() {MaskEdBox1, MaskEdBox2}
            If Replace(box.Text, " ", "") <> "//" AndAlso Not IsDate(box.Text) Then
                MsgBox("Please Enter A Valid Date (dd/MM/yyyy)", MsgBoxStyle.Information)
                box.Focus()
                Exit Sub
            End If
        Next
        If IsDate(MaskEdBox1.Text) AndAlso IsDate(MaskEdBox2.Text) AndAlso CDate(MaskEdBox2.Text) < CDate(MaskEdBox1.Text) Then
            MsgBox("To Date Can Not Be Before From Date", MsgBoxStyle.Information)
            MaskEdBox2.Focus()
            Exit Sub
        End If
        Text1.Text = "0"
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub CancelDates()
        Text1.Text = "1"
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub Sk_DateDialog_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            CancelDates()
        ElseIf e.KeyCode = Keys.Return Then
            e.Handled = True
            e.SuppressKeyPress = True
            If Me.ActiveControl Is MaskEdBox1 Then
                MaskEdBox2.Focus()
                MaskEdBox2.SelectAll()
            Else
                AcceptDates()
            End If
        End If
    End Sub

    Private Sub Command1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command1.Click
        AcceptDates()
    End Sub

    Private Sub Command2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command2.Click
        CancelDates()
    End Sub
End Class
