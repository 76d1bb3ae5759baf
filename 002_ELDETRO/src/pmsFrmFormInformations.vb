Option Strict Off
Option Explicit On

''' <summary>
''' Read-only information window (product history, previous sales …) filled by
''' clsPmsFormInformations and the entry screens: DG shows the rows, tssMsg the count.
''' IsSaleProdCtrlD / IsSaleProdCtrlE record which Ctrl+D / Ctrl+E list the sale screen
''' (Form3) last filled. Escape closes it.
''' </summary>
Partial Class pmsFrmFormInformations

    Public Shared IsSaleProdCtrlD As Boolean
    Public Shared IsSaleProdCtrlE As Boolean

    Private Sub pmsFrmFormInformations_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            Me.Close()
        End If
    End Sub
End Class
