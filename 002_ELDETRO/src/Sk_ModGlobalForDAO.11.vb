' Sets the Enabled state of buttons and hierarchical flex grids that sit directly inside a form's
' panels and group boxes. It decides from each control's Tag, the P_Type mode flag, the two
' last-modify flags and, for some buttons, a day limit read from the Operator table. Modify and
' Delete buttons pass through several checks in order, and each later check can override the
' earlier ones. Top-level buttons whose caption contains Q PRINT are copied from the Accept
' button's result or from the Modify button's state before its day-limit check. Queries run on the
' shared G_Con connection for the current LoginOperator.
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports pFileLib


Partial Module Sk_ModGlobalForDAO



    ''' <summary>
    ''' P_Frm and the Object-typed flags are late bound, so Controls, Text, Tag and Enabled are
    ''' resolved at run time. No value is ever assigned to the function name, so it returns Nothing.
    ''' </summary>
    Public Function Sk_SetModifyRights(ByVal P_Frm As Object, Optional ByVal P_Type As Integer = 0, Optional ByVal R_LastModify As Object = False, Optional ByVal invDate As Object = #12:00:00 AM#, Optional ByVal Dfd As String = "", Optional ByVal Tbl As String = "", Optional ByVal B_LastModify As Object = False)

        ' Every runtime error jumps to ErrSt, which resumes at the next statement. A failed query
        ' or member access therefore leaves the control with whatever Enabled value was last set.
        On Error GoTo ErrSt
        Dim strCaption As String = String.Empty, Chk As Object, ctl As Object, ct As Object, c As Object, RsDays As New ADODB.Recordset, RsTemp As New ADODB.Recordset, TblLastDate As String = String.Empty, sqlstring As String = String.Empty, DifDays As Date, qyDate As String = String.Empty, NoOfDays As Integer = 0, fDateDiff As Integer = 0

        ' Only panels and group boxes on the form, and their direct children, are examined.
        ' Controls nested one level deeper are never touched.
        For Each c In P_Frm.Controls

            Chk = Nothing
            If TypeOf (c) Is Panel Or TypeOf (c) Is GroupBox Then
                For Each ctl In c.Controls

                    If TypeOf (ctl) Is Button Then

                        ' The Tag holds keywords such as Entry, Modify, Delete or ok, which the
                        ' checks below search for as substrings.
                        Chk = ctl.Tag

                        strCaption = ctl.text

                        ' The prefix test catches captions such as "Accept (F5)" whose first six
                        ' characters, upper-cased and trimmed, read ACCEPT.
                        If ctl.text = "&Accept" Or ctl.text = "Accept" Or (VB.Left(ctl.text, 6).ToUpper.Trim = "ACCEPT") Then

                            ctl.Enabled = True

                            ' A Tag containing Entry locks Accept when P_Type is 0, the default.
                            ' Every other case leaves it enabled.
                            If InStr(Chk, "Entry") > 0 Then

                                If P_Type = 0 Then

                                    ctl.Enabled = False

                                Else

                                    ctl.Enabled = True

                                End If

                            Else

                                ctl.Enabled = True

                            End If

                            ' Q PRINT buttons are searched only among the form's top-level
                            ' controls, not inside panels. They take the Accept button's final
                            ' Enabled value.
                            If InStr(ctl.text, "Accept") > 0 Then

                                For Each ct In P_Frm.Controls
                                    If TypeOf (ct) Is Button Then

                                        If InStr(UCase(ct.text), "Q PRINT") > 0 Then
                                            ct.Enabled = ctl.Enabled
                                        End If

                                    End If
                                Next

                            End If

                        Else

                            ' Captions containing PRINT or DELETE also land here, so print and
                            ' delete buttons start enabled before the keyword checks below.
                            If ctl.text = "&Modify" Or ctl.text = "Modify" Or ctl.text = "&Ok" Or ctl.text = "Ok" Or (VB.Left(ctl.text, 6).ToUpper = "MODIFY") Or (InStr(ctl.text.ToUpper, "PRINT") > 0) Or (InStr(ctl.text, "PRINT") > 0) Or (InStr(ctl.Text.ToUpper, "DELETE") > 0) Then

                                ctl.Enabled = True

                                ' A Modify keyword in both Tag and caption disables the button
                                ' when P_Type is 0. With an empty Tag it stays enabled.
                                If InStr(Chk, "Modify") > 0 And InStr(ctl.text, "Modify") > 0 Then
                                    If InStr(Chk, "Modify") > 0 Then
                                        If P_Type = 0 Then
                                            ctl.Enabled = False
                                        Else
                                            ctl.Enabled = True
                                        End If
                                    Else
                                        ctl.Enabled = True
                                    End If
                                Else
                                    If Chk = "" And InStr(ctl.text, "Modify") > 0 Then
                                        ctl.Enabled = True
                                    End If

                                End If

                                ' When both Tag and caption contain Delete, the button is disabled
                                ' whatever P_Type is.
                                If InStr(Chk, "Delete") > 0 And InStr(ctl.text, "Delete") > 0 Then
                                    If InStr(Chk, "Delete") > 0 Then
                                        If P_Type = 0 Then
                                            ctl.Enabled = False
                                        Else
                                            ctl.Enabled = False
                                        End If
                                    Else
                                        ctl.Enabled = True
                                    End If
                                Else
                                    If Chk = "" And InStr(ctl.text, "Delete") > 0 Then
                                        ctl.Enabled = True
                                    End If

                                End If

                                ' This check looks for lowercase "ok" in both Tag and caption, and
                                ' P_Type 0 disables the button.
                                If InStr(Chk, "ok") > 0 And InStr(ctl.text, "ok") > 0 Then
                                    If InStr(Chk, "ok") > 0 Then
                                        If P_Type = 0 Then
                                            ctl.Enabled = False
                                        Else
                                            ctl.Enabled = True
                                        End If
                                    Else
                                        ctl.Enabled = True
                                    End If
                                Else
                                    If Chk = "" And InStr(ctl.text, "ok") > 0 Then
                                        ctl.Enabled = True
                                    End If

                                End If

                                ' The last-modify flags override the earlier Modify result. A Tag
                                ' containing Modify always ends disabled. A Tag without it is
                                ' enabled when R_LastModify is True, and disabled when
                                ' R_LastModify is False and B_LastModify is True. If neither flag
                                ' equals True or False, the earlier result stands.
                                If InStr(ctl.text, "Modify") > 0 Then

                                    If R_LastModify = True And InStr(Chk, "Modify") = 0 Then

                                        ctl.Enabled = True

                                    ElseIf R_LastModify = False And InStr(Chk, "Modify") > 0 Then

                                        ctl.Enabled = False

                                    ElseIf R_LastModify = False And InStr(Chk, "Modify") = 0 Then

                                        If B_LastModify = True Then
                                            ctl.Enabled = False
                                        End If

                                    ElseIf R_LastModify = True And InStr(Chk, "Modify") > 0 Then

                                        ctl.Enabled = False

                                    End If
                                End If
                                ' Delete buttons get the same override table as Modify, keyed on
                                ' the Delete keyword.
                                If InStr(ctl.text, "Delete") > 0 Then

                                    If R_LastModify = True And InStr(Chk, "Delete") = 0 Then

                                        ctl.Enabled = True

                                    ElseIf R_LastModify = False And InStr(Chk, "Delete") > 0 Then

                                        ctl.Enabled = False

                                    ElseIf R_LastModify = False And InStr(Chk, "Delete") = 0 Then

                                        If B_LastModify = True Then
                                            ctl.Enabled = False
                                        End If

                                    ElseIf R_LastModify = True And InStr(Chk, "Delete") > 0 Then

                                        ctl.Enabled = False

                                    End If
                                End If
                                ' Q PRINT follows the Modify button's state at this point, so a
                                ' later day-limit change to Modify is not passed on to it.
                                If InStr(ctl.text, "Modify") > 0 Then

                                    For Each ct In P_Frm.Controls
                                        If TypeOf (ct) Is Button Then

                                            If InStr(ct.Text.ToUpper, "Q PRINT") > 0 Then
                                                ct.Enabled = ctl.Enabled
                                            End If

                                        End If
                                    Next

                                End If

                                ' And binds tighter than Or here. The day-limit check therefore
                                ' runs for every Delete caption, but for a Modify caption only
                                ' when Dfd is non-blank and the Tag lacks Modify.
                                If InStr(ctl.text, "Modify") > 0 And Dfd.Trim.Length > 0 And InStr(Chk, "Modify") = 0 Or InStr(ctl.text, "Delete") > 0 Then

                                    sqlstring = "select * from Operator where UserName = ?"
                                    Dim CmdDays As New ADODB.Command
                                    CmdDays.ActiveConnection = G_Con
                                    CmdDays.CommandText = sqlstring
                                    ' The operator name is passed as a parameter, not
                                    ' concatenated, and the static cursor gives a usable
                                    ' RecordCount.
                                    CmdDays.Parameters.Append(CmdDays.CreateParameter("UserName", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, LoginOperator))
                                    RsDays.Open(CmdDays, , ADODB.CursorTypeEnum.adOpenStatic)
                                    If RsDays.RecordCount > 0 Then
                                        ' A null NoOfDays becomes 0, and 0 skips the day-limit
                                        ' check below.
                                        If Not IsDBNull(RsDays.Fields("NoOfDays").Value) Then
                                            NoOfDays = RsDays.Fields("NoOfDays").Value
                                        Else
                                            NoOfDays = 0
                                        End If
                                        If Tbl.Length > 0 And Dfd.Length > 0 Then

                                            ' Dfd and Tbl are placed into the SQL text as given,
                                            ' so they must be a valid column name and table name.
                                            qyDate = "select max(" & Dfd & ") from " & Tbl
                                            RsTemp.Open(qyDate, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                                            TblLastDate = RsTemp.Fields(0).Value
                                            If RsTemp IsNot Nothing Then RsTemp.Close()
                                        End If
                                        ' The limit applies only when the table's latest date
                                        ' parses as a date and invDate is a real date other than
                                        ' the default midnight value.
                                        If IsDate(TblLastDate) Then
                                            If invDate <> "" Then
                                                If invDate <> #12:00:00 AM# And IsDate(invDate) And NoOfDays > 0 Then
                                                    ' ActiveFromInvDate counts inclusive days from
                                                    ' invDate to the table's latest date. For example,
                                                    ' with invDate three days before that date,
                                                    ' fDateDiff is 3+1=4. A limit of 3 disables the
                                                    ' button, while a limit of 4 keeps it enabled.
                                                    ' ActiveFromCurDate counts in the same way but up to
                                                    ' today.
                                                    If RsDays.Fields("ActiveFromInvDate").Value = True Then
                                                        DifDays = TblLastDate
                                                        fDateDiff = DateDiff(DateInterval.Day, invDate, DifDays) + 1
                                                        If NoOfDays < fDateDiff Then
                                                            ctl.Enabled = False
                                                        Else
                                                            ctl.Enabled = True
                                                        End If
                                                    ElseIf RsDays.Fields("ActiveFromCurDate").Value = True Then
                                                        DifDays = TblLastDate
                                                        fDateDiff = DateDiff(DateInterval.Day, invDate, VB.Today) + 1
                                                        If NoOfDays < fDateDiff Then
                                                            ctl.Enabled = False
                                                        Else
                                                            ctl.Enabled = True
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                        ' RsDays is a single recordset reused for every matching
                                        ' button. It is closed here, inside the found-operator
                                        ' branch, before the next button opens it.
                                        If RsDays IsNot Nothing Then RsDays.Close()
                                    End If

                                End If

                            End If

                        End If
                    ElseIf TypeOf (ctl) Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
                        ' Grids whose Tag mentions Entry or Modify become read-only when P_Type is
                        ' 0, and all other grids are enabled.
                        Chk = ctl.Tag
                        If InStr(Chk, "Entry") > 0 Or InStr(Chk, "Modify") > 0 Then
                            If P_Type = 0 Then
                                ctl.Enabled = False
                            Else
                                ctl.Enabled = True
                            End If
                        Else
                            ctl.Enabled = True
                        End If
                    End If

                Next

            End If

        Next

        ' These assignments only drop local references; the form's controls keep the states set
        ' above.
        ct = Nothing
        strCaption = Nothing
        Chk = Nothing
        ctl = Nothing
        RsDays = Nothing
        RsTemp = Nothing
        TblLastDate = Nothing
        DifDays = Nothing
        NoOfDays = Nothing
        fDateDiff = Nothing
        c = Nothing

        Exit Function

' This handler serves every statement in the function, including the ones inside loops and
' queries.
ErrSt:
        Resume Next

    End Function


End Module
