' Reserves the next integer serial number for a table by writing a claim row into table XXX, whose
' Sno key is the table name followed by the number, so that stations sharing the database do not
' hand out the same number. SK_NewMultiIntSNo works through an ADODB connection and recordset, and
' SK_NewMultiIntSNo_NET works through OleDb commands and DataTables filled by pmsFillDataTable,
' but both follow the same path. Each picks a candidate, confirms that no claim row exists,
' inserts one stamped with the computer name, date and time, and returns the number. A clash sends
' control to label l, which either rereads the table's maximum plus one or steps the number upward
' until a free Sno is found. The er handler does the same for one specific error number and
' resumes at the next statement for any other error.
Imports System.Data.OleDb
Imports System.IO.Compression
Imports System.Management
Imports System.Math
Imports System.Security.Cryptography
Imports Newtonsoft.Json



Partial Module Sk_Mod_Req_Globalfunction
    ''' <summary>
    ''' Fd is the column whose numeric maximum seeds the count, and Tbl is both the table queried
    ''' and the Sno prefix. Dfd is an optional date column that, together with a valid P_Date, lets
    ''' SK_MissingIntSno propose a number first. wrk records whether the maximum has already been
    ''' read in this call: 0 makes the next retry at l reread it, and 1 makes retries step upward
    ''' instead.
    ''' </summary>
    Function SK_NewMultiIntSNo(ByVal Fd As String, ByVal Tbl As String, ByVal P_Cnn As ADODB.Connection, Optional ByVal P_Date As Object = Nothing, Optional ByVal Dfd As String = "") As Object
        Dim wrk, sv, x, y, z, r, c, rs As Integer
        Dim FdNam As String = vbNullString
        Dim Snx As String = String.Empty
        Dim SDate As String = String.Empty
        Dim Msg As String = String.Empty
        Dim ComputerName As String = String.Empty
        Dim WNet As New IWshRuntimeLibrary.WshNetwork
        ' Stored in CL so each claim row shows which station took the number.
        ComputerName = WNet.ComputerName
        Dim rs2 As New ADODB.Recordset
        Dim str As String = String.Empty
        If LTrim(RTrim(Dfd)) <> "" Then
            If IsDate(P_Date) Then
                str = "Select Max(" & Dfd & ") As Sdate From " & Tbl & ""
                rs2.Open(str, P_Cnn, 3, -1)
                If rs2.RecordCount > 0 Then
                    If rs2.Fields("Sdate").Value.ToString <> "" Then SDate = Format(CDate(rs2.Fields("Sdate").Value), "dd/MM/yyyy")
                    rs2.Close()
                    If IsDate(SDate) Then
                        ' If P_Date is earlier than the latest date already stored in Dfd, it is
                        ' replaced by that latest date before the helper is asked for a number.
                        If CDate(SDate) > CDate(P_Date) Then P_Date = SDate
                    End If
                End If
                ' x has not been assigned yet, so it is always 0 here, and SK_MissingIntSno is
                ' consulted whenever Dfd is set and P_Date is a date.
                If Val(x) = 0 Then
                    x = SK_MissingIntSno(P_Date, Dfd, Fd, Tbl, P_Cnn)
                End If
            End If
        End If
        ' Fallback when no date path ran or the helper gave 0: the maximum of val(Fd) plus one.
        ' For example, a maximum of 41 gives 42, and an empty table gives an empty value and so 1.
        ' Setting wrk to 1 marks the maximum as already read.
        If x = 0 Then
            rs2.Open("Select max(val(" & Fd & ")) as sv From " & Tbl & " ", P_Cnn, 3, -1)
            If rs2.Fields(0).Value.ToString <> "" Then
                x = rs2.Fields(0).Value.ToString
            Else : x = 0
            End If
            x = x + 1
            rs2.Close()
            wrk = 1
        End If
        ' Claim key is the table name followed by the number, e.g. "Inv" and 42 give "Inv42".
        Snx = Tbl & x

        ' Single quotes are doubled so the key can sit inside the SQL string literal.
        rs2.Open("Select * from XXX Where Sno = '" & Replace(Snx, "'", "''") & "'", P_Cnn, 3, 2)
        rs = rs2.RecordCount
        If rs = 0 Then

            Call rs2.AddNew()

            rs2.Fields("Sno").Value = Snx
            rs2.Fields("No").Value = x
            rs2.Fields("Name").Value = Tbl
            rs2.Fields("CL").Value = ComputerName
            Msg = ""
            ' Date and Time are filled only when the Date field's name reads as non-blank text;
            ' both are stored as formatted text.
            Msg = rs2.Fields("Date").Name
            If LTrim(RTrim(Msg)) <> "" Then
                rs2.Fields("Date").Value = Format(Today(), "dd/MM/yyyy")
                rs2.Fields("Time").Value = Format(TimeOfDay(), "hh:mm:ss tt")
            End If

            ' A second existence check just before Update narrows the gap in which another station
            ' may have claimed the same Sno since the recordset was opened. On a hit, the pending
            ' row is cancelled and control falls through to l.
            If SK_StrSnoExist(Snx, "Sno", "XXX", P_Cnn) = False Then
                ' The handler is armed only here, so errors raised earlier in the function are not
                ' routed to er.
                On Error GoTo er
                Call rs2.Update()
                SK_NewMultiIntSNo = x
                rs2.Close()
                Exit Function
            Else
                rs2.CancelUpdate()
                rs2.Close()
            End If
        Else : rs2.Close()
        End If
' Retry point. When wrk is still 0 (the first candidate came from SK_MissingIntSno), the table
' maximum is read once; after that, each retry steps x upward.
l:
        If Val(wrk) = 0 Then
            rs2.Open("Select max(val(" & Fd & ")) as sv From " & Tbl & " ", P_Cnn, 3, -1)
            If rs2.Fields(0).Value.ToString <> "" Then
                x = rs2.Fields(0).Value.ToString
            Else : x = 0
            End If
            x = Val(x) + 1
            rs2.Close()
            wrk = 1
        Else
            ' r drops to 0 only when a free Sno is found, so the loop runs until one is; the
            ' starting value 5 just keeps it nonzero. For example, x 42 with Inv43 and Inv44
            ' already claimed ends at 45.
            r = 5
            x = Val(x) + 1
            Do Until (r = 0)
                Snx = Tbl & x
                If SK_StrSnoExist(Snx, "Sno", "XXX", P_Cnn) = False Then
                    r = 0
                Else
                    x = Val(x) + 1
                End If
            Loop
        End If
        Snx = Tbl & x
        rs2.Open("Select * from XXX Where Sno = '" & Replace(Snx, "'", "''") & "'", P_Cnn, 3, 2)
        rs = rs2.RecordCount

        If rs = 0 Then
            Call rs2.AddNew()

            rs2.Fields("Sno").Value = Snx
            rs2.Fields("No").Value = x
            rs2.Fields("Name").Value = Tbl
            rs2.Fields("CL").Value = ComputerName
            Msg = ""
            Msg = rs2.Fields("Date").Name
            If LTrim(RTrim(Msg)) <> "" Then
                rs2.Fields("Date").Value = Format(Today(), "dd/MM/yyyy")
                rs2.Fields("Time").Value = Format(TimeOfDay(), "hh:mm:ss tt")
            End If

            ' Same pre-Update check as above, but a clash now jumps back to l, so the function
            ' keeps trying higher numbers until an insert goes through.
            If SK_StrSnoExist(Snx, "Sno", "XXX", P_Cnn) = False Then
                On Error GoTo er
                Call rs2.Update()
                SK_NewMultiIntSNo = x
                rs2.Close()
            Else
                rs2.CancelUpdate()
                rs2.Close()
                GoTo l
            End If
        Else : rs2.Close()
            GoTo l
        End If
        Exit Function
er:
        ' Only this error number leads to another attempt; for any other error, execution
        ' continues with the statement after the one that failed.
        If (Err.Number = "-2147217887") Then
            ' Discards the new row whose Update failed before the recordset is closed and reopened
            ' for the next candidate.
            rs2.CancelUpdate()
            rs2.Close()
            If Val(wrk) = 0 Then
                rs2.Open("Select max(val(" & Fd & ")) as sv From " & Tbl & " ", P_Cnn, 3, -1)
                If rs2.Fields(0).Value.ToString <> "" Then
                    x = rs2.Fields(0).Value.ToString
                Else : x = 0
                End If
                x = Val(x) + 1
                rs2.Close()
                wrk = 1
            Else
                ' Unlike the loop at l, this one tests the current x before stepping, because x is
                ' not incremented first.
                r = 5
                Do Until (Val(r) = 0)
                    Snx = Tbl & x
                    If SK_StrSnoExist(Snx, "Sno", "XXX", P_Cnn) = False Then
                        r = 0
                    Else
                        x = Val(x) + 1
                    End If
                Loop
            End If
            Snx = Tbl & x
            rs2.Open("Select * from XXX Where Sno = '" & Replace(Snx, "'", "''") & "'", P_Cnn, 3, 2)
            rs = rs2.RecordCount

            If rs = 0 Then
                Call rs2.AddNew()

                rs2.Fields("Sno").Value = Snx
                rs2.Fields("No").Value = x
                rs2.Fields("Name").Value = Tbl
                rs2.Fields("CL").Value = ComputerName
                Msg = ""
                Msg = rs2.Fields("Date").Name
                If LTrim(RTrim(Msg)) <> "" Then
                    rs2.Fields("Date").Value = Format(Today(), "dd/MM/yyyy")
                    rs2.Fields("Time").Value = Format(TimeOfDay(), "hh:mm:ss tt")
                End If

                If SK_StrSnoExist(Snx, "Sno", "XXX", P_Cnn) = False Then
                    ' Re-arms the handler for the retried Update; a further clash goes back to l.
                    On Error GoTo er
                    Call rs2.Update()
                    SK_NewMultiIntSNo = x
                    rs2.Close()
                Else
                    rs2.CancelUpdate()
                    rs2.Close()
                    GoTo l
                End If
            Else : rs2.Close()
                GoTo l
            End If


        Else : Resume Next
        End If
    End Function
    ''' <summary>
    ''' Performs the same reservation with ADO.NET. P_Cnn is only passed to SK_MissingIntSno_SQL;
    ''' every read goes through pmsFillDataTable with pms.ADOStrcnn, and the insert runs on the
    ''' shared KbModCommonForAll.G_con1.
    ''' </summary>
    Function SK_NewMultiIntSNo_NET(ByVal Fd As String, ByVal Tbl As String, ByVal P_Cnn As OleDbConnection, Optional ByVal P_Date As Object = Nothing, Optional ByVal Dfd As String = "") As Object
        Dim wrk, sv, x, y, z, r, c, rs As Integer
        Dim FdNam As String = vbNullString
        Dim Snx As String = String.Empty
        Dim SDate As String = String.Empty
        Dim Msg As String = String.Empty
        Dim ComputerName As String = String.Empty
        ComputerName = My.Computer.Name
        Dim rs2 As New DataTable
        Dim str As String = String.Empty
        If LTrim(RTrim(Dfd)) <> "" Then
            If IsDate(P_Date) Then
                str = "Select Max(" & Dfd & ") As Sdate From " & Tbl & ""
                rs2 = KbModCommonForAll.pmsFillDataTable(str, pms.ADOStrcnn)
                If rs2.Rows.Count > 0 Then
                    ' After the value is read, rs2 is disposed and set to Nothing; later branches
                    ' create a fresh DataTable before reusing the variable.
                    If rs2.Rows(0).Item("Sdate").ToString <> "" Then SDate = Format(CDate(rs2.Rows(0).Item("Sdate")), "dd/MM/yyyy")
                    rs2.Clear()
                    rs2.Dispose()
                    rs2 = Nothing
                    If IsDate(SDate) Then
                        If CDate(SDate) > CDate(P_Date) Then P_Date = SDate
                    End If
                End If
                ' x is always 0 at this point, as in the ADO version, so the helper is consulted
                ' whenever the date path applies.
                If Val(x) = 0 Then
                    x = SK_MissingIntSno_SQL(P_Date, Dfd, Fd, Tbl, P_Cnn)
                End If
            End If
        End If
        ' Same fallback as the ADO version: maximum of val(Fd) plus one, with wrk set to 1
        ' afterwards.
        If x = 0 Then
            rs2 = New DataTable
            str = "Select max(val(" & Fd & ")) as sv From " & Tbl & " "
            rs2 = KbModCommonForAll.pmsFillDataTable(str, pms.ADOStrcnn)
            If rs2.Rows(0).Item(0).ToString <> "" Then
                x = rs2.Rows(0).Item(0).ToString
            Else : x = 0
            End If
            x = x + 1
            rs2.Clear()
            rs2.Dispose()
            rs2 = Nothing
            wrk = 1
        End If
        Snx = Tbl & x
        rs2 = New DataTable
        str = "Select * from XXX Where Sno = '" & Replace(Snx, "'", "''") & "'"
        rs2 = KbModCommonForAll.pmsFillDataTable(str, pms.ADOStrcnn)
        rs = rs2.Rows.Count
        ' The shared connection is opened if it is closed and is left open when the function
        ' returns.
        If KbModCommonForAll.G_con1.State = ConnectionState.Closed Then KbModCommonForAll.G_con1.Open()
        If rs = 0 Then
            ' OleDb binds parameters by position rather than by name, so the Add calls below must
            ' stay in the same order as the column list.
            str = "insert into xxx([Sno],[No],[Name],[CL],[Date],[Time])values(@_Sno,@_No,@_Name,@_CL,@_Date,@_Time)"
            Dim sqlcmd As New OleDbCommand
            sqlcmd = New OleDbCommand(str, KbModCommonForAll.G_con1)

            sqlcmd.Parameters.Add("@_Sno", OleDbType.VarChar).Value = Snx
            ' No is sent as text, not as a number.
            sqlcmd.Parameters.Add("@_No", OleDbType.VarChar).Value = x.ToString
            sqlcmd.Parameters.Add("@_Name", OleDbType.VarChar).Value = Tbl
            sqlcmd.Parameters.Add("@_CL", OleDbType.VarChar).Value = ComputerName
            ' Today's date at midnight, passed through a dd/MM/yyyy string and parsed back, so the
            ' result depends on how CDate reads that text in the current culture.
            sqlcmd.Parameters.Add("@_Date", OleDbType.Date).Value = CDate(Format(Now.Date, "dd/MM/yyyy"))
            ' Holds the current time of day, parsed back from its formatted text.
            sqlcmd.Parameters.Add("@_Time", OleDbType.Date).Value = CDate(Format(Now, "hh:mm:ss tt"))
            Dim dt As New DataTable
            ' Re-reads XXX just before inserting, in the same role as the SK_StrSnoExist check in
            ' the ADO version; if a row has appeared, control falls through to l.
            dt = KbModCommonForAll.pmsFillDataTable("Select *  from xxx Where sno = '" & Replace(Snx, "'", "''") & "'", pms.ADOStrcnn)
            If dt.Rows.Count = 0 Then
                dt.Dispose()
                ' Handler armed only around the insert, so earlier errors are not routed to er.
                On Error GoTo er
                sqlcmd.ExecuteNonQuery()
                sqlcmd.Dispose()
                SK_NewMultiIntSNo_NET = x
                Exit Function
            Else
                dt.Dispose()
                sqlcmd.Dispose()
            End If
        Else : rs2.Clear()
            rs2.Dispose()
            rs2 = Nothing
        End If
l:
        If Val(wrk) = 0 Then
            rs2 = New DataTable
            str = "Select max(val(" & Fd & ")) as sv From " & Tbl & " "
            rs2 = KbModCommonForAll.pmsFillDataTable(str, pms.ADOStrcnn)
            ' Unlike the first read, this one checks for rows; an empty result counts as maximum
            ' 0, giving 1.
            If rs2.Rows.Count > 0 Then
                If rs2.Rows(0).Item(0).ToString <> "" Then
                    x = rs2.Rows(0).Item(0).ToString
                Else : x = 0
                End If
            Else
                x = 0
            End If
            x = Val(x) + 1
            rs2.Clear()
            rs2.Dispose()
            rs2 = Nothing
            wrk = 1
        Else
            r = 5
            x = Val(x) + 1
            ' Each candidate is checked with a fresh DataTable query until a Sno with no claim row
            ' is found.
            Do Until (r = 0)
                Snx = Tbl & x
                Dim dt As New DataTable
                dt = KbModCommonForAll.pmsFillDataTable("Select *  from xxx Where sno = '" & Replace(Snx, "'", "''") & "'", pms.ADOStrcnn)
                If dt.Rows.Count = 0 Then
                    r = 0
                Else
                    x = Val(x) + 1
                End If
                dt.Clear()
                dt.Dispose()
                dt = Nothing
            Loop
        End If
        Snx = Tbl & x
        Dim dt1 As New DataTable
        dt1 = KbModCommonForAll.pmsFillDataTable("Select *  from xxx Where sno = '" & Replace(Snx, "'", "''") & "'", pms.ADOStrcnn)
        rs = dt1.Rows.Count
        ' If the key is still free, the row is inserted; otherwise control returns to l for the
        ' next number.
        If rs = 0 Then
            str = "insert into xxx([Sno],[No],[Name],[CL],[Date],[Time])values(@_Sno,@_No,@_Name,@_CL,@_Date,@_Time)"
            Dim sqlcmd As New OleDbCommand
            sqlcmd = New OleDbCommand(str, KbModCommonForAll.G_con1)

            sqlcmd.Parameters.Add("@_Sno", OleDbType.VarChar).Value = Snx
            sqlcmd.Parameters.Add("@_No", OleDbType.VarChar).Value = x.ToString
            sqlcmd.Parameters.Add("@_Name", OleDbType.VarChar).Value = Tbl
            sqlcmd.Parameters.Add("@_CL", OleDbType.VarChar).Value = ComputerName
            sqlcmd.Parameters.Add("@_Date", OleDbType.Date).Value = CDate(Format(Now.Date, "dd/MM/yyyy"))
            sqlcmd.Parameters.Add("@_Time", OleDbType.Date).Value = CDate(Format(Now, "hh:mm:ss tt"))

            Dim dt As New DataTable
            dt = KbModCommonForAll.pmsFillDataTable("Select *  from xxx Where sno = '" & Replace(Snx, "'", "''") & "'", pms.ADOStrcnn)
            If dt.Rows.Count = 0 Then
                dt.Dispose()
                On Error GoTo er
                sqlcmd.ExecuteNonQuery()
                sqlcmd.Dispose()
                SK_NewMultiIntSNo_NET = x
            Else
                dt.Dispose()
                sqlcmd.Dispose()
                GoTo l
            End If
        Else : rs2.Clear()
            rs2.Dispose()
            rs2 = Nothing
            GoTo l
        End If
        Exit Function
er:
        ' Only this error number retries; any other error resumes at the statement after the
        ' failing one.
        If (Err.Number = "-2147217887") Then
            If Val(wrk) = 0 Then
                rs2 = New DataTable
                rs2.Clear()
                ' Rereads the maximum once if it has not been read yet in this call.
                rs2 = KbModCommonForAll.pmsFillDataTable("Select max(val(" & Fd & ")) as sv From " & Tbl & " ", pms.ADOStrcnn)
                If rs2.Rows.Count > 0 Then
                    If rs2.Rows(0).Item(0).ToString <> "" Then
                        x = rs2.Rows(0).Item(0).ToString
                    Else : x = 0
                    End If
                Else
                    x = 0
                End If
                x = Val(x) + 1
                rs2.Clear()
                rs2.Dispose()
                rs2 = Nothing
                wrk = 1
            Else
                r = 5
                ' Tests the current x before stepping, as in the ADO handler.
                Do Until (Val(r) = 0)
                    Snx = Tbl & x
                    Dim dt As New DataTable
                    dt = KbModCommonForAll.pmsFillDataTable("Select *  from xxx Where sno = '" & Replace(Snx, "'", "''") & "'", pms.ADOStrcnn)
                    If dt.Rows.Count = 0 Then
                        r = 0
                    Else
                        x = Val(x) + 1
                    End If
                    dt.Clear()
                    dt.Dispose()
                    dt = Nothing
                Loop
            End If
            Snx = Tbl & x
            rs2 = New DataTable
            rs2.Clear()
            rs2 = KbModCommonForAll.pmsFillDataTable("Select * from XXX Where Sno = '" & Replace(Snx, "'", "''") & "'", pms.ADOStrcnn)
            rs = rs2.Rows.Count
            ' Repeats the insert with its final existence check; a clash sends control back to l.
            If rs = 0 Then
                str = "insert into xxx([Sno],[No],[Name],[CL],[Date],[Time])values(@_Sno,@_No,@_Name,@_CL,@_Date,@_Time)"
                Dim sqlcmd As New OleDbCommand
                sqlcmd = New OleDbCommand(str, KbModCommonForAll.G_con1)

                sqlcmd.Parameters.Add("@_Sno", OleDbType.VarChar).Value = Snx
                sqlcmd.Parameters.Add("@_No", OleDbType.VarChar).Value = x.ToString
                sqlcmd.Parameters.Add("@_Name", OleDbType.VarChar).Value = Tbl
                sqlcmd.Parameters.Add("@_CL", OleDbType.VarChar).Value = ComputerName
                sqlcmd.Parameters.Add("@_Date", OleDbType.Date).Value = CDate(Format(Now.Date, "dd/MM/yyyy"))
                sqlcmd.Parameters.Add("@_Time", OleDbType.Date).Value = CDate(Format(Now, "hh:mm:ss tt"))
                Dim dt As New DataTable
                dt = KbModCommonForAll.pmsFillDataTable("Select *  from xxx Where sno = '" & Replace(Snx, "'", "''") & "'", pms.ADOStrcnn)
                If dt.Rows.Count = 0 Then
                    dt.Dispose()
                    On Error GoTo er
                    sqlcmd.ExecuteNonQuery()
                    sqlcmd.Dispose()
                    SK_NewMultiIntSNo_NET = x
                Else
                    dt.Dispose()
                    sqlcmd.Dispose()
                    GoTo l
                End If
            Else : rs2.Clear()
                rs2.Dispose()
                rs2 = Nothing
                GoTo l
            End If
        Else : Resume Next
        End If
    End Function
End Module
