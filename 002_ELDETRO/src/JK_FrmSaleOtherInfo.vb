Option Strict Off
Option Explicit On

''' <summary>
''' Free-text other information of an invoice; lblOtherInfoType says which entry screen it
''' belongs to (SALE, TOUT, PURORDER …). Ok keeps the text (DialogResult OK), Cancel or Escape
''' puts back the text it had when shown.
''' </summary>
Public Class JK_FrmSaleOtherInfo

    Private textOnShow As String = String.Empty

    Private Sub JK_FrmSaleOtherInfo_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        ' Runs each time the form is shown; a hidden form can be shown again.
        If Not Me.Visible Then Exit Sub
        textOnShow = Text1.Text
        Text1.Focus()
    End Sub

    Private Sub Command1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command1.Click
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub Command2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command2.Click
        CancelEntry()
    End Sub

    Private Sub CancelEntry()
        Text1.Text = textOnShow
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub JK_FrmSaleOtherInfo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            CancelEntry()
        End If
    End Sub
End Class
