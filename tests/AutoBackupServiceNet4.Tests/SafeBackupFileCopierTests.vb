Public Class SafeBackupFileCopierTests
    Implements IDisposable

    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "abs003_copier_" + Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(_dir, "bk"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(_dir, True)
    End Sub

    <Fact>
    Public Sub EachCopyGetsANewNameAndExistingFilesAreNeverOverwritten()
        Dim source As String = Path.Combine(_dir, "pms1.accdb")
        Dim content(1536 * 1024 - 1) As Byte
        Call New Random(3).NextBytes(content)
        File.WriteAllBytes(source, content)
        ' The names this second and the next would take are already there.
        Dim folder As String = Path.Combine(_dir, "bk")
        Dim taken As New List(Of String)
        For Each stamp As DateTime In {Now, Now.AddSeconds(1)}
            Dim name As String = Path.Combine(folder, "pms1_" + Format(stamp, "yyyyMMdd_HHmmss") + ".accdb")
            File.WriteAllText(name, "older backup")
            taken.Add(name)
        Next

        Dim reports As New List(Of Long())
        ' The service passes the folder with a trailing "\".
        Dim first = SafeBackupFileCopier.Copy(source, folder + "\", Function() False, Sub(c, t) reports.Add({c, t}))
        Dim second = SafeBackupFileCopier.Copy(source, folder + "\", Function() False, Nothing)

        Assert.True(first.Succeeded, first.ErrorMessage)
        Assert.True(second.Succeeded, second.ErrorMessage)
        Assert.NotEqual(first.DestinationFile, second.DestinationFile)
        Assert.Equal(content, File.ReadAllBytes(first.DestinationFile))
        Assert.Equal(content, File.ReadAllBytes(second.DestinationFile))
        Assert.All(taken, Sub(name) Assert.Equal("older backup", File.ReadAllText(name)))
        Assert.Equal(4, Directory.GetFiles(folder).Length)
        Assert.Equal(New Long() {content.Length, content.Length}, reports.Last())
    End Sub

    <Fact>
    Public Sub CancelledCopyLeavesNoPartFileBehind()
        Dim source As String = Path.Combine(_dir, "pms2.accdb")
        File.WriteAllBytes(source, New Byte(2 * 1024 * 1024) {})
        Dim calls As Integer = 0

        Dim result = SafeBackupFileCopier.Copy(source, Path.Combine(_dir, "bk"), Function()
                                                                                 calls += 1
                                                                                 Return calls > 1
                                                                             End Function, Nothing)

        Assert.True(result.Cancelled)
        Assert.False(result.Succeeded)
        Assert.Empty(Directory.GetFiles(Path.Combine(_dir, "bk")))
    End Sub
End Class
