' Hands out the next prefixed serial number for a table and validates text typed into form text
' boxes against database tables. The numbering function finds the highest numeric suffix already
' stored under the prefix and adds one. It then reserves the candidate by inserting a row into
' table XXX, keyed on the table name joined to the number. If that row already exists, if
' SK_StrSnoExist reports it, or if Update fails with one particular error number, it steps to a
' higher number and tries again. The three validators each count matching rows. Blank input counts
' as valid, and on a match some of them copy looked-up values back into the supplied text boxes.
Partial Module Sk_Mod_Req_Globalfunction
    ''' <summary>
    ''' Returns the reserved number as prefix plus digits. P_Date is ByRef, so the caller can
    ''' receive a later date than it passed in.
    ''' </summary>
    Public Function SK_NewMultiSeriesNo_Sql(ByRef P_Prf As String, ByRef Fd As String, ByVal Tbl As String, ByVal P_Cnn As ADODB.Connection, ByRef P_Date As Object, ByRef Dfd As String, Optional ByRef P_Startno As Integer = 0, Optional ByVal Fd2 As String = "", Optional ByRef Fd3 As String = "") As Object
        On Error Resume Next
        Dim Chkflg As Object
        Dim Tmpno As Long
        Dim Rs_Cnt As Integer
        Dim Tmpline As String = String.Empty
        Dim Tmpsno As String = String.Empty
        Dim Tmpssql As String = String.Empty
        Dim Tmpstr As String = String.Empty
        Dim CHK_idate As Object
        Dim Mach_Nme As String = String.Empty
        ' The computer name is stored in the CL column of each reservation row.
        Dim Net_Obj As New IWshRuntimeLibrary.WshNetwork
        Dim C_field As String = String.Empty
        Mach_Nme = Net_Obj.ComputerName
        Dim Rs_Tmp As New ADODB.Recordset
        Dim Tmpptrn As Object
        Dim Tmplineptrn As Object
        ' Example: P_Prf "INV" gives the LIKE pattern "INV%" and Tmpline "4", so Mid(Fd,4) reads
        ' the digits that follow the prefix.
        Tmpstr = Replace(CStr(Strings.RTrim(Strings.LTrim(P_Prf))), "'", "''") & "%"
        Tmpline = CStr(Strings.Len(Strings.Trim(P_Prf)) + 1)
        ' Runs only when a date column name is given. It finds the latest stored date for this
        ' prefix by matching Fd3, not Fd.
        If Strings.LTrim(Strings.RTrim(Dfd)) <> "" Then
            If IsDate(P_Date) = True Then
                Tmplineptrn = "Select Max(" & CStr(Dfd) & ") as Sdate From " & Tbl & " Where " & Fd3 & " Like '" & Tmpstr & "'"
                Rs_Tmp.Open(Tmplineptrn, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)
                If CStr(Rs_Tmp.Fields("Sdate").Value) <> "" Then
                    CHK_idate = Strings.Format(Rs_Tmp.Fields("Sdate").Value, "dd/MM/yyyy")
                End If
                Rs_Tmp.Close()
                If IsDate(CHK_idate) = True Then
                    ' If the table already holds a date later than the one passed in, P_Date is
                    ' moved forward to that stored date.
                    If CDate(CHK_idate) > CDate(P_Date) Then
                        P_Date = CHK_idate
                    End If
                End If
                ' Tmpssql is still blank here, so SK_MissingStrSno_Sql is always consulted when
                ' this block runs. A non-blank result becomes the candidate and skips the max+1
                ' step.
                If Strings.LTrim(Strings.RTrim(Tmpssql)) = "" Then
                    Tmpssql = SK_MissingStrSno_Sql(P_Date, Dfd, P_Prf, Fd, Tbl, P_Cnn, "Csno", "SeriesName")
                End If
            End If
        End If
        ' With a start number and no numbered rows yet, the start number itself is used, not plus
        ' one. For example, 1001 on an empty table gives "INV1001".
        If P_Startno > 0 Then
            Tmplineptrn = "Select Max(Val(Mid(" & Fd & "," & CStr(Tmpline) & "))) as sv From " & Tbl & " Where " & Fd & " Like '" & Tmpstr & "'"
            Rs_Tmp.Open(Tmplineptrn, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)
            If Rs_Tmp.Fields(0).Value.ToString <> "" Then
                Tmpno = Rs_Tmp.Fields(0).Value
            Else
                Tmpno = 0
            End If
            Rs_Tmp.Close()
            If Tmpno = 0 Then
                Tmpno = P_Startno
                Tmpssql = P_Prf & CStr(Tmpno)
            End If
        End If
        If LTrim(RTrim(Tmpssql)) = "" Then
            ' Max suffix plus one. For example, stored INV7 and INV17 give Max(Val(Mid(...))) =
            ' 17, so the candidate is INV18. A null max on an empty match gives INV1.
            Tmpsno = "Select Max(Val(Mid(" & Fd & "," & CStr(Tmpline) & "))) as sv From " & Tbl & " Where " & Fd & " Like '" & Tmpstr & "'"
            Rs_Tmp.Open(Tmpsno, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)
            If Rs_Tmp.Fields(0).Value.ToString <> "" Then
                Tmpno = Rs_Tmp.Fields(0).Value
            Else : Tmpno = 0
            End If
            Tmpno = Tmpno + 1
            Rs_Tmp.Close()
            ' Chkflg is set to 1 only on this max+1 path. LoopX uses it to choose between
            ' recomputing the max and stepping upward from Tmpno.
            Chkflg = 1
            Tmpssql = P_Prf & CStr(Tmpno)
        End If

        ' The reservation key puts the table name in front of the number. Table "Sales" and number
        ' "INV18" give "SalesINV18".
        Tmpptrn = Tbl & Tmpssql
        Rs_Tmp.Open("Select * from XXX Where Sno = '" & Replace(CStr(Tmpptrn), "'", "''") & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        ' With a static cursor RecordCount is the real row count. Zero means nobody has reserved
        ' this key yet.
        Rs_Cnt = Rs_Tmp.RecordCount
        If Rs_Cnt = 0 Then
            Rs_Tmp.AddNew()
            Rs_Tmp.Fields("Sno").Value = Tmpptrn
            Rs_Tmp.Fields("No").Value = Tmpssql
            Rs_Tmp.Fields("Name").Value = Tbl
            Rs_Tmp.Fields("CL").Value = Mach_Nme
            C_field = ""
            ' If XXX has no Date column, the Fields lookup errors, Resume Next skips the
            ' assignment and C_field stays blank. In that case no Date or Time is written.
            C_field = Rs_Tmp.Fields("Date").Name
            If Strings.LTrim(Strings.RTrim(C_field)) <> "" Then
                Rs_Tmp.Fields("Date").Value = Format(Today, "dd/MM/yyyy")
                Rs_Tmp.Fields("Time").Value = Format(TimeOfDay, "hh:mm:ss tt")
            End If
            ' The row is written only if SK_StrSnoExist returns False for the key. Update runs
            ' under Err1, so a failed insert jumps to the retry handler instead of being skipped.
            If Not SK_StrSnoExist(Tmpptrn, "Sno", "XXX", P_Cnn) Then
                On Error GoTo Err1
                Rs_Tmp.Update()
                SK_NewMultiSeriesNo_Sql = Tmpssql
                Rs_Tmp.Close()
                Exit Function
            Else
                Rs_Tmp.CancelUpdate()
            End If
            Rs_Tmp.Close()
        Else
            Rs_Tmp.Close()
        End If
' Retry entry, reached when the candidate key is already present. It either recomputes max+1 once
' or counts upward from Tmpno until SK_StrSnoExist returns False.
LoopX:
        If Val(Chkflg) = 0 Then
            Rs_Tmp.Open("Select Max(Val(Mid(" & Fd & "," & CStr(Tmpline) & "))) as sv From " & Tbl & " Where " & Fd & " Like '" & Tmpstr & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)
            If Rs_Tmp.Fields(0).Value.ToString <> "" Then
                Tmpno = Rs_Tmp.Fields(0).Value
            Else : Tmpno = 0
            End If
            Tmpno = Tmpno + 1
            Rs_Tmp.Close()
            Chkflg = 1
        Else
            ' The value 5 only seeds the loop with a nonzero count. The loop ends when a free key
            ' is found.
            Rs_Cnt = 5
            Tmpno = Tmpno + 1
            Do While Rs_Cnt <> 0
                Tmpssql = P_Prf & CStr(Tmpno)
                Tmpptrn = Tbl & Tmpssql
                If Not SK_StrSnoExist(Tmpptrn, "Sno", "XXX", P_Cnn) Then
                    Rs_Cnt = 0
                Else : Tmpno = Tmpno + 1
                End If
            Loop
        End If
        Tmpssql = P_Prf & CStr(Tmpno)
        Tmpptrn = Tbl & Tmpssql
        ' Same reservation attempt as above for the new candidate. A clash sends control back to
        ' LoopX, so this repeats until an insert succeeds.
        Rs_Tmp.Open("Select * from XXX Where Sno = '" & Replace(CStr(Tmpptrn), "'", "''") & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        Rs_Cnt = Rs_Tmp.RecordCount
        If Rs_Cnt = 0 Then
            Rs_Tmp.AddNew()
            Rs_Tmp.Fields("Sno").Value = Tmpptrn
            Rs_Tmp.Fields("No").Value = Tmpssql
            Rs_Tmp.Fields("Name").Value = Tbl
            Rs_Tmp.Fields("CL").Value = Mach_Nme
            C_field = ""
            C_field = Rs_Tmp.Fields("Date").Name
            If Strings.LTrim(Strings.RTrim(C_field)) <> "" Then
                Rs_Tmp.Fields("Date").Value = Format(Today, "dd/MM/yyyy")
                Rs_Tmp.Fields("Time").Value = Format(TimeOfDay, "hh:mm:ss tt")
            End If
            If Not SK_StrSnoExist(Tmpptrn, "Sno", "XXX", P_Cnn) Then
                On Error GoTo Err1
                Rs_Tmp.Update()
                SK_NewMultiSeriesNo_Sql = Tmpssql
            Else
                Rs_Tmp.CancelUpdate()
                Rs_Tmp.Close()
                GoTo LoopX
            End If
            Rs_Tmp.Close()
            Exit Function
        Else
            Rs_Tmp.Close()
            GoTo LoopX
        End If
Err1:
        ' Only this one error number from Update triggers a retry. It cancels the pending row and
        ' picks another number.
        If Err.Number = "-2147217887" Then
            Rs_Tmp.CancelUpdate()
            Rs_Tmp.Close()
            If Val(Chkflg) = 0 Then
                Rs_Tmp.Open("Select Max(Val(Mid(" & Fd & "," & CStr(Tmpline) & "))) as sv From " & Tbl & " Where " & Fd & " Like '" & Tmpstr & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)
                If Rs_Tmp.Fields(0).Value.ToString <> "" Then
                    Tmpno = Rs_Tmp.Fields(0).Value
                Else : Tmpno = 0
                End If
                Tmpno = Tmpno + 1
                Rs_Tmp.Close()
                Chkflg = 1
            Else
                ' Unlike the LoopX branch, Tmpno is not incremented first, so probing starts at
                ' the number that just failed.
                Rs_Cnt = 5
                Do While Rs_Cnt <> 0
                    Tmpssql = P_Prf & CStr(Tmpno)
                    Tmpptrn = Tbl & Tmpssql
                    If Not SK_StrSnoExist(Tmpptrn, "Sno", "XXX", P_Cnn) Then
                        Rs_Cnt = 0
                    Else : Tmpno = Tmpno + 1
                    End If
                Loop
            End If
            Tmpssql = P_Prf & CStr(Tmpno)
            Tmpptrn = Tbl & Tmpssql
            Rs_Tmp.Open("Select * from XXX Where Sno = '" & Replace(CStr(Tmpptrn), "'", "''") & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            Rs_Cnt = Rs_Tmp.RecordCount
            If Rs_Cnt = 0 Then
                Rs_Tmp.AddNew()
                Rs_Tmp.Fields("Sno").Value = Tmpptrn
                Rs_Tmp.Fields("No").Value = Tmpssql
                Rs_Tmp.Fields("Name").Value = Tbl
                Rs_Tmp.Fields("CL").Value = Mach_Nme
                C_field = ""
                C_field = Rs_Tmp.Fields("Date").Name
                If Strings.LTrim(Strings.RTrim(C_field)) <> "" Then
                    Rs_Tmp.Fields("Date").Value = Format(Today, "dd/MM/yyyy")
                    Rs_Tmp.Fields("Time").Value = Format(TimeOfDay, "hh:mm:ss tt")
                End If
                If Not SK_StrSnoExist(Tmpptrn, "Sno", "XXX", P_Cnn) Then
                    On Error GoTo Err1
                    Rs_Tmp.Update()
                    SK_NewMultiSeriesNo_Sql = Tmpssql
                Else
                    Rs_Tmp.CancelUpdate()
                    Rs_Tmp.Close()
                    GoTo LoopX
                End If
                Rs_Tmp.Close()
                Exit Function
            Else
                Rs_Tmp.Close()
                GoTo LoopX
            End If
        Else
            ' Any other error resumes at the statement after the one that raised it.
            Resume Next
        End If
    End Function

    ''' <summary>
    ''' Returns True for blank text. Otherwise it returns True only when some row's field equals the
    ''' untrimmed text exactly, with single quotes doubled for the SQL literal.
    ''' </summary>
    Public Function SK_SNamevalidate(ByRef P_Nbox As System.Windows.Forms.TextBox, ByVal P_Strfield As Object, ByVal P_Tbl As Object, ByVal ConS As ADODB.Connection) As Boolean
        On Error Resume Next
        If Strings.LTrim(Strings.RTrim(P_Nbox.Text)) <> "" Then
            Dim Rs_Tmp1 As New ADODB.Recordset
            Dim Tmptexts As String
            Dim Rs_Cnt As Integer
            SK_SNamevalidate = False
            Rs_Tmp1.Open("Select * From " & P_Tbl & " Where " & P_Strfield & " = '" & Replace(P_Nbox.Text, "'", "''") & "'", ConS, ADODB.CursorTypeEnum.adOpenStatic)
            Rs_Cnt = Rs_Tmp1.RecordCount
            If Rs_Cnt > 0 Then
                SK_SNamevalidate = True
            End If
            Rs_Tmp1.Close()
        Else : SK_SNamevalidate = True
        End If
    End Function

    ''' <summary>
    ''' Returns True for blank text or when at least one row matches. On a match it can also copy a
    ''' result column into P_Rbox.
    ''' </summary>
    Public Function SK_StrvalidateSingle(ByRef P_Tbox As System.Windows.Forms.TextBox, ByVal P_FldName As Object, ByVal P_Tbl As Object, ByVal ConS As ADODB.Connection, Optional ByRef P_Type As Integer = 0, Optional ByRef P_RField As String = "", Optional ByRef P_Rbox As System.Windows.Forms.TextBox = Nothing) As Boolean
        On Error Resume Next
        If Strings.LTrim(Strings.RTrim(P_Tbox.Text)) <> "" Then
            SK_StrvalidateSingle = False
            Dim Rs_Tmp1 As New ADODB.Recordset
            Dim Tmptexts As String
            Dim Rs_Cnt As Integer
            ' A positive P_Type compares the numeric value of the column with the trimmed text.
            ' Otherwise the trimmed column is compared with the trimmed text.
            If P_Type > 0 Then
                Rs_Tmp1.Open("Select * From " & P_Tbl & " Where Val(" & P_FldName & ") = '" & Replace(Strings.LTrim(Strings.RTrim(P_Tbox.Text)), "'", "''") & "'", ConS, ADODB.CursorTypeEnum.adOpenStatic)
            Else
                Rs_Tmp1.Open("Select * From " & P_Tbl & " Where ltrim(rtrim(" & P_FldName & ")) = '" & Replace(Strings.LTrim(Strings.RTrim(P_Tbox.Text)), "'", "''") & "'", ConS, ADODB.CursorTypeEnum.adOpenStatic)
            End If
            Rs_Cnt = Rs_Tmp1.RecordCount
            If Rs_Cnt > 0 Then
                SK_StrvalidateSingle = True
                ' P_Rbox must be supplied whenever P_RField is non-blank. The value comes from the
                ' first matching row.
                If Strings.LTrim(Strings.RTrim(P_RField)) <> "" Then
                    P_Rbox.Text = CStr(Rs_Tmp1.Fields(P_RField).Value)
                End If
            End If
            Rs_Tmp1.Close()
        Else : SK_StrvalidateSingle = True
        End If
    End Function


    ''' <summary>
    ''' Resolves typed text to a row and rewrites both boxes. P_Tbox receives the P_Strfield value
    ''' and P_Nbox the P_Intfield value of the first matching row, by column position 0 and 1.
    ''' </summary>
    Public Function SK_StrvalidateProd(ByRef P_Tbox As System.Windows.Forms.TextBox, ByRef P_Nbox As System.Windows.Forms.TextBox, ByVal P_Intfield As Object, ByVal P_Strfield As Object, ByVal P_Tbl As Object, ByVal ConS As ADODB.Connection, Optional P_OField As String = "") As Boolean
        On Error Resume Next
        If Strings.LTrim(Strings.RTrim(P_Tbox.Text)) <> "" Then
            Dim Rs_Tmp1 As New ADODB.Recordset
            Dim Tmptexts As String
            Dim Rs_Cnt As Integer
            SK_StrvalidateProd = False
            ' When P_OField is given, it is tried first as an exact match. The broader lookup runs
            ' only if that finds nothing, and P_Tbox still holds the typed text at that point.
            If Strings.LTrim(Strings.RTrim(P_OField)) <> "" Then
                Rs_Tmp1.Open("Select " & P_Strfield & " , " & P_Intfield & " From " & P_Tbl & " Where " & P_OField & " = '" & Replace(P_Tbox.Text, "'", "''") & "'", ConS, ADODB.CursorTypeEnum.adOpenKeyset)
                Rs_Cnt = Rs_Tmp1.RecordCount
                If Rs_Cnt > 0 Then
                    P_Tbox.Text = Rs_Tmp1.Fields(0).Value
                    P_Nbox.Text = Rs_Tmp1.Fields(1).Value
                    SK_StrvalidateProd = True
                End If
                Rs_Tmp1.Close()
                If SK_StrvalidateProd = False Then
                    ' Matches either the numeric value of P_Intfield or an exact P_Strfield.
                    ' Typing "12" finds a row whose P_Intfield value is 12, and typing a name
                    ' finds it by P_Strfield.
                    Rs_Tmp1.Open("Select " & P_Strfield & " , " & P_Intfield & " From " & P_Tbl & " Where val(" & P_Intfield & ") = '" & Replace(P_Tbox.Text, "'", "''") & "' Or " & P_Strfield & " = '" & Replace(P_Tbox.Text, "'", "''") & "'", ConS, ADODB.CursorTypeEnum.adOpenKeyset)
                    Rs_Cnt = Rs_Tmp1.RecordCount
                    If Rs_Cnt > 0 Then
                        P_Tbox.Text = Rs_Tmp1.Fields(0).Value
                        P_Nbox.Text = Rs_Tmp1.Fields(1).Value
                        SK_StrvalidateProd = True
                    End If
                    Rs_Tmp1.Close()
                End If
            Else
                Rs_Tmp1.Open("Select " & P_Strfield & " , " & P_Intfield & " From " & P_Tbl & " Where val(" & P_Intfield & ") = '" & Replace(P_Tbox.Text, "'", "''") & "' Or " & P_Strfield & " = '" & Replace(P_Tbox.Text, "'", "''") & "'", ConS, ADODB.CursorTypeEnum.adOpenKeyset)
                Rs_Cnt = Rs_Tmp1.RecordCount
                If Rs_Cnt > 0 Then
                    P_Tbox.Text = Rs_Tmp1.Fields(0).Value
                    P_Nbox.Text = Rs_Tmp1.Fields(1).Value
                    SK_StrvalidateProd = True
                End If
                Rs_Tmp1.Close()
            End If
        Else : SK_StrvalidateProd = True
        End If
    End Function

End Module
