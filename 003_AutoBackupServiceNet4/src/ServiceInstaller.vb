' Registers a Windows service named AutoBackupService that starts automatically under the
' LocalSystem account when an installer tool runs this assembly. It also provides two IComparer
' classes that order FileInfo objects by creation time.
Imports System.Configuration
Imports System.Configuration.Install
Imports System.ServiceProcess

Friend Class ClsCompareInfoDescending
    Implements IComparer
    ''' <summary>
    ''' Casts both arguments to FileInfo, so any other type throws InvalidCastException;
    ''' Date.Compare returns a negative value when x was created earlier.
    ''' </summary>
    Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim oFileInfo1 As System.IO.FileInfo = CType(x, System.IO.FileInfo)
        Dim oFileInfo2 As System.IO.FileInfo = CType(y, System.IO.FileInfo)
        Return Date.Compare(oFileInfo1.CreationTime, oFileInfo2.CreationTime)
    End Function
End Class
Friend Class ClsCompareInfoAscending
    Implements IComparer
    ''' <summary>
    ''' Uses the same comparison as the class above, with the earlier creation time first.
    ''' </summary>
    Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim oFileInfo1 As System.IO.FileInfo = CType(x, System.IO.FileInfo)
        Dim oFileInfo2 As System.IO.FileInfo = CType(y, System.IO.FileInfo)
        Return Date.Compare(oFileInfo1.CreationTime, oFileInfo2.CreationTime)
    End Function
End Class
''' <summary>
''' RunInstaller(True) lets installer tools create this class, and the constructor builds both child
''' installers straight away.
''' </summary>
<System.ComponentModel.RunInstaller(True)> Public Class ServiceInstaller

    Inherits System.Configuration.Install.Installer

    Private serviceInstaller1 As System.ServiceProcess.ServiceInstaller
    Private serviceProcessInstaller As System.ServiceProcess.ServiceProcessInstaller

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    Public Sub InitializeComponent()

        'Create the service installer

        Me.serviceInstaller1 = New System.ServiceProcess.ServiceInstaller

        'Create the process installer

        serviceProcessInstaller = New System.ServiceProcess.ServiceProcessInstaller

        'Specify a description for the service

        serviceInstaller1.Description = "For Auto Backup Data File And Other"

        'Specify the name of the service

        serviceInstaller1.DisplayName = "PMS Auto Backup Service"

        'Name of the service

        serviceInstaller1.ServiceName = "AutoBackupService"

        'When we should start the service

        serviceInstaller1.StartType = System.ServiceProcess.ServiceStartMode.Automatic

        'What user context the service should execute on

        serviceProcessInstaller.Account = System.ServiceProcess.ServiceAccount.LocalSystem

        serviceProcessInstaller.Password = Nothing

        serviceProcessInstaller.Username = Nothing


        Installers.AddRange(New System.Configuration.Install.Installer() {Me.serviceProcessInstaller, Me.serviceInstaller1})

    End Sub

    Protected Overrides Sub OnAfterInstall(ByVal savedState As System.Collections.IDictionary)
        MyBase.OnAfterInstall(savedState)
    End Sub


End Class
