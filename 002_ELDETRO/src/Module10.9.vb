' Runs maintenance and sign-in routines against the application's Access databases. ClearDb takes
' a timestamped backup of the loaded database and empties its non-system tables, except those on
' the exclusion list. It then deletes a side file, empties a second database and seeds default
' ledger rows. ClearDbAll empties every table with no backup or exclusions. MenuOff and CheckPass
' work from a numeric user level of 1 to 5. CheckPassApp reads the password columns of the master
' database over OleDb, may insert one config row and retry once, and admits only levels 3 and
' above, using the Form6 dialog and the Menu_Renamed flag that InitialPassFunc sets up.
Imports ADODB
Imports Microsoft.Office.Interop
Imports Microsoft.Win32
Imports System.IO

Partial Module Module10

    Public Sub ClearDb()

        ' The maintenance gate is checked before error trapping is switched on, so a refusal ends
        ' the routine before any prompt, backup or delete.
        If Not JK_CanRunServerDatabaseMaintenance("Clear Database", True) Then
            Exit Sub
        End If

        ' From here a failing statement is skipped and execution resumes at the next one, so a
        ' failed backup, delete or insert does not stop the steps after it.
        On Error Resume Next

        Dim SqlStr As String = String.Empty
        Dim FileName As String = String.Empty
        Dim I As Integer
        Dim tdf_LP As Integer
        Dim ans As MsgBoxResult

        Dim str_all As String
        Dim dbS As Microsoft.Office.Interop.Access.Dao.Database
        Dim filename2 As String


        filename2 = My.Application.Info.DirectoryPath & "\" & "local.accdb"

        ' If local.accdb sits beside the executable, clearing is refused outright and nothing is
        ' touched.
        If File.Exists(filename2) Then
            MsgBox("You are not Allow ...")
        Else
            str_all = "Clear All Data?" & vbCr & "Note: If you click Yes, all data will be lost!"
            ' vbDefaultButton2 makes No the default, so pressing Enter cancels the clear.
            ans = MsgBox(str_all, vbDefaultButton2 + vbCritical + vbYesNo)
            If ans = vbNo Then Exit Sub

            ' The panel and both timers stay off while tables are emptied, and UpdateUI decides
            ' later whether they come back.
            MDIForm1.Picture1.Visible = False
            MDIForm1.Timer1.Enabled = False
            MDIForm1.Timer2.Enabled = False

            pmsmarquee.ProcessClose()

            'Backup
            Dim orgDbPath As String = Db.Name
            ' The backup keeps the source folder and extension and adds a seconds-resolution
            ' stamp, so shop.accdb becomes shop_yyyy-MM-dd_HH-mm-ss.accdb. A second run in the
            ' same second gives the same name, File.Copy (no overwrite) raises, and the error is
            ' skipped.
            Dim backupPath As String = Path.Combine(Path.GetDirectoryName(orgDbPath), Path.GetFileNameWithoutExtension(orgDbPath) & "_" & DateTime.Now.ToString("yyyy-MM-dd_HH-mm-ss") & Path.GetExtension(orgDbPath))
            File.Copy(orgDbPath, backupPath)
            MsgBox("Backup created: " & backupPath)

            'Clear loaded DB
            tdf_LP = Db.TableDefs.Count
            ' The table count is read once before the loop. Deleting rows does not change the
            ' number of table definitions, so the indexes stay valid.
            For I = 0 To tdf_LP - 1
                ' Names are upper-cased because IsExcludedTable compares exactly against an
                ' upper-case list, and the MSYS prefix test needs the same case.
                FileName = Db.TableDefs(I).Name.ToUpper
                If Left(FileName, 4) <> "MSYS" And Not IsExcludedTable(FileName) Then
                    ' The name is bracketed so that table names with spaces or reserved words
                    ' still form valid SQL.
                    SqlStr = "DELETE * FROM [" & FileName & "]"
                    Db.Execute(SqlStr, Reflection.Missing.Value)
                End If
            Next I

            Dim fs2 As New IWshRuntimeLibrary.FileSystemObject
            ' The side file sits in the application folder, is named by asVatDbName with a .pms
            ' extension, and is deleted only if it exists.
            Dim A2Z_diff_datafile As String = My.Application.Info.DirectoryPath & "\" & as_mdlInvoiceWiseTaxCalculation.asVatDbName() & ".pms"

            If fs2.FileExists(A2Z_diff_datafile) Then
                fs2.DeleteFile(A2Z_diff_datafile, True)
            End If

            ' The second database is opened with its password and loses the rows of every
            ' non-system table, with no exclusion list here. It is closed before Mytable3 is
            ' seeded.
            dbS = DAODBEngine_definst.Workspaces(0).OpenDatabase(File2 & ".accdb", False, False, ";pwd=" & D_pwd)
            tdf_LP = dbS.TableDefs.Count
            For I = 0 To tdf_LP - 1
                FileName = dbS.TableDefs(I).Name.ToUpper
                If Left(FileName, 4) <> "MSYS" And Not String.IsNullOrEmpty(FileName) Then
                    SqlStr = "delete * from  [" & FileName & "]"
                    dbS.Execute(SqlStr, Reflection.Missing.Value)
                End If
            Next I
            dbS.Close()

            '***********Insert deafult
            Mytable3.AddNew()
            Mytable3.Fields("pcode").Value = 1
            Mytable3.Fields("pname").Value = "CASH IN HAND"
            Mytable3.Fields("accounttype").Value = 16
            Mytable3.Fields("cdate").Value = Mytable1000.Fields("yearfrom").Value
            Mytable3.Fields("odate").Value = Mytable1000.Fields("yearfrom").Value
            Mytable3.Update(1, False)

            Mytable3.AddNew()
            Mytable3.Fields("pcode").Value = 2
            Mytable3.Fields("pname").Value = "PURCAHASE A/C"
            Mytable3.Fields("accounttype").Value = 12
            Mytable3.Fields("cdate").Value = Mytable1000.Fields("yearfrom").Value
            Mytable3.Fields("odate").Value = Mytable1000.Fields("yearfrom").Value
            Mytable3.Update(1, False)

            Mytable3.AddNew()
            Mytable3.Fields("pcode").Value = 3
            Mytable3.Fields("pname").Value = "SALES A/C"
            Mytable3.Fields("accounttype").Value = 13
            Mytable3.Fields("cdate").Value = Mytable1000.Fields("yearfrom").Value
            Mytable3.Fields("odate").Value = Mytable1000.Fields("yearfrom").Value
            Mytable3.Update(1, False)

            Mytable3.AddNew()
            Mytable3.Fields("pcode").Value = 4
            Mytable3.Fields("pname").Value = "STOCK IN HAND"
            Mytable3.Fields("accounttype").Value = 4
            Mytable3.Fields("cdate").Value = Mytable1000.Fields("yearfrom").Value
            Mytable3.Fields("odate").Value = Mytable1000.Fields("yearfrom").Value
            Mytable3.Update(1, False)

            Mytable3.AddNew()
            Mytable3.Fields("pcode").Value = 5
            Mytable3.Fields("pname").Value = "PROFIT & LOSS A/C"
            Mytable3.Fields("accounttype").Value = 3
            Mytable3.Fields("cdate").Value = Mytable1000.Fields("yearfrom").Value
            Mytable3.Fields("odate").Value = Mytable1000.Fields("yearfrom").Value
            Mytable3.Update(1, False)

            Mytable3.AddNew()
            Mytable3.Fields("pcode").Value = 6
            Mytable3.Fields("pname").Value = "PURCHASE RETURN"
            Mytable3.Fields("accounttype").Value = 12
            Mytable3.Fields("cdate").Value = Mytable1000.Fields("yearfrom").Value
            Mytable3.Fields("odate").Value = Mytable1000.Fields("yearfrom").Value
            Mytable3.Update(1, False)

            Mytable3.AddNew()
            Mytable3.Fields("pcode").Value = 7
            Mytable3.Fields("pname").Value = "SALES RETURN"
            Mytable3.Fields("accounttype").Value = 13
            Mytable3.Fields("cdate").Value = Mytable1000.Fields("yearfrom").Value
            Mytable3.Fields("odate").Value = Mytable1000.Fields("yearfrom").Value
            Mytable3.Update(1, False)

            Mytable3.AddNew()
            Mytable3.Fields("pcode").Value = 8
            Mytable3.Fields("pname").Value = "ROUNDED OFF"
            Mytable3.Fields("accounttype").Value = 15
            Mytable3.Fields("cdate").Value = Mytable1000.Fields("yearfrom").Value
            Mytable3.Fields("odate").Value = Mytable1000.Fields("yearfrom").Value
            Mytable3.Update(1, False)

            Mytable3.AddNew()
            Mytable3.Fields("pcode").Value = 9
            Mytable3.Fields("pname").Value = "DISCOUNT A/C"
            Mytable3.Fields("accounttype").Value = 11
            Mytable3.Fields("cdate").Value = Mytable1000.Fields("yearfrom").Value
            Mytable3.Fields("odate").Value = Mytable1000.Fields("yearfrom").Value
            Mytable3.Update(1, False)

            Mytable3.AddNew()
            Mytable3.Fields("pcode").Value = 10
            Mytable3.Fields("pname").Value = "FREIGHT A/C"
            Mytable3.Fields("accounttype").Value = 10
            Mytable3.Fields("cdate").Value = Mytable1000.Fields("yearfrom").Value
            Mytable3.Fields("odate").Value = Mytable1000.Fields("yearfrom").Value
            Mytable3.Update(1, False)

            InsertDefaultRecords()
            ' UpdateUI restores the panel and timers only when the scrollexpiry parameter is true,
            ' otherwise it leaves them off.
            UpdateUI()

            MsgBox("Database Cleared")
            SqlStr = Nothing
            I = 0
            tdf_LP = 0
            ans = Nothing
            FileName = Nothing
            str_all = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Returns True only for an exact, case-sensitive match, so the caller must pass an upper-cased
    ''' name. Tables on this list keep their rows through ClearDb.
    ''' </summary>
    Private Function IsExcludedTable(tableName As String) As Boolean
        Dim excludedTables As New List(Of String) From {
        "GROUPACCOUNT", "COMPANY", "CONFIG",
        "DISTRIBUTIONPARAMETER",
        "LETTER", "MDI_MENU", "REPORTF6_MENU", "REPORTF7_MENU",
        "DISTRIBUTIONPARA", "BILLSERIES",
        "OPERATOR", "OPERATORRIGHT",
        "OPERATORGROUP", "OPERATORGROUPRIGHT",
        "IMPEXDATA", "IMPEXDATADETAIL", "IMPEXDATAPLAN",
        "PARAMETER", "PARAMETER2",
        "CPANELDATA", "CPANELMASTER",
        "FESTIVAL",
        "INVALIDCHAR", "MAILSMS", "SMSCALCULATOR", "SSAVERSETTING",
        "WEEKLYHOLIDAY", "WEEKLYHOLIDAYDETAIL",
        "STATEMASTER",
        "UNIT", "UNITDETAIL",
        "UNITNAME"
    }
        Return excludedTables.Contains(tableName)
    End Function

    ''' <summary>
    ''' Appends a single Mytable3 row (pcode 1, CASH IN HAND, accounttype 16) dated from yearfrom in
    ''' Mytable1000.
    ''' </summary>
    Private Sub InsertDefaultRecords()
        Mytable3.AddNew()
        Mytable3.Fields("pcode").Value = 1
        Mytable3.Fields("pname").Value = "CASH IN HAND"
        Mytable3.Fields("accounttype").Value = 16
        Mytable3.Fields("cdate").Value = Mytable1000.Fields("yearfrom").Value
        Mytable3.Fields("odate").Value = Mytable1000.Fields("yearfrom").Value
        Mytable3.Update(1, False)
    End Sub

    ''' <summary>
    ''' Sets the panel's visibility and both timers together from the scrollexpiry parameter, so the
    ''' three always end in the same on or off state.
    ''' </summary>
    Private Sub UpdateUI()
        If GetParameterDataTable("scrollexpiry", False, 0) = False Then
            MDIForm1.Picture1.Visible = False
            MDIForm1.Timer1.Enabled = False
            MDIForm1.Timer2.Enabled = False
        Else
            MDIForm1.Picture1.Visible = True
            MDIForm1.Timer1.Enabled = True
            MDIForm1.Timer2.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Unlike ClearDb, this asks no local.accdb question, makes no backup, applies no exclusions
    ''' and seeds nothing. Every table name, system tables included, gets a delete, and any delete
    ''' that fails is skipped under On Error Resume Next.
    ''' </summary>
    Public Sub ClearDbAll()

        If Not JK_CanRunServerDatabaseMaintenance("Clear All Database Data", True) Then
            Exit Sub
        End If

        On Error Resume Next

        Dim SqlStr As String = String.Empty
        Dim FileName As String = String.Empty
        Dim I As Integer
        Dim tdf_LP As Integer
        Dim ans As MsgBoxResult

        ans = MsgBox("Clear All Data ? ", vbDefaultButton2 + vbCritical + vbYesNo)
        If ans = vbNo Then Exit Sub

        MDIForm1.Picture1.Visible = False
        MDIForm1.Timer1.Enabled = False
        MDIForm1.Timer2.Enabled = False

        tdf_LP = Db.TableDefs.Count
        For I = 0 To tdf_LP - 1
            FileName = Db.TableDefs(I).Name
            ' The name is not bracketed here, so a table whose name has a space yields a statement
            ' that fails and is skipped.
            SqlStr = "delete from " & FileName
            Db.Execute(SqlStr, Reflection.Missing.Value)
        Next I

        MsgBox("All Database Cleared")
        SqlStr = Nothing
        FileName = Nothing
        I = 0
        tdf_LP = 0
        ans = Nothing
        Exit Sub

MyErr:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    ''' <summary>
    ''' Level 1 hides six MDIForm1 items and four Form11 items and returns 1. Level 2 hides three of
    ''' each and returns 2. Level 5 shows mnuservice, levels 3 and 4 change nothing, and levels 3 to
    ''' 5 return Nothing.
    ''' </summary>
    Public Function MenuOff(ByRef USER)
        If USER = 1 Then
            With MDIForm1
                .mnupurremrpt.Visible = False
                .mnucredis.Visible = False
                .mnucrescheme.Visible = False
                .mnuutlbackup.Visible = False
                .mnuutlrestore.Visible = False
                .mnuutlmessrema.Visible = False
            End With

            With Form11
                .mnurpt.Visible = False
                .mnuana.Visible = False
                .mnulist.Visible = False
                .mnucritical.Visible = False
            End With
            MenuOff = 1
            Exit Function
        ElseIf USER = 2 Then
            With MDIForm1
                .mnupurremrpt.Visible = False
                .mnusetstockinent.Visible = False
                .mnusetttraoutent.Visible = False
            End With
            With Form11
                .mnurpt.Visible = False
                .mnuana.Visible = False
                .mnucritical.Visible = False
            End With
            MenuOff = 2
            Exit Function
        ElseIf USER = 3 Then

        ElseIf USER = 4 Then
            With MDIForm1
            End With

        ElseIf USER = 5 Then
            With MDIForm1
                .mnuservice.Visible = True
            End With
        End If
    End Function

    ''' <summary>
    ''' Compares the password with fields up1 to up5 in order, and the first equal field gives the
    ''' level. For example, a password stored in both up2 and up4 yields 2. No match yields 0.
    ''' </summary>
    Public Function CheckPass(ByRef pss As String)
        On Error Resume Next
        Dim pss2 As String = String.Empty
        pss2 = pss
        If Mytable100.Fields("up1").Value = pss2 Then
            CheckPass = 1
        Else
            If Mytable100.Fields("up2").Value = pss2 Then
                CheckPass = 2
            Else
                If Mytable100.Fields("up3").Value = pss2 Then
                    CheckPass = 3
                Else
                    If Mytable100.Fields("up4").Value = pss2 Then
                        CheckPass = 4
                    Else
                        If Mytable100.Fields("up5").Value = pss2 Then
                            CheckPass = 5
                        Else
                            CheckPass = 0
                        End If
                    End If
                End If
            End If
        End If
        ' The matched level is stored in the user field of Mytable100 only on success; a failed
        ' attempt leaves the stored level as it was.
        If CheckPass > 0 Then
            Mytable100.Edit()
            Mytable100.Fields("user").Value = CheckPass
            Mytable100.Update(1, False)
        End If
        pss2 = Nothing
    End Function

    ''' <summary>
    ''' Sets Menu_Renamed to -1 before opening Form6 modally. CheckPassApp resets it to 0 when a
    ''' level of 3 or more is accepted.
    ''' </summary>
    Public Function InitialPassFunc()
        Menu_Renamed = -1
        Form6.ShowDialog()
    End Function

    Public Function CheckPassApp(ByRef pss As String)
        Dim typ As Integer = 0
        ' A Nothing argument becomes an empty string, and surrounding spaces are trimmed before
        ' comparison.
        Dim pss2 As String = If(pss, String.Empty).Trim()
        Dim dbPath As String

        ' The path typed in Sk_FrmOrglist is used if present, otherwise WArea\MasterFile.accdb.
        dbPath = Sk_FrmOrglist.Text1.Text.Trim()
        If dbPath = String.Empty Then
            dbPath = Path.Combine(WArea, MasterFile & ".accdb")
        End If

        Try
            Dim foundConfigRecord As Boolean = False
            ' Reads at most twice. If the config table is empty, the first read returns 0 with no
            ' record found, one default row is inserted, and the second read runs against that
            ' row. If a row exists but nothing matches, or the insert is refused, the loop ends
            ' after one read.
            For attempt As Integer = 0 To 1
                typ = ReadConfiguredPasswordLevel(dbPath, pss2, foundConfigRecord)
                If typ > 0 OrElse foundConfigRecord OrElse attempt > 0 Then
                    Exit For
                End If

                If Not EnsureDefaultConfigRecord(dbPath) Then
                    Exit For
                End If
            Next
        Catch ex As Exception
            GlobalErrorHandler.LogMessage("Hidden branch password verification failed: " & ex.Message, "CheckPassApp", "company.vb")
            MsgBox("Password could not be verified. Please retry or contact PMS support.", MsgBoxStyle.Exclamation)
            Form6.Text1.Text = ""
            Form6.Text1.Focus()
            Return 0
        End Try

        ' Levels 1 and 2 are valid passwords, yet they are rejected here exactly like a wrong
        ' password. Only 3, 4 or 5 open the company list and close Form6.
        If typ >= 3 Then
            Dim slog As Integer = 0
            SK_ShowAllCompany(slog, False)
            Form6.Close()
            Menu_Renamed = 0
        Else
            MsgBox("Invalid Password", MsgBoxStyle.Exclamation)
            Form6.Text1.Text = ""
            Form6.Text1.Focus()
        End If
        CheckPassApp = typ
    End Function

    ''' <summary>
    ''' Every config row is scanned, and within each row the columns up1 to up5 are checked in
    ''' order. A column matches after trimming and an exact ordinal comparison, and the match
    ''' returns its position plus one. Example: up1 empty and up2 equal to the entry returns 2.
    ''' Empty or null columns never match, so an empty entry always returns 0. configRecordFound
    ''' becomes True once any row is read.
    ''' </summary>
    Private Function ReadConfiguredPasswordLevel(ByVal masterDbPath As String, ByVal enteredPassword As String, ByRef configRecordFound As Boolean) As Integer
        configRecordFound = False

        ' The database password comes from JK_GetRuntimeAccdbPassword, which receives the path and
        ' D_pwd. The connection string is built from the path and that result.
        Dim masterDbPassword As String = pms.JK_GetRuntimeAccdbPassword(masterDbPath, D_pwd)
        Dim connectionString As String = pms.JK_BuildAccdbConnectionString(masterDbPath, masterDbPassword, "")

        Using connection As New System.Data.OleDb.OleDbConnection(connectionString)
            connection.Open()

            Using command As New System.Data.OleDb.OleDbCommand("Select up1,up2,up3,up4,up5 From config", connection)
                Using reader As System.Data.OleDb.OleDbDataReader = command.ExecuteReader()
                    While reader.Read()
                        configRecordFound = True

                        For i As Integer = 0 To 4
                            Dim value As String = If(reader.IsDBNull(i), String.Empty, reader.GetValue(i).ToString().Trim())
                            If value <> String.Empty AndAlso String.Equals(value, enteredPassword, StringComparison.Ordinal) Then
                                Return i + 1
                            End If
                        Next
                    End While
                End Using
            End Using
        End Using

        Return 0
    End Function

    ''' <summary>
    ''' Returns False without writing when config already has a row, or when the insert does not
    ''' affect exactly one row. Returns True only after adding one row with user = 0, leaving the
    ''' other columns to the table defaults.
    ''' </summary>
    Private Function EnsureDefaultConfigRecord(ByVal masterDbPath As String) As Boolean
        Dim masterDbPassword As String = pms.JK_GetRuntimeAccdbPassword(masterDbPath, D_pwd)

        Using connection As New System.Data.OleDb.OleDbConnection(pms.JK_BuildAccdbConnectionString(masterDbPath, masterDbPassword, ""))
            connection.Open()

            Using countCommand As New System.Data.OleDb.OleDbCommand("Select Count(*) From config", connection)
                ' Count(*) is read first so that repeated calls never add a second config row.
                If Convert.ToInt32(countCommand.ExecuteScalar()) > 0 Then
                    Return False
                End If
            End Using

            Using insertCommand As New System.Data.OleDb.OleDbCommand("Insert Into config ([user]) Values (0)", connection)
                If insertCommand.ExecuteNonQuery() <> 1 Then
                    Return False
                End If
            End Using
        End Using

        ' The log message is written only on the path where the insert succeeded.
        GlobalErrorHandler.LogMessage("Missing config record created once using table defaults.", "EnsureDefaultConfigRecord", "company.vb")
        Return True
    End Function

End Module
