Option Strict Off
Option Explicit On
''' <summary>
''' The check the GST service menu makes before it starts the .NET 4 GST program.
''' </summary>
Module PmsFrameworkCheck
    ''' <summary>
    ''' True when the .NET Framework 4 runtime (CLR 4, which every 4.x release uses) is present: the
    ''' running runtime itself when it is version 4 or later, else the registry key the 4.x setup
    ''' writes (Install = 1).
    ''' </summary>
    Public Function IsFrameWork4() As Boolean
        If Environment.Version.Major >= 4 Then Return True
        Try
            Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full")
                Return key IsNot Nothing AndAlso Val(Convert.ToString(key.GetValue("Install", 0))) = 1
            End Using
        Catch
            Return False
        End Try
    End Function
End Module
