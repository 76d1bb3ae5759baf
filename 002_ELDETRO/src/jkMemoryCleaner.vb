''' <summary>
''' Frees what the program no longer holds: a full garbage collection, then (on Windows) the
''' working set is trimmed back.
''' </summary>
Public Class jkMemoryCleaner
    Private Declare Function SetProcessWorkingSetSize Lib "kernel32" (ByVal hProcess As IntPtr, ByVal dwMinimumWorkingSetSize As Integer, ByVal dwMaximumWorkingSetSize As Integer) As Integer

    Public Sub FlushMem()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        GC.Collect()
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            SetProcessWorkingSetSize(Process.GetCurrentProcess().Handle, -1, -1)
        End If
    End Sub
End Class
