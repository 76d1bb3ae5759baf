' Moves a numbered-document text box to the previous or next record, creates a new number, or
' checks the typed number against a DAO table, depending on the key pressed. Values are a prefix
' followed by a number, and matching rows are found with the Like pattern prefix plus asterisk.
' When a date field is given, each row's date is compared with the newest date for that prefix,
' and Sk_SetModifyRights is called with arguments that depend on that match and on the Mdt flag.
' Runtime errors resume at the next statement.
Imports Microsoft.VisualBasic.Strings
Imports ADODB
Partial Module Sk_ModGlobalForDAO

    Function SK_PrevMultiStrSnoDAOForTout(ByRef asFrm As Object, ByRef KeyCode As Short, ByRef P_Nbox As System.Windows.Forms.TextBox, ByVal P_Prf As String, ByVal Fd1 As String, ByVal Fd2 As String, ByVal Tbl As String, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, Optional ByVal P_Date As Object = Nothing, Optional ByVal Dfd As String = "", Optional ByVal P_Startno As Integer = 0, Optional ByVal P_Insert As Integer = 0, Optional ByVal P_SearchAll As Integer = 0, Optional ByVal asCheckCSNO As Boolean = False)
        ' Any failing statement is skipped, not raised. For example, a null date in CDate or an
        ' empty recordset makes execution carry on with the following line.
        On Error GoTo UsrError

        ' fd1->Textfield , fd2 value field
        Dim P_Rs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim P_Idx202 As Integer
        Dim mas As String = String.Empty
        Dim Mds As String = String.Empty
        Dim mfil As String = String.Empty
        Dim mflt As Object
        Dim ll As Integer
        Dim P_depall As Integer
        Dim mastbl As ADODB.Recordset
        Dim Mno As String = String.Empty
        Dim Nno As String = String.Empty
        Dim Mprf As String = String.Empty
        Dim lep As Integer
        Dim rlep As Integer
        Dim Mdt As Boolean
        Dim Srch As String = String.Empty
        Dim Pidx As String = String.Empty
        Dim Nsrch As String = String.Empty
        Dim Nidx As String = String.Empty

        Dim Mxdt As String = String.Empty

        Mdt = False

        ' Mdt starts False and is passed with the key to Sk_RightsKeyValidate. The returned key
        ' code replaces KeyCode, and every branch below reads Mdt afterwards.
        KeyCode = Sk_RightsKeyValidate(P_Nbox.FindForm, KeyCode, Mdt)

        ' Worked example with prefix "INV" and box text "INV25": lep=3, rlep=4, ll=5,
        ' Nno=Right(text,2)="25", and Mprf="INV*". The numeric part is compared through
        ' Val(mid(field,4)).
        lep = P_Prf.Trim.Length
        Mprf = P_Prf + Chr(42)
        rlep = P_Prf.Trim.Length + 1
        ll = P_Nbox.Text.Trim.Length

        ' If the text is shorter than the prefix, the length is negative and Right fails. Resume
        ' Next then leaves Nno empty, so Val(Nno) is 0.
        Nno = Microsoft.VisualBasic.Right(P_Nbox.Text, ll - lep)
        ' Subquery returning the latest Dfd value among all rows with this prefix. It is embedded
        ' below as column Mdt so every row carries that maximum.
        Mno = "Select Max(" & Dfd & ") From " & Tbl & " Where " & Fd1 & " Like '" & Mprf & "'"

        If KeyCode = Windows.Forms.Keys.PageUp Or KeyCode = Windows.Forms.Keys.Up Then
            ' Runs the numeric search unless the prefix is blank and P_SearchAll is non-zero. In
            ' that case the whole prefix-matched table is walked by position instead.
            If P_Prf.Trim <> "" Or P_SearchAll = 0 Then

                If Dfd.Trim <> "" Then
                    ' Takes up to ten rows whose number is below the current one, newest date
                    ' first. Group By merges rows that repeat the same number and date.
                    Srch = "Select Top 10 [" & Fd1 & "]," & Dfd & ",(" & Mno & ") As Mdt From " & Tbl & " Where [" & Fd1 & "] Like '" & Mprf & "' And Val(mid([" & Fd1 & "]," & rlep & ")) < " & "(" & Val(Nno) & ") And [" & Fd1 & "] is not null Group By [" & Fd1 & "]," & Dfd & " Order By " & Dfd & " DESC,Len([" & Fd1 & "]) DESC,[" & Fd1 & "] DESC"
                Else
                    Srch = "Select Top 10 [" & Fd1 & "] From " & Tbl & " Where [" & Fd1 & "] Like '" & Mprf & "' And Val(mid([" & Fd1 & "]," & rlep & ")) < " & "(" & Val(Nno) & ") And [" & Fd1 & "] is not null Order By Len([" & Fd1 & "]) DESC,[" & Fd1 & "] DESC"
                End If
                P_Rs = P_Db.OpenRecordset(Srch)

                ' PageUp jumps to the last of the (up to ten) fetched rows. Up stays on the first
                ' row.
                If KeyCode = Windows.Forms.Keys.PageUp Then
                    P_Rs.MoveLast()
                End If

            Else

                If Dfd.Trim <> "" Then
                    Pidx = "Select [" & Fd1 & "]," & Dfd & ",(" & Mno & ") As Mdt From " & Tbl & " Where " & Fd1 & " Like '" & Mprf & "' Group By [" & Fd1 & "]," & Dfd & " Order By " & Dfd & ",Len(" & Fd1 & ")," & Fd1 & ""
                Else
                    Pidx = "Select * From " & Tbl & " Where " & Fd1 & " Like '" & Mprf & "' Order By Len(" & Fd1 & ")," & Fd1 & ""
                End If

                P_Rs = P_Db.OpenRecordset(Pidx)

                mflt = P_Rs.RecordCount

                ' Apostrophes are doubled so they stay inside the literal. The asterisk turns the
                ' current text into a starts-with match for FindFirst.
                mfil = P_Nbox.Text.Replace("'", "''") + Chr(42)

                P_Rs.FindFirst(Fd1 & " Like '" & mfil & "'")

                If KeyCode = Windows.Forms.Keys.PageUp Then

                    ' Steps back one row at a time, stopping after ten moves or at BOF.
                    While Not P_Rs.BOF

                        P_Idx202 = P_Idx202 + 1
                        P_Rs.MovePrevious()

                        If P_Idx202 = 10 Then

                            Exit While

                        End If

                    End While

                Else      ''''UP

                    If Not P_Rs.EOF Then

                        P_Rs.MovePrevious()
                    Else
                        P_Rs.MoveLast()

                    End If

                End If

            End If

            ' Only EOF is tested, so a cursor left at BOF by the PageUp loop goes on to the field
            ' reads below.
            If Not P_Rs.EOF Then

                If Dfd.Trim <> "" Then

                    ' Mxdt is this row's date and Mds is the newest date for the prefix.
                    Mxdt = P_Rs.Fields(Dfd & "").Value

                    Mds = P_Rs.Fields("Mdt").Value

                    ' With Mdt set, the box is filled only from the newest-dated row. If the dates
                    ' differ, the next branch leaves both the box and the rights untouched.
                    If Mdt And CDate(Mxdt) = CDate(Mds) Then

                        If P_Rs.Fields(Fd1 & "").Value.ToString <> "" Then

                            ' The value is copied only when its first lep characters equal the
                            ' prefix, ignoring case.
                            If Left(P_Rs.Fields(Fd1 & "").Value, lep).ToUpper = P_Prf.ToUpper Then
                                P_Nbox.Text = P_Rs.Fields(Fd1 & "").Value
                            End If

                        End If

                        Sk_SetModifyRights(P_Nbox.FindForm, 1, True, Mxdt, Dfd, Tbl, Mdt)

                    ElseIf Mdt And CDate(Mxdt) <> CDate(Mds) Then

                    ElseIf Not Mdt Then
                        If P_Rs.Fields(Fd1 & "").Value.ToString <> "" Then
                            If Left(P_Rs.Fields(Fd1 & "").Value, lep).ToUpper = P_Prf.ToUpper Then
                                P_Nbox.Text = P_Rs.Fields(Fd1 & "").Value
                            End If
                        End If

                        Sk_SetModifyRights(P_Nbox.FindForm, 0, False, Mxdt, Dfd, Tbl, Mdt)

                    End If

                Else

                    If P_Rs.Fields(Fd1 & "").Value.ToString <> "" Then
                        If Left(P_Rs.Fields(Fd1 & "").Value, lep).ToUpper = P_Prf.ToUpper Then
                            P_Nbox.Text = P_Rs.Fields(Fd1 & "").Value
                        End If
                    End If

                End If

            End If

            P_Rs.Close()

        ElseIf KeyCode = Windows.Forms.Keys.PageDown Or KeyCode = Windows.Forms.Keys.Down Then

            ' Mirror of the Up/PageUp branch, searching for numbers above the current one in
            ' ascending order.
            If P_Prf.Trim <> "" Or P_SearchAll = 0 Then

                If Dfd.Trim <> "" Then
                    Nsrch = "Select Top 10 [" & Fd1 & "]," & Dfd & ",(" & Mno & ") As Mdt From " & Tbl & " Where [" & Fd1 & "] Like '" & Mprf & "' And Val(mid([" & Fd1 & "]," & rlep & ")) > " & "(" & Val(Nno) & ") And [" & Fd1 & "] is not null Group By [" & Fd1 & "]," & Dfd & " Order By " & Dfd & ",Len([" & Fd1 & "]),[" & Fd1 & "]"
                Else
                    Nsrch = "Select Top 10 [" & Fd1 & "] From " & Tbl & " Where [" & Fd1 & "] Like '" & Mprf & "' And Val(mid([" & Fd1 & "]," & rlep & ")) > " & "(" & Val(Nno) & ") And [" & Fd1 & "] is not null Order By Len([" & Fd1 & "]),[" & Fd1 & "]"
                End If

                P_Rs = P_Db.OpenRecordset(Nsrch)

                ' PageDown moves to the tenth-nearest higher number, or to the last one if fewer
                ' exist.
                If KeyCode = Windows.Forms.Keys.PageDown Then

                    P_Rs.MoveLast()

                End If

            Else

                If Dfd.Trim <> "" Then
                    Nidx = "Select [" & Fd1 & "]," & Dfd & ",(" & Mno & ") As Mdt From " & Tbl & " Where " & Fd1 & " Like '" & Mprf & "' Group By [" & Fd1 & "]," & Dfd & " Order By " & Dfd & ",Len(" & Fd1 & ")," & Fd1 & ""
                Else
                    Nidx = "Select * From " & Tbl & " Where " & Fd1 & " Like '" & Mprf & "' Order By Len(" & Fd1 & ")," & Fd1 & ""
                End If

                P_Rs = P_Db.OpenRecordset(Nidx)

                mfil = P_Nbox.Text.Replace("'", "''") + Chr(42)
                Dim Fsrch As String = String.Empty
                Fsrch = Fd1 & " Like '" & mfil & "'"
                P_Rs.FindFirst(Fsrch)

                If KeyCode = Windows.Forms.Keys.PageDown Then
                    ' Moves forward up to ten rows from the found position, stopping early at EOF.
                    While Not P_Rs.EOF

                        P_Idx202 = P_Idx202 + 1
                        P_Rs.MoveNext()

                        If P_Idx202 = 10 Then Exit While

                    End While

                Else        ''''DOwn
                    If Not P_Rs.EOF Then
                        P_Rs.MoveNext()
                    End If
                End If

            End If

            ' Same date and prefix checks as the backward branch, applied to the row reached
            ' moving forward.
            If Not P_Rs.EOF Then

                If Dfd.Trim <> "" Then
                    Mxdt = P_Rs.Fields(Dfd & "").Value
                    Mds = P_Rs.Fields("Mdt").Value

                    If Mdt And CDate(Mxdt) = CDate(Mds) Then
                        If P_Rs.Fields(Fd1 & "").Value.ToString <> "" Then
                            If Left(P_Rs.Fields(Fd1 & "").Value, lep).ToUpper = P_Prf.ToUpper Then
                                P_Nbox.Text = P_Rs.Fields(Fd1 & "").Value
                            End If
                        End If

                        Sk_SetModifyRights(P_Nbox.FindForm, 1, True, Mxdt, Dfd, Tbl, Mdt)
                    ElseIf Mdt And CDate(Mxdt) <> CDate(Mds) Then

                    ElseIf Not Mdt Then
                        If P_Rs.Fields(Fd1 & "").Value.ToString <> "" Then

                            If Left(P_Rs.Fields(Fd1 & "").Value, lep).ToUpper = P_Prf.ToUpper Then
                                P_Nbox.Text = P_Rs.Fields(Fd1 & "").Value
                            End If

                        End If

                        Sk_SetModifyRights(P_Nbox.FindForm, 0, False, Mxdt, Dfd, Tbl, Mdt)

                    End If

                Else

                    If P_Rs.Fields(Fd1 & "").Value.ToString <> "" Then

                        If Left(P_Rs.Fields(Fd1 & "").Value, lep).ToUpper = P_Prf.ToUpper Then
                            P_Nbox.Text = P_Rs.Fields(Fd1 & "").Value
                        End If

                    End If
                End If

            End If

            P_Rs.Close()


        ElseIf KeyCode = Windows.Forms.Keys.Insert Then ''' Insert

            ' Insert only generates a number when P_Insert is 0. asCheckCSNO switches to the
            ' series-based generator, which uses field "csno" and column "SeriesName".
            If P_Insert = 0 Then
                If asCheckCSNO = False Then

                    P_Nbox.Text = SK_NewMultiSeriesNoDAO(P_Prf, Fd1, Tbl, P_Db, P_Date, Dfd, P_Startno, asFrm.Handle.ToInt32)
                Else
                    P_Nbox.Text = SK_NewMultiSeriesNoDAO_Series(P_Prf, "csno", Tbl, pms.Db, P_Date, Dfd, "SeriesName", 0, asFrm.Handle.ToInt32)
                End If

                ' After a new number is generated, rights are set with Date.MinValue and empty
                ' field and table names.
                Sk_SetModifyRights(P_Nbox.FindForm, 1, False, Date.MinValue, "", "", False)

            End If

        Else

            ' This ADODB recordset is created but the lookup below uses DAO.
            mastbl = New ADODB.Recordset

            If Dfd.Trim <> "" Then
                ' Any other key looks up the exact typed value, with apostrophes doubled, together
                ' with its date and the prefix's newest date.
                mas = "Select [" & Fd1 & "]," & Dfd & ",(" & Mno & ") As Mdt From " & Tbl & " Where [" & Fd1 & "] = '" & P_Nbox.Text.Replace("'", "''") & "' Group By [" & Fd1 & "]," & Dfd & ""

                P_Rs = P_Db.OpenRecordset(mas)
                P_depall = P_Rs.RecordCount

                ' When no row matches, rights are reset with Date.MinValue. When rows exist, the
                ' date comparison and Mdt choose the arguments, as in the navigation branches.
                If P_depall > 0 Then

                    Mxdt = P_Rs.Fields(Dfd & "").Value
                    Mds = P_Rs.Fields("Mdt").Value

                    If Mdt And CDate(Mxdt) <> CDate(Mds) Then

                        Sk_SetModifyRights(P_Nbox.FindForm, 0, False, Mxdt, Dfd, Tbl, Mdt)

                    ElseIf Mdt And CDate(Mxdt) = CDate(Mds) Then

                        Sk_SetModifyRights(P_Nbox.FindForm, 1, True, Mxdt, Dfd, Tbl, Mdt)

                    ElseIf Not Mdt Then

                        Sk_SetModifyRights(P_Nbox.FindForm, 0, False, Mxdt, Dfd, Tbl, Mdt)

                    End If


                Else

                    Sk_SetModifyRights(P_Nbox.FindForm, 0, False, Date.MinValue, "", "", False)

                End If

                P_Rs.Close()

            Else

                ' Without a date field there is nothing to compare, so the function simply exits.
                GoTo Err_Release

            End If

        End If

        Exit Function

Err_Release:
        Exit Function
' Error handler that resumes at the statement after the one that failed.
UsrError:
        Resume Next

    End Function

End Module
