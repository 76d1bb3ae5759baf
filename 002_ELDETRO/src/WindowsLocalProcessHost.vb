Option Strict On
Option Explicit On

Imports System.IO

''' <summary>
''' Windows implementation for launching provider clients and opening folders.
''' </summary>
Public NotInheritable Class WindowsLocalProcessHost
    Implements ILocalProcessHost

    ''' <summary>
    ''' Reports whether at least one instance of the named process is running.
    ''' </summary>
    Public Function IsRunning(processName As String) As Boolean Implements ILocalProcessHost.IsRunning
        If String.IsNullOrWhiteSpace(processName) Then Return False
        ' The name has no ".exe", matching how GetProcessesByName compares names.
        Return Process.GetProcessesByName(processName).Length > 0
    End Function

    ''' <summary>
    ''' Starts the supplied executable in the background with its own directory
    ''' as the working directory.
    ''' </summary>
    Public Sub StartExecutable(executablePath As String) Implements ILocalProcessHost.StartExecutable
        Dim startInfo As New ProcessStartInfo()
        startInfo.FileName = executablePath
        startInfo.Arguments = String.Empty
        ' The working directory is the executable's own folder, so relative paths the client uses
        ' resolve there.
        startInfo.WorkingDirectory = Path.GetDirectoryName(executablePath)
        ' The file is started directly, without shell file associations.
        startInfo.UseShellExecute = False
        Process.Start(startInfo)
    End Sub

    ''' <summary>
    ''' Opens the supplied folder in File Explorer.
    ''' </summary>
    Public Sub OpenFolder(folderPath As String) Implements ILocalProcessHost.OpenFolder
        ' Embedded quotes are removed before wrapping, so the path cannot close the quoted
        ' argument early and add others.
        If folderPath IsNot Nothing Then folderPath = folderPath.Replace("""", String.Empty)
        Dim startInfo As New ProcessStartInfo()
        startInfo.FileName = "explorer.exe"
        ' Quoting keeps a path containing spaces as a single explorer argument.
        startInfo.Arguments = """" & folderPath & """"
        startInfo.UseShellExecute = False
        Process.Start(startInfo)
    End Sub

End Class
