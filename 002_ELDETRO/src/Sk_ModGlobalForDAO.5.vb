' Provides two DAO routines for an Access-backed sales module. The first moves the invoice-number
' text box backward or forward on navigation keys, or sets edit rights from the invoice's date. It
' reads the latest date for the prefix series from invmaxno, compares it with the shown invoice's
' date, and passes the result to Sk_SetModifyRights. The second allocates the next integer serial
' for a table and reserves it as a row in table XXX. It first asks gap-finding helpers for a
' number, falls back to the maximum plus one, and retries higher numbers until the reservation row
' inserts.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.Vbe.Interop
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.OleDb
Imports System.Management
Partial Module Sk_ModGlobalForDAO
    ''' <summary>
    ''' Handles a key press in the invoice-number box. Keys 33 and 38 step the number down, 34 and
    ''' 40 step it up, 45 handles insert mode, and any other key looks up the typed invoice and sets
    ''' modify rights. The box text is treated as P_Prf followed by a number.
    ''' </summary>
    Public Function SK_PrevMultiStrSnoDAO_SALE(ByRef asFrm As Object, ByRef KeyCode As Short, ByRef P_Nbox As System.Windows.Forms.TextBox, ByVal P_Prf As String, ByVal Fd1 As String, ByVal Fd2 As String, ByVal Tbl As String, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, Optional ByVal P_Date As Object = Nothing, Optional ByVal Dfd As String = "", Optional ByVal P_Startno As Integer = 0, Optional ByVal P_Insert As Integer = 0, Optional ByVal P_SearchAll As Integer = 0, Optional ByVal OldInvNo As String = "", Optional ByVal asTotalItem As Short = 0) As Object
        On Error GoTo SK
        'P_startno is used in Purchase only so it can be any number for Sale , Extracharge
        'No_rights For Delete Purpose
        Dim TempRights As Boolean
        TempRights = False
        ' The KeyCode returned by Sk_RightsKeyValidate replaces the pressed key, so every branch
        ' below tests the returned value.
        KeyCode = Sk_RightsKeyValidate(P_Nbox.FindForm, KeyCode, TempRights)
        ' pstr is the prefix length that the error handler uses to compare the start of a stored
        ' number with P_Prf.
        Dim pstr As Integer = P_Prf.Trim.Length, BIdx As Integer
        Dim sno As String
        Dim FieldName As String = String.Empty
        Dim tDate As String = String.Empty
        Dim LockDate As String = String.Empty
        Dim Pno As Integer
        Dim LockNo As Integer
        Dim rsMaxDate As Microsoft.Office.Interop.Access.Dao.Recordset

        ' sno carries the prefix, which is looked up as the seriesn of the invmaxno row.
        sno = P_Prf & ""
        BIdx = P_Prf.Trim.Length + 1
        Pno = P_Nbox.Text.Trim.Length

        If P_Prf = "" Then
            LockDate = Val(P_Nbox.Text)
        Else
            LockDate = Val(Mid(P_Nbox.Text.Trim, P_Prf.Length + 1))
        End If

        Dim StrSql As String = String.Empty
        Dim MaxDate As Date
        ' Fetches the latest invoice date recorded for this series; when no row exists, MaxDate
        ' keeps the default Date value and later comparisons use that.
        StrSql = "select maxinvdate from invmaxno where seriesn='" & Replace(sno, "'", "''") & "' and itype='SALE'"

        Dim RsMaxLockDate As Microsoft.Office.Interop.Access.Dao.Recordset
        RsMaxLockDate = P_Db.OpenRecordset(StrSql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If RsMaxLockDate.RecordCount > 0 Then
            MaxDate = RsMaxLockDate.Fields("maxinvdate").Value
        End If
        RsMaxLockDate.Close()

        Dim LQry1 As String = String.Empty, LQry2 As String = String.Empty, LQry3 As String = String.Empty, tIns As Short
        ' Page keys move by 10 numbers, arrow keys by 1.
        If KeyCode = 33 Or KeyCode = 34 Then
            tIns = 10
        Else
            tIns = 1
        End If
        ' Moving down: with P_Prf "S" and box "S25", PageUp gives 15 and Up gives 24. A result
        ' below 1 is clamped, so "S3" with PageUp gives -7, which becomes 1.
        If KeyCode = 33 Or KeyCode = 38 Then
            LQry1 = " desc "
            LQry2 = " < "
            If P_Prf <> "" Then
                ' The number part is the text after the prefix, converted by the assignment to
                ' Integer.
                LockNo = Mid(P_Nbox.Text, Len(P_Prf) + 1, P_Nbox.Text.Length - Len(P_Prf))
            Else
                LockNo = Val(P_Nbox.Text)
            End If
            LQry3 = LockNo - tIns
            If Val(LQry3) < 1 Then LQry3 = 1
        ElseIf KeyCode = 34 Or KeyCode = 40 Then
            LQry2 = " > "
            LQry1 = " asc "
            ' Forward movement does nothing while Command2 shows "&Accept"; the box is left
            ' unchanged.
            If asFrm.Command2.Text = "&Accept" Then Exit Function
            If P_Prf <> "" Then
                LockNo = Mid(P_Nbox.Text, Len(P_Prf) + 1, P_Nbox.Text.Length - Len(P_Prf))
            Else
                LockNo = Val(P_Nbox.Text)
            End If
            LQry3 = LockNo + tIns

        End If
        Dim DbTmp As Object
        If KeyCode = 33 Or KeyCode = 38 Or KeyCode = 34 Or KeyCode = 40 Then
            ' Only PageDown checks that the target exists. It seeks the sale1 index of
            ' pms.Mytable5 for prefix plus number, stepping back one at a time from LockNo+10
            ' until a match or LockNo is reached. From 20, with 21 the highest existing number, it
            ' tries 30, 29 and so on down to 21; with nothing above 20 it ends at 20.
            If KeyCode = 34 Then
                pms.Mytable5.Index = "sale1"
                Dim tval As Integer
                tval = LockNo + tIns
                Do While True
                    If P_Prf.ToUpper <> "" Then
                        pms.Mytable5.Seek("=", P_Prf & LQry3)
                    Else
                        pms.Mytable5.Seek("=", LQry3)
                    End If
                    If pms.Mytable5.NoMatch Then
                        tval = tval - 1
                        LQry3 = tval
                        If tval = LockNo Then
                            Exit Do
                        End If
                    Else
                        Exit Do
                    End If
                Loop
            End If
            ' Writes the new number back to the box with the prefix restored; Up, Down and PageUp
            ' set it without checking that it exists.
            If P_Prf.ToUpper <> "" Then
                P_Nbox.Text = P_Prf & LQry3
            Else
                P_Nbox.Text = LQry3
            End If
        Else
            ' Insert key: when P_Insert is 0, rights are set with mode 1, False, the minimum date
            ' and blank field and table names.
            If KeyCode = 45 Then
                If P_Insert = 0 Then
                    DbTmp = ""
                    Sk_SetModifyRights(P_Nbox.FindForm, 1, False, Date.MinValue, "", "", False)
                End If
            Else
                ' Other keys look up the typed invoice only when a date field name is given; Dfd
                ' must name a column the query selects, invno or invdate.
                If Dfd.Trim <> "" Then
                    Dim msgg As Integer
                    StrSql = "Select invno,invdate From sale  Where invno='" & Replace(RTrim(P_Nbox.Text), "'", "''") & "'"
                    rsMaxDate = P_Db.OpenRecordset(StrSql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    msgg = rsMaxDate.RecordCount
                    If msgg > 0 Then
                        FieldName = rsMaxDate.Fields((If(Dfd, "")) & "").Value
                        tDate = MaxDate
                        ' With TempRights true, mode 1 with True is set only when the invoice date
                        ' equals the series' latest date. A differing date, or TempRights false,
                        ' gives mode 0 with False.
                        If TempRights = True And CDate(FieldName) <> CDate(tDate) Then
                            Sk_SetModifyRights(P_Nbox.FindForm, 0, False, FieldName, Dfd, Tbl, TempRights)
                        ElseIf (TempRights = True And CDate(FieldName) = CDate(tDate)) Then
                            Sk_SetModifyRights(P_Nbox.FindForm, 1, True, FieldName, Dfd, Tbl, TempRights)
                        ElseIf (TempRights = False) Then
                            Sk_SetModifyRights(P_Nbox.FindForm, 0, False, FieldName, Dfd, Tbl, TempRights)
                        End If
                    Else
                        ' An invoice number not found in sale resets rights to mode 0 with the
                        ' minimum date.
                        Sk_SetModifyRights(P_Nbox.FindForm(), 0, False, Date.MinValue, "", "", False)
                    End If
                    rsMaxDate.Close()
                End If
            End If
        End If
        Exit Function
SK:
        ' On error, if rsMaxDate is on a record, its Fd1 value is copied into the box when its
        ' first pstr characters match P_Prf ignoring case, and rights are set as above. With
        ' TempRights true but differing dates, neither the box nor the rights change.
        If rsMaxDate.EOF = False Then
            If Dfd.Trim <> "" Then
                FieldName = rsMaxDate.Fields((If(Dfd, "")) & "").Value
                tDate = MaxDate
                If TempRights = True And CDate(FieldName) = CDate(tDate) Then
                    If rsMaxDate.Fields((If(Fd1, "")) & "").Value.ToString <> "" Then
                        If Left(rsMaxDate.Fields((If(Fd1, "")) & "").Value, pstr).ToUpper = P_Prf.ToUpper Then
                            P_Nbox.Text = rsMaxDate.Fields((If(Fd1, "")) & "").Value
                        End If
                    End If
                    Sk_SetModifyRights(P_Nbox.FindForm, 1, True, FieldName, Dfd, Tbl, TempRights)
                Else
                    If TempRights = False Then
                        If rsMaxDate.Fields((If(Fd1, "")) & "").Value.ToString <> "" Then
                            If Left(rsMaxDate.Fields((If(Fd1, "")) & "").Value, pstr).ToUpper = P_Prf.ToUpper Then
                                P_Nbox.Text = rsMaxDate.Fields((If(Fd1, "")) & "").Value
                            End If
                        End If
                        Sk_SetModifyRights(P_Nbox.FindForm, 0, False, FieldName, Dfd, Tbl, TempRights)
                    End If
                End If
            Else
                If rsMaxDate.Fields((If(Fd1, "")) & "").Value.ToString <> "" Then
                    If Left(rsMaxDate.Fields((If(Fd1, "")) & "").Value, pstr).ToUpper = P_Prf.ToUpper Then
                        P_Nbox.Text = rsMaxDate.Fields((If(Fd1, "")) & "").Value
                    End If
                End If
            End If
        End If
        rsMaxDate.Close()
    End Function
    ''' <summary>
    ''' Returns the next integer serial for Tbl after a successful Update of a reservation row in
    ''' XXX. That row is keyed Sno = Tbl &amp; number and holds the number, the table name, the
    ''' computer name and the current date and time.
    ''' </summary>
    Public Function SK_NewMultiIntSNoDAO(ByVal Fd As String, ByVal Tbl As String, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, Optional ByVal P_Date As Object = Nothing, Optional ByVal Dfd As String = "") As Object
        ' Until a later On Error, any error continues at the next statement through
        ' Err_SK_NewSNo2.
        On Error GoTo Err_SK_NewSNo2
        Dim sno As String
        Dim NoEx As Integer
        Dim FieldName As String = String.Empty

        Dim ComputerName As String
        Dim Str1 As String = String.Empty
        Dim SnoMax As Integer = 0
        Dim TmpStr1 As String = String.Empty
        Dim DfdDate As Date
        Dim Flg1 As Integer
        Dim rsTmp As Microsoft.Office.Interop.Access.Dao.Recordset
        ComputerName = My.Computer.Name
        ' With a date field and a valid P_Date, the latest date stored in Tbl replaces P_Date when
        ' it is later, and SK_MissingIntSnoDAO searches for a gap with that date. Without a date
        ' field, SK_MissingIntSnoDAOWD is asked instead.
        If Dfd.Trim <> "" Then
            If IsDate(P_Date) = True Then
                Str1 = "Select Max(" & Dfd & ") as Sdate1 From " & Tbl & "" & ""
                rsTmp = P_Db.OpenRecordset(Str1)
                If rsTmp.Fields("Sdate1").Value.ToString <> "" Then
                    DfdDate = Format(rsTmp.Fields("Sdate1").Value, "dd/MM/yyyy")
                End If
                rsTmp.Close()
                If IsDate(DfdDate) = True Then
                    If DfdDate > CDate(P_Date) Then
                        P_Date = DfdDate
                    End If
                End If
                If Val(SnoMax) = 0 Then
                    SnoMax = SK_MissingIntSnoDAO(P_Date, Dfd, Fd, Tbl, P_Db)
                End If

            End If
        Else
            If Val(SnoMax) = 0 Then
                SnoMax = SK_MissingIntSnoDAOWD(Fd, Tbl, P_Db)
            End If
        End If
        ' Zero from the helpers means no gap. The number then becomes the highest numeric Fd value
        ' plus one, and Flg1 = 1 marks that this fallback was used. A highest value of 41 with Tbl
        ' "INV" gives 42 and sno "INV42"; an empty table gives 1.
        If SnoMax = 0 Then

            TmpStr1 = "Select max(val(" & Fd & ")) as sv From " & Tbl & ""
            rsTmp = P_Db.OpenRecordset(TmpStr1, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rsTmp.Fields(0).Value.ToString <> "" Then
                SnoMax = rsTmp.Fields(0).Value
            Else
                SnoMax = 0
            End If
            SnoMax = SnoMax + 1
            rsTmp.Close()
            Flg1 = 1
        End If

        sno = Tbl & CStr(SnoMax)

        Dim msg As Integer

        ' A reservation row is added only when XXX has no row for this sno.
        Dim tstrsql = "Select * from XXX Where Sno = '" & sno & "'"

        rsTmp = P_Db.OpenRecordset(tstrsql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        msg = rsTmp.RecordCount
        Dim tfield As String = ""
        If msg = 0 Then
            rsTmp.AddNew()
            rsTmp.Fields("Sno").Value = sno
            rsTmp.Fields("No").Value = SnoMax
            rsTmp.Fields("Name").Value = Tbl
            rsTmp.Fields("CL").Value = ComputerName
            tfield = ""
            tfield = rsTmp.Fields("Date").Name
            ' Date and Time are filled only when the Date field's name is non-blank.
            If tfield.Trim <> "" Then
                rsTmp.Fields("Date").Value = Format(Today, "dd/MM/yyyy")
                rsTmp.Fields("Time").Value = Format(TimeOfDay, "hh:mm:ss tt")
            End If
            ' XXX is rechecked just before Update. From here on, a failed Update goes to
            ' Err_SK_NewSNo1 instead of being resumed.
            If SK_StrSnoExistDAO(sno, "Sno", "XXX", P_Db) = False Then
                On Error GoTo Err_SK_NewSNo1
                rsTmp.Update()
                SK_NewMultiIntSNoDAO = SnoMax
                rsTmp.Close()
                Exit Function
            Else
                rsTmp.CancelUpdate()
                rsTmp.Close()
            End If
        Else
            rsTmp.Close()
        End If
' Reached by falling through after a failed first attempt, or by GoTo after a later one. A number
' from a gap helper (Flg1 = 0) is replaced once by the maximum plus one. Otherwise numbers are
' tried upward from SnoMax+1 until XXX has no row for Tbl & number: INV42 taken and INV43 free
' gives 43.
Err_SK_NewSNo:
        If Val(Flg1) = 0 Then
            Dim strSql10 As String = ""
            strSql10 = ("Select max(val(" & Fd & ")) as sv From " & Tbl & "") & ""
            rsTmp = P_Db.OpenRecordset(strSql10)
            If rsTmp.Fields(0).Value.ToString <> "" Then
                SnoMax = rsTmp.Fields(0).Value
            Else
                SnoMax = 0
            End If

            SnoMax = SnoMax + 1
            rsTmp.Close()
            Flg1 = 1
        Else
            NoEx = 5
            SnoMax = SnoMax + 1
            Do While NoEx <> 0
                sno = Tbl & CStr(SnoMax)
                If Not SK_StrSnoExistDAO(sno, "Sno", "XXX", P_Db) Then
                    NoEx = 0
                Else
                    SnoMax = SnoMax + 1
                End If
            Loop
        End If
        ' Repeats the reservation with the new number. An existing row or a positive recheck jumps
        ' back to Err_SK_NewSNo for a higher number, so attempts continue until an insert
        ' succeeds.
        sno = Tbl & CStr(SnoMax)

        Dim str11, tfield1 As String
        str11 = ""
        str11 = "Select * from XXX Where Sno = '" & sno & "'"

        rsTmp = P_Db.OpenRecordset(str11, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        msg = rsTmp.RecordCount
        If msg = 0 Then
            rsTmp.AddNew()
            rsTmp.Fields("Sno").Value = sno
            rsTmp.Fields("No").Value = SnoMax
            rsTmp.Fields("Name").Value = Tbl
            rsTmp.Fields("CL").Value = ComputerName
            tfield1 = ""
            tfield1 = rsTmp.Fields("Date").Name
            If tfield1.Trim <> "" Then
                rsTmp.Fields("Date").Value = Format(Today, "dd/MM/yyyy")
                rsTmp.Fields("Time").Value = Format(TimeOfDay, "hh:mm:ss tt")
            End If
            If SK_StrSnoExistDAO(sno, "Sno", "XXX", P_Db) = False Then
                On Error GoTo Err_SK_NewSNo1
                rsTmp.Update()
                SK_NewMultiIntSNoDAO = SnoMax
                rsTmp.Close()
                Exit Function
            Else
                rsTmp.CancelUpdate()
                rsTmp.Close()
                GoTo Err_SK_NewSNo
            End If
        Else
            rsTmp.Close()
            GoTo Err_SK_NewSNo
        End If
Err_SK_NewSNo1:
        ' Error 3022 is the DAO duplicate-key error, raised here when Update collides on Sno. The
        ' pending row is cancelled and a new number is chosen as in Err_SK_NewSNo, except that the
        ' upward search starts at SnoMax itself.
        If Err.Number = "3022" Then
            rsTmp.CancelUpdate()
            rsTmp.Close()
            If Val(Flg1) = 0 Then

                Dim strSql18 As String = ""
                strSql18 = ("Select max(val(" & Fd & ")) as sv From " & Tbl & "") & ""
                rsTmp = P_Db.OpenRecordset(strSql18)
                If rsTmp.Fields(0).Value.ToString <> "" Then
                    SnoMax = rsTmp.Fields(0).Value
                Else
                    SnoMax = 0
                End If

                SnoMax = SnoMax + 1
                rsTmp.Close()
                Flg1 = 1
            Else
                NoEx = 5

                Do While NoEx <> 0
                    sno = Tbl & CStr(SnoMax)
                    If Not SK_StrSnoExistDAO(sno, "Sno", "XXX", P_Db) Then
                        NoEx = 0
                    Else
                        SnoMax = SnoMax + 1
                    End If
                Loop
            End If
            sno = Tbl & CStr(SnoMax)
            Dim str18tfield1 As String
            str18tfield1 = "Select * from XXX Where Sno = '" & sno & "'" + ""

            rsTmp = P_Db.OpenRecordset(str18tfield1, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            msg = rsTmp.RecordCount
            If msg = 0 Then
                rsTmp.AddNew()
                rsTmp.Fields("Sno").Value = sno
                rsTmp.Fields("No").Value = SnoMax
                rsTmp.Fields("Name").Value = Tbl
                rsTmp.Fields("CL").Value = ComputerName
                tfield1 = ""
                tfield1 = rsTmp.Fields("Date").Name
                If tfield1.Trim <> "" Then
                    rsTmp.Fields("Date").Value = Format(Today, "dd/MM/yyyy")
                    rsTmp.Fields("Time").Value = Format(TimeOfDay, "hh:mm:ss tt")
                End If
                If SK_StrSnoExistDAO(sno, "Sno", "XXX", P_Db) = False Then
                    On Error GoTo Err_SK_NewSNo1
                    rsTmp.Update()
                    SK_NewMultiIntSNoDAO = SnoMax
                    rsTmp.Close()
                    Exit Function
                Else
                    rsTmp.CancelUpdate()
                    rsTmp.Close()
                    GoTo Err_SK_NewSNo
                End If
            Else
                rsTmp.Close()
                GoTo Err_SK_NewSNo
            End If

        End If
        ' Errors other than 3022 resume after the failing statement.
        Resume Next
Err_SK_NewSNo2:
        ' Errors raised before the first Update attempt continue at the statement after the one
        ' that failed.
        Resume Next
    End Function
End Module
