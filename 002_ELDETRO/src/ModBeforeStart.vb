Imports System.IO
Imports System.Collections.ObjectModel
Imports System.Threading
Imports DAO = Microsoft.Office.Interop.Access.Dao

''' <summary>
''' What runs before the first window and between the company list and the login:
''' - pmsBeforeStart: error handlers, the command-line modes of CliTableCopyTool and the restart
'''   flag written by common.StartPmsApplicationRestart.
''' - pmsPrepareWorkArea: the work folder (CheckForCompany) and the master file password.
''' - pmsOpenCompany: the data files of the chosen company and the connections the login needs.
''' </summary>
Module ModBeforeStart

    Public Const PmsRestartArgument As String = "--pms-restart=1"

    ''' <summary>
    ''' True when this instance was started by a restart of the program.
    ''' </summary>
    Public IsRestartStart As Boolean = False

    ''' <summary>
    ''' Held for the life of the process, so a restarted instance can wait until the instance that
    ''' started it has let go of the data files.
    ''' </summary>
    Private _instanceMutex As Mutex

    ''' <summary>
    ''' Returns False when no window is to open: a command-line mode has run and its exit code is
    ''' in Environment.ExitCode.
    ''' </summary>
    Public Function pmsBeforeStart(ByVal args As ReadOnlyCollection(Of String)) As Boolean
        RuntimeGlobalErrorHandler.Initialize()

        If CliTableCopyTool.CanHandle(args) Then
            CliTableCopyTool.EnsureConsole()
            Environment.ExitCode = CliTableCopyTool.Run(args)
            Return False
        End If

        IsRestartStart = False
        For Each arg As String In args
            If String.Equals(Trim(arg), PmsRestartArgument, StringComparison.OrdinalIgnoreCase) Then IsRestartStart = True
        Next
        pmsTakeInstanceMutex()
        Return True
    End Function

    ''' <summary>
    ''' One mutex per program folder. A restarted instance waits up to 30 seconds for the previous
    ''' one to end; a mutex left by an ended process counts as free.
    ''' </summary>
    Private Sub pmsTakeInstanceMutex()
        Try
            Dim folderKey As String = UCase(My.Application.Info.DirectoryPath).Replace("\", "_").Replace("/", "_").Replace(":", "_")
            _instanceMutex = New Mutex(False, "Pmsw_Gst_" & folderKey)
            If IsRestartStart Then
                Try
                    _instanceMutex.WaitOne(30000)
                Catch ex As AbandonedMutexException
                End Try
            Else
                Try
                    _instanceMutex.WaitOne(0)
                Catch ex As AbandonedMutexException
                End Try
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sets WArea and MasterFile and finds the password of the master file. False, with a message,
    ''' when the master file pms.accdb is not in the work folder.
    ''' </summary>
    Public Function pmsPrepareWorkArea() As Boolean
        PmsUtl.CheckForCompany()
        Dim masterPath As String = WArea & "\" & MasterFile & ".accdb"
        If Not File.Exists(masterPath) Then
            MsgBox("Master file not found!" & vbNewLine & masterPath, MsgBoxStyle.Critical, "PMS")
            Return False
        End If
        pms.D_pwd = pms.JK_GetRuntimeAccdbPassword(masterPath, pms.D_pwd)
        Return True
    End Function

    ''' <summary>
    ''' Opens the company whose master.datafile is given (with or without its leading "\", e.g.
    ''' "pms1"). The side files take the same number: pmswt1 (VAT), pmsur1 (user rights), pmstax1,
    ''' pmsM1 and pmstmp1; a missing one is made from its st_ template. Then the connection strings
    ''' are built, and the company database is opened through DAO (Db) and ADO (G_Con) for the
    ''' login. False, with a message, when the data file is missing or cannot be opened.
    ''' </summary>
    Public Function pmsOpenCompany(ByVal dataFile As String) As Boolean
        Dim df As String = Trim(dataFile)
        If df = "" Then Return False
        If Not df.StartsWith("\") Then df = "\" & df

        pms.fileName = WArea & df
        pms.File2 = WArea & Replace(UCase(df), "PMS", "pmswt")
        pms.file4 = WArea & Replace(UCase(df), "PMS", "pmsur")
        pms.fileTaxDB = WArea & Replace(UCase(df), "PMS", "pmstax")
        Module10.FileMfg = WArea & Replace(UCase(df), "PMS", "pmsM")
        Module10.fileTmp = WArea & Replace(UCase(df), "PMS", "pmstmp")

        If Not File.Exists(pms.fileName & ".accdb") Then
            MsgBox("Data File Not Found! Please check the file" & vbNewLine & pms.fileName & ".accdb", MsgBoxStyle.Critical, "PMS")
            Return False
        End If

        ' The same side-file checks the company open has always run; each copies only what is
        ' missing or out of date.
        Module10.CopyVatDatabaseMain(0)
        Module10.CopyUrDatabaseMain(0)
        Module10.CopyTaxDatabaseMain(0)
        Module10.JK_CopyMfgDatabaseMain(0)
        Module10.JK_CopyTmpDatabaseMain(0)

        Dim accessPwd As String = pms.JK_GetRuntimeAccdbPassword(pms.fileName & ".accdb", pms.D_pwd)
        pms.D_pwd = accessPwd
        pms.ADOStrcnn = pms.JK_BuildAccdbConnectionString(pms.fileName & ".accdb", accessPwd, "")
        pms.ADOStrcnn3 = pms.JK_BuildAccdbConnectionString(pms.File2 & ".accdb", pms.JK_GetRuntimeAccdbPassword(pms.File2 & ".accdb", pms.D_pwd), "")
        pms.ADOStrcnn4 = pms.JK_BuildAccdbConnectionString(pms.file4 & ".accdb", pms.JK_GetRuntimeAccdbPassword(pms.file4 & ".accdb", pms.D_pwd), "")
        pms.ADOStrcnn5_TaxDB = pms.JK_BuildAccdbConnectionString(pms.fileTaxDB & ".accdb", pms.JK_GetRuntimeAccdbPassword(pms.fileTaxDB & ".accdb", pms.D_pwd), "")
        Module10.PmsConMfg = pms.JK_BuildAccdbConnectionString(Module10.FileMfg & ".accdb", pms.JK_GetRuntimeAccdbPassword(Module10.FileMfg & ".accdb", pms.D_pwd), "")
        Module10.PmsConTmp = pms.JK_BuildAccdbConnectionString(Module10.fileTmp & ".accdb", pms.JK_GetRuntimeAccdbPassword(Module10.fileTmp & ".accdb", pms.D_pwd), "")

        Try
            If pms.G_Con IsNot Nothing AndAlso pms.G_Con.State <> 0 Then pms.G_Con.Close()
            pms.Db = DAODBEngine_definst.Workspaces(0).OpenDatabase(pms.fileName & ".accdb", False, False, If(accessPwd = "", "", ";pwd=" & accessPwd))
            pms.Mytable1000 = pms.Db.OpenRecordset("company", DAO.RecordsetTypeEnum.dbOpenTable)
            pms.Mytable100 = pms.Db.OpenRecordset("config", DAO.RecordsetTypeEnum.dbOpenTable)
            pms.G_Con = New ADODB.Connection
            pms.G_Con.Open(pms.ADOStrcnn)
        Catch ex As Exception
            MsgBox("The data file could not be opened." & vbNewLine & pms.fileName & ".accdb" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "PMS")
            Return False
        End Try
        Return True
    End Function

End Module
