Imports System.Diagnostics

' The program keeps its state in module globals (WArea, G_Con, the licence flags): tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' A data file made the way the build makes a template (st_pmsw.accdb by default; pms.accdb is st_pmsw + pms):
' SQLite from 002_ELDETRO/db/<template>.sql.
Friend Module CompanyFile
    Friend Function Create(ParamArray templates As String()) As String
        If templates.Length = 0 Then templates = {"st_pmsw"}
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.File.Exists(Path.Combine(dir, "002_ELDETRO", "db", "st_pmsw.sql"))
            dir = Path.GetDirectoryName(dir.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Dim target As String = Path.Combine(Path.GetTempPath(), "eldetro-" & Guid.NewGuid().ToString("N") & ".accdb")
        Using p As Process = Process.Start(New ProcessStartInfo("sqlite3", """" & target & """") With {.RedirectStandardInput = True, .UseShellExecute = False})
            For Each template In templates
                p.StandardInput.Write(IO.File.ReadAllText(Path.Combine(dir, "002_ELDETRO", "db", template & ".sql")))
            Next
            p.StandardInput.Close()
            p.WaitForExit()
        End Using
        Return target
    End Function

    ' The globals the program sets when it opens a company (ModBeforeStart.pmsOpenCompany).
    ' A company opens in a fresh program: no main window yet, and the parameter tables are read again on first use
    ' (tests share one process, where an earlier test's window or parameters would otherwise remain).
    Friend Sub Open(file As String)
        ELDETRO.pms.MDIForm1 = Nothing
        ELDETRO.KbModCommonForAll.dtParameter = New System.Data.DataTable
        ELDETRO.KbModCommonForAll.dtParameter2 = New System.Data.DataTable
        ELDETRO.pms.ADOStrcnn = ELDETRO.pms.JK_BuildAccdbConnectionString(file, "", "")
        ELDETRO.pms.G_Con = New ADODB.Connection
        ELDETRO.pms.G_Con.Open(ELDETRO.pms.ADOStrcnn)
        ELDETRO.pms.Db = New Microsoft.Office.Interop.Access.Dao.DBEngine().Workspaces(0).OpenDatabase(file, False, False, "")
    End Sub
End Module

