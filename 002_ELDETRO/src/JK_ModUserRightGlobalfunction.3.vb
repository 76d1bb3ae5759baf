' Hands out the next free serial number for a prefixed code column and reserves it by inserting a
' row into table XXX. RK_NewMultiSeriesNo first asks one of the two gap finders for an unused
' number inside the existing range: RK_MissingStrSno when a date column is given,
' RK_MissingStrSnoWD otherwise. If they return nothing, it falls back to the highest number plus
' one. The two gap finders narrow a numeric range by halving it. They count matching rows in both
' the data table and XXX, then scan the last few candidates one by one. Every function runs under
' On Error Resume Next, so a failing statement is skipped and execution continues.
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module JK_ModUserRightGlobalfunction
    ''' <summary>
    ''' Returns P_Prf followed by a number, for example "INV12". The string is returned only after a
    ''' row with Sno = Tbl &amp; that value, No = the value, Name = Tbl and CL = the computer name
    ''' has been added to XXX. P_Date and Dfd select the dated gap search. P_Startno seeds the
    ''' series when no numbered row exists yet.
    ''' </summary>
    Public Function RK_NewMultiSeriesNo(P_Prf As String, Fd As String, Tbl As String, P_Cnn As ADODB.Connection, Optional P_Date As Date = #12:00:00 AM#, Optional Dfd As String = "", Optional P_Startno As Long = 0) As Object
        On Error Resume Next
        Dim sn As String = String.Empty
        Dim NE As String = String.Empty
        Dim NC As String = String.Empty
        Dim NM As String = String.Empty
        Dim Fn As Integer = 0
        Dim sv As Integer = 0
        Dim rs As New ADODB.Recordset
        Dim F_No As Integer
        Dim Rcount As Integer
        Dim xQuery As String = String.Empty
        Dim xQuery1 As String = String.Empty
        Dim xQuery2 As String = String.Empty
        Dim xQuery3 As String = String.Empty
        Dim xQuery4 As String = String.Empty
        Dim xQuery5 As String = String.Empty
        Dim xQuery6 As String = String.Empty
        Dim xQuery7 As String = String.Empty

        rs = New ADODB.Recordset
        Dim M_Comp As New IWshRuntimeLibrary.WshNetwork
        ' The machine name is stored in the CL column of the reservation row.
        NC = M_Comp.ComputerName

        ' The LIKE pattern keeps only codes that start with the prefix; quotes in the prefix are
        ' doubled so the literal stays valid.
        sn = P_Prf.Trim.Replace("'", "''") & "%"

        ' Fn is the position where the digits begin, so Mid(Fd, Fn) strips the prefix: for prefix
        ' "INV", Fn = 4 and "INV12" yields 12.
        Fn = P_Prf.Trim.Length
        Fn = Fn + 1

        ' A date column turns on the dated gap search; without one, gaps are searched across all
        ' rows with the prefix.
        If Dfd.Trim <> "" Then
            If IsDate(P_Date) Then
                ' Finds the latest date already used for this prefix, so the gap search looks at
                ' that day when it is newer than the requested date.
                xQuery = "Select Max(" & Dfd & ") as Sdate From " & Tbl & " Where " & Fd & " Like '" & sn & "'"
                rs.Open(xQuery, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)
                Dim xDate As Object
                If Not IsDBNull(rs.Fields("Sdate").Value) Then
                    If rs.Fields("Sdate").Value <> "" Then
                        xDate = Format(rs.Fields("Sdate"), "dd/MM/yyyy")
                    Else
                        xDate = Nothing
                    End If
                End If

                If rs IsNot Nothing Then rs.Close()
                ' Only a later stored date replaces P_Date; an earlier or missing one leaves the
                ' caller's date in force.
                If IsDate(xDate) Then
                    If CDate(xDate) > CDate(P_Date) Then P_Date = xDate
                End If

                ' Looks for an unused number inside the range already used on P_Date; an empty
                ' result means the range has no gap.
                If NM.Trim = "" Then NM = RK_MissingStrSno(P_Date, Dfd, P_Prf, Fd, Tbl, P_Cnn)
            End If
        Else
            ' Same gap search as above, but over every row with the prefix regardless of date.
            If NM.Trim = "" Then NM = RK_MissingStrSnoWD(P_Prf, Fd, Tbl, P_Cnn)
        End If

        ' When the table holds no numbered codes for this prefix, the max query gives 0 and the
        ' series starts at P_Startno. This replaces any gap result. F_No stays 0, so a collision
        ' on this value makes the loop below switch to max plus one.
        If P_Startno > 0 Then
            xQuery1 = "Select Max(Val(Mid(" & Fd & "," & Fn & "))) as sv From " & Tbl & " Where " & Fd & " Like '" & sn & "'"
            rs.Open(xQuery1, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)
            If Not IsDBNull(rs.Fields(0).Value) Then
                If rs.Fields(0).Value <> "" Then
                    sv = rs.Fields(0).Value
                Else
                    sv = 0
                End If
            End If
            If rs IsNot Nothing Then rs.Close()
            If sv = 0 Then
                sv = P_Startno
                NM = P_Prf & sv
            End If
        End If

        ' No gap and no start number: the candidate becomes the highest existing suffix plus one,
        ' for example max 41 gives prefix & 42.
        If NM.Trim = "" Then 'When No missing
            xQuery2 = "Select Max(Val(Mid(" & Fd & "," & Fn & "))) as sv From " & Tbl & " Where " & Fd & " Like '" & sn & "'"
            rs.Open(xQuery2, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)

            If Not IsDBNull(rs.Fields(0).Value) Then
                If rs.Fields(0).Value <> "" Then
                    sv = rs.Fields(0).Value
                Else
                    sv = 0
                End If
            End If
            sv = sv + 1
            If rs IsNot Nothing Then rs.Close()
            ' F_No = 1 records that sv already holds a max-based value, so later retries just
            ' increment sv instead of querying the max again.
            F_No = 1
            NM = P_Prf & sv
        End If

' Reservation attempt for the current NM. Later collisions jump back here before the loop picks
' another number.
Xvl:
        NE = Tbl & NM
        xQuery3 = "Select * from XXX Where Sno = '" & NE.Replace("'", "''") & "'"
        rs.Open(xQuery3, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        Rcount = rs.RecordCount
        ' The row is added only when XXX has no entry for this Sno. RK_StrSnoExist is checked
        ' again right before Update to catch a row added in the meantime.
        If Rcount = 0 Then
            rs.AddNew()
            rs.Fields("Sno").Value = NE
            rs.Fields("No").Value = NM
            rs.Fields("Name").Value = Tbl
            rs.Fields("CL").Value = NC

            If RK_StrSnoExist(NE, "Sno", "XXX", P_Cnn) = False Then
                On Error Resume Next
                rs.Update()
                RK_NewMultiSeriesNo = NM
                If rs IsNot Nothing Then rs.Close()
                Exit Function
            Else
                rs.CancelUpdate()
                If rs IsNot Nothing Then rs.Close()
            End If
        Else
            If rs IsNot Nothing Then rs.Close()
        End If

        ' Retry loop. Each pass picks a new candidate, tries to reserve it, and either leaves with
        ' the result or jumps back to Xvl.
        Do While True
            ' F_No = 0 means the last candidate came from a gap search or the start number, so the
            ' next one is taken as max plus one.
            If Val(F_No) = 0 Then
                xQuery4 = "Select Max(Val(Mid(" & Fd & "," & Fn & "))) as sv From " & Tbl & " Where " & Fd & " Like '" & sn & "'"
                rs.Open(xQuery4, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)
                If Not IsDBNull(rs.Fields(0).Value) Then
                    If rs.Fields(0).Value <> "" Then
                        sv = rs.Fields(0).Value
                    Else
                        sv = 0
                    End If
                End If
                sv = sv + 1
                If rs IsNot Nothing Then rs.Close()
                F_No = 1
            Else
                ' N_Nm works only as a stop flag: sv is increased until RK_StrSnoExist reports
                ' that Tbl & prefix & sv is absent from XXX.
                Dim N_Nm As Integer = 5
                sv = sv + 1
                Do While N_Nm <> 0
                    NM = P_Prf & sv
                    NE = Tbl & NM
                    If RK_StrSnoExist(NE, "Sno", "XXX", P_Cnn) = False Then
                        N_Nm = 0
                    Else
                        sv = sv + 1
                    End If
                Loop
            End If

            NM = P_Prf & sv
            NE = Tbl & NM
            xQuery5 = "Select * from XXX Where Sno = '" & NE.Replace("'", "''") & "'"
            rs.Open(xQuery5, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            Rcount = rs.RecordCount

            ' Same insert as at Xvl. On success the function result is set and Exit Do leaves the
            ' loop, which reaches Exit Function.
            If Rcount = 0 Then
                rs.AddNew()
                rs.Fields("Sno").Value = NE
                rs.Fields("No").Value = NM
                rs.Fields("Name").Value = Tbl
                rs.Fields("CL").Value = NC
                If RK_StrSnoExist(NE, "Sno", "XXX", P_Cnn) = False Then
                    On Error Resume Next
                    rs.Update()
                    RK_NewMultiSeriesNo = NM
                    If rs IsNot Nothing Then rs.Close()
                Else
                    rs.CancelUpdate()
                    If rs IsNot Nothing Then rs.Close()
                    ' A collision returns to Xvl with the same NM. That attempt fails again, and
                    ' the loop then moves on by increasing sv.
                    GoTo Xvl
                End If
                Exit Do
            Else
                If rs IsNot Nothing Then rs.Close()
                GoTo Xvl
            End If

X:              If Err.Number = "-2147217887" Then
                rs.CancelUpdate()
                If rs IsNot Nothing Then rs.Close()
                If Val(F_No) = 0 Then
                    xQuery6 = "Select Max(Val(Mid(" & Fd & "," & Fn & "))) as sv From " & Tbl & " Where " & Fd & " Like '" & sn & "'"
                    rs.Open(xQuery6, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)
                    If Not IsDBNull(rs.Fields(0).Value) Then
                        If rs.Fields(0).Value <> "" Then
                            sv = rs.Fields(0).Value
                        Else
                            sv = 0
                        End If
                    End If
                    sv = sv + 1
                    If rs IsNot Nothing Then rs.Close()
                    F_No = 1
                Else
                    Dim N_Nm As Integer = 5
                    Do While N_Nm <> 0
                        NM = P_Prf & sv
                        NE = Tbl & NM
                        If RK_StrSnoExist(NE, "Sno", "XXX", P_Cnn) = False Then
                            N_Nm = 0
                        Else
                            sv = sv + 1
                        End If
                    Loop
                End If

                NM = P_Prf & sv
                NE = Tbl & NM
                xQuery7 = "Select * from XXX Where Sno = '" & NE.Replace("'", "''") & "'"
                rs.Open(xQuery7, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                Rcount = rs.RecordCount
                If Rcount = 0 Then
                    rs.AddNew()
                    rs.Fields("Sno").Value = NE
                    rs.Fields("No").Value = NM
                    rs.Fields("Name").Value = Tbl
                    rs.Fields("CL").Value = NC
                    If RK_StrSnoExist(NE, "Sno", "XXX", P_Cnn) = False Then
                        On Error Resume Next
                        rs.Update()
                        RK_NewMultiSeriesNo = NM
                        If rs IsNot Nothing Then
                            rs.Close()
                            Exit Function
                        End If
                    Else
                        rs.CancelUpdate()
                        If rs IsNot Nothing Then rs.Close()
                        GoTo Xvl
                    End If
                    Exit Do
                Else
                    If rs IsNot Nothing Then rs.Close()
                    GoTo Xvl
                End If
            Else
                GoTo L1
            End If
        Loop
        Exit Function
L1:
        Resume Next
        sn = Nothing
        Fn = 0
        NE = Nothing
        NC = Nothing
        NM = Nothing
        sv = 0
        F_No = 0
        Rcount = 0
        rs = Nothing
        M_Comp = Nothing
        xQuery = Nothing
        xQuery1 = Nothing
        xQuery2 = Nothing
        xQuery3 = Nothing
        xQuery4 = Nothing
        xQuery5 = Nothing
        xQuery6 = Nothing
        xQuery7 = Nothing
    End Function

    ''' <summary>
    ''' Finds the lowest free number for the prefix among rows whose date column matches P_Date. It
    ''' returns "" when the used range on that day is full or the first query gives an empty value.
    ''' Min and max suffixes form the range [Fv, Tv]. While at least five slots remain, the lower
    ''' half is counted: rows in Tbl plus reservations in XXX. A full half moves the search to the
    ''' upper half, otherwise the search keeps the lower half. The remaining slots are then checked
    ''' one by one.
    ''' </summary>
    Public Function RK_MissingStrSno(P_Date As Date, Dfd As String, P_Prf As String, Fd As String, Tbl As String, P_Cnn As ADODB.Connection) As String
        On Error Resume Next

        Dim sn As String = String.Empty
        Dim Fn As Integer = 0
        Dim NE As String = String.Empty
        Dim Tn As Integer
        Dim Rcount As Integer
        Dim RcountN As Integer
        Dim NM As String = String.Empty
        Dim MinV As Integer
        Dim MaxV As Integer
        Dim M_Rcount As Integer
        Dim Fv As Integer
        Dim Tv As Integer
        Dim Mv As Integer
        Dim Mc As Integer
        Dim TMv As Integer
        Dim Rs As New ADODB.Recordset
        Dim xQuery, xQuery1, xQuery2, xQuery3, xQuery4, xQuery5 As String
        xQuery = String.Empty
        xQuery1 = String.Empty
        xQuery2 = String.Empty
        xQuery3 = String.Empty
        xQuery4 = String.Empty
        xQuery5 = String.Empty

        ' Fn points just past the prefix, so Mid(Fd, Fn) isolates the numeric suffix.
        sn = P_Prf.Trim.Replace("'", "''") & "%"
        Fn = P_Prf.Trim.Length


        Fn = Fn + 1

        ' The XXX pattern starts with the table name. Tn = table length + prefix length + 1, so
        ' Mid(Sno, Tn) skips both the table name and the prefix in Sno values.
        NE = Tbl.Trim.Replace("'", "''") & "%"
        Tn = Tbl.Trim.Length
        Tn = Fn + Tn

        ' Fetches the smallest and largest suffix used on P_Date. The date column is formatted as
        ' dd/MM/yyyy and compared with P_Date concatenated as text.
        xQuery = "Select Min(Val(Mid(" & Fd & "," & Fn & "))) as sv,Max(Val(Mid(" & Fd & "," & Fn & "))) as sv1 From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = '" & P_Date & "' And " & Fd & " Like '" & sn & "'"
        rs.Open(xQuery, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)

        If rs.Fields(0).Value <> "" Then
            If IsDBNull(rs.Fields(0).Value) Then
                Fv = 0
            Else
                Fv = rs.Fields(0).Value
            End If
            If IsDBNull(rs.Fields(1).Value) Then
                Tv = 0
            Else
                Tv = rs.Fields(1).Value
            End If
        Else
            If rs IsNot Nothing Then rs.Close()
            RK_MissingStrSno = ""
            Exit Function
        End If
        If rs IsNot Nothing Then rs.Close()

        ' MinV is the number of slots in the range: Fv = 3, Tv = 12 gives 10.
        MinV = Val(Tv) - Val(Fv) + 1

        xQuery1 = "Select * From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = '" & P_Date & "' And " & Fd & " Like '" & sn & "' And Val(Mid(" & Fd & "," & Fn & ")) Between " & Fv & " And " & Tv & ""
        rs.Open(xQuery1, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)
        M_Rcount = rs.RecordCount
        If rs IsNot Nothing Then rs.Close()
        ' As many rows as slots means every number from Fv to Tv is taken, so there is no gap to
        ' report.
        If Val(M_Rcount) = Val(MinV) Then
            RK_MissingStrSno = "" : Exit Function
        Else
            Do While MinV >= 5
                MaxV = Fv
                ' Mv is an Integer, so the Double from MinV / 2 is rounded on assignment: 20 slots
                ' from Fv = 1 give Mv = 11 and a lower half of 1 to 11, which is 11 slots.
                Mv = MinV / 2
                Mv = Val(Mv)
                Mv = Val(Fv) + Val(Mv)
                MinV = Val(Mv) - Val(MaxV) + 1

                xQuery2 = "Select * From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = '" & P_Date & "' And " & Fd & " Like '" & sn & "' And Val(Mid(" & Fd & "," & Fn & ")) Between " & MaxV & " And " & Mv & ""
                rs.Open(xQuery2, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)
                Mc = rs.RecordCount
                rs.Close()

                ' Reservations already made in XXX for this table and prefix also count as used
                ' numbers in the half being examined.
                xQuery3 = "Select * From XXX Where Sno Like '" & NE & "' And Val(Mid(Sno," & Tn & ")) Between " & MaxV & " And " & Mv & ""
                rs.Open(xQuery3, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)
                TMv = rs.RecordCount
                If rs IsNot Nothing Then rs.Close()

                M_Rcount = Mc + TMv
                ' A full lower half moves Fv to the half's top, so 1 to 20 becomes 11 to 20 with
                ' 10 slots. Otherwise Tv drops to the top of the half, giving 1 to 11.
                If M_Rcount = MinV Then
                    Fv = Mv
                    MinV = Tv - Fv + 1
                Else
                    Fv = MaxV
                    Tv = Mv
                    MinV = Tv - Fv + 1
                End If
            Loop

            ' Linear scan of the last slots. The first number found neither as a code in Tbl nor
            ' as a Sno in XXX is returned.
            Do While Fv <> Tv + 1
                NM = P_Prf & Fv
                NE = Tbl & NM
                Rcount = 0 : RcountN = 0
                xQuery4 = "Select * From " & Tbl & " Where " & Fd & " = '" & NM.Replace("'", "''") & "'"
                rs.Open(xQuery4, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)
                Rcount = rs.RecordCount
                If rs IsNot Nothing Then rs.Close()

                xQuery5 = "Select * From XXX Where Sno = '" & NE.Replace("'", "''") & "'"
                rs.Open(xQuery5, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)
                RcountN = rs.RecordCount
                If rs IsNot Nothing Then rs.Close()
                If Rcount = 0 And RcountN = 0 Then
                    RK_MissingStrSno = NM
                    Exit Function
                End If
                Fv = Fv + 1
            Loop
        End If

        ' This point is reached only when the scan ends without a free number, so the function
        ' returns its default empty value.
        sn = Nothing
        Fn = 0
        NE = Nothing
        Tn = 0
        Rcount = 0
        RcountN = 0
        NM = Nothing
        MinV = 0
        MaxV = 0
        M_Rcount = 0
        Fv = 0
        Tv = 0
        Mv = 0
        Mc = 0
        TMv = 0
        Rs = Nothing
        xQuery = Nothing
        xQuery1 = Nothing
        xQuery2 = Nothing
        xQuery3 = Nothing
        xQuery4 = Nothing
        xQuery5 = Nothing
    End Function

    ''' <summary>
    ''' Same gap search as RK_MissingStrSno, but over every row with the prefix, with no date
    ''' filter. It returns "" when the range from the smallest to the largest suffix is full.
    ''' </summary>
    Public Function RK_MissingStrSnoWD(P_Prf As String, Fd As String, Tbl As String, P_Cnn As ADODB.Connection) As String
        On Error Resume Next
        Dim sn As String = String.Empty
        Dim Fn As Integer = 0
        Dim NE As String = String.Empty
        Dim Tn As Integer
        Dim Rcount As Integer
        Dim RcountN As Integer
        Dim NM As String = String.Empty
        ' The range values are Doubles here, so the halving step truncates with Fix instead of
        ' relying on rounding on assignment.
        Dim MinV As Double
        Dim MaxV As Double
        Dim M_Rcount As Double
        Dim Fv As Double
        Dim Tv As Double
        Dim Mv As Double
        Dim Mc As Integer
        Dim TMv As Integer
        Dim Rs As New ADODB.Recordset
        Dim xQuery, xQuery1, xQuery2, xQuery3, xQuery4, xQuery5 As String
        xQuery = String.Empty
        xQuery1 = String.Empty
        xQuery2 = String.Empty
        xQuery3 = String.Empty
        xQuery4 = String.Empty
        xQuery5 = String.Empty

        sn = P_Prf.Trim.Replace("'", "''") & "%"
        Fn = P_Prf.Trim.Length
        Fn = Fn + 1

        NE = Tbl.Trim.Replace("'", "''") & "%"
        Tn = Tbl.Trim.Length
        Tn = Fn + Tn

        ' Smallest and largest numeric suffix among all codes that start with the prefix.
        xQuery = "Select Min(Val(Mid(" & Fd & "," & Fn & "))) as sv,Max(Val(Mid(" & Fd & "," & Fn & "))) as sv1 From " & Tbl & " Where " & Fd & " Like '" & sn & "'"
        rs.Open(xQuery, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)

        If rs.Fields(0).Value <> "" Then
            If IsDBNull(rs.Fields(0).Value) Then
                Fv = 0
            Else
                Fv = rs.Fields(0).Value
            End If

            If IsDBNull(rs.Fields(1).Value) Then
                Tv = 0
            Else
                Tv = rs.Fields(1).Value
            End If
        Else
            If rs IsNot Nothing Then rs.Close()
            RK_MissingStrSnoWD = ""
            Exit Function
        End If
        If rs IsNot Nothing Then rs.Close()

        ' Slot count of the used range: Fv = 1 and Tv = 20 give 20 slots, which are compared with
        ' the number of matching rows next.
        MinV = Val(Tv) - Val(Fv) + 1

        xQuery1 = "Select * From " & Tbl & " Where " & Fd & " Like '" & sn & "' And Val(Mid(" & Fd & "," & Fn & ")) Between " & Fv & " And " & Tv & ""
        rs.Open(xQuery1, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)
        M_Rcount = rs.RecordCount
        If rs IsNot Nothing Then rs.Close()
        If Val(M_Rcount) = Val(MinV) Then
            RK_MissingStrSnoWD = "" : Exit Function
        Else
            Do While MinV >= 5
                MaxV = Fv
                Mv = MinV / 2
                Mv = Val(Mv)
                ' Fix drops the fraction: 9 slots give 4.5 and then 4, so from Fv = 1 the lower
                ' half runs from 1 to 5, which is 5 slots.
                Mv = Fix(Mv)
                Mv = Val(Fv) + Val(Mv)
                MinV = Val(Mv) - Val(MaxV) + 1

                xQuery2 = "Select * From " & Tbl & " Where " & Fd & " Like '" & sn & "' And Val(Mid(" & Fd & "," & Fn & ")) Between " & MaxV & " And " & Mv & ""
                rs.Open(xQuery2, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)
                Mc = rs.RecordCount
                If rs IsNot Nothing Then rs.Close()

                ' Counts XXX reservations whose suffix, after the table name and prefix are
                ' skipped, falls in the same half.
                xQuery3 = "Select * From XXX Where Sno Like '" & NE & "' And Val(Mid(Sno," & Tn & ")) Between " & MaxV & " And " & Mv & ""
                rs.Open(xQuery3, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)
                TMv = rs.RecordCount
                If rs IsNot Nothing Then rs.Close()

                M_Rcount = Val(Mc) + Val(TMv)
                ' If used rows fill the half, the search continues in the upper part starting at
                ' Mv. Otherwise it narrows to the half itself.
                If Val(M_Rcount) = Val(MinV) Then
                    Fv = Mv
                    MinV = Val(Tv) - Val(Fv) + 1
                Else
                    Fv = MaxV
                    Tv = Mv
                    MinV = Val(Tv) - Val(Fv) + 1
                End If
            Loop

            ' Walks the remaining numbers upward. NM is the prefix followed by Fv as text, so a
            ' whole Double such as 7 yields prefix & "7".
            Do While Val(Fv) <> Val(Tv) + 1
                NM = P_Prf & Fv
                NE = Tbl & NM
                Rcount = 0 : RcountN = 0
                xQuery4 = "Select * From " & Tbl & " Where " & Fd & " = '" & NM.Replace("'", "''") & "'"
                rs.Open(xQuery4, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)
                Rcount = rs.RecordCount
                If rs IsNot Nothing Then rs.Close()

                xQuery5 = "Select * From XXX Where Sno = '" & NE.Replace("'", "''") & "'"
                rs.Open(xQuery5, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)
                RcountN = rs.RecordCount
                If rs IsNot Nothing Then rs.Close()

                ' A number counts as free only when neither the data table nor XXX holds it.
                If Rcount = 0 And RcountN = 0 Then
                    RK_MissingStrSnoWD = NM
                    Exit Function
                End If
                Fv = Fv + 1
            Loop
        End If

        sn = Nothing
        Fn = 0
        NE = Nothing
        Tn = 0
        Rcount = 0
        RcountN = 0
        NM = Nothing
        MinV = 0
        MaxV = 0
        M_Rcount = 0
        Fv = 0
        Tv = 0
        Mv = 0
        Mc = 0
        TMv = 0
        xQuery = Nothing
        xQuery1 = Nothing
        xQuery2 = Nothing
        xQuery3 = Nothing
        xQuery4 = Nothing
        xQuery5 = Nothing
    End Function

End Module
