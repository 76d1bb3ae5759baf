' Converts a retail-format Jet .mdb branch database into the .accdb layout by copying a blank
' template, pulling data across from the old file for the columns both schemas share, and then
' swapping the files on disk. pmsConvert_PMSR_To_PMSW is the entry point: it stops when an .accdb
' of that name already exists, uses checkIfPMSIsPMSR to test the .mdb, asks the user, runs
' CopyUrDatabaseMain(0) and then CopyDbStart_Reatil. During the conversion three OleDb connections
' stay open together (new .accdb, old .mdb, and the pms.file4 database), and a text log is written
' under the startup OPERATION folder. JK_CopyMfgDatabaseMain separately rebuilds the manufacturing
' database from its start template.
Imports System.IO
Imports System.Data.OleDb
Imports pmsCommonNet4v2.pmsCommonData
Imports pmsCommonNet4v2.pmsCreateBackup

Partial Module Module10

    ''' <summary>
    ''' Performs the conversion. Errors go to ErrHand, which retries, skips or ends the run
    ''' depending on the error, until the table loop switches handlers.
    ''' </summary>
    Public Sub CopyDbStart_Reatil(dbName As String)
        On Error GoTo ErrHand
        If JK_BlockDatabaseCopyAtNode("Retail database upgrade", True) = True Then Exit Sub
        Dim tgtFile As String = String.Empty
        Dim KPathOriginal As String = String.Empty

        KPathOriginal = pms.fileName
        ' The retail start file must be present even though the template actually copied is
        ' st_pmsw.accdb.
        If Not File.Exists(WArea & "\st_pmsr.mdb") Then
            MsgBox("Start File For Retail Not Found. Cannot Re-Arrange File", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
            Exit Sub
        End If


        JK_ShowProgressbar("PMS-Retail Upgradation", "Selected Branch Working On ""PMS-RETAIL"". Upgrading...", , , , "Upgradation May Take Maximum 3 Minutes....")
        ' File.Copy without the overwrite flag throws if the target exists, so any leftover
        ' blank.accdb from an earlier run is removed first.
        If File.Exists(WArea & "\blank.accdb") Then File.Delete(WArea & "\blank.accdb")
        File.Copy(WArea & "\st_pmsw.accdb", WArea & "\blank.accdb")

        ' Kept without an extension because the final rename adds ".accdb" to it.
        tgtFile = WArea + "\blank"

        JK_ReSetProgressbar("PMS-Retail Upgradation", "Selected Branch Working On ""PMS-RETAIL"". Upgrading...", , , "Prepairing..." & vbNewLine & "Upgradation May Take Maximum 3 Minutes....")

        ' Only reports the missing file; opening cn1 below would then fail and be handled by
        ' ErrHand.
        If File.Exists(WArea & "\blank.accdb") = False Then
            MsgBox(WArea & "\blank.accdb not found")
        End If

        Dim connetionString As String
        Dim CN, cn1 As OleDbConnection
        ' cn1 is the new target (ACE provider, D_pwd), CN is the old source .mdb (Jet 4.0,
        ' D_pwdOD) and CN4 is the pms.file4 .accdb that receives INTERNALPARA flags.
        connetionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & WArea & "\blank.accdb;Jet OLEDB:Database Password=" & pms.D_pwd & ";"
        cn1 = New OleDbConnection(connetionString)
        cn1.Open()

        connetionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & WArea & "\" & dbName & ".mdb;Jet OLEDB:Database Password=" & pms.D_pwdOD & ";"
        CN = New OleDbConnection(connetionString)
        CN.Open()

        connetionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & pms.file4 & ".accdb;Jet OLEDB:Database Password=" & pms.D_pwd & ";"
        Dim CN4 As New OleDbConnection(connetionString)
        CN4.Open()

        ' The source product list is loaded once and passed to
        ' asInsertDataInVarietyForPMSRConversion for each copied table.
        Dim dtProduct As New DataTable, daProduct As New OleDbDataAdapter
        daProduct = New OleDbDataAdapter("Select pno1, pname, pack1, pack2 from product", CN)
        daProduct.Fill(dtProduct)
        daProduct.Dispose()

        ' Before anything is changed, the original .mdb is copied to a ".Old" file named from
        ' year, month, day, hour and minute without zero padding. If that name exists, "_1", "_2"
        ' and so on are tried; once "_9" is also taken, _i reaches 11 and the current second is
        ' appended instead.
        If File.Exists(DirectCast(KPathOriginal, String) + ".mdb") Then
            Dim extenstionfile As String = String.Empty
            Dim _i As Int32 = 1
            extenstionfile = WArea + "\" + Year(Today).ToString.Trim + Month(Today).ToString.Trim + DateAndTime.Day(Today).ToString.Trim + Hour(TimeOfDay).ToString.Trim +
            Minute(TimeOfDay).ToString.Trim + ".Old"
            While _i < 11
                If File.Exists(extenstionfile) = True Then
                    extenstionfile = WArea + "\" + Year(Today).ToString.Trim + Month(Today).ToString.Trim + DateAndTime.Day(Today).ToString.Trim + Hour(TimeOfDay).ToString.Trim +
                        Minute(TimeOfDay).ToString.Trim + "_" + _i.ToString + ".Old"
                    _i += 1
                Else
                    Exit While
                End If
            End While
            If _i >= 11 Then
                extenstionfile = WArea + "\" + Year(Today).ToString.Trim + Month(Today).ToString.Trim + DateAndTime.Day(Today).ToString.Trim + Hour(TimeOfDay).ToString.Trim +
                    Minute(TimeOfDay).ToString.Trim + Now.Second.ToString + ".Old"
            End If
            File.Copy(DirectCast(KPathOriginal, String) + ".mdb", extenstionfile)
        End If
        Application.DoEvents()

        JK_ReSetProgressbar("PMS-Retail Upgradation", "Selected Branch Working On ""PMS-RETAIL"". Upgrading...", , , "Fetching Records...." & vbNewLine & "Upgradation May Take Maximum 3 Minutes....")


        Dim dtPSchema As New DataTable, dtBSchema As New DataTable

        Dim restrinctionOn(4) As String
        restrinctionOn(4) = "TABLE"

        Dim _dt As New DataTable
        ' The restriction array is catalog, schema, table name, table type; "TABLE" limits the
        ' list to user tables, leaving out views and system tables.
        _dt = cn1.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
        Dim _dt2 As New DataTable
        _dt2 = CN.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
        Dim dt2 As New DataTable
        Dim intx As Int64 = 0

        ' Builds dtPSchema, one row per column of each target table. The first result is cloned so
        ' that later Merge calls share one structure.
        For Each row As DataRow In _dt.Rows
            dt2 = New DataTable
            dt2 = cn1.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, row("table_name"), Nothing})

            If intx = 0 Then
                dtPSchema = dt2.Clone
                intx += 1
            End If

            dtPSchema.Merge(dt2)

            dt2.Dispose()

        Next

        ' Source columns are fetched in a single unrestricted call covering every table in the old
        ' file.
        dtBSchema = CN.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, Nothing)

        Dim sqlE As String = String.Empty, Totdelit As Integer = 0
        Dim sb As New System.Text.StringBuilder
        sb.Append("PMS-Reatil To PMSW Conversion, Date: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt"))
        sb.AppendLine()
        sb.Append("==============================================================")
        sb.AppendLine()

        intx = 0
        Dim cms As New OleDbCommand
        ' temp3 in the target is emptied before the copy.
        sqlE = "Delete From temp3"
        cms = New OleDbCommand(sqlE, cn1)
        intx = cms.ExecuteNonQuery
        intx = 0
        Dim pk As Integer = 1
        ' Iterates target tables, so source tables with no counterpart in the template are never
        ' copied. The progress total is the target table count.
        For Each row As DataRow In _dt.Rows
            Dim tblName As String = String.Empty
            tblName = row("table_name")

            JK_ReSetProgressbar("PMS-Retail Upgradation", "Selected Branch Working On ""PMS-RETAIL"". Upgrading...", _dt.Rows.Count, pk, "Fetching Data For Table: " & tblName & vbNewLine & "Upgradation May Take Maximum 3 Minutes....")
            pk += 1

            If row("table_type").ToString.ToLower <> "table" Then Continue For
            ' These two tables keep the template's contents and receive no source rows.
            If tblName.ToLower = "statemaster" Or tblName.ToLower = "userlog" Then Continue For

            Dim dvP As New DataView, dvB As New DataView
            ' For these tables the template rows are deleted so that the source rows replace them.
            ' For the two distribution tables, rows with an empty or null recordname are first
            ' deleted from the source .mdb itself through CN.
            If tblName.ToLower = "distributionparameter" Or tblName.ToLower = "distributionpara" Or tblName.ToLower = "nmaster" Or tblName.ToLower = "operatorgroup" Or tblName.ToLower = "festival" Then
                If tblName.ToLower = "distributionparameter" Or tblName.ToLower = "distributionpara" Then
                    sqlE = "Delete From " & tblName & " where iif(recordname is null,'',recordname)=''"
                    cms = New OleDbCommand(sqlE, CN)
                    intx = cms.ExecuteNonQuery
                    Threading.Thread.Sleep(1000)
                    sb.Append(tblName.ToString.PadRight(40) & ": Null Records Deleted: " & intx.ToString)
                    sb.AppendLine()
                    cms.Dispose()

                End If
                sqlE = "Delete from " & tblName
                cms = New OleDbCommand(sqlE, cn1)
                intx = cms.ExecuteNonQuery
                sb.Append(tblName.ToString.PadRight(40) & ": " & ("DEL: " & intx.ToString).PadLeft(20))
                sb.AppendLine()
                cms.Dispose()

            End If
            dvP = dtPSchema.DefaultView
            dvP.RowFilter = "table_name='" & tblName & "'"
            ' Column names are flattened to a string array. Intersect keeps the target's order and
            ' drops names the source lacks; for example, target A,B,C against source B,C,D gives
            ' "B,C", later bracketed as "[B],[C]".
            Dim PFCol As String() = String.Join(",", (From r In dvP.ToTable.Rows Select r("column_name")).ToArray).Split(",")

            dvB = dtBSchema.DefaultView
            dvB.RowFilter = "table_name='" & tblName & "'"
            Dim BFCol As String() = String.Join(",", (From r In dvB.ToTable.Rows Select r("column_name")).ToArray).Split(",")

            Dim CollectAllCol As String = String.Empty
            CollectAllCol = String.Join(",", PFCol.Intersect(BFCol)).Trim

            ' An empty intersection means the table is absent from the source or shares no columns
            ' with it, so it is logged as NA.
            If CollectAllCol = "" Then
                sb.Append(tblName.ToString.PadRight(40) & ": " & ("NA").PadLeft(20))
                sb.AppendLine()
            Else
                CollectAllCol = "[" & CollectAllCol.Replace(",", "],[") & "]"
                ' The bracketed name is what the Select Case below compares against, so its cases
                ' include the brackets.
                tblName = "[" & tblName & "]"
                ' From here on, errors go to replck instead of ErrHand, for the rest of the
                ' procedure, including the steps after this loop.
                On Error GoTo replck
                ' The IN clause with an "[MS Access; PWD=...;DATABASE=...]" connect string lets
                ' the ACE connection read directly from the old .mdb, so each table is copied by
                ' one INSERT ... SELECT rather than row by row.
                sqlE = "Insert into " & tblName & "(" & CollectAllCol & ")  select " & CollectAllCol & " from " & tblName & " IN '' [MS Access; PWD=" + pms.D_pwdOD + ";DATABASE=" & WArea & "\" & dbName & ".mdb  ]"

                cms = New OleDbCommand(sqlE, cn1)
                intx = cms.ExecuteNonQuery
                sb.Append(tblName.Replace("[", "").Replace("]", "").ToString.PadRight(40) & ": " & intx.ToString.PadLeft(20))
                sb.AppendLine()
                Totdelit += intx
                cms.Dispose()

                sqlE = ""

                ' After the copy, ProductPos is filled from a column that depends on the table:
                ' Autonumber, RecPos or AutoInc. Other tables are left unchanged.
                Select Case tblName.ToLower
                    Case "[breakagedetail]", "[shortagedetail]" : sqlE = "update " & tblName & " set ProductPos=Autonumber"
                    Case "[sampledetail]", "[salesreturndetail]", "[toutreturndetail]" : sqlE = "update " & tblName & " set ProductPos=RecPos"
                    Case "[creditdetail]", "[debitdetail]", "[holddetail]", "[packreturndetail]", "[quotationdetail]", "[releasedetail]", "[replaceindetail]",
                        "[replaceoutdetail]", "[surplusdetail]"
                        sqlE = "update " & tblName & " set ProductPos=AutoInc"
                End Select
                If sqlE <> "" Then
                    cms = New OleDbCommand(sqlE, cn1)
                    intx = cms.ExecuteNonQuery

                    sb.Append(tblName.Replace("[", "").Replace("]", "").ToString.PadRight(40) & ": " & intx.ToString.PadLeft(20) & " Records Updated From Other Field To ProductPos")
                    sb.AppendLine()
                    cms.Dispose()
                End If

                ' Receives the bracketed table name, the source product list, both open target
                ' connections and the source connection string; its return value is not used here.
                Dim _dr As Int64 = pmsRetailCommonCode.asInsertDataInVarietyForPMSRConversion(tblName, dtProduct, cn1, CN4, CN.ConnectionString)
            End If
            ' Skips the replck block during normal flow.
            Continue For
' Logs the table with the current intx, which may still hold the count from an earlier statement.
' Resume Next then continues after the statement that failed.
replck:
            sb.Append(tblName.ToString.PadRight(40) & ":  " & intx.ToString.PadLeft(20))
            sb.AppendLine()
            Resume Next
        Next

        ' Runs once after every table has been copied, against the target only.
        pmsRetailCommonCode.makeUnitPlanForRetail(cn1)

        JK_ReSetProgressbar("PMS-Retail Upgradation", "Conversion Almost Completed. Wait...", , , "Some Important Action Are Being Taken." & vbNewLine & "Thanking You.")

        ' Marks the new database as the retail sector (SECTORID 5). This statement's count is the
        ' intx logged further down, since the inserts below do not change intx.
        sqlE = "Update company set sectorname='PHARMA RETAIL', SECTORID=5"
        cms = New OleDbCommand(sqlE, cn1)
        intx = cms.ExecuteNonQuery
        cms.Dispose()

        ' Two flag rows are added to INTERNALPARA in the CN4 database; each run inserts them again
        ' without checking for existing rows.
        sqlE = "INSERT INTO INTERNALPARA(FIELDNAME1,FIELDVALUE1)VALUES('UNITDETAILVER_ONCE',1)"
        Using cmd As New OleDbCommand(sqlE, CN4)
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        End Using

        sqlE = "INSERT INTO INTERNALPARA(FIELDNAME1,FIELDVALUE1)VALUES('AutoMultiUnitStockVerification',1)"
        Using cmd As New OleDbCommand(sqlE, CN4)
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        End Using

        sb.Append("Company Table Update, Sector Name='PHARMA RETAIL' AND SECTORID=5, RECORD AFFECTED: " & intx.ToString)
        sb.AppendLine()
        ' The source and target connections are closed before the renames below.
        cn1.Close()

        CN.Close()

        ' The old .mdb is kept under a timestamped .bak name. The template then takes over the
        ' database name as an .accdb, which is the file whose existence makes
        ' pmsConvert_PMSR_To_PMSW skip a second conversion.
        Rename(pms.fileName & ".mdb", pms.fileName & Year(Today).ToString.Trim + Month(Today).ToString.Trim + DateAndTime.Day(Today).ToString.Trim + Hour(TimeOfDay).ToString.Trim +
               Minute(TimeOfDay).ToString.Trim + ".bak")

        Rename(tgtFile & ".accdb", pms.fileName & ".accdb")

        Dim oldstartMdb As String = String.Empty
        Dim fso As New IWshRuntimeLibrary.FileSystemObjectClass
        oldstartMdb = String.Empty
        ' When both start files exist, start.mdb is moved aside under a name built from its
        ' last-modified date in ddMMyy form.
        If fso.FileExists(WArea & "\st_pmsr.mdb") = True And fso.FileExists(WArea & "\start.mdb") Then
            Dim f As IWshRuntimeLibrary.File = fso.GetFile(WArea & "\start.mdb")
            Dim _date As Date = f.DateLastModified
            f = Nothing
            oldstartMdb = "start" & Format(_date, "ddMMyy") & ".mdb"
            Rename(WArea & "\start.mdb", WArea & "\" & oldstartMdb)
        End If

        sb.Append("==============================================================")
        sb.AppendLine()
        sb.Append("PMS-Retail To PMSW Conversion Completed Successfully")
        sb.AppendLine()
        sb.Append("Total Record Affected: " & Totdelit.ToString)
        sb.AppendLine()

        Dim kdir As String = String.Empty
        kdir = Application.StartupPath & "\OPERATION"
        If Directory.Exists(kdir) = False Then
            Directory.CreateDirectory(kdir)
        End If
        kdir = Application.StartupPath & "\OPERATION\PMSR_To_PMSW_Conversion"
        If Directory.Exists(kdir) = False Then
            Directory.CreateDirectory(kdir)
        End If



        ' The log is named after the database and overwritten on each run, because the append flag
        ' is False.
        kdir = Application.StartupPath & "\OPERATION\PMSR_To_PMSW_Conversion\" & dbName & ".txt"
        My.Computer.FileSystem.WriteAllText(kdir, sb.ToString, False)
        fso = Nothing

        JK_CloseProgressbar()
        MsgBox("PMS-Retail Data Has Been Copied Successfully." & vbNewLine & vbNewLine & "Note: After Login, You Must Run ""Re-Arrange, Data Maintanance"" From Utility Menu", MsgBoxStyle.Information, "PMS-Retail Upgradation")
        Exit Sub
ErrHand:
        ' For the first two codes, VerPass is called and the failing statement is retried with
        ' Resume. For 3041 execution continues after it. For 3704 the database is reopened through
        ' pms.Dbopen and the conversion stops.
        Select Case Err.Number
            Case -2147217843
                VerPass(0, "ACCDB")
                Resume
            Case 3031
                VerPass(0, "ACCDB")
                Resume
            Case 3041
                VerPass(0, "ACCDB")
                Resume Next
            Case 3704
                MsgBox(Err.Description, MsgBoxStyle.Critical, "PMS Retail Upgrade")
                pms.Dbopen()
                Exit Sub
        End Select
        Dim tk As String = String.Empty
        tk = Err.Description.ToLower
        ' For this error the conversion cannot continue: open connections are closed, the user is
        ' told to repair the file with the retail software, and the whole process ends.
        If tk.Contains("operation invalid without a current index") = True Then
            If cn1.State = ConnectionState.Open Then
                cn1.Close()
            End If

            If CN.State = ConnectionState.Open Then
                CN.Close()
            End If

            If CN4.State = ConnectionState.Open Then
                CN4.Close()
            End If

            JK_CloseProgressbar()

            MsgBox(Err.Description & vbNewLine & vbNewLine & "Can Not Be Upgraded. You Must Repair And Re-Arrange Using PMS-Retail Software Then Upgrade It.", MsgBoxStyle.Critical, "PMS Retail Upgrade")
            Environment.Exit(0)
        End If
        ' Any other error is shown and the failing statement is skipped.
        MsgBox(Err.Description, MsgBoxStyle.Critical, "PMS Retail Upgrade")
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns True only when the retail start file exists and the stock table of the given .mdb
    ''' has a QuantityStrip column. Because errors are resumed, a failed open or query leaves dt
    ''' without columns, so the result is False.
    ''' </summary>
    Public Function checkIfPMSIsPMSR(pmsrDBName As String) As Boolean
        On Error Resume Next
        If Not File.Exists(WArea & "\st_pmsr.mdb") Then Return False

        Dim connetionString As String = String.Empty
        connetionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & WArea & "\" & pmsrDBName & ".mdb" & ";Jet OLEDB:Database Password=" & pms.D_pwdOD
        Dim dt As New DataTable, da As New OleDbDataAdapter
        da = New OleDbDataAdapter("Select * from stock", connetionString)
        da.Fill(dt)
        da.Dispose()

        If dt.Columns.Contains("QuantityStrip") = False Then Return False

        dt.Dispose()
        checkIfPMSIsPMSR = True
        Exit Function
    End Function

    Public Sub pmsConvert_PMSR_To_PMSW(dbName As String)
        On Error Resume Next
        Dim kStr As String = String.Empty
        kStr = WArea & "\" & dbName & ".accdb"

        ' An existing .accdb of the same name means the branch is already converted.
        If File.Exists(kStr) = True Then
            Exit Sub
        End If
        pmsISPMSR = checkIfPMSIsPMSR(dbName)

        If pmsISPMSR Then
            ' When RunFromNode is True, nothing is done for a retail database: no prompt and no
            ' conversion.
            If RunFromNode = False Then
                Dim msg2 As String = String.Empty
                msg2 = "Attention!" & vbNewLine & "Your Selected Branch/Database Found Working On ""PMS-RETAIL"". Upgradation Is Required." & vbNewLine &
                       "Would You Like To Upgrade It?" & vbNewLine & vbNewLine &
                       "NOTE: It Is Strongly Adviced To UPGRADE Current Branch."

                ' No is the default button; answering No ends the application, because retail data
                ' cannot be used unconverted.
                If MsgBox(msg2, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "PMS: Retail Upgradation") = MsgBoxResult.No Then
                    MsgBox("Can Not Be Proceeded On Current Branch As This Is RETAIL Data. Please Upgrade It.", MsgBoxStyle.Critical, "PMS: Retail Upgradation")
                    Environment.Exit(0)
                End If

                CopyUrDatabaseMain(0)
                CopyDbStart_Reatil(dbName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' With allow = 0, the manufacturing database is rebuilt with True only when FieldMatchLessK
    ''' reports a match against the st_pmsM template. Any other allow value rebuilds it with False
    ''' unconditionally. Startup caches for that .accdb are invalidated after each rebuild. Nothing
    ''' happens if the node is blocked or the template is missing.
    ''' </summary>
    Public Sub JK_CopyMfgDatabaseMain(Optional allow As Integer = 0)
        On Error Resume Next
        If JK_BlockDatabaseCopyAtNode("Manufacturing database refresh", False) = True Then Exit Sub
        Dim masterExists As Boolean = False
        Dim FSOMfg As New IWshRuntimeLibrary.FileSystemObjectClass
        If Not FSOMfg.FileExists(WArea & "\st_pmsM.accdb") Then Exit Sub
        FSOMfg = Nothing

        If allow = 0 Then
            masterExists = False
            If KFullBackup.FieldMatchLessK(WArea & "\st_pmsM", FileMfg) = True Then
                JK_CopyDbStartMfg(True)
                pms.JK_InvalidateStartupDatabaseCaches(FileMfg & ".accdb")
            End If
        Else
            JK_CopyDbStartMfg(False)
            pms.JK_InvalidateStartupDatabaseCaches(FileMfg & ".accdb")
            Exit Sub
        End If
        masterExists = False

    End Sub

End Module
