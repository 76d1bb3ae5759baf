' Helpers for keypress filtering and for serials made of a text prefix followed by a number,
' stored per date in a table. SK_MissingStrSno and SK_MissingStrSno_Sql return the first unused
' serial for a date. They read the lowest and highest numeric suffix and stop if the row count
' already fills that span. Otherwise they halve the span by counting rows until fewer than five
' numbers remain, then test each remaining number by exact match. SK_StrSnoExist checks one given
' serial, and all four functions run under On Error Resume Next.
Partial Module Sk_Mod_Req_Globalfunction
    Public Function Sk_KeyValidateSelBox(ByRef Intkeyvalue As Short) As Short
        On Error Resume Next

        Dim SBoxKeys As String = String.Empty

        SBoxKeys = vbCr

        ' Only a carriage return (key code 13) is kept. Any other code, including 0, becomes 0 in
        ' both the ByRef argument and the return value.
        If InStr(SBoxKeys, Chr(Intkeyvalue)) = 0 Then
            Intkeyvalue = 0
        End If

        Return Intkeyvalue
    End Function
    Public Function SK_MissingStrSno(ByVal P_Date As Object, ByVal Dfd As String, ByVal P_Prf As String, ByVal Fd As String, ByVal Tbl As String,
                                     ByVal P_Cnn As ADODB.Connection) As String

        On Error Resume Next

        Dim P_Rc As Integer
        Dim P_No As String = String.Empty
        Dim P_Sv, P_Sv1, P_Rec, P_Half As Double
        Dim P_min, P_max As Long


        Dim P_Cat As Integer
        Dim P_Sc As String = String.Empty
        Dim P_Rs As New ADODB.Recordset

        ' Single quotes are doubled so the date text and prefix can sit inside SQL string
        ' literals. The Like pattern is the trimmed prefix followed by %.
        P_Date = Replace(P_Date & "", "'", "''")
        P_Sc = Replace(LTrim(RTrim(P_Prf)), "'", "''") & "%"
        P_Cat = Len(Trim(P_Prf))
        ' This is the position where the number starts. For prefix "INV" it is 4, so Mid of
        ' "INV17" from 4 is "17" and Val gives 17.
        P_Cat = P_Cat + 1

        P_Rs.Open("Select Min(Val(Mid(" & Fd & "," & P_Cat & "))) as sv," & "Max(Val(Mid(" & Fd & "," & P_Cat & "))) as sv1" & " From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = '" & P_Date & "' And " & Fd & " Like '" & P_Sc & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        ' An empty Min means no row matches this date and prefix. The function then exits without
        ' assigning a result, so the caller receives Nothing.
        If P_Rs(0).Value.ToString <> "" Then
            P_min = P_Rs(0).Value.ToString
            P_max = P_Rs(1).Value.ToString
        Else
            P_Rs.Close()
            Exit Function
        End If
        P_Rs.Close()
        P_Sv = Val(P_max) - Val(P_min) + 1
        P_Rs.Open("Select * From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = '" & P_Date & "' And " & Fd & " Like '" & P_Sc & "' And Val(Mid(" & Fd & "," & P_Cat & ")) Between " & P_min & " And " & P_max & "", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        P_Sv1 = P_Rs.RecordCount
        P_Rs.Close()
        ' If the rows between min and max are exactly as many as the numbers in that range, the
        ' range has no gap and nothing is returned.
        If Val(P_Sv1) = Val(P_Sv) Then
            Exit Function
        End If
        ' Each pass counts the lower half, midpoint included. With min 1 and max 20: half is 10
        ' and the midpoint is 11. If all 11 rows from 1 to 11 exist, min becomes 11 and the span
        ' becomes 10. Otherwise max becomes 11 and the span becomes 11. The loop runs until the
        ' span is at most 4.
        While P_Sv >= 5
            P_Rec = P_min
            P_Half = P_Sv / 2
            P_Half = Fix(Val(P_Half))
            P_Half = Val(P_min) + Val(P_Half)
            P_Sv = Val(P_Half) - Val(P_Rec) + 1
            P_Rs.Open("Select * From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = '" & P_Date & "' And " & Fd & " Like '" & P_Sc & "' And Val(Mid(" & Fd & "," & P_Cat & ")) Between " & P_Rec & " And " & P_Half & "", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            P_Sv1 = P_Rs.RecordCount
            P_Rs.Close()
            If Val(P_Sv1) = Val(P_Sv) Then
                P_min = P_Half
                P_Sv = Val(P_max) - Val(P_min) + 1
            Else
                P_min = P_Rec
                P_max = P_Half
                P_Sv = Val(P_max) - Val(P_min) + 1
            End If
        End While
        ' Scans min to max inclusive. Each candidate is the untrimmed prefix followed by the
        ' number without padding, and the first one with no matching row is returned.
        While Val(P_min) <> Val(P_max) + 1
            P_No = P_Prf & P_min
            P_Rs.Open("Select * From " & Tbl & " Where " & Fd & " = '" & Replace(P_No, "'", "''") & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            P_Rc = P_Rs.RecordCount
            If P_Rc = 0 Then
                SK_MissingStrSno = P_No
                P_Rs.Close()
                Exit Function
            Else
                P_Rs.Close()
                P_min = P_min + 1
            End If
        End While

    End Function
    Public Function SK_MissingStrSno_Sql(ByVal P_Date As Object, ByVal Dfd As String, ByVal P_Prf As String, ByVal Fd As String, ByVal Tbl As String, ByVal P_Cnn As ADODB.Connection, Optional ByVal Fd2 As String = "", Optional ByRef Fd3 As String = "") As String

        On Error Resume Next

        Dim P_sql As String = String.Empty
        Dim P_Rc As Integer
        Dim P_No As String = String.Empty
        Dim P_Sv, P_Sv1 As Integer
        Dim P_Rec, P_Half As Double
        Dim P_min, P_max As Long
        Dim P_tmax As String = String.Empty
        Dim P_Cat As Integer
        Dim P_Sc As String = String.Empty
        Dim P_Rs As New ADODB.Recordset

        P_Date = Replace(P_Date & "", "'", "''")
        P_Sc = Replace(LTrim(RTrim(P_Prf)), "'", "''") & "%"
        P_Cat = Len(Trim(P_Prf))
        P_Cat = P_Cat + 1

        ' Here min and max come directly from Fd, not from the parsed suffix. The date is compared
        ' through style 103 conversion, which yields dd/mm/yyyy text, and Fd3 is the column
        ' filtered by the prefix.
        P_tmax = "Select Min(" & Fd & ") as sv, Max(" & Fd & ") as sv1 From " & Tbl & " Where convert(nvarchar(10)," & Dfd & ",103) = '" & P_Date & "' And " & Fd3 & " Like '" & P_Sc & "'"
        P_Rs.Open(P_tmax, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If P_Rs(0).Value.ToString <> "" Then
            P_min = P_Rs(0).Value
            P_max = P_Rs(1).Value
        Else
            P_Rs.Close()
            Exit Function
        End If
        P_Rs.Close()
        P_Sv = Val(P_max) - Val(P_min) + 1
        P_Rs.Open("Select * From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = '" & P_Date & "' And " & Fd & " Like '" & P_Sc & "' And Val(Mid(" & Fd & "," & P_Cat & ")) Between " & P_min & " And " & P_max & "", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        P_Sv1 = P_Rs.RecordCount
        P_Rs.Close()
        If Val(P_Sv1) = Val(P_Sv) Then
            Exit Function
        End If
        ' Uses the same narrowing as SK_MissingStrSno. A fully occupied lower half moves min up to
        ' the midpoint; otherwise max drops to it.
        While P_Sv >= 5
            P_Rec = P_min
            P_Half = P_Sv / 2
            P_Half = Fix(Val(P_Half))
            P_Half = Val(P_min) + Val(P_Half)
            P_Sv = Val(P_Half) - Val(P_Rec) + 1
            P_sql = "Select * From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = '" & P_Date & "' And " & Fd & " Like '" & P_Sc & "' And Val(Mid(" & Fd & "," & P_Cat & ")) Between " & P_Rec & " And " & P_Half & ""
            P_Rs.Open(P_sql, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            P_Sv1 = P_Rs.RecordCount
            P_Rs.Close()
            If Val(P_Sv1) = Val(P_Sv) Then
                P_min = P_Half
                P_Sv = Val(P_max) - Val(P_min) + 1
            Else
                P_min = P_Rec
                P_max = P_Half
                P_Sv = Val(P_max) - Val(P_min) + 1
            End If
        End While
        While Val(P_min) <> Val(P_max) + 1
            P_No = P_Prf & P_min
            ' Candidates are checked against Fd3, the same column used for the prefix filter
            ' above, not against Fd.
            P_sql = "Select * From " & Tbl & " Where " & Fd3 & " = '" & Replace(P_No, "'", "''") & "'"
            P_Rs.Open(P_sql, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            P_Rc = P_Rs.RecordCount
            If P_Rc = 0 Then
                SK_MissingStrSno_Sql = P_No
                P_Rs.Close()
                Exit Function
            Else
                P_Rs.Close()
                P_min = P_min + 1
            End If
        End While

    End Function
    Public Function SK_StrSnoExist(ByVal P_No As Object, ByVal Fd As String, ByVal Tbl As String, ByVal P_Cnn As ADODB.Connection) As Boolean

        On Error Resume Next

        Dim P_Rc As Integer
        Dim P_Rs As New ADODB.Recordset
        ' Returns True when at least one row's Fd equals the given value as text. Quotes in the
        ' value are doubled for the literal, and the static cursor makes RecordCount report the
        ' real row count.
        P_Rs.Open("Select *  from " & Tbl & " Where " & Fd & " = '" & Replace(P_No & "", "'", "''") & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        P_Rc = P_Rs.RecordCount
        If P_Rc > 0 Then
            SK_StrSnoExist = True
        Else
            SK_StrSnoExist = False
        End If
        P_Rs.Close()

    End Function
End Module
