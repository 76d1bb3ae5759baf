Imports Microsoft.VisualBasic.ApplicationServices

Namespace My

    ''' <summary>
    ''' Startup: the checks of ModBeforeStart run before any window. A command-line mode
    ''' (Pmsw_Gst.exe --cmd ...) runs without windows and its result becomes the exit code.
    ''' </summary>
    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As StartupEventArgs) Handles Me.Startup
            If Not Global.ELDETRO.ModBeforeStart.pmsBeforeStart(e.CommandLine) Then e.Cancel = True
        End Sub

    End Class
End Namespace
