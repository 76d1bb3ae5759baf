Option Strict Off
Option Explicit On
Partial Module Module4103
    ''' <summary>
    ''' Opens the replacement out screen. Menu4103 picks the mode (201 new, 202 modify, 203 delete);
    ''' ReplaceOutClear empties it and, for modify/delete, ReplaceOutEditInvComboAdd lists the vouchers.
    ''' </summary>
    Public Sub ReplaceOutLoad(ByVal frm As Object, Optional ByVal reload As Integer = 0)
        On Error Resume Next
        If frm Is Nothing Then frm = Form4103
        Dim f As Form4103 = CType(frm, Form4103)
        Call ReplaceOutClear(f)
        If Menu4103 = 202 Or Menu4103 = 203 Then
            f.Command2.Text = IIf(Menu4103 = 202, "&Modify", "&Delete")
            Call ReplaceOutEditInvComboAdd(f)
        Else
            f.Command2.Text = "&Accept"
        End If
        f.Show()
        f.BringToFront()
    End Sub
End Module
