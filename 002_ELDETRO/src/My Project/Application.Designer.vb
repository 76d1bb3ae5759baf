Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The application settings of the project (MyType WindowsForms): the company list is the
    ''' startup form, and the program ends when its last window closes, because the company list
    ''' stays hidden while the login and the main window run.
    ''' </summary>
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterAllFormsClose
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ELDETRO.Sk_FrmOrglist
        End Sub
    End Class
End Namespace
