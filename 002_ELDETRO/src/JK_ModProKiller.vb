Imports System.Runtime.InteropServices
''' <summary>
''' Counts or ends running processes by name. Every public entry branches on the platform id from
''' GetVersion, and an id other than 1 or 2 makes it do nothing and return 0 or False.
''' </summary>
Module JK_ModProKiller
    Private Const PROCESS_ALL_ACCESS As Short = &H0
    Private Const TH32CS_SNAPPROCESS As Integer = &H2
    Private Const WINNT As Short = 2
    Private Const WIN98 As Short = 1
    Public KillAppReturn As Boolean
    Private Declare Function CloseHandle Lib "Kernel32.dll" (ByVal Handle As Integer) As Integer
    Private Declare Function OpenProcess Lib "Kernel32.dll" (ByVal dwDesiredAccessas As Integer, ByVal bInheritHandle As Integer, ByVal dwProcId As Integer) As Integer
    Private Declare Function TerminateProcess Lib "kernel32" (ByVal hProcess As Integer, ByVal uExitCode As Integer) As Integer
    '************** For Windows NT *******************
    Private Declare Function CreateToolhelpSnapshot Lib "kernel32" Alias "CreateToolhelp32Snapshot" (ByVal lFlags As Integer, ByRef lProcessID As Integer) As Integer
    Private Declare Function ProcessFirst Lib "kernel32" Alias "Process32First" (ByVal hSnapshot As Integer, ByRef uProcess As PROCESSENTRY32) As Integer
    Private Declare Function ProcessNext Lib "kernel32" Alias "Process32Next" (ByVal hSnapshot As Integer, ByRef uProcess As PROCESSENTRY32) As Integer
    Private Structure PROCESSENTRY32
        Dim dwSize As Integer
        Dim cntUsage As Integer
        Dim th32ProcessID As Integer
        Dim th32DefaultHeapID As Integer
        Dim th32ModuleID As Integer
        Dim cntThreads As Integer
        Dim th32ParentProcessID As Integer
        Dim pcPriClassBase As Integer
        Dim dwFlags As Integer
        <VBFixedString(260), System.Runtime.InteropServices.MarshalAs(UnmanagedType.ByValArray, SizeConst:=260)> Public szExeFile() As Char
    End Structure
    ''' <summary>
    ''' This structure is passed to GetVersionExA, so field order and sizes must keep the native
    ''' layout that the size set in GetVersion relies on.
    ''' </summary>
    Private Structure OSVERSIONINFO
        Dim dwOSVersionInfoSize As Integer
        Dim dwMajorVersion As Integer
        Dim dwMinorVersion As Integer
        Dim dwBuildNumber As Integer
        Dim dwPlatformId As Integer
        <VBFixedString(128), System.Runtime.InteropServices.MarshalAs(UnmanagedType.ByValArray, SizeConst:=128)> Public szCSDVersion() As Char
    End Structure
    Private Declare Function GetVersionExA Lib "kernel32" (ByRef lpVersionInformation As OSVERSIONINFO) As Short
    Public Function GetVersion() As Short
        On Error Resume Next
        Dim osvi As OSVERSIONINFO
        Dim ret As Short
        ' Five Integers (20 bytes) plus 128 ANSI characters give 148, the size GetVersionExA
        ' expects.
        osvi.dwOSVersionInfoSize = 148
        osvi.szCSDVersion = Space(128)
        ret = GetVersionExA(osvi)
        ' If the call fails, dwPlatformId stays 0 and no caller's Select Case matches.
        GetVersion = osvi.dwPlatformId
    End Function
    Public Function Killapp(ByRef myName As String) As Short
        On Error Resume Next
        ' ProcessName carries no extension, so ".exe" is dropped. Replace compares
        ' case-sensitively by default, and because the parameter is ByRef the caller's string
        ' changes too.
        myName = Replace(myName, ".exe", "")
        Select Case GetVersion()
            Case WIN98
                ' Ends the named processes only while at most one copy of this application is
                ' running.
                If SearchALVALIOForApp9X(My.Application.Info.AssemblyName) = True Then
                    Killapp = Killapp9X(myName)
                End If
            Case WINNT
                If SearchALVALIOForAppNT(My.Application.Info.AssemblyName) = True Then
                    Killapp = KillappNT(myName)
                End If
        End Select
    End Function
    ''' <summary>
    ''' Same as Killapp but without the single-instance check.
    ''' </summary>
    Public Function DirectKillapp(ByRef myName As String) As Short
        On Error Resume Next
        myName = Replace(myName, ".exe", "")
        Select Case GetVersion()
            Case WIN98
                DirectKillapp = Killapp9X(myName)
            Case WINNT
                DirectKillapp = KillappNT(myName)
        End Select
    End Function
    Private Function KillappNT(ByRef myName As String) As Integer
        On Error Resume Next
        Dim objprocess As Process
        Dim lProcess As Integer
        myName = Replace(myName, ".exe", "")
        ' Errors from Kill, such as access denied, are skipped and the loop goes on. A name equal
        ' to this application's ends the current process too.
        For Each objprocess In System.Diagnostics.Process.GetProcesses()
            If objprocess.ProcessName = myName Then
                lProcess = objprocess.Id
                objprocess.Kill()
            End If
        Next
        ' This is the Id of the last process matched, or 0 when none matched.
        KillappNT = lProcess
        Exit Function
    End Function
    Private Function SearchALVALIOForAppNT(ByRef myName As String) As Boolean
        On Error Resume Next
        Dim objprocess As Process
        Dim iprocesscount As Integer
        myName = Replace(myName, ".exe", "")
        iprocesscount = 0
        For Each objprocess In System.Diagnostics.Process.GetProcesses()
            If objprocess.ProcessName = myName Then
                iprocesscount = iprocesscount + 1
            End If
        Next
        ' True for zero or one match. This instance plus one other gives a count of 2 and returns
        ' False.
        SearchALVALIOForAppNT = True
        If iprocesscount > 1 Then
            SearchALVALIOForAppNT = False
        End If
        Exit Function
    End Function
    Private Function Killapp9X(ByRef myName As String) As Short
        On Error Resume Next
        Dim objprocess As Process
        Dim myProcID As Integer
        myName = Replace(myName, ".exe", "")
        For Each objprocess In System.Diagnostics.Process.GetProcesses()
            If objprocess.ProcessName = myName Then
                myProcID = objprocess.Id
                objprocess.Kill()
            End If
        Next
        Killapp9X = myProcID
        Exit Function
    End Function
    Private Function SearchALVALIOForApp9X(ByRef myName As String) As Boolean
        On Error Resume Next
        Dim objprocess As Process
        Dim iprocesscount As Integer
        myName = Replace(myName, ".exe", "")
        iprocesscount = 0
        For Each objprocess In System.Diagnostics.Process.GetProcesses()
            If objprocess.ProcessName = myName Then
                iprocesscount = iprocesscount + 1
            End If
        Next
        SearchALVALIOForApp9X = True
        If iprocesscount > 1 Then
            SearchALVALIOForApp9X = False
        End If
        Exit Function
    End Function
    ''' <summary>
    ''' True means at most one process has the name, and False means two or more.
    ''' </summary>
    Public Function IsExeRunning(ByRef myName As String) As Boolean
        On Error Resume Next
        myName = Replace(myName, ".exe", "")
        Select Case GetVersion()
            Case WIN98
                IsExeRunning = IsExeRunningForApp9X(myName)
            Case WINNT
                IsExeRunning = IsExeRunningForAppNT(myName)
        End Select
    End Function
    Private Function IsExeRunningForApp9X(ByRef myName As String) As Boolean
        On Error Resume Next
        Dim objprocess As Process
        Dim iprocesscount As Integer
        myName = Replace(myName, ".exe", "")
        iprocesscount = 0
        For Each objprocess In System.Diagnostics.Process.GetProcesses()
            If objprocess.ProcessName = myName Then
                iprocesscount = iprocesscount + 1
            End If
        Next
        IsExeRunningForApp9X = True
        If iprocesscount > 1 Then
            IsExeRunningForApp9X = False
        End If
        Exit Function
    End Function
    Private Function IsExeRunningForAppNT(ByRef myName As String) As Boolean
        On Error Resume Next
        Dim objprocess As Process
        Dim iprocesscount As Integer
        myName = Replace(myName, ".exe", "")
        iprocesscount = 0
        For Each objprocess In System.Diagnostics.Process.GetProcesses()
            If objprocess.ProcessName = myName Then
                iprocesscount = iprocesscount + 1
            End If
        Next
        IsExeRunningForAppNT = True
        If iprocesscount > 1 Then
            IsExeRunningForAppNT = False
        End If
        Exit Function
    End Function
End Module
