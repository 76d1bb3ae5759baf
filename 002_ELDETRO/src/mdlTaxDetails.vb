' Keeps per-product tax-account amounts for an invoice in a DataSet on a pmsFrmTaxDetails form,
' and writes them to an invoice-type-specific table in the tax database. pmsSetTaxDetails parses a
' delimited tax string into rows keyed by product position. pmsSetTaxDetails_Remove_Account drops
' those rows and records the position in unAddedProduct. pmsSaveModifyTaxDetails then deletes
' stored rows for removed and current positions and inserts the non-zero account columns. All of
' these depend on shared module state: the tblTaxDetails template, the TaxAcClm/TaxAcParameter
' lists filled on first table lookup, and the shared G_Con5_TaxDB connection. Smaller helpers
' build a registry key for link validation, log exceptions, and relay progress-bar updates.
Imports System.Data.OleDb

Partial Module mdlTaxDetails

    ''' <summary>
    ''' Forms the first segment of the registry key and is the name passed when path-based
    ''' invalidation is requested.
    ''' </summary>
    Const TaxAccountLinkValidationTaskName As String = "TaxAccountLinkValidation"
    ''' <summary>
    ''' Passed with every completion check and mark, so a record is matched on this version as well
    ''' as on the key.
    ''' </summary>
    Const TaxAccountLinkValidationTaskVersion As Integer = 1
    ''' <summary>
    ''' Schema template cloned into each form's dsTax. The lookups by the name "tblTaxDetails" and
    ''' the save's InvNo/ProdPos column reads depend on this template's table and column names. It
    ''' must be set before any method here clones it.
    ''' </summary>
    Public tblTaxDetails As DataTable
    Private Const TaxAcDiagnosticsEnabled As Boolean = False

#Region "Regarding Keyboard key PRess"

    Private Declare Function GetAsyncKeyState Lib "user32" (ByVal vKey As Integer) As Short
#End Region


    ''' <summary>
    ''' Comma-separated parameter names. The save indexes this list by DataTable column index, so
    ''' its entries must line up one-to-one with the columns of tblTaxDetails.
    ''' </summary>
    Public TaxAcParameter As String = String.Empty
    ''' <summary>
    ''' When both this and TaxAcParameter are empty, the next table-name lookup calls
    ''' CreateCommandTaxAcjk to fill them.
    ''' </summary>
    Public TaxAcClm As String = String.Empty
    Public AllowNew_TaxAc As Boolean = False
    Private PartyQueryForValidate As String = String.Empty
#Region "Idle Form Closing"
    Public isIdlejk As Boolean = False
    Public Idletimer As New Timerjk
    Dim IsNewlyClosing As Boolean = False
#End Region
    Dim dt_Count As Integer = 0

    ''' <summary>
    ''' The key joins the task name, the normalized main data source and the normalized tax data
    ''' source with "|", e.g. name|mainpath|taxpath. It returns an empty string when either source
    ''' is blank or a connection string cannot be parsed.
    ''' </summary>
    Private Function BuildTaxAccountLinkValidationTaskKey() As String
        Try
            Dim builder As New OleDbConnectionStringBuilder(pms.ADOStrcnn)
            Dim dataSource As String = builder.DataSource
            Dim taxDbPath As String = New OleDbConnectionStringBuilder(pms.ADOStrcnn5_TaxDB).DataSource
            If String.IsNullOrWhiteSpace(dataSource) OrElse String.IsNullOrWhiteSpace(taxDbPath) Then Return String.Empty
            Return TaxAccountLinkValidationTaskName & "|" &
                StartupWorkRegistry.NormalizePath(dataSource) & "|" &
                StartupWorkRegistry.NormalizePath(taxDbPath)
        Catch
            Return String.Empty
        End Try
    End Function

    Private Function IsTaxAccountLinkValidationCompleted() As Boolean
        Dim taskKey As String = BuildTaxAccountLinkValidationTaskKey()
        ' Without a key nothing can be looked up, so validation is reported as not done and will
        ' run again.
        If taskKey.Length = 0 Then Return False
        Return StartupWorkRegistry.IsCompleted(taskKey, TaxAccountLinkValidationTaskVersion)
    End Function

    Private Sub RememberTaxAccountLinkValidation()
        Dim taskKey As String = BuildTaxAccountLinkValidationTaskKey()
        ' Without a key nothing is recorded, so a later check still reports the task as not
        ' completed.
        If taskKey.Length = 0 Then Return
        StartupWorkRegistry.MarkCompleted(taskKey, TaxAccountLinkValidationTaskVersion, "Linked")
    End Sub

    Public Sub JK_InvalidateTaxAccountLinkValidationCacheForDatabase(ByVal dbPath As String)
        ' Passes the task name together with the path to the registry; the key built above embeds
        ' both database paths, which is what ties entries to a file.
        StartupWorkRegistry.InvalidatePathTasks(TaxAccountLinkValidationTaskName, dbPath)
    End Sub

    Private Sub WriteTaxAcDiagnostic(ByVal message As String, Optional ByVal ex As Exception = Nothing)
        Try
            ' Only calls that carry an exception are written, so the message-only calls from the
            ' progress helper produce no log line.
            If ex Is Nothing Then Return

            ' Log file sits under the application folder in OPERATION\ERROR, and the folder is
            ' created on first use.
            Dim folderPath As String = IO.Path.Combine(Application.StartupPath, "OPERATION", "ERROR")
            If Not IO.Directory.Exists(folderPath) Then
                IO.Directory.CreateDirectory(folderPath)
            End If
            Dim filePath As String = IO.Path.Combine(folderPath, "TaxAccountPreparationFinal.txt")
            Dim logText As String = Format(Now, "yyyy-MM-dd HH:mm:ss") & " | " & message
            If ex IsNot Nothing Then
                logText &= " | " & ex.GetType().FullName & " | " & ex.Message & " | " & ex.StackTrace
            End If
            ' One line is appended per call. The surrounding Catch swallows any I/O failure so
            ' logging can never raise into a caller.
            IO.File.AppendAllText(filePath, logText & Environment.NewLine)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the user has closed the progress form, which callers can treat as
    ''' cancellation. A missing or disposed form, a normal update and any exception all return
    ''' False.
    ''' </summary>
    Private Function JK_ReSetTaxAcProgressbar(Optional ByVal PrgTitle As String = "",
                                                  Optional ByVal PrgMsg As String = "",
                                                  Optional ByVal MaxPrgLenth As Integer = 0,
                                                  Optional ByVal CurrPrgCount As Integer = 0,
                                                  Optional ByVal PrgMsgDetail As String = "",
                                                  Optional ByVal PrgRecordEfected As Long = -1) As Boolean
        Try
            If JK_Modprogress.JK_FrmProgress Is Nothing OrElse JK_Modprogress.JK_FrmProgress.IsDisposed Then
                WriteTaxAcDiagnostic("Progress update skipped because progress form is not available. Msg=" & PrgMsg)
                Return False
            End If

            If JK_Modprogress.JK_FrmProgress.CloseProgressBarjk Then
                JK_Modprogress.JK_CloseProgressbar()
                WriteTaxAcDiagnostic("Progress update cancelled by progress form close. Msg=" & PrgMsg)
                Return True
            End If

            ' The close flag is tested again after the reset, so a close that becomes set during
            ' the reset call is also reported as cancellation and the form is closed.
            JK_Modprogress.JK_ReSetProgressbar(PrgTitle, PrgMsg, MaxPrgLenth, CurrPrgCount, PrgMsgDetail, PrgRecordEfected)

            If JK_Modprogress.JK_FrmProgress IsNot Nothing AndAlso Not JK_Modprogress.JK_FrmProgress.IsDisposed Then
                If JK_Modprogress.JK_FrmProgress.CloseProgressBarjk Then
                    JK_Modprogress.JK_CloseProgressbar()
                    WriteTaxAcDiagnostic("Progress update cancelled after reset by progress form close. Msg=" & PrgMsg)
                    Return True
                End If
            End If
        Catch ex As Exception
            WriteTaxAcDiagnostic("Progress update ignored for TaxAc preparation. Msg=" & PrgMsg, ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The path is given without extension and ".accdb" is appended, e.g. "D:\Data\Tax" becomes
    ''' "D:\Data\Tax.accdb". Blank inputs, a missing file or any exception yield False.
    ''' </summary>
    Private Function TaxLinkSourceExists(ByVal tableToLink As String,
                                         ByVal tableToLinkPath As String,
                                         Optional ByVal sourcePassword As String = "") As Boolean
        If String.IsNullOrWhiteSpace(tableToLink) OrElse String.IsNullOrWhiteSpace(tableToLinkPath) Then Return False
        Dim sourceDb As String = tableToLinkPath & ".accdb"
        If Not IO.File.Exists(sourceDb) Then Return False
        Try
            ' With no password supplied, a known password must be detected for the file, otherwise
            ' the source is treated as absent.
            If String.IsNullOrEmpty(sourcePassword) AndAlso
               Not pms.JK_DetectKnownAccdbPasswordForRuntime(sourceDb, sourcePassword, pms.D_pwd) Then
                Return False
            End If
            ' Opens in "Share Deny None" mode so the check does not lock the source file against
            ' other users.
            Dim sstr As String = pms.JK_BuildAccdbConnectionString(sourceDb, sourcePassword, "Mode=Share Deny None")
            Return TableExists_GetSchema(tableToLink, sstr)
        Catch
            Return False
        End Try
    End Function

    Private Function CatalogHasActiveConnection(ByVal cat As ADOX.Catalog) As Boolean
        If cat Is Nothing Then Return False
        Try
            ' Reading ActiveConnection can throw when the catalog is not connected, so the
            ' exception path also counts as no connection.
            Dim activeCon As Object = cat.ActiveConnection
            Return activeCon IsNot Nothing
        Catch
            Return False
        End Try
    End Function

    Private Function TaxAcIndexExists(ByVal conjk As OleDbConnection, ByVal tableName As String, ByVal indexName As String) As Boolean
        If conjk Is Nothing OrElse String.IsNullOrWhiteSpace(tableName) OrElse String.IsNullOrWhiteSpace(indexName) Then Return False
        Try
            ' For the OLE DB Indexes schema the fifth restriction is TABLE_NAME, so only indexes
            ' of that table are returned.
            Dim restrictions As Object() = {Nothing, Nothing, Nothing, Nothing, tableName}
            Using schema As DataTable = conjk.GetOleDbSchemaTable(OleDbSchemaGuid.Indexes, restrictions)
                If schema Is Nothing Then Return False
                For Each dr As DataRow In schema.Rows
                    ' Index names are trimmed and compared case-insensitively. A null name becomes
                    ' empty and never matches.
                    Dim existingIndexName As String = If(dr("INDEX_NAME"), String.Empty).ToString().Trim()
                    If existingIndexName.Equals(indexName, StringComparison.OrdinalIgnoreCase) Then Return True
                Next
            End Using
        Catch
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Replaces the in-memory rows for one product position with rows parsed from TaxDetails,
    ''' creating the form (returned ByRef) when none is given.
    ''' </summary>
    Public Sub pmsSetTaxDetails(ByRef FRM As pmsFrmTaxDetails, ByVal InvType As String, ByVal InvoiceNo As String,
                                   ByVal PartyName As String, ByVal ProductName As String, ByVal ProductCode As Integer, ByVal BatchName As String,
                                   ByVal ProductPos As Integer, ByVal TaxDetails As String)
        ' Any failing statement is skipped and execution continues. For example, if a party code
        ' has no matching party, reading Rows(0) fails, partyAn stays empty, and the row keeps
        ' only its four key fields.
        On Error Resume Next
        ' A blank tax string leaves the existing rows and the removed-positions list untouched.
        If TaxDetails.Trim = "" Then Exit Sub
        If FRM Is Nothing Then
            FRM = New pmsFrmTaxDetails
        End If
        '============================
        If FRM.ArrProductPosjk.unAddedProduct.Count > 0 Then FRM.ArrProductPosjk.unAddedProduct.Remove(ProductPos)
        '============================
        If PartyTableAll Is Nothing Then
            KbPartyThreadTsk(Nothing, "", 1, "", 0)
        Else
            If PartyTableAll.Rows.Count = 0 Then
                KbPartyThreadTsk(Nothing, "", 1, "", 0)
            End If
        End If
        FRM.lblPartyName.Text = PartyName
        Dim tblPartyDetailsReturn As New DataTable

        tblPartyDetailsReturn.Clear()
        tblPartyDetailsReturn = New DataTable
        ' Only parties whose accounttype is 20 are searched when resolving the codes in
        ' TaxDetails.
        tblPartyDetailsReturn = pmsReturnDataFromDatatable(PartyTableAll, "accounttype=20", "")

        Dim qrplk As String
        ' On a form's first call the table name is resolved, which fills TaxAcClm/TaxAcParameter
        ' if needed, and the template schema is cloned in. Later calls delete this position's rows
        ' first, so re-entry replaces rows rather than duplicating them.
        If FRM.dsTax.Tables.Count = 0 Then
            qrplk = String.Empty
            qrplk = getTableTaxDetails_AC(InvType.ToUpper)
            FRM.dsTax.Tables.Add(tblTaxDetails.Clone)
        Else
            Dim dr1() As DataRow
            dr1 = FRM.dsTax.Tables("tblTaxDetails").Select("ProdPos" & "=" & ProductPos.ToString)
            For Each dRow1 As DataRow In dr1
                FRM.dsTax.Tables("tblTaxDetails").Rows.Remove(dRow1)
            Next
        End If
        ' Entries are separated by "|PMS|" and fields by ";". Field 1 is the party code; fields 3
        ' to 8 carry the amounts copied into the party's columns below. Blank entries are skipped.
        Dim dataArrTax() As String = Split(TaxDetails, "|PMS|")
        Dim ikj As Integer
        For ikj = 0 To dataArrTax.Length - 1
            If dataArrTax(ikj).ToString.Trim = "" Then Continue For
            Dim partyAn As String = String.Empty
            Dim dataArr() As String = Split(dataArrTax(ikj), ";")
            Dim RowNw As DataRow
            RowNw = FRM.dsTax.Tables("tblTaxDetails").NewRow
            FRM.dsTax.Tables("tblTaxDetails").Rows.Add(RowNw)
            With FRM.dsTax.Tables("tblTaxDetails")
                ' The first four columns are positional key fields: invoice number, product code,
                ' batch and product position.
                RowNw(0) = InvoiceNo
                RowNw(1) = ProductCode.ToString
                RowNw(2) = BatchName
                RowNw(3) = ProductPos.ToString
                Dim tblPartyDetails As New DataTable
                tblPartyDetails = pmsReturnDataFromDatatable(tblPartyDetailsReturn, "pcode=" & dataArr(1).ToString & "", "")
                ' The column suffix is the party name with "." turned into "@" and spaces removed,
                ' e.g. pcode 12 with name "C.G.S.T 9" targets column "12_SALE_AMT_C@G@S@T9".
                partyAn = Replace(tblPartyDetails.Rows(0).Item("pname"), ".", "@")
                partyAn = Replace(partyAn, " ", "")
                ' A value is stored only when the schema has a matching column; fields for parties
                ' without columns are dropped without error.
                If .Columns.Contains(dataArr(1).ToString & "_SALE_AMT_" & partyAn) Then RowNw(dataArr(1).ToString & "_SALE_AMT_" & partyAn) = dataArr(5).ToString
                If .Columns.Contains(dataArr(1).ToString & "_NET_SALE_" & partyAn) Then RowNw(dataArr(1).ToString & "_NET_SALE_" & partyAn) = dataArr(6).ToString
                If .Columns.Contains(dataArr(1).ToString & "_ON_AMT_" & partyAn) Then RowNw(dataArr(1).ToString & "_ON_AMT_" & partyAn) = dataArr(3).ToString
                If .Columns.Contains(dataArr(1).ToString & "_ON_AMT_FR_" & partyAn) Then RowNw(dataArr(1).ToString & "_ON_AMT_FR_" & partyAn) = dataArr(7).ToString
                If .Columns.Contains(dataArr(1).ToString & "_" & partyAn) Then RowNw(dataArr(1).ToString & "_" & partyAn) = dataArr(4).ToString
                If .Columns.Contains(dataArr(1).ToString & "_" & partyAn & "_FR") Then RowNw(dataArr(1).ToString & "_" & partyAn & "_FR") = dataArr(8).ToString
                tblPartyDetails.Dispose()
                tblPartyDetails = Nothing
            End With
        Next

        Exit Sub
Err:
        MsgBox(Err.Description, MsgBoxStyle.Information)
        Resume Next
    End Sub

    ''' <summary>
    ''' Marks a product position as removed and deletes its in-memory rows. A new form with an empty
    ''' template clone is created when none is passed.
    ''' </summary>
    Public Sub pmsSetTaxDetails_Remove_Account(ByRef FRM As pmsFrmTaxDetails, ByVal ProductPos As Integer)
        Try
            If FRM Is Nothing Then
                FRM = New pmsFrmTaxDetails
                FRM.dsTax.Tables.Add(tblTaxDetails.Clone)
            End If
        Catch ex As Exception

        End Try

        Try
            ' The position is recorded before any row check, so a MODIFY save deletes stored rows
            ' for it even when nothing is left in memory.
            FRM.ArrProductPosjk.unAddedProduct.Add(ProductPos)
            If FRM.dsTax.Tables(0).Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try
        Try
            Dim dr1() As DataRow
            dr1 = FRM.dsTax.Tables("tblTaxDetails").Select("ProdPos" & "=" & ProductPos.ToString)
            For Each dRow1 As DataRow In dr1
                FRM.dsTax.Tables("tblTaxDetails").Rows.Remove(dRow1)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns the number of rows inserted. A DELETE always returns -1, and a MODIFY with no
    ''' in-memory rows returns -2. "ACCEPT" and any other mode skip the deletes and only insert.
    ''' </summary>
    Public Function pmsSaveModifyTaxDetails(ByVal frmTaxDetails As pmsFrmTaxDetails, Optional ByVal InvMode As String = "ACCEPT", Optional ByVal invType As String = "", Optional ByVal invoice As String = "", Optional ByVal TotalProductCount As Integer = 0) As Integer
        Dim qry As String = String.Empty
        Dim cmd As New OleDbCommand
        Dim trans As OleDbTransaction
        Dim InvNo As String = String.Empty
        Dim PosNo As String = String.Empty

        InvNo = invoice.Trim
        Dim qrplk As String = String.Empty
        qrplk = getTableTaxDetails_AC(invType.ToUpper)

        ' The shared connection is configured and opened lazily and is left open for later calls.
        If G_Con5_TaxDB.ConnectionString = "" Then G_Con5_TaxDB.ConnectionString = ADOStrcnn5_TaxDB
        If G_Con5_TaxDB.State = ConnectionState.Closed Then G_Con5_TaxDB.Open()
        ' Removes every stored row for the invoice. The result is -1 whether the table is missing,
        ' the delete succeeds or it fails.
        If InvMode = "DELETE" Then
            Try
                If TableExists_GetSchema(qrplk, G_Con5_TaxDB.ConnectionString) = False Then
                    Return -1
                End If

                qry = "delete * from " & qrplk & " where  invno=?"
                cmd = New OleDbCommand(qry, G_Con5_TaxDB)
                cmd.Parameters.AddWithValue("@InvNo", InvNo)
                ' Each statement runs in its own transaction, committed as soon as it executes.
                trans = G_Con5_TaxDB.BeginTransaction
                cmd.Transaction = trans

                cmd.ExecuteNonQuery()

                trans.Commit()
                cmd.Dispose()
                Return -1
            Catch ex As Exception
                Return -1
            End Try
        ElseIf InvMode = "MODIFY" Then
            Try
                Dim i As Integer
                ' Stored rows for positions removed in the form are deleted first, and then the
                ' list is cleared. Val turns the position into a number, so a non-numeric value
                ' becomes 0. A failure for one position is ignored and the loop moves on.
                If frmTaxDetails.ArrProductPosjk.unAddedProduct.Count > 0 Then
                    For i = 0 To frmTaxDetails.ArrProductPosjk.unAddedProduct.Count - 1
                        PosNo = frmTaxDetails.ArrProductPosjk.unAddedProduct.Item(i)
                        Try
                            qry = "delete * from " & qrplk & " where  invno=? and ProdPos=" & Val(PosNo) & ""
                            cmd = New OleDbCommand(qry, G_Con5_TaxDB)
                            cmd.Parameters.AddWithValue("@InvNo", InvNo)
                            trans = G_Con5_TaxDB.BeginTransaction
                            cmd.Transaction = trans
                            cmd.ExecuteNonQuery()
                            trans.Commit()
                            cmd.Dispose()
                        Catch ex As Exception

                        End Try
                    Next
                    frmTaxDetails.ArrProductPosjk.unAddedProduct.Clear()
                End If
            Catch ex As Exception

            End Try

            ' With nothing in memory the save stops here, so stored rows for positions that were
            ' not explicitly removed are kept.
            Try
                If frmTaxDetails.dsTax.Tables.Count > 0 Then
                    If frmTaxDetails.dsTax.Tables(0).Rows.Count = 0 Then
                        Return -2
                    End If
                Else
                    Return -2
                End If
            Catch ex As Exception
                Return -2
            End Try
            ' Existing stored rows for each in-memory position are deleted so the inserts below do
            ' not duplicate them. InvNo is taken from each row, not from the argument.
            For Each dt As DataRow In frmTaxDetails.dsTax.Tables(0).Rows
                Try
                    InvNo = dt.Item("InvNo")
                    PosNo = dt.Item("ProdPos")

                    If TableExists_GetSchema(qrplk, G_Con5_TaxDB.ConnectionString) = True Then
                        qry = "delete * from " & qrplk & " where  invno=? and ProdPos=" & Val(PosNo) & ""
                        cmd = New OleDbCommand(qry, G_Con5_TaxDB)
                        cmd.Parameters.AddWithValue("@InvNo", InvNo)
                        trans = G_Con5_TaxDB.BeginTransaction
                        cmd.Transaction = trans
                        cmd.ExecuteNonQuery()
                        trans.Commit()
                        cmd.Dispose()
                    End If
                Catch ex As Exception

                End Try
            Next
        End If
        Dim iLoop As Integer = 0
        Dim tblRowCountTax As Integer = 0
        Try
            If frmTaxDetails IsNot Nothing Then
                If frmTaxDetails.dsTax.Tables.Count > 0 Then
                    tblRowCountTax = frmTaxDetails.dsTax.Tables(0).Rows.Count
                End If
            End If
        Catch ex As Exception
            ' If the form cannot be inspected, 0 is returned and nothing is inserted.
            Return iLoop
        End Try

        Dim collFields As String = String.Empty
        Dim collParameter As String = String.Empty
        If tblRowCountTax > 0 Then
            ' AccName(ik) is paired with DataTable column ik, so entry order must match column
            ' order. Entries 0 to 3 are not read here because the key parameters are added by
            ' name.
            Dim AccName() As String = TaxAcParameter.Split(",")

            For j As Integer = 0 To frmTaxDetails.dsTax.Tables(0).Rows.Count - 1
                ' This text is replaced below by a query built only from the non-zero columns.
                qry = "INSERT INTO " & qrplk & "(" & TaxAcClm & " )values(" & TaxAcParameter & ")"

                cmd = New OleDbCommand
                cmd.Connection = G_Con5_TaxDB
                ' One transaction per row: a failure on one row does not undo rows already
                ' committed.
                trans = G_Con5_TaxDB.BeginTransaction
                ' OLE DB binds parameters by position, so the order of these Adds must match the
                ' order of names in collParameter.
                cmd.Parameters.Add("[@InvNo]", OleDbType.VarChar).Value = frmTaxDetails.dsTax.Tables(0).Rows(j).Item(0).ToString
                cmd.Parameters.Add("[@pno1]", OleDbType.Integer).Value = Val(frmTaxDetails.dsTax.Tables(0).Rows(j).Item(1).ToString)
                cmd.Parameters.Add("[@BatchNo]", OleDbType.VarChar).Value = frmTaxDetails.dsTax.Tables(0).Rows(j).Item(2).ToString
                cmd.Parameters.Add("[@ProdPos]", OleDbType.Integer).Value = Val(frmTaxDetails.dsTax.Tables(0).Rows(j).Item(3).ToString)
                collFields = "[InvNo], [pno1], [BatchNo], [ProdPos]"
                collParameter = "[@InvNo], [@pno1], [@BatchNo], [@ProdPos]"
                For ik As Integer = 4 To frmTaxDetails.dsTax.Tables(0).Columns.Count - 1
                    ' Zero or non-numeric amounts are skipped. Only non-zero account columns are
                    ' inserted, and the rest take the table's defaults.
                    If Val(frmTaxDetails.dsTax.Tables(0).Rows(j).Item(ik).ToString) = 0 Then Continue For
                    If collParameter <> "" Then
                        collParameter = collParameter & "," & AccName(ik).Trim
                    Else
                        collParameter = AccName(ik).Trim
                    End If
                    If collFields <> "" Then
                        ' The field name is the parameter name with only its first "@" removed,
                        ' e.g. "@12_X@Y" becomes "12_X@Y". This keeps the "@" that stood for "."
                        ' in party names.
                        collFields = collFields & "," & Replace(AccName(ik).Trim, "@", "", 1, 1)
                    Else
                        collFields = Replace(AccName(ik).Trim, "@", "", 1, 1)
                    End If
                    cmd.Parameters.Add(AccName(ik).Trim, OleDbType.Double).Value = frmTaxDetails.dsTax.Tables(0).Rows(j).Item(ik)
                Next
                qry = "INSERT INTO " & qrplk & "(" & collFields & " )values(" & collParameter & ")"
                cmd.CommandText = qry
                cmd.Transaction = trans
                Try

                    ' The table is checked for every row; when it is missing nothing is inserted
                    ' for that row and iLoop is unchanged.
                    If TableExists_GetSchema(qrplk, cmd.Connection.ConnectionString) = True Then
                        iLoop += cmd.ExecuteNonQuery()
                    End If


                    trans.Commit()

                Catch ex As Exception
                    ' A failing row is reported to the user and the loop continues with the next
                    ' row.
                    MessageBox.Show("Error On Tax Saving Function:" & ex.Message)
                End Try

                cmd.Dispose()

            Next
        End If

        Return iLoop
    End Function

    ''' <summary>
    ''' Resets a form for an invoice: it clears the removed-positions list, shows the party name,
    ''' and replaces dsTax's first table with an empty template clone. A new form is created and
    ''' returned ByRef when none is passed.
    ''' </summary>
    Public Sub pmsReadTaxACDetails(ByRef frmTaxDetails As pmsFrmTaxDetails, ByVal invType As String, ByVal invNo As String, ByVal partyName As String)
        Dim qrplk2 As String
        Try
            qrplk2 = String.Empty
            If frmTaxDetails IsNot Nothing Then
                frmTaxDetails.ArrProductPosjk.unAddedProduct.Clear()
                qrplk2 = getTableTaxDetails_AC(invType.ToUpper)
                frmTaxDetails.lblPartyName.Text = partyName
            End If
            ' For a new form the table name is not resolved and the party label is not set; only
            ' the schema clone is added.
            If frmTaxDetails Is Nothing Then
                frmTaxDetails = New pmsFrmTaxDetails
                frmTaxDetails.dsTax.Tables.Add(tblTaxDetails.Clone)
            Else
                If frmTaxDetails.dsTax.Tables.Count > 0 Then
                    frmTaxDetails.dsTax.Tables.RemoveAt(0)
                End If
                frmTaxDetails.dsTax.Tables.Add(tblTaxDetails.Clone)
            End If
        Catch ex As Exception

        End Try
        If frmTaxDetails.dsTax.Tables(0).Rows.Count = 0 Then Exit Sub
        ' Product and party caches are loaded on demand when missing or empty.
        If Product Is Nothing Then
            JKProductThreadTsk(Nothing, "", Nothing, "")
        ElseIf Product.Rows.Count = 0 Then
            JKProductThreadTsk(Nothing, "", Nothing, "")
        End If
        If PartyTableAll Is Nothing Then
            KbPartyThreadTsk(Nothing, "", 1, "", 0)
        ElseIf PartyTableAll.Rows.Count = 0 Then
            KbPartyThreadTsk(Nothing, "", 1, "", 0)
        End If
    End Sub

    ''' <summary>
    ''' Maps an upper-cased invoice type to its tax-account table. An unmatched type returns
    ''' Nothing, and callers upper-case the type before calling.
    ''' </summary>
    Private Function getTableTaxDetails_AC(ByVal invType As String)
        ' The command lists are built once from "Sale_TaxAc" whichever type is requested, so every
        ' type's table is used with the Sale layout's columns and parameters.
        If TaxAcClm = String.Empty And TaxAcParameter = String.Empty Then CreateCommandTaxAcjk("Sale_TaxAc")
        If invType = "SALE" Then
            Return "Sale_TaxAc"
        ElseIf invType = "TOUT" Then
            Return "Tout_TaxAc"
        ElseIf invType = "PACK" Then
            Return "Pack_TaxAc"
        ElseIf invType = "PUR" Then
            Return "Pur_TaxAc"
        ElseIf invType = "TIN" Then
            Return "Tin_TaxAc"
        ElseIf invType = "CHAL" Then
            Return "Chal_TaxAc"
        ElseIf invType = "ORDERIN" Then
            Return "Orderin_TaxAc"
        ElseIf invType = "COMPANYORDER" Then
            Return "Companyorder_TaxAc"
        ElseIf invType = "REPLACEIN" Then
            Return "Replacein_TaxAc"
        ElseIf invType = "REPLACEOUT" Then
            Return "Replaceout_TaxAc"
        ElseIf invType = "CREDIT" Then
            Return "Credit_TaxAc"
        ElseIf invType = "DEBIT" Then
            Return "Debit_TaxAc"
        ElseIf invType = "QUOTATION" Then
            Return "Quotation_TaxAc"
        ElseIf invType = "SALERET" Then
            Return "SaleReturn_TaxAc"
        ElseIf invType = "PURRET" Then
            Return "PurReturn_TaxAc"
        ElseIf invType = "TOUTRET" Then
            Return "ToutReturn_TaxAc"
        ElseIf invType = "TINRET" Then
            Return "TinReturn_TaxAc"
        End If
    End Function

End Module
