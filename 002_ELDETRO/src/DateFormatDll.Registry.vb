Option Strict Off
Option Explicit On

Imports Microsoft.Win32

' The registry reading of the shared helpers: single values, and whether a .NET Framework version
' is installed (the Install value its setup writes under NET Framework Setup\NDP).
Namespace Global.DateFormatDll

    Partial Public Class Class1

        ''' <summary>
        ''' Reads one value. hive is the Windows root key handle (&amp;H80000002 = local machine, ...).
        ''' A number comes back with at least three digits (Install = 1 gives "001"), text as it is;
        ''' a missing key or value, or a failed read, gives "".
        ''' </summary>
        Public Shared Function JK_ReadRegistry(ByVal hive As Integer, ByVal key As String, ByVal valueName As String) As String
            Dim root As RegistryKey
            Select Case hive
                Case &H80000000 : root = Registry.ClassesRoot
                Case &H80000001 : root = Registry.CurrentUser
                Case &H80000002 : root = Registry.LocalMachine
                Case &H80000003 : root = Registry.Users
                Case &H80000005 : root = Registry.CurrentConfig
                Case Else : Return ""
            End Select
            Try
                Using k As RegistryKey = root.OpenSubKey(key.TrimEnd("\"c))
                    If k Is Nothing Then Return ""
                    Dim v As Object = k.GetValue(valueName)
                    If v Is Nothing Then Return ""
                    If TypeOf v Is Integer OrElse TypeOf v Is Long Then Return Format(v, "000")
                    Return Convert.ToString(v)
                End Using
            Catch
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' True when the framework version set for the program (DOTNETVER: 2.0, 3.5, 4.0 or 4.5) is
        ''' installed.
        ''' </summary>
        Public Shared Function JK_detectAccept(ByVal ver As String) As Boolean
            Return JK_detectAcceptCheck(ver)
        End Function

        ''' <summary>
        ''' True when .NET Framework ver is installed: its setup key holds Install = 1. Every 4.x
        ''' release runs on the version 4 runtime, so 4.0 and 4.5 also count as installed when this
        ''' program itself runs on it. An unknown version is not installed.
        ''' </summary>
        Public Shared Function JK_detectAcceptCheck(ByVal ver As String) As Boolean
            Dim ndp As String
            Select Case Trim(ver)
                Case "2.0" : ndp = "v2.0.50727"
                Case "3.0" : ndp = "v3.0"
                Case "3.5" : ndp = "v3.5"
                Case "4.0", "4.5"
                    If Environment.Version.Major >= 4 Then Return True
                    ndp = "v4\Client"
                Case Else : Return False
            End Select
            Return JK_ReadRegistry(&H80000002, "SOFTWARE\Microsoft\NET Framework Setup\NDP\" & ndp, "Install") = "001"
        End Function

    End Class

End Namespace
