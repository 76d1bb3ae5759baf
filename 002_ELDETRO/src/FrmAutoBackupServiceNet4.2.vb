Imports System.IO
Imports System.ServiceProcess

Partial Class FrmAutoBackupServiceNet4
    ''' <summary>The state of the installed AutoBackupService as text, or "Not Installed".</summary>
    Private Function CurrentStatus() As String
        Dim svc As ServiceController = ControlAutoBackupService("AutoBackupService")
        If svc Is Nothing Then Return "Not Installed"
        svc.Refresh()
        Return svc.Status.ToString
    End Function

    ''' <summary>Shows the service state in LblStatus, sets the buttons and fills the log grid.</summary>
    Private Async Function ShowStatusOfService() As Task
        Dim st As String = CurrentStatus()
        LblStatus.Text = If(st = "Running" Or st = "Not Installed", st, "Stopped")
        LblStatus.BackColor = If(st = "Running", Color.Green, Color.Red)
        LblStatus.ForeColor = Color.White
        ProgressBar.Visible = (st = "Running")
        updateDatenrServiceDb()
        Await DisableButton()
        refreshLogGrid()
    End Function

    ''' <summary>
    ''' Makes sure servicestatus holds its one row, which DisableButton reads: a missing row is
    ''' added with DbStatus 0 when the service runs, else 2.
    ''' </summary>
    Private Sub updateDatenrServiceDb()
        Try
            Dim ds As DataSet = DbOperationHandlerClass.SelectQueryInDataSetAsync("SELECT DbStatus FROM ServiceStatus", SystemTables.DatenrService).Result
            If ds.Tables(0).Rows.Count = 0 Then
                DbOperationHandlerClass.InsUpdDelDbQueryAsync("INSERT INTO ServiceStatus (DbStatus) VALUES (" & If(CurrentStatus() = "Running", 0, 2) & ")", SystemTables.DatenrService).Wait()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "PMS")
        End Try
    End Sub

    ''' <summary>Lists the service log, newest line first, in FlexAutoBackup.</summary>
    Private Sub refreshLogGrid()
        Dim logPath As String = Path.Combine(Application.StartupPath, "Operation", "AutoBackupServiceLog", "AutoBackupServiceLogFile.txt")
        Dim lines As New List(Of String)
        Try
            If File.Exists(logPath) Then
                Using fs As New FileStream(logPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete), sr As New StreamReader(fs)
                    lines = sr.ReadToEnd.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries).Reverse().ToList()
                End Using
            End If
        Catch ex As IOException
        End Try
        With FlexAutoBackup
            .Redraw = False
            .Clear()
            .Cols = 2
            .Rows = Math.Max(2, lines.Count + 1)
            .FixedRows = 1
            .set_TextMatrix(0, 0, "No.")
            .set_TextMatrix(0, 1, "Auto Backup Service Log")
            .set_ColWidth(0, 600)
            .set_ColWidth(1, 9000)
            For i As Integer = 0 To lines.Count - 1
                .set_TextMatrix(i + 1, 0, CStr(i + 1))
                .set_TextMatrix(i + 1, 1, lines(i).Trim)
            Next
            .Redraw = True
        End With
    End Sub
End Class
