' Manages a lock table named XXX in which one row, keyed by a table name joined to the number
' typed into a TextBox, records which computer (CL) and which window hold that number.
' SK_SavemultiStrSnoDAO inserts the row when no row for that key exists yet.
' Sk_MultiStrNoCreatableDAO and its simpler variant Sk_MultiStrNoCreatableDAO_1 return False and
' report the holder when another computer or window owns the key. When a lock held by another
' computer is from an earlier day or is more than two hours away from its stored time, they delete
' that row and call SK_SavemultiStrSnoDAO to take the lock.
Imports Microsoft.Office.Interop.Access

Partial Module Sk_ModGlobalForDAO


    Function SK_SavemultiStrSnoDAO(ByRef P_Nbox As TextBox, ByVal Fd1 As String, ByVal Tbl As String,
                                  ByRef P_Db As Dao.Database, Optional asWindowID As String = "")
        ' Until the insert starts, any error resumes at the next statement instead of ending the
        ' call.
        On Error GoTo L1
        '******** This Function is used to save Multiple TextBox Values into 
        '         Single Sno(e.g Trans1) or Class No(e.g Trans2)

        Dim P_Cl As String = My.Computer.Name
        ' The lock key joins the table name directly to the trimmed text. For example, "[orderin]"
        ' and " 15 " give "[orderin]15".
        Dim sName As String = Tbl + P_Nbox.Text.Trim

        If String.IsNullOrWhiteSpace(P_Nbox.Text) Then Return False


        Dim sSql As String, sSql2 As String
        ' Sk_SqlTextDAO doubles single quotes so the value can sit inside a quoted SQL literal.
        ' For example, O'Neil becomes O''Neil.
        Dim sNameSql As String = Sk_SqlTextDAO(sName)

        ' When a window ID is given, the lookup also filters on windowid, so a row for the same
        ' key held by another window is not found here.
        If String.IsNullOrWhiteSpace(asWindowID) Then
            sSql = $"SELECT Sno FROM XXX WHERE Sno = '{sNameSql}'"
        Else
            sSql = $"SELECT Sno FROM XXX WHERE Sno = '{sNameSql}' AND windowid = '{Sk_SqlTextDAO(asWindowID.Trim)}'"
        End If

        Dim dT As DataTable = KbModCommonForAll.pmsFillDataTable(sSql, "")

        If dT.Rows.Count = 0 Then

            ' From here on, any failure while building or running the insert jumps to L0 instead
            ' of resuming.
            On Error GoTo L0

            Dim sql As New System.Text.StringBuilder()

            sql.Append("INSERT INTO XXX (Sno, [No], [Name], CL")
            ' Append additional columns if they exist in the DataTable
            If dT.Columns.Contains("Date") Then sql.Append(", Date")
            ' Each optional column is added to the column list only when the lookup's DataTable
            ' exposes a column of that name. The value list further down must add its values under
            ' the same conditions and in the same order.
            If dT.Columns.Contains("Time") Then sql.Append(", Time")
            If dT.Columns.Contains("loggedinuser") Then sql.Append(", loggedinuser")
            If dT.Columns.Contains("windowid") Then sql.Append(", windowid")
            sql.Append(") VALUES (")

            sql.Append($"'{sNameSql}', '{Sk_SqlTextDAO(P_Nbox.Text.Trim)}', '{Sk_SqlTextDAO(Tbl)}', '{Sk_SqlTextDAO(P_Cl)}'")

            ' Append values for the additional columns if they exist in the DataTable
            If dT.Columns.Contains("Date") Then sql.Append($", '{Format(Now.Date, "dd/MM/yyyy")}'")
            ' The date is written as dd/MM/yyyy text and the time as 12-hour text with AM/PM.
            If dT.Columns.Contains("Time") Then sql.Append($", '{Format(Now, "hh:mm:ss tt")}'")
            If dT.Columns.Contains("loggedinuser") Then sql.Append($", '{Sk_SqlTextDAO(pms.LoginOperator)}'")
            If dT.Columns.Contains("windowid") Then sql.Append($", '{Sk_SqlTextDAO(asWindowID)}'")

            sql.Append(")")

            ' This re-check counts rows by key alone, without the window filter. A row already
            ' held by another window therefore stops the insert even though the filtered lookup
            ' above found nothing.
            sSql2 = $"SELECT COUNT(*) FROM XXX WHERE Sno='{sNameSql}'"

            Dim isCnt As Integer = KbModCommonForAll.pmsGetScalar(sSql2)
            If isCnt = 0 Then
                Dim iCount As Integer = KbModCommonForAll.pmsRunSQLQuery(sql.ToString, "")
                If Not iCount > 0 Then Return True
            End If

        Else
            ' An existing row for this key and window counts as success.
            Return True
        End If
        Return True
L0:
        ' Error 3022 is the duplicate-key error in Access/DAO, raised when another session inserts
        ' the same key first. Both branches report success.
        If Err.Number = 3022 Then
            Return True
        Else
            Return True
        End If

L1:
        Resume Next

    End Function

    Private Function Sk_SqlTextDAO(ByVal value As String) As String
        ' A Nothing value becomes an empty literal, so callers can pass unset strings.
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

    Private Function FieldExists(ByVal rs As Dao.Recordset, ByVal fieldName As String) As Boolean
        ' Reading the Name of a missing field raises an error. Resume Next lets the error number
        ' show whether the field exists, and Err.Clear keeps that error from reaching the caller.
        On Error Resume Next
        Dim fieldNameTemp As Object = rs.Fields(fieldName).Name
        FieldExists = (Err.Number = 0)
        Err.Clear()
    End Function


    Function Sk_MultiStrNoCreatableDAO(ByRef P_Nbox As TextBox, ByVal P_Fd1 As String, ByVal P_Fd2 As String,
                                       ByVal P_Tbl As String, ByRef P_Db As Dao.Database, ByRef P_Cl As Object,
                                       Optional P_MTbl As String = "", Optional winID As String = "") As Boolean

        On Error GoTo L0


        Dim mSno As String = String.Empty, mCnt As Integer
        Dim R_Orderin As Dao.Recordset
        Dim StrSno As String = ""
        Dim MyPc As String = ""
        Dim ssC As Object = Nothing
        Dim strQ1 As String = String.Empty, strQ2 As String = String.Empty

        MyPc = My.Computer.Name
        ' The default result is True, meaning the number may be used. Only a lock held by another
        ' computer or window turns it False, with P_Cl set to the holder.
        Sk_MultiStrNoCreatableDAO = True
        If P_Nbox.Text.Trim = "" Then 'Required Fields are not filled
            ' Blank input sets P_Cl to Nothing and allows creation.
            P_Cl = ssC
            Sk_MultiStrNoCreatableDAO = True
            Exit Function
        End If

        ' When a master table is supplied, the existence check runs against it instead of P_Tbl.
        If P_MTbl.Trim <> "" Then
            strQ2 = "Select * From  " & P_MTbl & " Where " & P_Fd1 & " = '" & Sk_SqlTextDAO(P_Nbox.Text) & "'"
        Else
            If P_Tbl = "[orderin]" And P_Fd1 = "Sno" Then
                Dim nSno As Decimal
                ' For [orderin].Sno, numeric text is compared as a number written in invariant
                ' form. For example, "1e3" parses to 1000, giving "Sno = 1000".
                If Decimal.TryParse(P_Nbox.Text.Trim, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, nSno) Then
                    strQ2 = "Select * From  " & P_Tbl & " Where " & P_Fd1 & " = " & nSno.ToString(Globalization.CultureInfo.InvariantCulture) & ""
                Else
                    strQ2 = "Select * From  " & P_Tbl & " Where " & P_Fd1 & " = '" & Sk_SqlTextDAO(P_Nbox.Text) & "'"
                End If
            Else
                strQ2 = "Select * From  " & P_Tbl & " Where " & P_Fd1 & " = '" & Sk_SqlTextDAO(P_Nbox.Text) & "'"
            End If
        End If


        R_Orderin = P_Db.OpenRecordset(strQ2, Dao.RecordsetTypeEnum.dbOpenDynaset)
        ' Only whether the count is zero matters. Right after a dynaset opens, DAO reports 0 when
        ' it is empty and at least 1 otherwise.
        mCnt = R_Orderin.RecordCount
        R_Orderin.Close()


        ' The number is not yet in the target table, so the only possible conflict is an existing
        ' lock row.
        If mCnt = 0 Then

            mSno = P_Tbl & P_Nbox.Text
            StrSno = "Select * From  XXX Where Sno = '" & Sk_SqlTextDAO(mSno) & "'"
            R_Orderin = P_Db.OpenRecordset(StrSno, Dao.RecordsetTypeEnum.dbOpenDynaset)
            mCnt = R_Orderin.RecordCount

            If mCnt > 0 Then
                If R_Orderin.Fields("CL").Value.ToString <> "" Then
                    ssC = R_Orderin.Fields("CL").Value
                End If

                ' If the lock table has no windowid column, this read fails and is skipped.
                ' lockedWinID then stays Nothing, which VB compares as equal to "", so the window
                ' check is skipped too.
                Dim lockedWinID As String = R_Orderin.Fields("windowid").Value.ToString

                If ssC.ToString.Trim <> MyPc.Trim Then
                    P_Cl = ssC
                    Sk_MultiStrNoCreatableDAO = False
                Else
                    ' A lock on this same computer still blocks when both window IDs are known and
                    ' differ. The caller gets the holder's name with " In other window." appended.
                    If winID.Trim <> "" And lockedWinID <> "" Then
                        If lockedWinID <> winID Then
                            P_Cl = ssC
                            P_Cl = ssC & " In other window."
                            Sk_MultiStrNoCreatableDAO = False
                        End If
                    End If
                End If

            End If
            R_Orderin.Close()

        Else
            mSno = P_Tbl & P_Nbox.Text
            strQ1 = "Select * From  XXX Where Sno = '" & Sk_SqlTextDAO(mSno) & "'"
            R_Orderin = P_Db.OpenRecordset(strQ1, Dao.RecordsetTypeEnum.dbOpenDynaset)
            mCnt = R_Orderin.RecordCount

            If mCnt > 0 Then

                Dim lockedWinID As String = R_Orderin.Fields("windowid").Value.ToString

                If R_Orderin.Fields("CL").Value.ToString <> "" Then
                    ssC = R_Orderin.Fields("CL").Value
                End If

                Dim mtDat As Date, mtTim As Date, mBTim As Date, maTim As Date


                If ssC.ToString.Trim <> MyPc.Trim Then
                    mtDat = R_Orderin.Fields("Date").Value
                    mtTim = R_Orderin.Fields("Time").Value
                    ' The two bounds define a window from two hours before to two hours after the
                    ' stored lock time. For example, a lock at 10:00 today blocks between 08:00
                    ' and 12:00.
                    mBTim = DateAdd(DateInterval.Hour, -2, mtTim) 'Date Variable for Record Locking Off   -------- 
                    maTim = DateAdd(DateInterval.Hour, 2, mtTim) 'Date Variable for Record Locking Off   

                    If mtDat = Today Then
                        ' The current time of day and both bounds are compared as formatted text.
                        If Format(TimeOfDay, "hh:mm:ss") > Format(mBTim.TimeOfDay, "hh:mm:ss") And Format(TimeOfDay, "hh:mm:ss") < Format(maTim, "hh:mm:ss") Then
                            P_Cl = ssC
                            Sk_MultiStrNoCreatableDAO = False
                        Else
                            ' A lock from another computer that is outside today's window, or from
                            ' an earlier day, is removed. The lock is then re-saved for this
                            ' computer without a window ID.
                            R_Orderin.Delete()

                            If SK_SavemultiStrSnoDAO(P_Nbox, P_Fd1, P_Tbl, P_Db) = True Then Sk_MultiStrNoCreatableDAO = True
                        End If
                    Else
                        R_Orderin.Delete()

                        If SK_SavemultiStrSnoDAO(P_Nbox, P_Fd1, P_Tbl, P_Db) = True Then Sk_MultiStrNoCreatableDAO = True
                    End If

                Else

                    '' If mySno in other window
                    If winID.Trim <> "" And lockedWinID <> "" Then
                        If lockedWinID <> winID Then
                            P_Cl = ssC
                            P_Cl = ssC & " In other window."
                            Sk_MultiStrNoCreatableDAO = False
                        End If
                    End If

                End If

            End If
            R_Orderin.Close()

        End If

        Exit Function
' Any error in the function resumes at the next statement, so a failed read or query leaves the
' current result value in place.
L0:

        Resume Next
    End Function


    ''' <summary>
    ''' Does the same check as Sk_MultiStrNoCreatableDAO without a master table or window checks.
    ''' Because P_Cl is passed ByVal, its assignments here do not reach the caller.
    ''' </summary>
    Function Sk_MultiStrNoCreatableDAO_1(ByRef P_Nbox As TextBox, ByVal P_Fd1 As String, ByVal P_Fd2 As String, ByVal P_Tbl As String, ByRef P_Db As Dao.Database, ByVal P_Cl As Object) As Boolean


        '' In this Function we simplify the validation with conditon Where Fd1 = Multistring and Fd2 = Multistringclass

        On Error GoTo L0


        Dim mSno As String = String.Empty, mCnt As Integer
        Dim R_Orderin As Dao.Recordset
        Dim MyPc As String = ""
        Dim ssC As String = ""
        Dim strQ1 As String = String.Empty, strQ2 As String = String.Empty

        ' The local computer name comes from pms.ComputerName rather than My.Computer.Name.
        MyPc = pms.ComputerName
        Sk_MultiStrNoCreatableDAO_1 = True
        If P_Nbox.Text.Trim = "" Then 'Required Fields are not filled
            ' Unlike the main variant, blank input returns False.
            Sk_MultiStrNoCreatableDAO_1 = False
            Exit Function
        End If


        strQ1 = "Select * From  " & P_Tbl & " Where " & P_Fd1 & " = '" & Sk_SqlTextDAO(P_Nbox.Text) & "'"

        R_Orderin = P_Db.OpenRecordset(strQ1, Dao.RecordsetTypeEnum.dbOpenDynaset)
        mCnt = R_Orderin.RecordCount
        R_Orderin.Close()


        If mCnt = 0 Then

            mSno = P_Tbl & P_Nbox.Text
            strQ2 = "Select * From  XXX Where Sno = '" & Sk_SqlTextDAO(mSno) & "'"
            R_Orderin = P_Db.OpenRecordset(strQ2, Dao.RecordsetTypeEnum.dbOpenDynaset)
            mCnt = R_Orderin.RecordCount

            If mCnt > 0 Then
                If R_Orderin.Fields("CL").Value.ToString <> "" Then
                    ssC = R_Orderin.Fields("CL").Value
                End If
                If ssC.ToString.Trim <> MyPc.Trim Then
                    P_Cl = ssC
                    Sk_MultiStrNoCreatableDAO_1 = False
                End If
            End If
            R_Orderin.Close()

        Else
            mSno = P_Tbl & P_Nbox.Text
            strQ1 = "Select * From  XXX Where Sno = '" & Sk_SqlTextDAO(mSno) & "'"
            R_Orderin = P_Db.OpenRecordset(strQ1, Dao.RecordsetTypeEnum.dbOpenDynaset)
            mCnt = R_Orderin.RecordCount

            If mCnt > 0 Then
                If R_Orderin.Fields("CL").Value.ToString <> "" Then
                    ssC = R_Orderin.Fields("CL").Value
                End If
                If ssC.ToString.Trim <> MyPc.Trim Then
                    Dim mtDat As Date, mtTim As Date, mBTim As Date, maTim As Date
                    mtDat = R_Orderin.Fields("Date").Value
                    mtTim = R_Orderin.Fields("Time").Value
                    mBTim = DateAdd(DateInterval.Hour, -2, mtTim) 'Date Variable for Record Locking Off   -------- 
                    maTim = DateAdd(DateInterval.Hour, 2, mtTim) 'Date Variable for Record Locking Off   
                    If mtDat = Today Then
                        ' Here the time comparison uses Date values directly rather than formatted
                        ' text.
                        If TimeOfDay > mBTim And TimeOfDay < maTim Then
                            P_Cl = ssC
                            Sk_MultiStrNoCreatableDAO_1 = False
                        Else
                            R_Orderin.Delete()

                            ' The re-save passes no window ID, so the new lock row carries none.
                            If SK_SavemultiStrSnoDAO(P_Nbox, P_Fd1, P_Tbl, P_Db) = True Then Sk_MultiStrNoCreatableDAO_1 = True
                        End If
                    Else
                        R_Orderin.Delete()

                        If SK_SavemultiStrSnoDAO(P_Nbox, P_Fd1, P_Tbl, P_Db) = True Then Sk_MultiStrNoCreatableDAO_1 = True
                    End If
                End If
            End If
            R_Orderin.Close()

        End If

        Exit Function
' As above, every error resumes at the next statement.
L0:

        Resume Next
    End Function

End Module
