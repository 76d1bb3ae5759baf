Option Strict Off
Option Explicit On
''' <summary>
''' The classic dashboard (control panel) behind the MDI window. SK_ModCpanel.SK_LoadCpanelForm
''' sizes and fills it (company, version, data file, operator, quick-access tiles in ListView1); the
''' licence checks of the main window show their state on lblLicNo, lblRemainingDays, Shape2,
''' lblRegister and Label18 (whose Tag names the grace slots). A tile opens its menu through
''' Sk_ShowRelatedForm; Register opens the registration window.
''' </summary>
Partial Friend Class Sk_FrmCpanel
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub ListView1_ItemActivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListView1.ItemActivate
        On Error Resume Next
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        Call Sk_ShowRelatedForm(ListView1.SelectedItems(0))
    End Sub

    Private Sub lblRegister_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblRegister.Click
        On Error Resume Next
        pmslic.ShowRegistrationForm(G_Con, "", Nothing)
    End Sub

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        Label4.Text = Format(TimeOfDay, "hh:mm:ss tt")
    End Sub
End Class
