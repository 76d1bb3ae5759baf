' Decides whether a number or code typed into a text box may be used for a new record, and
' coordinates that choice between workstations through the shared table XXX. The reservation key
' Sno is the table name joined to the typed text. Each check first counts matching rows in the
' target table (or in P_MTbl when given), then reads the XXX row for that key and compares its CL
' column with this machine's computer name, and in some variants its windowid with the caller's
' window. A reservation held by another machine is refused while it is within two hours of its
' stored time today. Otherwise the stale row is deleted and SK_SavemultiIntSno or
' SK_SavemultiStrSno records a new one.
Imports System.Drawing.Imaging
Imports PMSWNET.NW_CommonCls
Imports PMSWNET.Sk_Mod_Req_GlobalConst
Imports ADODB

Partial Module Sk_Mod_Req_Globalfunction
    ''' <summary>
    ''' Returns True when the numeric value in P_Nbox may be taken by this machine, and False when
    ''' the box holds no positive number or another machine or window holds the reservation. Because
    ''' of On Error Resume Next, a failing statement is skipped and the result keeps the last value
    ''' assigned, starting from True. P_Cl is passed ByVal here, so the holder text assigned to it
    ''' stays inside this function.
    ''' </summary>
    Public Function Sk_MultiIntNoCreatable(ByRef P_Nbox As TextBox, ByVal P_Fd1 As String, ByVal P_Fd2 As String, ByVal P_Tbl As String, ByVal P_Cnn As ADODB.Connection, ByVal P_Cl As Object, Optional ByVal P_MTbl As String = "", Optional ByVal winID As String = "") As Boolean
        On Error Resume Next
        Dim W_telno As Object
        Dim W_Cl As String = String.Empty
        Dim Sno As String = String.Empty
        Dim w_count As Integer
        Dim wk_Com As String = String.Empty
        Dim W_WinID As String = String.Empty
        Dim wsNetwjk As IWshRuntimeLibrary.WshNetwork
        wsNetwjk = New IWshRuntimeLibrary.WshNetworkClass
        ' The local computer name is the identity compared against the CL column of XXX, after
        ' both sides are trimmed.
        wk_Com = wsNetwjk.ComputerName
        Sk_MultiIntNoCreatable = True
        ' Val reads only the leading numeric part of the text, so "12abc" gives 12 and "abc" gives
        ' 0, which falls through to the False branch.
        If Val(P_Nbox.Text) > 0 Then
            Dim ChkRs As ADODB.Recordset
            ChkRs = New ADODB.Recordset
            ' A non-blank master table replaces P_Tbl for the existence check only; the
            ' reservation key below is still built from P_Tbl.
            If LTrim(RTrim(P_MTbl)) <> "" Then
                ' The value is inserted unquoted through Val, so the comparison is numeric; for
                ' text "007" the condition becomes field = (7).
                ChkRs.Open("Select * From  " & P_MTbl & " Where " & P_Fd1 & " = (" & Val(P_Nbox.Text) & ")", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            Else
                ChkRs.Open("Select * From  " & P_Tbl & " Where " & P_Fd1 & " = (" & Val(P_Nbox.Text) & ")", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            End If
            ' A static cursor is used so that RecordCount returns the real number of rows.
            w_count = ChkRs.RecordCount
            ChkRs.Close()
            ' No row with this number exists yet, so the only thing that can block it is a
            ' reservation in XXX.
            If w_count = 0 Then
                ' For example, P_Tbl "Orders" and text "15" give the key "Orders15".
                Sno = P_Tbl & P_Nbox.Text
                ChkRs.Open("Select * From  XXX Where Sno = '" & Replace(Sno, "'", "''") & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                w_count = ChkRs.RecordCount
                If w_count > 0 Then
                    W_WinID = ChkRs.Fields("windowid").Value.ToString
                    If CStr(ChkRs.Fields("CL").Value) <> "" Then W_Cl = ChkRs.Fields("CL").Value
                    ' A reservation held by any other computer blocks the number here, whatever
                    ' its age, and P_Cl receives that computer's name.
                    If LTrim(RTrim(W_Cl)) <> LTrim(RTrim(wk_Com)) Then
                        P_Cl = W_Cl
                        Sk_MultiIntNoCreatable = False
                    Else
                        ' When the reservation belongs to this machine, it is still refused if
                        ' both window IDs are non-blank and differ. The final P_Cl value is the
                        ' holder's name followed by " In other window.".
                        If winID.Trim <> "" And W_WinID.Trim <> "" Then
                            If W_WinID <> winID Then
                                P_Cl = W_Cl
                                P_Cl = W_Cl & " In other window."
                                Sk_MultiIntNoCreatable = False
                            End If
                        End If
                    End If
                End If
                ChkRs.Close()
            Else
                ' A row with this number already exists, so a reservation held elsewhere counts
                ' only while it is recent. Stale reservations are replaced with one for this
                ' machine.
                Dim W_Date As Object
                Dim W_Time As Object
                Dim W_T_Time As Object
                Dim W_T1_Time As Object
                Sno = P_Tbl & P_Nbox.Text
                ' Pessimistic locking is requested here because this branch may delete the current
                ' XXX row.
                ChkRs.Open("Select * From  XXX Where Sno = '" & Replace(Sno, "'", "''") & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                w_count = ChkRs.RecordCount
                If w_count > 0 Then
                    W_WinID = ChkRs.Fields("windowid").Value.ToString
                    If CStr(ChkRs.Fields("CL").Value) <> "" Then W_Cl = ChkRs.Fields("CL").Value
                    If LTrim(RTrim(W_Cl)) <> LTrim(RTrim(wk_Com)) Then
                        W_Date = ChkRs.Fields("Date").Value
                        W_Time = ChkRs.Fields("Time").Value
                        ' The reservation counts as live between two hours before and two hours
                        ' after its stored time. A time of 10:00 gives a window from 08:00 to
                        ' 12:00.
                        W_T_Time = DateAdd(DateInterval.Hour, -2, CDate(W_Time))
                        W_T1_Time = DateAdd(DateInterval.Hour, 2, CDate(W_Time))
                        ' Only a reservation dated today can be live. A reservation from an
                        ' earlier or later date goes to the delete branch below.
                        If CDate(W_Date) = Today Then
                            ' Both bounds are exclusive. With a stored time of 10:00, the number
                            ' is refused at 11:30, but the row is removed and re-saved at 12:00 or
                            ' later.
                            If TimeOfDay > CDate(W_T_Time) And TimeOfDay < CDate(W_T1_Time) Then
                                P_Cl = W_Cl
                                Sk_MultiIntNoCreatable = False
                            Else
                                ' Deletes only the current row, which is the first row for the
                                ' key, before SK_SavemultiIntSno writes the new reservation.
                                ChkRs.Delete(ADODB.AffectEnum.adAffectCurrent)
                                If SK_SavemultiIntSno(P_Nbox, P_Fd1, P_Tbl, P_Cnn, "") Then
                                    Sk_MultiIntNoCreatable = True
                                End If
                            End If
                        Else
                            ChkRs.Delete(ADODB.AffectEnum.adAffectCurrent)
                            If SK_SavemultiIntSno(P_Nbox, P_Fd1, P_Tbl, P_Cnn, "") Then
                                Sk_MultiIntNoCreatable = True
                            End If
                        End If
                    Else
                        ' For a reservation held by this machine, only the caller's window ID must
                        ' be non-blank here. A differing or blank stored windowid then blocks the
                        ' number.
                        If winID.Trim <> "" Then
                            If W_WinID <> winID Then
                                P_Cl = W_Cl
                                P_Cl = W_Cl & " In other window."
                                Sk_MultiIntNoCreatable = False
                            End If
                        End If
                    End If

                End If
                ChkRs.Close()
            End If
        Else
            ' A zero, negative or non-numeric entry is never accepted.
            Sk_MultiIntNoCreatable = False
        End If
    End Function
    ''' <summary>
    ''' Works like Sk_MultiIntNoCreatable but with no master table and no window check. P_Cl is
    ''' ByRef, so the blocking computer name reaches the caller.
    ''' </summary>
    Public Function Sk_MultiIntNoCreatable_1(ByRef P_Nbox As TextBox, ByVal P_Fd1 As String, ByVal P_Fd2 As String, ByVal P_Tbl As String, ByVal P_Cnn As ADODB.Connection, ByRef P_Cl As Object) As Boolean
        On Error Resume Next
        Dim W_telno As Object
        Dim W_Cl As String = String.Empty
        Dim Sno As String = String.Empty
        Dim w_count As Integer
        Dim wk_Com As String = String.Empty
        Dim wsNetwjk As IWshRuntimeLibrary.WshNetwork
        wsNetwjk = New IWshRuntimeLibrary.WshNetworkClass
        wk_Com = wsNetwjk.ComputerName
        Sk_MultiIntNoCreatable_1 = True
        If Val(P_Nbox.Text) > 0 Then
            Dim ChkRs As ADODB.Recordset
            ChkRs = New ADODB.Recordset
            ' The field is passed through VAl in SQL and compared with the typed text in quotes.
            ' Single quotes in the text are doubled so they stay inside the literal.
            ChkRs.Open("Select * From  " & P_Tbl & " Where VAl(" & P_Fd1 & ") = '" & Replace(P_Nbox.Text, "'", "''") & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            w_count = ChkRs.RecordCount
            ChkRs.Close()
            If w_count = 0 Then
                Sno = P_Tbl & P_Nbox.Text
                ChkRs.Open("Select * From  XXX Where Sno = '" & Replace(Sno, "'", "''") & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                w_count = ChkRs.RecordCount
                If w_count > 0 Then
                    If CStr(ChkRs.Fields("CL").Value) <> "" Then W_Cl = ChkRs.Fields("CL").Value
                    ' With no matching row in the table, any reservation from another computer
                    ' blocks the number, whatever its date or time.
                    If LTrim(RTrim(W_Cl)) <> LTrim(RTrim(wk_Com)) Then
                        P_Cl = W_Cl
                        Sk_MultiIntNoCreatable_1 = False
                    End If
                End If
                ChkRs.Close()
            Else
                Dim W_Date As Object
                Dim W_Time As Object
                Dim W_T_Time As Object
                Dim W_T1_Time As Object
                Sno = P_Tbl & P_Nbox.Text
                ' Opened with pessimistic locking because the stale-reservation branch deletes the
                ' current row.
                ChkRs.Open("Select * From  XXX Where Sno = '" & Replace(Sno, "'", "''") & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                w_count = ChkRs.RecordCount
                If w_count > 0 Then
                    If CStr(ChkRs.Fields("CL").Value) <> "" Then W_Cl = ChkRs.Fields("CL").Value
                    If LTrim(RTrim(W_Cl)) <> LTrim(RTrim(wk_Com)) Then
                        W_Date = ChkRs.Fields("Date").Value
                        W_Time = ChkRs.Fields("Time").Value
                        W_T_Time = DateAdd(DateInterval.Hour, -2, CDate(W_Time))
                        W_T1_Time = DateAdd(DateInterval.Hour, 2, CDate(W_Time))
                        ' The same two-hour rule as Sk_MultiIntNoCreatable applies: refuse while
                        ' the reservation is live today, otherwise delete it and save a new one.
                        If CDate(W_Date) = Today Then
                            If TimeOfDay > CDate(W_T_Time) And TimeOfDay < CDate(W_T1_Time) Then
                                P_Cl = W_Cl
                                Sk_MultiIntNoCreatable_1 = False
                            Else
                                ChkRs.Delete(ADODB.AffectEnum.adAffectCurrent)
                                If SK_SavemultiIntSno(P_Nbox, P_Fd1, P_Tbl, P_Cnn, "") Then
                                    Sk_MultiIntNoCreatable_1 = True
                                End If
                            End If
                        Else
                            ChkRs.Delete(ADODB.AffectEnum.adAffectCurrent)
                            If SK_SavemultiIntSno(P_Nbox, P_Fd1, P_Tbl, P_Cnn, "") Then
                                Sk_MultiIntNoCreatable_1 = True
                            End If
                        End If
                    End If
                End If
                ChkRs.Close()
            End If
        Else
            ' A blank box or one whose Val is not positive always returns False.
            Sk_MultiIntNoCreatable_1 = False
        End If
    End Function
    ''' <summary>
    ''' This is the text-key form of Sk_MultiIntNoCreatable. Any non-blank entry is accepted as
    ''' input, the value is compared as a quoted string, and P_Cl is ByRef so the holder's name
    ''' reaches the caller.
    ''' </summary>
    Public Function Sk_MultiStrNoCreatable(ByRef P_Nbox As TextBox, ByVal P_Fd1 As String, ByVal P_Fd2 As String, ByVal P_Tbl As String, ByVal P_Cnn As ADODB.Connection, ByRef P_Cl As Object, Optional ByRef P_MTbl As String = "", Optional ByVal winID As String = "") As Boolean
        On Error Resume Next
        Dim W_telno As Object
        Dim W_Cl As String = String.Empty
        Dim Sno As String = String.Empty
        Dim w_count As Integer
        Dim wk_Com As String = String.Empty
        Dim W_WinID As String = String.Empty
        Dim wsNetwjk As IWshRuntimeLibrary.WshNetwork
        wsNetwjk = New IWshRuntimeLibrary.WshNetworkClass
        wk_Com = wsNetwjk.ComputerName
        Sk_MultiStrNoCreatable = True
        ' Blank or whitespace-only text is rejected, but the untrimmed text is used in the queries
        ' and in the key.
        If LTrim(RTrim(P_Nbox.Text)) <> "" Then
            Dim ChkRs As ADODB.Recordset
            ChkRs = New ADODB.Recordset
            If LTrim(RTrim(P_MTbl)) <> "" Then
                ' The typed text is quoted with its single quotes doubled, so O'Neil is sent as
                ' 'O''Neil'.
                ChkRs.Open("Select * From  " & P_MTbl & " Where " & P_Fd1 & " = '" & Replace(P_Nbox.Text, "'", "''") & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            Else
                ChkRs.Open("Select * From  " & P_Tbl & " Where " & P_Fd1 & " = '" & Replace(P_Nbox.Text, "'", "''") & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            End If
            w_count = ChkRs.RecordCount
            ChkRs.Close()
            If w_count = 0 Then
                Sno = P_Tbl & P_Nbox.Text
                ChkRs.Open("Select * From  XXX Where Sno = '" & Replace(Sno, "'", "''") & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                w_count = ChkRs.RecordCount
                If w_count > 0 Then
                    If CStr(ChkRs.Fields("CL").Value) <> "" Then W_Cl = ChkRs.Fields("CL").Value
                    W_WinID = ChkRs.Fields("windowid").Value.ToString
                    If LTrim(RTrim(W_Cl)) <> LTrim(RTrim(wk_Com)) Then
                        P_Cl = W_Cl
                        Sk_MultiStrNoCreatable = False
                    Else
                        ' This check runs only when the reservation is this machine's. It refuses
                        ' when both window IDs are present and differ, and appends " In other
                        ' window." to the holder's name.
                        If winID.Trim <> "" And W_WinID.Trim <> "" Then
                            If W_WinID <> winID Then
                                P_Cl = W_Cl
                                P_Cl = W_Cl & " In other window."
                                Sk_MultiStrNoCreatable = False
                            End If
                        End If
                    End If
                End If
                ChkRs.Close()
            Else
                Dim W_Date As Object
                Dim W_Time As Object
                Dim W_T_Time As Object
                Dim W_T1_Time As Object
                Sno = P_Tbl & P_Nbox.Text
                ' If the code already exists, an old or foreign reservation is handled by the time
                ' rule below. There is no window check in this branch.
                ChkRs.Open("Select * From  XXX Where Sno = '" & Replace(Sno, "'", "''") & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                w_count = ChkRs.RecordCount
                If w_count > 0 Then
                    If CStr(ChkRs.Fields("CL").Value) <> "" Then W_Cl = ChkRs.Fields("CL").Value
                    If LTrim(RTrim(W_Cl)) <> LTrim(RTrim(wk_Com)) Then
                        W_Date = ChkRs.Fields("Date").Value
                        W_Time = ChkRs.Fields("Time").Value
                        W_T_Time = DateAdd(DateInterval.Hour, -2, CDate(W_Time))
                        W_T1_Time = DateAdd(DateInterval.Hour, 2, CDate(W_Time))
                        ' The reservation must be dated today and lie strictly within two hours of
                        ' its stored time to block the code. Otherwise the row is deleted and
                        ' re-saved through SK_SavemultiStrSno.
                        If CDate(W_Date) = Today Then
                            If TimeOfDay > CDate(W_T_Time) And TimeOfDay < CDate(W_T1_Time) Then
                                P_Cl = W_Cl
                                Sk_MultiStrNoCreatable = False
                            Else
                                ChkRs.Delete(ADODB.AffectEnum.adAffectCurrent)
                                If SK_SavemultiStrSno(P_Nbox, P_Fd1, P_Tbl, P_Cnn, "") = True Then
                                    Sk_MultiStrNoCreatable = True
                                End If
                            End If
                        Else
                            ChkRs.Delete(ADODB.AffectEnum.adAffectCurrent)
                            If SK_SavemultiStrSno(P_Nbox, P_Fd1, P_Tbl, P_Cnn, "") = True Then
                                Sk_MultiStrNoCreatable = True
                            End If
                        End If
                    End If
                End If
                ChkRs.Close()
            End If
        Else
            Sk_MultiStrNoCreatable = False
        End If
    End Function
    ''' <summary>
    ''' This is the text-key check without a master table or window ID. Its result and its P_Cl
    ''' value follow the same rules as Sk_MultiStrNoCreatable.
    ''' </summary>
    Public Function Sk_MultiStrNoCreatable_1(ByRef P_Nbox As TextBox, ByVal P_Fd1 As String, ByVal P_Fd2 As String, ByVal P_Tbl As String, ByVal P_Cnn As ADODB.Connection, ByRef P_Cl As Object) As Boolean
        On Error Resume Next
        Dim W_telno As Object
        Dim W_Cl As String = String.Empty
        Dim Sno As String = String.Empty
        Dim w_count As Integer
        Dim wk_Com As String = String.Empty
        Dim wsNetwjk As IWshRuntimeLibrary.WshNetwork
        wsNetwjk = New IWshRuntimeLibrary.WshNetworkClass
        wk_Com = wsNetwjk.ComputerName
        Sk_MultiStrNoCreatable_1 = True
        If LTrim(RTrim(P_Nbox.Text)) <> "" Then
            Dim ChkRs As ADODB.Recordset
            ChkRs = New ADODB.Recordset
            ' The existence check always runs against P_Tbl, using the exact typed text as a
            ' quoted literal.
            ChkRs.Open("Select * From  " & P_Tbl & " Where " & P_Fd1 & " = '" & Replace(P_Nbox.Text, "'", "''") & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            w_count = ChkRs.RecordCount
            ChkRs.Close()
            If w_count = 0 Then
                Sno = P_Tbl & P_Nbox.Text
                ChkRs.Open("Select * From  XXX Where Sno = '" & Replace(Sno, "'", "''") & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                w_count = ChkRs.RecordCount
                If w_count > 0 Then
                    If CStr(ChkRs.Fields("CL").Value) <> "" Then W_Cl = ChkRs.Fields("CL").Value
                    ' When the code is unused in the table, a reservation by another computer
                    ' blocks it outright and its name is returned in P_Cl.
                    If LTrim(RTrim(W_Cl)) <> LTrim(RTrim(wk_Com)) Then
                        P_Cl = W_Cl
                        Sk_MultiStrNoCreatable_1 = False
                    End If
                End If
                ChkRs.Close()
            Else
                Dim W_Date As Object
                Dim W_Time As Object
                Dim W_T_Time As Object
                Dim W_T1_Time As Object
                Sno = P_Tbl & P_Nbox.Text
                ChkRs.Open("Select * From  XXX Where Sno = '" & Replace(Sno, "'", "''") & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                w_count = ChkRs.RecordCount
                If w_count > 0 Then
                    If CStr(ChkRs.Fields("CL").Value) <> "" Then W_Cl = ChkRs.Fields("CL").Value
                    If LTrim(RTrim(W_Cl)) <> LTrim(RTrim(wk_Com)) Then
                        W_Date = ChkRs.Fields("Date").Value
                        W_Time = ChkRs.Fields("Time").Value
                        ' These are the same two-hour bounds as the other checks. A stored time of
                        ' 23:30 yields an upper bound that wraps past midnight.
                        W_T_Time = DateAdd(DateInterval.Hour, -2, CDate(W_Time))
                        W_T1_Time = DateAdd(DateInterval.Hour, 2, CDate(W_Time))
                        If CDate(W_Date) = Today Then
                            If TimeOfDay > CDate(W_T_Time) And TimeOfDay < CDate(W_T1_Time) Then
                                P_Cl = W_Cl
                                Sk_MultiStrNoCreatable_1 = False
                            Else
                                ' The stale reservation is removed first, so SK_SavemultiStrSno
                                ' can write this machine's reservation under the same key.
                                ChkRs.Delete(ADODB.AffectEnum.adAffectCurrent)
                                If SK_SavemultiStrSno(P_Nbox, P_Fd1, P_Tbl, P_Cnn, "") = True Then
                                    Sk_MultiStrNoCreatable_1 = True
                                End If
                            End If
                        Else
                            ChkRs.Delete(ADODB.AffectEnum.adAffectCurrent)
                            If SK_SavemultiStrSno(P_Nbox, P_Fd1, P_Tbl, P_Cnn, "") = True Then
                                Sk_MultiStrNoCreatable_1 = True
                            End If
                        End If
                    End If
                End If
                ChkRs.Close()
            End If
        Else
            Sk_MultiStrNoCreatable_1 = False
        End If
    End Function
    ''' <summary>
    ''' Ticks P_Chk when the pressed key, upper-cased, is one of the characters in s; a key outside
    ''' the set leaves the box unchanged. It never clears the check and returns no value.
    ''' </summary>
    Public Function SK_SerialNoValidate(ByRef Intkeyvalue As Short, ByRef P_Chk As CheckBox)
        On Error Resume Next
        Dim s As String = String.Empty
        s = "ABCDEFGHIJKLMNOPQRSTUVWXYZ123456789,./?';:]}=+\|-_)(*&^%$#@!`~0"
        ' InStr is 1-based and returns 0 when the character is absent. Key 97 ("a") becomes "A"
        ' and ticks the box, while key 32 (space) is not in the set and does nothing.
        If InStr(s, UCase(Chr(Intkeyvalue))) > 0 Then
            P_Chk.CheckState = System.Windows.Forms.CheckState.Checked
        End If
    End Function
End Module
