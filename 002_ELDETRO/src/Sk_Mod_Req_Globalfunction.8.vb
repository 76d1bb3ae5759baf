' Generates the next free serial number in a prefixed series stored in a table, and reserves it by
' inserting a row into XXX whose key is the table name joined to the number, along with the
' workstation name and, when the columns exist, the date and time. A candidate comes from
' SK_MissingStrSno when a date field and date are given, from P_Startno when the series is empty,
' or else from the highest numeric suffix plus one. If the key is already taken, or the insert
' fails with the one error number the handler checks, control loops back to probe later numbers
' until a row is written.
Partial Module Sk_Mod_Req_Globalfunction
    Public Function SK_NewMultiSeriesNo(ByVal P_Prf As String, ByVal Fd As String, ByVal Tbl As String, ByVal P_Cnn As ADODB.Connection, ByVal P_Date As Object, ByVal Dfd As String, Optional ByVal P_Startno As Integer = 0)
        On Error Resume Next
        Dim R As ADODB.Recordset, Sno As String, X As Object, Z As Object, RC As Integer, Rc1 As Object, MO As String = String.Empty, No As String = String.Empty, L As Integer = 0, No1 As String = String.Empty, Sv As Object, Mdate As Object
        Dim net As IWshRuntimeLibrary.WshNetwork, P_Cl As String = String.Empty
        net = New IWshRuntimeLibrary.WshNetwork
        P_Cl = net.ComputerName
        R = New ADODB.Recordset
        ' MO is the trimmed prefix with its quotes doubled, followed by %, so LIKE matches every
        ' value that starts with the prefix; "INV" gives 'INV%'.
        MO = Replace(LTrim(RTrim(P_Prf)), "'", "''") & "%"
        L = Len(Trim(P_Prf))
        ' L is the 1-based position where the numeric part begins, so for "INV", Mid(Fd, 4) of
        ' "INV27" gives "27".
        L = L + 1
        If LTrim(RTrim(Dfd)) <> "" Then
            If IsDate(P_Date) = True Then
                X = ("Select Max(" & Dfd & ") as Sdate From " & Tbl & " Where " & Fd & " Like '" & MO & "'")
                R.Open(X, P_Cnn, 3, -1)
                If CStr(R.Fields("Sdate").Value) <> "" Then Mdate = Format(R.Fields("Sdate").Value, "dd/MM/yyyy")
                R.Close()
                ' The later of the caller's date and the latest stored date is the one passed to
                ' SK_MissingStrSno.
                If IsDate(Mdate) = True Then
                    If CDate(Mdate) > CDate(P_Date) Then P_Date = Mdate
                End If
                ' No1 is still empty at this point, so whatever SK_MissingStrSno returns becomes
                ' the candidate.
                If LTrim(RTrim(No1)) = "" Then No1 = SK_MissingStrSno(P_Date, Dfd, P_Prf, Fd, Tbl, P_Cnn)
            End If
        End If
        ' The start number is used only when no suffix exists yet; an empty series with P_Startno
        ' 1000 yields "INV1000".
        If P_Startno > 0 Then
            X = ("Select Max(Val(Mid(" & Fd & "," & L & "))) as sv From " & Tbl & " Where " & Fd & " Like '" & MO & "'")
            R.Open(X, P_Cnn, 3, -1)
            If (R.Fields(0).Value).ToString() <> "" Then Sv = ((R.Fields(0).Value).ToString()) Else Sv = 0
            R.Close()
            If Sv = 0 Then Sv = P_Startno : No1 = P_Prf & Sv
        End If
        ' Fallback is the highest suffix plus one: if the highest is INV27, then Sv is 28 and No1
        ' is "INV28". Rc1 = 1 records that this query has already run, so retries step forward
        ' instead of querying again.
        If LTrim(RTrim(No1)) = "" Then
            X = ("Select Max(Val(Mid(" & Fd & "," & L & "))) as sv From " & Tbl & " Where " & Fd & " Like '" & MO & "'")
            R.Open(X, P_Cnn, 3, -1)
            If (R.Fields(0).Value).ToString <> "" Then Sv = (R.Fields(0).Value).ToString Else Sv = 0
            Sv = Sv + 1
            R.Close()
            Rc1 = 1
            No1 = P_Prf & Sv
        End If
        ' The table name is part of the key, so the same number can be reserved separately for
        ' different tables.
        Sno = Tbl & No1
        X = ("Select * from XXX Where Sno = '" & Replace(Sno, "'", "''") & "'")
        ' Lock type 2 lets AddNew and Update write through this recordset, and a RecordCount of 0
        ' means the key is free.
        R.Open(X, P_Cnn, 3, 2)
        RC = R.RecordCount
        If RC = 0 Then
            R.AddNew()
            R.Fields("Sno").Value = Sno
            R.Fields("No").Value = No1
            R.Fields("Name").Value = Tbl
            R.Fields("CL").Value = P_Cl
            Dim string2 As String
            string2 = ""
            string2 = R.Fields("Date").Name
            ' If XXX has no Date column, On Error Resume Next leaves string2 empty and the date
            ' and time are skipped.
            If LTrim(RTrim(string2)) <> "" Then
                R.Fields("Date").Value = Format(Today, "dd/MM/yyyy")
                R.Fields("Time").Value = Format(TimeOfDay, "hh:mm:ss tt")
            End If
            ' The key is checked again just before writing, and the handler switches to L1 so that
            ' a failed Update goes to the retry block instead of being ignored.
            If SK_StrSnoExist(Sno, "Sno", "XXX", P_Cnn) = False Then
                On Error GoTo L1
                R.Update()
                SK_NewMultiSeriesNo = No1
                R.Close()
                Exit Function
            Else
                R.CancelUpdate()
                R.Close()
            End If
        Else
            R.Close()
        End If
' Retry entry: if the candidate did not come from the max query (Rc1 = 0), the max query runs
' once. Otherwise Sv is stepped past the taken number, and later numbers are probed until
' SK_StrSnoExist reports one free. Z only serves as the loop flag.
L0:
        If Val(Rc1) = 0 Then
            X = ("Select Max(Val(Mid(" & Fd & "," & L & "))) as sv From " & Tbl & " Where " & Fd & " Like '" & MO & "'")
            R.Open(X, P_Cnn, 3, -1)
            If (R.Fields(0).Value).ToString <> "" Then Sv = (R.Fields(0).Value).ToString Else Sv = 0
            Sv = Sv + 1
            R.Close()
            Rc1 = 1
        Else
            Z = 5
            Sv = Sv + 1
            While Not Z = 0
                No1 = P_Prf & Sv
                Sno = Tbl & No1
                If SK_StrSnoExist(Sno, "Sno", "XXX", P_Cnn) = False Then
                    Z = 0
                Else
                    Sv = Sv + 1
                End If
            End While
        End If
        No1 = P_Prf & Sv
        Sno = Tbl & No1
        X = ("Select * from XXX Where Sno = '" & Replace(Sno, "'", "''") & "'")
        R.Open(X, P_Cnn, 3, 2)
        RC = R.RecordCount
        If RC = 0 Then
            R.AddNew()
            R.Fields("Sno").Value = Sno
            R.Fields("No").Value = No1
            R.Fields("Name").Value = Tbl
            R.Fields("CL").Value = P_Cl
            Dim string2 As String
            string2 = ""
            string2 = R.Fields("Date").Name
            If LTrim(RTrim(string2)) <> "" Then
                R.Fields("Date").Value = Format(Today, "dd/MM/yyyy")
                R.Fields("Time").Value = Format(TimeOfDay, "hh:mm:ss tt")
            End If
            If SK_StrSnoExist(Sno, "Sno", "XXX", P_Cnn) = False Then
                On Error GoTo L1
                R.Update()
                SK_NewMultiSeriesNo = No1
                R.Close()
                Exit Function
            Else
                R.CancelUpdate()
                R.Close()
                ' The key turned out to be taken, so the loop goes back to L0, which starts from
                ' the next number.
                GoTo L0
            End If
        Else
            R.Close()
            GoTo L0
        End If
L1:
        ' Only this error number triggers a retry; any other error resumes at the statement after
        ' the one that failed.
        If Err.Number = "-2147217887" Then
            R.CancelUpdate()
            R.Close()
            If Val(Rc1) = 0 Then
                X = ("Select Max(Val(Mid(" & Fd & "," & L & "))) as sv From " & Tbl & " Where " & Fd & " Like '" & MO & "'")
                R.Open(X, P_Cnn, 3, -1)
                If (R.Fields(0).Value).ToString <> "" Then Sv = (R.Fields(0).Value).ToString Else Sv = 0
                Sv = Sv + 1
                R.Close()
                Rc1 = 1
            Else
                ' Unlike L0, probing here starts at the current Sv without first adding one.
                Z = 5
                While Not Z = 0
                    No1 = P_Prf & Sv
                    Sno = Tbl & No1
                    If SK_StrSnoExist(Sno, "Sno", "XXX", P_Cnn) = False Then
                        Z = 0
                    Else
                        Sv = Sv + 1
                    End If
                End While
            End If
            No1 = P_Prf & Sv
            Sno = Tbl & No1
            X = ("Select * from XXX Where Sno = '" & Replace(Sno, "'", "''") & "'")
            R.Open(X, P_Cnn, 3, 2)
            RC = R.RecordCount
            If RC = 0 Then
                R.AddNew()
                R.Fields("Sno").Value = Sno
                R.Fields("No").Value = No1
                R.Fields("Name").Value = Tbl
                R.Fields("CL").Value = P_Cl
                Dim string2 As String
                string2 = ""
                string2 = R.Fields("Date").Name
                If LTrim(RTrim(string2)) <> "" Then
                    R.Fields("Date").Value = Format(Today, "dd/MM/yyyy")
                    R.Fields("Time").Value = Format(TimeOfDay, "hh:mm:ss tt")
                End If
                If SK_StrSnoExist(Sno, "Sno", "XXX", P_Cnn) = False Then
                    On Error GoTo L1
                    R.Update()
                    SK_NewMultiSeriesNo = No1
                    R.Close()
                    Exit Function
                Else
                    R.CancelUpdate()
                    R.Close()
                    GoTo L0
                End If
            Else
                R.Close()
                GoTo L0
            End If
        Else
            ' Resumes at the statement after the one that raised the error.
            Resume Next
        End If
    End Function
End Module
