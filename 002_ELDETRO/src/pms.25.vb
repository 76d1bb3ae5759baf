' Groups housekeeping helpers for the application's Access database: a once-per-day backup, a
' module-wide recordset cleanup, parameter and tax-plan lookups, and small file and date
' utilities. The backup path runs through perDayBackup, which asks JK_CheckBeforeBackup to
' validate the target and the free space. It then uses the existing dated folders to decide
' whether today's copy already exists, and if not creates a dated folder and hands the .accdb copy
' to CopyFileByChunk while a progress window is shown. dmCloseAllGlobalDaoMyTable relies on
' SafeCloseDAO for each shared recordset variable, and dmValidateTaxPlan keeps the tax-plan table
' cached in the module's dtMaster_TAXPlan between calls. In the backup code, database paths arrive
' without the .accdb extension, which is appended where the file itself is touched.
Imports pmsEnterprice.KbModCommonForAll
Imports pmsEnterprice.KFullBackup
Imports pmsEnterprice.KFunVoucherSelection
Imports pmsEnterprice.JK_RentalModel
Imports pmsEnterprice.JK_Modprogress
Imports System.IO

Partial Module pms
    ''' <summary>
    ''' Tax plan kinds; the members keep their default values 0, 1 and 2, and dmValidateTaxPlan
    ''' writes that number into its applicablefor filter.
    ''' </summary>
    Public Enum taxplanType
        NA
        sale
        purchase
    End Enum
    ''' <summary>
    ''' Makes at most one backup folder per day for the database. PMSDB is a path without extension,
    ''' and RKTotalFileIn caps the subfolder count before a same-day scan is needed, with 0 meaning
    ''' 10. A blank AutoBackupPath falls back to a PerDayBackUp folder beside the executable.
    ''' </summary>
    Public Sub perDayBackup(ByVal PMSDB As String, ByVal RKTotalFileIn As Integer, ByVal AutoBackupPath As String)
        ' Every runtime error resumes at the following statement, so a failing step does not stop
        ' the routine and later steps run with whatever state was left.
        On Error GoTo LineError
        objErr.pmsDeleteExceptionTrackerFilejk("pms.perDayBackup")
        Dim kp As Boolean
        Dim intij As Integer
        Dim m As Integer
        Dim n As Integer
        Dim RK_BackupPath As String = String.Empty
        Dim Folderit As IWshRuntimeLibrary.Folder = Nothing
        Dim RS_BackupDB As String = String.Empty
        Dim daten As Integer
        If PMSDB = "" Then Exit Sub
        Dim fs As IWshRuntimeLibrary.FileSystemObject
        Dim PCName As String = String.Empty
        Dim WSHNew As New IWshRuntimeLibrary.WshNetwork
        Dim RK_DBName As String = ""
        PCName = WSHNew.ComputerName
        If LTrim(RTrim(AutoBackupPath)) = "" Then
            RK_BackupPath = My.Application.Info.DirectoryPath & "\PerDayBackUp\"
        Else
            RK_BackupPath = AutoBackupPath & "\"
        End If
        If Not Directory.Exists(RK_BackupPath) Then
            Directory.CreateDirectory(RK_BackupPath)
        End If
        ' The folder name is the database file name plus an underscore and today's day, month and
        ' four-digit year, so C:\Data\acct gives the backup path, then acct_, then those eight
        ' digits.
        RS_BackupDB = RK_BackupPath & PMSDB.Substring(PMSDB.LastIndexOf("\") + 1)
        RS_BackupDB = RS_BackupDB & "_" & Format(Date.Now, "ddMMyyyy")
        fs = New IWshRuntimeLibrary.FileSystemObject
        RK_DBName = PMSDB.Substring(PMSDB.LastIndexOf("\") + 1)
        Dim danger As Object
        Dim isdangerous As Boolean
        If Not Directory.Exists(RK_BackupPath) Then
            Directory.CreateDirectory(RK_BackupPath)
            daten = 5
            danger = 0
            isdangerous = JK_CheckBeforeBackup(RK_BackupPath, PMSDB, danger)
            If isdangerous = True Then
                Exit Sub
            End If
        Else
            danger = 0
            ' A True result means the path was invalid or space ran short, and the user has
            ' already been told by a message, so the routine just leaves; passing danger as 0
            ' turns the space check on.
            isdangerous = JK_CheckBeforeBackup(RK_BackupPath, PMSDB, danger)
            If isdangerous = True Then
                Exit Sub
            End If
            m = 1
            n = RKTotalFileIn
            ' With RKTotalFileIn 0 the limit becomes 10; with 12 existing subfolders the limit is
            ' exceeded, daten keeps its default 0, and the same-day scan below decides.
            If n = 0 Then n = 10
            m = fs.GetFolder(AutoBackupPath).SubFolders.Count
            If m > n Then
            Else
                ' Within the limit, today's folder name alone decides: a missing folder sets daten
                ' non-zero so the scan is skipped and the copy proceeds, while an existing one
                ' ends the routine.
                daten = 0
                RS_BackupDB = RK_BackupPath & PMSDB.Substring(PMSDB.LastIndexOf("\") + 1)
                RS_BackupDB = RS_BackupDB & "_" & Format(Date.Now, "ddMMyyyy")
                If Not Directory.Exists(RS_BackupDB) Then
                    daten = 5
                Else
                    Exit Sub
                End If
            End If
        End If
        If daten = 0 Then
            ' Looks for any folder of this database, matched by the text before the first
            ' underscore, that was created today or modified after today's midnight; finding one
            ' means today's backup exists and the routine stops.
            For Each subFolder As IWshRuntimeLibrary.Folder In fs.GetFolder(RK_BackupPath).SubFolders
                If subFolder.Type.ToUpper = "FILE FOLDER" Then
                    Dim tempstart As String
                    tempstart = subFolder.Path.Substring(subFolder.Path.LastIndexOf("\") + 1).Split("_"c)(0)
                    If RK_DBName = tempstart Then
                        If subFolder.DateCreated = Date.Today Or subFolder.DateLastModified > Date.Today Then
                            Folderit = subFolder
                            Exit For
                        End If
                    End If
                End If
            Next
            If Folderit Is Nothing Then
            Else
                Folderit = Nothing
                Exit Sub
            End If
        End If
        ' DoEvents and the short sleeps let the progress window paint before the blocking copy
        ' starts.
        JK_ShowProgressbar("Taking Per Day Backup", "Preparing...", Nothing, 0, 0, "", False)
        System.Windows.Forms.Application.DoEvents()
        Threading.Thread.Sleep(400)
        ' The dated folder is created only here, after every check above has let the backup
        ' proceed.
        Directory.CreateDirectory(RS_BackupDB)
        fs = Nothing
        JK_ReSetProgressbar("", "Preparing...", 0, 0, "It may takes some times. Please wait...", -1L)
        System.Windows.Forms.Application.DoEvents()
        Threading.Thread.Sleep(400)
        ' The .accdb extension is added to both source and destination, so the copy lands inside
        ' the dated folder under the database's own file name.
        Call CopyFileByChunk(PMSDB & ".accdb", RS_BackupDB & "\" & PMSDB.Substring(PMSDB.LastIndexOf("\") + 1) & ".accdb")
        JK_ReSetProgressbar("", "Completed. ", 0, 0, "", -1L)
        System.Windows.Forms.Application.DoEvents()
        Threading.Thread.Sleep(200)
        JK_CloseProgressbar()
        kp = False
        intij = 0
        n = 0
        RS_BackupDB = Nothing
        PCName = Nothing
        RK_BackupPath = Nothing
        PCName = Nothing
        Exit Sub
LineError:
        Resume Next
    End Sub
    ''' <summary>
    ''' Copies the whole file with one FileSystemObject.CopyFile call with overwrite set, and does
    ''' nothing when either path is blank. Any error is shown in a critical message box and is not
    ''' raised to the caller.
    ''' </summary>
    Public Sub CopyFileByChunk(ByRef sSource As String, ByRef sDestination As String)
        On Error GoTo CancelCopy
        Dim fs As New IWshRuntimeLibrary.FileSystemObject
        If sSource.Trim <> "" And sDestination.Trim <> "" Then
            fs.CopyFile(sSource, sDestination, True)
        End If
        fs = Nothing
        Exit Sub

CancelCopy:
        MsgBox("Runtime error " & Err.Number & ":" & vbCrLf & Err.Description, MsgBoxStyle.Critical)
    End Sub
    ''' <summary>
    ''' Returns True when the backup must not go ahead. The path must start with a drive letter
    ''' followed by colon-backslash, or with a double backslash, and is created if absent; D:\Bk
    ''' passes, while Bk is rejected with a message.
    ''' </summary>
    Private Function JK_CheckBeforeBackup(ByVal Rpath As String, ByVal dbpath As String, Optional ByRef kfor As Object = 0) As Boolean
        Dim fsm As String
        Dim dbfilesize As Double
        Dim RKavaliableSPC As Double
        Dim strerror As String = String.Empty
        Dim strPath As String = String.Empty
        Dim fs As New IWshRuntimeLibrary.FileSystemObject
        strPath = Rpath
        If Mid(strPath, 2, 2) = ":\" Or Mid(strPath, 1, 2).ToUpper = "\\" Then
            If Not Directory.Exists(strPath) Then
                MkDir(strPath)
            End If
        Else
            MsgBox("Invalid Backup Path")
            JK_CheckBeforeBackup = True
            Exit Function
        End If
        ' Space is checked only when kfor is 0. The .accdb size in bytes is divided twice by 1024,
        ' so a 52,428,800-byte file counts as 50, and that figure is compared with what
        ' K_Find_Space returns for the drive.
        If kfor = 0 Then
            fsm = fs.GetDriveName(strPath)
            RKavaliableSPC = KFullBackup.K_Find_Space(fsm)
            dbfilesize = Val(Val(Val(fs.GetFile(dbpath & ".accdb").Size) / 1024) / 1024)
            If RKavaliableSPC <= dbfilesize Then
                JK_CheckBeforeBackup = True
                MsgBox("Insufficient Space avaliable")
                Exit Function
            End If
        End If
        ' Zero converts to False, which tells the caller the backup may proceed.
        JK_CheckBeforeBackup = 0
    End Function

    ''' <summary>
    ''' Close and release sit in separate Try blocks, so a failed Close still releases the COM
    ''' reference. The ByRef parameter lets the caller's variable end up Nothing, and a Nothing
    ''' input is ignored.
    ''' </summary>
    Private Sub SafeCloseDAO(ByRef rs As Microsoft.Office.Interop.Access.Dao.Recordset)
        If rs Is Nothing Then Exit Sub
        Try
            rs.Close()
        Catch
        End Try
        Try
            System.Runtime.InteropServices.Marshal.FinalReleaseComObject(rs)
        Catch
        End Try
        rs = Nothing
    End Sub

    Public Sub dmCloseAllGlobalDaoMyTable()
        ' Resume Next keeps one failing variable from stopping the cleanup of the rest.
        On Error Resume Next
        SafeCloseDAO(Mytable)
        SafeCloseDAO(Mytable1)
        SafeCloseDAO(Mytable2)
        SafeCloseDAO(Mytable3)
        SafeCloseDAO(Mytable4)
        SafeCloseDAO(Mytable5)
        SafeCloseDAO(Mytable6)
        SafeCloseDAO(Mytable7)
        SafeCloseDAO(mytable9)
        SafeCloseDAO(Mytable10)
        SafeCloseDAO(mytable11)
        SafeCloseDAO(Mytable12)
        SafeCloseDAO(Mytable13)
        SafeCloseDAO(Mytable8)
        SafeCloseDAO(Mytable17)
        SafeCloseDAO(Mytable18)
        SafeCloseDAO(Mytable19)
        SafeCloseDAO(Mytable20)
        SafeCloseDAO(Mytable29)
        SafeCloseDAO(Mytable30)
        SafeCloseDAO(Mytable31)
        SafeCloseDAO(Mytable32)
        SafeCloseDAO(Mytable33)
        SafeCloseDAO(Mytable34)
        SafeCloseDAO(Mytable40)
        SafeCloseDAO(Mytable50)
        SafeCloseDAO(Mytable51)
        SafeCloseDAO(Mytable52)
        SafeCloseDAO(Mytable70)
        SafeCloseDAO(Mytable80)
        SafeCloseDAO(Mytable80)
        SafeCloseDAO(Mytable81)
        SafeCloseDAO(Mytable82)
        SafeCloseDAO(Mytable83)
        SafeCloseDAO(Mytable84)
        SafeCloseDAO(Mytable85)
        SafeCloseDAO(Mytable86)
        SafeCloseDAO(Mytable87)
        SafeCloseDAO(Mytable88)
        SafeCloseDAO(Mytable89)
        SafeCloseDAO(Mytable301)
        SafeCloseDAO(Mytable302)
        SafeCloseDAO(Mytable303)
        SafeCloseDAO(Mytable304)
        SafeCloseDAO(Mytable305)
        SafeCloseDAO(Mytable306)
        SafeCloseDAO(Mytable307)
        SafeCloseDAO(Mytable308)
        SafeCloseDAO(Mytable309)
        SafeCloseDAO(Mytable310)
        SafeCloseDAO(Mytable311)
        SafeCloseDAO(Mytable312)
        SafeCloseDAO(Mytable313)
        SafeCloseDAO(Mytable314)
        SafeCloseDAO(Mytable315)
        SafeCloseDAO(Mytable317)
        SafeCloseDAO(Mytable319)
        SafeCloseDAO(Mytable321)
        SafeCloseDAO(Mytable323)
        SafeCloseDAO(Mytable325)
        SafeCloseDAO(Mytable327)
        SafeCloseDAO(Mytable328)
        SafeCloseDAO(Mytable329)
        SafeCloseDAO(Mytable330)
        SafeCloseDAO(Mytable331)
        SafeCloseDAO(Mytable332)
        SafeCloseDAO(Mytable333)
        SafeCloseDAO(Mytable334)
        SafeCloseDAO(Mytable335)
        SafeCloseDAO(Mytable340)
        SafeCloseDAO(Mytable341)
        SafeCloseDAO(Mytable342)
        SafeCloseDAO(Mytable33111)
        SafeCloseDAO(Mytable33112)
        SafeCloseDAO(Mytable701)
        SafeCloseDAO(mytable888)
        SafeCloseDAO(Mytable889)
        SafeCloseDAO(Mytable890)
        SafeCloseDAO(Mytable891)
        SafeCloseDAO(Mytable900)
        SafeCloseDAO(Mytable901)
        SafeCloseDAO(Mytable970)
        SafeCloseDAO(Mytable980)
        SafeCloseDAO(Mytable990)
        SafeCloseDAO(Mytable100)
        SafeCloseDAO(Mytable1000)
        SafeCloseDAO(Mytable1001)
        SafeCloseDAO(Mytable1002)
        SafeCloseDAO(Mytable1003)
        SafeCloseDAO(Mytable1004)
        SafeCloseDAO(Mytable1101)
        SafeCloseDAO(Mytable1102)
        SafeCloseDAO(Mytable1201)
        SafeCloseDAO(Mytable1202)
        SafeCloseDAO(Mytable1300)
        SafeCloseDAO(Mytable1301)
        SafeCloseDAO(Mytable1500)
        SafeCloseDAO(Mytable1600)
        SafeCloseDAO(Mytable3101)
        SafeCloseDAO(Mytable3102)
        SafeCloseDAO(Mytable3103)
        SafeCloseDAO(Mytable3104)
        SafeCloseDAO(Mytable3105)
        SafeCloseDAO(Mytable3106)
        SafeCloseDAO(Mytable3107)
        SafeCloseDAO(Mytable3108)
        SafeCloseDAO(Mytable3109)
        SafeCloseDAO(Mytable3110)
        SafeCloseDAO(Mytable4101)
        SafeCloseDAO(Mytable4102)
        SafeCloseDAO(Mytable4103)
        SafeCloseDAO(Mytable4104)
        SafeCloseDAO(Mytable4105)
        SafeCloseDAO(Mytable4106)
        SafeCloseDAO(Mytable6001)
        SafeCloseDAO(Mytable6002)
        SafeCloseDAO(Mytable6003)
        SafeCloseDAO(Mytable6005)
        SafeCloseDAO(Mytable6007)
        SafeCloseDAO(Mytable6008)
        SafeCloseDAO(Coupon1)
        SafeCloseDAO(Coupon2)
        SafeCloseDAO(Coupon3)
        SafeCloseDAO(Coupon4)
        SafeCloseDAO(MyYear1)
        SafeCloseDAO(MyYear2)
        SafeCloseDAO(Mytablebvat)
        SafeCloseDAO(mytempadj)
        SafeCloseDAO(mytemp)

        ' After the releases, each shared recordset variable is reset, so an Is Nothing test on
        ' any of them reports it as closed.
        Mytable = Nothing
        Mytable1 = Nothing
        Mytable2 = Nothing
        Mytable3 = Nothing
        Mytable4 = Nothing
        Mytable5 = Nothing
        Mytable6 = Nothing
        Mytable7 = Nothing
        mytable9 = Nothing
        Mytable10 = Nothing
        mytable11 = Nothing
        Mytable12 = Nothing
        Mytable13 = Nothing
        Mytable8 = Nothing
        Mytable17 = Nothing
        Mytable18 = Nothing
        Mytable19 = Nothing
        Mytable20 = Nothing
        Mytable29 = Nothing
        Mytable30 = Nothing
        Mytable31 = Nothing
        Mytable32 = Nothing
        Mytable33 = Nothing
        Mytable34 = Nothing
        Mytable40 = Nothing
        Mytable50 = Nothing
        Mytable51 = Nothing
        Mytable52 = Nothing
        Mytable70 = Nothing
        Mytable80 = Nothing
        Mytable81 = Nothing
        Mytable82 = Nothing
        Mytable83 = Nothing
        Mytable84 = Nothing
        Mytable85 = Nothing
        Mytable86 = Nothing
        Mytable87 = Nothing
        Mytable88 = Nothing
        Mytable89 = Nothing
        Mytable301 = Nothing
        Mytable302 = Nothing
        Mytable303 = Nothing
        Mytable304 = Nothing
        Mytable305 = Nothing
        Mytable306 = Nothing
        Mytable307 = Nothing
        Mytable308 = Nothing
        Mytable309 = Nothing
        Mytable310 = Nothing
        Mytable311 = Nothing
        Mytable312 = Nothing
        Mytable313 = Nothing
        Mytable314 = Nothing
        Mytable315 = Nothing
        Mytable317 = Nothing
        Mytable319 = Nothing
        Mytable321 = Nothing
        Mytable323 = Nothing
        Mytable325 = Nothing
        Mytable327 = Nothing
        Mytable328 = Nothing
        Mytable329 = Nothing
        Mytable330 = Nothing
        Mytable331 = Nothing
        Mytable332 = Nothing
        Mytable333 = Nothing
        Mytable334 = Nothing
        Mytable335 = Nothing
        Mytable340 = Nothing
        Mytable341 = Nothing
        Mytable342 = Nothing
        Mytable33111 = Nothing
        Mytable33112 = Nothing
        Mytable701 = Nothing
        mytable888 = Nothing
        Mytable889 = Nothing
        Mytable890 = Nothing
        Mytable891 = Nothing
        Mytable900 = Nothing
        Mytable901 = Nothing
        Mytable970 = Nothing
        Mytable980 = Nothing
        Mytable990 = Nothing
        Mytable100 = Nothing
        Mytable1000 = Nothing
        Mytable1001 = Nothing
        Mytable1002 = Nothing
        Mytable1003 = Nothing
        Mytable1004 = Nothing
        Mytable1101 = Nothing
        Mytable1102 = Nothing
        Mytable1201 = Nothing
        Mytable1202 = Nothing
        Mytable1300 = Nothing
        Mytable1301 = Nothing
        Mytable1500 = Nothing
        Mytable1600 = Nothing
        Mytable3101 = Nothing
        Mytable3102 = Nothing
        Mytable3103 = Nothing
        Mytable3104 = Nothing
        Mytable3105 = Nothing
        Mytable3106 = Nothing
        Mytable3107 = Nothing
        Mytable3108 = Nothing
        Mytable3109 = Nothing
        Mytable3110 = Nothing
        Mytable4101 = Nothing
        Mytable4102 = Nothing
        Mytable4103 = Nothing
        Mytable4104 = Nothing
        Mytable4105 = Nothing
        Mytable4106 = Nothing
        Mytable6001 = Nothing
        Mytable6002 = Nothing
        Mytable6003 = Nothing
        Mytable6005 = Nothing
        Mytable6007 = Nothing
        Mytable6008 = Nothing
        Coupon1 = Nothing
        Coupon2 = Nothing
        Coupon3 = Nothing
        Coupon4 = Nothing
        MyYear1 = Nothing
        MyYear2 = Nothing
        Mytablebvat = Nothing
        mytempadj = Nothing
        mytemp = Nothing
    End Sub
    ''' <summary>
    ''' Sets the SYNCFIELDMATCH parameter to 1. It inserts the row when none exists and updates it
    ''' otherwise, so repeated calls add no further rows.
    ''' </summary>
    Public Sub asUpdateParameter2ForOrderAppFlat()
        Dim con As New OleDb.OleDbConnection
        con.ConnectionString() = pms.ADOStrcnn
        con.Open()
        Dim strq As String = "SELECT * FROM PARAMETER2 WHERE FIELDNAME1='" & "SYNCFIELDMATCH" & "'"
        Dim dt As New DataTable
        Using da As New OleDb.OleDbDataAdapter(strq, con)
            da.Fill(dt)
        End Using
        If dt.Rows.Count = 0 Then
            strq = "INSERT INTO PARAMETER2 (FIELDNAME1,FIELDVALUE1)" & "VALUES('" & "SYNCFIELDMATCH" & "'," & "1" & ")"
        Else
            strq = "UPDATE PARAMETER2 SET FIELDVALUE1" & "=" & 1 & " WHERE FIELDNAME1='" & "SYNCFIELDMATCH" & "'"
        End If
        Using rs As New OleDb.OleDbCommand(strq, con)
            rs.ExecuteNonQuery()
        End Using
        con.Close()
    End Sub
    ''' <summary>
    ''' Returns True when a tax plan with this exact name exists for the given kind. The taxplan
    ''' table is loaded once into dtMaster_TAXPlan and reused, and is reloaded while it has no rows.
    ''' </summary>
    Public Function dmValidateTaxPlan(ByRef taxplanTp As taxplanType, ByVal taxplan As String)
        If dtMaster_TAXPlan Is Nothing Then
            dtMaster_TAXPlan = New DataTable
            dtMaster_TAXPlan.TableName() = "pmsTaxPlan"
            dtMaster_TAXPlan = pmsFillDataTable("select * from taxplan", ADOStrcnn)
        End If
        If dtMaster_TAXPlan.Rows.Count = 0 Then
            dtMaster_TAXPlan.Clear()
            dtMaster_TAXPlan = New DataTable
            dtMaster_TAXPlan.TableName() = "pmsTaxPlan"
            dtMaster_TAXPlan = pmsFillDataTable("select * from taxplan", ADOStrcnn)
        End If
        Dim dr() As System.Data.DataRow
        ' Single quotes are doubled for the filter, so a name A'B becomes 'A''B', and the enum
        ' goes in as its number, so purchase gives applicablefor=2.
        dr = dtMaster_TAXPlan.Select("taxname='" & Replace(taxplan, "'", "''") & "' and applicablefor=" & taxplanTp & "")
        If dr.Length > 0 Then
            dmValidateTaxPlan = True
        Else
            dmValidateTaxPlan = False
        End If
    End Function
    ''' <summary>
    ''' Hands the file to the shell's print verb, so the program registered for its file type prints
    ''' it on the default printer. The window show flag is 0 and the return value is not checked, so
    ''' the caller gets no signal if printing fails.
    ''' </summary>
    Public Sub PrintWithDefaultPrinter(filePath As String)
        ShellExecute(IntPtr.Zero, "print", filePath, Nothing, Nothing, 0)
    End Sub
    Function FileLastModifiedYear(FilePath As String, LastModifiedYear As Integer) As Boolean
        If System.IO.File.Exists(FilePath) Then
            If System.IO.File.GetLastWriteTime(FilePath).Year >= LastModifiedYear Then
                Dim fileExeProductVersion = System.Diagnostics.FileVersionInfo.GetVersionInfo(FilePath)
                Dim productVersion As String = fileExeProductVersion.FileVersion
                Dim testversion As Version = New Version(fileExeProductVersion.FileVersion)
                Dim testTargetversion As Version = New Version("1.0.0.0")

                If testversion > testTargetversion Then
                    FileLastModifiedYear = True
                Else
                    FileLastModifiedYear = False
                End If
            Else
                FileLastModifiedYear = False
            End If
        Else
        End If
    End Function
    ''' <summary>
    ''' Reports whether another process holds the Access file exclusively by trying a shared open. A
    ''' path without .accdb gets the extension appended, so C:\x\db becomes C:\x\db.accdb, and a
    ''' non-empty password is added to the connection string.
    ''' </summary>
    Public Function IsAccessDbOpenExclusive(ByVal dbPath As String, Optional ByVal password As String = "") As Boolean
        If Not dbPath.ToLower.Contains(".accdb") Then dbPath += ".accdb"
        Dim connStr As String =
           $"Provider=Microsoft.ACE.OLEDB.12.0;Data Source={dbPath};Persist Security Info=False;Mode=Share Deny None;"

        If Not String.IsNullOrEmpty(password) Then _
           connStr &= $"Jet OLEDB:Database Password={password};"

        Try
            Using conn As New OleDb.OleDbConnection(connStr)
                conn.Open()
            End Using
            Return False             'open succeeded -> no exclusive lock
        Catch ex As OleDb.OleDbException
            If ex.Errors.Cast(Of OleDb.OleDbError)().Any(Function(er) er.NativeError = 3051) Then
                Return True          'locked -> someone else is exclusive
            Else
                Throw                'any other problem
            End If
        End Try
    End Function
    ''' <summary>
    ''' Parses a day-month-year string made only of digits. Eight digits split into two for the day,
    ''' two for the month and four for the year; seven split as one, two and four; six split as one,
    ''' one and four.
    ''' </summary>
    Function dateDDMMYYYY(ByVal DDMMYYYY As String) As Date
        On Error GoTo err
        Dim myDate As Date
        Dim DDD As String = Trim(DDMMYYYY)
        ' Non-numeric text, any other length, or a runtime error leaves the function returning the
        ' default Date value.
        If Not IsNumeric(DDD) Then Exit Function
        Dim DD As Integer
        Dim MM As Integer
        Dim YYYY As Integer
        Select Case Len(DDD)
            Case 8
                DD = Left(DDD, 2)  'dd
                MM = Mid(DDD, 3, 2)  'mm
                YYYY = Right(DDD, 4)  'yyyy
            Case 7
                DD = Left(DDD, 1)  'd
                MM = Mid(DDD, 2, 2)  ' mm
                YYYY = Right(DDD, 4)  'yyyy
            Case 6
                DD = Left(DDD, 1) 'd
                MM = Mid(DDD, 2, 1)  'm
                YYYY = Right(DDD, 4)  'yyyy
            Case Else
                Exit Function
        End Select
        ' DateSerial rolls out-of-range parts over, so a month of 13 becomes January of the
        ' following year.
        myDate = DateSerial(YYYY, MM, DD)
        dateDDMMYYYY = myDate.Date
        Exit Function
err:
    End Function
    ''' <summary>
    ''' Reads the CASHBILLINGDISABLEINSALETOUT parameter and returns True when cash billing is
    ''' turned off for this form: a value of 1 affects FORM3, 2 affects FORM1101, and 3 affects
    ''' both. Only the first matching row is used. Any other form, or no row at all, gives False,
    ''' and a form that is not a Control fails the cast.
    ''' </summary>
    Function CashBillingDisable(form As Object) As Boolean
        Dim rows() As DataRow
        Dim row As DataRow
        Dim frmName As String = ""
        Dim frmValue As String = ""
        CashBillingDisable = False
        rows = GetParameter2DataTable("FieldName1='CASHBILLINGDISABLEINSALETOUT'", False, 0, False)
        If rows.Length > 0 Then
            row = rows(0)
            frmName = CType(form, System.Windows.Forms.Control).Name.ToUpper
            frmValue = row.Item("FieldValue1").ToString
            If frmName = "FORM3" Then
                If frmValue = "1" OrElse frmValue = "3" Then
                    CashBillingDisable = True
                End If
            ElseIf frmName = "FORM1101" Then
                If frmValue = "2" OrElse frmValue = "3" Then
                    CashBillingDisable = True
                End If
            End If
        End If
    End Function
End Module
