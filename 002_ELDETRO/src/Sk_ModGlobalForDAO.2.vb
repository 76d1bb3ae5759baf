' Finds the next free prefixed serial number and releases serial reservations, using DAO queries
' against a data table and the XXX table, whose Sno column holds the table name joined to a
' prefixed number. The three SK_MissingStrSno functions share one search: read the lowest and
' highest numeric suffix, return Nothing if the count of used numbers equals the range size, halve
' the range while it still spans five or more numbers, then test the remaining candidates one at a
' time against both tables. SK_CheckMultiStrSnoDAO and SK_RemoveMultiStrSnoDAO delete an XXX row
' only when its CL column matches the local computer name. Each function sends runtime errors to a
' Resume Next handler, so a failed query does not stop it.
Imports Microsoft.Office.Interop.Access


Partial Module Sk_ModGlobalForDAO

    ''' <summary>
    ''' Returns the first number with prefix P_Prf that appears neither in Fd of Tbl on the given
    ''' date nor in XXX, or Nothing when the range has no gap; P_Date is compared as text with Dfd
    ''' formatted as dd/MM/yyyy, so the caller must pass it in that layout.
    ''' </summary>
    Public Function SK_MissingStrSnoDAO(P_Date As Object, Dfd As String, P_Prf As String, Fd As String, Tbl As String, ByRef P_Db As DAO.Database, Optional ByVal Fd2 As String = "", Optional ByVal Fd3 As String = "") As String

        Dim SqlStr1, SqlStr11, SqlStr12, SqlStr13, SqlStr14, MessageStr As String
        Dim lC, SP, DbStr, dtSearch As String
        Dim Maxv, Minv, DvF, Ri, Rtf, Ln, LdF As Double
        Dim C1, L1 As Integer
        Dim Rs As DAO.Recordset

        On Error GoTo ErrorPart

        ' Appending "" turns a Nothing date into an empty string before CStr, and doubled quotes
        ' keep the value inside the SQL literal.
        dtSearch = Replace(CStr(P_Date & ""), "'", "''")

        ' SP is an Access Like pattern for values that start with the prefix, and C1 is where the
        ' digits begin; for prefix "INV", C1 = 4 and Val(Mid("INV0042",4)) = 42.
        SP = P_Prf.Trim.Replace("'", "''") & "*"
        C1 = P_Prf.Trim.Length

        C1 = C1 + 1
        ' lC matches XXX keys that start with the table name, and L1 skips both names; for Tbl
        ' "Bill" and prefix "INV", L1 = 8 and Mid("BillINV0042",8) = "0042".
        lC = Tbl.Trim.Replace("'", "''") & "*"
        L1 = Tbl.Trim.Length

        L1 = C1 + L1
        ' Field sv is the Min and sv1 the Max, so Maxv receives the lowest number and Minv the
        ' highest; from here on Maxv is the lower bound and Minv the upper bound.
        SqlStr1 = "Select Min(Val(Mid(" & Fd & "," & C1 & "))) as sv,Max(Val(Mid(" & Fd & "," & C1 & "))) as sv1 From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = '" & dtSearch & "' And " & Fd & " Like '" & SP & "'"
        Rs = P_Db.OpenRecordset(SqlStr1, DAO.RecordsetTypeEnum.dbOpenDynaset)
        ' With no matching rows the Min is Null and its text is empty, so the function returns
        ' Nothing.
        If Rs.Fields(0).Value.ToString <> "" Then
            Maxv = Rs.Fields(0).Value
            Minv = Rs.Fields(1).Value
        Else
            Rs.Close()
            Exit Function
        End If
        Rs.Close()

        ' DvF is how many numbers the range spans, e.g. 1 to 100 gives 100.
        DvF = Val(Minv) - Val(Maxv) + 1

        SqlStr12 = "Select Count(" & Dfd & ") As Cvb From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = '" & dtSearch & "' And " & Fd & " Like '" & SP & "' And Val(Mid(" & Fd & ",'" & C1 & "')) Between (" & Maxv & ") And (" & Minv & ")"
        Rs = P_Db.OpenRecordset(SqlStr12, DAO.RecordsetTypeEnum.dbOpenDynaset)
        If Rs.Fields("Cvb").Value.ToString <> "" Then
            Rtf = Rs.Fields("Cvb").Value
        Else
            Rtf = 0
        End If
        Rs.Close()

        ' A row count equal to the span means every number in the range is taken, so there is no
        ' internal gap to return.
        If Val(Rtf) = Val(DvF) Then
            Exit Function
        End If

        ' Each pass tests the lower half; for 1 to 100, Ri = 1 + Fix(100/2) = 51 and the half
        ' [1,51] holds 51 numbers.
        While Not DvF < 5
            LdF = Maxv
            Ri = DvF / 2
            Ri = Fix(Val(Ri))
            Ri = Val(Maxv) + Val(Ri)
            DvF = Val(Ri) - Val(LdF) + 1

            SqlStr13 = "Select Count(" & Dfd & ") As Cvb From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = '" & dtSearch & "' And " & Fd & " Like '" & SP & "' And Val(Mid(" & Fd & "," & C1 & ")) Between " & LdF & " And " & Ri & ""
            Rs = P_Db.OpenRecordset(SqlStr13, DAO.RecordsetTypeEnum.dbOpenDynaset)
            If Rs.Fields("Cvb").Value.ToString <> "" Then
                Ln = Rs.Fields("Cvb").Value
            Else
                Ln = 0
            End If
            Rs.Close()

            ' Numbers held in XXX count as taken; this query has no date filter, so reservations
            ' from any date are included.
            SqlStr14 = "Select Count(Sno) As Cvb From XXX Where Sno Like '" & lC & "' And Val(Mid(Sno," & L1 & ")) Between " & LdF & " And " & Ri & ""
            Rs = P_Db.OpenRecordset(SqlStr14, DAO.RecordsetTypeEnum.dbOpenDynaset)
            If Rs.Fields("Cvb").Value.ToString <> "" Then
                Rtf = Rs.Fields("Cvb").Value
            Else
                Rtf = 0
            End If
            Rs.Close()

            Rtf = Val(Ln) + Val(Rtf)

            ' A full lower half moves the lower bound to Ri; otherwise the upper bound drops to
            ' Ri, so the range left always contains the gap being sought. For 1 to 100 with [1,51]
            ' full, the next range is 51 to 100.
            If Val(Rtf) = Val(DvF) Then
                Maxv = Ri
                DvF = Val(Minv) - Val(Maxv) + 1
            Else
                Maxv = LdF
                Minv = Ri
                DvF = Val(Minv) - Val(Maxv) + 1
            End If

        End While

        ' After the loop the range spans at most four numbers, and they are checked from the lower
        ' bound up to the upper bound inclusive.
        While Val(Maxv) <> Val(Minv) + 1

            ' The number is appended as text without padding, so prefix "INV" and 42 give "INV42"
            ' even when stored values look like "INV0042".
            MessageStr = P_Prf & Maxv
            DbStr = Tbl & MessageStr

            Dim Rec1, Rec11 As Integer
            Rec1 = 0
            Rec11 = 0

            SqlStr11 = "Select * From " & Tbl & " Where " & Fd & " = '" & Replace(MessageStr, "'", "''") & "'"
            Rs = P_Db.OpenRecordset(SqlStr11, DAO.RecordsetTypeEnum.dbOpenDynaset)
            Rec1 = Rs.RecordCount()
            Rs.Close()

            SqlStr11 = "Select * From XXX Where Sno = '" & Replace(DbStr, "'", "''") & "'"
            Rs = P_Db.OpenRecordset(SqlStr11, DAO.RecordsetTypeEnum.dbOpenDynaset)
            Rec11 = Rs.RecordCount()
            Rs.Close()

            ' The candidate is returned only when it is missing from both the data table and the
            ' reservations.
            If Rec1 = 0 And Rec11 = 0 Then
                SK_MissingStrSnoDAO = MessageStr
                Exit Function
            End If

            Maxv = Maxv + 1
        End While

        ' Falling out of the scan returns Nothing.
        Exit Function
ErrorPart:
        ' Any runtime error resumes at the next statement, so a failed query leaves the earlier
        ' values in place and the search goes on.
        Resume Next

    End Function

    ''' <summary>
    ''' Same search as SK_MissingStrSnoDAO over every row of Tbl, with no date filter.
    ''' </summary>
    Public Function SK_MissingStrSnoDAOWD(ByVal P_Prf As String, Fd As String, Tbl As String, ByRef P_Db As DAO.Database) As String

        Dim SqlStr1, SqlStr11, SqlStr12, SqlStr14, MessageStr As String
        Dim lC, SP As String
        Dim Maxv, Minv, DvF, Ri, Rtf, Ln, LdF As Double
        Dim C1, L1 As Integer
        Dim Rs As DAO.Recordset
        Dim SqlString, SqlString1, SqlString2 As String

        On Error GoTo ErrorPart

        SP = P_Prf.Trim.Replace("'", "''") & "*"
        C1 = P_Prf.Trim.Length

        C1 = C1 + 1
        lC = Tbl.Trim.Replace("'", "''") & "*"
        L1 = Tbl.Trim.Length

        L1 = C1 + L1
        ' As before, sv is the Min and lands in Maxv, which acts as the lower bound.
        SqlStr1 = "Select Min(Val(Mid(" & Fd & "," & C1 & "))) as sv,Max(Val(Mid(" & Fd & "," & C1 & "))) as sv1 From " & Tbl & " Where " & Fd & " Like '" & SP & "'"
        Rs = P_Db.OpenRecordset(SqlStr1)
        If Rs.Fields(0).Value.ToString <> "" Then
            Maxv = Rs.Fields(0).Value
            Minv = Rs.Fields(1).Value
        Else
            Rs.Close()
            Exit Function
        End If
        Rs.Close()

        DvF = Val(Minv) - Val(Maxv) + 1

        SqlStr12 = "Select Count(" & Fd & ") As Cvb From " & Tbl & " Where " & Fd & " Like '" & SP & "' And Val(Mid(" & Fd & "," & C1 & ")) Between " & Maxv & " And " & Minv & ""
        Rs = P_Db.OpenRecordset(SqlStr12, DAO.RecordsetTypeEnum.dbOpenDynaset)
        If Rs.Fields("Cvb").Value.ToString <> "" Then
            Rtf = Rs.Fields("Cvb").Value
        Else
            Rtf = 0
        End If
        Rs.Close()

        If Val(Rtf) = Val(DvF) Then
            Exit Function
        End If

        While Not DvF < 5
            LdF = Maxv
            Ri = DvF / 2
            Ri = Fix(Val(Ri))
            Ri = Val(Maxv) + Val(Ri)
            DvF = Val(Ri) - Val(LdF) + 1

            SqlStr14 = "Select Count(" & Fd & ") As Cvb From " & Tbl & " Where " & Fd & " Like '" & SP & "' And Val(Mid(" & Fd & "," & C1 & ")) Between " & LdF & " And " & Ri & ""
            Rs = P_Db.OpenRecordset(SqlStr14, DAO.RecordsetTypeEnum.dbOpenDynaset)
            If Rs.Fields("Cvb").Value.ToString <> "" Then
                Rtf = Rs.Fields("Cvb").Value
            Else
                Rtf = 0
            End If
            Rs.Close()

            ' Reserved numbers in XXX are added to the data table count before the half is judged
            ' full.
            SqlStr11 = "Select Count(Sno) As Cvb From XXX Where Sno Like '" & lC & "' And Val(Mid(Sno," & L1 & ")) Between " & LdF & " And " & Ri & ""
            Rs = P_Db.OpenRecordset(SqlStr11, DAO.RecordsetTypeEnum.dbOpenDynaset)
            If Rs.Fields("Cvb").Value.ToString <> "" Then
                Ln = Rs.Fields("Cvb").Value
            Else
                Ln = 0
            End If
            Rs.Close()

            Rtf = Val(Rtf) + Val(Ln)

            If Val(Rtf) = Val(DvF) Then
                Maxv = Ri
                DvF = Val(Minv) - Val(Maxv) + 1
            Else
                Maxv = LdF
                Minv = Ri
                DvF = Val(Minv) - Val(Maxv) + 1
            End If

        End While


        ' Scans the few remaining numbers; a candidate is returned only when neither table has it.
        While Val(Maxv) <> Val(Minv) + 1

            MessageStr = P_Prf & Maxv
            SqlString = Tbl & MessageStr

            Dim Rec, Rec1 As Integer
            Rec = 0
            Rec1 = 0
            SqlString1 = "Select * From " & Tbl & " Where " & Fd & " = '" & Replace(MessageStr, "'", "''") & "'"
            Rs = P_Db.OpenRecordset(SqlString1, DAO.RecordsetTypeEnum.dbOpenDynaset)
            Rec = Rs.RecordCount()
            Rs.Close()

            SqlString2 = "Select * From XXX Where Sno = '" & Replace(SqlString, "'", "''") & "'"
            Rs = P_Db.OpenRecordset(SqlString2, DAO.RecordsetTypeEnum.dbOpenDynaset)
            Rec1 = Rs.RecordCount()
            Rs.Close()


            If Rec = 0 And Rec1 = 0 Then
                SK_MissingStrSnoDAOWD = MessageStr
                Exit Function
            End If

            Maxv = Maxv + 1
        End While

        Exit Function
ErrorPart:
        ' Errors skip to the next statement instead of propagating.
        Resume Next

    End Function

    ''' <summary>
    ''' Same search as SK_MissingStrSnoDAOWD, but each count is taken from the RecordCount of a
    ''' Select * recordset instead of a Count query.
    ''' </summary>
    Public Function SK_MissingStrSnoDAOWD_1(ByVal P_Prf As String, Fd As String, Tbl As String, ByRef P_Db As DAO.Database) As String

        Dim SqlStr1, SqlStr11, SqlStr12, SqlStr14, SqlStr3, MessageStr As String
        Dim lC, SP As String
        Dim Maxv, Minv, DvF, Ri, Rtf, Ln, LdF As Double
        Dim C1, L1 As Integer
        Dim Rs As DAO.Recordset

        On Error GoTo ErrorPart

        SP = P_Prf.Trim.Replace("'", "''") & "*"
        C1 = P_Prf.Trim.Length

        C1 = C1 + 1
        lC = Tbl.Trim.Replace("'", "''") & "*"
        L1 = Tbl.Trim.Length

        L1 = C1 + L1
        SqlStr1 = "Select Min(Val(Mid(" & Fd & "," & C1 & "))) as sv,Max(Val(Mid(" & Fd & "," & C1 & "))) as sv1 From " & Tbl & " Where " & Fd & " Like '" & SP & "'"
        Rs = P_Db.OpenRecordset(SqlStr1)
        If Rs.Fields(0).Value.ToString <> "" Then
            Maxv = Rs.Fields(0).Value
            Minv = Rs.Fields(1).Value
        Else
            Rs.Close()
            Exit Function
        End If
        Rs.Close()

        DvF = Val(Minv) - Val(Maxv) + 1

        SqlStr12 = "Select * From " & Tbl & " Where " & Fd & " Like '" & SP & "' And Val(Mid(" & Fd & "," & C1 & ")) Between " & Maxv & " And " & Minv & ""
        Rs = P_Db.OpenRecordset(SqlStr12, DAO.RecordsetTypeEnum.dbOpenDynaset)
        Rtf = Rs.RecordCount
        Rs.Close()

        If Val(Rtf) = Val(DvF) Then
            Exit Function
        End If

        While Not DvF < 5
            LdF = Maxv
            Ri = DvF / 2
            Ri = Fix(Val(Ri))
            Ri = Val(Maxv) + Val(Ri)
            DvF = Val(Ri) - Val(LdF) + 1

            SqlStr14 = "Select * From " & Tbl & " Where " & Fd & " Like '" & SP & "' And Val(Mid(" & Fd & "," & C1 & ")) Between " & LdF & " And " & Ri & ""
            Rs = P_Db.OpenRecordset(SqlStr14, DAO.RecordsetTypeEnum.dbOpenDynaset)
            Rtf = Rs.RecordCount
            Rs.Close()

            SqlStr11 = "Select * From XXX Where Sno Like '" & lC & "' And Val(Mid(Sno," & L1 & ")) Between " & LdF & " And " & Ri & ""
            Rs = P_Db.OpenRecordset(SqlStr11, DAO.RecordsetTypeEnum.dbOpenDynaset)
            Ln = Rs.RecordCount
            Rs.Close()

            Rtf = Val(Rtf) + Val(Ln)

            ' Moves the lower bound up when the tested half is fully used, otherwise keeps the
            ' lower half.
            If Val(Rtf) = Val(DvF) Then
                Maxv = Ri
                DvF = Val(Minv) - Val(Maxv) + 1
            Else
                Maxv = LdF
                Minv = Ri
                DvF = Val(Minv) - Val(Maxv) + 1
            End If

        End While


        ' Tests each remaining number in order and returns the first one absent from Tbl and XXX.
        While Val(Maxv) <> Val(Minv) + 1

            MessageStr = P_Prf & Maxv
            SqlStr3 = Tbl & MessageStr

            Dim Rec, Rec1 As Integer
            Rec = 0
            Rec1 = 0
            SqlStr1 = "Select * From " & Tbl & " Where " & Fd & " = '" & Replace(MessageStr, "'", "''") & "'"
            Rs = P_Db.OpenRecordset(SqlStr1, DAO.RecordsetTypeEnum.dbOpenDynaset)
            Rec = Rs.RecordCount()
            Rs.Close()

            SqlStr11 = "Select * From XXX Where Sno = '" & Replace(SqlStr3, "'", "''") & "'"
            Rs = P_Db.OpenRecordset(SqlStr11, DAO.RecordsetTypeEnum.dbOpenDynaset)
            Rec1 = Rs.RecordCount()
            Rs.Close()


            If Rec = 0 And Rec1 = 0 Then
                SK_MissingStrSnoDAOWD_1 = MessageStr
                Exit Function
            End If

            Maxv = Maxv + 1
        End While

        Exit Function
ErrorPart:
        Resume Next

    End Function

    ''' <summary>
    ''' Releases the XXX reservation for Tbl joined to the serial in P_Sbox, and always leaves
    ''' P_Sbox showing the text of Nbox.
    ''' </summary>
    Public Function SK_CheckMultiStrSnoDAO(ByVal Nbox As System.Windows.Forms.TextBox, ByRef P_Sbox As System.Windows.Forms.TextBox, ByVal Fd1 As String, ByVal Fd2 As String, ByVal Tbl As String, ByRef P_Db As DAO.Database, Optional ByVal jkWindowID As String = "")
        ' Core Sno Chk 
        Dim Sno As String
        On Error GoTo ErrorPart
        Dim L As String = String.Empty
        Dim RsCount As Integer
        Dim Rs As DAO.Recordset
        Dim SqlStr As String
        Dim PcN As String = String.Empty
        Dim tbStr As String = String.Empty
        Dim Pcid As String = String.Empty
        PcN = pms.ComputerName
        Sno = P_Sbox.Text
        tbStr = Tbl & Sno
        ' The reservation key is the table name followed by the serial, the same form the search
        ' functions query.
        SqlStr = "Select * from XXX Where Sno = '" & Replace(tbStr, "'", "''") & "'"
        Rs = P_Db.OpenRecordset(SqlStr, DAO.RecordsetTypeEnum.dbOpenDynaset)
        RsCount = Rs.RecordCount
        If RsCount > 0 Then
            ' CL holds the name of the computer that owns the reservation; a Null value leaves L
            ' empty, so no name matches it.
            If Rs.Fields("CL").Value.ToString <> "" Then
                L = Rs.Fields("CL").Value
                L = L.Trim
            End If
            Pcid = Rs.Fields("windowid").Value.ToString
            ' The box is updated before the ownership check, so it changes even when the method
            ' leaves early at the window mismatch.
            P_Sbox.Text = Nbox.Text
            ' Only this computer's reservation is deleted; when jkWindowID is given, the stored
            ' windowid must match it too.
            If L.Trim = PcN.Trim Then
                If jkWindowID.Trim <> "" Then
                    If jkWindowID.Trim = Pcid.Trim Then
                        Rs.Delete()
                    Else
                        Rs.Close()
                        Exit Function
                    End If
                Else
                    Rs.Delete()
                End If
            End If
        End If
        ' Also reached when no reservation exists, so the box is updated in every path that does
        ' not fail.
        P_Sbox.Text = Nbox.Text
        Rs.Close()
        Exit Function
ErrorPart:
        ' Errors, such as a missing column, resume at the next statement.
        Resume Next

    End Function

    ''' <summary>
    ''' Deletes the XXX reservation for Tbl joined to P_Sno when this computer owns it, with no
    ''' window check.
    ''' </summary>
    Public Function SK_RemoveMultiStrSnoDAO(ByVal P_Sno As Object, ByVal Tbl As String, ByRef P_Db As DAO.Database)
        ' Core Sno Chk 
        Dim Sno As String
        On Error GoTo ErrorPart
        Dim L As String = String.Empty
        Dim RsCount As Integer
        Dim Rs As DAO.Recordset
        Dim SqlStr As String
        Dim PcN As String = String.Empty
        Dim tbStr As String = String.Empty
        PcN = pms.ComputerName
        ' CStr converts the object key to text before it is joined to the table name.
        Sno = CStr(P_Sno)
        tbStr = Tbl & Sno
        SqlStr = "Select * from XXX Where Sno = '" & Replace(tbStr, "'", "''") & "'"
        Rs = P_Db.OpenRecordset(SqlStr, DAO.RecordsetTypeEnum.dbOpenDynaset)
        RsCount = Rs.RecordCount
        If RsCount > 0 Then
            If Rs.Fields("CL").Value.ToString <> "" Then
                L = Rs.Fields("CL").Value
                L = L.Trim
            End If
            If L.Trim = PcN.Trim Then
                Rs.Delete()
            End If
            ' Waits in a loop for as long as the recordset reports StillExecuting.
            Do While Rs.StillExecuting
            Loop
        End If
        Rs.Close()
        Exit Function
ErrorPart:
        ' Any runtime error resumes at the next statement, so a failed lookup leaves the
        ' reservation in place.
        Resume Next

    End Function

End Module
