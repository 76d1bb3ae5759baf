''' <summary>
''' Holds progress counters shared with the progress module and aligns the message label: several
''' lines align left, one line centres. The layout is applied on load and again whenever the module
''' sets new text.
''' </summary>
Public Class JK_FrmProgressBar
    Public CurentPrgVal As Integer
    Public CurentPrgLenthjk As Integer = 0
    Public MaxPrgLenthjk As Integer = 0
    Public CloseProgressBarjk As Boolean = False
    Private WithEvents bgw As New System.ComponentModel.BackgroundWorker
    Public Sub ApplyProgressMessageLayout()
        Try
            If LabMsg Is Nothing Then
                Exit Sub
            End If
            ' Both CRLF and LF count as breaks; Nothing text yields a single line.
            Dim lines As String() = If(LabMsg.Text, String.Empty).Split({vbCrLf, vbLf}, StringSplitOptions.None)
            LabMsg.TextAlign = If(lines.Length > 1, ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub JK_FrmProgressBar_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ApplyProgressMessageLayout()
    End Sub

    Public Sub JK_FrmProgressBar_Closing() Handles MyBase.FormClosing
        Try
        Catch ex As Exception

        End Try
    End Sub
End Class
