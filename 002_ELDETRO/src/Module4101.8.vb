Option Strict Off
Option Explicit On
Partial Module Module4101
    ''' <summary>
    ''' Opens the replacement in screen. Menu4101 picks the mode (8401 new, 8402 modify, 8403 delete).
    ''' </summary>
    Public Sub ReplaceInLoad(ByVal frm As Object)
        On Error Resume Next
        If frm Is Nothing Then frm = Form4101
        If Menu4101 = 8402 Then
            frm.Text = "Replacement In Edit"
            frm.Command2.Text = "&Modify"
        ElseIf Menu4101 = 8403 Then
            frm.Text = "Replacement In Delete"
            frm.Command2.Text = "&Delete"
        Else
            frm.Text = "Replacement In Entry"
            frm.Command2.Text = "&Accept"
            frm.Text1.Text = Format(Today, "dd/MM/yyyy")
        End If
        frm.Show()
        frm.BringToFront()
        frm.TextParty.Focus()
    End Sub
End Module
