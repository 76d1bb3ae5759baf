' Hands out sale invoice numbers from a pool of pre-generated numbers kept per series in the
' invnolist table on G_OleCon2, and logs each handed-out number in the xxx table on G_OleCon.
' JK_MissingStrSnoOnly claims the lowest free pool number. When the pool is empty it calls
' JK_GenerateListOfInvAuto, which sizes a batch with LastInvNoAndCountMaxInvListForADaySerieswise
' and inserts it with CreatelistOfInvoiceSerieswise, then retries. JK_MissingInvoiceForSaleOnly
' stands apart from the pool and holds a search for gaps in sale csno numbers around a date. The
' module-level pmsSaleInvMaxNo records the highest generated number per series.
Imports System.Drawing.Printing
Imports System
Imports System.Math
Imports System.String
Imports ADODB
Imports System.Data.OleDb
Imports System.Data
Imports System.Object
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.VisualBasic
Imports Microsoft.Office
Imports Microsoft.Office.Interop
Imports DatenrV2
Imports System.Security
Imports Microsoft.Win32
Imports System.Management
Imports IWshRuntimeLibrary
Imports System.Security.Cryptography
Imports Microsoft.Vbe.Interop.Forms
Imports System.Threading
Imports System.Web.Script.Serialization
Imports PMSWNET.pms
Imports PmsEssacNet4v2.essac
Imports PmsEssReport2Net4v2
Imports PmsEssReport2Net4v2.pmsEssReport2
Imports PmsEssReportMNet4v2
Imports PmsEssReportMNet4v2.mPmsEssReport
Imports PmsEssReportRNet4v2
Imports PmsEssReportRNet4v2.rPmsEssReport
Imports PmsMGTReportNet4v2
Imports PmsMGTReportNet4v2.pmsMgtReport
Imports PmsGstValidationDll.Gstvalidate
Imports MANTRA.MFS100

Partial Module pms

    ''' <summary>
    ''' Compares the highest csno in sale before invDate with the highest on invDate and, in the
    ''' gap-search branch, walks the numbers between them for one with neither a sale row nor an xxx
    ''' row. That branch returns the series-prefixed number. Every other path returns an empty
    ''' string or Nothing. InvType is pasted into the SQL as a literal with its quotes doubled, so
    ''' it only labels the rows.
    ''' </summary>
    Public Function JK_MissingInvoiceForSaleOnly(ByVal r_OleCon As OleDb.OleDbConnection, ByVal InvType As String, ByVal BillSeries As String, ByVal invDate As DateTime) As String
        ' With this handler every runtime error resumes at the following statement, so a failing
        ' query or conversion lets the next lines run on whatever values are already set.
        On Error GoTo Err
        ' Check to see if there is a missing number in a series for a Database table of a fiscal year. If yes, then Return the missing invoice number.
        Dim Da As OleDbDataAdapter
        Dim g As Object
        Dim Dt As New DataTable
        Dim Str As String = String.Empty
        Dim Str0 As String = String.Empty
        Dim Cmd As OleDb.OleDbCommand
        Dim FstNo, LstNo As Integer
        Dim cnt As Integer
        cnt = 0
        If Strings.Trim(BillSeries) <> "" Then
            ' The two halves of the UNION give the maximum csno before invDate and the maximum on
            ' invDate for the same series, so two identical parameters are added below to match
            ' the two ? marks. UNION drops identical rows, so equal maxima leave a single row.
            Str = " Select max(csno)  as csnono,'" & Microsoft.VisualBasic.Strings.Replace(InvType, "'", "''") & "' AS ITYPE" & _
 "  From sale" & _
 " Where invdate< #" & Format(invDate, "MM/dd/yyyy") & "#" & _
 " And seriesname = ?" & _
    " Union " & _
 " Select max(csno) as csnono,'" & Microsoft.VisualBasic.Strings.Replace(InvType, "'", "''") & "' AS ITYPE" & _
 "    From sale" & _
 " Where invdate= #" & Format(invDate, "MM/dd/yyyy") & "#" & _
 "  And seriesname = ?"
        Else
            ' Without a series the same two maxima are taken over the whole sale table, and no
            ' parameters are bound.
            Str = " Select max(csno)  as csnono,'" & Microsoft.VisualBasic.Strings.Replace(InvType, "'", "''") & "' AS ITYPE" & _
                " From sale Where invdate< #" & Format(invDate, "MM/dd/yyyy") & "# Union " & _
            " Select max(csno) as csnono,'" & Microsoft.VisualBasic.Strings.Replace(InvType, "'", "''") & "' AS ITYPE" & _
            " From sale Where invdate= #" & Format(invDate, "MM/dd/yyyy") & "#"

        End If
        Cmd = New OleDb.OleDbCommand(Str, r_OleCon)
        If Strings.Trim(BillSeries) <> "" Then
            Cmd.Parameters.AddWithValue("?", BillSeries)
            Cmd.Parameters.AddWithValue("?", BillSeries)
        End If
        Da = New OleDbDataAdapter(Cmd)
        Da.Fill(Dt)
        Dim ch As Boolean
        ch = False
        ch = Dt.Rows.Count <> 0
        If CInt(ch) > 0 Then
            If Dt.Rows(0)("itype") <> "" Then
                ' FstNo comes from the first row of the UNION result and LstNo from the last row;
                ' a zero first maximum ends the search with an empty string.
                FstNo = CInt(Dt.Rows(0)("csnono"))
                If Val(FstNo) = 0 Then
                    Dt.Dispose()
                    Cmd.Dispose()
                    Da.Dispose()
                    JK_MissingInvoiceForSaleOnly = ""
                    JK_MissingInvoiceForSaleOnly = JK_MissingInvoiceForSaleOnly
                    Exit Function
                End If
                LstNo = CInt(Dt.Rows(0)("csnono"))
                LstNo = CInt(Dt.Rows(Dt.Rows.Count - 1)("csnono"))
                cnt = Dt.Rows.Count

            Else
                Dt.Dispose()
                Cmd.Dispose()
                Da.Dispose()
                Return JK_MissingInvoiceForSaleOnly
            End If
        Else
            Dt.Dispose()
            Cmd.Dispose()
            Da.Dispose()
            GoTo ErrLine
        End If
        ' Example: FstNo 10 and LstNo 15 give TotalCount 6; with only two rows in cnt the counts
        ' differ and the walk below runs, while matching counts end the search with an empty
        ' string.
        Dim TotalCount As Integer = Val(LstNo) - Val(FstNo) + 1
        Dim rowcount = cnt
        If Val(rowcount) = Val(TotalCount) Then
            JK_MissingInvoiceForSaleOnly = ""
            JK_MissingInvoiceForSaleOnly = JK_MissingInvoiceForSaleOnly
            Exit Function
        End If

        Dim MisinvSno As String = String.Empty
        ' Walks FstNo up to LstNo inclusive. Each candidate is series & number trimmed and
        ' upper-cased, so series "a" and 12 give "A12", and MisinvSno puts InvType in front of it
        ' for the xxx lookup.
        While FstNo <> LstNo + 1
            Dim CreifExist As String = String.Empty
            CreifExist = Strings.Trim(UCase(Strings.Trim(BillSeries) & Microsoft.VisualBasic.Strings.Trim(FstNo)))
            MisinvSno = InvType + CreifExist
            Str0 = "select invno from sale where invno=?"
            Cmd = New OleDb.OleDbCommand(Str0, r_OleCon)
            Cmd.Parameters.AddWithValue("?", CreifExist)
            Dim Dr As OleDb.OleDbDataReader
            Dr = Cmd.ExecuteReader()
            ch = False
            ch = Dr.HasRows
            FstNo = FstNo + 1
            cnt = cnt + 1
            Dr.Close()
            Cmd.Dispose()
            ' A number missing from sale counts as a gap only if xxx also has no Sno equal to the
            ' InvType-prefixed value, so numbers already logged there are skipped.
            If ch = False Then
                Str = "Select COUNT(*) AS TOT From XXX Where ucase(Sno) = ?"
                Cmd = New OleDb.OleDbCommand(Str, r_OleCon)
                Cmd.Parameters.AddWithValue("?", MisinvSno.ToUpper())
                g = Cmd.ExecuteScalar
                If IsNothing(g) = False Then
                    ' On a zero count the series-plus-number without the InvType prefix is
                    ' returned.
                    If (Val(g)) = 0 Then g.Close() : Cmd.Dispose() : JK_MissingInvoiceForSaleOnly = CreifExist : JK_MissingInvoiceForSaleOnly = JK_MissingInvoiceForSaleOnly : Exit Function
                End If

            End If
        End While
' Reached when the UNION gave no rows or the walk ends without finding a gap.
ErrLine:
        JK_MissingInvoiceForSaleOnly = ""
        Exit Function
Err:
        Resume Next

    End Function

    ''' <summary>
    ''' Reserves the next invoice number for series P_Prf (empty means one company-wide series) and
    ''' returns P_Prf followed by the csno, e.g. "A" and 57 give "A57". The number is claimed in
    ''' invnolist inside a transaction on G_OleCon2 and logged in xxx through G_OleCon, and the
    ''' invnolist transaction commits only after the xxx insert succeeds. Tbl, jkWindowID, P_Uname
    ''' and the globals P_Cmp, LoginOperator and pmsApplicationId are written into the logged rows.
    ''' </summary>
    Public Function JK_MissingStrSnoOnly(ByVal P_Date As DateTime, ByVal Dfd As String, ByVal P_Prf As String, ByVal Fd As String, ByVal Tbl As String, Optional ByVal SeriesFd As String = "", Optional ByVal jkWindowID As String = "", Optional ByVal P_Uname As String = "") As String
        Dim cmd As OleDb.OleDbCommand
        Dim ads2 As OleDbDataAdapter
        Dim dt2 As New DataTable
        Dim ObjTrailNo As Object
        Dim Str, Str1, Str2, MsgStr As String
        Dim Y1, Y2, Y3, Y4, Y5 As String
        Y1 = String.Empty
        Y2 = String.Empty
        Y3 = String.Empty
        Y4 = String.Empty
        Dim CrPos As Integer
        Dim jkCount, Total As Integer
        jkCount = 0
        Total = 0
        Dim Invstring As String = String.Empty
        Dim SSFString As String = String.Empty
        Dim ExFv, ExSn As String
        ExFv = String.Empty
        ExSn = String.Empty
        Dim JK, Qj As Integer
        Dim LastInvNo As String = String.Empty
        Dim InvWithSs As String = String.Empty
        Dim PVCON As New System.Data.OleDb.OleDbConnection
        Dim Nyr As System.Data.OleDb.OleDbDataReader
        Dim Psw As String = String.Empty
        Dim Dtx As DataTable
        Dim Ada As OleDbDataAdapter
        Dim int1 As Integer = 0
        Dim int2 As Integer = 0
        Dim LastErrorMsg As String = String.Empty
        Try
' Every retry jumps back here. int1 counts attempts and the sixth arrival throws, but the outer
' Catch swallows that exception, so the caller gets Nothing instead of an exception.
Backtoreserve:
            int1 = int1 + 1
            If int1 > 5 Then
                Throw New Exception("Unable to reserve invoice number for " & Tbl & "." & If(LastErrorMsg.Trim() <> "", " Last error: " & LastErrorMsg, ""))
            End If

            ' Both global connections must be open before the transactions below start, so
            ' LoadMainjk is called when either one is missing or not open.
            If G_OleCon Is Nothing OrElse G_OleCon.State <> ConnectionState.Open OrElse G_OleCon2 Is Nothing OrElse G_OleCon2.State <> ConnectionState.Open Then
                LoadMainjk()
            End If

            cmd = New OleDb.OleDbCommand()
            Dim csn, pr As String
            csn = P_Prf
            pr = LTrim(RTrim(P_Prf)) + "%"

            JK = Len(Strings.Trim(P_Prf))
            JK = JK + 1

            Dim prs As String
            prs = LTrim(RTrim(Tbl)) + "%"
            Qj = Len(Strings.Trim(Tbl))
            Qj = JK + Qj

            Dim StrInv As String = String.Empty
            If csn = "" Then ' invoice maintained at company level
                ' Picks the lowest csno that is still free in the pool; here, invdate null and
                ' usingstatus 0 are the conditions for a free entry.
                StrInv = "select min(p.csno)  as start from invnolist as p where p.invdate is null and p.usingstatus=0 "
            Else
                StrInv = "select min(p.csno)  as start from invnolist as p where p.invdate is null and p.SeriesName = ? and p.usingstatus=0 "
            End If
            Dim transaction As OleDb.OleDbTransaction

            ' This ReadCommitted transaction covers the select and the claiming update, and its
            ' commit at the end waits for the xxx insert made on the other connection.
            transaction = G_OleCon2.BeginTransaction(IsolationLevel.ReadCommitted)
            Dim cmd4 As New OleDb.OleDbCommand(StrInv, G_OleCon2)
            cmd4.Transaction = transaction
            If csn <> "" Then cmd4.Parameters.AddWithValue("?", csn)
            Try

                ObjTrailNo = cmd4.ExecuteScalar

                ' An empty pool commits the untouched transaction and refills the pool for this
                ' series through JK_GenerateListOfInvAuto. A new attempt then starts, and it
                ' counts toward the five.
                If IsNothing(ObjTrailNo) OrElse IsDBNull(ObjTrailNo) OrElse ObjTrailNo.ToString().Trim() = "" Then
                    LastErrorMsg = "No unused invoice number was available in invnolist."
                    If transaction IsNot Nothing Then transaction.Commit()

                    JK_GenerateListOfInvAuto(csn)
                    GoTo Backtoreserve
                End If
                If csn = "" Then ' invoice maintained at company level
                    ' The update repeats usingstatus=0 in its WHERE, so it claims the row only if
                    ' nothing changed it since the select. Status 2 marks the row as taken, and
                    ' the window id and P_Cmp are recorded with it.
                    StrInv = "update invnolist set usingstatus=2 , [windowid]=?,CL=? where csno=" & Val(ObjTrailNo.ToString()) & " and usingstatus=0"
                Else
                    StrInv = "update invnolist set usingstatus=2 , [windowid]=?,CL=? where  csno=" & Val(ObjTrailNo.ToString()) & " and SeriesName = ? and usingstatus=0"
                End If
                Dim rowsUpdated As Integer
                If ObjTrailNo.ToString() <> "" Then
                    cmd4 = New OleDb.OleDbCommand(StrInv, G_OleCon2)
                    cmd4.Transaction = transaction
                    ' OLE DB binds ? markers by position, so parameters are added in the order
                    ' windowid, CL, then SeriesName when a series is used.
                    cmd4.Parameters.AddWithValue("?", If(jkWindowID, ""))
                    cmd4.Parameters.AddWithValue("?", If(P_Cmp, ""))
                    If csn <> "" Then cmd4.Parameters.AddWithValue("?", csn)

                    rowsUpdated = cmd4.ExecuteNonQuery()
                    ' Zero rows updated means the entry no longer matched, so this attempt rolls
                    ' back and retries for the next free number.
                    If rowsUpdated = 0 Then
                        LastErrorMsg = "Invoice number reservation was lost before update."
                        If transaction IsNot Nothing Then transaction.Rollback()
                        GoTo Backtoreserve
                    End If
                End If

                If rowsUpdated = 1 Then

                End If

                Dim CreateIfNo As Integer
                Dim JKBeginTran As System.Data.OleDb.OleDbTransaction
                Dim multiCmd As System.Data.OleDb.OleDbCommand
                ' Retries only the xxx insert while the invnolist claim stays held. int2 counts
                ' lock errors over all attempts of the call; the first two wait 400 ms and loop,
                ' and the third throws.
                While True
                    ' Date, time and login timestamp go into the SQL as # literals from the local
                    ' clock. Sno is P_Uname & series & number and No is series & number, so user
                    ' "u1", series "A" and number 57 give Sno "u1A57" and No "A57".
                    MsgStr = "insert into xxx (Sno,[No],[Name],[CL],[Date],[Time],loggedinuser,loggedindatetime,[windowid],[exeprocid]) values(?,?,?,?,#" & Format(DateTime.Now, "MM/dd/yyyy") & "#,#" & Format(DateTime.Now, "hh:mm:ss tt") & "#,?,#" & Format(Now, "MM/dd/yyyy hh:mm:ss tt") & "#,?," & pmsApplicationId & ")"
                    multiCmd = New System.Data.OleDb.OleDbCommand(MsgStr, G_OleCon)
                    multiCmd.Parameters.AddWithValue("?", P_Uname & csn.Trim() & ObjTrailNo.ToString())
                    multiCmd.Parameters.AddWithValue("?", csn.Trim() & ObjTrailNo.ToString())
                    multiCmd.Parameters.AddWithValue("?", If(Tbl, ""))
                    multiCmd.Parameters.AddWithValue("?", If(P_Cmp, ""))
                    multiCmd.Parameters.AddWithValue("?", If(LoginOperator, ""))
                    multiCmd.Parameters.AddWithValue("?", If(jkWindowID, ""))

                    Try
                        JKBeginTran = G_OleCon.BeginTransaction(IsolationLevel.ReadCommitted)
                        multiCmd.Transaction = JKBeginTran
                        CreateIfNo = CInt(multiCmd.ExecuteNonQuery)
                        JKBeginTran.Commit()
                        Exit While
                    Catch ex As Exception
                        LastErrorMsg = ex.Message
                        If Not JKBeginTran Is Nothing Then
                            Try : JKBeginTran.Rollback() : Catch : End Try
                        End If

                        ' A duplicate Sno means this number is already logged in xxx. That row is
                        ' deleted and the invnolist claim is rolled back, so after 200 ms the next
                        ' attempt can pick the same number and log it afresh.
                        If ex.Message.Contains("duplicate") Then
                            MsgStr = "delete from xxx where sno =?"
                            multiCmd = New System.Data.OleDb.OleDbCommand(MsgStr, G_OleCon)
                            multiCmd.Parameters.AddWithValue("?", P_Uname & csn.Trim() & ObjTrailNo.ToString())
                            multiCmd.ExecuteNonQuery()
                            If transaction IsNot Nothing Then transaction.Rollback()
                            Threading.Thread.Sleep(200)
                            GoTo Backtoreserve
                        ElseIf ex.Message.Contains("currently locked") Then
                            ' Access JET lock - wait and retry
                            int2 += 1
                            If int2 >= 3 Then
                                Throw New Exception("Invoice number reservation is locked by another process. " & ex.Message, ex)
                            End If
                            Threading.Thread.Sleep(400)
                            Continue While
                        Else
                            ' Other insert errors pass to the inner Catch below, which rolls back
                            ' and retries while fewer than five attempts have run.
                            Throw New Exception("Unable to reserve invoice number. " & ex.Message, ex)
                        End If


                    End Try
                End While


                ' CreateIfNo is the insert's affected row count; zero means nothing was logged, so
                ' the claim is rolled back and the attempt repeats.
                If CreateIfNo = 0 Then

                    multiCmd.Dispose()
                    LastErrorMsg = "Invoice number tracking insert failed."
                    If transaction IsNot Nothing Then transaction.Rollback()
                    GoTo Backtoreserve
                End If

                ' Committing here makes the usingstatus=2 claim permanent only once the xxx row
                ' exists.
                transaction.Commit()

                multiCmd.Dispose()
                Return csn + ObjTrailNo.ToString()
            Catch ex As Exception
                LastErrorMsg = ex.Message
                If transaction IsNot Nothing Then
                    Try : transaction.Rollback() : Catch : End Try
                End If
                If int1 >= 5 Then
                    Throw New Exception("Unable to reserve invoice number for " & Tbl & ". " & ex.Message, ex)
                End If
            End Try
            GoTo Backtoreserve
        Catch ex As Exception

        End Try
        ' Execution reaches this cleanup only after the outer Catch has swallowed an exception,
        ' and the function then returns Nothing.
        ads2 = Nothing
        cmd = Nothing
        dt2 = Nothing
        ObjTrailNo = Nothing
        Str = Nothing
        Str1 = Nothing
        Str2 = Nothing
        MsgStr = Nothing
        Y1 = Nothing
        Y2 = Nothing
        Y3 = Nothing
        Y4 = Nothing
        CrPos = Nothing
        jkCount = Nothing
        Total = Nothing
        Invstring = Nothing
        SSFString = Nothing
        ExFv = Nothing
        ExSn = Nothing
        LastInvNo = Nothing
        InvWithSs = Nothing
        PVCON = Nothing
        Nyr = Nothing
        Psw = Nothing
        Dtx = Nothing
        Ada = Nothing
    End Function

    ''' <summary>
    ''' Builds one row per series for the pool generator: column 0 is the next csno to issue
    ''' (highest plus one), column 1 the series name, column 2 the largest number of sales on any
    ''' single day. The sale table is used only when invnolist gives no row. A series with no sales
    ''' gets ("1", SeriesName, "200").
    ''' </summary>
    Public Function LastInvNoAndCountMaxInvListForADaySerieswise(Optional ByVal SeriesName As String = "") As String(,)
        Dim CkCmd As OleDb.OleDbCommand
        Dim CkDTR As OleDb.OleDbDataReader
        Dim SqlQRY As String = String.Empty
        Dim ArrSeriesWiseLastInvAndMaxInvList(,) As String
        Dim ObjLastInv As Object
        Dim i As Integer = 0
        Dim FoundRecord As Boolean = False
        Dim invstr As String = String.Empty
        If SeriesName = "" Then
            SqlQRY = "SELECT max(csno)+1 as lastinv,SeriesName FROM invnolist GROUP BY SeriesName order by SeriesName "
        Else
            SqlQRY = "SELECT max(csno)+1 as lastinv,SeriesName FROM invnolist WHERE  (SeriesName = ?) GROUP BY SeriesName order by SeriesName "
        End If

        Try

            CkCmd = New OleDb.OleDbCommand(SqlQRY, G_OleCon2)
            If SeriesName <> "" Then CkCmd.Parameters.AddWithValue("?", SeriesName)
            CkDTR = CkCmd.ExecuteReader()
            CkCmd.Dispose()
            If CkDTR.HasRows() Then
                FoundRecord = CkDTR.HasRows()
                i = 0
                Do While CkDTR.Read()
                    ' ReDim without Preserve discards contents, and Preserve could resize only the
                    ' last dimension, so the old array is kept in ObjLastInv and copied back.
                    ' Array.Copy works in row order, so with the same three columns two earlier
                    ' rows fill the first six cells of the new 3x3 array unchanged.
                    ObjLastInv = ArrSeriesWiseLastInvAndMaxInvList
                    If CkDTR.VisibleFieldCount > 1 Then
                        ReDim ArrSeriesWiseLastInvAndMaxInvList(i, 2)
                        If IsArray(ObjLastInv) Then
                            Array.Copy(ObjLastInv, ArrSeriesWiseLastInvAndMaxInvList, ObjLastInv.Length)
                        End If
                        ArrSeriesWiseLastInvAndMaxInvList(i, 0) = CkDTR.Item(0).ToString
                        ArrSeriesWiseLastInvAndMaxInvList(i, 1) = CkDTR.Item(1).ToString
                    Else
                        ReDim ArrSeriesWiseLastInvAndMaxInvList(i, 1)
                        If IsArray(ObjLastInv) Then
                            Array.Copy(ObjLastInv, ArrSeriesWiseLastInvAndMaxInvList, ObjLastInv.Length)
                        End If
                        ArrSeriesWiseLastInvAndMaxInvList(i, 0) = CkDTR.Item(0).ToString
                    End If
                    i = i + 1
                Loop
            End If
            CkDTR.Close()
        Catch ex As Exception
        End Try

        ' Fallback when invnolist gave no row or its query failed. With no series the query has
        ' one column and no GROUP BY, so it yields exactly one row and only column 0 is set; MAX
        ' over an empty table is null, which gives an empty string.
        If FoundRecord = False Then
            If SeriesName = "" Then
                SqlQRY = "SELECT max(csno)+1 as lastinv FROM sale"
            Else
                SqlQRY = "SELECT max(csno)+1 as lastinv,SeriesName FROM sale WHERE  (SeriesName = ?) GROUP BY SeriesName order by SeriesName "
            End If
            Try
                CkCmd = New OleDb.OleDbCommand(SqlQRY, G_OleCon)
                If SeriesName <> "" Then CkCmd.Parameters.AddWithValue("?", SeriesName)
                CkDTR = CkCmd.ExecuteReader()
                CkCmd.Dispose()
                If CkDTR.HasRows() Then
                    i = 0
                    Do While CkDTR.Read()
                        ObjLastInv = ArrSeriesWiseLastInvAndMaxInvList
                        If CkDTR.VisibleFieldCount > 1 Then
                            ReDim ArrSeriesWiseLastInvAndMaxInvList(i, 2)
                            If IsArray(ObjLastInv) Then
                                Array.Copy(ObjLastInv, ArrSeriesWiseLastInvAndMaxInvList, ObjLastInv.Length)
                            End If

                            ArrSeriesWiseLastInvAndMaxInvList(i, 0) = CkDTR.Item(0).ToString
                            ArrSeriesWiseLastInvAndMaxInvList(i, 1) = CkDTR.Item(1).ToString
                            invstr = "1." & CkDTR.Item(0).ToString & vbNewLine
                            invstr = invstr & "2." & CkDTR.Item(1).ToString & vbNewLine

                        Else

                            ReDim ArrSeriesWiseLastInvAndMaxInvList(i, 2)
                            If IsArray(ObjLastInv) Then
                                Array.Copy(ObjLastInv, ArrSeriesWiseLastInvAndMaxInvList, ObjLastInv.Length)
                            End If

                            ArrSeriesWiseLastInvAndMaxInvList(i, 0) = CkDTR.Item(0).ToString
                            invstr = invstr & "3." & CkDTR.Item(0).ToString & vbNewLine

                        End If
                        i = i + 1
                    Loop
                Else

                    ' A series with no sales makes the grouped query return no rows, so numbering
                    ' for that series starts at 1.
                    ReDim ArrSeriesWiseLastInvAndMaxInvList(0, 2)
                    ArrSeriesWiseLastInvAndMaxInvList(0, 0) = "1"
                    ArrSeriesWiseLastInvAndMaxInvList(0, 1) = SeriesName

                End If
                CkDTR.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        ' Busiest day: without a series, the TOP 1 of per-date counts; with a series, the largest
        ' per-date count for it. Both queries return two columns, so the count goes to column 2 of
        ' the same row index i as the earlier result.
        If SeriesName = "" Then
            SqlQRY = "SELECT TOP 1 COUNT(*) AS maxinv, invdate FROM sale GROUP BY invdate ORDER BY COUNT(*) DESC"
        Else
            SqlQRY = "SELECT MAX(maxinv) as maxinv,SeriesName from (SELECT COUNT(*) AS maxinv, max(csno) as csno, SeriesName, invdate FROM sale WHERE  (SeriesName = ?) GROUP BY SeriesName, invdate ORDER BY COUNT(*) DESC) GROUP BY SeriesName order by SeriesName"
        End If

        Try
            CkCmd = New OleDb.OleDbCommand(SqlQRY, G_OleCon)
            If SeriesName <> "" Then CkCmd.Parameters.AddWithValue("?", SeriesName)
            CkDTR = CkCmd.ExecuteReader()
            CkCmd.Dispose()
            If CkDTR.HasRows() Then
                i = 0
                Do While CkDTR.Read()
                    If CkDTR.VisibleFieldCount > 1 Then
                        ArrSeriesWiseLastInvAndMaxInvList(i, 2) = CkDTR.Item(0).ToString
                        invstr = invstr & "6." & CkDTR.Item(0).ToString & vbNewLine
                    Else
                        ArrSeriesWiseLastInvAndMaxInvList(i, 1) = CkDTR.Item(0).ToString
                        invstr = invstr & "5." & CkDTR.Item(0).ToString & vbNewLine
                    End If
                    invstr = invstr & "4." & CkDTR.Item(0).ToString & vbNewLine
                    i = i + 1
                Loop
            Else
                ' With no sales found, row 0 falls back to a per-day count of 200.
                ArrSeriesWiseLastInvAndMaxInvList(0, 2) = "200"
            End If
            CkDTR.Close()
        Catch ex As Exception
        End Try

        ' The array is returned even when a query failed, because these Catch blocks swallow
        ' errors; only the sale fallback shows a message box.
        LastInvNoAndCountMaxInvListForADaySerieswise = ArrSeriesWiseLastInvAndMaxInvList
        CkCmd = Nothing
        CkDTR = Nothing
        SqlQRY = Nothing
        ObjLastInv = Nothing
        i = Nothing
        FoundRecord = Nothing
        invstr = Nothing
    End Function

    ''' <summary>
    '''    '**************************************************************************************************************************
    '''      '*   Function Name    : CreatelistOfInvoiceSerieswise
    '''      '*   Input Parameter  : Invoice series and Maxinv
    '''      '*   Description      : Based on input parameters this function will generate Invoice number list for one day
    ''' </summary>
    '''**************************************************************************************************************************
    Public Function CreatelistOfInvoiceSerieswise(ByVal SeriesWiseLastInvAndMaxinv(,) As String)
        ' Every error, a failing insert for instance, resumes at the following statement, so one
        ' bad row does not stop the loops.
        On Error Resume Next
        Dim CrCmd As OleDb.OleDbCommand
        Dim ChCmd, ckRecord As OleDb.OleDbCommand
        Dim ObjCheckRecord As Object
        Dim SeriesName As String = String.Empty
        Dim LastInvNo As Double = 0
        Dim MaxInv As Double = 0
        Dim SqlQRY As String = String.Empty
        Dim InvStr As String = String.Empty
        Dim Cerated As Double = 0
        Dim CreateOrNot As Boolean = False
        ' Each row i is (next csno, series name, busiest-day count) as built by
        ' LastInvNoAndCountMaxInvListForADaySerieswise; the strings convert to Double on
        ' assignment.
        For i As Integer = 0 To SeriesWiseLastInvAndMaxinv.GetUpperBound(0)
            CreateOrNot = False
            LastInvNo = SeriesWiseLastInvAndMaxinv(i, 0)
            MaxInv = SeriesWiseLastInvAndMaxinv(i, 2)
            SeriesName = SeriesWiseLastInvAndMaxinv(i, 1)

            If SeriesName.Trim() = "" Then
                ckRecord = New OleDb.OleDbCommand("select count(*) from invnolist where invdate is null and usingstatus=0", G_OleCon2)
            Else
                ckRecord = New OleDb.OleDbCommand("select count(*) from invnolist where SeriesName =? and invdate is null and usingstatus=0", G_OleCon2)
                ckRecord.Parameters.AddWithValue("?", SeriesName)
            End If
            ObjCheckRecord = ckRecord.ExecuteScalar()
            If Not IsNothing(ObjCheckRecord) Then
                ' A batch is made only when free pool entries number at most a quarter of the
                ' busiest day. For example, MaxInv 200 refills at 50 or fewer free numbers, and 60
                ' free numbers skip the series.
                If Val(ObjCheckRecord) <= Val(MaxInv * 25 / 100) Then
                    CreateOrNot = True
                End If
            Else
                CreateOrNot = True
            End If
            ckRecord.Dispose()
            ' The batch becomes four times the busiest day, and the loop below runs from LastInvNo
            ' to LastInvNo+MaxInv inclusive. For example, LastInvNo 1 and MaxInv 200 give 800, and
            ' csno 1 to 801 are inserted as invno "A1" to "A801" for series "A".
            MaxInv = MaxInv + MaxInv * 3
            If CreateOrNot = True Then
                ' A next number of 0 is raised to 1, so numbering starts at 1.
                If LastInvNo = 0 Then
                    LastInvNo = 1
                End If
                For j As Double = LastInvNo To LastInvNo + MaxInv
                    Dim invno As String = String.Empty
                    Dim csno As Double = 0
                    invno = SeriesName & CInt(j)
                    csno = CInt(j)
                    InvStr = "insert into invnolist (invno,SeriesName,csno) values(?,?,?)"
                    ChCmd = New OleDb.OleDbCommand(InvStr, G_OleCon2)
                    ChCmd.Parameters.AddWithValue("?", invno)
                    ChCmd.Parameters.AddWithValue("?", If(SeriesName, ""))
                    ChCmd.Parameters.AddWithValue("?", csno)
                    ChCmd.ExecuteNonQuery()
                    ' On the last number, the series' entry in pmsSaleInvMaxNo is replaced with
                    ' that csno (801 in the example above). Removing it first keeps a second entry
                    ' from being added under the same key.
                    If j = LastInvNo + MaxInv Then
                        If pmsSaleInvMaxNo.ContainsKey(SeriesName) Then
                            pmsSaleInvMaxNo.Remove(SeriesName)
                        End If
                        pmsSaleInvMaxNo.Add(SeriesName, csno)
                    End If
                Next
            End If
        Next
        CrCmd = Nothing
        ChCmd = Nothing
        ckRecord = Nothing
        ObjCheckRecord = Nothing
        SeriesName = Nothing
        LastInvNo = Nothing
        MaxInv = Nothing
        SqlQRY = Nothing
        InvStr = Nothing
        Cerated = Nothing
        CreateOrNot = Nothing
    End Function

    ''' <summary>
    '''  '**************************************************************************************************************************
    '''      '*   Function Name    : JK_GenerateListOfInvAuto
    '''      '*   Input Parameter  : Invoice series 
    '''      '*   Returns          : NULL
    '''      '*   Description      : This function will generate Invoice number list for one day
    ''' </summary>
    Private Sub JK_GenerateListOfInvAuto(Optional ByVal BillSeries As String = "")
        ' Refills the pool for one series, or for all series when BillSeries is empty, by passing
        ' the sizing array straight to CreatelistOfInvoiceSerieswise. Errors are ignored here and
        ' do not reach JK_MissingStrSnoOnly, which retries after this call.
        On Error Resume Next
        Dim arr(,) As String
        arr = LastInvNoAndCountMaxInvListForADaySerieswise(BillSeries)
        CreatelistOfInvoiceSerieswise(arr)
        arr = Nothing
    End Sub

End Module
