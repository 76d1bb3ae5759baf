' Copies money, voucher or journal records in a date range from the database behind con1 into the
' database file named by P_Tdb. Records whose number P_Db already holds are skipped unless money
' renumbering is requested. Each source header is first checked against P_Db. Its header, detail
' and, optionally, adjustment rows are then inserted through P_Db1 with an INSERT ... IN clause,
' and party codes met on the way are passed to Sk_CheckExportParty. Sk_NumberList turns a
' salesperson list into a numeric IN list for the source query.
Option Strict Off
Option Explicit On
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Partial Module Sk_ModImportData
    ''' <summary>
    ''' P_Name picks the header and detail tables and the adjustment types; only MONEY, VOUCHER and
    ''' JOURNAL are mapped. The result is the number of headers copied, whether under their own
    ''' number or a new one.
    ''' </summary>
    Public Function Sk_ImportMVJ(ByVal P_Name As String, ByVal p_Dt1 As String, ByVal p_Dt2 As String, ByRef P_Db As Access.Dao.Database, ByRef P_Db1 As Access.Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_Adj As Boolean, ByRef P_AdjFld As Object, Optional ByVal P_Salesman As String = "", Optional ByVal P_STx As String = "", Optional ByVal P_NewMoney As String = "", Optional ByRef P_Cancel As Boolean = False) As Object
        ' ERR1 resumes at the next statement, so a failing SQL call does not end the loop; only
        ' that statement's work is lost for the current record.
        On Error GoTo ERR1
        Dim sqlstr As String
        Dim PMno As String
        Dim rnoUpdate As Integer
        Dim sqlUpdate As String
        Dim P_InvSeries As String
        Dim ExportCode As Integer
        Dim RecordsAffected As Integer
        Dim RecordCount As Integer
        Dim KC1 As Integer, sno As Integer
        Dim MoneywherefieldStr As String, MvoucherfieldStr As String
        Dim Voucherfieldstr As String
        Dim Journalfieldstr As String
        Dim AdjustfieldStr As String
        Dim CMno As String, Cno1 As String
        Dim P_Tbl As String
        Dim P_Tbl1 As String
        Dim P_AdjST As String
        Dim QryStr As String, QryExpStr1 As String
        Dim Rs As New Recordset
        Dim RsPdt As New Recordset
        Dim Rs1 As New Recordset
        Dim Rs2 As New Recordset
        Dim CSNoLength As Integer
        Dim CurrNo As Integer
        Dim C5 As String
        Dim PbarText As String
        Dim PbarMaximum As Integer
        Dim PbarValue As Integer
        Dim StatusStr As String
        ' Nothing strings become "" so the Replace, Val and Trim calls below act on text.
        If p_Dt1 Is Nothing Then p_Dt1 = ""
        If p_Dt2 Is Nothing Then p_Dt2 = ""
        If P_Salesman Is Nothing Then P_Salesman = ""
        If P_STx Is Nothing Then P_STx = ""
        If P_NewMoney Is Nothing Then P_NewMoney = ""
        ' Callers may pass dates already wrapped in #; stripping them avoids doubled delimiters
        ' when the queries re-wrap them as Access date literals.
        p_Dt1 = Replace(p_Dt1, "#", "")
        p_Dt2 = Replace(p_Dt2, "#", "")
        ' P_AdjST holds the Adjustvalue Type codes used in each "Type In (...)" filter.
        If P_Name = "MONEY" Then P_Tbl = "[Money]" : P_Tbl1 = "Moneydetail" : P_AdjST = "15"
        If P_Name = "VOUCHER" Then P_Tbl = "Voucher" : P_Tbl1 = "Voucherdetail" : P_AdjST = "4"
        If P_Name = "JOURNAL" Then P_Tbl = "Journal" : P_Tbl1 = "Journaldetail" : P_AdjST = "20,21"
        ' The lists from Sk_TablesSameField become Select column lists; the header list is
        ' followed by the computed SeriesName and CSNO columns.
        MvoucherfieldStr = Sk_TablesSameField(P_Tbl, P_Tbl, Con, con1, "SeriesName,CSNO")
        Voucherfieldstr = Sk_TablesSameField(P_Tbl1, P_Tbl1, Con, con1, "")
        ' Renumbering setup: the next number is one more than the largest numeric mno in [Money]
        ' on Con, e.g. a maximum of 57 gives Cno1 "58"; an empty table yields Null, so Cno1 starts
        ' at "1".
        If P_Name = "MONEY" And Val(P_NewMoney) > 0 Then
            ' These lists follow a literal new mno (or Fromno) column in the renumbering inserts.
            MoneywherefieldStr = Sk_TablesSameField(P_Tbl, P_Tbl, Con, con1, "MNO,SeriesName,CSNO")
            Journalfieldstr = Sk_TablesSameField(P_Tbl1, P_Tbl1, Con, con1, "MNO")
            AdjustfieldStr = Sk_TablesSameField("Adjustvalue", "Adjustvalue", Con, con1, "Fromno")
            C5 = "Select Max(Val(mno)) As Lmn From [Money]"
            Rs.Open(C5, Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
            If IsDBNull(Rs.Fields("Lmn").Value) = False Then
                If Rs.Fields("Lmn").Value.ToString <> "" Then
                    CurrNo = Rs.Fields("Lmn").Value
                Else
                    CurrNo = 0
                End If
            Else
                CurrNo = 0
            End If
            If Not Rs Is Nothing Then Rs.Close()
            Cno1 = Val(CurrNo) + 1
        End If
        ' The salesperson filter applies only to MONEY with P_STx above zero and a non-blank list.
        If P_Name = "MONEY" And Val(P_STx) > 0 And P_Salesman.ToString.Trim <> "" Then
            QryExpStr1 = "Select * From " & P_Tbl & " Where Mdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Salespersonno In (" & Sk_NumberList(P_Salesman) & ")"
            ' A static cursor is used so RecordCount is filled in.
            Rs1.Open(QryExpStr1, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Else
            QryExpStr1 = "Select * From " & P_Tbl & " Where Mdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
            Rs1.Open(QryExpStr1, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        End If
        RecordCount = Rs1.RecordCount
        If RecordCount > 0 Then
            PbarMaximum = RecordCount + 2
        End If
        PbarValue = 1
        PbarText = "Date Wise Import From " & Format(pms.cdt1, "dd/mm/yy") & " To " & Format(pms.cdt2, "dd/mm/yy")
        ' CSNoLength comes from the billseriessize parameter and sets where a non-numeric number
        ' splits into series and serial.
        CSNoLength = CInt(KbModCommonForAll.GetParameterDataTable("billseriessize", False, 0))
        sqlstr = ""
        While Rs1.EOF = False
            CMno = Rs1.Fields("Mno").Value
            ' Example with CSNoLength 3: "AB123" gives SeriesName "AB" (first 2 characters, quotes
            ' doubled) and CSNO Val("123") = 123.
            If Not IsNumeric(CMno) Then
                P_InvSeries = "'" & Replace(Mid(CMno, 1, CSNoLength - 1), "'", "''") & "' As SeriesName , '" & Val(Mid(CMno, CSNoLength)) & "' As CSNO"
            Else
                P_InvSeries = "'" & PMno & "' As SeriesName , '" & Val(CMno) & "' As CSNO"
            End If
            If P_Name = "MONEY" Then
                ExportCode = 0
                ' For money, the header's salesperson number is also checked.
                ExportCode = Rs1.Fields("Salespersonno").Value
                Sk_CheckExportParty(ExportCode, P_Db, P_Db1, Con, con1, P_Tdb)
            End If

            ' Setting Mno to itself changes no data; it runs only so RecordsAffected reports how
            ' many P_Db rows already carry this trimmed number. Zero means the record is new.
            P_Db.Execute("Update " & P_Tbl & " Set Mno = Mno Where Ltrim(Rtrim(Mno)) = '" & Replace(CMno.Trim, "'", "''") & "'")
            RecordsAffected = P_Db.RecordsAffected
            If RecordsAffected = 0 Then
                ' Header, detail and matching adjustment rows are copied from the source tables
                ' into the P_Tdb file; trimming Mno on both sides lets space-padded numbers match.
                P_Db1.Execute("INSERT Into " & P_Tbl & " In '" & P_Tdb & "' Select " & MvoucherfieldStr & "," & P_InvSeries & " From " & P_Tbl & " Where Ltrim(Rtrim(Mno)) = '" & Replace(CMno.Trim, "'", "''") & "'")
                P_Db1.Execute("INSERT Into " & P_Tbl1 & " In '" & P_Tdb & "' Select " & Voucherfieldstr & " From " & P_Tbl1 & " Where Ltrim(Rtrim(Mno)) = '" & Replace(CMno.Trim, "'", "''") & "'")
                If P_Adj = True Then
                    P_Db1.Execute("INSERT Into Adjustvalue In '" & P_Tdb & "' Select " & P_AdjFld & " From Adjustvalue Where Fromno = '" & Replace(CMno.Trim, "'", "''") & "' And Type In (" & P_AdjST & ")")
                End If
                ' sqlUpdate collects the quoted, quote-escaped numbers of copied headers as a
                ' comma list for the Delete statements below.
                If sqlUpdate = "" Then
                    sqlUpdate = "'" & Replace(CMno, "'", "''") & "'"
                Else
                    sqlUpdate = sqlUpdate & "," & "'" & Replace(CMno, "'", "''") & "'"
                End If
                rnoUpdate = rnoUpdate + 1
                ' Rereads this header's detail lines through the join and passes each Pcode to
                ' Sk_CheckExportParty.
                QryStr = "Select " & P_Tbl1 & ".* From " & P_Tbl & " INNER JOIN " & P_Tbl1 & " On " & P_Tbl & ".Mno = " & P_Tbl1 & ".mno Where Ltrim(Rtrim(" & P_Tbl & ".Mno)) = '" & Replace(CMno.Trim, "'", "''") & "'"
                Rs2.Open(QryStr, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                KC1 = Rs2.RecordCount
                If KC1 > 0 Then
                    Do While Rs2.EOF = False
                        ExportCode = 0
                        ExportCode = Rs2.Fields("Pcode").Value
                        Sk_CheckExportParty(ExportCode, P_Db, P_Db1, Con, con1, P_Tdb)
                        Rs2.MoveNext()
                    Loop
                End If
                If Not Rs2 Is Nothing Then Rs2.Close()
            Else ' Add Here Money Option Is Checked
                ' The number already exists. Only money with P_NewMoney set copies it again, under
                ' Cno1; voucher and journal records, and money without that option, are skipped.
                If P_Name = "MONEY" And Val(P_NewMoney) > 0 Then
                    ' The literal Cno1 is the first column, followed by the remaining header
                    ' fields and the series columns.
                    P_Db1.Execute("INSERT Into " & P_Tbl & " In '" & P_Tdb & "' Select '" & Cno1 & "' As mno," & MoneywherefieldStr & "," & P_InvSeries & " From " & P_Tbl & " Where Ltrim(Rtrim(Mno)) = '" & Replace(CMno.Trim, "'", "''") & "'")
                    P_Db1.Execute("INSERT Into " & P_Tbl1 & " In '" & P_Tdb & "' Select '" & Cno1 & "' As mno," & Journalfieldstr & " From " & P_Tbl1 & " Where Ltrim(Rtrim(Mno)) = '" & Replace(CMno.Trim, "'", "''") & "'")
                    If P_Adj = True Then
                        P_Db1.Execute("INSERT Into Adjustvalue In '" & P_Tdb & "' Select '" & Cno1 & "' As Fromno," & AdjustfieldStr & " From Adjustvalue Where Fromno = '" & Replace(CMno.Trim, "'", "''") & "' And Type In (" & P_AdjST & ")")
                    End If
                    If sqlUpdate = "" Then
                        sqlUpdate = "'" & Cno1 & "'"
                    Else
                        sqlUpdate = sqlUpdate & "," & "'" & Cno1 & "'"
                    End If
                    rnoUpdate = rnoUpdate + 1
                    QryStr = "Select " & P_Tbl1 & ".* From " & P_Tbl & " INNER JOIN " & P_Tbl1 & " On " & P_Tbl & ".Mno = " & P_Tbl1 & ".mno Where Ltrim(Rtrim(" & P_Tbl & ".Mno)) = '" & Replace(CMno.Trim, "'", "''") & "'"
                    Rs2.Open(QryStr, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    KC1 = Rs2.RecordCount
                    If KC1 > 0 Then
                        Do While Rs2.EOF = False
                            ExportCode = 0
                            ExportCode = Rs2.Fields("Pcode").Value
                            Sk_CheckExportParty(ExportCode, P_Db, P_Db1, Con, con1, P_Tdb)
                            Rs2.MoveNext()
                        Loop
                    End If
                    Rs2.Close()
                    If Not pms.mytemp Is Nothing Then pms.mytemp.Close()
                    ' Cno1 advances only after a renumbered copy, so successive duplicates receive
                    ' 58, 59 and so on.
                    Cno1 = Val(Cno1) + 1
                End If
            End If
            StatusStr = P_Name.ToString.ToUpper & " : " & Rs1.Fields("Mno").Value
            If Val(sno) > 0 Then
                If sqlUpdate.Trim <> "" Then
                    P_Db.Execute("Delete * From " & P_Tbl & " Where Ltrim(Rtrim(Mno)) In (" & sqlUpdate & ")")
                    P_Db.Execute("Delete * From " & P_Tbl1 & " Where Ltrim(Rtrim(Mno)) In (" & sqlUpdate & ")")
                    If P_Adj = True Then
                        P_Db.Execute("Delete * From Adjustvalue Where Fromno In (" & sqlUpdate & ") And Type In (" & P_AdjST & ")")
                    End If
                End If
                If Not Rs1 Is Nothing Then Rs1.Close()
                P_Db1.Execute("Delete * from XXX where UCASE(sno)='" & P_Name.ToUpper & Cno1.ToUpper & "'")
                Exit Function
            Else
                ' Keys are P_Name plus Cno1 in upper case, e.g. "MONEY58". They are gathered so
                ' that one statement after the loop removes the matching XXX rows, compared
                ' against UCASE(sno).
                If sqlstr = "" Then
                    sqlstr = "'" & P_Name.ToUpper & Cno1.ToUpper & "'"
                Else
                    sqlstr = sqlstr & "," & "'" & P_Name.ToUpper & Cno1.ToUpper & "'"
                End If
            End If
            Rs1.MoveNext()
        End While
        ' One Delete covers every key collected in the loop.
        P_Db1.Execute("Delete * from XXX where UCASE(sno) in (" & sqlstr & ")")
        Rs1.Close()

        ' rnoUpdate counts both plain and renumbered copies.
        Sk_ImportMVJ = rnoUpdate
        sno = 0
        KC1 = 0
        rnoUpdate = 0
        sqlUpdate = Nothing
        RecordsAffected = 0
        ExportCode = 0
        PMno = Nothing
        P_InvSeries = Nothing
        CMno = Nothing
        CSNoLength = 0
        PbarText = Nothing
        RecordCount = 0
        Cno1 = Nothing
        CurrNo = 0
        AdjustfieldStr = Nothing
        Journalfieldstr = Nothing
        MoneywherefieldStr = Nothing
        Voucherfieldstr = Nothing
        MvoucherfieldStr = Nothing
        P_AdjST = Nothing
        P_Tbl1 = Nothing
        P_Tbl = Nothing
        Rs = Nothing
        Rs2 = Nothing
        Rs1 = Nothing
        RsPdt = Nothing
        StatusStr = Nothing
        PbarMaximum = 0
        PbarValue = 0
        C5 = Nothing
        QryExpStr1 = Nothing
        QryStr = Nothing
        Exit Function
ERR1:
        Resume Next
    End Function

    ''' <summary>
    ''' Builds a comma list of whole numbers from a comma-separated string. Example: "3, x, 7.6"
    ''' gives "3,8", because "x" is dropped and CLng rounds 7.6.
    ''' </summary>
    Private Function Sk_NumberList(ByVal P_List As String) As String
        Dim Items As New System.Collections.Generic.List(Of String)
        For Each Item As String In P_List.Split(","c)
            If IsNumeric(Item.Trim) Then Items.Add(CLng(Val(Item.Trim)).ToString)
        Next
        ' With no numeric item the result is "Null", so "In (Null)" matches no rows instead of
        ' leaving an empty, invalid IN list.
        If Items.Count = 0 Then Return "Null"
        Return String.Join(",", Items)
    End Function
End Module
