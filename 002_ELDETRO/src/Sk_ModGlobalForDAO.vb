' Hands out the next free document number for a prefixed numbering series in a DAO database and
' reserves it by inserting a row into the XXX table, keyed by table name plus number. Each
' generator first asks a gap-finding helper for a number, then may fall back to the series'
' highest numeric suffix plus one. It then tries to insert the reservation. When the key is
' already taken, or the insert raises error 3022, control returns to the Done or Err1 blocks,
' which pick another candidate and try again. SK_StrSnoExistDAO is the existence probe used before
' every insert, and SK_SqlText quotes every value spliced into SQL.
Imports Microsoft.Office.Interop.Access

Partial Module Sk_ModGlobalForDAO
  Public asLoginDate As Date
  Public asLoginTime As Date
  ''' <summary>
  ''' Declares the Win32 SetFocus API under the name putfocus; it takes a window handle and returns
  ''' the handle that had focus before.
  ''' </summary>
  Public Declare Function putfocus Lib "user32" Alias "SetFocus" (ByVal hwnd As Integer) As Integer

  ''' <summary>
  ''' Returns the reserved number, the prefix followed by digits such as "INV58", for the Sale
  ''' series, searching for gaps by Invdate and Invno. It returns Nothing if no assignment to the
  ''' function result is reached.
  ''' </summary>
  Public Function SK_NewMultiSeriesNoDAO_SALE(ByVal P_Prf As String, ByVal Fd As String, ByVal Tbl As String, ByRef P_Db As Dao.Database, ByVal P_Date As Object, ByVal Dfd As String, Optional ByVal P_Startno As Integer = Nothing, Optional ByVal Fd2 As String = "", Optional ByVal Fd3 As String = "") As Object
    On Error GoTo Err_Renamed
    Dim Rs As Dao.Recordset
    Dim Sno As String = String.Empty
    Dim Totrec As String = String.Empty
    Dim Rc As Integer
    Dim P_SNo As String = String.Empty
    Dim ln As Integer
    Dim CL As String = String.Empty
    Dim Rs1 As Dao.Recordset
    Dim Filter As String = String.Empty
    Dim sdate As String = String.Empty
    Dim aa As Long, nnn As Long
    Dim Chk As Integer
    Dim New_Srno As String = String.Empty
    Dim SQL As String = String.Empty
    Dim strSQL As String = String.Empty
    Dim NNo As String = String.Empty
    Dim df As String = String.Empty
    CL = pms.ComputerName
    ' With P_Prf "INV", Filter becomes "INV*" for Like and ln becomes 4. Mid(Fd, 4) then reads the
    ' digits after the prefix, so "INV57" yields 57.
    Filter = P_Prf.Trim + "*"
    ln = P_Prf.Trim.Length
    ln += 1
    ' Dfd is replaced by "Invdate" whatever the caller passes, so the date-based branch below is
    ' the one that runs.
    Dfd = "Invdate"
    If Dfd.Trim <> "" Then
      If IsDate(P_Date) = True Then
        ' Finds the latest Invdate already used by this prefix in Sale. If it is later than
        ' P_Date, P_Date is moved forward to it before the gap search.
        df = "Select Max(" & Dfd & ") as Sdate From Sale Where " & Fd & " Like '" & SK_SqlText(Filter) & "'"
        Rs = P_Db.OpenRecordset(df)
        If Rs.Fields("Sdate").Value.ToString <> "" Then sdate = Format(Rs.Fields("Sdate").Value, "dd/MM/yyyy")
        Rs?.Close()
        If IsDate(sdate) = True Then
          If CDate(sdate) > CDate(P_Date) Then P_Date = sdate
        End If
        If NNo.Trim = "" Then
          ' A non-blank result from SK_MissingStrSnoDAO becomes the candidate, and the
          ' max-plus-one query below is skipped.
          NNo = SK_MissingStrSnoDAO(P_Date, "Invdate", P_Prf, "Invno", "Sale", P_Db, "Csno", "SeriesName")
        End If
      End If
    Else
      If NNo.Trim = "" Then
        NNo = SK_MissingStrSnoDAOWD(P_Prf, "Invno", "Sale", P_Db)
      End If
    End If
    ' A positive P_Startno only takes effect when no numeric suffix above zero exists for the
    ' prefix. With P_Startno 1001 and prefix "S", the candidate becomes "S1001" and replaces any
    ' gap result. aa stays 0, so a later retry re-queries the maximum.
    If P_Startno > 0 Then
      Totrec = "Select Max(Val(Mid(" & Fd & "," & ln & "))) as sv From " & Tbl & " Where " & Fd & " Like '" & SK_SqlText(Filter) & "'"
      Rs = P_Db.OpenRecordset(Totrec)

      If Rs.Fields(0).Value.ToString <> "" Then
        nnn = Rs.Fields(0).Value
      Else
        nnn = 0
      End If
      Rs?.Close()

      If nnn = 0 Then
        nnn = P_Startno
        NNo = P_Prf & nnn
      End If
    End If
    ' Fallback when neither source gave a number. If the maximum suffix is 57, nnn becomes 58 and
    ' NNo becomes "INV58". Setting aa to 1 tells Done to step nnn upward instead of re-querying.
    If NNo.Trim = "" Then
      New_Srno = "Select Max(Val(Mid(" & Fd & "," & ln & "))) as sv From " & Tbl & " Where " & Fd & " Like '" & SK_SqlText(Filter) & "'"
      Rs = P_Db.OpenRecordset(New_Srno)
      If Rs.Fields(0).Value.ToString <> "" Then
        nnn = Rs.Fields(0).Value
      Else
        nnn = 0
      End If
      nnn = nnn + 1
      Rs?.Close()
      aa = 1
      NNo = P_Prf & nnn
    End If
    ' The reservation key joins table name and number, for example "Sale" and "INV58" give
    ' "SaleINV58".
    Sno = Tbl & NNo
    strSQL = "Select * from XXX Where Sno = '" & SK_SqlText(Sno) & "'"
    Rs1 = P_Db.OpenRecordset(strSQL, Type:=Dao.RecordsetTypeEnum.dbOpenDynaset)
    Rc = Rs1.RecordCount
    If Rc = 0 Then
      Rs1.AddNew()
      Rs1.Fields("Sno").Value = Sno
      Rs1.Fields("No").Value = NNo
      Rs1.Fields("Name").Value = Tbl
      Rs1.Fields("CL").Value = CL
      P_SNo = ""
      ' If XXX has no Date column, this line fails and the handler resumes at the next line. P_SNo
      ' is then still blank, so Date and Time are not written.
      P_SNo = Rs1.Fields("Date").Name
      If P_SNo.Trim <> "" Then
        Rs1.Fields("Date").Value = Format(Today, "dd/MM/yyyy")
        Rs1.Fields("Time").Value = Format(TimeOfDay, "hh:mm:ss tt")
      End If
      ' The key is checked again just before Update, so a row saved by another client since the
      ' recordset was opened causes a cancel instead of a duplicate.
      If SK_StrSnoExistDAO(Sno, "Sno", "XXX", P_Db) = False Then
        ' From here, a failing Update jumps to Err1 instead of being resumed past.
        On Error GoTo Err1
        Rs1.Update(1)
        SK_NewMultiSeriesNoDAO_SALE = NNo
        Rs1?.Close()
        Exit Function
      Else
        Rs1.CancelUpdate(1)
        Rs1?.Close()
      End If
    Else
      Rs1?.Close()
    End If
' Retry point. When aa is 0, the candidate came from a gap search or the start number, so the
' maximum is re-read and 1 is added. Otherwise nnn climbs by 1, probing XXX until a key is unused,
' for example 58 taken and 59 free gives "INV59". Chk only serves as the loop's stop flag.
Done:
    If Val(aa) = 0 Then
      SQL = "Select Max(Val(Mid(" & Fd & "," & ln & "))) as sv From " & Tbl & " Where " & Fd & " Like '" & SK_SqlText(Filter) & "'"
      Rs1 = P_Db.OpenRecordset(SQL)
      If Rs1.Fields(0).Value.ToString <> "" Then
        nnn = Rs1.Fields(0).Value
      Else
        nnn = 0
      End If
      nnn = nnn + 1
      Rs1?.Close()
      aa = 1
    Else
      Chk = 5
      nnn = nnn + 1
      While Chk <> 0
        NNo = P_Prf & nnn
        Sno = Tbl & NNo
        If SK_StrSnoExistDAO(Sno, "Sno", "XXX", P_Db) = False Then
          Chk = 0
        Else
          nnn = nnn + 1
        End If
      End While

    End If
    ' Builds the new candidate from nnn and repeats the insert sequence. A cancel or an existing
    ' row loops back to Done until an insert succeeds.
    NNo = P_Prf & nnn
    Sno = Tbl & NNo
    strSQL = "Select * from XXX Where Sno = '" & SK_SqlText(Sno) & "'"
    Rs1 = P_Db.OpenRecordset(strSQL, Type:=Dao.RecordsetTypeEnum.dbOpenDynaset)
    Rc = Rs1.RecordCount
    If Rc = 0 Then
      Rs1.AddNew()
      Rs1.Fields("Sno").Value = Sno
      Rs1.Fields("No").Value = NNo
      Rs1.Fields("Name").Value = Tbl
      Rs1.Fields("CL").Value = CL
      P_SNo = ""
      P_SNo = Rs1.Fields("Date").Name
      If P_SNo.Trim <> "" Then
        Rs1.Fields("Date").Value = Format(Today, "dd/MM/yyyy")
        Rs1.Fields("Time").Value = Format(TimeOfDay, "hh:mm:ss tt")
      End If
      If SK_StrSnoExistDAO(Sno, "Sno", "XXX", P_Db) = False Then
        On Error GoTo Err1
        Rs1.Update(1)
        SK_NewMultiSeriesNoDAO_SALE = NNo
        Rs1.Close()
        Exit Function
      Else
        Rs1.CancelUpdate(1)
        Rs1?.Close()
        GoTo Done
      End If
    Else
      Rs1?.Close()
      GoTo Done
    End If
' Error 3022 from Update is handled here by cancelling the pending row and picking the next
' candidate as Done does. The insert is then retried. A success here stores the result and leaves
' through the Exit Function after this block.
Err1:
    If Err.Number = "3022" Then
      Rs1.CancelUpdate(1)
      Rs1?.Close()

      If Val(aa) = 0 Then
        SQL = "Select Max(Val(Mid(" & Fd & "," & ln & "))) as sv From " & Tbl & " Where " & Fd & " Like '" & SK_SqlText(Filter) & "'"
        Rs1 = P_Db.OpenRecordset(SQL)
        If Rs1.Fields(0).Value.ToString <> "" Then
          nnn = Rs1.Fields(0).Value
        Else
          nnn = 0
        End If
        nnn = nnn + 1
        Rs1?.Close()
        aa = 1
      Else
        Chk = 5
        While Chk <> 0
          NNo = P_Prf & nnn
          Sno = Tbl & NNo
          If SK_StrSnoExistDAO(Sno, "Sno", "XXX", P_Db) = False Then
            Chk = 0
          Else
            nnn = nnn + 1
          End If
        End While

      End If
      NNo = P_Prf & nnn
      Sno = Tbl & NNo
      strSQL = "Select * from XXX Where Sno = '" & SK_SqlText(Sno) & "'"
      Rs1 = P_Db.OpenRecordset(strSQL, Type:=Dao.RecordsetTypeEnum.dbOpenDynaset)
      Rc = Rs1.RecordCount
      If Rc = 0 Then
        Rs1.AddNew()
        Rs1.Fields("Sno").Value = Sno
        Rs1.Fields("No").Value = NNo
        Rs1.Fields("Name").Value = Tbl
        Rs1.Fields("CL").Value = CL
        P_SNo = ""
        P_SNo = Rs1.Fields("Date").Name
        If P_SNo.Trim <> "" Then
          Rs1.Fields("Date").Value = Format(Today, "dd/MM/yyyy")
          Rs1.Fields("Time").Value = Format(TimeOfDay, "hh:mm:ss tt")
        End If
        If SK_StrSnoExistDAO(Sno, "Sno", "XXX", P_Db) = False Then
          On Error GoTo Err1
          Rs1.Update(1)
          SK_NewMultiSeriesNoDAO_SALE = NNo
          Rs1?.Close()
        Else
          Rs1.CancelUpdate(1)
          Rs1?.Close()
          GoTo Done
        End If
      Else
        Rs1?.Close()
        GoTo Done
      End If
    Else
      ' Any other error resumes at the statement after the one that failed.
      Resume Next
    End If
    Exit Function
' Errors raised before an Update was armed resume at the next statement, so the function continues
' with whatever values were set.
Err_Renamed:
    Resume Next
  End Function

  ''' <summary>
  ''' General form of the generator. It uses the caller's Dfd, Fd and Tbl for the gap search and
  ''' handles an empty prefix. When WindowId is numeric and above zero, it also stamps the
  ''' reservation row with the login operator, the time and the window id.
  ''' </summary>
  Public Function SK_NewMultiSeriesNoDAO(ByVal P_Prf As String, ByVal Fd As String, ByVal Tbl As String, ByRef P_Db As Dao.Database, ByVal P_Date As Object, ByVal Dfd As String, Optional ByVal P_Startno As Integer = Nothing, Optional ByVal WindowId As String = "") As Object
    On Error GoTo Err_Renamed
    Dim Rs As Dao.Recordset
    Dim Sno As String = String.Empty
    Dim Totrec As Long
    Dim P_SNo As String = String.Empty
    Dim ln As Integer
    Dim CL As String = My.Computer.Name
    Dim Rs1 As Dao.Recordset
    Dim Filter As String = String.Empty
    Dim aa As Long, nnn As Long
    Dim Chk As Long
    Dim New_Srno As String = String.Empty
    Dim SQL As String = String.Empty
    Dim strSQL As String = String.Empty
    Dim NNo As String = String.Empty
    Filter = P_Prf.Trim + "*"
    ln = P_Prf.Trim.Length
    ln += 1
    ' A blank Dfd switches to SK_MissingStrSnoDAOWD, which takes no date. A non-date P_Date skips
    ' the gap search entirely.
    If Dfd.Trim <> "" Then
      If IsDate(P_Date) = True Then
        If NNo.Trim = "" Then
          NNo = SK_MissingStrSnoDAO(P_Date, Dfd, P_Prf, Fd, Tbl, P_Db, "", "")
        End If
      End If
    Else
      If NNo.Trim = "" Then
        NNo = SK_MissingStrSnoDAOWD(P_Prf, Fd, Tbl, P_Db)
      End If
    End If
    If P_Startno > 0 Then
      Dim Totrec1 As String
      Dim nnn1 As Long
      Totrec1 = "Select Max(Val(Mid(" & Fd & "," & ln & "))) as sv From " & Tbl & " Where " & Fd & " Like '" & SK_SqlText(Filter) & "'"
      Rs = P_Db.OpenRecordset(Totrec1, Type:=Dao.RecordsetTypeEnum.dbOpenDynaset)

      If Rs.Fields(0).Value.ToString <> "" Then
        nnn1 = Rs.Fields(0).Value
      Else
        nnn1 = 0
      End If
      Rs?.Close()

      If nnn1 = 0 Then
        nnn1 = P_Startno
        NNo = P_Prf & nnn1
      End If
    End If
    If NNo.Trim = "" Then
      ' With no prefix, the whole field is read numerically across the table, so "0042" counts as
      ' 42. In Done and Err1, an empty prefix gives ln 1 and Filter "*", so Mid reads the whole
      ' field and Like matches every row. Both paths therefore agree.
      If P_Prf = "" Then
        New_Srno = "Select Max(Val(" & Fd & ")) as sv From " & Tbl
      Else
        New_Srno = "Select Max(Val(Mid(" & Fd & "," & ln & "))) as sv From " & Tbl & " Where " & Fd & " Like '" & SK_SqlText(Filter) & "'"
      End If

      Rs = P_Db.OpenRecordset(New_Srno, Type:=Dao.RecordsetTypeEnum.dbOpenDynaset)
      If Rs.Fields(0).Value.ToString <> "" Then
        nnn = Rs.Fields(0).Value
      Else
        nnn = 0
      End If
      nnn = nnn + 1
      Rs?.Close()
      aa = 1
      NNo = P_Prf & nnn
    End If
    Sno = Tbl & NNo
    strSQL = "Select * from XXX Where Sno = '" & SK_SqlText(Sno) & "'"
    ' Opened as a dynaset with optimistic locking, so the new row is only locked while Update
    ' runs.
    Rs1 = P_Db.OpenRecordset(strSQL, Type:=Dao.RecordsetTypeEnum.dbOpenDynaset, LockEdit:=Dao.LockTypeEnum.dbOptimistic)
    Totrec = Rs1.RecordCount
    If Totrec = 0 Then
      Rs1.AddNew()
      Rs1.Fields("Sno").Value = Sno
      Rs1.Fields("No").Value = NNo
      Rs1.Fields("Name").Value = Tbl
      Rs1.Fields("CL").Value = CL
      ' Val of a blank WindowId is 0, so the audit fields are written only for ids such as "7".
      If Val(WindowId) > 0 Then
        Rs1.Fields("loggedinuser").Value = pms.LoginOperator
        Rs1.Fields("loggedindatetime").Value = Now
        Rs1.Fields("windowid").Value = WindowId
      End If
      P_SNo = ""
      P_SNo = Rs1.Fields("Date").Name
      If P_SNo.Trim <> "" Then
        Rs1.Fields("Date").Value = Format(Today, "dd/MM/yyyy")
        Rs1.Fields("Time").Value = Format(TimeOfDay, "hh:mm:ss tt")
      End If
      If SK_StrSnoExistDAO(Sno, "Sno", "XXX", P_Db) = False Then
        On Error GoTo Err1
        Rs1.Update(1)
        SK_NewMultiSeriesNoDAO = NNo
        Rs1?.Close()
        Exit Function
      Else
        Rs1.CancelUpdate(1)
        Rs1?.Close()
      End If
    Else
      Rs1?.Close()
    End If
' Same retry scheme as the Sale version, re-reading the maximum when aa is 0 and probing upward
' otherwise.
Done:
    If Val(aa) = 0 Then
      SQL = "Select Max(Val(Mid(" & Fd & "," & ln & "))) as sv From " & Tbl & " Where " & Fd & " Like '" & SK_SqlText(Filter) & "'"
      Rs1 = P_Db.OpenRecordset(SQL, Type:=Dao.RecordsetTypeEnum.dbOpenDynaset)
      If Rs1.Fields(0).Value.ToString <> "" Then
        nnn = Rs1.Fields(0).Value
      Else
        nnn = 0
      End If
      nnn = nnn + 1
      Rs1?.Close()
      aa = 1
    Else
      Chk = 5
      nnn = nnn + 1
      While Chk <> 0
        NNo = P_Prf & nnn
        Sno = Tbl & NNo
        If SK_StrSnoExistDAO(Sno, "Sno", "XXX", P_Db) = False Then
          Chk = 0
        Else
          nnn = nnn + 1
        End If
      End While

    End If
    NNo = P_Prf & nnn
    Sno = Tbl & NNo
    strSQL = "Select * from XXX Where Sno = '" & SK_SqlText(Sno) & "'"
    Rs1 = P_Db.OpenRecordset(strSQL, Type:=Dao.RecordsetTypeEnum.dbOpenDynaset, LockEdit:=Dao.LockTypeEnum.dbOptimistic)
    Totrec = Rs1.RecordCount
    If Totrec = 0 Then
      Rs1.AddNew()
      Rs1.Fields("Sno").Value = Sno
      Rs1.Fields("No").Value = NNo
      Rs1.Fields("Name").Value = Tbl
      Rs1.Fields("CL").Value = CL
      If Val(WindowId) > 0 Then
        Rs1.Fields("loggedinuser").Value = pms.LoginOperator
        Rs1.Fields("loggedindatetime").Value = Now
        Rs1.Fields("windowid").Value = WindowId
      End If
      P_SNo = ""
      P_SNo = Rs1.Fields("Date").Name
      If P_SNo.Trim <> "" Then
        Rs1.Fields("Date").Value = Format(Today, "dd/MM/yyyy")
        Rs1.Fields("Time").Value = Format(TimeOfDay, "hh:mm:ss tt")
      End If
      If SK_StrSnoExistDAO(Sno, "Sno", "XXX", P_Db) = False Then
        On Error GoTo Err1
        Rs1.Update(1)
        SK_NewMultiSeriesNoDAO = NNo
        Rs1?.Close()
        Exit Function
      Else
        Rs1.CancelUpdate(1)
        Rs1?.Close()
        GoTo Done
      End If
    Else
      Rs1?.Close()
      GoTo Done
    End If
' Same 3022 handling as the Sale version. The retried row also carries the audit fields when
' WindowId is above zero.
Err1:
    If Err.Number = "3022" Then
      Rs1.CancelUpdate(1)
      Rs1?.Close()

      If Val(aa) = 0 Then
        SQL = "Select Max(Val(Mid(" & Fd & "," & ln & "))) as sv From " & Tbl & " Where " & Fd & " Like '" & SK_SqlText(Filter) & "'"
        Rs1 = P_Db.OpenRecordset(SQL, Type:=Dao.RecordsetTypeEnum.dbOpenDynaset)
        If Rs1.Fields(0).Value.ToString <> "" Then
          nnn = Rs1.Fields(0).Value
        Else
          nnn = 0
        End If
        nnn = nnn + 1
        Rs1?.Close()
        aa = 1
      Else
        Chk = 5
        While Chk <> 0
          NNo = P_Prf & nnn
          Sno = Tbl & NNo
          If SK_StrSnoExistDAO(Sno, "Sno", "XXX", P_Db) = False Then
            Chk = 0
          Else
            nnn = nnn + 1
          End If
        End While

      End If
      NNo = P_Prf & nnn
      Sno = Tbl & NNo
      strSQL = "Select * from XXX Where Sno = '" & SK_SqlText(Sno) & "'"
      Rs1 = P_Db.OpenRecordset(strSQL, Type:=Dao.RecordsetTypeEnum.dbOpenDynaset, LockEdit:=Dao.LockTypeEnum.dbOptimistic)
      Totrec = Rs1.RecordCount
      If Totrec = 0 Then
        Rs1.AddNew()
        Rs1.Fields("Sno").Value = Sno
        Rs1.Fields("No").Value = NNo
        Rs1.Fields("Name").Value = Tbl
        Rs1.Fields("CL").Value = CL
        If Val(WindowId) > 0 Then
          Rs1.Fields("loggedinuser").Value = pms.LoginOperator
          Rs1.Fields("loggedindatetime").Value = Now
          Rs1.Fields("windowid").Value = WindowId
        End If
        P_SNo = ""
        P_SNo = Rs1.Fields("Date").Name
        If P_SNo.Trim <> "" Then
          Rs1.Fields("Date").Value = Format(Today, "dd/MM/yyyy")
          Rs1.Fields("Time").Value = Format(TimeOfDay, "hh:mm:ss tt")
        End If
        If SK_StrSnoExistDAO(Sno, "Sno", "XXX", P_Db) = False Then
          On Error GoTo Err1
          Rs1.Update(1)
          SK_NewMultiSeriesNoDAO = NNo
          Rs1?.Close()
        Else
          Rs1.CancelUpdate(1)
          Rs1?.Close()
          GoTo Done
        End If
      Else
        Rs1?.Close()
        GoTo Done
      End If
    Else
      Resume Next
    End If
    Exit Function
Err_Renamed:
    Resume Next
  End Function

  ''' <summary>
  ''' Returns True when at least one row of Tbl has Fd equal to P_No compared as text. A dynaset's
  ''' RecordCount is above zero right after opening whenever any row matched. If the query cannot be
  ''' opened, each failing line is resumed past, Rc stays 0, and the result is False.
  ''' </summary>
  Public Function SK_StrSnoExistDAO(ByVal P_No As Object, ByVal Fd As String, ByVal Tbl As String, ByRef P_Db As Dao.Database) As Boolean
    On Error GoTo Err_Renamed
    Dim SQL As String = String.Empty
    Dim Rs As Dao.Recordset
    SQL = "Select *  from " & Tbl & " Where " & Fd & " = '" & SK_SqlText(P_No) & "'"
    Rs = P_Db.OpenRecordset(SQL, Type:=Dao.RecordsetTypeEnum.dbOpenDynaset)
    Dim Rc As Integer = Rs.RecordCount

    If Rc > 0 Then
      SK_StrSnoExistDAO = True
    Else
      SK_StrSnoExistDAO = False
    End If
    Rs.Close()
    Exit Function
Err_Renamed:
    Resume Next
  End Function

  ''' <summary>
  ''' Doubles every single quote so the value can sit inside a quoted SQL literal, for example it's
  ''' becomes it''s.
  ''' </summary>
  Private Function SK_SqlText(ByVal P_Value As Object) As String
    Return Replace(CStr(P_Value), "'", "''")
  End Function
End Module
