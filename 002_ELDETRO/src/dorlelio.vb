' Opens the application's main Access data file and its companion databases at startup, and tries
' to recover when the open fails. Dbopen1 releases every global DAO, ADO and OleDb handle and then
' runs the companion copy routines with existence checks. When the data file needs its fields
' checked, it rebuilds the schema and, later, the link tables. It then builds a connection string
' for each file, checks each companion database against the main one, and opens the main file
' through DAO, ADO and OleDb. Errors jump to Err_Renamed, which goes back to the TYPEPASS or
' CLOSE_CONNECTION labels, or repairs the file and resumes.
Imports System.IO
Imports ADODB
Imports System.Data.OleDb
Imports Microsoft.Office
Imports Microsoft.Office.Interop.Access
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.VisualBasic.Compatibility
Imports System.Web.Script.Serialization
Imports System.Data.SqlClient

Partial Module pms

    Public Sub Dbopen1()
        ' Until the handler is set to Err_Renamed before the DAO open, errors here are ignored.
        ' The one exception is the stretch after On Error GoTo 0 inside the field-check block,
        ' where errors go up to the caller.
        On Error Resume Next
        Dim FILEDELHN As String = fileName
        Dim COMPACT As Integer = 0
        Dim TRG As String = ""
        Dim REP As String = ""
        Dim SRC As String = ""
        Dim dbname As String = ""
        Dim QUERY As String
        Dim vQuery As String
        Dim QUERY1 As String
        Dim QUERY2 As String
        Dim mm As Integer
        Dim pass As String = ""
        Dim IsDataFieldNeedToCheck As Boolean = False

' The 3031 error case jumps back to this label, so the whole startup runs again. Every global
' handle is closed and both DAO engines are replaced, so no stale handle survives into the new
' attempt.
CLOSE_CONNECTION:
        On Error Resume Next
        CloseGlobalDaoHandles()
        SafeCloseAdoConnection(G_Con)
        SafeCloseOleDbConnection(G_con1)
        SafeCloseAdoConnection(G_Con2)
        ResetDefaultDaoEngine()
        ResetAccessDaoEngine()
        DAODBEngine_definst = New Dao.DBEngine
        AccessApplication_definst = New Dao.DBEngine

        ' For this first check an existing .mdb is enough, but the later check on the main file
        ' accepts only the .accdb.
        If File.Exists(fileName & ".accdb") = False Then
            If File.Exists(fileName & ".mdb") = False Then
                MsgBox("Data File Not Found! Please check the file" & vbNewLine & fileName & ".accdb", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
                End
            End If
        End If
        ' Each copy routine runs before the existence check that follows it. A missing File2 ends
        ' the program, while a missing file4, tax or tmp database only shows a warning. The
        ' FileMfg check does nothing either way.
        CopyVatDatabaseMain(0)

        If File.Exists(File2 & ".accdb") = False Then
            MsgBox("Data File Not Found! Please check the file" & vbNewLine & File2 & ".accdb", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
            End
        End If
        CopyUrDatabaseMain(0)
        If File.Exists(file4 & ".accdb") = False Then
            MsgBox("Data File Not Found! Please check the file" & vbNewLine & file4 & ".accdb", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
        End If
        CopyTaxDatabaseMain(0)
        If File.Exists(fileTaxDB & ".accdb") = False Then
            MsgBox("Data File Not Found! Please check the file" & vbNewLine & fileTaxDB & ".accdb", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
        End If
        JK_CopyMfgDatabaseMain(0)
        If File.Exists(FileMfg & ".accdb") = False Then
        End If
        JK_CopyTmpDatabaseMain(0)
        If File.Exists(fileTmp & ".accdb") = False Then
            MsgBox("Data File Not Found! Please check the file" & vbNewLine & fileTmp & ".accdb", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
        End If


        ' The field comparison is skipped when RunFromNode is set. Its result also decides whether
        ' the link tables are rebuilt once the database is open.
        If RunFromNode = False Then
            IsDataFieldNeedToCheck = FieldMatchLessK(WArea & "\st_pmsw", fileName)
        End If
        If IsDataFieldNeedToCheck Then
            fnRemoveUnusedColumn()
            ManipulateAndDeleteLrDispatchTable()

            ' The handles are closed and the engines reset again before CopyDbStart(True). The
            ' startup caches for the data file are then cleared, so the password and connection
            ' string below are read fresh.
            On Error Resume Next
            Db = Nothing
            If Not G_Con Is Nothing Then
                If G_Con.State <> ADODB.ObjectStateEnum.adStateClosed Then
                    G_Con.Close()
                End If
            End If
            If Not G_con1 Is Nothing Then
                If G_con1.State <> ConnectionState.Closed Then
                    G_con1.Close()
                End If
            End If

            If Not G_Con2 Is Nothing Then
                If G_Con2.State <> ADODB.ObjectStateEnum.adStateClosed Then
                    G_Con2.Close()
                End If
            End If
            ResetDefaultDaoEngine()
            ResetAccessDaoEngine()
            On Error GoTo 0

            CopyDbStart(True)
            JK_InvalidateStartupDatabaseCaches(fileName & ".accdb")

            ADOStrcnn = JK_BuildAccdbConnectionString(fileName & ".accdb", JK_GetRuntimeAccdbPassword(fileName & ".accdb", D_pwd), "")
            asUpdateParameter2ForOrderAppFlat()
        End If


        If File.Exists(fileName & ".accdb") = False Then
            MsgBox("Data File Not Found! Please check the file" & vbNewLine & fileName & ".accdb", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
            End
        End If

        Dim MsAccPwdName As String
' The -2147217843 error case jumps back here. D_pwd is passed in and then overwritten with the
' result, so each retry starts from the password resolved last.
TYPEPASS:
        MsAccPwdName = JK_GetRuntimeAccdbPassword(fileName & ".accdb", D_pwd)

        D_pwd = MsAccPwdName
        ADOStrcnn = JK_BuildAccdbConnectionString(fileName & ".accdb", MsAccPwdName, "")
        ' Each companion database gets its own password lookup, with the current D_pwd passed in.
        ADOStrcnn3 = JK_BuildAccdbConnectionString(File2 & ".accdb", JK_GetRuntimeAccdbPassword(File2 & ".accdb", D_pwd), "")
        ADOStrcnn4 = JK_BuildAccdbConnectionString(file4 & ".accdb", JK_GetRuntimeAccdbPassword(file4 & ".accdb", D_pwd), "")
        ADOStrcnn5_TaxDB = JK_BuildAccdbConnectionString(fileTaxDB & ".accdb", JK_GetRuntimeAccdbPassword(fileTaxDB & ".accdb", D_pwd), "")
        PmsConMfg = JK_BuildAccdbConnectionString(FileMfg & ".accdb", JK_GetRuntimeAccdbPassword(FileMfg & ".accdb", D_pwd), "")
        PmsConTmp = JK_BuildAccdbConnectionString(fileTmp & ".accdb", JK_GetRuntimeAccdbPassword(fileTmp & ".accdb", D_pwd), "")
        vatConStr = JK_BuildAccdbConnectionString(WArea & "\" & asVatDbName() & ".accdb", JK_GetRuntimeAccdbPassword(WArea & "\" & asVatDbName() & ".accdb", D_pwd), "")
        vQuery = "DSN=MS Access Database;DBQ=accdb;FIL=RedISAM;UID=Admin;PWD=" & pms.D_pwd & ";"
        Dim res As Integer
        ' When ConfigApp returns 1, open files are closed and the program ends.
        res = PmsUtl.ConfigApp()
        If res = 1 Then
            FileClose()
            End

        End If

        ' Each companion connection string is checked against the main one. A failed check only
        ' shows a warning, except for the tax database. There, a Yes answer (1) runs tax account
        ' preparation and clears the tax file's caches. retH holds the message text first and then
        ' the button result.
        Dim parentCheckType As New JK_DataBaseParentCheck
        Dim tStyle As New TextStylejk
        Dim retH As Object
        tStyle.TextAlign = ContentAlignment.MiddleLeft
        If parentCheckType.JK_CheckParentNodeIsValid(ADOStrcnn, ADOStrcnn3) = False Then
            ' The message uses the part of the path after the last backslash. For example, File2
            ' "D:\data\abc" is shown as "ABC.accdb".
            retH = "  " & File2.Substring(File2.LastIndexOf("\") + 1).ToUpper & ".accdb is not a valid database for " & vbNewLine & "  " & rCmpName.ToUpper
            retH = ShowCustomeMsgBoxJK(retH, "&Ok", "DataBase Parent Check", "", "1", JK_ModCustomeMsgBox.enmMsgBoxStyle.MsgWarning, 0, tStyle, Nothing, "", False, 3)
        End If
        If parentCheckType.JK_CheckParentNodeIsValid(ADOStrcnn, ADOStrcnn4) = False Then
            retH = "  " & file4.Substring(file4.LastIndexOf("\") + 1).ToUpper & ".accdb is not a valid database for " & vbNewLine & "  " & rCmpName.ToUpper
            retH = ShowCustomeMsgBoxJK(retH, "&Ok", "DataBase Parent Check", "", "1", JK_ModCustomeMsgBox.enmMsgBoxStyle.MsgWarning, 0, tStyle, Nothing, "", False, 3)

        End If
        If parentCheckType.JK_CheckParentNodeIsValid(ADOStrcnn, ADOStrcnn5_TaxDB) = False Then
            retH = "  " & fileTaxDB.Substring(fileTaxDB.LastIndexOf("\") + 1).ToUpper & ".accdb is not a valid database for " & vbNewLine & "  " & rCmpName.ToUpper & vbNewLine & vbNewLine & "  To overcome from this problem would you like to perform" & vbNewLine & "  Tax Account Preparation."
            retH = ShowCustomeMsgBoxJK(retH, "&Yes,&No", "DataBase Parent Check", "", "1", JK_ModCustomeMsgBox.enmMsgBoxStyle.MsgWarning, 0, tStyle, Nothing, "", False, 3)
            If retH = 1 Then
                JK_CopyDbForTaxAcDetailsTable(True, MDIForm1, False, 0)
                JK_InvalidateStartupDatabaseCaches(fileTaxDB & ".accdb")
            End If
        End If

        If parentCheckType.JK_CheckParentNodeIsValid(ADOStrcnn, PmsConMfg) = False Then
            retH = "  " & FileMfg.Substring(FileMfg.LastIndexOf("\") + 1).ToUpper & ".accdb is not a valid database for " & vbNewLine & "  " & rCmpName.ToUpper
            retH = ShowCustomeMsgBoxJK(retH, "&Ok", "DataBase Parent Check", "", "1", JK_ModCustomeMsgBox.enmMsgBoxStyle.MsgWarning, 0, tStyle, Nothing, "", False, 3)
        End If
        If parentCheckType.JK_CheckParentNodeIsValid(ADOStrcnn, PmsConTmp) = False Then
            retH = "  " & fileTmp.Substring(fileTmp.LastIndexOf("\") + 1).ToUpper & ".accdb is not a valid database for " & vbNewLine & "  " & rCmpName.ToUpper
            retH = ShowCustomeMsgBoxJK(retH, "&Ok", "DataBase Parent Check", "", "1", JK_ModCustomeMsgBox.enmMsgBoxStyle.MsgWarning, 0, tStyle, Nothing, "", False, 3)
        End If
        parentCheckType = Nothing




        ' From here on, every error goes to Err_Renamed, which sorts it by error number.
        On Error GoTo Err_Renamed
        ' When there is no password, the connect string is empty. Otherwise it is ";pwd=" followed
        ' by the password.
        Db = DAODBEngine_definst.Workspaces(0).OpenDatabase(fileName & ".accdb", False, False, If(MsAccPwdName = "", "", ";pwd=" & MsAccPwdName))


        ' These table-type recordsets are stored in module fields, and this routine does not close
        ' them.
        Mytable970 = Db.OpenRecordset("mdi_menu", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable328 = Db.OpenRecordset("parameter", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1000 = Db.OpenRecordset("company", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable100 = Db.OpenRecordset("config", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable341 = Db.OpenRecordset("BillSeries", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable3 = Db.OpenRecordset("party", Dao.RecordsetTypeEnum.dbOpenTable)

        ' Only a stored max of 500 or less is raised by 400. For example, 300 becomes 700 and 500
        ' becomes 900, while 501 stays as it is.
        If Mytable100.Fields("max").Value <= 500 Then
            Mytable100.Edit()
            Mytable100.Fields("max").Value = Mytable100.Fields("max").Value + 400
            Mytable100.Update()
        End If


        ' G_Con is opened before EnsureSaleAllowExemptedProdForRegisterPartyPara and
        ' OperatorAddStart run, and G_con1 is opened after them.
        G_Con = New ADODB.Connection

        G_Con.Open(ADOStrcnn)
        EnsureSaleAllowExemptedProdForRegisterPartyPara("")

        PmsUtl.OperatorAddStart()
        G_con1 = New OleDb.OleDbConnection(ADOStrcnn)
        G_con1.Open()
        UseReportDateUniv = False


        ' The link tables are rebuilt only when the fields were checked above. A progress bar is
        ' shown during the rebuild and closed at the end.
        If RunFromNode = False AndAlso IsDataFieldNeedToCheck = True Then

            JK_ShowProgressbar("Copy Data", "Link Table Updating...", Nothing, 0, 0, "Wait for a while.", False)
            JK_ReSetProgressbar("Copy Data", "Link Table Updating...", 0, 0, "Wait for a while.", -1)

            CreateIndexForTaxAcDetailsTable()
            CreateLinkTablejk()
            Dim StrErrmsg As String = String.Empty
            ' A failed link repair is only logged, and startup continues.
            If JK_RepairAndVerifyDorlelioUrLinks(fileName, file4, StrErrmsg) = False Then
                GlobalErrorHandler.LogMessage(StrErrmsg, "Dbopen PMSUR link maintenance", "dorlelio.vb")
            End If
            JK_CreateLinkTableForTmp()
            JK_CreateLinkTableForMFG()
            ' DoEvents lets the progress bar repaint before the message changes.
            System.Windows.Forms.Application.DoEvents()
            JK_ReSetProgressbar("Copy Data", "Preparing printing setting...", 0, 0, "Wait for a while.", -1)

            Dim crUpdate As New JK_CrystalConfigurationUpdation
            crUpdate.CopyCrystal13SettingRecord()
            crUpdate.CopyMasterRecord(False)
            JK_CloseProgressbar()
        Else
            ' Without the link rebuild, only CopyMasterRecord runs, with True instead of False.
            Dim crUpdate As New JK_CrystalConfigurationUpdation
            crUpdate.CopyMasterRecord(True)
        End If

        Exit Sub


Err_Renamed:
        ' The error description is shown for every error before the number is checked.
        MsgBox(Err.Description, MsgBoxStyle.Information)
        Select Case Err.Number

            Case -2147217843
                GoTo TYPEPASS

            Case 3031
                Sk_ModCompanyInfo.VerPass(0, "ACCDB")
                GoTo CLOSE_CONNECTION
            Case 3343
                ' The Access lock files in WArea are deleted before the repair, and a True result
                ' from the free-space check ends the program.
                If Dir(WArea & "\*.ldb") <> "" Then
                    Kill(WArea & "\*.ldb")
                End If
                If Dir(WArea & "\*.laccdb") <> "" Then
                    Kill(WArea & "\*.laccdb")
                End If


                If PmsUtl.FreeDriveSpace("") = True Then
                    MsgBox("Not Enough Disk Space " & vbCr & "Please Delete Extra Files than Restart Program ", MsgBoxStyle.OkOnly)
                    End
                End If
                SRC = fileName

                dbname = ""
                ' The loop scans backward for the last backslash. For example, "C:\d\abc" gives
                ' dbname "abc". With no backslash, dbname stays empty.
                For mm = SRC.Length To 1 Step -1
                    If Mid(SRC, mm, 1) = "\" Then
                        dbname = Mid(SRC, mm + 1)
                        Exit For
                    End If
                Next
                Dim msOfficeVersion As Integer = asGetMSOfficeVersion()

                pass = JK_GetRuntimeAccdbPassword(fileName & ".accdb", D_pwd)
                ' The backup name joins day, month, hour, minute and second without padding. For
                ' example, day 5, month 3, 14:07:09 gives "ba" plus dbname plus "_5314 79" without
                ' the space, that is "_531479".
                TRG = WArea & "\ba" & dbname.Trim & "_" & Day(Today).ToString.Trim & Month(Today).ToString.Trim & Hour(TimeOfDay).ToString.Trim & Minute(TimeOfDay).ToString.Trim & Second(TimeOfDay).ToString.Trim & ".accdb"
                FileCopy(fileName & ".accdb", TRG)
                ' The label Err_Renamed1 is reached both by falling through and by a failure
                ' during the repair.
                On Error GoTo Err_Renamed1
                ' Below Office version 12, the file is repaired and then compacted with D_pwd.
                ' Otherwise it is compacted with the looked-up password and an explicit locale
                ' string. In both branches COMPACT becomes 1 only after compaction returns. The
                ' original is then renamed to a backup, and temp.accdb takes its place.
                If msOfficeVersion < 12 Then
                    COMPACT = 0
                    AccessApplication_definst.RepairDatabase(fileName & ".accdb")
                    AccessApplication_definst.CompactDatabase(fileName & ".accdb", WArea & "\temp.accdb", , , ";pwd=" & D_pwd)
                    COMPACT = 1
                    REP = WArea & "\ba" & dbname.Trim & "_" & Day(Today).ToString.Trim & Month(Today).ToString.Trim & Hour(TimeOfDay).ToString.Trim & Minute(TimeOfDay).ToString.Trim & Second(TimeOfDay).ToString.Trim & ".accdb"
                    Rename(fileName & ".accdb", REP)
                    Rename(WArea & "\temp.accdb", fileName & ".accdb")
                Else
                    COMPACT = 0
                    AccessApplication_definst.CompactDatabase(fileName & ".accdb", WArea & "\temp.accdb", ";LANGID=0x0409;CP=1252;COUNTRY=0", , ";pwd=" & pass)
                    COMPACT = 1
                    REP = WArea & "\ba" & dbname.Trim & "_" & Day(Today).ToString.Trim & Month(Today).ToString.Trim & Hour(TimeOfDay).ToString.Trim & Minute(TimeOfDay).ToString.Trim & Second(TimeOfDay).ToString.Trim & ".accdb"
                    Rename(fileName & ".accdb", REP)
                    Rename(WArea & "\temp.accdb", fileName & ".accdb")
                End If

Err_Renamed1:
                ' When COMPACT is still 0, compaction did not finish, so the copy taken before the
                ' repair is written back over the data file.
                If COMPACT = 0 Then
                    FileCopy(TRG, fileName & ".accdb")
                End If

                ' After the repair, Mdi_Menu, ReportF6_Menu and ReportF7_Menu must each hold at
                ' least one row. An empty table gets a single row with -1 in one column.
                Dim mInt As Integer
                mInt = 0
                QUERY = "select * from Mdi_Menu"
                Dim TBL As Dao.Recordset = Db.OpenRecordset(QUERY, Dao.RecordsetTypeEnum.dbOpenDynaset)
                mInt = TBL.RecordCount
                If mInt = 0 Then
                    Db.Execute("Insert into Mdi_Menu (sale) values (-1)")
                End If
                If TBL IsNot Nothing Then
                    TBL.Close()
                End If

                mInt = 0
                QUERY1 = "select * from ReportF6_Menu"
                TBL = Db.OpenRecordset(QUERY1, Dao.RecordsetTypeEnum.dbOpenDynaset)
                mInt = TBL.RecordCount
                If mInt = 0 Then
                    Db.Execute("Insert into ReportF6_Menu (Report) values (-1)")
                End If
                If TBL IsNot Nothing Then
                    TBL.Close()
                End If
                mInt = 0
                QUERY2 = "select * from ReportF7_Menu"
                TBL = Db.OpenRecordset(QUERY2, Dao.RecordsetTypeEnum.dbOpenDynaset)
                mInt = TBL.RecordCount
                If mInt = 0 Then
                    Db.Execute("Insert into ReportF7_Menu (MasterCreation) values (-1)")
                End If
                If TBL IsNot Nothing Then
                    TBL.Close()
                End If

                ' An empty company table is seeded from the [master] table in dorlelio.accdb. The
                ' match is on datafile equal to a backslash plus the last path part, so "C:\d\abc"
                ' matches '\abc'.
                mInt = 0
                Dim myQuery As String = "select * FROM [company]"
                TBL = Db.OpenRecordset(myQuery, Dao.RecordsetTypeEnum.dbOpenDynaset)
                mInt = TBL.RecordCount
                If mInt = 0 Then

                    Dim sqlString As String
                    Dim dtFrom As Date
                    Dim dtTo As Date
                    ' The year runs from 1 April to 31 March. When the code runs in February of
                    ' year Y, the range is 1 April of Y-1 to 31 March of Y. When it runs in
                    ' October of year Y, the range is 1 April of Y to 31 March of Y+1.
                    If (Month(Now) < 4) Then
                        dtFrom = "01/04/" & Format(Year(Now) - 1, "####")
                        dtTo = "31/03/" & Format(Year(Now), "####")
                    Else
                        dtFrom = "01/04/" & Format(Year(Now), "####")
                        dtTo = "31/03/" & Format(Year(Now) + 1, "####")
                    End If

                    Dim masterdb As Dao.Database
                    masterdb = DAODBEngine_definst.Workspaces(0).OpenDatabase("dorlelio.accdb", False, False, ";pwd=" & pms.D_pwd)
                    Dim Str() As String = Split(fileName, "\")
                    Dim sqlStr5 As String = "Select * from [master] where datafile='\" & Replace(Str(UBound(Str)), "'", "''") & "'"
                    Dim rsMst As Dao.Recordset = masterdb.OpenRecordset(sqlStr5, Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If rsMst.RecordCount > 0 Then
                        ' The short name is the first five characters of the master name. Dates
                        ' are written in MM/dd/yyyy form between # signs, and prodid is set to 1.
                        sqlString = "Insert into [company]([name],[shortname],companyinfo,[yearfrom],[yearto],[prodid])" & _
                             "values('" & Replace(rsMst.Fields("name").Value & "", "'", "''") & "','" & Replace(Left(rsMst.Fields("name").Value, 5), "'", "''") & "','" & Replace(rsMst.Fields("name").Value & "", "'", "''") & "',#" & Format(dtFrom, "MM/dd/yyyy") & "#,#" & Format(dtTo, "MM/dd/yyyy") & "#,1)"
                        Db.Execute(sqlString)
                    End If
                    If rsMst IsNot Nothing Then
                        rsMst.Close()
                    End If
                    If masterdb IsNot Nothing Then
                        masterdb.Close()
                    End If

                End If
                If TBL IsNot Nothing Then
                    TBL.Close()
                End If
                ' Resume returns to the statement that raised the error being handled, so the
                ' failing open or read runs again against the repaired file.
                Resume
        End Select

        ' For any other error number, the failing statement is skipped after the message, and
        ' startup continues.
        Resume Next
    End Sub

End Module
