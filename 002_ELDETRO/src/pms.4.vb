' Moves dispatch records from the LrDispatch and LrDispatchDetail tables into Lr and LrDetail,
' then drops the two dispatch tables, and renames Access lock files aside under timestamped names.
' The migration reads a flag row in InternalPara to decide whether to run, copies the company
' database to a backup before changing anything, and writes the flag after a first run.
' RenameAccessLockFile finds the .ldb and .laccdb files beside a database and passes each to
' RenameFile, which builds the new name. The migration depends on module-level values (WArea,
' fileName, file4, D_pwd) and on the shared G_OleCon connection, which it opens if closed and
' leaves open.
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.OleDb
Imports Microsoft.Office
Imports Microsoft.Office.Interop
Imports System.IO
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Interop.Access
Imports System.Drawing.Printing
Imports Microsoft.Vbe.Interop
Imports Microsoft.Vbe.Interop.Forms
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine


Imports System.Data.SqlClient
Partial Module pms

    Public Sub ManipulateAndDeleteLrDispatchTable()

        ' Returns without touching any database when the maintenance check reports False.
        If JK_CanRunServerDatabaseMaintenance("LR Dispatch database migration", False) = False Then

            Exit Sub
        End If

        Dim cn1 As OleDb.OleDbConnection = Nothing
        Dim cn As OleDb.OleDbConnection = Nothing

        Try
            Dim pmsCnStr As String = ""

            ' Each of the three databases gets its own password lookup with D_pwd passed in, and
            ' every connection string uses Mode=Share Deny None so other open handles to the same
            ' files are not refused.
            Dim pwd As String = JK_GetRuntimeAccdbPassword(WArea + "\pms.accdb", D_pwd)

            Dim pwd1 As String = JK_GetRuntimeAccdbPassword(fileName & ".accdb", D_pwd)

            Dim pwd4 As String = JK_GetRuntimeAccdbPassword(file4 & ".accdb", D_pwd)

            pmsCnStr = JK_BuildAccdbConnectionString(WArea + "\pms.accdb", pwd, "Mode=Share Deny None")

            ' ADOStrcnn and ADOStrcnn4 are module-level, so the strings built here stay in effect
            ' for any later code that reads them.
            ADOStrcnn = JK_BuildAccdbConnectionString(fileName & ".accdb", pwd1, "Mode=Share Deny None")

            ADOStrcnn4 = JK_BuildAccdbConnectionString(file4 & ".accdb", pwd4, "Mode=Share Deny None")

            CreateLinkTablejk("internalpara", file4)

            ' cn1 points at the file4 database and carries both the flag lookup and the final flag
            ' insert; Finally closes it.
            cn1 = New OleDb.OleDbConnection
            cn1.ConnectionString = ADOStrcnn4
            cn1.Open()

            ' Reads every row of company and discards the values, so a database that cannot be
            ' opened or read sends control to the outer Catch before any backup or change.
            Using cn2 As New OleDb.OleDbConnection(ADOStrcnn)
                cn2.Open()
                Using cmd As New OleDb.OleDbCommand("SELECT * FROM company", cn2)
                    Using myRdrq As OleDb.OleDbDataReader = cmd.ExecuteReader
                        While myRdrq.Read
                        End While
                    End Using
                End Using
            End Using

            ' An already open G_OleCon is reused as is, keeping whatever connection string it was
            ' opened with.
            If G_OleCon Is Nothing Then G_OleCon = New OleDbConnection
            If G_OleCon.State = ConnectionState.Closed Then
                G_OleCon.ConnectionString = ADOStrcnn
                G_OleCon.Open()
            End If

            cn = New OleDb.OleDbConnection(pmsCnStr)

            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            Dim sqlstr As String
            sqlstr = "Select * from InTernalPara where fieldname1='REMOVELRDISPATCHDETAILTABLE'"
            Dim removelrDispatchDetail As DataTable = New DataTable
            Using da As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(sqlstr, cn1)
                da.Fill(removelrDispatchDetail)
            End Using
            ' The mode comes from the flag row: no row gives 1 (run and then write the flag), a
            ' FieldValue1 of 1 gives 2 (run without writing the flag), and any other value leaves
            ' 0, which skips the whole conversion.
            Dim remLrDispatch As Integer = 0
            If removelrDispatchDetail.Rows.Count = 0 Then
                remLrDispatch = 1
            Else
                Dim remvalue As String = ""
                remvalue = removelrDispatchDetail.Rows(0)("FieldValue1")
                If Val(remvalue) = 1 Then
                    remLrDispatch = 2
                End If

            End If

            If remLrDispatch = 1 Or remLrDispatch = 2 Then
                Dim SplitFileName() As String = Split(fileName, "\")
                ' Substring(3) drops the first three characters of the last path segment, so
                ' fileName "C:\data\abcXYZ" gives bakFn "XYZ" and a backup named "baXYZ" plus a
                ' ddMMyyHHmmss stamp plus ".old"; a segment shorter than three characters throws
                ' into the outer Catch.
                Dim bakFn As String = SplitFileName(SplitFileName.Length - 1).Substring(3)
                Dim b4CnvName As String = "ba" & bakFn & Format(Now, "ddMMyyHHmmss") & ".old"
                Dim objfsmain As New IWshRuntimeLibrary.FileSystemObject
                ' The backup copy is made before any table is dropped or deleted.
                objfsmain.CopyFile(fileName & ".accdb", Path.Combine(WArea, b4CnvName))
                objfsmain = Nothing

                'Module-4: in this module tables lrDisPatch and lrDisPatchDetail has been deleted

                Dim sqlt As String = ""
                ' These first drops run against pms.accdb through cn; each is run only when the
                ' table exists there, and any error is ignored.
                sqlt = "drop table [lrDisPatchDetail]"
                Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand()
                cmd = New OleDb.OleDbCommand(sqlt, cn)
                Try
                    If TableExists_GetSchema("[lrDisPatchDetail]", cn.ConnectionString) Then
                        cmd.ExecuteNonQuery()

                    End If
                Catch ex As Exception
                End Try
                cmd.Dispose()

                sqlt = "drop table [lrDisPatch]"
                cmd = New OleDb.OleDbCommand(sqlt, cn)
                Try
                    If TableExists_GetSchema("[lrDisPatch]", cn.ConnectionString) Then
                        cmd.ExecuteNonQuery()
                    End If

                Catch ex As Exception

                End Try

                Dim myCn1 As New DataTable
                Dim myCn2 As New DataTable
                Dim cnAdpt As New OleDb.OleDbDataAdapter
                Dim detAdpt As New OleDb.OleDbDataAdapter
                Dim cnDt As New DataTable
                Dim detDt As New DataTable

                Dim adapt As New OleDb.OleDbDataAdapter
                Dim adapt1 As New OleDb.OleDbDataAdapter

                Dim sql As String = ""
                Dim sql1 As String = ""
                Dim sql2 As String = ""
                Dim sql3 As String = ""

                'Perform cnversion


                sql2 = "select * from LrDetail"
                sql3 = "select * from LrDispatchDetail"

                adapt = New OleDb.OleDbDataAdapter(sql2, G_OleCon)
                adapt1 = New OleDb.OleDbDataAdapter(sql3, G_OleCon)

                Try
                    adapt.Fill(cnDt)
                Catch ex As Exception

                End Try


                Try
                    ' Every existence check here tests the pms.accdb schema through
                    ' cn.ConnectionString, while the fill reads through G_OleCon; when the check
                    ' is False, detDt stays empty and every later Select on it returns no rows.
                    If TableExists_GetSchema("[lrDisPatchDetail]", cn.ConnectionString) Then
                        adapt1.Fill(detDt)
                    End If
                Catch ex As Exception

                End Try


                sql = "select * from Lr"
                sql1 = "select * from LrDispatch"

                cnAdpt = New OleDb.OleDbDataAdapter(sql, G_OleCon)
                detAdpt = New OleDb.OleDbDataAdapter(sql1, G_OleCon)
                ' This fill has no local Try, so a failure here reaches the outer Catch before any
                ' deletion from Lr.
                cnAdpt.Fill(myCn1)

                Try
                    If TableExists_GetSchema("[lrDisPatch]", cn.ConnectionString) Then
                        detAdpt.Fill(myCn2)
                    End If

                Catch ex As Exception

                End Try

                ' myCn2 was created with New, so it is never Nothing here and only the row counts
                ' decide the branch.
                If myCn2 IsNot Nothing Then

                    ' With Lr at 10 rows and LrDispatch at 8, the dispatch tables are simply
                    ' dropped; an LrDispatch that was not loaded counts 0 and takes the same path;
                    ' with Lr at 3 and LrDispatch at 5, Lr and LrDetail are rebuilt from the
                    ' dispatch data.
                    If myCn1.Rows.Count >= myCn2.Rows.Count Then

                        Dim st1 As String = ""
                        st1 = "drop table [lrDisPatchDetail]"
                        Dim cmd1 As OleDb.OleDbCommand = New OleDb.OleDbCommand()
                        cmd1 = New OleDb.OleDbCommand(st1, G_OleCon)

                        Try
                            If TableExists_GetSchema("[lrDisPatchDetail]", cn.ConnectionString) Then
                                cmd1.ExecuteNonQuery()
                            End If
                        Catch ex As Exception

                        End Try


                        st1 = "drop table [lrDisPatch]"
                        cmd1 = New OleDb.OleDbCommand(st1, G_OleCon)

                        Try
                            If TableExists_GetSchema("[lrDisPatch]", cn.ConnectionString) Then
                                cmd1.ExecuteNonQuery()
                            End If
                        Catch ex As Exception

                        End Try

                    Else
                        Dim D As String = ""
                        ' LrDetail is emptied before Lr; neither delete is guarded, so a failure
                        ' stops the rebuild in the outer Catch.
                        D = "delete * from [lrDetail]"
                        Dim mdc As OleDb.OleDbCommand = New OleDb.OleDbCommand()

                        mdc = New OleDb.OleDbCommand(D, G_OleCon)
                        mdc.ExecuteNonQuery()

                        D = "delete * from [lr]"
                        mdc.Dispose()
                        mdc = New OleDb.OleDbCommand(D, G_OleCon)
                        mdc.ExecuteNonQuery()


                        For i = 0 To myCn2.Rows.Count - 1


                            Dim cnNo As String = ""
                            Dim cnDate As String = ""
                            cnNo = myCn2.Rows(i).Item("CommttNo")
                            cnDate = myCn2.Rows(i).Item("commttdate")
                            Dim myDetail() As DataRow
                            ' The value is not quoted, so the filter compares CommttNo as a
                            ' number; a non-numeric CommttNo makes Select throw and ends the loop
                            ' through the outer Catch.
                            myDetail = detDt.Select("CommttNo=" & cnNo)

                            Dim cin As String = ""

                            Dim DbentDate As String
                            ' CDate parses the stored date with the current culture and the result
                            ' is written as yyyy-MM-dd text; a null date throws into the outer
                            ' Catch.
                            DbentDate = Format(CDate(cnDate), "yyyy-MM-dd")

                            ' OleDb binds ? placeholders by position and ignores the parameter
                            ' names, so the AddWithValue order must match the column list.
                            cin = "insert into lr(sno,sdate,noofitems) values(?,?,?)"

                            Dim cmd1 As OleDb.OleDbCommand = New OleDb.OleDbCommand()
                            cmd1 = New OleDb.OleDbCommand(cin, G_OleCon)
                            cmd1.Parameters.AddWithValue("@sno", cnNo)
                            cmd1.Parameters.AddWithValue("@sdate", DbentDate)
                            ' noofitems is the count of matched detail rows, so dispatch 5 with
                            ' three detail rows becomes the Lr row (5, its date, 3).
                            cmd1.Parameters.AddWithValue("@noofitems", myDetail.Length)
                            cmd1.ExecuteNonQuery()
                            If myDetail.Length > 0 Then

                                For j = 0 To myDetail.Length - 1

                                    Dim Dtyp = myDetail(j).Item("invtype")
                                    ' The comparison ignores case: "Distribution" becomes "Sale",
                                    ' "Transfer Out" becomes "Transferout", and any other type is
                                    ' copied unchanged.
                                    If Dtyp.ToString.ToUpper = "distribution".ToUpper Then
                                        Dtyp = "Sale"
                                    ElseIf Dtyp.ToString.ToUpper = "Transfer Out".ToUpper Then
                                        Dtyp = "Transferout"
                                    End If

                                    Dim invNo = myDetail(j).Item("invno")
                                    Dim dtcmno = myDetail(j).Item("invdate")
                                    Dim cmName = myDetail(j).Item("couriername")
                                    Dim CmNo = myDetail(j).Item("courierno")
                                    Dim cmDate = myDetail(j).Item("courierdate")
                                    Dim cmCases = myDetail(j).Item("noofcases")

                                    Dim JOcn6 = cnNo
                                    ' Courier number, date and name become lrno, lrdate and
                                    ' Transport, while invno carries the invoice number across.
                                    Dim Jocn7 = CmNo
                                    Dim Jocn8 = Format(CDate(cmDate), "yyyy-MM-dd")
                                    Dim Jocn12 = Dtyp
                                    Dim Jocn13 = cmName


                                    Dim addrec As String = ""

                                    addrec = "insert into LrDetail(sno, invno, lrno, lrdate, Type, Transport) values(?,?,?,?,?,?)"

                                    Dim cmd3 As OleDb.OleDbCommand = New OleDb.OleDbCommand
                                    cmd3 = New OleDb.OleDbCommand(addrec, G_OleCon)
                                    cmd3.Parameters.AddWithValue("@sno", JOcn6)
                                    cmd3.Parameters.AddWithValue("@invno", Convert.ToString(invNo))
                                    cmd3.Parameters.AddWithValue("@lrno", Convert.ToString(Jocn7))
                                    cmd3.Parameters.AddWithValue("@lrdate", Jocn8)
                                    cmd3.Parameters.AddWithValue("@type", Convert.ToString(Jocn12))
                                    cmd3.Parameters.AddWithValue("@transport", Convert.ToString(Jocn13))
                                    ' A failed detail insert is ignored so the remaining rows
                                    ' still load, whereas a failed Lr insert above reaches the
                                    ' outer Catch.
                                    Try
                                        cmd3.ExecuteNonQuery()
                                    Catch ex As Exception

                                    End Try
                                Next
                            End If
                        Next
                    End If
                End If


                Dim sql4 As String = ""
                ' These final drops run on both branches through G_OleCon, again gated on the
                ' pms.accdb schema check.
                sql4 = "drop table [lrDisPatchDetail]"
                Dim cmd6 As OleDb.OleDbCommand = New OleDb.OleDbCommand()
                cmd6 = New OleDb.OleDbCommand(sql4, G_OleCon)
                Try
                    If TableExists_GetSchema("[lrDisPatchDetail]", cn.ConnectionString) Then
                        cmd6.ExecuteNonQuery()
                    End If

                Catch ex As Exception

                End Try


                sql4 = "drop table [lrDisPatch]"
                cmd6 = New OleDb.OleDbCommand(sql4, G_OleCon)
                Try
                    If TableExists_GetSchema("[lrDisPatch]", cn.ConnectionString) Then
                        cmd6.ExecuteNonQuery()
                    End If
                Catch ex As Exception

                End Try
                ' Only mode 1 writes the flag, into file4's InternalPara through cn1; on the next
                ' run the row exists and its value 1 selects mode 2.
                If remLrDispatch = 1 Then

                    sqlstr = "INSERT INTO INTERNALPARA(FIELDNAME1,FIELDVALUE1)VALUES('REMOVELRDISPATCHDETAILTABLE',1)"
                    Using cmd4 As New OleDb.OleDbCommand()
                        cmd4.CommandText = sqlstr
                        cmd4.Connection = cn1
                        cmd4.CommandType = CommandType.Text
                        Try
                            cmd4.ExecuteNonQuery()
                        Catch ex As Exception

                        End Try
                    End Using

                End If

            End If
        Catch ex As Exception
            ' The error is only shown to the user and not rethrown, so the caller cannot tell
            ' whether the migration finished.
            MsgBox(ex.Message.ToString)
            If ex.Message.Contains("The database has been placed in a state by user 'Admin'") Then
                ADOStrcnn = ADOStrcnn
            End If
        Finally
            ' Only cn1 and cn are closed; G_OleCon is the shared connection and stays open for
            ' later use.
            SafeCloseOleDbConnection(cn1)
            SafeCloseOleDbConnection(cn)
        End Try

    End Sub
    Public Function RenameAccessLockFile(dbPath As String) As Boolean
        ' Any error in this function moves execution on to the next statement instead of leaving
        ' the function.
        On Error Resume Next

        Dim lockFile As Object
        Dim renamed As Boolean = False

        ' The two possible lock files
        Dim lockPath As String = Path.ChangeExtension(dbPath, ".ldb")
        Dim file1 As String = Path.ChangeExtension(dbPath, ".laccdb")

        ' For "C:\db\pms.accdb" the candidates are "C:\db\pms.ldb" and "C:\db\pms.laccdb"; each
        ' one that exists is renamed.
        Dim files() As String = {lockPath, file1}

        For Each lockFile In files
            If File.Exists(lockFile) Then
                RenameFile(lockFile)
                ' Because of On Error Resume Next, this flag is set even when RenameFile raised an
                ' error, so True means at least one lock file existed.
                renamed = True
                Console.WriteLine("Deleted: " & lockFile)
            End If
        Next

        Return renamed
    End Function

    ''' <summary>
    ''' Renames filePath within its own folder to the base name plus a yyyyMMddHHmmssfff stamp, the
    ''' original extension and ".old", so "pms.laccdb" becomes "pms", the 17-digit stamp,
    ''' ".laccdb.old"; My.Computer.FileSystem.RenameFile takes a bare name, not a path, so the file
    ''' cannot move to another folder.
    ''' </summary>
    Public Sub RenameFile(filePath As String, Optional currentDatabase As String = "")
        Dim currentFileName As String = Path.GetFileNameWithoutExtension(filePath)

        ' A base name containing "temp" in any case is replaced by the base name of
        ' currentDatabase when one is supplied, so a temporary lock file is renamed after the real
        ' database.
        If currentFileName.ToUpper.Contains("temp".ToUpper) Then
            If currentDatabase.Length > 0 Then
                currentFileName = Path.GetFileNameWithoutExtension(currentDatabase)
            End If
        End If

        ' Get the extension of the file
        Dim fileExtension As String = Path.GetExtension(filePath)

        ' Build the new file name with date and time appended
        Dim newFileName As String = currentFileName & Year(Now).ToString("0000") & Month(Now).ToString("00") & DateAndTime.Day(Now).ToString("00") & Hour(Now).ToString("00") & Minute(Now).ToString("00") & Second(Now).ToString("00") & Now.Millisecond.ToString("000") & fileExtension

        ' Get the directory of the file
        Dim directory As String = Path.GetDirectoryName(filePath)

        ' Build the full path for the new file name
        Dim newFilePath As String = Path.Combine(directory, newFileName)

        ' Rename the file
        My.Computer.FileSystem.RenameFile(filePath, newFileName & ".old")
    End Sub

End Module
