Option Strict Off
Option Explicit On
Partial Public Class PmsUtl2

    ''' <summary>
    ''' Data maintenance step: deletes the save-error texts (*Err.txt) the screens write under
    ''' operation\errorlog, so old failures are not reported again.
    ''' </summary>
    Public Sub pmsDeleteErrorTextFile()
        On Error Resume Next
        Dim LogDir As String = System.IO.Path.Combine(Application.StartupPath, "operation", "errorlog")
        If Not System.IO.Directory.Exists(LogDir) Then Exit Sub
        For Each F As String In System.IO.Directory.GetFiles(LogDir, "*Err.txt")
            System.IO.File.Delete(F)
        Next
    End Sub

End Class
