' Finds the lowest unused serial number in a table and manages per-number reservations in table
' XXX, keyed by Sno = table name & number (e.g. "INV" and 42 give "INV42"). Both finder functions
' read the numeric range of Fd and halve it until a gap region of fewer than five numbers is left.
' They count a number as used when it exists in the table or has a reservation row in XXX. They
' then scan that region one number at a time. SK_SavemultiIntSnoDAO writes reservations,
' SK_CheckMultiIntSnoDAO releases them, and Sk_MultiIntNoCreatableDAO decides whether a typed
' number may be used, deleting and rewriting stale reservations through SK_SavemultiIntSnoDAO.
Imports Microsoft.Office.Interop.Access
Partial Module Sk_ModGlobalForDAO
    '-- Missing Value Generator For Separate Series With Integer And String Prefix Function
    Function SK_MissingIntSnoDAO(ByVal P_Date As Object, ByVal Dfd As String, ByVal Fd As String, ByVal Tbl As String, ByRef P_Db As Dao.Database) As Integer
        ' With Resume Next, any runtime error skips only the failing statement and execution
        ' continues. The Integer result stays 0 unless a free number is found.
        On Error GoTo ERR1
        Dim RsSer As Dao.Recordset, Sno As String = "", MaxFill As Integer
        Dim Qry1 As String, Qry2 As String, Qry3 As String
        Dim I As Integer, StartVal As Double, EndVal As Double, MidVal As Double, ActVal As Double
        Dim Cnt1 As Double, Cnt2 As Double, RtoCnt As Double, RecCount As Double
        Dim Qry2_r2 As String, SnoStr As String, SnoLen As Integer
        ' Quotes are doubled so the date text can sit inside a SQL string literal. P_Date must be
        ' in dd/MM/yyyy form to match the Format applied to Dfd.
        Dim DateStr As String = Replace(P_Date & "", "'", "''")
        Qry1 = "Select Min(val(" & Fd & ")) as sv,Max(val(" & Fd & ")) as sv1 From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = '" & DateStr & "'"
        RsSer = P_Db.OpenRecordset(Qry1)
        ' An empty minimum means no rows exist for that date, so the function returns 0.
        If Not RsSer.Fields(0).Value.ToString = "" Then
            StartVal = RsSer.Fields(0).Value
            EndVal = RsSer.Fields(1).Value
        Else
            RsSer.Close()
            Exit Function
        End If
        RsSer.Close()
        '-- Initial Checking Number 
        RtoCnt = Val(EndVal) - Val(StartVal) + 1
        Qry2 = "Select * From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = '" & DateStr & "' And Val(" & Fd & ") Between " & StartVal & " And " & EndVal & ""
        RsSer = P_Db.OpenRecordset(Qry2, Dao.RecordsetTypeEnum.dbOpenDynaset) : RecCount = RsSer.RecordCount : RsSer.Close()
        If Val(RecCount) = Val(RtoCnt) Then Exit Function
        ' SnoStr is the LIKE pattern for this table's reservation keys. SnoLen is the Mid start
        ' position that strips the table-name prefix, e.g. Mid("INV42", 4) gives "42".
        SnoStr = Tbl.Trim & "%"
        SnoLen = Tbl.Trim.Length : SnoLen += 1
        ' Bisection example for range 1..20: MidVal=1 and ActVal=1+Fix(10)=11, so 1..11 is checked
        ' against width 11. If it is full, StartVal=11 and RtoCnt=10. Next, 11..16 (width 6) is
        ' checked; if not full, EndVal=16. Then 11..14 is checked; if full, StartVal=14 and
        ' RtoCnt=3, which ends the loop.
        Do Until RtoCnt < 5
            MidVal = StartVal
            ActVal = RtoCnt / 2 : ActVal = Fix(Val(ActVal)) : ActVal = Val(StartVal) + Val(ActVal)
            RtoCnt = Val(ActVal) - Val(MidVal) + 1
            Qry2 = "Select * From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = '" & DateStr & "' And Val(" & Fd & ") Between " & MidVal & " And " & ActVal & ""
            RsSer = P_Db.OpenRecordset(Qry2, Dao.RecordsetTypeEnum.dbOpenDynaset)
            Cnt1 = RsSer.RecordCount
            RsSer.Close()

            ' Reserved numbers count as used alongside saved rows, so a number held in XXX is
            ' never offered again.
            Qry2_r2 = "Select * From XXX Where Sno Like '" & SnoStr & "' And Val(Mid(Sno," & SnoLen & ")) Between " & MidVal & " And " & ActVal & ""
            RsSer = P_Db.OpenRecordset(Qry2_r2, Dao.RecordsetTypeEnum.dbOpenDynaset)
            Cnt2 = RsSer.RecordCount
            RsSer.Close()
            RecCount = Val(Cnt1) + Val(Cnt2)
            ' A full lower half moves the search above ActVal. Otherwise the search narrows to
            ' MidVal..ActVal, which must hold the gap. The lower bound is shared, so each step
            ' re-checks one number.
            If Val(RecCount) = Val(RtoCnt) Then
                StartVal = ActVal
                RtoCnt = Val(EndVal) - Val(StartVal) + 1
            Else
                StartVal = MidVal
                EndVal = ActVal
                RtoCnt = Val(EndVal) - Val(StartVal) + 1
            End If
        Loop
        ' The scan runs through EndVal+1, so the number just past the narrowed range can also be
        ' returned.
        While Val(StartVal) <= Val(EndVal) + 1
            Sno = Tbl & StartVal
            I = 0 : MaxFill = 0

            Qry3 = "Select * From " & Tbl & " Where Val(" & Fd & ") = '" & StartVal & "'"
            RsSer = P_Db.OpenRecordset(Qry3, Dao.RecordsetTypeEnum.dbOpenDynaset) : I = RsSer.RecordCount : RsSer.Close()
            Qry3 = "Select * From XXX Where Sno = '" & Sno & "'"
            RsSer = P_Db.OpenRecordset(Qry3, Dao.RecordsetTypeEnum.dbOpenDynaset) : MaxFill = RsSer.RecordCount : RsSer.Close()
            ' The first number with neither a table row nor a reservation is returned.
            If I = 0 And MaxFill = 0 Then SK_MissingIntSnoDAO = StartVal : Exit Function
            StartVal = StartVal + 1
        End While
        Exit Function
ERR1:
        Resume Next
    End Function

    ''' <summary>
    ''' Same bisection-then-scan search as SK_MissingIntSnoDAO, but with no date filter, so numbers
    ''' are sought across the whole table.
    ''' </summary>
    Function SK_MissingIntSnoDAOWD(ByVal Fd As String, ByVal Tbl As String, ByRef P_Db As Dao.Database) As Integer 'without date series
        On Error GoTo ERR1
        Dim RsSer As Dao.Recordset, Sno As String = "", MaxFill As Integer
        Dim Qry1 As String, Qry2 As String, Qry3 As String
        Dim I As Integer, StartVal As Double, EndVal As Double, MidVal As Double, ActVal As Double
        Dim Cnt1 As Double, Cnt2 As Double, RtoCnt As Double, RecCount As Double
        Dim Qry2_r2 As String, SnoStr As String, SnoLen As Integer
        Qry1 = "Select Min(val(" & Fd & ")) as sv,Max(val(" & Fd & ")) as sv1 From " & Tbl & ""
        RsSer = P_Db.OpenRecordset(Qry1)
        If Not RsSer.Fields(0).Value.ToString = "" Then
            StartVal = RsSer.Fields(0).Value
            EndVal = RsSer.Fields(1).Value
        Else
            RsSer.Close()
            Exit Function
        End If
        RsSer.Close()
        '-- Initial Checking Number 
        RtoCnt = Val(EndVal) - Val(StartVal) + 1
        Qry2 = "Select * From " & Tbl & " Where Val(" & Fd & ") Between " & StartVal & " And " & EndVal & ""
        RsSer = P_Db.OpenRecordset(Qry2, Dao.RecordsetTypeEnum.dbOpenDynaset) : RecCount = RsSer.RecordCount : RsSer.Close()
        If Val(RecCount) = Val(RtoCnt) Then Exit Function
        SnoStr = Tbl.Trim & "%"
        SnoLen = Tbl.Trim.Length : SnoLen += 1
        Do Until RtoCnt < 5
            MidVal = StartVal
            ActVal = RtoCnt / 2 : ActVal = Fix(Val(ActVal)) : ActVal = Val(StartVal) + Val(ActVal)
            RtoCnt = Val(ActVal) - Val(MidVal) + 1
            Qry2 = "Select * From " & Tbl & " Where Val(" & Fd & ") Between " & MidVal & " And " & ActVal & ""
            RsSer = P_Db.OpenRecordset(Qry2, Dao.RecordsetTypeEnum.dbOpenDynaset)
            Cnt1 = RsSer.RecordCount
            RsSer.Close()
            Qry2_r2 = "Select * From XXX Where Sno Like '" & SnoStr & "' And Val(Mid(Sno," & SnoLen & ")) Between " & MidVal & " And " & ActVal & ""
            RsSer = P_Db.OpenRecordset(Qry2_r2, Dao.RecordsetTypeEnum.dbOpenDynaset)
            Cnt2 = RsSer.RecordCount
            RsSer.Close()
            RecCount = Val(Cnt1) + Val(Cnt2)
            If Val(RecCount) = Val(RtoCnt) Then
                StartVal = ActVal
                RtoCnt = Val(EndVal) - Val(StartVal) + 1
            Else
                StartVal = MidVal
                EndVal = ActVal
                RtoCnt = Val(EndVal) - Val(StartVal) + 1
            End If
        Loop
        While Val(StartVal) <= Val(EndVal) + 1
            Sno = Tbl & StartVal
            I = 0 : MaxFill = 0
            Qry3 = "Select * From " & Tbl & " Where Val(" & Fd & ") = '" & StartVal & "'"
            RsSer = P_Db.OpenRecordset(Qry3, Dao.RecordsetTypeEnum.dbOpenDynaset) : I = RsSer.RecordCount : RsSer.Close()
            Qry3 = "Select * From XXX Where Sno = '" & Sno & "'"
            RsSer = P_Db.OpenRecordset(Qry3, Dao.RecordsetTypeEnum.dbOpenDynaset) : MaxFill = RsSer.RecordCount : RsSer.Close()
            If I = 0 And MaxFill = 0 Then SK_MissingIntSnoDAOWD = StartVal : Exit Function
            StartVal = StartVal + 1
        End While
        Exit Function
ERR1:
        Resume Next
    End Function
    ''' <summary>
    ''' Releases the reservation for the number currently in P_Sbox, then moves Nbox's text into
    ''' P_Sbox. The reservation is deleted only when its CL matches pms.ComputerName and, if both
    ''' window ids are non-blank, the ids also match.
    ''' </summary>
    Public Function SK_CheckMultiIntSnoDAO(ByRef Nbox As TextBox, ByRef P_Sbox As System.Windows.Forms.TextBox, ByVal Fd1 As String, ByVal Fd2 As String, ByVal Tbl As String, ByRef P_Db As Dao.Database, Optional jkWindowID As String = "")
        On Error GoTo sk_I123
        Dim Qry2 As String = String.Empty, RecCount As Integer
        Dim CM As String = String.Empty
        Dim MMRsNo As String = String.Empty, Tm As String = String.Empty
        Dim RsCm As Dao.Recordset
        Dim windowid As String
        Dim NType As String = String.Empty
        CM = pms.ComputerName
        MMRsNo = P_Sbox.Text
        NType = Tbl & MMRsNo
        Qry2 = "Select * from XXX Where Sno = '" & Replace(NType, "'", "''") & "'"
        RsCm = P_Db.OpenRecordset(Qry2, Dao.RecordsetTypeEnum.dbOpenDynaset)
        RecCount = RsCm.RecordCount
        If RecCount > 0 Then
            If Not RsCm.Fields.Item("CL").Value.ToString = "" Then Tm = RsCm.Fields.Item("CL").Value.ToString.Trim
            windowid = RsCm.Fields.Item("windowid").Value.ToString
            ' A reservation held by another computer is left in place, but P_Sbox still takes
            ' Nbox's text.
            If Tm.Trim = CM.Trim Then
                If jkWindowID.Trim <> "" And windowid <> "" Then
                    If jkWindowID.Trim = windowid.Trim Then
                        RsCm.Delete()
                    Else
                        ' With matching computers but different window ids, nothing is deleted and
                        ' P_Sbox keeps its old text.
                        RsCm.Close() : Exit Function
                    End If
                Else
                    RsCm.Delete()
                End If
            End If
        End If
        '-----      
        P_Sbox.Text = Nbox.Text
        RsCm.Close() : Exit Function
sk_I123:
        Resume Next
    End Function
    ''' <summary>
    ''' Reserves Tbl &amp; P_Nbox.Text in XXX for this computer. It returns True when a row is
    ''' inserted or already exists, and False when the text does not give a number above zero or
    ''' when the insert fails with any error other than 3022.
    ''' </summary>
    Public Function SK_SavemultiIntSnoDAO(ByRef P_Nbox As TextBox, ByVal Fd1 As String, ByVal Tbl As String, ByRef P_Db As Dao.Database, Optional asWindowID As String = "") As Boolean
        On Error GoTo ErrWithoutSer
        Dim RsSno As Dao.Recordset
        Dim SnoOfYear As String
        Dim CM As String = String.Empty, Qry1 As String
        Dim sq As String = String.Empty, RecCount As Integer
        CM = pms.ComputerName
        SnoOfYear = Tbl & P_Nbox.Text
        If Val(P_Nbox.Text) > 0 Then
            If asWindowID.Trim = "" Then
                Qry1 = "Select *  from XXX Where Sno = '" & Replace(SnoOfYear, "'", "''") & "'"
            Else
                ' When a window id is given, only a reservation from that window counts as
                ' existing, so another window's row does not stop the insert.
                Qry1 = "Select *  from XXX Where Sno = '" & Replace(SnoOfYear, "'", "''") & "' and windowid ='" & Replace(asWindowID.Trim, "'", "''") & "'"
            End If
            RsSno = P_Db.OpenRecordset(Qry1, Dao.RecordsetTypeEnum.dbOpenDynaset)
            Dim sas As DataTable = pmsFillDataTable(Qry1, pms.G_Con.ConnectionString)
            RecCount = RsSno.RecordCount
            ' The same query is also run through pmsFillDataTable on pms.G_Con's connection. Its
            ' row count is used when the DAO recordset reports none.
            If RecCount = 0 Then RecCount = sas.Rows.Count
            If RecCount = 0 Then
                ' From this point, errors go to ERRHand instead of being skipped, so a failed
                ' insert is cancelled rather than half-written.
                On Error GoTo ERRHand
                RsSno.AddNew()
                RsSno.Fields("Sno").Value = SnoOfYear
                RsSno.Fields("No").Value = P_Nbox.Text
                RsSno.Fields("Name").Value = Tbl
                RsSno.Fields("CL").Value = CM
                sq = ""
                sq = RsSno.Fields("Date").Name
                If sq.Trim <> "" Then
                    ' Date and time are stored as formatted text. Sk_MultiIntNoCreatableDAO later
                    ' reads them back to judge whether a reservation is stale.
                    RsSno.Fields("Date").Value = Format(Today, "dd/MM/yyyy")
                    RsSno.Fields("Time").Value = Format(TimeOfDay, "hh:mm:ss tt")
                End If
                RsSno.Fields("loggedinuser").Value = pms.LoginOperator
                RsSno.Fields("windowid").Value = asWindowID
                RsSno.Update(Dao.UpdateCriteriaEnum.dbCriteriaKey, False)
                SK_SavemultiIntSnoDAO = True
            Else
                SK_SavemultiIntSnoDAO = True
            End If
            RsSno.Close()
        Else
            SK_SavemultiIntSnoDAO = False
        End If
        Exit Function
ERRHand:
        RsSno.CancelUpdate() : RsSno.Close()
        ' 3022 is the Jet/DAO duplicate-key error. It means another session reserved the same Sno
        ' first, and that counts as success.
        If Err.Number = 3022 Then
            SK_SavemultiIntSnoDAO = True
        Else
            SK_SavemultiIntSnoDAO = False
        End If
        Exit Function
ErrWithoutSer:
        Resume Next
    End Function

    ''' <summary>
    ''' Returns True when the number (or comma-separated list) in P_Nbox may be used. The main
    ''' lookup uses P_MTbl if given, else P_Tbl. The result starts True and is set to False only
    ''' when a reservation belongs to another computer, or to another window of this computer.
    ''' </summary>
    Public Function Sk_MultiIntNoCreatableDAO(ByRef P_Nbox As TextBox, ByVal P_Fd1 As String, ByVal P_Fd2 As String, ByVal P_Tbl As String, ByRef P_Db As Dao.Database, ByVal P_Cl As Object, Optional P_MTbl As String = "", Optional ByVal winID As String = "") As Boolean
        On Error GoTo LN01
        Dim NType As String = String.Empty, RecCount As Integer
        Dim CM As String

        CM = pms.ComputerName
        Sk_MultiIntNoCreatableDAO = True
        If Val(P_Nbox.Text) > 0 Then
            ' The field type decides how each list item is written as a SQL literal in the IN
            ' list.
            Dim FieldType As DaoFieldType = common.GetFieldType(P_Db, If(P_MTbl.Trim <> "", P_MTbl, P_Tbl), P_Fd1)
            Dim at_txt As String = RTrim(P_Nbox.Text).Trim()

            Dim at_arr As String() = at_txt.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)

            Dim Q_str As String


            ' For "5, 7", numeric fields give 5,7 and text fields give '5','7'. Date items become
            ' #yyyy-MM-dd#. An item that CDate cannot parse raises an error, which is skipped.
            Select Case FieldType
                Case DaoFieldType.BigIntegerField, DaoFieldType.DoubleField, DaoFieldType.IntegerField, DaoFieldType.LongField, DaoFieldType.SingleField
                    Q_str = String.Join(",", at_arr.Select(Function(v) Val(v.Trim())))
                Case DaoFieldType.DateTimeField
                    Q_str = String.Join(",", at_arr.Select(Function(v) "#" + Format(CDate(v.Trim), "yyyy-MM-dd") + "#"))
                Case Else
                    Q_str = String.Join(",", at_arr.Select(Function(v) "'" + Replace(v.Trim, "'", "''") + "'"))
            End Select

            Dim Qry_r2 As String = String.Empty
            If P_MTbl.Trim <> "" Then
                Qry_r2 = "SELECT * FROM " & P_MTbl & " WHERE " & P_Fd1 & " IN (" & Q_str & ")"
            Else
                Qry_r2 = "SELECT * FROM " & P_Tbl & " WHERE " & P_Fd1 & " IN (" & Q_str & ")"
            End If
            Dim RsNo As Dao.Recordset = P_Db.OpenRecordset(Qry_r2, Dao.RecordsetTypeEnum.dbOpenDynaset) : Dim RecCoun As Integer = RsNo.RecordCount : RsNo.Close()

            ' No saved row uses the value yet, so only an existing reservation can block it. No
            ' time limit applies here.
            If RecCoun = 0 Then
                NType = P_Tbl & P_Nbox.Text
                Dim CrRSQ As String = "Select * From  XXX Where Sno = '" & Replace(NType, "'", "''") & "'"
                Dim CrRS As Dao.Recordset = P_Db.OpenRecordset(CrRSQ, Dao.RecordsetTypeEnum.dbOpenDynaset) : RecCount = CrRS.RecordCount
                Dim Tm As String = String.Empty
                Dim windowid As String = ""

                If RecCount > 0 Then
                    windowid = CrRS.Fields("windowid").Value.ToString
                    If Not CrRS.Fields.Item("CL").Value.ToString = "" Then Tm = CrRS.Fields.Item("CL").Value
                    windowid = CrRS.Fields.Item("windowid").Value.ToString()
                    ' Any reservation from another computer blocks the number.
                    If Tm.Trim <> CM.Trim Then
                        P_Cl = Tm

                        Sk_MultiIntNoCreatableDAO = False
                    Else
                        ' For this computer, the number is blocked only when both window ids are
                        ' set and differ.
                        If winID.Trim <> "" And windowid.Trim <> "" Then
                            If windowid <> winID Then
                                P_Cl = Tm
                                P_Cl = Tm & " In other window."
                                Sk_MultiIntNoCreatableDAO = False
                            End If
                        End If
                    End If
                End If
                CrRS.Close()
            Else
                ' The value already exists in the main table. A reservation by another computer
                ' blocks it only while it is fresh.
                NType = P_Tbl & P_Nbox.Text
                Dim CrRSQ As String = "Select * From  XXX Where Sno = '" & Replace(NType, "'", "''") & "'"
                Dim CrRS As Dao.Recordset = P_Db.OpenRecordset(CrRSQ, Dao.RecordsetTypeEnum.dbOpenDynaset) : RecCount = CrRS.RecordCount
                Dim Tm As String = String.Empty
                Dim MinTime As Date, MaxTime As Date, CMDateTime As Date, CrRSDate As Date
                Dim windowid As String = ""
                If RecCount > 0 Then
                    windowid = CrRS.Fields("windowid").Value.ToString

                    If Not CrRS.Fields.Item("CL").Value.ToString = "" Then Tm = CrRS.Fields.Item("CL").Value
                    If Tm.Trim <> CM.Trim Then '-- Check it Sno PC-Lock Or not
                        CrRSDate = CrRS.Fields.Item("Date").Value
                        CMDateTime = CrRS.Fields.Item("Time").Value
                        ' A reservation counts as fresh when it is dated today and the current
                        ' time falls within two hours either side of its Time. For example, Time
                        ' 10:00 gives a window of 08:00 to 12:00, so 11:30 is blocked and 12:30 is
                        ' not.
                        MinTime = DateAdd(DateInterval.Hour, -2, CMDateTime) : MaxTime = DateAdd(DateInterval.Hour, +2, CMDateTime)
                        If CrRSDate = Today Then
                            If TimeOfDay > MinTime And TimeOfDay < MaxTime Then
                                P_Cl = Tm : Sk_MultiIntNoCreatableDAO = False
                            Else
                                ' A stale reservation is deleted and written again for this
                                ' computer and window. The result is True when the save succeeds
                                ' or a duplicate is hit.
                                CrRS.Delete()
                                If SK_SavemultiIntSnoDAO(P_Nbox, P_Fd1, P_Tbl, P_Db, winID) = True Then
                                    Sk_MultiIntNoCreatableDAO = True
                                End If
                            End If
                        Else
                            CrRS.Delete()
                            If SK_SavemultiIntSnoDAO(P_Nbox, P_Fd1, P_Tbl, P_Db, winID) = True Then
                                Sk_MultiIntNoCreatableDAO = True
                            End If
                        End If
                    Else
                        ' For this computer with a window id given, a reservation with no window
                        ' id is taken over by deleting and re-saving it. One from a different
                        ' window blocks the number.
                        If winID.Trim <> "" Then
                            If windowid <> "" Then
                                If windowid <> winID Then
                                    P_Cl = Tm
                                    P_Cl = Tm & " In other window."
                                    Sk_MultiIntNoCreatableDAO = False
                                End If
                            Else
                                CrRS.Delete()
                                If SK_SavemultiIntSnoDAO(P_Nbox, P_Fd1, P_Tbl, P_Db, winID) = True Then
                                    Sk_MultiIntNoCreatableDAO = True
                                End If
                            End If
                        End If
                    End If
                End If
                CrRS.Close()
            End If
        Else
            Sk_MultiIntNoCreatableDAO = False
        End If
        Exit Function
LN01:
        Resume Next
    End Function
End Module
