' Stands in for WshShell of the Windows Script Host object model (IWshRuntimeLibrary), which the
' program reaches through CreateObject("WScript.Shell"): Run starts a command, SendKeys types keys.
Namespace IWshRuntimeLibrary

    Public Class WshShell
        ''' <summary>Starts a command line after expanding %VARIABLES%. With WaitOnReturn the exit
        ''' code is returned, otherwise 0. WindowStyle 0 hides the window.</summary>
        Public Function Run(ByVal Command As String, Optional ByVal WindowStyle As Object = 1, Optional ByVal WaitOnReturn As Object = False) As Integer
            Dim line As String = Environment.ExpandEnvironmentVariables(Command).Trim()
            Dim file As String, args As String
            If line.StartsWith("""") Then
                Dim close As Integer = line.IndexOf(""""c, 1)
                file = line.Substring(1, close - 1)
                args = line.Substring(close + 1).Trim()
            Else
                Dim space As Integer = line.IndexOf(" "c)
                file = If(space < 0, line, line.Substring(0, space))
                args = If(space < 0, "", line.Substring(space + 1))
            End If
            Dim info As New System.Diagnostics.ProcessStartInfo(file, args)
            info.UseShellExecute = False
            info.CreateNoWindow = CInt(WindowStyle) = 0
            Using p As System.Diagnostics.Process = System.Diagnostics.Process.Start(info)
                If Not CBool(WaitOnReturn) Then Return 0
                p.WaitForExit()
                Return p.ExitCode
            End Using
        End Function

        Public Sub SendKeys(ByVal Keys As String, Optional ByVal Wait As Object = False)
            If CBool(Wait) Then
                System.Windows.Forms.SendKeys.SendWait(Keys)
            Else
                System.Windows.Forms.SendKeys.Send(Keys)
            End If
        End Sub
    End Class

    <System.Runtime.InteropServices.ProgId("WScript.Shell")>
    Public Class WshShellClass
        Inherits WshShell
    End Class

End Namespace
