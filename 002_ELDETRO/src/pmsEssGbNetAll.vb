' Allocates invoice numbers to several client windows from a pool table named tbl_ plus
' 'invnolist' on G_OleCon2, backed by lock rows in table XXX on G_OleCon. Pool rows move between
' usingstatus 0 (free), 2 (reserved by a window and computer) and 1 (used and dated):
' JK_MissingStrSnoOnlyAll reserves the lowest free csno, JK_AcceptAll commits it, and JK_RejectAll
' and JK_DeleteAll move numbers back. JK_NewMultiSeriesNo_All saves its arguments in fields and
' starts jkoperation, which Invokes onto the target control's thread and writes the number there;
' mpThrChk retries when nothing came back. An exhausted pool is refilled from the table named in
' tblRaw.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Access.Dao

Imports System.Threading.Thread
Imports System.Threading
''' <summary>
''' All request parameters live in instance fields shared by the caller, the worker thread and the
''' watcher thread, so each new request overwrites the values of the previous one.
''' </summary>
Public Class pmsEssGbNetAll
    ''' <summary>
    ''' Created with the instance but not started here; JK_NewMultiSeriesNo_All and ReStartThread
    ''' replace it with a fresh Thread before each start, because a .NET Thread object cannot be
    ''' started twice.
    ''' </summary>
    Dim thr As New Threading.Thread(AddressOf jkoperation)
    ''' <summary>
    ''' Watcher thread running mpThrChk; it joins thr and then decides whether to retry, so it is
    ''' only started when the caller did not ask to join.
    ''' </summary>
    Dim thrChk As New Threading.Thread(AddressOf mpThrChk)
    ''' <summary>
    ''' Table name exactly as passed, brackets included; used in FROM clauses against tblRaw and as
    ''' the Name value of lock rows.
    ''' </summary>
    Dim tblRaw As String = String.Empty
    ''' <summary>
    ''' Column of tblRaw holding the invoice number; Pms_CheckUsedNo and the refill queries compare
    ''' against it.
    ''' </summary>
    Dim fld As String = String.Empty
    ''' <summary>
    ''' Date column of tblRaw; the refill code groups on it to find the largest number of rows on
    ''' any single day.
    ''' </summary>
    Dim datefield As String = String.Empty
    ''' <summary>
    ''' True when tblRaw carries SeriesName and csno columns; it chooses between the per-series and
    ''' the plain-numeric refill queries.
    ''' </summary>
    Dim seriesexist As Boolean = False
    ''' <summary>
    ''' Bracket-free table name; lowercased, it prefixes 'invnolist' to name the pool table, and it
    ''' prefixes invoice numbers to form lock keys in XXX, e.g. 'sales' and 'INV42' give
    ''' 'salesINV42'.
    ''' </summary>
    Dim tbl_ As String = String.Empty

    ''' <summary>
    ''' Name of this computer, written to the CL column of reservations and lock rows; the reject
    ''' and release steps match on it so they only touch rows taken from the same machine.
    ''' </summary>
    Dim P_Cmp As String = String.Empty
    ''' <summary>
    ''' Written into the loggedinuser column of every lock row this class inserts.
    ''' </summary>
    Dim LoginOperator As String = String.Empty
    Dim JKLoginDate As Date
    Dim JKLoginTime As Date
    Dim RunFromNode As Boolean
    Dim NOMISSINGINVONCLIENT As Object
    ''' <summary>
    ''' rBillSeries through raWindowID hold the arguments of the last JK_NewMultiSeriesNo_All call,
    ''' because the thread entry point receives nothing but the target control.
    ''' </summary>
    Dim rBillSeries As String = String.Empty
    Dim rP_Date As String = String.Empty
    Dim rOldInvNo As String = String.Empty
    Dim rNoOfRecord As Integer = 0
    Dim raWindowID As String = String.Empty
    ''' <summary>
    ''' Last number written by jkoperation; mpThrChk treats a blank value as failure and restarts
    ''' the request.
    ''' </summary>
    Dim jkinvno As String = String.Empty
    ''' <summary>
    ''' Target control of the last request; ReStartThread hands it to each new worker.
    ''' </summary>
    Dim SnoObj As Object
    ''' <summary>
    ''' Set to 1 when the caller blocks on the worker instead of starting the watcher thread;
    ''' ReStartThread repeats whichever mode was chosen.
    ''' </summary>
    Dim thrjoin As Integer = 0

    ''' <summary>
    ''' Matches jkoperation's signature so the call can be re-posted onto the control's thread
    ''' through Invoke.
    ''' </summary>
    Delegate Sub jkoperationjk(ByVal obj As Object)

    Public Sub Main(pmsconstr As String, pmsvatconstr As String, JK_LoginOperator As String, JK_LoginDate As Date, JK_LoginTime As Date, JK_RunFromNode As Boolean, JK_NOMISSINGINVONCLIENT As Integer)
        ' On Error Resume Next
        P_Cmp = My.Computer.Name
        ' Session values kept here end up in the loggedinuser column and CL column of the rows
        ' written later.
        LoginOperator = JK_LoginOperator
        JKLoginDate = JK_LoginDate
        JKLoginTime = JK_LoginTime
        RunFromNode = JK_RunFromNode
        NOMISSINGINVONCLIENT = JK_NOMISSINGINVONCLIENT
        LoadMainjk()
    End Sub


    ''' <summary>
    ''' Fetches a new number into control SNO. Every argument is copied into fields, because the
    ''' thread carries only SNO, then jkoperation is started on a new thread. With join = 1 the
    ''' caller blocks until the worker ends; otherwise mpThrChk watches it. Errors from LoadMainjk
    ''' and from the whole setup are swallowed, so a failure before the start leaves the control
    ''' untouched.
    ''' </summary>
    Public Sub JK_NewMultiSeriesNo_All(ByVal SNO As Object, ByVal BillSeries As String, ByVal P_Date As String, ByVal OldInvNo As String, ByVal tbl_ As String, ByVal fld_ As String, ByVal datefield_ As String, ByVal seriesexist_ As Boolean, Optional ByVal raNoOfRecord As Integer = 0, Optional rWindowID As String = "", Optional ByVal join As Integer = 0)
        Try
            LoadMainjk()
        Catch ex As Exception
        End Try
        Try
            ' Reopens either shared connection when it is closed or broken, since every later
            ' query runs on them without checking their state.
            If G_OleCon.State = ConnectionState.Closed Or G_OleCon.State = ConnectionState.Broken Then G_OleCon.Open()
            If G_OleCon2.State = ConnectionState.Closed Or G_OleCon2.State = ConnectionState.Broken Then G_OleCon2.Open()

            rBillSeries = BillSeries
            ' A Nothing date is replaced by today's date in day/month/year layout, which
            ' JK_NewMultiSeriesNoAll later splits on '/'.
            If IsNothing(P_Date) = False Then
                rP_Date = P_Date
            Else
                rP_Date = Format(Date.Now, "dd/MM/yyyy")
            End If
            rOldInvNo = OldInvNo
            rNoOfRecord = raNoOfRecord
            raWindowID = rWindowID
            tblRaw = tbl_

            ' Brackets are stripped so the name can be joined to 'invnolist' and to invoice
            ' numbers; tblRaw keeps the original form.
            Me.tbl_ = Replace(Replace(tbl_, "[", ""), "]", "")
            fld = fld_
            datefield = datefield_
            seriesexist = seriesexist_


            ' SnoObj and thrjoin let ReStartThread repeat this request later without the caller.
            SnoObj = SNO
            thrjoin = join
            Try
                If thr IsNot Nothing Then

                Else
                    thr = New System.Threading.Thread(AddressOf jkoperation)
                End If

                ' Only a worker whose state is exactly Running is left alone; in any other state,
                ' Unstarted or Stopped included, a new Thread is built and started.
                If thr.ThreadState <> Threading.ThreadState.Running Then
                    thr = New System.Threading.Thread(AddressOf jkoperation)
                    thr.Start(SNO)
                    ' With join = 1 the caller waits for the worker while the worker waits on
                    ' Invoke for the control's owning thread, so the caller and that owning thread
                    ' must differ for the call to finish.
                    If join = 1 Then
                        thr.Join()
                    Else
                        thrChk = New System.Threading.Thread(AddressOf mpThrChk)
                        thrChk.Start(SNO)
                    End If
                End If
            Catch ex As Exception

            End Try
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Drops both thread references; neither thread is aborted, each just gets up to 300 ms to end.
    ''' </summary>
    Public Sub DisposeThread()
        DisposeThreadSafe(thr)
        DisposeThreadSafe(thrChk)
    End Sub

    ''' <summary>
    ''' Waits at most 300 ms for a live thread, then clears the caller's variable through ByRef; a
    ''' thread still running afterwards keeps running, only the reference is gone.
    ''' </summary>
    Private Sub DisposeThreadSafe(ByRef t As Thread)
        ' On Error Resume Next

        If t Is Nothing Then Exit Sub

        If t.IsAlive Then
            If Not t.Join(300) Then
            End If
        End If

        t = Nothing
    End Sub

    ''' <summary>
    ''' Repeats the last request from the fields saved by JK_NewMultiSeriesNo_All: reopens the
    ''' connections, starts a new jkoperation thread on SnoObj and then joins it or starts a new
    ''' watcher, as thrjoin says. Errors are swallowed.
    ''' </summary>
    Public Sub ReStartThread()
        Try

            If G_OleCon.State = ConnectionState.Closed Or G_OleCon.State = ConnectionState.Broken Then G_OleCon.Open()
            If G_OleCon2.State = ConnectionState.Closed Or G_OleCon2.State = ConnectionState.Broken Then G_OleCon2.Open()

            If thr IsNot Nothing Then

            Else
                thr = New System.Threading.Thread(AddressOf jkoperation)
            End If
            thr = New System.Threading.Thread(AddressOf jkoperation)
            thr.Start(SnoObj)
            If thrjoin = 1 Then
                thr.Join()
            Else
                thrChk = New System.Threading.Thread(AddressOf mpThrChk)
                thrChk.Start(SnoObj)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub DisposeOleConAll()
        ' On Error Resume Next
    End Sub
    ''' <summary>
    ''' Thread body. obj is late-bound and must offer InvokeRequired, Invoke, Text,
    ''' AccessibleDescription and Tag, as a Windows Forms control does. Called from the worker it
    ''' re-posts itself onto the control's owning thread, so the database work and the control
    ''' updates run there.
    ''' </summary>
    Public Sub jkoperation(ByVal obj As Object)

        If obj.InvokeRequired Then

            ' Invoke blocks the worker until the nested call on the owning thread has returned.
            obj.Invoke(New jkoperationjk(AddressOf jkoperation), New Object() {obj})

        Else
            Try
                Dim _jkinvno As String = String.Empty

                ' The box is cleared first so an empty Text means no number has arrived yet.
                obj.Text = ""

                ' The request comes from the saved fields, not from obj; the result becomes the
                ' control's Text.
                _jkinvno = JK_NewMultiSeriesNoAll(rBillSeries, rP_Date, rOldInvNo, rNoOfRecord, raWindowID)
                If _jkinvno.ToString.Trim <> "" Then
                    jkinvno = _jkinvno
                    ' Success is signalled to the form by AccessibleDescription '1' and Tag 0, and
                    ' through jkinvno to mpThrChk.
                    obj.AccessibleDescription = "1"
                    obj.Text = _jkinvno
                    obj.Tag = 0
                    Exit Sub
                End If

                ' A blank result lands here: both thread references are dropped and a fresh
                ' attempt is started from the saved fields.
                DisposeThread()
                ReStartThread()

                Dim jkError As Integer = 0
                If _jkinvno.ToString.Trim <> "" Then
                    If rOldInvNo.ToString.Trim <> "" Then
                        If _jkinvno = rOldInvNo Then
                            jkError = 1
                        Else
                            jkError = Pms_CheckUsedNo(rBillSeries, _jkinvno, raWindowID)
                        End If
                    Else
                        jkError = Pms_CheckUsedNo(rBillSeries, _jkinvno, raWindowID)
                    End If
                    If jkError = 0 Then
                        If rOldInvNo <> "" Then
                            JK_RejectAll(rOldInvNo, tblRaw, raWindowID)
                        End If

                        obj.AccessibleDescription = "1"
                        obj.Text = _jkinvno
                        obj.Tag = 0
                        jkinvno = _jkinvno
                        SnoObj = Nothing
                        DisposeThread()
                        Application.DoEvents()
                    Else
                        DisposeThread()
                        ReStartThread()
                    End If
                Else
                    DisposeThread()
                    ReStartThread()
                End If

            Catch ex As Exception
                ' Any exception leads to the same release-and-restart as a blank result.
                DisposeThread()
                ReStartThread()
            End Try
        End If


    End Sub

    ''' <summary>
    ''' Watcher: blocks until thr ends, then restarts the request when jkinvno is still blank, or
    ''' only drops the thread references when a number was written.
    ''' </summary>
    Public Sub mpThrChk(ByVal SNO As Object)
        Try
            If thr Is Nothing Then
                Exit Sub
            End If

            thr.Join()
            If jkinvno.Trim = "" Then

                DisposeThread()
                ReStartThread()
            Else
                DisposeThread()


            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Decides whether InvNo may be used by this window; 0 means free. A positive count of InvNo in
    ''' column fld of tblRaw is returned as is. Otherwise a pool row in use for this window counts
    ''' as free only if XXX holds this window's lock from this computer; a pool row in use by
    ''' another window, or any XXX lock, gives 1; the last step recounts tblRaw. Any unexpected
    ''' exception returns 1, so errors count as taken.
    ''' </summary>
    Public Function Pms_CheckUsedNo(ByVal SeriesName As Object, ByVal InvNo As Object, raWindowID As Object) As Integer
        Dim cnt As Integer = 0
        Dim cntused As Integer = 0

        Try
            Dim cmd As New OleDbCommand
            Dim cmd1 As New OleDbCommand
            Dim cmd2 As New OleDbCommand
            Dim strsql As String = String.Empty


            Dim strsql1 As String = String.Empty
            Dim strsql2 As String = String.Empty
            Dim Cl As String = My.Computer.Name
            Dim rWId As String = String.Empty
            Dim WindowIDMatched As Integer = 0
            ' Lock key in the same form the reservation code writes: lowercased bare table name
            ' followed by the number, compared upper-cased below.
            Dim PrimKey As Object = tbl_.ToLower & InvNo
            ' The value is first compared as text; when that query raises an error, such as a type
            ' mismatch against a numeric column, the catch retries with Val(InvNo), e.g. '42'
            ' becomes 42 and 'INV42' becomes 0.
            strsql2 = "select count(*) from " & tblRaw.ToUpper & " where " & fld & " ='" & SqlText(InvNo) & "'"

            cmd2 = New OleDbCommand(strsql2, G_OleCon)
            Try
                cnt = cmd2.ExecuteScalar
                cmd2.Dispose()
            Catch ex As Exception
                strsql2 = "select count(*) from " & tblRaw.ToUpper & " where " & fld & " =" & Val(InvNo)
                cmd2.Dispose()
                cmd2 = New OleDbCommand(strsql2, G_OleCon)
                cnt = cmd2.ExecuteScalar
                cmd2.Dispose()
            End Try
            If cnt > 0 Then
                Return cnt
            Else
                cnt = 0
                ' usingstatus>0 covers both reserved (2) and used (1) rows.
                strsql1 = "select count(*) from " & tbl_.ToLower & "invnolist where windowid = '" & SqlText(raWindowID) & "' and usingstatus>0 and invno='" & SqlText(InvNo) & "' and SeriesName='" & SqlText(SeriesName) & "'"

                cmd1 = New OleDbCommand(strsql1, G_OleCon2)
                cntused = cmd1.ExecuteScalar
                If cntused > 0 Then
                    cmd.Dispose()
                    strsql = "Select count(*) from XXX Where UCase(Sno) = '" & SqlText(UCase(PrimKey)) & "' and windowid='" & SqlText(raWindowID) & "' and CL='" & SqlText(Cl) & "'"
                    cmd = New OleDbCommand(strsql, G_OleCon)
                    WindowIDMatched = cmd.ExecuteScalar
                    ' The number is this window's own reservation on this computer, so it is
                    ' reported as free.
                    If WindowIDMatched > 0 Then
                        cntused = 0
                        cmd.Dispose()
                        Return cntused
                    Else
                        cntused = 1
                        cmd.Dispose()
                        Return cntused
                    End If
                Else
                    ' No row for this window: a reservation or use by anyone else makes the number
                    ' taken.
                    strsql1 = "select count(*) from " & tbl_.ToLower & "invnolist where usingstatus>0 and invno='" & SqlText(InvNo) & "' and SeriesName='" & SqlText(SeriesName) & "'"
                    cmd1.Dispose()
                    cmd1 = New OleDbCommand(strsql1, G_OleCon2)
                    cntused = cmd1.ExecuteScalar
                    If cntused > 0 Then
                        cntused = 1
                        cmd1.Dispose()
                        Return cntused
                    Else
                        ' Pool shows the number free, but a lock row in XXX from any window still
                        ' marks it as taken.
                        strsql = "Select count(*) from XXX Where UCase(Sno) = '" & SqlText(UCase(PrimKey)) & "'"
                        cmd = New OleDbCommand(strsql, G_OleCon)
                        WindowIDMatched = cmd.ExecuteScalar
                        If WindowIDMatched > 0 Then
                            cntused = 1
                            cmd.Dispose()
                            Return cntused
                        Else
                            cmd2.Dispose()
                            strsql2 = "select count(*) from " & tblRaw.ToUpper & " where " & fld & " ='" & SqlText(InvNo) & "'"

                            cmd2 = New OleDbCommand(strsql2, G_OleCon)
                            Try
                                cnt = cmd2.ExecuteScalar
                            Catch ex As Exception
                                strsql2 = "select count(*) from " & tblRaw.ToUpper & " where " & fld & " =" & Val(InvNo)
                                cmd2.Dispose()
                                cmd2 = New OleDbCommand(strsql2, G_OleCon)
                                cnt = cmd2.ExecuteScalar
                            End Try

                        End If
                    End If
                End If
            End If
            cmd2.Dispose()
            If cmd IsNot Nothing Then
                Try
                    cmd.Dispose()
                Catch ex As Exception

                End Try
            End If
            If cmd1 IsNot Nothing Then
                Try
                    cmd1.Dispose()
                Catch ex As Exception

                End Try
            End If
            Return cnt
        Catch ex As Exception
            Return 1
        End Try

    End Function

    ''' <summary>
    ''' Refills the pool for one series, or for all series when BillSeries is empty; On Error with
    ''' Resume Next makes each failing statement be skipped, so whatever array came back is still
    ''' passed on.
    ''' </summary>
    Public Sub JK_GenerateListOfInvAutoAll(Optional ByVal BillSeries As String = "")
        On Error GoTo L0
        Dim f As String(,) = LastInvNoAndCountMaxInvListForADaySerieswiseAll(BillSeries)
        CreatelistOfInvoiceSerieswiseAll(f)
        Exit Sub
L0:
        Resume Next
    End Sub

    ''' <summary>
    ''' Builds a rows-by-three array, one row per series: column 0 the next number to create, column
    ''' 1 the series name, column 2 the largest count of tblRaw rows on any single datefield day.
    ''' The next number comes from the pool's highest csno plus one when the pool has rows,
    ''' otherwise from tblRaw. Each step swallows its own errors, so a partly filled array or
    ''' Nothing may be returned.
    ''' </summary>
    Public Function LastInvNoAndCountMaxInvListForADaySerieswiseAll(Optional ByVal SeriesName As String = "") As String(,)
        Dim cmd As New OleDbCommand
        Dim reader As OleDbDataReader
        Dim sqlstr As String = String.Empty
        Dim result As String(,) = Nothing
        Dim oldResult As Object
        Dim row As Integer = 0
        Dim listExists As Boolean = False
        If SeriesName = "" Then
            ' Numbering continues after the highest csno already in the pool, e.g. a maximum of
            ' 841 gives 842.
            sqlstr = "SELECT max(csno)+1 as lastinv,SeriesName FROM " & tbl_.ToLower & "invnolist GROUP BY SeriesName order by SeriesName "
        Else
            sqlstr = "SELECT max(csno)+1 as lastinv,SeriesName FROM " & tbl_.ToLower & "invnolist WHERE  (SeriesName = '" & SqlText(SeriesName) & "') GROUP BY SeriesName order by SeriesName "
        End If
        Try
            cmd = New OleDbCommand(sqlstr, G_OleCon2)
            reader = cmd.ExecuteReader
            cmd.Dispose()
            If reader.HasRows Then
                listExists = reader.HasRows
                row = 0
                While reader.Read
                    oldResult = result
                    If reader.VisibleFieldCount > 1 Then
                        ' ReDim without Preserve allocates rows 0..row and Array.Copy puts the old
                        ' elements back linearly; both arrays have three columns and are stored
                        ' row by row, so copying row*3 elements restores the earlier rows, e.g.
                        ' growing from 2 to 3 rows copies 6 elements into rows 0 and 1.
                        ReDim result(row, 2)
                        If IsArray(oldResult) Then Array.Copy(oldResult, result, oldResult.Length)
                        result(row, 0) = reader(0)
                        result(row, 1) = reader(1)
                    Else
                        ReDim result(row, 1)
                        If IsArray(oldResult) Then Array.Copy(oldResult, result, oldResult.Length)
                        result(row, 0) = reader(0)
                    End If
                    row += 1
                End While
            End If
            reader.Close()
        Catch ex As Exception
        End Try
        ' With an empty pool the next number is derived from the data table instead.
        If Not listExists Then
            If seriesexist Then
                If SeriesName = "" Then
                    ' SeriesName + cstr(max(csno)) yields text such as 'INV41'; the prefix is
                    ' stripped again when the rows are read.
                    sqlstr = "SELECT SeriesName + cstr(max(csno)) as lastinv,SeriesName FROM " & tblRaw.ToLower & " GROUP BY SeriesName order by SeriesName "
                Else
                    sqlstr = "SELECT SeriesName + cstr(max(csno)) as lastinv,SeriesName FROM " & tblRaw.ToLower & " WHERE  (SeriesName = '" & SqlText(SeriesName) & "') GROUP BY SeriesName order by SeriesName "
                End If
            Else
                ' Without series the invoice column itself is read as a number and its maximum
                ' taken.
                sqlstr = "SELECT max(val(" & fld & ")) as lastinv,'' as SeriesName FROM " & tblRaw.ToLower & " "
            End If
            Try
                cmd = New OleDbCommand(sqlstr, G_OleCon)
                reader = cmd.ExecuteReader
                cmd.Dispose()
                If reader.HasRows Then
                    row = 0
                    Dim lastInv As String = String.Empty
                    Dim nextInv As String = String.Empty
                    While reader.Read
                        lastInv = reader(0).ToString
                        If SeriesName = "" Then
                            lastInv = Val(lastInv) + 1
                        Else
                            ' Strips the series prefix case-insensitively and adds one, e.g.
                            ' series 'INV' and 'INV41' give 42.
                            lastInv = Val(Replace(lastInv.ToUpper, SeriesName.ToUpper, "")) + 1
                        End If
                        nextInv = lastInv
                        oldResult = result
                        If reader.VisibleFieldCount > 1 Then
                            ReDim result(row, 2)
                            If IsArray(oldResult) Then Array.Copy(oldResult, result, oldResult.Length)
                            result(row, 0) = nextInv
                            result(row, 1) = reader(1)
                        Else
                            ReDim result(row, 1)
                            If IsArray(oldResult) Then Array.Copy(oldResult, result, oldResult.Length)
                            result(row, 0) = nextInv
                        End If
                        row += 1
                    End While
                Else
                    ' No rows at all: the requested series starts at 1.
                    ReDim result(0, 2)
                    result(0, 0) = "1"
                    result(0, 1) = SeriesName
                End If
                reader.Close()
            Catch ex As Exception
            End Try
        End If
        ' Second pass fills column 2: the inner query counts rows per series and day, the outer
        ' keeps each series' largest day count.
        If seriesexist Then
            If SeriesName = "" Then
                sqlstr = "SELECT MAX(maxinv) as maxinv1,SeriesName from (SELECT COUNT(*) AS maxinv, SeriesName, " & datefield & " FROM " & tblRaw.ToLower & " GROUP BY SeriesName, " & datefield & " ORDER BY COUNT(*) DESC) GROUP BY SeriesName order by SeriesName "
            Else
                sqlstr = "SELECT MAX(maxinv) as maxinv1,SeriesName from (SELECT COUNT(*) AS maxinv, max(" & fld & ") as csno, SeriesName, " & datefield & " FROM " & tblRaw.ToLower & " WHERE  (SeriesName = '" & SqlText(SeriesName) & "') GROUP BY SeriesName, " & datefield & " ORDER BY COUNT(*) DESC) GROUP BY SeriesName order by SeriesName"
            End If
        Else
            sqlstr = "SELECT MAX(maxinv) as maxinv1,SeriesName from (SELECT COUNT(*) AS maxinv,'' as SeriesName, " & datefield & " FROM " & tblRaw.ToLower & " GROUP BY  " & datefield & " ORDER BY COUNT(*) DESC) GROUP BY seriesname order by seriesname"
        End If
        Try
            cmd = New OleDbCommand(sqlstr, G_OleCon)
            reader = cmd.ExecuteReader
            cmd.Dispose()
            If reader.HasRows Then
                row = 0
                While reader.Read
                    If reader.VisibleFieldCount > 1 Then
                        ' Rows are matched to the first pass by position; both passes order by
                        ' SeriesName, which keeps them aligned when the same series appear in
                        ' both.
                        result(row, 2) = reader(0)
                    Else
                        result(row, 1) = reader(0)
                    End If
                    row += 1
                End While
            Else
                result(0, 2) = "200"
            End If
            reader.Close()
        Catch ex As Exception
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Tops up the pool for each row of the array from
    ''' LastInvNoAndCountMaxInvListForADaySerieswiseAll. A series gets new rows only when its free,
    ''' undated entries have fallen to a quarter of its busiest day or fewer; it then receives
    ''' busiest-day times four plus one consecutive numbers from the next number on. Any error jumps
    ''' to L0 and ends the whole refill; rows inserted before it remain, since no transaction is
    ''' used.
    ''' </summary>
    Public Function CreatelistOfInvoiceSerieswiseAll(ByVal SeriesWiseLastInvAndMaxinv As String(,))
        On Error Resume Next
        On Error GoTo L0

        Dim cmd As New OleDbCommand
        Dim cmd1 As New OleDbCommand
        Dim result As Object

        Dim seriesName As String = String.Empty
        Dim MaxinvDay As Long = 0
        Dim lastInvNo As Long = 0
        Dim sqlstr As String = String.Empty
        Dim invno As String = String.Empty
        Dim csno As Long = 0
        Dim CreateListFlag As Boolean = False
        For i As Long = 0 To SeriesWiseLastInvAndMaxinv.GetUpperBound(0)
            CreateListFlag = False
            lastInvNo = SeriesWiseLastInvAndMaxinv(i, 0)
            MaxinvDay = SeriesWiseLastInvAndMaxinv(i, 2)
            seriesName = SeriesWiseLastInvAndMaxinv(i, 1)
            If seriesName.Trim = "" Then
                cmd1 = New OleDbCommand("select count(*) from " & tbl_.ToLower & "invnolist where invdate is null and usingstatus=0", G_OleCon2)
            Else
                cmd1 = New OleDbCommand("select count(*) from " & tbl_.ToLower & "invnolist where SeriesName ='" & SqlText(seriesName) & "' and invdate is null and usingstatus=0", G_OleCon2)
            End If

            ' COUNT of free, undated rows; a Nothing result also forces a refill.
            result = cmd1.ExecuteScalar
            If Not IsNothing(result) Then

                ' Example: a busiest day of 200 sets the threshold at 50; 40 free rows trigger a
                ' refill, 60 do not.
                If Val(result) <= Val(MaxinvDay * 25 / 100) Then
                    CreateListFlag = True
                End If
            Else
                CreateListFlag = True
            End If
            cmd1.Dispose()
            ' The batch size is four times the daily maximum: 200 becomes 800, so with next number
            ' 842 the loop inserts 842 through 1642, 801 rows.
            MaxinvDay = MaxinvDay + (MaxinvDay * 3)
            If CreateListFlag = True Then
                ' A zero start is raised to 1 so numbering begins at 1.
                If lastInvNo = 0 Then lastInvNo = 1
                For j As Long = lastInvNo To lastInvNo + MaxinvDay

                    ' invno is the series prefix plus the plain number, e.g. 'INV' and 842 give
                    ' 'INV842'; csno keeps the number alone for ordering and for range deletes.
                    invno = seriesName & j
                    csno = j
                    sqlstr = "insert into " & tbl_.ToLower & "invnolist (invno,SeriesName,csno) values('" & SqlText(invno) & "','" & SqlText(seriesName) & "'," & csno & ")"
                    cmd = New OleDbCommand(sqlstr, G_OleCon2)
                    cmd.ExecuteNonQuery()
                Next

            End If


        Next
        Exit Function
L0:
    End Function

    ''' <summary>
    ''' Gives back reserved number P_Sno. When currSno is passed, the number now in that box is
    ''' first reserved (status 0 to 2) for rejWndId and this computer, with a lock row in XXX.
    ''' Unless the box still shows P_Sno, P_Sno's pool row is then freed and its XXX lock deleted;
    ''' usewindowid = 0 frees it whichever window or computer reserved it.
    ''' </summary>
    Public Sub JK_RejectAll(ByVal P_Sno As String, ByVal tbl As String, ByVal rejWndId As String, Optional ByVal usewindowid As Integer = 1, Optional ByRef currSno As TextBox = Nothing)
        Dim tblClean = Replace(Replace(tbl, "[", ""), "]", "")
        Dim sqlstr As String
        Dim cmd As OleDbCommand
        Dim Querytrans As OleDbTransaction
        Dim jk As Integer
        If P_Sno.Trim = "" Then
        Else
            sqlstr = String.Empty
            cmd = New OleDbCommand
            If Not IsNothing(currSno) Then
                Dim str As String = String.Empty
                If rBillSeries = "" Then
                    ' The box's number is reserved only while still free (usingstatus=0); the
                    ' series filter is added when a bill series was requested.
                    str = "update " & tblClean.ToLower & "invnolist set usingstatus=2 , [windowid]='" & SqlText(rejWndId) & "',CL='" & SqlText(P_Cmp) & "' where invno='" & SqlText(currSno.Text.Trim) & "' and usingstatus=0"
                Else
                    str = "update " & tblClean.ToLower & "invnolist set usingstatus=2 , [windowid]='" & SqlText(rejWndId) & "',CL='" & SqlText(P_Cmp) & "' where  invno='" & SqlText(currSno.Text.Trim) & "' and SeriesName = '" & SqlText(rBillSeries) & "' and usingstatus=0"
                End If
                Dim rno As Integer
                Dim rno1 As Integer
                Try
                    Querytrans = G_OleCon2.BeginTransaction(IsolationLevel.ReadUncommitted)
                Catch ex As Exception
                End Try
                rno = 0
                rno1 = 0
                If currSno.Text.Trim <> "" Then

                    cmd = New OleDbCommand(str, G_OleCon2)
                    cmd.Transaction = Querytrans
                    rno = cmd.ExecuteNonQuery
                    ' No row changed means another window already holds or used that number, so no
                    ' lock row is written and the method goes straight to releasing P_Sno.
                    If rno = 0 Then
                        Querytrans.Rollback()
                        cmd.Dispose()
                        GoTo L0
                    End If
                    Querytrans.Commit()
                End If
                If rno = 1 Then

                    ' Lock row keyed by the bare table name plus the box's number, matching the
                    ' keys checked in XXX elsewhere; the date and time go in as Access # literals
                    ' in month/day/year form.
                    str = "insert into xxx (Sno,[No],[Name],[CL],[Date],[Time],loggedinuser,loggedindatetime,[windowid]) values('" & SqlText(tblClean & currSno.Text) & "','" & SqlText(currSno.Text) & "','" & SqlText(tbl) & "','" & SqlText(P_Cmp) & "',#" & Format(Date.Now, "MM/dd/yyyy") & "#,#" & Format(Date.Now, "hh:mm:ss tt") & "#,'" & SqlText(LoginOperator) & "',#" & Format(Now, "MM/dd/yyyy hh:mm:ss tt") & "#,'" & SqlText(rejWndId) & "')"
                    Dim cmd3 As OleDbCommand = New OleDbCommand(str, G_OleCon)
                    Try
                        rno1 = cmd3.ExecuteNonQuery
                        If rno1 = 0 Then
                            cmd3.Dispose()
                            GoTo L0
                        End If
                    Catch ex As Exception
                        cmd3.Dispose()
                    End Try
                    cmd3.Dispose()
                End If
            End If
L0:
            If Not IsNothing(currSno) Then
                ' When the box still holds P_Sno nothing is released, so rejecting the current
                ' number keeps it.
                If currSno.Text.Trim = P_Sno.Trim Then Exit Sub
            End If
            ' Frees only a reservation made by this window and computer and not yet dated, so
            ' another client's hold or an accepted number stays as it is.
            sqlstr = "update " & tblClean.ToLower & "invnolist set usingstatus=0,windowid=null,CL=null where invno='" & SqlText(P_Sno) & "' and usingstatus=2 and [windowid]='" & SqlText(rejWndId) & "' and CL='" & SqlText(P_Cmp) & "' and invdate is null"
            If usewindowid = 0 Then
                sqlstr = "update " & tblClean.ToLower & "invnolist set usingstatus=0,windowid=null,CL=null where invno='" & SqlText(P_Sno) & "' and usingstatus=2  and invdate is null"
            End If
            Try
                Try
                    If Querytrans IsNot Nothing Then
                        Querytrans.Dispose()
                    End If
                    ' Any earlier transaction object is disposed before a new one is opened on the
                    ' same connection.
                    Querytrans = G_OleCon2.BeginTransaction(IsolationLevel.ReadUncommitted)
                Catch ex As Exception
                End Try
                cmd = New OleDbCommand(sqlstr, G_OleCon2)
                cmd.Transaction = Querytrans

                cmd.ExecuteNonQuery()
                Querytrans.Commit()
            Catch ex As Exception
                cmd.Dispose()
            End Try
            Dim Snocurr As String = String.Empty
            If Not IsNothing(currSno) Then
                Snocurr = currSno.Text
            Else
                Snocurr = P_Sno
            End If

            jk = 0
            ' The XXX lock is deleted only when a lock for this window exists under the current
            ' number's key; the delete itself targets P_Sno's key on this computer, and also the
            ' window when rejWndId is not blank.
            If SK_StrSnoExistDAOAll(tblClean & Snocurr, "sno", "XXX", rejWndId, "windowid") Then
                If rejWndId.Trim = "" Then
                    sqlstr = "Delete * from xxx  where ucase(sno) ='" & SqlText(tblClean.ToString.ToUpper & UCase(P_Sno)) & "' and ucase(CL) ='" & SqlText(P_Cmp.ToUpper) & "'"
                Else
                    sqlstr = "Delete * from xxx  where ucase(sno) ='" & SqlText(tblClean.ToString.ToUpper & UCase(P_Sno)) & "' and ucase(CL) ='" & SqlText(P_Cmp.ToUpper) & "' and ucase(windowid)='" & SqlText(rejWndId.ToUpper) & "'"
                End If
                Try
                    Try
                        Querytrans = G_OleCon.BeginTransaction(IsolationLevel.ReadUncommitted)
                    Catch ex As Exception
                    End Try
                    cmd = New OleDbCommand(sqlstr, G_OleCon)
                    cmd.Transaction = Querytrans
                    jk = cmd.ExecuteNonQuery()
                    Querytrans.Commit()
                Catch ex As Exception
                    cmd.Dispose()
                End Try
                Try
                    cmd.Dispose()
                Catch ex As Exception

                End Try

                ' A removed lock ends the call.
                If jk > 0 Then Exit Sub
            End If
        End If
        ' With a blank P_Sno only the lock for the box's number is removed, so currSno must be
        ' supplied in that case.
        If P_Sno.Trim = "" Then
            If rejWndId.Trim = "" Then
                sqlstr = "Delete * from xxx  where ucase(sno) ='" & SqlText(tblClean.ToString.ToUpper & UCase(currSno.Text.Trim)) & "' and ucase(CL) ='" & SqlText(P_Cmp.ToUpper) & "'"
            Else
                sqlstr = "Delete * from xxx  where ucase(sno) ='" & SqlText(tblClean.ToString.ToUpper & UCase(currSno.Text.Trim)) & "' and ucase(CL) ='" & SqlText(P_Cmp.ToUpper) & "' and ucase(windowid)='" & SqlText(rejWndId.ToUpper) & "'"
            End If
            Try
                Try
                    Querytrans = G_OleCon.BeginTransaction(IsolationLevel.ReadUncommitted)
                Catch ex As Exception
                End Try
                cmd = New OleDbCommand(sqlstr, G_OleCon)
                cmd.Transaction = Querytrans
                jk = cmd.ExecuteNonQuery()
                Querytrans.Commit()
            Catch ex As Exception
                cmd.Dispose()
            End Try
        Else

        End If
    End Sub
    ''' <summary>
    ''' Commits number P_Sno: its pool row becomes used (status 1), dated rP_Date and owned by
    ''' rejWndId and this computer, then every XXX lock for the number is deleted whatever window or
    ''' computer wrote it. The update has no status filter, so it applies to free rows too.
    ''' </summary>
    Public Sub JK_AcceptAll(ByVal P_Sno As String, ByVal Tbl As String, ByVal rejWndId As String)

        Dim sqlstr As String = String.Empty

        Dim cmd As New OleDbCommand
        Dim Querytrans As OleDbTransaction
        Dim tblClean = Replace(Replace(Tbl, "[", ""), "]", "")
        ' rP_Date is read through CDate below, so it must be date text the current culture
        ' understands.
        If IsNothing(rP_Date) Then
            rP_Date = Date.Now
        End If

        sqlstr = "update " & tblClean.ToLower & "invnolist set usingstatus=1,invdate=#" & Format(CDate(rP_Date), "MM/dd/yyyy") & "#,[windowid]='" & SqlText(rejWndId) & "',CL='" & SqlText(P_Cmp) & "'  where invno='" & SqlText(P_Sno) & "'"


        Try
            Try
                Querytrans = G_OleCon2.BeginTransaction(IsolationLevel.ReadUncommitted)
            Catch ex As Exception
            End Try

            cmd = New OleDbCommand(sqlstr, G_OleCon2)
            cmd.Transaction = Querytrans

            cmd.ExecuteNonQuery()
            Querytrans.Commit()
            cmd.Dispose()
        Catch ex As Exception
            cmd.Dispose()
        End Try

        ' Lock key is the upper-cased bare table name plus the number, with no window or computer
        ' condition.
        sqlstr = "Delete * from xxx  where ucase(sno) ='" & SqlText(tblClean.ToString.ToUpper & UCase(P_Sno)) & "'"


        Try
            Try
                Querytrans = G_OleCon.BeginTransaction(IsolationLevel.ReadUncommitted)
            Catch ex As Exception
            End Try
            cmd = New OleDbCommand(sqlstr, G_OleCon)
            cmd.Transaction = Querytrans
            cmd.ExecuteNonQuery()
            Querytrans.Commit()
            cmd.Dispose()
        Catch ex As Exception
            cmd.Dispose()
        End Try


    End Sub


    ''' <summary>
    ''' Reverses an accept: a used row (status 1) goes back to reserved (status 2) for rejWndId on
    ''' this computer with its date cleared, then the XXX lock for the number is removed. All errors
    ''' are swallowed.
    ''' </summary>
    Public Sub JK_DeleteAll(ByVal P_Sno As String, ByVal Tbl As String, ByVal rejWndId As String)
        Try
            Dim sqlstr As String = String.Empty

            Dim cmd As New OleDbCommand
            Dim Querytrans As OleDbTransaction
            Tbl = Replace(Replace(Tbl, "[", ""), "]", "")
            sqlstr = "update " & Tbl.ToLower & "invnolist set usingstatus=2,invdate=null,[windowid]='" & SqlText(rejWndId) & "',CL='" & SqlText(P_Cmp) & "' where invno='" & SqlText(P_Sno) & "'" & " and usingstatus=1"


            Try
                Try
                    Querytrans = G_OleCon2.BeginTransaction(IsolationLevel.ReadUncommitted)
                Catch ex As Exception
                End Try
                cmd = New OleDbCommand(sqlstr, G_OleCon2)
                cmd.Transaction = Querytrans

                cmd.ExecuteNonQuery()
                Querytrans.Commit()
                cmd.Dispose()
            Catch ex As Exception
                cmd.Dispose()
            End Try


            ' The lock key here is built from the tbl_ field rather than from the Tbl argument.
            sqlstr = "Delete * from xxx  where ucase(sno) ='" & SqlText(tbl_.ToUpper & P_Sno.ToUpper) & "'"

            Try
                Try
                    Querytrans = G_OleCon.BeginTransaction(IsolationLevel.ReadUncommitted)
                Catch ex As Exception
                End Try
                cmd = New OleDbCommand(sqlstr, G_OleCon)
                cmd.Transaction = Querytrans
                cmd.ExecuteNonQuery()
                Querytrans.Commit()
                cmd.Dispose()
            Catch ex As Exception
                cmd.Dispose()
            End Try
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns a number reserved for jkWindowID. It parses P_Date, reads the date and csno of the
    ''' newest dated pool row of the series, and when that date is earlier than P_Date deletes every
    ''' pool row up to that csno. It then loops through JK_MissingStrSnoOnlyAll until a non-blank
    ''' number comes back.
    ''' </summary>
    Public Function JK_NewMultiSeriesNoAll(ByVal BillSeries As String, ByVal P_Date As String, ByVal OldInvNo As String, Optional ByVal asNoOfRecord As Integer = 0, Optional ByVal jkWindowID As String = "") As Object
        Dim seriesname As String = String.Empty
        Dim PrefZero As String = String.Empty
        Dim len_num1 As Long
        Dim P_Msg As String = String.Empty
        Dim P_No As String = String.Empty
        Dim P_No1 As String = String.Empty
        Dim cmd As New OleDbCommand
        P_Cmp = My.Computer.Name
        BillSeries = LTrim(RTrim(BillSeries))
        seriesname = LTrim(RTrim(BillSeries)) & "%"
        len_num1 = Len(Trim(BillSeries))
        len_num1 = len_num1 + 1
        Dim cmd1 As OleDbCommand
        Dim Querytrans, Querytrans1 As OleDbTransaction
        Dim Snon As String = String.Empty
        Dim LastCsno As Object

        Dim P_No_TmP As String = String.Empty
        Dim strk As String = String.Empty
        Dim Querytrans2 As OleDbTransaction
        P_No_TmP = tblRaw.ToLower & P_No

        Dim maxdays As Long = 0
        Dim mdate As String = String.Empty
        mdate = "invdate"
        Dim maxinvdate As Date
        Dim offdate As Date

        ' P_Date must have three '/'-separated parts, or the ddate index throws out of this
        ' method; CDate reads the rejoined text in the current culture.
        Dim ddate() As String = Split(P_Date, "/")
        offdate = CDate(ddate(0) & "/" & ddate(1) & "/" & ddate(2))
        Dim NoOfRecord As Integer = asNoOfRecord


        maxinvdate = offdate

        If Trim(LTrim(RTrim(mdate))) = "" Then GoTo L2
        If IsDate(offdate) = False Then GoTo L1

        Try

            If BillSeries <> "" Then
                ' Newest dated entry first; ties on the date go to the larger numeric csno.
                Snon = "select top 1 csno,invdate from " & tbl_.ToLower & "invnolist where invdate is not null and UCase(SeriesName)='" & SqlText(UCase(BillSeries)) & "' order by invdate desc, val(csno) desc"
            Else
                Snon = "select top 1 csno,invdate from " & tbl_.ToLower & "invnolist where invdate is not null order by invdate desc, val(csno) desc"
            End If
            cmd = New OleDbCommand(Snon, G_OleCon2)
            Dim cmdreader As OleDbDataReader = cmd.ExecuteReader
            If cmdreader.HasRows Then
                cmdreader.Read()
                If Not IsDBNull(cmdreader.Item(1)) Then
                    If IsDate(cmdreader.Item(1)) Then
                        LastCsno = cmdreader.Item(0)
                        maxinvdate = CDate(cmdreader.Item(1))
                    End If
                End If
            End If
            cmdreader.Close()
            cmd.Dispose()
        Catch ex As Exception
            ' A failed read leaves maxinvdate equal to the requested date, which skips the delete
            ' below.
            maxinvdate = offdate
        End Try

        ' Example: if the newest used entry is csno 120 from an earlier day, every pool row of the
        ' series with csno 120 or less is deleted, used rows and free gaps alike; rows above 120
        ' stay.
        If maxinvdate < offdate Then
            Dim jk As Integer = 0
            Try
                jk = jk + 1
                If String.IsNullOrEmpty(BillSeries) = False Then
                    Snon = String.Format("DELETE * FROM {0}invnolist WHERE Val(csno) <= {1} AND UCase(SeriesName) = '{2}'", tbl_.ToLower, Val(LastCsno), SqlText(UCase(BillSeries)))
                Else
                    Snon = String.Format("DELETE * FROM {0}invnolist WHERE Val(csno) <= {1}", tbl_.ToLower, Val(LastCsno))
                End If
                ' The delete runs in its own transaction; on failure it is rolled back and
                ' allocation goes on with the pool unchanged.
                Using delTrans = G_OleCon2.BeginTransaction((IsolationLevel.ReadUncommitted))
                    Try
                        Using cmd3 As New OleDbCommand(Snon, G_OleCon2)
                            cmd3.Transaction = delTrans
                            cmd3.ExecuteNonQuery()
                        End Using
                        delTrans.Commit()
                    Catch ex As Exception
                        Try
                            delTrans.Rollback()
                        Catch ex1 As Exception
                        End Try
                    End Try
                End Using

            Catch ex As Exception

            End Try
        End If
        ' offdate is raised to the newest used date when that is later.
        If IsDate(maxinvdate) Then
            If maxinvdate > offdate Then offdate = maxinvdate
        End If

L0:

        ' L0 loop: JK_MissingStrSnoOnlyAll is asked again until it returns non-blank; P_No_TmP
        ' still holds the lowercased tblRaw here, because P_No was empty when it was built, and
        ' serves as the lock-key prefix.
        If Trim(LTrim(RTrim(P_No))) = "" Then
            If Trim(LTrim(RTrim(P_No))) = "" Then P_No = JK_MissingStrSnoOnlyAll(maxinvdate, mdate, BillSeries, "invno", jkWindowID, P_No_TmP)
            If P_No.Trim <> "" Then
                JK_NewMultiSeriesNoAll = P_No
                GoTo L4
            Else
                P_No = ""
                GoTo L0
            End If
        End If
L1:
L2:
L3:
        ' Writes an XXX lock and reserves the number in the pool when no lock row has its key yet,
        ' then returns it; an existing lock or use clears P_No and goes back to L0.
        Try
            P_No_TmP = tbl_.ToLower & P_No
            cmd = New OleDbCommand("Select * from XXX Where UCase(Sno) = '" & SqlText(UCase(P_No_TmP)) & "'", G_OleCon)
            Dim cmdreader As OleDbDataReader = cmd.ExecuteReader

            If cmdreader.HasRows = False Then
                cmdreader.Close()
                cmd.Dispose()
                strk = "insert into xxx (Sno,[No],[Name],[CL],[Date],[Time],loggedinuser,loggedindatetime,[windowid]) values('" & SqlText(P_No_TmP) & "','" & SqlText(P_No) & "','" & SqlText(tblRaw) & "','" & SqlText(P_Cmp) & "',#" & Format(Date.Now, "MM/dd/yyyy") & "#,#" & Format(Date.Now, "hh:mm:ss tt") & "#,'" & SqlText(LoginOperator) & "',#" & Format(Now, "MM/dd/yyyy hh:mm:ss tt") & "#,'" & SqlText(jkWindowID) & "')"
                cmd = New OleDbCommand(strk, G_OleCon)
                If BillSeries <> "" Then
                    P_No1 = "update " & tbl_.ToLower & "invnolist set usingstatus=2 , [windowid]='" & SqlText(jkWindowID) & "',CL='" & SqlText(P_Cmp) & "' where invno='" & SqlText(P_No) & "' and usingstatus=0 and UCase(SeriesName)='" & SqlText(UCase(BillSeries)) & "'"
                Else
                    P_No1 = "update " & tbl_.ToLower & "invnolist set usingstatus=2 , [windowid]='" & SqlText(jkWindowID) & "',CL='" & SqlText(P_Cmp) & "' where invno='" & SqlText(P_No) & "' and usingstatus=0"
                End If

                If SK_StrSnoExistDAOAll(P_No_TmP, "sno", "XXX") = False Then
                    If SK_StrSnoExistDAOAll(P_No_TmP, "sno", "XXX") = False Then
                        If SK_StrSnoExistDAOAll(P_No_TmP, "sno", "XXX") = False Then
                            If SK_StrSnoExistAll(P_No, tblRaw) = False Then

                                Querytrans = G_OleCon.BeginTransaction(IsolationLevel.ReadUncommitted)
                                Try
                                    cmd.Transaction = Querytrans

                                    cmd.ExecuteNonQuery()
                                    GoTo Line1
Line1:
                                    Querytrans.Commit()
                                    If Querytrans2 Is Nothing Then GoTo line2
                                    Querytrans.Commit()
line2:
                                Catch ex As Exception
                                    cmd.Dispose()
                                End Try

                                Querytrans1 = G_OleCon2.BeginTransaction(IsolationLevel.ReadUncommitted)
                                Try
                                    cmd = New OleDbCommand(P_No1, G_OleCon2)
                                    cmd.Transaction = Querytrans1
                                    cmd.ExecuteNonQuery()
                                    GoTo Line11
Line11:
                                    Querytrans1.Commit()
                                    If Querytrans2 Is Nothing Then GoTo Line12
                                    Querytrans1.Commit()
Line12:
                                Catch ex As Exception
                                    cmd.Dispose()
                                End Try

                                JK_NewMultiSeriesNoAll = Trim(LTrim(RTrim(P_No)))

                                JK_NewMultiSeriesNoAll = JK_NewMultiSeriesNoAll
                                GoTo L4
                            Else
                                P_No = ""
                                GoTo L0
                            End If
                        Else
                            P_No = ""
                            GoTo L0
                        End If
                    Else
                        P_No = ""
                        GoTo L0
                    End If
                Else
                    P_No = ""
                    GoTo L0
                End If
            Else
                P_No = ""
                If cmdreader.IsClosed = False Then
                    cmdreader.Close()
                End If
            End If
        Catch ex As Exception
            Querytrans2.Commit()
            cmd.Dispose()
        End Try
        GoTo L0

L4:
    End Function

    ''' <summary>
    ''' Reserves the lowest free csno of series P_Prf and returns prefix plus csno, e.g. 'INV' and
    ''' 42 give 'INV42'. In a transaction on G_OleCon2 it reads min(csno) of free, undated rows,
    ''' refills the pool and retries at BR when there are none, then sets that row to status 2 for
    ''' jkWindowID only while still free. It then adds an XXX lock keyed P_Uname plus the number,
    ''' and frees the reservation and starts over when that insert fails.
    ''' </summary>
    Public Function JK_MissingStrSnoOnlyAll(ByVal P_Date As Date, ByVal Dfd As String, ByVal P_Prf As String, Optional ByVal SeriesFd As String = "", Optional ByVal jkWindowID As String = "", Optional ByVal P_Uname As String = "") As String
        Dim cmd As New OleDbCommand
        Dim cmd1 As New OleDbCommand
        Dim dt_dup_str As New DataTable
        Dim dt_dup As DataTable
        Dim result As Object
        Dim DRID As String = String.Empty
        Dim RID As String = String.Empty
        Dim Seriesno As String = String.Empty
        Dim PrefZero As String = String.Empty
        Dim Flag As String = String.Empty
        Dim P_Prf1 As String = String.Empty
        Dim len_num As Long = 0
        Dim len_num1 As Long = 0
        Dim chk_rec As String = String.Empty
        Dim Flag1 As String = String.Empty
        Dim seriesname As String = String.Empty
        Dim len_series As String = String.Empty
        Dim connstr As String = String.Empty
        Dim olecaller As New OleDbConnection
        Dim recordset1 As OleDbDataReader
        Dim jk1 As String = String.Empty
        Dim da As OleDbDataAdapter
        Dim querytrans, querytrans1 As OleDbTransaction
        Try
BR:
            P_Prf1 = P_Prf
            seriesname = LTrim(RTrim(P_Prf)) & "%"
            len_num = Len(Trim(P_Prf))
            len_num = len_num + 1
            len_series = LTrim(RTrim(tblRaw)) & "%"
            len_num1 = Len(Trim(tblRaw))
            len_num1 = len_num + len_num1
            Dim strIrSql As String = String.Empty
            Dim Jkcmd As OleDbCommand
            If P_Prf1 = "" Then
                strIrSql = "select min(p.csno)  as start from " & tbl_.ToLower & "invnolist as p where p.invdate is null and p.usingstatus=0 "
            Else
                strIrSql = "select min(p.csno)  as start from " & tbl_.ToLower & "invnolist as p where p.invdate is null and p.SeriesName = '" & SqlText(P_Prf1) & "' and p.usingstatus=0 "
            End If
            ' The read and the conditional update share this transaction on G_OleCon2.
            querytrans1 = G_OleCon2.BeginTransaction(IsolationLevel.ReadUncommitted)
            Jkcmd = New OleDbCommand(strIrSql, G_OleCon2)
            Jkcmd.Transaction = querytrans1
            Try
                result = Jkcmd.ExecuteScalar
                ' min over no rows comes back as DBNull, whose ToString is empty: the pool is
                ' exhausted, so it is refilled and the search restarts.
                If result.ToString = "" Then
                    querytrans1.Commit()
                    JK_GenerateListOfInvAutoAll(P_Prf1)
                    GoTo BR
                Else
                    Dim rno, rejection As Integer
                    If P_Prf1 = "" Then
                        ' usingstatus=0 in the WHERE makes the reservation conditional: when
                        ' another client took the same csno first, no row changes.
                        strIrSql = "update " & tbl_.ToLower & "invnolist set usingstatus=2 , [windowid]='" & SqlText(jkWindowID) & "',CL='" & SqlText(P_Cmp) & "' where csno=" & Val(result.ToString) & " and usingstatus=0"
                    Else
                        strIrSql = "update " & tbl_.ToLower & "invnolist set usingstatus=2 , [windowid]='" & SqlText(jkWindowID) & "',CL='" & SqlText(P_Cmp) & "' where  csno=" & Val(result.ToString) & " and SeriesName = '" & SqlText(P_Prf1) & "' and usingstatus=0"
                    End If
                    rno = 0
                    rejection = 0
                    If result.ToString <> "" Then
                        Jkcmd = New OleDbCommand(strIrSql, G_OleCon2)
                        Jkcmd.Transaction = querytrans1
                        rno = Jkcmd.ExecuteNonQuery
                        ' The race was lost: roll back and look again for the next free csno.
                        If rno = 0 Then
                            querytrans1.Rollback()
                            GoTo BR
                        End If
                    End If
                    If rno = 1 Then

                    End If
                    querytrans1.Commit()

                    Dim strjkchksql As String
                    ' Looks for a lock row with the same key, number and table name before
                    ' inserting one.
                    strjkchksql = "SELECT COUNT(*) FROM xxx WHERE Sno ='" & SqlText(P_Uname & P_Prf1 & result.ToString) & "' AND [No] = '" & SqlText(P_Prf1 & result.ToString) & "' AND [Name] = '" & SqlText(tblRaw) & "'"
                    Dim jkusershortcutcoll As DataTable = pmsFillDataTable(strjkchksql, G_OleCon.ConnectionString)
                    If Not jkusershortcutcoll Is Nothing AndAlso jkusershortcutcoll.Rows.Count > 0 Then
                    Else
                        Dim rno1 As Integer = 0
                        strIrSql = "insert into xxx (Sno,[No],[Name],[CL],[Date],[Time],loggedinuser,loggedindatetime,[windowid]) values('" & SqlText(P_Uname & P_Prf1 & result.ToString) & "','" & SqlText(P_Prf1 & result.ToString) & "','" & SqlText(tblRaw) & "','" & SqlText(P_Cmp) & "',#" & Format(Date.Now, "MM/dd/yyyy") & "#,#" & Format(Date.Now, "hh:mm:ss tt") & "#,'" & SqlText(LoginOperator) & "',#" & Format(Now, "MM/dd/yyyy hh:mm:ss tt") & "#,'" & SqlText(jkWindowID) & "')"
                        Dim shcmd3 As OleDbCommand = New OleDbCommand(strIrSql, G_OleCon)
                        Try
                            rno1 = shcmd3.ExecuteNonQuery
                        Catch ex As Exception

                        End Try
                        ' The lock could not be written, so the pool reservation is undone and
                        ' another number is sought.
                        If rno1 = 0 Then
                            shcmd3.Dispose()
                            Call ReleaseReservationAfterXXXFailure(P_Prf1 & result.ToString, jkWindowID)
                            GoTo BR
                        Else
                            shcmd3.Dispose()
                        End If
                    End If
                End If
                ' The returned number is the prefix followed by the numeric csno text.
                result = P_Prf1 & result.ToString
                JK_MissingStrSnoOnlyAll = result
                Exit Function
            Catch ex As Exception
                ' Any error inside rolls the transaction back and the search restarts at BR.
                querytrans1.Rollback()

            End Try
            GoTo BR
        Catch ex As Exception
            MessageBox.Show("JK_MissingStrSnoOnly  [DM] " & dt_dup.Rows.Count & "--" & result & " flag  " & jk1 & " exp " & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Undoes a reservation from JK_MissingStrSnoOnlyAll when its XXX lock could not be written;
    ''' only a row still reserved by this window and computer and undated is freed. Runs without a
    ''' transaction and swallows errors.
    ''' </summary>
    Private Sub ReleaseReservationAfterXXXFailure(ByVal invNo As String, ByVal windowId As String)
        Try
            Dim sqlstr As String = "update " & tbl_.ToLower & "invnolist set usingstatus=0,windowid=null,CL=null where invno='" & SqlText(invNo) & "' and usingstatus=2 and [windowid]='" & SqlText(windowId) & "' and CL='" & SqlText(P_Cmp) & "' and invdate is null"
            Using rejCmd As New OleDbCommand(sqlstr, G_OleCon2)
                rejCmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' True when Tbl holds a row whose column Fd equals P_No ignoring case and, when Winid is
    ''' given, whose column Winidfd equals Winid the same way. Tbl, Fd and Winidfd go into the SQL
    ''' as written; only the compared values are quoted. Query errors reach the caller.
    ''' </summary>
    Public Function SK_StrSnoExistDAOAll(ByVal P_No As String, ByVal Fd As String, ByVal Tbl As String, Optional ByVal Winid As String = "", Optional ByVal Winidfd As String = "") As Boolean
        ' On Error Resume Next
        Dim cmd As New OleDbCommand
        If Winid = "" Then
            cmd = New OleDbCommand("Select *  from " & Tbl & " Where UCase(" & Fd & ") = '" & SqlText(UCase(P_No)) & "'", G_OleCon)
        Else
            cmd = New OleDbCommand("Select *  from " & Tbl & " Where UCase(" & Fd & ") = '" & SqlText(UCase(P_No)) & "' and UCase(" & Winidfd & ") = '" & SqlText(UCase(Winid)) & "'", G_OleCon)
        End If

        Dim recordset1 As OleDbDataReader
        recordset1 = cmd.ExecuteReader
        If recordset1.HasRows Then
            SK_StrSnoExistDAOAll = True
        Else
            SK_StrSnoExistDAOAll = False
        End If
        recordset1.Close()
        cmd.Dispose()


    End Function
    ''' <summary>
    ''' True when the pool has a row for invoice P_No that is reserved or used (status 2 or 1) and
    ''' whose first column is not blank; the pool table comes from the tbl_ field.
    ''' </summary>
    Public Function SK_StrSnoExistAll(ByVal P_No As String, tbl As String) As Boolean
        ' On Error Resume Next
        Dim ir As String = String.Empty
        Dim cmd As New OleDbCommand
        cmd = New OleDbCommand("Select * From " & tbl_.ToLower & "invnolist Where invno = '" & SqlText(P_No) & "' and  usingstatus in(1,2)", G_OleCon2)
        Dim recordset1 As OleDbDataReader
        recordset1 = cmd.ExecuteReader
        If recordset1.HasRows Then
            If recordset1.Read Then
                ir = recordset1(0).ToString.Trim
                If ir <> "" Then
                    SK_StrSnoExistAll = True
                Else
                    SK_StrSnoExistAll = False
                End If
            Else
                SK_StrSnoExistAll = False
            End If
        Else
            SK_StrSnoExistAll = False
        End If
        recordset1.Close()
        cmd.Dispose()
        SK_StrSnoExistAll = SK_StrSnoExistAll
    End Function

    ''' <summary>
    ''' Keyboard handler for an invoice-number box over DAO database P_Db. Up and Down (38, 40) move
    ''' to the previous or next saved document, PageUp and PageDown (33, 34) jump up to ten; Insert
    ''' (45) requests a new number through JK_NewMultiSeriesNo_All; any other key with a date field
    ''' looks up the typed number. Modify rights depend on P_Exist and on whether the document's
    ''' date equals the series' maximum date in invmaxno. On Error Resume Next skips any failing
    ''' statement.
    ''' </summary>
    Public Function SK_PrevMultiStrSnoDAOAll(ByVal asfrm As Object, ByRef KeyCode As Short, ByRef P_Nbox As TextBox, ByVal P_Prf As String, ByVal Fd1 As String, ByVal Fd2 As String, ByVal Tbl As String, ByRef P_Db As Database, Optional ByVal P_Date As Object = Nothing, Optional ByVal Dfd As String = "", Optional ByVal P_Startno As Integer = 0, Optional ByVal P_Insert As Integer = 0, Optional ByVal P_SearchAll As Integer = 0, Optional ByVal OldInvNo As String = "", Optional ByVal asTotalItem As Short = 0, Optional ByVal Billseries As String = "", Optional ByVal WindowId As String = "", Optional ByVal seriesexist As Boolean = False) As Object

        On Error Resume Next

        Dim P_Exist As Boolean
        Dim len_num As Integer
        Dim currInvDt As String = String.Empty
        Dim maxInvDt As String = String.Empty
        Dim retval
        Dim invnonew As String = String.Empty
        Dim len_num1 As Integer
        Dim len_inv As Integer
        Dim Findstr As String = String.Empty
        Dim maxinvdate As Date
        Dim Recordset1 As Recordset

        P_Exist = False
        ' tblRaw and tbl_ are taken from the tbl_ field as it stands, not from Tbl;
        ' JK_NewMultiSeriesNo_All sets both from Tbl when Insert is pressed.
        tblRaw = tbl_

        tbl_ = Replace(Replace(tbl_, "[", ""), "]", "")
        fld = Fd1
        datefield = Dfd
        Me.seriesexist = seriesexist
        ' KeyCode is replaced by the return value of Sk_RightsKeyValidate, and P_Exist, passed to
        ' it, selects the rights branches below.
        KeyCode = Sk_RightsKeyValidate(asfrm, KeyCode, P_Exist)
        len_num = Len(Trim(P_Prf))
        Findstr = P_Prf & ""
        len_num1 = Len(Trim(P_Prf)) + 1
        len_inv = Len(Trim(P_Nbox.Text))
        ' Numeric part of the current number, e.g. prefix 'INV' and text 'INV42' give 42; the
        ' browsing queries compare csno or the numeric invoice value against it.
        If P_Prf = "" Then
            invnonew = Val(P_Nbox.Text)
        Else
            invnonew = Val(Mid(LTrim(RTrim(P_Nbox.Text)), Len(P_Prf) + 1))
        End If

        Dim cmd2 As String = String.Empty
        If Not tbl_ Is Nothing Then
            ' Latest invoice date of this series and type; only a document dated that day gets
            ' modify rights when P_Exist is true.
            cmd2 = "select maxinvdate from invmaxno where seriesn='" & SqlText(Findstr) & "' and itype='" & SqlText(tbl_.ToUpper) & "'"
            Dim recCurDayMax As Recordset = P_Db.OpenRecordset(cmd2, RecordsetTypeEnum.dbOpenDynaset)
            If recCurDayMax.RecordCount > 0 Then
                maxinvdate = recCurDayMax.Fields("maxinvdate").Value
            End If
            recCurDayMax.Close()
        End If
        Dim UpDn As String = String.Empty
        Dim GtLt As String = String.Empty
        Dim Recs As Short
        ' Page keys fetch ten rows, arrow keys one.
        If KeyCode = 33 Or KeyCode = 34 Then
            Recs = 10
        Else
            Recs = 1
        End If
        ' Up keys search below the current number in descending order and down keys above it in
        ' ascending order, so the first row is the nearest neighbour.
        If KeyCode = 33 Or KeyCode = 38 Then
            UpDn = " desc "
            GtLt = " < "
        ElseIf KeyCode = 34 Or KeyCode = 40 Then
            GtLt = " > "
            UpDn = " asc "
        End If
        If KeyCode = 33 Or KeyCode = 38 Or KeyCode = 34 Or KeyCode = 40 Then
            ' With a prefix, or when P_SearchAll is 0, the search is anchored at the current
            ' number; otherwise the whole series or table is read in order.
            If LTrim(RTrim(P_Prf)) <> "" Or P_SearchAll = 0 Then
                If seriesexist Then
                    If LTrim(RTrim(Dfd)) <> "" Then
                        cmd2 = "Select top " & Recs & " a." & Fd1 & " as invno,a." & Dfd & " as invdate,a.seriesname ,A.csno " & " From " & Tbl.ToLower & " as a Where a.seriesname='" & SqlText(Findstr) & "' And a.csno " & GtLt & " " & Val(invnonew) & " And a." & Fd1 & " is not null order By   a.csno " & UpDn
                        Recordset1 = P_Db.OpenRecordset(cmd2, RecordsetTypeEnum.dbOpenDynaset)
                    Else
                        cmd2 = "Select last " & Recs & " a." & Fd1 & " as invno,a." & Dfd & " as invdate,a.seriesname,a.csno " & " From " & Tbl.ToLower & " Where a.seriesname ='" & SqlText(Findstr) & "' And a.csno " & GtLt & " " & Val(invnonew) & " And a." & Fd1 & " is not null a.csno  " & UpDn
                        Recordset1 = P_Db.OpenRecordset(cmd2, RecordsetTypeEnum.dbOpenDynaset)

                    End If
                Else
                    If LTrim(RTrim(Dfd)) <> "" Then
                        cmd2 = "Select top " & Recs & " a." & Fd1 & " as invno,a." & Dfd & " as invdate,'' as  seriesname ,0 as csno " & " From " & Tbl.ToLower & " as a Where  val(a." & Fd1 & ")" & GtLt & " " & Val(invnonew) & " And a." & Fd1 & " is not null order By   val( a." & Fd1 & ") " & UpDn
                        Recordset1 = P_Db.OpenRecordset(cmd2, RecordsetTypeEnum.dbOpenDynaset)
                    Else
                        cmd2 = "Select last " & Recs & " a." & Fd1 & " as invno,a." & Dfd & " as invdate,'' as  seriesname ,0 as csno " & " From " & Tbl.ToLower & " as a Where  val(a." & Fd1 & ")" & GtLt & " " & Val(invnonew) & " And a." & Fd1 & " is not null order By  val( a." & Fd1 & ") " & UpDn
                        Recordset1 = P_Db.OpenRecordset(cmd2, RecordsetTypeEnum.dbOpenDynaset)
                    End If
                End If
            Else
                If seriesexist Then
                    If LTrim(RTrim(Dfd)) <> "" Then
                        cmd2 = "Select a." & Fd1 & " as invno,a." & Dfd & " as invdate,a.seriesname ,A.csno " & " From " & Tbl.ToLower & " as a Where a.seriesname='" & SqlText(Findstr) & "' Order By csno  " & UpDn

                        Recordset1 = P_Db.OpenRecordset(cmd2, RecordsetTypeEnum.dbOpenDynaset)
                    Else
                        cmd2 = "Select a." & Fd1 & " as invno,a." & Dfd & " as invdate,a.seriesname ,A.csno " & " From " & Tbl.ToLower & " as a Where a.seriesname='" & SqlText(Findstr) & "' order by a.csno  " & UpDn
                        Recordset1 = P_Db.OpenRecordset(cmd2, RecordsetTypeEnum.dbOpenDynaset)
                    End If
                Else
                    If LTrim(RTrim(Dfd)) <> "" Then
                        cmd2 = "Select " & Recs & " a." & Fd1 & " as invno,a." & Dfd & " as invdate,'' as  seriesname ,0 as csno " & " From " & Tbl.ToLower & " as a Order By val(a." & Fd1 & ")  " & UpDn

                        Recordset1 = P_Db.OpenRecordset(cmd2, RecordsetTypeEnum.dbOpenDynaset)
                    Else
                        cmd2 = "Select " & Recs & " a." & Fd1 & " as invno,a." & Dfd & " as invdate,'' as seriesname ,0 as csno " & " From " & Tbl.ToLower & " as a Order By val(a." & Fd1 & ")  " & UpDn
                        Recordset1 = P_Db.OpenRecordset(cmd2, RecordsetTypeEnum.dbOpenDynaset)
                    End If
                End If
            End If
            ' For page keys the last fetched row is taken, i.e. the tenth neighbour or the
            ' farthest one available.
            If KeyCode = 33 Or KeyCode = 34 Then
                If Recordset1.EOF = False Then Recordset1.MoveLast()
            End If
            If Recordset1.EOF = False Then
                If LTrim(RTrim(Dfd)) <> "" Then
                    currInvDt = Recordset1.Fields.Item("invdate").Value
                    maxInvDt = maxinvdate

                    ' Same date as the series maximum with rights: the number is shown and modify
                    ' rights are granted; with rights but another date nothing changes.
                    If P_Exist = True And CDate(currInvDt) = CDate(maxInvDt) Then
                        If Recordset1.Fields.Item("invno").Value.ToString <> "" Then
                            ' The box only changes when the row's series matches the requested
                            ' prefix.
                            If UCase(Recordset1.Fields.Item("seriesname").Value) = UCase(P_Prf) Then P_Nbox.Text = Recordset1.Fields.Item("invno").Value
                        End If
                        Sk_SetModifyRights(P_Nbox.FindForm, 1, True, currInvDt, Dfd, Tbl, P_Exist)

                    ElseIf P_Exist = True And CDate(currInvDt) <> CDate(maxInvDt) Then
                    ElseIf P_Exist = False Then

                        If Recordset1.Fields.Item("invno").Value.ToString <> "" Then

                            If UCase(Recordset1.Fields.Item("seriesname").Value) = UCase(P_Prf) Then P_Nbox.Text = Recordset1.Fields.Item("invno").Value
                        End If
                        Sk_SetModifyRights(P_Nbox.FindForm, 0, False, currInvDt, Dfd, Tbl, P_Exist)
                    Else
                    End If

                Else
                    If Recordset1.Fields.Item("seriesname").Value.ToString <> "" Then
                        If UCase(Recordset1.Fields.Item("seriesname").Value) = UCase(P_Prf) Then P_Nbox.Text = Recordset1.Fields.Item("invno").Value
                    End If
                End If
                ' With no items on the open document, its tempinvoice rows for OldInvNo are
                ' deleted.
                If asTotalItem = 0 Then
                    Db.Execute("delete from tempinvoice where itype='" & SqlText(tbl_.ToLower) & "' AND invno='" & SqlText(OldInvNo) & "'")
                End If

            End If
            Recordset1.Close()
        Else
            If KeyCode = 45 Then
                If P_Insert = 0 Then
                    retval = ""
                    If seriesexist = False Then
                        ' Without series the invoice column is passed as the field to check; with
                        ' series csno is used, matching how the refill queries read tblRaw.
                        JK_NewMultiSeriesNo_All(P_Nbox, Billseries, P_Date, OldInvNo, Tbl, Fd1, Dfd, False, 0, WindowId)
                    Else
                        JK_NewMultiSeriesNo_All(P_Nbox, Billseries, P_Date, OldInvNo, Tbl, "csno", Dfd, True, 0, WindowId)
                    End If
                    Sk_SetModifyRights(P_Nbox.FindForm, 1, False, Date.MinValue, "", "", False)
                End If
            ElseIf LTrim(RTrim(Dfd)) <> "" Then
                Dim strVal As String
                ' The typed value is formatted by the column's DAO type: a plain number, a
                ' #yyyy-MM-dd# date literal, or quoted text with its quotes doubled.
                Select Case common.GetFieldType(P_Db, Tbl, Fd1)
                    Case DaoFieldType.IntegerField, DaoFieldType.LongIntegerField, DaoFieldType.CurrencyField, DaoFieldType.SingleField, DaoFieldType.BigIntegerField
                        strVal = Val(P_Nbox.Text)
                    Case DaoFieldType.DateTimeField
                        strVal = "#" & Format(CDate(P_Nbox.Text), "yyyy-MM-dd") & "#"
                    Case Else
                        strVal = "'" & Replace(RTrim(P_Nbox.Text), "'", "''") & "'"
                End Select

                cmd2 = "SELECT a." & Fd1 & " AS invno, a." & Dfd & " AS invdate FROM " & Tbl.ToLower & " AS a WHERE a." & Fd1 & " = " & strVal
                Recordset1 = P_Db.OpenRecordset(cmd2, RecordsetTypeEnum.dbOpenDynaset)
                Dim recCount As Integer
                recCount = Recordset1.RecordCount
                ' A found document gets modify rights only when P_Exist is true and its date
                ' equals the series maximum; a missing one clears the rights.
                If recCount > 0 Then
                    currInvDt = Recordset1.Fields.Item("invdate").Value
                    maxInvDt = maxinvdate
                    If P_Exist = True And CDate(currInvDt) <> CDate(maxInvDt) Then
                        Sk_SetModifyRights(P_Nbox.FindForm, 0, False, currInvDt, Dfd, Tbl, P_Exist)
                    ElseIf P_Exist = True And CDate(currInvDt) = CDate(maxInvDt) Then
                        Sk_SetModifyRights(P_Nbox.FindForm, 1, True, currInvDt, Dfd, Tbl, P_Exist)
                    ElseIf P_Exist = False Then
                        Sk_SetModifyRights(P_Nbox.FindForm, 0, False, currInvDt, Dfd, Tbl, P_Exist)
                    Else

                    End If
                Else
                    Sk_SetModifyRights(P_Nbox.FindForm, 0, False, Date.MinValue, "", "", False)
                End If
                Recordset1.Close()
            End If
        End If

        Exit Function

    End Function

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a '...' SQL literal, e.g. ab'c becomes
    ''' ab''c; Nothing becomes an empty string through Convert.ToString.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

End Class
