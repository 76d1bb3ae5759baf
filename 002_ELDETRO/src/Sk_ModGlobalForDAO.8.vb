' Hands out and checks sequential document numbers kept in Access databases through DAO. A new
' number is the value after the highest existing one for a prefix. It is claimed by adding a row
' to the XXX table whose Sno is the table name followed by the number, and SK_StrSnoExistDAO
' re-checks that Sno just before each insert. The two gap finders read the same XXX table, so a
' number counts as used when it is either in the data table or reserved there. Error handlers
' resume at the next statement, so a failed query leaves earlier values in place instead of
' stopping the call.
Imports ADODB
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO

Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports System.Reflection
Imports PmsUserRightsNet4

Partial Module Sk_ModGlobalForDAO

    ''' <summary>
    ''' Returns the new number text, the prefix followed by digits, once a row for it has been added
    ''' to XXX. Example: P_Prf "A" with highest "A41" returns "A42" and stores Sno Tbl &amp; "A42".
    ''' P_Startno seeds a series with no numbered rows yet.
    ''' </summary>
    Function SK_NewMultiSeriesNoDAO_Series(ByVal P_Prf As String, ByVal Fd As String, ByVal Tbl As String, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, ByVal P_Date As Object, ByVal Dfd As String, ByVal Fd2 As String, Optional ByVal P_Startno As Integer = 0, Optional ByVal WindowId As String = "")
        Dim Rs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Rst As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim CRR, Action As Integer
        Dim RecCnt As Integer
        Dim Ussno As Integer
        Dim Cvv As Long
        Dim NewSnoNo, NewTmpStr, TmpSno, TmpCl As String
        Dim TmpF, SqlStr, TmpStr, FullStr As String
        Dim FdA As String
        On Error GoTo Err_Handler

        NewSnoNo = ""

        ' The computer name is written to the CL column of the reservation row.
        TmpCl = pms.ComputerName
        ' NewTmpStr is the Like pattern (prefix plus *). Ussno is the first position after the
        ' prefix, so Mid(Fd, Ussno) gives the numeric tail; prefix "AB" gives 3.
        NewTmpStr = P_Prf.Trim & "*"
        Ussno = P_Prf.Trim.Length
        Ussno = Ussno + 1

        ' The start number is used only when no matching value has a numeric tail above zero;
        ' otherwise NewSnoNo stays empty and the max-plus-one block below runs. Example: P_Startno
        ' 1000 on an empty series gives prefix & "1000".
        If P_Startno > 0 Then
            TmpF = "Select Max(Val(Mid(" & Fd & "," & Ussno & "))) as sv From " & Tbl & " Where " & Fd & " Like '" & Replace(NewTmpStr, "'", "''") & "'"
            Rst = P_Db.OpenRecordset(TmpF)

            ' A Null Max (no matching rows) reads as an empty string here, so Cvv becomes 0.
            If Rst.Fields(0).Value.ToString <> "" Then
                Cvv = Rst.Fields(0).Value
            Else
                Cvv = 0
            End If
            Rst.Close()

            If Cvv = 0 Then
                Cvv = P_Startno
                NewSnoNo = P_Prf & Cvv
            End If
        End If

        ' CRR 1 marks a number found by max-plus-one. The start-number path leaves it 0, which
        ' decides how the retry section picks its next candidate.
        If Trim(NewSnoNo) = "" Then

            ' With no prefix the whole field is read as a number; with a prefix the maximum is
            ' taken over rows whose Fd2 matches the pattern.
            If P_Prf = "" Then
                SqlStr = "Select Max(Val(" & Fd & ")) as sv From " & Tbl

                Rst = P_Db.OpenRecordset(SqlStr)
            Else
                SqlStr = "Select Max(" & Fd & ") as sv From " & Tbl & " Where " & Fd2 & " Like '" & Replace(NewTmpStr, "'", "''") & "'"

                Rst = P_Db.OpenRecordset(SqlStr)
            End If

            If Rst.Fields(0).Value.ToString <> "" Then
                Cvv = Rst.Fields(0).Value
            Else
                Cvv = 0
            End If
            ' Example: a maximum of 41 gives candidate 42.
            Cvv = Cvv + 1
            Rst.Close()
            CRR = 1

            NewSnoNo = P_Prf & Cvv

        End If

        ''Add Sno In XXX File
        TmpSno = Tbl & NewSnoNo

        ' The reservation key joins the table name and the number, e.g. "SALE" and "A42" give
        ' "SALEA42". If an XXX row with that key already exists, control falls to the retry label.
        TmpStr = "Select * from XXX Where Sno = '" & Replace(TmpSno, "'", "''") & "'"

        Rs = P_Db.OpenRecordset(TmpStr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        RecCnt = Rs.RecordCount
        If RecCnt = 0 Then
            Rs.AddNew()

            Rs.Fields("Sno").Value = TmpSno
            Rs.Fields("No").Value = NewSnoNo
            Rs.Fields("Name").Value = Tbl
            Rs.Fields("CL").Value = TmpCl

            ' FdA is cleared first so that, if reading the Date field raises an error, Err_Handler
            ' resumes at the next line with FdA still empty and Date and Time are skipped.
            FdA = ""
            FdA = Rs.Fields("Date").Name
            If Trim(FdA) <> "" Then

                Rs.Fields("Date").Value = Format(Today, "dd/MM/yyyy")
                Rs.Fields("Time").Value = Format(TimeOfDay, "hh:mm:ss tt")

            End If

            Rs.Fields("loggedinuser").Value = pms.LoginOperator

            Rs.Fields("windowid").Value = WindowId

            ' This second existence check runs after the fields are filled and just before Update.
            ' If the Sno is now taken, the pending add is cancelled and control falls through to
            ' the retry label.
            If SK_StrSnoExistDAO(TmpSno, "Sno", "XXX", P_Db) = False Then

                ' From here a failing Update jumps to Err_Handler_upd, which picks another number
                ' on error 3022.
                On Error GoTo Err_Handler_upd
                Rs.Update(Microsoft.Office.Interop.Access.Dao.UpdateTypeEnum.dbUpdateRegular, False)

                SK_NewMultiSeriesNoDAO_Series = NewSnoNo

                Rs.Close()
                Exit Function
            Else
                Rs.CancelUpdate(Microsoft.Office.Interop.Access.Dao.UpdateTypeEnum.dbUpdateRegular)

                Rs.Close()

            End If
        Else
            Rs.Close()

        End If

' Retry entry, reached after any collision. A start-value number (CRR 0) triggers one fresh read
' of the highest numeric tail and sets CRR to 1. Later passes walk upward until SK_StrSnoExistDAO
' finds no XXX row; after 42 collides with 43 and 44 reserved, the candidate becomes 45.
Ag_NewMultiSeriesNoDAO_Series:
        If Val(CRR) = 0 Then
            SqlStr = "Select Max(Val(Mid(" & Fd & "," & Ussno & "))) as sv From " & Tbl & " Where " & Fd & " Like '" & Replace(NewTmpStr, "'", "''") & "'"

            Rst = P_Db.OpenRecordset(SqlStr)

            If Rst.Fields(0).Value.ToString <> "" Then
                Cvv = Rst.Fields(0).Value
            Else
                Cvv = 0
            End If
            Cvv = Cvv + 1
            Rst.Close()
            CRR = 1
        Else
            ''Try to Find Next No
            Action = 5

            ' Cvv holds the number that just collided, so the walk starts one above it.
            Cvv = Cvv + 1
            Do Until Action = 0
                NewSnoNo = P_Prf & Cvv
                TmpSno = Tbl & NewSnoNo

                If SK_StrSnoExistDAO(TmpSno, "Sno", "XXX", P_Db) = False Then

                    Action = 0
                Else
                    Cvv = Cvv + 1
                End If
            Loop

        End If
        NewSnoNo = P_Prf & Cvv
        TmpSno = Tbl & NewSnoNo
        ''Recheck Record Added Earlier Or Not
        FullStr = "Select * from XXX Where Sno = '" & Replace(TmpSno, "'", "''") & "'"

        ' Same insert sequence as above, but every failed check jumps back to the retry label, so
        ' the loop repeats until an insert succeeds.
        Rs = P_Db.OpenRecordset(FullStr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        RecCnt = Rs.RecordCount

        If RecCnt = 0 Then
            Rs.AddNew()

            Rs.Fields("Sno").Value = TmpSno

            Rs.Fields("No").Value = NewSnoNo
            Rs.Fields("Name").Value = Tbl
            Rs.Fields("CL").Value = TmpCl
            FdA = ""
            FdA = Rs.Fields("Date").Name
            If Trim(FdA) <> "" Then

                Rs.Fields("Date").Value = Format(Today, "dd/MM/yyyy")
                Rs.Fields("Time").Value = Format(TimeOfDay, "hh:mm:ss tt")

            End If

            Rs.Fields("loggedinuser").Value = pms.LoginOperator

            Rs.Fields("windowid").Value = WindowId

            If SK_StrSnoExistDAO(TmpSno, "Sno", "XXX", P_Db) = False Then

                On Error GoTo Err_Handler_upd
                Rs.Update(Microsoft.Office.Interop.Access.Dao.UpdateTypeEnum.dbUpdateRegular, False)

                SK_NewMultiSeriesNoDAO_Series = NewSnoNo

                Rs.Close()
                Exit Function
            Else
                Rs.CancelUpdate(Microsoft.Office.Interop.Access.Dao.UpdateTypeEnum.dbUpdateRegular)
                Rs.Close()
                GoTo Ag_NewMultiSeriesNoDAO_Series
            End If

        Else
            Rs.Close()
            GoTo Ag_NewMultiSeriesNoDAO_Series

        End If

' Only error 3022 from Update is handled here. The add is cancelled and a candidate is chosen as
' at the retry label, except that the upward walk starts at Cvv itself and lets the existence
' check skip it.
Err_Handler_upd:

        If Err.Number = "3022" Then

            Rs.CancelUpdate(Microsoft.Office.Interop.Access.Dao.UpdateTypeEnum.dbUpdateRegular)

            Rs.Close()

            If Val(CRR) = 0 Then
                SqlStr = "Select Max(Val(Mid(" & Fd & "," & Ussno & "))) as sv From " & Tbl & " Where " & Fd & " Like '" & Replace(NewTmpStr, "'", "''") & "'"

                Rst = P_Db.OpenRecordset(SqlStr)

                If Rst.Fields(0).Value.ToString <> "" Then
                    Cvv = Rst.Fields(0).Value
                Else
                    Cvv = 0
                End If
                Cvv = Cvv + 1
                Rst.Close()
                CRR = 1
            Else
                ''Try to Find Next No
                Action = 5

                Do Until Action = 0
                    NewSnoNo = P_Prf & Cvv
                    TmpSno = Tbl & NewSnoNo

                    If SK_StrSnoExistDAO(TmpSno, "Sno", "XXX", P_Db) = False Then

                        Action = 0
                    Else
                        Cvv = Cvv + 1
                    End If
                Loop

            End If
            NewSnoNo = P_Prf & Cvv
            TmpSno = Tbl & NewSnoNo
            ''Recheck Record Added Earlier Or Not
            FullStr = "Select * from XXX Where Sno = '" & Replace(TmpSno, "'", "''") & "'"

            Rs = P_Db.OpenRecordset(FullStr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            RecCnt = Rs.RecordCount

            If RecCnt = 0 Then
                Rs.AddNew()

                Rs.Fields("Sno").Value = TmpSno

                Rs.Fields("No").Value = NewSnoNo
                Rs.Fields("Name").Value = Tbl
                Rs.Fields("CL").Value = TmpCl
                FdA = ""
                FdA = Rs.Fields("Date").Name
                If Trim(FdA) <> "" Then

                    Rs.Fields("Date").Value = Format(Today, "dd/MM/yyyy")
                    Rs.Fields("Time").Value = Format(TimeOfDay, "hh:mm:ss tt")

                End If

                Rs.Fields("loggedinuser").Value = pms.LoginOperator

                Rs.Fields("windowid").Value = WindowId

                If SK_StrSnoExistDAO(TmpSno, "Sno", "XXX", P_Db) = False Then

                    On Error GoTo Err_Handler_upd
                    Rs.Update(Microsoft.Office.Interop.Access.Dao.UpdateTypeEnum.dbUpdateRegular, False)

                    SK_NewMultiSeriesNoDAO_Series = NewSnoNo

                    Rs.Close()
                    Exit Function
                Else
                    Rs.CancelUpdate(Microsoft.Office.Interop.Access.Dao.UpdateTypeEnum.dbUpdateRegular)
                    Rs.Close()
                    GoTo Ag_NewMultiSeriesNoDAO_Series
                End If

            Else
                Rs.Close()
                GoTo Ag_NewMultiSeriesNoDAO_Series

            End If
        End If
        ' Any other error resumes after the statement that raised it.
        Resume Next

' Errors outside the update are passed over and execution continues with the next statement.
Err_Handler:
        Resume Next
    End Function

    ''' <summary>
    ''' Returns the lowest prefix &amp; number between the day's lowest and highest values that is
    ''' neither in Tbl nor reserved in XXX. Returns nothing when the day has no matching rows or no
    ''' gap. The count queries compare Format(Dfd,'dd/MM/yyyy') with P_Date as text, so P_Date must
    ''' read in that form.
    ''' </summary>
    Function SK_MissingStrSnoDAO_Series(ByVal P_Date As Object, ByVal Dfd As String, ByVal P_Prf As String, ByVal Fd As String, ByVal Tbl As String, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, ByVal Fd2 As String) As String
        On Error GoTo Err_Handler

        Dim CRR, CurRow As Integer
        Dim NewTmpsr As String
        Dim TmpStr, NewTmpStr As String
        Dim ScR, Str0 As String
        Dim sr, sr3, sr2, sr4, sr6 As Double
        Dim SrStr As String
        Dim Rss As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim SrC, ssr, Cvb As Double
        Dim SrPrMax As Double
        Dim Ussno, UssnoTbl As Integer
        Dim TmpNewStr2, TmpNewStrBS As String

        NewTmpStr = P_Prf.Trim & "*"
        Ussno = P_Prf.Trim.Length
        Ussno = Ussno + 1

        ' UssnoTbl is where the number starts inside an XXX Sno (table name, prefix, number). Tbl
        ' "SALE" and prefix "A" give 4 + 2 = 6, so Mid("SALEA17", 6) is "17".
        TmpNewStr2 = Tbl.Trim & "*"
        UssnoTbl = Tbl.Trim.Length
        UssnoTbl = Ussno + UssnoTbl

        ' Minimum and maximum are taken only over rows dated P_Date.
        SrStr = "Select Min(" & Fd & ") as sv,Max(" & Fd & ") as sv1 From " & Tbl & " Where " & Dfd & "= #" & Format(P_Date, "MM/dd/yyyy") & "# And " & Fd & " like '" & Replace(NewTmpStr, "'", "''") & "'"
        Rss = P_Db.OpenRecordset(SrStr)

        If Rss.Fields(0).Value.ToString <> "" Then
            SrC = Rss.Fields(0).Value
            SrPrMax = Rss.Fields(1).Value
        Else
            Rss.Close()
            Exit Function
        End If

        Rss.Close()

        '' total no of count between first and last bill
        ssr = Val(SrPrMax) - Val(SrC) + 1

        ' ssr is the span of the day's range: minimum 101 and maximum 110 give 10. If the row
        ' count in that range equals the span, there is no gap and the function ends.
        SrStr = "Select Count(" & Dfd & ") As Cvb From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = '" & P_Date & "' And " & Fd & " Like '" & Replace(NewTmpStr, "'", "''") & "' And Val(Mid(" & Fd & ",'" & Ussno & "')) Between (" & SrC & ") And (" & SrPrMax & ")"
        Rss = P_Db.OpenRecordset(SrStr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        If Rss.Fields("Cvb").Value.ToString <> "" Then
            Cvb = Rss.Fields("Cvb").Value
        Else
            Cvb = 0
        End If
        Rss.Close()
        If Val(Cvb) = Val(ssr) Then GoTo CutExit

        ' Halves the range while it holds 5 or more numbers. Each pass counts the lower half [sr,
        ' sr3] in Tbl and XXX; a full half moves the start to sr3, otherwise the upper bound drops
        ' to sr3. Example: 101..110 checks 101..106 (6 numbers); counts totalling 6 move SrC to
        ' 106, leaving a span of 5.
        Do While ssr >= 5
            sr = SrC
            sr3 = ssr / 2
            sr3 = Fix(Val(sr3))
            sr3 = Val(SrC) + Val(sr3)

            ssr = Val(sr3) - Val(sr) + 1

            SrStr = "Select Count(" & Dfd & ") As Cvb From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = '" & P_Date & "' And " & Fd & " Like '" & Replace(NewTmpStr, "'", "''") & "' And Val(Mid(" & Fd & "," & Ussno & ")) Between " & sr & " And " & sr3 & ""
            Rss = P_Db.OpenRecordset(SrStr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            If Rss.Fields("Cvb").Value.ToString <> "" Then
                sr2 = Rss.Fields("Cvb").Value
            Else
                sr2 = 0
            End If
            Rss.Close()

            ' This count takes XXX keys that begin with the table name and reads their number from
            ' UssnoTbl onward, so reservations not yet in Tbl still count as used.
            TmpNewStrBS = "Select Count(Sno) As Cvb From XXX Where Sno Like '" & Replace(TmpNewStr2, "'", "''") & "' And Val(Mid(Sno," & UssnoTbl & ")) Between " & sr & " And " & sr3 & ""
            Rss = P_Db.OpenRecordset(TmpNewStrBS, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            If Rss.Fields("Cvb").Value.ToString <> "" Then
                sr6 = Rss.Fields("Cvb").Value
            Else
                sr6 = 0
            End If

            Rss.Close()

            sr4 = Val(sr2) + Val(sr6)

            If Val(sr4) = Val(ssr) Then
                SrC = sr3
                ssr = Val(SrPrMax) - Val(SrC) + 1
            Else
                SrC = sr
                SrPrMax = sr3
                ssr = Val(SrPrMax) - Val(SrC) + 1

            End If
        Loop

        ' Scans the remaining small range one number at a time and stops once SrC passes SrPrMax.
        ' Each candidate is looked up in Tbl by exact Fd and in XXX by exact Sno, and the first
        ' absent from both is returned.
        Do
            If Val(SrC) = Val(SrPrMax) + 1 Then
                GoTo CutExit
            End If
            NewTmpsr = P_Prf & SrC
            TmpStr = Tbl & NewTmpsr

            CRR = 0
            CurRow = 0

            ScR = "Select * From " & Tbl & " Where " & Fd & " = '" & Replace(NewTmpsr, "'", "''") & "'"

            Rss = P_Db.OpenRecordset(ScR, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            CurRow = Rss.RecordCount
            Rss.Close()
            Str0 = "Select * From XXX Where Sno = '" & Replace(TmpStr, "'", "''") & "'"
            Rss = P_Db.OpenRecordset(Str0, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            CRR = Rss.RecordCount

            Rss.Close()
            If CurRow = 0 And CRR = 0 Then

                SK_MissingStrSnoDAO_Series = NewTmpsr

                Exit Function

            End If

            SrC = Val(SrC) + 1

        Loop
CutExit:

        Exit Function

Err_Handler:
        Resume Next
    End Function

    ''' <summary>
    ''' Calls SK_LoadOperatorMenu for pms.LoginOperator and the calling form first, then returns
    ''' True only when both MDIReportMenu and MenuLable1 are enabled.
    ''' </summary>
    Public Function JK_DiableReportMenuRights(ByRef MDIReportMenu As System.Windows.Forms.ToolStripMenuItem, ByRef RePortCallingForm As System.Windows.Forms.Form, Optional ByRef MenuLable1 As System.Windows.Forms.ToolStripMenuItem = Nothing) As Boolean
        ' Only Applicable for Control Panel 'MenuItem
        Call SK_LoadOperatorMenu(pms.LoginOperator, RePortCallingForm, Nothing)
        JK_DiableReportMenuRights = False
        If MDIReportMenu.Enabled = True And MenuLable1.Enabled = True Then
            JK_DiableReportMenuRights = True
        End If
    End Function

    ''' <summary>
    ''' Returns the first sale invoice number in the series that has neither a sale row nor an XXX
    ''' reservation "SALE" &amp; number. The search runs from the highest csno before invDate to the
    ''' highest csno on invDate. An empty string means nothing was found or the check is switched
    ''' off.
    ''' </summary>
    Public Function asMissingInvoiceForSaleOnly(ByVal InvType As String, ByVal BillSeries As String, ByVal invDate As Date) As String
        On Error GoTo Error_Handler

        Dim CRR, Cnt As Integer

        Dim Rs2 As Microsoft.Office.Interop.Access.Dao.Recordset

        Dim TmpSno, TmpInvPrfix As String

        Dim NewTmpStr As String
        Dim DtStr As String

        Dim MSR, Csr, Cnt2 As Integer

        Dim Cnt1 As Integer

        Dim t, Rst As Microsoft.Office.Interop.Access.Dao.Recordset

        ' With RunFromNode set, a NOMISSINGINVONCLIENT parameter row whose FIELDVALUE1 is above
        ' zero switches the check off.
        If RunFromNode Then
            Dim noInv As Integer = 0
            Dim RowInv() As DataRow = GetParameter2DataTable("FIELDNAME1='NOMISSINGINVONCLIENT'", False, 0, False)
            noInv = RowInv.Length
            If noInv > 0 Then
                If RowInv(0).Item("FIELDVALUE1").ToString > 0 Then
                    asMissingInvoiceForSaleOnly = ""

                    Exit Function
                End If
            End If
        End If

        If (Trim(BillSeries) <> "") Then
            ' The union gives the highest csno before the date and the highest on the date. Union
            ' drops duplicate rows, so equal maxima leave a single row.
            DtStr = " Select max(csno)  as csnono,'SALE' AS ITYPE  From sale Where invdate< #" & Format(invDate, "MM/dd/yyyy") & "# And seriesname ='" & Replace(BillSeries, "'", "''") & "' Union " & " Select max(csno) as csnono,'SALE' AS ITYPE    From sale Where invdate= #" & Format(invDate, "MM/dd/yyyy") & "#" & "  And seriesname ='" & Replace(BillSeries, "'", "''") & "'"
        Else
            DtStr = " Select max(csno)  as csnono,'SALE' AS ITYPE   From sale Where invdate< #" & Format(invDate, "MM/dd/yyyy") & "# Union " & " Select max(csno) as csnono,'SALE' AS ITYPE   From sale Where invdate= #" & Format(invDate, "MM/dd/yyyy") & "#"
        End If

        Rs2 = pms.Db.OpenRecordset(DtStr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        Cnt = Rs2.RecordCount
        If Cnt > 0 Then
            If Rs2.Fields("itype").Value.ToString <> "" Then
                ' The first row's value becomes the lower bound MSR and the last row's the upper
                ' bound Csr. A zero or Null lower bound ends the search with an empty result.
                Rs2.MoveFirst()
                If Not IsDBNull(Rs2.Fields("csnono").Value) Then
                    MSR = Rs2.Fields("csnono").Value
                Else
                    MSR = 0
                End If


                If Val(CStr(MSR)) = 0 Then
                    If Not Rs2 Is Nothing Then Rs2.Close()

                    asMissingInvoiceForSaleOnly = ""
                    Exit Function
                End If

                Rs2.MoveLast(0)
                If Not IsDBNull(Rs2.Fields("csnono").Value) Then
                    Csr = Rs2.Fields("csnono").Value
                Else
                    Csr = 0
                End If
            Else
                If Not Rs2 Is Nothing Then Rs2.Close()
                Exit Function
            End If
        Else
            If Not Rs2 Is Nothing Then Rs2.Close()
            GoTo Exitpoint
        End If
        ' Cnt1 is the width of the range, and CRR is the union's row count, complete after
        ' MoveLast. Equal values leave nothing to check: 57 and 58 give 2 against 2 rows, and
        ' equal bounds give 1 against the single remaining row.
        Cnt1 = Val(CStr(Csr)) - Val(CStr(MSR)) + 1
        CRR = Rs2.RecordCount
        If Val(CRR) = Val(Cnt1) Then
            Exit Function
        End If

        TmpSno = ""
        TmpInvPrfix = ""

        ' Walks MSR up to Csr inclusive, prefixing each number with the series and upper-casing
        ' it. Example: bounds 57 and 60, with 59 in neither table, return the series followed by
        ' 59.
        Do Until MSR = Csr + 1

            TmpInvPrfix = Trim(UCase(BillSeries & Trim(MSR)))

            TmpSno = "SALE" & TmpInvPrfix

            NewTmpStr = "select invno from sale where invno='" & Replace(TmpInvPrfix, "'", "''") & "'"
            Rst = pms.Db.OpenRecordset(NewTmpStr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            Cnt = Rst.RecordCount
            MSR = MSR + 1
            Cnt2 = Cnt2 + 1
            If Cnt = 0 Then
                DtStr = "Select COUNT(*) AS TOT From XXX Where ucase(Sno) = '" & Replace(TmpSno, "'", "''") & "'"

                t = pms.Db.OpenRecordset(DtStr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                Cnt = t.RecordCount

                ' COUNT(*) always returns one row, so the decision rests on TOT.
                If Cnt > 0 Then
                    If t.Fields("TOT").Value = 0 Then
                        If Not t Is Nothing Then t.Close()
                        asMissingInvoiceForSaleOnly = TmpInvPrfix

                        Exit Function
                    End If

                End If
            End If
        Loop

' Reached when the union returned no rows or every number in the range is in use.
Exitpoint:

        asMissingInvoiceForSaleOnly = ""

        Exit Function

' Any error resumes at the next statement.
Error_Handler:
        Resume Next

    End Function

End Module
