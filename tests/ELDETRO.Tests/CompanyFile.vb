Imports System.Diagnostics

' A data file made the way the build makes a template (st_pmsw.accdb by default): SQLite from 002_ELDETRO/db/<template>.sql.
Friend Module CompanyFile
    Friend Function Create(Optional template As String = "st_pmsw") As String
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.File.Exists(Path.Combine(dir, "002_ELDETRO", "db", "st_pmsw.sql"))
            dir = Path.GetDirectoryName(dir.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Dim target As String = Path.Combine(Path.GetTempPath(), "eldetro-" & Guid.NewGuid().ToString("N") & ".accdb")
        Using p As Process = Process.Start(New ProcessStartInfo("sqlite3", """" & target & """") With {.RedirectStandardInput = True, .UseShellExecute = False})
            p.StandardInput.Write(IO.File.ReadAllText(Path.Combine(dir, "002_ELDETRO", "db", template & ".sql")))
            p.StandardInput.Close()
            p.WaitForExit()
        End Using
        Return target
    End Function
End Module
