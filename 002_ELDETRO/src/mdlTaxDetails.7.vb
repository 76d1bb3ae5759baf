' Rebuilds per-invoice tax account rows in a separate tax database from sales data in the main
' database. One function opens a connection to each database and keeps both on the shared
' Idletimer object. It binds the tax database to the current main file through a ParentDb table,
' then walks the table names in Idletimer.tblList. For each table it deletes and re-inserts the
' rows of every invoice returned by a validation query, splitting the TaxCal_NET result into one
' row per tax party. Progress-bar calls double as stop checks, and AllowNew_TaxAc, isIdlejk and
' the parameter2 CREATEDBFORTAXAC value record the outcome.
Imports System.Data.OleDb
Imports System.IO
Imports pmsCommonNet4v2.Kbmod.Common.KbModCommon
Imports System.Data.Common
Imports pmsCommonNet4v2

Partial Module mdlTaxDetails

    ''' <summary>
    ''' Returns True only when the run reaches its end; every early exit, including a stop from the
    ''' progress bar, leaves the default False. forReset picks between resetting a progress bar
    ''' already on screen and opening a new one over MDIForm1.
    ''' </summary>
    Public Function JK_UpdateTaxAcDetailsTable(Optional ByVal forReset As Boolean = False, Optional ByVal Ownerfrm As Object = Nothing) As Boolean
        ' With this set, WinForms throws when a control is touched from a thread other than its
        ' creator, so cross-thread access in the progress and notify calls below surfaces as
        ' exceptions.
        Control.CheckForIllegalCrossThreadCalls = True
        ' A second running instance returns False before any shared state is changed.
        If PrevInstance() Then Exit Function
        Dim res As Object
        Dim cmd1 As OleDbCommand
        Dim chkTable As Boolean = False
        Dim Tablenames As String = String.Empty
        Dim dtTaxParty As New DataTable
        Dim Conn As OleDbConnection
        Dim ConMs As OleDbConnection
        Try
            ' The flag stays False while rows are rebuilt and is set True only after the table
            ' loop has finished.
            AllowNew_TaxAc = False


            ' A fresh Timerjk replaces the old one, so the connections and notify icon below
            ' attach to a new object; an error while closing the old one is ignored.
            Try
                Idletimer.Close()
                Idletimer = New Timerjk()
            Catch ex As Exception
            End Try

            Try
                ' Without a tax database path there is nothing to validate, so the run stops
                ' before any connection is opened.
                If fileTaxDB = "" Then
                    MsgBox("fileTaxDB IS BLANK", vbInformation, "Enhance Tax Account Database")
                    AllowNew_TaxAc = False
                    Idletimer.Stop()
                    Idletimer.Dispose()
                    Exit Function
                End If
            Catch ex As Exception
            End Try
            Try
                If forReset = True Then
                    JK_ReSetProgressbar("Validate Tax Account Database", "Preparing...", 0, 0, "", -1)
                Else
                    JK_ShowProgressbar("Validate Tax Account Database", "Preparing...", MDIForm1, 0, 0, "", False)
                End If
            Catch ex As Exception

            End Try
            Try
                ' ConMjk (ConMs below) is the main database that supplies invoices and parties.
                ' Conjk (Conn below) is the tax database that takes the deletes and inserts. Both
                ' stay open for the whole loop and are closed on each exit path.
                Idletimer.ConMjk = New OleDbConnection()
                Idletimer.ConMjk.ConnectionString = ADOStrcnn
                Idletimer.ConMjk.Open()
                Idletimer.Conjk = New OleDbConnection()
                Idletimer.Conjk.ConnectionString = ADOStrcnn5_TaxDB
                Idletimer.Conjk.Open()
                Conn = Idletimer.Conjk
                ConMs = Idletimer.ConMjk
            Catch ex As Exception
                ' If either open fails, whichever connection did open is closed and the run
                ' returns False.
                If Not Idletimer.Conjk.State = ConnectionState.Closed Then
                    Idletimer.Conjk.Close()
                End If
                If Not Idletimer.ConMjk.State = ConnectionState.Closed Then
                    Idletimer.ConMjk.Close()
                End If
                AllowNew_TaxAc = False
                Idletimer.Stop()
                Idletimer.Dispose()
                Exit Function
            End Try


            Try

                ' ParentDb ties the tax database to one main file. The stored name must equal the
                ' upper-cased file-name part of fileName: for C:\Data\shop.accdb the compared
                ' value is SHOP.ACCDB.
                cmd1 = New OleDbCommand("select DB_Name from ParentDb", Conn)
                Dim parentdb As String = cmd1.ExecuteScalar
                ' A differing stored name stops the run. An empty ParentDb table comes back as
                ' Nothing, which compares as an empty string and so also stops it. The message
                ' names the tax file, not the main one.
                If fileName.Substring(fileName.LastIndexOf("\") + 1).ToUpper() <> parentdb Then
                    MsgBox(fileTaxDB.Substring(fileTaxDB.LastIndexOf("\") + 1).ToUpper() & ".accdb has not valid parent!", vbInformation)
                    If Not Conn.State = ConnectionState.Closed Then
                        Conn.Close()
                    End If
                    If Not ConMs.State = ConnectionState.Closed Then
                        ConMs.Close()
                    End If

                    cmd1.Dispose()
                    AllowNew_TaxAc = False
                    Idletimer.Dispose()
                    Exit Function
                End If
                cmd1.Dispose()

            Catch ex As Exception
                ' Reaching here means the ParentDb query itself failed, and this is handled as a
                ' tax database not yet bound. The table is created and the current main file name
                ' is stored; each step ignores its own error.
                Try
                    cmd1 = New OleDbCommand("CREATE TABLE ParentDb ( DB_Name VARCHAR(20))", Conn)
                    cmd1.ExecuteNonQuery()
                    cmd1.Dispose()
                Catch ex20 As Exception

                End Try
                Try
                    cmd1 = New OleDbCommand("insert into ParentDb(DB_Name)values(?)", Conn)
                    cmd1.Parameters.AddWithValue("@DB_Name", fileName.Substring(fileName.LastIndexOf("\") + 1).ToUpper())
                    cmd1.ExecuteNonQuery()
                    cmd1.Dispose()
                Catch ex21 As Exception

                End Try
                Try

                    ' After first binding, the table check over Idletimer.tblList must pass. If it
                    ' fails, CREATEDBFORTAXAC is set to 0 in parameter2 and the run ends without
                    ' rebuilding anything.
                    If Not IsAllTableAvailableForTaxAc(Idletimer.tblList) Then
                        Try
                            G_Con.Execute("update parameter2 set FieldValue1=0 where UCASE(FieldName1)='CREATEDBFORTAXAC' ")
                        Catch exx As Exception
                        End Try
                        If Not Conn.State = ConnectionState.Closed Then
                            Conn.Close()
                        End If
                        If Not ConMs.State = ConnectionState.Closed Then
                            ConMs.Close()
                        End If
                        AllowNew_TaxAc = False
                        Idletimer.Dispose()
                        Exit Function
                    End If
                Catch ex2 As Exception

                End Try


            End Try

            Try
                ' The tray icon is hidden and shown again so the start balloon appears even if an
                ' icon was already visible.
                Idletimer.NotifyIconTaxAc = New NotifyIcon()
                Idletimer.NotifyIconTaxAc.Icon = My.Resources.favicon
                Idletimer.NotifyIconTaxAc.Text = "For Tax Ac Details"
                If Idletimer.NotifyIconTaxAc.Visible Then Idletimer.NotifyIconTaxAc.Visible = False
                Idletimer.NotifyIconTaxAc.Visible = True
                Idletimer.NotifyIconTaxAc.ShowBalloonTip(4000, "For Tax Ac Details", "Validation For Tax Account Detail Start.", ToolTipIcon.Info)
            Catch eriii As Exception

            End Try


            Try
                CreateLinkTablejk()
            Catch ex As Exception

            End Try
            Try
                ' Appends a start line to TaxDetailLog.txt, a relative path resolved against the
                ' current directory. The matching end line is written only after a completed run.
                My.Computer.FileSystem.WriteAllText("TaxDetailLog.txt", "Start at " & Format(Now, "dd/MM/yy hh:mm:ss tt") & "" & vbCrLf, True)
            Catch ex As Exception
            End Try


            Try
                Dim qrypname As String = String.Empty
                Dim qrypcode As String = String.Empty
                ' Tax parties are party rows with accounttype 20. The table is kept in dtTaxParty
                ' and shared as Idletimer.dtTax, and later rows are built only for party codes
                ' found in it.
                qrypcode = "select pcode,pname from party where accounttype=20 order by pcode"
                cmd1 = New OleDbCommand(qrypcode, ConMs)
                Dim da11 As New OleDbDataAdapter(cmd1)
                da11.Fill(dtTaxParty)
                Idletimer.dtTax = dtTaxParty
                da11.Dispose()
                cmd1.Dispose()
            Catch ex As Exception

            End Try
            AllowNew_TaxAc = False
            Try

            Catch ex As Exception

            End Try


            Dim I As Long = 0

            ' tblList and tblListSql are paired by index: position i51 gives a tax table name and
            ' the detail query prefix used for that same table.
            Dim querySql As ArrayList = Idletimer.tblList
            Dim querySql1 As ArrayList = Idletimer.tblListSql
            Dim querydataTable As ArrayList = Idletimer.tblListSql1
            Dim ExecuteCommand As ArrayList = Idletimer.tblListSql2

            Try
                Try
                    ' TaxAcParameter feeds both the insert's values list and the comma-split
                    ' parameter names below. CreateCommandTaxAcjk is called only while it is still
                    ' empty.
                    If TaxAcParameter = String.Empty Then
                        CreateCommandTaxAcjk("Sale_TaxAc")
                    End If
                Catch ex As Exception

                End Try

                Try
                    PartyQueryForValidate = ""

                    For i51 As Integer = 0 To querySql.Count - 1

                        Try
                            Dim StrCmd As String = String.Empty
                            StrCmd = Application.StartupPath & "\OPERATION\Operation_TaxAcTxt.txt"
                            If IO.File.Exists(StrCmd) Then
                                chkTable = True
                            End If
                        Catch ex As Exception

                        End Try
                        Tablenames = querySql(i51)
                        Try
                            ' A True return from JK_ReSetProgressbar is treated as a stop request.
                            ' Both connections are closed, the timer is disposed, isIdlejk is
                            ' cleared and False is returned.
                            If JK_ReSetProgressbar("", "Initialize " & Tablenames & "...", 0, 0, " ", 0) = True Then

                                If Not Conn.State = ConnectionState.Closed Then
                                    Conn.Close()
                                End If
                                If Not ConMs.State = ConnectionState.Closed Then
                                    ConMs.Close()
                                End If
                                Idletimer.Stop()
                                Idletimer.Dispose()
                                isIdlejk = False
                                Exit Function
                            End If
                        Catch ex As Exception

                        End Try
                        Dim stramm As Object = querySql1(i51)

                        ' The validation query runs on the main database, and its first column is
                        ' an invoice number. Each invoice it returns is rebuilt in full in the
                        ' current table.
                        Dim quryString As String = MakeQueryForValidateTaxAcDetailjk(Tablenames, ConMs, stramm)
                        Dim strAppend As String = quryString
                        cmd1 = New OleDbCommand(strAppend, ConMs)
                        Dim daaf1 As OleDbDataReader = cmd1.ExecuteReader
                        If daaf1.HasRows Then
                            While daaf1.Read
                                Try
                                    ' Existing rows for the invoice are deleted first, so a rerun
                                    ' replaces them rather than adding duplicates.
                                    Dim cmddel As New OleDbCommand("delete * from " & Tablenames & " where invno=?", Conn)
                                    cmddel.Parameters.AddWithValue("@invno", daaf1.Item(0).ToString)
                                    cmddel.ExecuteNonQuery()
                                    cmddel.Dispose()
                                    Dim taxacstr As String = String.Empty

                                    ' stramm is a query prefix that ends inside an open quote, so
                                    ' the invoice number is appended and the quote is closed.
                                    ' Columns 0 to 3 are the key fields copied into the row, and 4
                                    ' to 11 feed TaxCal_NET.
                                    Dim cmdtaxd As New OleDbCommand(stramm & daaf1.Item(0).ToString & "'", ConMs)
                                    Dim daaftaxd As OleDbDataReader = cmdtaxd.ExecuteReader
                                    If daaftaxd.HasRows Then
                                        Dim SrNo As Long = 0
                                        While daaftaxd.Read
                                            taxacstr = ""
                                            ' Column 10 may be DBNull and is passed as 0. taxacstr
                                            ' is cleared before each call and read back afterwards
                                            ' as the per-party tax breakdown for this detail line.
                                            TaxCal_NET(daaftaxd.Item(4), daaftaxd.Item(5), daaftaxd.Item(6), daaftaxd.Item(7), daaftaxd.Item(8), daaftaxd.Item(9), 0, 0, 0, daaftaxd.Item(11), IIf(IsDBNull(daaftaxd.Item(10)), 0, daaftaxd.Item(10)), 0, 0, taxacstr, True)

                                            ' Entries are separated by |PMS| and fields by
                                            ' semicolons. Field 1 is the party code, and fields 3
                                            ' to 8 are the amounts for that party's six columns.
                                            ' Blank entries and codes missing from dtTaxParty are
                                            ' skipped.
                                            Dim mySplit As String() = Split(taxacstr, "|PMS|")
                                            For iO1 As Integer = 0 To mySplit.Length - 1
                                                Dim strsurvey As String() = Split(mySplit(iO1), ";")
                                                If mySplit(iO1).ToString.Trim = "" Then Continue For
                                                ' Clone copies only the schema of tblTaxDetails, so
                                                ' each entry gets a fresh row whose unset columns
                                                ' stay DBNull.
                                                Dim adRow As DataRow = tblTaxDetails.Clone.NewRow()
                                                Dim dttl As New DataTable
                                                dttl = pmsReturnDataFromDatatable(dtTaxParty, "pcode=" & strsurvey(1).ToString, "")
                                                If dttl.Rows.Count = 0 Then Continue For
                                                adRow(0) = daaftaxd.Item(0)
                                                adRow(1) = daaftaxd.Item(1)
                                                adRow(2) = daaftaxd.Item(2)
                                                adRow(3) = daaftaxd.Item(3)
                                                ' A column name is the code, a suffix, then pname
                                                ' with spaces removed and dots turned into @. For
                                                ' example, code 101 with pname G.S.T Out gives
                                                ' 101_SALE_AMT_G@S@TOut, 101_G@S@TOut and
                                                ' 101_G@S@TOut_FR. A name missing from tblTaxDetails
                                                ' throws, and the invoice-level catch reports it.
                                                adRow(strsurvey(1).ToString & "_SALE_AMT_" & Replace(dttl.Rows(0)("pname").ToString.Replace(" ", String.Empty), ".", "@")) = strsurvey(5).ToString
                                                adRow(strsurvey(1).ToString & "_NET_SALE_" & Replace(dttl.Rows(0)("pname").ToString.Replace(" ", String.Empty), ".", "@")) = strsurvey(6).ToString
                                                adRow(strsurvey(1).ToString & "_ON_AMT_" & Replace(dttl.Rows(0)("pname").ToString.Replace(" ", String.Empty), ".", "@")) = strsurvey(3).ToString
                                                adRow(strsurvey(1).ToString & "_ON_AMT_FR_" & Replace(dttl.Rows(0)("pname").ToString.Replace(" ", String.Empty), ".", "@")) = strsurvey(7).ToString
                                                adRow(strsurvey(1).ToString & "_" & Replace(dttl.Rows(0)("pname").ToString.Replace(" ", String.Empty), ".", "@")) = strsurvey(4).ToString
                                                adRow(strsurvey(1).ToString & "_" & Replace(dttl.Rows(0)("pname").ToString.Replace(" ", String.Empty), ".", "@") & "_FR") = strsurvey(8).ToString

                                                ' Each entry becomes its own inserted row, carrying
                                                ' the four key values and one party's six amounts;
                                                ' all other amount columns are sent as DBNull.
                                                Dim param As String() = TaxAcParameter.Split(",")
                                                Dim strinsertToTransferBilDtlTbl As Object = "INSERT INTO " & Tablenames & "(" & TaxAcClm & " )values(" & TaxAcParameter & ")"
                                                Dim resultCmd As New OleDbCommand(strinsertToTransferBilDtlTbl, Conn)
                                                ' OleDb binds parameters by position, not by name.
                                                ' These four, plus the Double ones from column 4 on,
                                                ' must therefore follow the column order of both
                                                ' TaxAcClm and tblTaxDetails; param(iop) only
                                                ' supplies the name.
                                                resultCmd.Parameters.Add("[@InvNo]", OleDbType.VarChar).Value = adRow(0)
                                                resultCmd.Parameters.Add("[@pno1]", OleDbType.Integer).Value = adRow(1)
                                                resultCmd.Parameters.Add("[@BatchNo]", OleDbType.VarChar).Value = adRow(2)
                                                resultCmd.Parameters.Add("[@ProdPos]", OleDbType.Integer).Value = adRow(3)
                                                For iop As Integer = 4 To adRow.ItemArray.Length - 1
                                                    resultCmd.Parameters.Add(param(iop).Trim(), OleDbType.Double).Value = adRow(iop)
                                                Next

                                                Dim bbill23 As OleDbTransaction
                                                ' Each row commits in its own transaction, so rows
                                                ' inserted before a later failure stay in the table.
                                                bbill23 = Conn.BeginTransaction
                                                resultCmd.Transaction = bbill23
                                                res = res + resultCmd.ExecuteNonQuery
                                                bbill23.Commit()


                                                resultCmd.Dispose()
                                                dttl.Dispose()
                                                dttl = Nothing
                                                adRow = Nothing
                                            Next

                                        End While
                                    End If

                                    I += 1
                                    daaftaxd.Close()
                                    cmdtaxd.Dispose()

                                    Try
                                        ' The same stop check runs after each invoice, so a stop
                                        ' leaves already rebuilt invoices in place.
                                        If JK_ReSetProgressbar("", "Updating " & Tablenames & "...", 0, 0, "Total Invoices: " & I, -1) = True Then
                                            If Not ConMs.State = ConnectionState.Closed Then
                                                ConMs.Close()
                                            End If
                                            If Not Conn.State = ConnectionState.Closed Then
                                                Conn.Close()
                                            End If
                                            Idletimer.Stop()
                                            Idletimer.Dispose()
                                            isIdlejk = False
                                            Exit Function
                                        End If
                                    Catch ex As Exception

                                    End Try
                                Catch ex As Exception
                                    ' A failure on one invoice is shown and the loop moves to the
                                    ' next invoice. That invoice may be left with its old rows
                                    ' deleted and only part of its new rows inserted.
                                    MsgBox(ex.Message)
                                End Try
                            End While
                        End If
                        ' The invoice reader and command are released before the next table is
                        ' queried.
                        daaf1.Close()
                        cmd1.Dispose()

                    Next
                Catch ex6 As Exception

                End Try

                ' An exception escaping the table loop is swallowed, so this cleanup and the
                ' update below still run.
                If Not Conn.State = ConnectionState.Closed Then
                    Conn.Close()
                End If
                If Not ConMs.State = ConnectionState.Closed Then
                    ConMs.Close()
                End If
                Try
                    ' CREATEDBFORTAXAC is set to 2 once the loop ends, whether it finished every
                    ' table or was cut short by a swallowed exception.
                    G_Con.Execute("update parameter2 set FieldValue1=2 where UCASE(FieldName1)='CREATEDBFORTAXAC' ")
                Catch exx As Exception
                End Try
            Catch ex As Exception

            End Try

            ' Only this path sets the flag True, after every table has been processed.
            AllowNew_TaxAc = True
            If Not Conn.State = ConnectionState.Closed Then
                Conn.Close()
            End If
            If Not ConMs.State = ConnectionState.Closed Then
                ConMs.Close()
            End If
            Try
                ' isIdlejk is cleared and the progress bar closed; an error here does not stop the
                ' completion steps.
                isIdlejk = False
                JK_CloseProgressbar()
            Catch ex As Exception
            End Try

            Try
                If Idletimer.NotifyIconTaxAc.Visible Then Idletimer.NotifyIconTaxAc.Visible = False
                Idletimer.NotifyIconTaxAc.Visible = True
                Idletimer.NotifyIconTaxAc.ShowBalloonTip(4000, "For Tax Ac Details", "Validation For Tax Account Detail Complete.", ToolTipIcon.Info)
                ' The thread waits one second after raising the completion balloon before going on
                ' to the file and message steps.
                Threading.Thread.Sleep(1000)
            Catch eriii As Exception

            End Try

            Try


            Catch ex As Exception

            End Try
            Try
                Dim StrCmd As String = String.Empty
                StrCmd = Application.StartupPath & "\OPERATION\Operation_TaxAcTxt.txt"
                ' The operation marker file under OPERATION, tested at the start of each table, is
                ' deleted only here on completion, and then the end line is appended to the log.
                File.Delete(StrCmd)
                My.Computer.FileSystem.WriteAllText("TaxDetailLog.txt", "End OPERATION " & Format(Now, "dd/MM/yy hh:mm:ss tt") & "" & vbCrLf, True)
            Catch ex As Exception
            End Try
            Try
                ' The success message appears even if some invoices failed and were reported one
                ' by one above.
                MessageBox.Show("Operation On Tax Account Database Has Completed Successfully.", "Enhance Tax Account Database", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception

            End Try

            ' Setting the function name gives the True return value.
            JK_UpdateTaxAcDetailsTable = True
        Catch ex As Exception
            ' Any exception escaping the steps above stops and disposes the timer, clears
            ' AllowNew_TaxAc, closes both connections and returns False.
            Idletimer.Stop()
            AllowNew_TaxAc = False
            If Not Conn.State = ConnectionState.Closed Then
                Conn.Close()
            End If
            If Not ConMs.State = ConnectionState.Closed Then
                ConMs.Close()
            End If
            Idletimer.Dispose()
            Exit Function
        End Try
    End Function

End Module
