''' <summary>Message box with caption buttons, over ShowCustomeMsgBoxJK.</summary>
Public NotInheritable Class CustomMsgBoxHelper
    ''' <summary>
    ''' Shows Message under Title with up to four Buttons and returns the caption of the one
    ''' pressed, or "" for Esc. A Width above the box's own widens it.
    ''' </summary>
    Public Shared Function ShowCustomMessage(ByVal Message As String, ByVal Title As String, ByVal Width As Integer, ByVal Height As Integer, ByVal Buttons() As String) As String
        Dim extra As Integer = Math.Max(0, Width - JK_FrmCustomeMsgBox.Width)
        Dim n As Short = ShowCustomeMsgBoxJK(Message, String.Join(",", Buttons), Title, "", 1, enmMsgBoxStyle.MsgInfo, extra)
        If n < 1 Or n > Buttons.Length Then Return ""
        Return Buttons(n - 1)
    End Function
End Class
