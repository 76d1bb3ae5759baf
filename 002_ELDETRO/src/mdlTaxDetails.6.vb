' Rebuilds per-invoice tax account rows in a second database, in steps that can be resumed. The
' first call checks the CREATEDBFORTAXAC flag in parameter2 and opens the main and tax-database
' connections. It then checks or stamps the ParentDb owner name, relinks tables, caches the
' tax-account parties, arms Idletimer and returns False. Calls made while Idletimer is enabled
' reopen the connections kept on it and walk Idletimer.tblList from Idletimer.Tag, deleting and
' reinserting tax rows for each batch of invoice numbers in Idletimer.OccupiedData. Idletimer
' holds all state between calls, so a call can stop when the idle check fails and the next one
' resumes; a full pass sets the flag to 2.
Imports System.Data.OleDb
Imports ADODB


Partial Module mdlTaxDetails
    ''' <summary>
    ''' Returns True only when the flag already reads 2 and the tables are found, or when a full
    ''' pass over every table finishes; every early stop, cancel or failure returns False. FromMenu
    ''' skips the parameter2 flag gate and shows a progress bar on the first call.
    ''' </summary>
    Public Function JK_ValidateForTaxAcDetailsTable(Optional ByVal FromMenu As Boolean = False) As Boolean
        ' Cross-thread control access checks are turned on for the whole application before any
        ' work starts.
        Control.CheckForIllegalCrossThreadCalls = True
        ' Exit Function returns the Boolean default, False, without touching the timer or the
        ' connections.
        If PrevInstance() Then
            Exit Function
        End If
        Dim Res As Object
        Dim RtnRes As Boolean = False
        Dim Tx As OleDbTransaction
        Dim mCmd As OleDbCommand
        Dim main_sql As Object
        Dim Sao_DataReader As OleDbDataReader
        Dim ConJk As OleDbConnection
        Dim ConMsql As OleDbConnection
        Try
            Dim sql As String = String.Empty
            Dim DtTax As New DataTable
            Dim RcdCount As Integer
            ' AllowNew_TaxAc stays False through the run and is set True only on the already-built
            ' path or after the pass ends.
            AllowNew_TaxAc = False
            Dim rsTmp As ADODB.Recordset

            ' A disabled Idletimer means this is the first call of a run, so gating, connection
            ' setup and linking happen here. The Else branch handles a resumed call and only
            ' reopens the connections stored on Idletimer.
            If Not Idletimer.Enabled Then
                Try
                    If FromMenu = True Then
                        JK_ShowProgressbar("Validate Tax Account Database", "Preparing...", pms.MDIForm1, 0, 0, "", False)
                    End If
                Catch ex As Exception

                End Try

                Try
                    ' Menu calls bypass the flag and always go on to validation; other callers
                    ' need a parameter2 row whose FieldValue1 is above zero.
                    If FromMenu = False Then

                        rsTmp = New ADODB.Recordset

                        RcdCount = 0

                        ' A static cursor is used so RecordCount returns the real row count rather
                        ' than -1.
                        rsTmp.Open("select * from parameter2 where UCASE(FieldName1)='CREATEDBFORTAXAC' AND FieldValue1>0", G_Con, ADODB.CursorTypeEnum.adOpenStatic)

                        RcdCount = rsTmp.RecordCount
                        If RcdCount = 0 Then
                            rsTmp.Close()
                            AllowNew_TaxAc = False
                            Idletimer.Stop()
                            Idletimer.Dispose()
                            Return False
                        End If
                        ' The end of a full pass writes 2, so that value skips the work: links are
                        ' refreshed and True returned. If a linked table is missing, the flag
                        ' drops to 0 and False is returned; an exception from the table check is
                        ' swallowed and treated as tables present. Any other positive value falls
                        ' through to a full validation.
                        If rsTmp.Fields("FieldValue1").Value = 2 Then
                            rsTmp.Close()
                            Try
                                If Not IsAllTableAvailableForTaxAc(Idletimer.tblList) Then
                                    Try
                                        G_Con.Execute("update parameter2 set FieldValue1=0 where UCASE(FieldName1)='CREATEDBFORTAXAC' ")
                                    Catch ex As Exception

                                    End Try
                                    AllowNew_TaxAc = False
                                    Idletimer.Stop()
                                    Idletimer.Dispose()
                                    Return False
                                End If
                            Catch ex As Exception

                            End Try
                            AllowNew_TaxAc = True
                            LinkRefreshjk()
                            Idletimer.Stop()
                            Idletimer.Dispose()
                            Return True
                        End If
                        rsTmp.Close()
                    End If
                Catch ex As Exception
                    AllowNew_TaxAc = False
                    Try
                        Idletimer.Stop()
                        Idletimer.Dispose()

                    Catch ex1 As Exception

                    End Try

                    Return False
                End Try

                Try
                    ' An empty fileTaxDB means no tax database is set, so the run ends before any
                    ' connection is opened.
                    If fileTaxDB = "" Then
                        AllowNew_TaxAc = False
                        Idletimer.Stop()
                        Idletimer.Dispose()

                        Return False
                    End If
                Catch ex As Exception
                End Try

                Try
                    ' Both connections are stored on Idletimer so resumed calls can reopen and
                    ' reuse them. ConMjk reaches the main database through ADOStrcnn and Conjk the
                    ' tax database through ADOStrcnn5_TaxDB.
                    Idletimer.ConMjk = New OleDbConnection
                    Idletimer.ConMjk.ConnectionString = ADOStrcnn
                    Idletimer.ConMjk.Open()

                    Idletimer.Conjk = New OleDbConnection
                    Idletimer.Conjk.ConnectionString = ADOStrcnn5_TaxDB
                    Idletimer.Conjk.Open()
                    ConJk = Idletimer.Conjk
                    ConMsql = Idletimer.ConMjk
                Catch ex As Exception
                    If Not Idletimer.Conjk.State = ConnectionState.Closed Then Idletimer.Conjk.Close()
                    If Not Idletimer.ConMjk.State = ConnectionState.Closed Then Idletimer.ConMjk.Close()

                    AllowNew_TaxAc = False
                    Idletimer.Stop()
                    Idletimer.Dispose()

                    Return False
                End Try
                Try

                    ' ParentDb holds the name of the main database file tied to this tax database.
                    ' It is compared with the upper-cased file name of pms.fileName without its
                    ' folder, e.g. C:\Data\shop.mdb gives SHOP.MDB. A mismatch closes both
                    ' connections and returns False before anything is written.
                    mCmd = New OleDbCommand("select DB_Name from ParentDb", ConJk)

                    Dim PrntDbName As String = mCmd.ExecuteScalar
                    If Not pms.fileName.Substring(pms.fileName.LastIndexOf("\") + 1).ToUpper = PrntDbName Then
                        If Not ConJk.State = ConnectionState.Closed Then ConJk.Close()
                        If Not ConMsql.State = ConnectionState.Closed Then ConMsql.Close()
                        mCmd.Dispose()

                        AllowNew_TaxAc = False
                        Idletimer.Dispose()

                        Return False
                    End If
                    mCmd.Dispose()
                Catch ex2 As Exception
                    ' This branch runs when the ParentDb query throws, as it does for a tax
                    ' database without that table. The table is created and stamped with the
                    ' current file name. Then all listed tables must exist, or the flag is reset
                    ' to 0 and the run ends.
                    Try
                        mCmd = New OleDbCommand("CREATE TABLE ParentDb ( DB_Name VARCHAR(20))", ConJk)
                        mCmd.ExecuteNonQuery()
                        mCmd.Dispose()
                    Catch ex3 As Exception
                    End Try
                    Try
                        ' OleDb binds ? placeholders by position, so the parameter name is only a
                        ' label.
                        mCmd = New OleDbCommand("insert into ParentDb(DB_Name)values(? )", ConJk)
                        mCmd.Parameters.AddWithValue("@DB_Name", pms.fileName.Substring(pms.fileName.LastIndexOf("\") + 1).ToUpper)
                        mCmd.ExecuteNonQuery()
                        mCmd.Dispose()
                    Catch ex4 As Exception
                    End Try

                    Try
                        If Not IsAllTableAvailableForTaxAc(Idletimer.tblList) Then
                            Try
                                G_Con.Execute("update parameter2 set FieldValue1=0 where UCASE(FieldName1)='CREATEDBFORTAXAC' ")
                            Catch ex As Exception

                            End Try
                            If Not ConJk.State = ConnectionState.Closed Then ConJk.Close()
                            If Not ConMsql.State = ConnectionState.Closed Then ConMsql.Close()

                            AllowNew_TaxAc = False
                            Idletimer.Dispose()

                            Return False
                        End If
                    Catch ex As Exception
                    End Try

                End Try

                Try
                    ' RunFromNode skips the tray balloon here and, further down, the whole
                    ' validation pass.
                    If Not Module1.RunFromNode Then
                        Idletimer.NotifyIconTaxAc = New NotifyIcon
                        Idletimer.NotifyIconTaxAc.Icon = My.Resources.favicon
                        Idletimer.NotifyIconTaxAc.Text = "For Tax Ac Details"

                        If Idletimer.NotifyIconTaxAc.Visible Then Idletimer.NotifyIconTaxAc.Visible = False
                        Idletimer.NotifyIconTaxAc.Visible = True
                        Idletimer.NotifyIconTaxAc.ShowBalloonTip(4000, "For Tax Ac Details", "Validation For Tax Account Detail Start.", ToolTipIcon.Info)
                    End If
                Catch ex1 As Exception

                End Try
                Try
                    ' Errors from CreateLinkTablejk are ignored. A False from
                    ' JK_RepairAndVerifyPmsUrLinks is logged with its report text from RpTxt and
                    ' ends the run before JK_CreateLinkTableForTmp and JK_CreateLinkTableForMFG
                    ' are reached.
                    CreateLinkTablejk()
                Catch ex As Exception
                End Try

                Dim RpTxt As String = String.Empty
                If Not PmsUrLinkMaintenance.JK_RepairAndVerifyPmsUrLinks(pms.fileName, pms.file4, RpTxt) Then
                    Call GlobalErrorHandler.LogMessage(RpTxt, "JK_ValidateForTaxAcDetailsTable", "mdlTaxDetails.vb")
                    Return False
                End If
                JK_CreateLinkTableForTmp()
                JK_CreateLinkTableForMFG()

            Else
                ' On a resumed call the connections made on the first call are reopened only if
                ' the previous call closed them.
                If Not Idletimer.Conjk.State = ConnectionState.Open Then Idletimer.Conjk.Open()
                If Not Idletimer.ConMjk.State = ConnectionState.Open Then Idletimer.ConMjk.Open()
                ConJk = Idletimer.Conjk
                ConMsql = Idletimer.ConMjk

            End If

            If Not Module1.RunFromNode Then

                Try
                    ' TaxDetailLog.txt is a relative path, so it is appended in the current
                    ' working directory. It gets start, per-table, per-batch and end lines.
                    My.Computer.FileSystem.WriteAllText("TaxDetailLog.txt", "Start at " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine, True)
                Catch ex1 As Exception

                End Try

                If Not Idletimer.Enabled Then
                    Try
                        Dim sqlTmp As String = String.Empty

                        Dim SChedName1 As String = String.Empty
                        Dim SChedName2 As String = String.Empty

                        ' Parties of account type 20 are cached in DtTax and on Idletimer.dtTax.
                        ' Each TaxCal_NET result line is kept only if its account code is found
                        ' here, and the party name supplies the column suffix.
                        sqlTmp = "select pcode,pname from party where accounttype=20 order by pcode"
                        mCmd = New OleDbCommand(sqlTmp, ConMsql)
                        Dim ad1 As New OleDbDataAdapter(mCmd)
                        ad1.Fill(DtTax)
                        Idletimer.dtTax = DtTax
                        ad1.Dispose()
                        mCmd.Dispose()

                    Catch ex As Exception
                    End Try
                Else

                    ' A resumed call reuses the party table cached on the first call instead of
                    ' querying again.
                    DtTax = Idletimer.dtTax

                End If

                If Not Idletimer.Enabled Then
                    ' Removing the handler before adding it leaves a single Elapsed handler even
                    ' if this setup runs more than once.
                    RemoveHandler Idletimer.Elapsed, AddressOf Idletimer_Tick
                    AddHandler Idletimer.Elapsed, AddressOf Idletimer_Tick

                    ' Tag is the tblList index to resume from. This first call only arms the timer
                    ' at a 100 ms interval, closes both connections and returns False. The
                    ' per-table pass below runs only on a call made while the timer is enabled.
                    Idletimer.Tag = 0
                    Idletimer.Interval = 100
                    Idletimer.Start()
                    isIdlejk = False
                    AllowNew_TaxAc = False
                    My.Computer.FileSystem.WriteAllText("TaxDetailLog.txt", "End at " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine, True)
                    If Not Idletimer.Conjk.State = ConnectionState.Closed Then Idletimer.Conjk.Close()
                    If Not Idletimer.ConMjk.State = ConnectionState.Closed Then Idletimer.ConMjk.Close()
                    Return False
                End If

                AllowNew_TaxAc = False
                Try

                Catch ex As Exception

                End Try

                Dim rcnt As Long = 0
                Dim TBList, TBListSql, TBListSql1, TBListSql2 As ArrayList
                ' tblList and tblListSql are read in step: the same index gives a tax table name
                ' and the query prefix used to fetch one invoice's lines for it.
                TBList = Idletimer.tblList
                TBListSql = Idletimer.tblListSql
                TBListSql1 = Idletimer.tblListSql1
                TBListSql2 = Idletimer.tblListSql2

                Try

                    Try
                        ' CreateCommandTaxAcjk is called only while TaxAcParameter is empty. The
                        ' insert below uses TaxAcClm and TaxAcParameter, and entries from index 4
                        ' on in TaxAcParameter also name its Double parameters.
                        If TaxAcParameter = String.Empty Then

                            CreateCommandTaxAcjk("Sale_TaxAc")

                        End If

                    Catch ex1 As Exception
                    End Try

                    Try
                        ' A run starting at table 0 clears PartyQueryForValidate, while a resumed
                        ' run keeps it.
                        If Val(Idletimer.Tag) = 0 Then PartyQueryForValidate = ""

                        Dim i As Integer
                        ' Starting at Tag lets an interrupted run carry on at the table it was on
                        ' instead of table 0.
                        For i = Val(Idletimer.Tag) To TBList.Count - 1
                            Try
                                JK_CloseProgressbar()
                            Catch ex3 As Exception
                            End Try

                            Try
                                JK_ShowProgressbar("Validate Tax Account Database", "Preparing...", Nothing, 0, 0, "", False)
                            Catch ex3 As Exception

                            End Try
                            Try

                                ' This check recurs throughout the loop: if isIdlejk is set and
                                ' fnIdleTime() is under 3, the pass stops and returns False. Tag,
                                ' CopyOfBinu, OperationCount and TotRec on Idletimer are left as
                                ' they are, so the next call resumes at the same table and batch
                                ' position.
                                If isIdlejk And fnIdleTime() < 3 Then
                                    isIdlejk = False
                                    AllowNew_TaxAc = False
                                    My.Computer.FileSystem.WriteAllText("TaxDetailLog.txt", "End at " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine, True)
                                    Try
                                        JK_CloseProgressbar()
                                    Catch ex1 As Exception

                                    End Try
                                    Return False
                                End If

                            Catch ex As Exception
                            End Try

                            Try

                                Dim FilePath As String = String.Empty
                                FilePath = Application.StartupPath & "\OPERATION\Operation_TaxAcTxt.txt"
                                If System.IO.File.Exists(FilePath) Then
                                    RtnRes = True

                                End If

                            Catch ex As Exception
                            End Try
                            Try
                                If isIdlejk And fnIdleTime() < 3 Then
                                    isIdlejk = False
                                    AllowNew_TaxAc = False
                                    My.Computer.FileSystem.WriteAllText("TaxDetailLog.txt", "End at " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine, True)
                                    Try
                                        JK_CloseProgressbar()
                                    Catch ex1 As Exception

                                    End Try
                                    Return False
                                End If

                            Catch ex As Exception
                            End Try

                            Dim TblClm As String = TBList(i)

                            ' CopyOfBinu marks the table whose work list is already prepared. A
                            ' new table gets its validation query run and its result handed to
                            ' CreateTaxAcTxt. The same table on a resumed call only restores the
                            ' saved query prefix and record count.
                            If Not Idletimer.CopyOfBinu = i Then

                                My.Computer.FileSystem.WriteAllText("TaxDetailLog.txt", "OPERATION ON > " & TblClm & " " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine, True)

                                main_sql = TBListSql(i)
                                Dim sql1 As String = MakeQueryForValidateTaxAcDetailjk(TblClm, ConMsql, main_sql)

                                Dim dt As New DataTable

                                mCmd = New OleDbCommand(sql1, ConMsql)

                                Dim da As OleDbDataAdapter = New OleDbDataAdapter(mCmd)

                                da.Fill(dt)
                                da.Dispose() : mCmd.Dispose()

                                Idletimer.main_sql = main_sql
                                Idletimer.TotRec = 0

                                If dt.Rows.Count > 0 Then
                                    Dim TxInvFld As String = "txinv"
                                    ' Only rows with a txinv value are kept, sorted on txinv,
                                    ' because DataView.Find searches the sort column. The view is
                                    ' later used to test whether an invoice is in this table's
                                    ' validation result.
                                    Dim DVw As New DataView(dt, TxInvFld & " is not null", TxInvFld & " ASC", DataViewRowState.CurrentRows)
                                    Idletimer.DView = DVw
                                Else
                                    ' An empty result marks the table as prepared without updating
                                    ' Tag, so the loop moves straight to the next table.
                                    Idletimer.CopyOfBinu = i
                                    Continue For
                                End If

                                ' OperationCount is reset so the first batch is read from its
                                ' start.
                                Idletimer.CreateTaxAcTxt(dt)
                                Idletimer.OperationCount = 0
                            Else
                                main_sql = Idletimer.main_sql
                                rcnt = Idletimer.TotRec
                            End If
                            Try
                                ' Storing the index in both fields lets the next call resume at
                                ' this table without rebuilding its work list.
                                Idletimer.CopyOfBinu = i
                                Idletimer.Tag = i
                            Catch ex As Exception

                            End Try
                            Try

                                ' A True from JK_ReSetProgressbar is handled as a cancel:
                                ' connections are closed, the timer is stopped and disposed, and
                                ' the function exits with False.
                                If JK_ReSetProgressbar("", "Validate " & TblClm & "...", 0, 0, " ", 0) Then
                                    If Not ConJk.State = ConnectionState.Closed Then ConJk.Close()
                                    If Not ConMsql.State = ConnectionState.Closed Then ConMsql.Close()
                                    Idletimer.Stop()
                                    Idletimer.Dispose()

                                    isIdlejk = False
                                    Exit Function
                                End If
                            Catch ex As Exception
                            End Try

                            Try
                                If isIdlejk And fnIdleTime() < 3 Then
                                    isIdlejk = False
                                    AllowNew_TaxAc = False
                                    My.Computer.FileSystem.WriteAllText("TaxDetailLog.txt", "End at " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine, True)

                                    Try
                                        JK_CloseProgressbar()
                                    Catch ex1 As Exception

                                    End Try
                                    Return False
                                End If

                            Catch ex As Exception
                            End Try
                            Try
                                ' When the current batch is used up (OperationCount equals the
                                ' OccupiedData count, which includes 0 = 0 on a new table),
                                ' OccupiedTaxAcTxt(10) loads the next batch. OperationCount is
                                ' then 0, so the second check matches only if that load left
                                ' OccupiedData empty, and OccupiedTaxAcTakenTxt(10) is tried.
                                If Idletimer.OccupiedData.Count = Idletimer.OperationCount Then

                                    Idletimer.OperationCount = 0
                                    Idletimer.OccupiedTaxAcTxt(10)

                                End If
                            Catch ex As Exception
                            End Try

                            Try
                                If Idletimer.OccupiedData.Count = Idletimer.OperationCount Then

                                    Idletimer.OperationCount = 0
                                    Idletimer.OccupiedTaxAcTakenTxt(10)

                                End If
                            Catch ex1 As Exception
                            End Try
                            Try
                                If isIdlejk And fnIdleTime() < 3 Then
                                    isIdlejk = False
                                    AllowNew_TaxAc = False

                                    Try
                                        JK_CloseProgressbar()
                                    Catch ex1 As Exception

                                    End Try
                                    Return False
                                End If

                            Catch ex As Exception
                            End Try
                            ' An empty work list skips straight to the next table.
                            If Idletimer.OccupiedData.Count > 0 Then
                                Dim j As Integer
                                ' j starts at OperationCount, so a resumed call skips invoices of
                                ' this batch that were already handled.
                                For j = Idletimer.OperationCount To Idletimer.OccupiedData.Count - 1

                                    Try
                                        Try
                                            If isIdlejk And fnIdleTime() < 3 Then
                                                isIdlejk = False
                                                AllowNew_TaxAc = False

                                                Try
                                                    JK_CloseProgressbar()
                                                Catch ex1 As Exception

                                                End Try
                                                Return False
                                            End If

                                        Catch ex As Exception
                                        End Try
                                        Dim remrowNo As Integer = -1
                                        ' If the invoice is found in the validation view, its rows
                                        ' in the tax table are deleted first, so the inserts below
                                        ' replace them rather than add to them.
                                        remrowNo = Idletimer.DView.Find(Idletimer.OccupiedData(j).ToString())

                                        If remrowNo > -1 Then
                                            Dim CmdDel As New OleDbCommand("delete * from " & TblClm & " where invno=?", ConJk)
                                            CmdDel.Parameters.AddWithValue("@invno", Idletimer.OccupiedData(j).ToString())
                                            CmdDel.ExecuteNonQuery()
                                            CmdDel.Dispose()
                                        End If
                                        Try
                                            If isIdlejk And fnIdleTime() < 3 Then
                                                isIdlejk = False
                                                AllowNew_TaxAc = False

                                                Try
                                                    JK_CloseProgressbar()
                                                Catch ex1 As Exception

                                                End Try
                                                Return False
                                            End If
                                        Catch ex As Exception

                                        End Try
                                        Dim sqlNew As String = String.Empty

                                        ' main_sql must end just after an opening quote. The
                                        ' invoice number, with single quotes doubled, and a
                                        ' closing quote complete the literal: a prefix ending
                                        ' invno=' plus A'12 gives invno='A''12'.
                                        Dim CmdTmp As New OleDbCommand(main_sql & Idletimer.OccupiedData(j).ToString().Replace("'", "''") & "'", ConMsql)

                                        Dim Sbz_DataReader As OleDbDataReader = CmdTmp.ExecuteReader()
                                        If Sbz_DataReader.HasRows Then
                                            Dim rcount As Long = 0
                                            While Sbz_DataReader.Read
                                                sqlNew = ""

                                                ' TaxCal_NET receives reader columns 4 to 9 and 11,
                                                ' plus column 10 with DBNull turned into 0. It
                                                ' writes its result text into sqlNew, which is
                                                ' parsed next.
                                                pms.TaxCal_NET(Sbz_DataReader.Item(4), Sbz_DataReader.Item(5), Sbz_DataReader.Item(6), Sbz_DataReader.Item(7), Sbz_DataReader.Item(8), Sbz_DataReader.Item(9), 0, 0, 0, Sbz_DataReader.Item(11), IIf(IsDBNull(Sbz_DataReader(10)), 0, Sbz_DataReader(10)), 0, 0, sqlNew, True)

                                                Try
                                                    If isIdlejk And fnIdleTime() < 3 Then
                                                        isIdlejk = False
                                                        AllowNew_TaxAc = False
                                                        Try
                                                            JK_CloseProgressbar()
                                                        Catch ex1 As Exception

                                                        End Try

                                                        Return False
                                                    End If

                                                Catch ex As Exception

                                                End Try

                                                ' sqlNew separates records with |PMS| and fields
                                                ' with semicolons. Field 1 is the tax account code
                                                ' and fields 3 to 8 are the amounts stored below;
                                                ' blank records are skipped.
                                                Dim row As String() = Split(sqlNew, "|PMS|")

                                                For cqty As Integer = 0 To row.Length - 1
                                                    If row(cqty).ToString.Trim = "" Then Continue For
                                                    Dim rrow() As String = Split(row(cqty), ";")
                                                    Dim dr As DataRow
                                                    ' A new row from a clone of tblTaxDetails carries
                                                    ' that table's columns. Only the four key columns
                                                    ' and this account's six columns are filled; the
                                                    ' rest stay DBNull.
                                                    dr = tblTaxDetails.Clone.NewRow

                                                    Dim dtTmp As New DataTable
                                                    ' Codes that match no cached tax account are
                                                    ' skipped, so nothing is inserted for them.
                                                    dtTmp = pmsReturnDataFromDatatable(DtTax, "pcode=" & rrow(1).ToString, "")

                                                    If dtTmp.Rows.Count = 0 Then Continue For
                                                    dr(0) = Sbz_DataReader(0)
                                                    dr(1) = Sbz_DataReader(1)
                                                    dr(2) = Sbz_DataReader(2)
                                                    dr(3) = Sbz_DataReader(3)

                                                    ' Column names join the account code, a kind tag and
                                                    ' the party name with spaces removed and dots turned
                                                    ' into @. For code 101 named V.A.T 5, field 5 goes
                                                    ' to 101_SALE_AMT_V@A@T5, field 6 to 101_NET_SALE_,
                                                    ' field 3 to 101_ON_AMT_, field 7 to 101_ON_AMT_FR_,
                                                    ' field 4 to 101_V@A@T5 and field 8 to
                                                    ' 101_V@A@T5_FR.
                                                    dr(rrow(1).ToString & "_SALE_AMT_" & Replace(dtTmp.Rows(0)("pname").ToString.Replace(" ", String.Empty), ".", "@")) = rrow(5).ToString
                                                    dr(rrow(1).ToString & "_NET_SALE_" & Replace(dtTmp.Rows(0)("pname").ToString.Replace(" ", String.Empty), ".", "@")) = rrow(6).ToString
                                                    dr(rrow(1).ToString & "_ON_AMT_" & Replace(dtTmp.Rows(0)("pname").ToString.Replace(" ", String.Empty), ".", "@")) = rrow(3).ToString
                                                    dr(rrow(1).ToString & "_ON_AMT_FR_" & Replace(dtTmp.Rows(0)("pname").ToString.Replace(" ", String.Empty), ".", "@")) = rrow(7).ToString
                                                    dr(rrow(1).ToString & "_" & Replace(dtTmp.Rows(0)("pname").ToString.Replace(" ", String.Empty), ".", "@")) = rrow(4).ToString

                                                    dr(rrow(1).ToString & "_" & Replace(dtTmp.Rows(0)("pname").ToString.Replace(" ", String.Empty), ".", "@") & "_FR") = rrow(8).ToString

                                                    Dim ar() As String = TaxAcParameter.Split(",")

                                                    ' Each record becomes one INSERT into the current
                                                    ' tax table, using TaxAcClm as the column list and
                                                    ' TaxAcParameter as the placeholders.
                                                    sql = "INSERT INTO " & TblClm & "(" & TaxAcClm & " )values(" & TaxAcParameter & ")"

                                                    Dim cmd As New OleDbCommand(sql, ConJk)

                                                    ' Parameters bind by position, so the four typed key
                                                    ' parameters and the Double ones must follow the
                                                    ' column order of TaxAcClm. The loop takes names
                                                    ' from ar from index 4 up to the last tblTaxDetails
                                                    ' column, so TaxAcParameter needs at least that many
                                                    ' entries.
                                                    cmd.Parameters.Add("[@InvNo]", OleDbType.VarChar).Value = dr(0)
                                                    cmd.Parameters.Add("[@pno1]", OleDbType.Integer).Value = dr(1)
                                                    cmd.Parameters.Add("[@BatchNo]", OleDbType.VarChar).Value = dr(2)
                                                    cmd.Parameters.Add("[@ProdPos]", OleDbType.Integer).Value = dr(3)

                                                    For cnt As Integer = 4 To dr.ItemArray.Length - 1
                                                        cmd.Parameters.Add(ar(cnt).Trim, OleDbType.Double).Value = dr(cnt)
                                                    Next
                                                    Try
                                                        If isIdlejk And fnIdleTime() < 3 Then
                                                            isIdlejk = False
                                                            AllowNew_TaxAc = False
                                                            Try

                                                                JK_CloseProgressbar()

                                                            Catch ex1 As Exception

                                                            End Try

                                                            Return False

                                                        End If

                                                    Catch ex As Exception

                                                    End Try
                                                    ' Each insert runs and commits in its own
                                                    ' transaction on the tax connection. Res adds up the
                                                    ' affected-row counts.
                                                    Tx = ConJk.BeginTransaction
                                                    cmd.Transaction = Tx
                                                    Res += cmd.ExecuteNonQuery()
                                                    Tx.Commit()
                                                    cmd.Dispose()
                                                    dtTmp.Dispose()
                                                    dtTmp = Nothing

                                                    dr = Nothing
                                                Next

                                            End While
                                        End If
                                        ' rcnt counts invoices handled, not rows inserted. It is
                                        ' saved as TotRec so a resumed call carries on the same
                                        ' total.
                                        rcnt = rcnt + 1
                                        Idletimer.TotRec = rcnt
                                        Sbz_DataReader.Close()
                                        CmdTmp.Dispose()
                                        Idletimer.removeItemInTaxAcTxt(Idletimer.OccupiedData(j))

                                    Catch ex1 As Exception
                                        ' A failure on one invoice shows its message, and
                                        ' OperationCount still advances, so the batch moves past
                                        ' that invoice.
                                        MsgBox(ex1.Message)
                                    End Try

                                    Idletimer.OperationCount += 1

                                    Try
                                        If isIdlejk And fnIdleTime() < 3 Then
                                            isIdlejk = False
                                            AllowNew_TaxAc = False

                                            Try
                                                JK_CloseProgressbar()
                                            Catch ex1 As Exception

                                            End Try
                                            Return False
                                        End If

                                    Catch ex As Exception
                                    End Try
                                    Try
                                        ' After the last invoice of a batch, the count is logged
                                        ' and progress is shown; a True there again cancels and
                                        ' exits. The next batch is then loaded. If it has items, j
                                        ' is set to -1 so Next brings it back to 0 and the new
                                        ' batch is walked in the same loop. An empty batch closes
                                        ' the progress bar and ends this table.
                                        If Idletimer.OccupiedData.Count = Idletimer.OperationCount Then

                                            My.Computer.FileSystem.WriteAllText("TaxDetailLog.txt", Idletimer.OccupiedData.Count & " " & "Record set Complete " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine, True)

                                            Idletimer.OperationCount = 0

                                            Try
                                                If JK_ReSetProgressbar("", "Updating " & TblClm & "...", 0, 0, "Total Records: " & rcnt, -1) Then
                                                    If Not ConMsql.State = ConnectionState.Closed Then ConMsql.Close()
                                                    If Not ConJk.State = ConnectionState.Closed Then ConJk.Close()
                                                    Idletimer.Stop()
                                                    Idletimer.Dispose()

                                                    isIdlejk = False
                                                    Exit Function

                                                End If
                                            Catch ex1 As Exception
                                            End Try

                                            Idletimer.OccupiedTaxAcTxt(10)
                                            Try
                                                If isIdlejk And fnIdleTime() < 3 Then
                                                    isIdlejk = False
                                                    AllowNew_TaxAc = False

                                                    Try
                                                        JK_CloseProgressbar()
                                                    Catch ex1 As Exception

                                                    End Try
                                                    Return False
                                                End If

                                            Catch ex1 As Exception
                                            End Try

                                            If Idletimer.OccupiedData.Count > 0 Then
                                                j = -1
                                                Continue For
                                            End If
                                            Try
                                                JK_CloseProgressbar()
                                            Catch ex1 As Exception
                                            End Try
                                        End If
                                    Catch ex As Exception
                                    End Try

                                Next

                            End If
                        Next

                    Catch ex As Exception
                    End Try

                    If Not ConJk.State = ConnectionState.Closed Then ConJk.Close()
                    If Not ConMsql.State = ConnectionState.Closed Then ConMsql.Close()

                    Try
                        ' Finishing every table sets the flag to 2, so later non-menu calls return
                        ' True right after the table check.
                        G_Con.Execute("update parameter2 set FieldValue1=2 where UCASE(FieldName1)='CREATEDBFORTAXAC' ")
                    Catch ex As Exception

                    End Try

                Catch ex As Exception

                End Try
            Else
                ' RunFromNode skips the validation pass and only closes the connections.
                AllowNew_TaxAc = True
                If Not ConJk.State = ConnectionState.Closed Then ConJk.Close()
                If Not ConMsql.State = ConnectionState.Closed Then ConMsql.Close()
            End If

            ' From here the run counts as finished. The timer stops, and the completion balloon
            ' shows for a second before the timer is disposed. The operation file under OPERATION
            ' is deleted and an end line is logged.
            AllowNew_TaxAc = True

            Try

                Idletimer.Stop()
                isIdlejk = False
                JK_CloseProgressbar()

            Catch ex As Exception

            End Try

            Try
                If Idletimer.NotifyIconTaxAc.Visible Then Idletimer.NotifyIconTaxAc.Visible = False
                Idletimer.NotifyIconTaxAc.Visible = True
                Idletimer.NotifyIconTaxAc.ShowBalloonTip(4000, "For Tax Ac Details", "Validation For Tax Account Detail Complete.", ToolTipIcon.Info)
                System.Threading.Thread.Sleep(1000)
            Catch ex As Exception

            End Try
            Try
                Idletimer.Dispose()

            Catch ex As Exception

            End Try

            Try
                Dim FilePath As String = String.Empty
                FilePath = Application.StartupPath & "\OPERATION\Operation_TaxAcTxt.txt"
                System.IO.File.Delete(FilePath)
                My.Computer.FileSystem.WriteAllText("TaxDetailLog.txt", "End OPERATION " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine, True)

            Catch ex As Exception
            End Try
            Return True
        Catch ex As Exception
            ' Any error not handled above stops the timer, closes both connections, disposes the
            ' timer and returns False.
            Idletimer.Stop()
            AllowNew_TaxAc = False
            If Not ConJk.State = ConnectionState.Closed Then ConJk.Close()
            If Not ConMsql.State = ConnectionState.Closed Then ConMsql.Close()
            Idletimer.Dispose()

            Return False
        End Try
    End Function

End Module
