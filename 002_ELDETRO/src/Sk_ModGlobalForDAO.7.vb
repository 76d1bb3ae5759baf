' Checks whether a serial number typed into a text box may be used by this computer, and steps a
' text box through neighbouring serial numbers from the keyboard, using DAO queries on an Access
' database. The two availability checks first look for the number in the data table. They then
' look in table XXX for a claim row keyed by table name plus number, whose CL field holds the
' claiming computer. A claim by another computer made today within two hours blocks the number; an
' older one is deleted and re-saved through SK_SavemultiIntSnoDAO. The navigation routine moves
' the number on arrow and page keys, issues a new one on Insert, and sets edit rights on the
' parent form through Sk_DateWiseRightsDAO and Sk_SetModifyRights.
Imports Microsoft.Office.Interop.Access
Imports Microsoft.Office.Interop.Access.Dao
Partial Module Sk_ModGlobalForDAO

    ''' <summary>
    ''' Returns True when the number in P_Nbox may be used here, and False when another computer
    ''' holds it or the box value is not positive. A non-blank P_MTbl replaces P_Tbl only for the
    ''' existence check; the claim key and the re-save still use P_Tbl. P_Fd2 is not read.
    ''' </summary>
    Public Function Sk_MultiIntNoCreatableDAO_user17_170918(ByRef P_Nbox As TextBox, ByVal P_Fd1 As String, ByVal P_Fd2 As String, ByVal P_Tbl As String, ByRef P_Db As Dao.Database, ByVal P_Cl As Object, Optional ByVal P_MTbl As String = "") As Boolean
        ' Any runtime error resumes at the next statement, so a failed query leaves the result as
        ' last set, which is True by default.
        On Error GoTo err_Renamed
        Dim FStr As String = ""
        Dim Tb As String = "", Rs As DAO.Recordset
        Dim m_cl As String = "", RecCl As String = "", Dt1, Dt2, Dt3, Dt4 As Date

        Dim strsql1 As String = "", strsql2 As String = ""
        ' This name is compared with CL to tell this computer's claims from those of other
        ' computers.
        m_cl = pms.ComputerName
        Sk_MultiIntNoCreatableDAO_user17_170918 = True
        ' Val reads leading digits, so "12A" gives 12 and "abc" gives 0, which takes the False
        ' branch at the end.
        If Val(P_Nbox.Text) > 0 Then
            If P_MTbl.Trim <> "" Then
                ' The number is placed unquoted, so P_Fd1 is compared as a numeric column.
                FStr = "Select * From  " & P_MTbl & " Where " & P_Fd1 & " = (" & Val(P_Nbox.Text) & ")"
            Else
                FStr = "Select * From  " & P_Tbl & " Where " & P_Fd1 & " = (" & Val(P_Nbox.Text) & ")"

            End If

            Rs = P_Db.OpenRecordset(FStr, RecordsetTypeEnum.dbOpenDynaset)
            ' On a freshly opened dynaset RecordCount counts only rows reached so far, but it is
            ' nonzero whenever any row matches, which is all this test needs.
            Dim Rcord = Rs.RecordCount
            Rs.Close()
            If Rcord = 0 Then
                ' The claim key is the table name followed by the box text, e.g. table "Bill" and
                ' text "25" give "Bill25"; quotes are doubled in the query.
                Tb = P_Tbl & P_Nbox.Text
                strsql1 = "Select * From  XXX Where Sno = '" & Replace(Tb, "'", "''") & "'"
                Rs = P_Db.OpenRecordset(strsql1, RecordsetTypeEnum.dbOpenDynaset)
                Dim y = Rs.RecordCount
                If y > 0 Then
                    ' A null CL gives "" from ToString, so RecCl stays empty and counts as another
                    ' computer's claim unless the computer name is blank too.
                    If Rs.Fields("CL").Value.ToString() <> "" Then
                        RecCl = Rs.Fields("CL").Value
                    End If
                    ' When the number is not yet in the table, a claim by another computer blocks
                    ' it whatever its age.
                    If RecCl.Trim() <> m_cl.Trim() Then
                        P_Cl = RecCl
                        Sk_MultiIntNoCreatableDAO_user17_170918 = False
                    End If
                End If
                Rs.Close()
            Else
                Tb = P_Tbl & P_Nbox.Text
                strsql2 = "Select * From  XXX Where Sno = '" & Replace(Tb, "'", "''") & "'"
                Rs = P_Db.OpenRecordset(strsql2, RecordsetTypeEnum.dbOpenDynaset)
                Dim y = Rs.RecordCount
                If y > 0 Then
                    If Rs.Fields("CL").Value.ToString() <> "" Then
                        RecCl = Rs.Fields("CL").Value
                    End If

                    If RecCl.Trim() <> m_cl.Trim() Then
                        ' When the number already exists, another computer's claim is judged by
                        ' its age.
                        Dt1 = Rs.Fields("Date").Value
                        Dt2 = Rs.Fields("Time").Value
                        ' The window is Time plus or minus two hours: a claim at 10:00 blocks from
                        ' 08:00 to 12:00 today, while at 13:00, or on any earlier date, it is
                        ' replaced.
                        Dt3 = DateAdd(DateInterval.Hour, -2, Dt2)
                        Dt4 = DateAdd(DateInterval.Hour, 2, Dt2)
                        If Dt1 = Today Then
                            If TimeOfDay > Dt3 And TimeOfDay < Dt4 Then
                                P_Cl = RecCl
                                Sk_MultiIntNoCreatableDAO_user17_170918 = False
                            Else
                                ' The stale claim row is removed first, then SK_SavemultiIntSnoDAO
                                ' records a new claim for this number.
                                Rs.Delete()
                                If SK_SavemultiIntSnoDAO(P_Nbox, P_Fd1, P_Tbl, P_Db, "") = True Then
                                    Sk_MultiIntNoCreatableDAO_user17_170918 = True
                                End If
                            End If
                        Else
                            Rs.Delete()
                            If SK_SavemultiIntSnoDAO(P_Nbox, P_Fd1, P_Tbl, P_Db, "") = True Then
                                Sk_MultiIntNoCreatableDAO_user17_170918 = True
                            End If
                        End If
                    End If
                End If
                ' A claim whose CL matches this computer leaves the result True with nothing
                ' changed.
                Rs.Close()
            End If
        Else
            ' Zero, negative or non-numeric text can never be claimed.
            Sk_MultiIntNoCreatableDAO_user17_170918 = False
        End If
        Exit Function
err_Renamed:
        Resume Next
    End Function
    ''' <summary>
    ''' Same check as the function above, but it finds the number by comparing VAL of the field with
    ''' the text as a string literal, and has no alternative table.
    ''' </summary>
    Public Function Sk_MultiIntNoCreatableDAO_1(ByRef P_Nbox As TextBox, ByVal P_Fd1 As String, ByVal P_Fd2 As String, ByVal P_Tbl As String, ByRef P_Db As Dao.Database, ByVal P_Cl As Object) As Boolean
        On Error GoTo err_Renamed
        Dim FStr As String = ""
        Dim Tb As String = "", Rs As DAO.Recordset
        Dim m_cl As String = "", RecCl As String = "", Dt1, Dt2, Dt3, Dt4 As Date

        Dim strsql1 As String = "", strsql2 As String = ""
        m_cl = pms.ComputerName
        Sk_MultiIntNoCreatableDAO_1 = True
        If Val(P_Nbox.Text) > 0 Then
            ' For text 25 the condition reads VAl(field) = '25', with any quotes in the text
            ' doubled.
            FStr = "Select * From  " & P_Tbl & " Where VAl(" & P_Fd1 & ") = '" & Replace(P_Nbox.Text, "'", "''") & "'"
            Rs = P_Db.OpenRecordset(FStr, RecordsetTypeEnum.dbOpenDynaset)
            Dim Rcord = Rs.RecordCount
            Rs.Close()
            If Rcord = 0 Then
                Tb = P_Tbl & P_Nbox.Text
                strsql1 = "Select * From  XXX Where Sno = '" & Replace(Tb, "'", "''") & "'"
                Rs = P_Db.OpenRecordset(strsql1, RecordsetTypeEnum.dbOpenDynaset)
                Dim y = Rs.RecordCount
                If y > 0 Then
                    If Rs.Fields("CL").Value.ToString() <> "" Then
                        RecCl = Rs.Fields("CL").Value
                    End If
                    If RecCl.Trim() <> m_cl.Trim() Then
                        P_Cl = RecCl
                        Sk_MultiIntNoCreatableDAO_1 = False
                    End If
                End If
                Rs.Close()
            Else
                Tb = P_Tbl & P_Nbox.Text
                strsql2 = "Select * From  XXX Where Sno = '" & Replace(Tb, "'", "''") & "'"
                Rs = P_Db.OpenRecordset(strsql2, RecordsetTypeEnum.dbOpenDynaset)
                Dim y = Rs.RecordCount
                If y > 0 Then
                    If Rs.Fields("CL").Value.ToString() <> "" Then
                        RecCl = Rs.Fields("CL").Value
                    End If
                    If RecCl.Trim() <> m_cl.Trim() Then
                        Dt1 = Rs.Fields("Date").Value
                        Dt2 = Rs.Fields("Time").Value
                        Dt3 = DateAdd(DateInterval.Hour, -2, Dt2)
                        Dt4 = DateAdd(DateInterval.Hour, 2, Dt2)
                        If Dt1 = Today Then
                            If TimeOfDay > Dt3 And TimeOfDay < Dt4 Then
                                P_Cl = RecCl
                                Sk_MultiIntNoCreatableDAO_1 = False
                            Else
                                Rs.Delete()
                                If SK_SavemultiIntSnoDAO(P_Nbox, P_Fd1, P_Tbl, P_Db, "") = True Then
                                    Sk_MultiIntNoCreatableDAO_1 = True
                                End If
                            End If
                        Else
                            Rs.Delete()
                            If SK_SavemultiIntSnoDAO(P_Nbox, P_Fd1, P_Tbl, P_Db, "") = True Then
                                Sk_MultiIntNoCreatableDAO_1 = True
                            End If
                        End If
                    End If
                End If
                Rs.Close()
            End If
        Else
            Sk_MultiIntNoCreatableDAO_1 = False
        End If
        Exit Function
err_Renamed:
        Resume Next
    End Function
    ''' <summary>
    ''' Handles a key press on the serial-number box. Up and Down step to the nearest row below or
    ''' above, PageUp and PageDown jump up to ten rows, Insert fetches a new number, and any other
    ''' key re-checks edit rights for the current number. Dfd, when given, names a date column used
    ''' both for ordering and for rights checks; nothing is returned explicitly.
    ''' </summary>
    Public Function SK_PrevMultiIntSnoDAO(ByVal KeyCode As Windows.Forms.KeyEventArgs, ByVal P_Nbox As TextBox, ByVal Fd1 As String, ByVal Fd2 As String, ByVal Tbl As String, ByVal P_Db As Dao.Database, Optional ByVal P_Date As String = "", Optional ByVal Dfd As String = "", Optional ByVal P_Insert As Long = 0)
        On Error GoTo err_Renamed
        Dim TC As String = ""
        Dim Rs As Dao.Recordset, I As Integer
        Dim RetDate As Date, MemoFlag As Boolean = False
        Dim Sql As String = "", Sql1 As String = "", Sql2 As String = ""
        TC = P_Nbox.Text

        If KeyCode.KeyCode = Keys.PageUp Or KeyCode.KeyCode = Keys.Up Then
            If LTrim(RTrim(Dfd)) <> "" Then
                ' With Dfd, rows are ordered by date first and number second, so the row chosen is
                ' the latest-dated one below the current number, not necessarily the next lower
                ' number.
                Sql = "Select Top 10 [" & Fd1 & "]," & Dfd & " From " & Tbl & " Where [" & Fd1 & "] < (" & Val(TC) & ") Order By " & Dfd & " DESC,[" & Fd1 & "] DESC"
            Else
                Sql = "Select Top 10 [" & Fd1 & "] From " & Tbl & " Where [" & Fd1 & "] < (" & Val(TC) & ") Order By [" & Fd1 & "] DESC"
            End If
            Rs = P_Db.OpenRecordset(Sql, RecordsetTypeEnum.dbOpenDynaset)
            ' Up keeps the first of the ten rows; PageUp moves to the last. From 50, with 40 to 49
            ' present, it lands on 40, or on the lowest row available if fewer than ten match.
            If KeyCode.KeyCode = Keys.PageUp Then
                Rs.MoveLast()
            End If

            If Not Rs.EOF Then
                If Dfd.Trim <> "" Then
                    RetDate = Rs.Fields(Dfd).Value
                    ' The box changes only when the operator has rights for that row's date;
                    ' otherwise it keeps its value and the form gets rights 0 and False.
                    If Sk_DateWiseRightsDAO(pms.LoginOperator, Tbl, Dfd, RetDate, P_Nbox.Parent, P_Db) = True Then
                        If Rs.Fields(Fd1).Value.ToString <> "" Then
                            P_Nbox.Text = Rs.Fields(Fd1).Value.ToString
                        End If
                        Call Sk_SetModifyRights(P_Nbox.Parent, 1, True, RetDate, Dfd, Tbl, MemoFlag)
                    Else
                        Call Sk_SetModifyRights(P_Nbox.Parent, 0, False, Date.MinValue, "", "", False)
                    End If
                Else
                    If Rs.Fields(Fd1).Value.ToString <> "" Then
                        P_Nbox.Text = Rs.Fields(Fd1).Value.ToString
                    End If
                End If
            End If
            Rs.Close()
        ElseIf KeyCode.KeyCode = Keys.PageDown Or KeyCode.KeyCode = Keys.Down Then
            If Dfd.Trim <> "" Then
                ' Mirror of the upward query, in ascending order, so Down takes the nearest higher
                ' row.
                Sql1 = "Select Top 10 [" & Fd1 & "]," & Dfd & " From " & Tbl & " Where [" & Fd1 & "] > (" & Val(TC) & ") Order By " & Dfd & ",[" & Fd1 & "]"
            Else
                Sql1 = "Select Top 10 [" & Fd1 & "] From " & Tbl & " Where [" & Fd1 & "] > (" & Val(TC) & ") Order By [" & Fd1 & "]"
            End If
            Rs = P_Db.OpenRecordset(Sql1, RecordsetTypeEnum.dbOpenDynaset)
            If KeyCode.KeyCode = Keys.PageDown Then
                Rs.MoveLast()
            End If

            If Not Rs.EOF Then
                If Dfd.Trim <> "" Then
                    RetDate = Rs.Fields(Dfd).Value
                    If Sk_DateWiseRightsDAO(pms.LoginOperator, Tbl, Dfd, RetDate, P_Nbox.Parent, P_Db) = True Then
                        If Rs.Fields(Fd1).Value.ToString <> "" Then
                            P_Nbox.Text = Rs.Fields(Fd1).Value.ToString
                        End If
                        Call Sk_SetModifyRights(P_Nbox.Parent, 1, True, RetDate, Dfd, Tbl, MemoFlag)
                    Else
                        Call Sk_SetModifyRights(P_Nbox.Parent, 0, False, Date.MinValue, "", "", False)
                    End If
                Else
                    If Rs.Fields(Fd1).Value.ToString <> "" Then
                        P_Nbox.Text = Rs.fields(fd1).Value.ToString

                    End If
                End If
            End If
            Rs.Close()
        ElseIf KeyCode.KeyCode = Keys.Insert Then
            ' A nonzero P_Insert disables number creation on Insert.
            If P_Insert = 0 Then
                ' A new number gets rights 1 with False and no date, unlike an existing row
                ' reached by navigation.
                P_Nbox.Text = SK_NewMultiIntSNoDAO(Fd1, Tbl, P_Db, P_Date, Dfd)
                Call Sk_SetModifyRights(P_Nbox.Parent, 1, False, Date.MinValue, "", "", False)
            End If
        Else
            If Dfd.Trim <> "" Then
                ' For any other key, rights are re-evaluated for the exact number in the box, but
                ' only when Dfd is given.
                Sql2 = "Select * From " & Tbl & " Where [" & Fd1 & "] = (" & Val(P_Nbox.Text) & ")"
                Rs = P_Db.OpenRecordset(Sql2, RecordsetTypeEnum.dbOpenDynaset)
                I = Rs.RecordCount
                If I > 0 Then
                    RetDate = Rs.Fields(Dfd).Value
                    If Sk_DateWiseRightsDAO(pms.LoginOperator, Tbl, Dfd, RetDate, P_Nbox.Parent, P_Db) = False Then
                        Call Sk_SetModifyRights(P_Nbox.Parent, 0, False, RetDate, Dfd, Tbl, MemoFlag)
                    Else
                        Call Sk_SetModifyRights(P_Nbox.Parent, 1, True, RetDate, Dfd, Tbl, MemoFlag)
                    End If
                Else
                    ' The number is not found, so rights are withdrawn; RetDate still holds its
                    ' default value here.
                    Call Sk_SetModifyRights(P_Nbox.Parent, 0, False, RetDate, Dfd, Tbl, MemoFlag)
                End If
                Rs.Close()
            End If
        End If
        Exit Function
err_Renamed:
        ' Reached on any error, e.g. when the date field is null, since a DBNull cannot be
        ' assigned to a Date. It repeats the move with a null date turned into Nothing, but does
        ' not call Sk_SetModifyRights. The function then ends after closing the recordset; at EOF
        ' only Close runs.
        If Not Rs.EOF Then
            If Dfd.Trim <> "" Then
                If Not IsDBNull(Rs.Fields(Dfd).Value) Then
                    RetDate = Rs.Fields(Dfd).Value
                Else
                    RetDate = Nothing
                End If
                If Sk_DateWiseRightsDAO(pms.LoginOperator, Tbl, Dfd, RetDate, P_Nbox.Parent, P_Db) = True Then
                    If Rs.Fields(Fd1).Value.ToString <> "" Then
                        P_Nbox.Text = Rs.Fields(Fd1).Value.ToString
                    End If
                End If
            Else
                If Rs.Fields(Fd1).Value.ToString <> "" Then
                    P_Nbox.Text = Rs.Fields(Fd1).Value.ToString
                End If
            End If
        End If
        Rs.Close()
    End Function

End Module
