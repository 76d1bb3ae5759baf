Imports ELDETRO
Imports AutoBackupServiceNet4

' Utility > Data Backup & Restore > Auto Backup Service: the program's monitor reads what the service publishes.
Public Class AutoBackupMonitorTests
    <Fact>
    Public Sub MonitorShowsTheRunThatTheServicePublishes()
        Dim root = Path.Combine(Path.GetTempPath(), "eldetro-monitor-" & Guid.NewGuid().ToString("N"))
        Dim logDir = Path.Combine(root, "Operation", "AutoBackupServiceLog")
        Directory.CreateDirectory(logDir)
        Try
            Dim publisher As New BackupStatusPublisher(logDir)
            publisher.BeginRun(2)
            publisher.BeginJob(1, 2, "/data/pms1.accdb", "/backup/")
            publisher.CompleteJob(1, "/backup/pms1_20261215_101010.accdb")
            publisher.BeginJob(2, 2, "/data/pms2.accdb", "/backup/")
            publisher.ReportCopyProgress(512, 2048)

            Dim snapshot = AutoBackupServiceSnapshot.Read(root)

            Assert.True(snapshot.StatusProtocolAvailable)
            Assert.Equal("Running", snapshot.ReportedState)
            Assert.Equal("/data/pms2.accdb", snapshot.SourcePath)
            Assert.Equal(1, snapshot.CompletedJobs)
            Assert.Equal(2, snapshot.TotalJobs)
            Assert.Equal(512L, snapshot.BytesCopied)
            Assert.Equal(2048L, snapshot.BytesTotal)
            Assert.Equal("NonDestructiveNoAutomaticDeletion", snapshot.SafetyMode)
        Finally
            Directory.Delete(root, True)
        End Try
    End Sub

    <Fact>
    Public Sub MonitorIgnoresAStatusFileOfAnotherProtocol()
        Dim root = Path.Combine(Path.GetTempPath(), "eldetro-monitor-" & Guid.NewGuid().ToString("N"))
        Dim logDir = Path.Combine(root, "Operation", "AutoBackupServiceLog")
        Directory.CreateDirectory(logDir)
        Try
            File.WriteAllText(Path.Combine(logDir, "AutoBackupServiceStatus.txt"), "ProtocolVersion=2" & vbLf & "State=Running" & vbLf)

            Dim snapshot = AutoBackupServiceSnapshot.Read(root)

            Assert.False(snapshot.StatusProtocolAvailable)
            Assert.True(String.IsNullOrEmpty(snapshot.ReportedState))
        Finally
            Directory.Delete(root, True)
        End Try
    End Sub
End Class
