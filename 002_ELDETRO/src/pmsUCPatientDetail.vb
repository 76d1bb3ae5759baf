Option Strict Off
Option Explicit On

''' <summary>
''' Patient details of a sale (name, detail, referring doctor, hospital, ward) shown over the
''' sale screen. Enter or Page Down moves to the next box, Page Up to the previous one; from the
''' last box (or with Escape) the panel is hidden.
''' </summary>
Public Class pmsUCPatientDetail

    Private Function Boxes() As TextBox()
        Return New TextBox() {txtPatientName, txtPatientDetail, txtRefBy, txtHospitalName, txtWard}
    End Function

    Private Sub Box_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtPatientName.KeyDown, txtPatientDetail.KeyDown, txtRefBy.KeyDown, txtHospitalName.KeyDown, txtWard.KeyDown
        Dim list As TextBox() = Boxes()
        Dim i As Integer = Array.IndexOf(list, sender)
        Select Case e.KeyCode
            Case Keys.Return, Keys.PageDown
                e.Handled = True
                e.SuppressKeyPress = True
                If i < list.Length - 1 Then
                    list(i + 1).Focus()
                Else
                    Me.Hide()
                End If
            Case Keys.PageUp
                e.Handled = True
                If i > 0 Then list(i - 1).Focus()
            Case Keys.Escape
                e.Handled = True
                Me.Hide()
        End Select
    End Sub
End Class
