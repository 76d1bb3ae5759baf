Imports System.Threading

''' <summary>
''' Runs the service in the test process. With no registry key, the service's root is the
''' process's base folder, so the settings file and the Operation folder go there and are removed
''' afterwards; the data and backup folders are under a temp folder.
''' </summary>
Public Class AutoBackupServiceTests
    Implements IDisposable

    Private Class TestService
        Inherits AutoBackupService
        Public Sub StartService()
            OnStart(New String() {})
        End Sub
        Public Sub StopService()
            OnStop()
        End Sub
    End Class

    Private ReadOnly _root As String = AppDomain.CurrentDomain.BaseDirectory
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "abs003_service_" + Guid.NewGuid().ToString("N"))
    Private ReadOnly _service As New TestService()

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(_dir, "data"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _service.StopService()
        File.Delete(Path.Combine(_root, "AutoBackupServiceLocation.txt"))
        Directory.Delete(Path.Combine(_root, "Operation"), True)
        Directory.Delete(_dir, True)
    End Sub

    Private Sub WriteSettings(ByVal header As String, ParamArray jobs() As String)
        Dim lines As New List(Of String) From {header}
        For Each job As String In jobs
            ' Job fields: app, minutes, files, file to back up, backup folder, enabled.
            lines.Add("Pmsw_Gst|PMS|240|PMS|5|PMS|" + Path.Combine(_dir, "data", job) + "|PMS|" + Path.Combine(_dir, "bk_" + job) + "|PMS|True")
        Next
        File.WriteAllLines(Path.Combine(_root, "AutoBackupServiceLocation.txt"), lines)
    End Sub

    Private Function ReadStatus() As Dictionary(Of String, String)
        Dim statusPath As String = Path.Combine(_root, "Operation", "AutoBackupServiceLog", "AutoBackupServiceStatus.txt")
        Dim values As New Dictionary(Of String, String)
        If File.Exists(statusPath) Then
            For Each line As String In File.ReadAllLines(statusPath)
                values(line.Substring(0, line.IndexOf("="c))) = line.Substring(line.IndexOf("="c) + 1)
            Next
        End If
        Return values
    End Function

    Private Function WaitForState(ByVal state As String) As Dictionary(Of String, String)
        Dim values As Dictionary(Of String, String) = ReadStatus()
        Dim waited As Integer = 0
        While (Not values.ContainsKey("State") OrElse values("State") <> state) AndAlso waited < 20000
            Thread.Sleep(100)
            waited += 100
            values = ReadStatus()
        End While
        Return values
    End Function

    <Fact>
    Public Sub FirstCycleCopiesEveryJobAndStopIsRecorded()
        File.WriteAllText(Path.Combine(_dir, "data", "pms1.accdb"), "company one")
        File.WriteAllText(Path.Combine(_dir, "data", "pms2.accdb"), "company two")
        ' The first job names its file without ".accdb", as the program writes it.
        WriteSettings("Pmsw_Gst|PMS|240|PMS|5|PMS|True", "pms1", "pms2.accdb")

        _service.StartService()
        Dim status = WaitForState("Waiting")

        Assert.Equal("2", status("CompletedJobs"))
        Assert.Equal("2", status("TotalJobs"))
        Assert.Equal("", status("LastError"))
        Assert.Equal("company one", File.ReadAllText(Directory.GetFiles(Path.Combine(_dir, "bk_pms1")).Single()))
        Assert.Equal("company two", File.ReadAllText(Directory.GetFiles(Path.Combine(_dir, "bk_pms2.accdb")).Single()))
        Dim log As String = File.ReadAllText(Path.Combine(_root, "Operation", "AutoBackupServiceLog", "AutoBackupServiceLogFile.txt"))
        Assert.Equal(2, log.Split({":File Copy Success."}, StringSplitOptions.None).Length - 1)

        _service.StopService()
        Assert.Equal("Stopped", ReadStatus()("State"))
    End Sub

    <Fact>
    Public Sub BadIntervalInHeaderFailsTheStart()
        File.WriteAllText(Path.Combine(_dir, "data", "pms1.accdb"), "company one")
        WriteSettings("Pmsw_Gst|PMS|four hours|PMS|5|PMS|True", "pms1")

        Assert.Throws(Of InvalidCastException)(Sub() _service.StartService())

        Dim status = ReadStatus()
        Assert.Equal("Error", status("State"))
        Assert.Contains("four hours", status("LastError"))
        Assert.False(Directory.Exists(Path.Combine(_dir, "bk_pms1")))
    End Sub

    <Fact>
    Public Sub DisabledHeaderMakesNoCopy()
        File.WriteAllText(Path.Combine(_dir, "data", "pms1.accdb"), "company one")
        WriteSettings("Pmsw_Gst|PMS|240|PMS|5|PMS|False", "pms1")

        _service.StartService()

        Assert.Equal("Disabled", WaitForState("Disabled")("State"))
        Assert.False(Directory.Exists(Path.Combine(_dir, "bk_pms1")))
    End Sub
End Class
