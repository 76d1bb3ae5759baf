''' <summary>
''' Two-option popup of AS_LoadPopUp_081011 (style 0). Hidden Label3 holds the choice: "1" for
''' Option1, "2" for Option2, "0" for Reject or Escape. Ok and Reject go through
''' PmsUtl.AS_SetValueForPopUp, which copies Label3 into Label2 and hides the window.
''' </summary>
Public Class AS_FrmPopUp

    Private Sub Option1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Option1.CheckedChanged
        If Option1.Checked Then Label3.Text = "1"
    End Sub

    Private Sub Option2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Option2.CheckedChanged
        If Option2.Checked Then Label3.Text = "2"
    End Sub

    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        PmsUtl.AS_SetValueForPopUp()
    End Sub

    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
        Label3.Text = "0"
        PmsUtl.AS_SetValueForPopUp()
    End Sub

End Class
