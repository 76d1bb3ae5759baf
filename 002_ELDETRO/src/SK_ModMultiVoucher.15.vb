' Fills a voucher form's tax labels from the party table and backfills series prefixes and serial
' numbers on journal records. rKCheckAccountMJRL scans a grid for the DR or CR row, seeks that
' account through the "party2" index and copies its bstno, state and statecode into the form's
' labels. rKChkExistingMJRLRCM uses a JRCM row in parameter2 as a run-once marker before prefixing
' every mjournalrevchargedetail record with JRCM. When any mjournal row lacks a csno,
' mpCorrectSeriesCSnoMjrl passes each vchtype prefix to mpBreakMjrlInvoiceINSeriesAndCSNO. That
' routine issues one UPDATE splitting mno into seriesname and a numeric csno.
Imports ADODB
Imports Microsoft.Office.Interop.Access.Dao

Partial Module SK_ModMultiVoucher
    Function rKCheckAccountMJRL(ByVal frm As Object, ByVal target As Object, ByVal AType As Object)
        On Error Resume Next
        Dim acno As String = String.Empty
        Dim acCaption As String = String.Empty
        Dim mType As String = String.Empty
        Dim bsrcd As String = String.Empty
        ' The index has to be chosen before Seek, which then matches acno against the indexed key
        ' of party2.
        pms.Mytable3.Index = "party2"
        ' AType 1 selects DR and 2 selects CR; any other value leaves mType empty, so only rows
        ' with a blank first column would match.
        If AType = 1 Then
            mType = "DR"
        ElseIf AType = 2 Then
            mType = "CR"
        End If
        Dim cid, i As Integer
        Dim flag As Integer = 0

        i = 0

        ' Every matching row overwrites the same labels, so the last matching row whose account is
        ' found decides what is shown.
        For cid = 0 To target.Rows - 1
            acCaption = target.TextMatrix(cid, 0).ToString.Trim.ToUpper
            If mType = acCaption Then
                flag = 1
                acno = target.TextMatrix(cid, 1).ToString.Trim()
                pms.Mytable3.Seek("=", acno)
                ' When Seek finds nothing, NoMatch is True and the labels keep whatever they held
                ' before.
                If pms.Mytable3.NoMatch = False Then
                    bsrcd = pms.Mytable3.Fields("bstno").Value
                    frm.lblgstin.text = bsrcd
                    ' Null state or statecode values become blank label text.
                    If IsDBNull(pms.Mytable3.Fields("state").Value) = True Then
                        frm.LblstateName.text = ""
                    Else
                        frm.LblstateName.text = pms.Mytable3.Fields("state").Value
                    End If
                    If IsDBNull(pms.Mytable3.Fields("statecode").Value) = True Then
                        frm.lblstateCode.text = ""
                    Else
                        frm.lblstateCode.text = pms.Mytable3.Fields("statecode").Value
                    End If
                End If
            End If
        Next cid
        acno = Nothing
        acCaption = Nothing
        cid = Nothing
        i = Nothing
        flag = Nothing
        mType = Nothing
        bsrcd = Nothing

    End Function
    Sub rKChkExistingMJRLRCM()
        On Error Resume Next
        Dim seriesName As String = String.Empty
        Dim TblName As String = String.Empty
        seriesName = "JRCM"
        TblName = ""

        Dim mUid As String = String.Empty
        Dim sqlstr As String = String.Empty
        Dim rsTmp1 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim rstmp As Integer = 0
        Dim rsTmp2 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim tcnt As Integer = 0
        ' A parameter2 row with fieldname1 JRCM (compared in upper case) marks that the conversion
        ' below has already run.
        sqlstr = "Select * from parameter2 where ucase(fieldname1)='JRCM'"
        rsTmp2 = pms.Db.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset)
        tcnt = rsTmp2.RecordCount
        Dim iNoR As Integer = 0
        If tcnt = 0 Then
            ' The marker is written before converting, so any later call finds the row and skips
            ' the whole loop.
            pms.Db.Execute("INSERT INTO PARAMETER2 (FIELDNAME1,FiledValue2)VALUES('JRCM',1)")
            iNoR = 1
        End If
        If Not rsTmp2 Is Nothing Then
            rsTmp2.Close()
        End If

        If iNoR = 1 Then
            TblName = "select * from mjournalrevchargedetail"
            rsTmp1 = pms.Db.OpenRecordset(TblName, RecordsetTypeEnum.dbOpenDynaset)
            rstmp = rsTmp1.RecordCount
            If rstmp > 0 Then
                Do While Not rsTmp1.EOF
                    rsTmp1.Edit()
                    If IsDBNull(rsTmp1.Fields("Uidno").Value) = True Then
                        mUid = ""
                    Else
                        mUid = rsTmp1.Fields("Uidno").Value
                    End If
                    ' Example: Uidno "15" becomes "JRCM15", and CSNO is Val of the text after the
                    ' four-letter series, giving 15; a null Uidno gives "JRCM" and CSNO 0.
                    mUid = seriesName & mUid
                    rsTmp1.Fields("Uidno").Value = mUid
                    rsTmp1.Fields("Uid").Value = mUid
                    rsTmp1.Fields("SeriesName").Value = seriesName
                    rsTmp1.Fields("CSNO").Value = Val(Mid(mUid.Trim, seriesName.Trim.Length + 1))
                    rsTmp1.Update()
                    rsTmp1.MoveNext()
                    If rsTmp1.EOF = True Then Exit Do
                Loop
            End If
            If Not rsTmp1 Is Nothing Then
                rsTmp1.Close()
            End If
        End If
        seriesName = Nothing
        TblName = Nothing
        mUid = Nothing
        rsTmp1 = Nothing
        rstmp = Nothing
        rsTmp2 = Nothing
        tcnt = Nothing
        iNoR = Nothing
        sqlstr = Nothing

    End Sub
    Public Sub mpCorrectSeriesCSnoMjrl()
        Dim rsPrefix As New ADODB.Recordset
        Dim SQLStr As String = String.Empty
        Dim sql3 As String = String.Empty
        Dim cnGateway As New ADODB.Connection
        cnGateway.ConnectionString = pms.G_Con.ConnectionString
        cnGateway.Open()
        Dim rs3 As New ADODB.Recordset
        ' iif treats a null csno as 0, so this selects rows whose serial number was never filled
        ' in; with none, the routine ends early.
        sql3 = "select mno from mjournal where iif(csno is null,0,csno)=0"
        rs3.Open(sql3, cnGateway, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rs3.RecordCount = 0 Then Exit Sub
        SQLStr = "select prefix from vchtype"
        rsPrefix.Open(SQLStr, cnGateway, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        Dim lenSeries As Integer = 0
        Dim seriesname As String = String.Empty
        If rsPrefix.RecordCount > 0 Then
            rsPrefix.MoveFirst()
            ' Each prefix gets its own UPDATE, and the helper opens and closes a connection of its
            ' own.
            Do While Not rsPrefix.EOF
                seriesname = rsPrefix.Fields("prefix").Value
                mpBreakMjrlInvoiceINSeriesAndCSNO("mjournal", "mno", "mdate", "", seriesname)
                rsPrefix.MoveNext()
            Loop
        End If
        cnGateway.Close()
    End Sub
    Private Sub mpBreakMjrlInvoiceINSeriesAndCSNO(ByVal tbl As String, ByVal invfld As String, ByVal invdate As String, Optional ByVal invno As String = "", Optional SeriesName As String = "")
        On Error Resume Next
        Dim tblName As String = String.Empty
        Dim rsSales As New ADODB.Recordset
        Dim sqlstr8 As String = String.Empty
        Dim cnGateway As New ADODB.Connection
        cnGateway.ConnectionString = pms.G_Con.ConnectionString
        cnGateway.Open()
        Dim seriesnameLEN As Integer = SeriesName.Trim.Length
        Dim whereCondStr As String = String.Empty
        whereCondStr = ""
        If Trim(SeriesName) <> "" Then
            If whereCondStr = "" Then
                ' Restricts the update to rows whose trimmed mno starts with the prefix; single
                ' quotes in the prefix are doubled for the SQL literal.
                whereCondStr = " WHERE LEFT(ltrim(rtrim(" & invfld & "))," & seriesnameLEN & ")='" & Replace(Trim(SeriesName), "'", "''") & "'"
            Else
                whereCondStr = whereCondStr & " and LEFT(ltrim(rtrim(" & invfld & "))," & seriesnameLEN & ")='" & Replace(Trim(SeriesName), "'", "''") & "'"
            End If
        End If
        ' A non-blank invno replaces the series filter, so exactly that voucher number is matched.
        If invno.Trim <> "" Then
            whereCondStr = " where " & invfld & "='" & Replace(invno, "'", "''") & "' "
        End If
        Dim updstr As String = String.Empty
        Dim updseriescount As String = String.Empty
        ' Example: prefix "JV" and mno "JV0042" give Mid from position 3, "0042", so Val yields 42
        ' and csno is stored as "42".
        updstr = "csno= LTrim(RTrim(Str(Val(Mid(" & invfld & "," & seriesnameLEN + 1 & ", Len(" & invfld & "))))))"
        If seriesnameLEN > 0 Then
            updseriescount = ",seriesname=LTrim(RTrim(Left(" & invfld & ", " & seriesnameLEN & ")))"
        Else
            ' With no series there is no WHERE clause either, so every row gets an empty
            ' seriesname and a csno read from the start of mno.
            updseriescount = ",seriesname=''"
        End If
        ' tbl and invfld go into the statement unquoted; this module's only call passes fixed
        ' names.
        sqlstr8 = "Update " & tbl & " set " & updstr & " " & updseriescount & " " & whereCondStr
        cnGateway.Execute(sqlstr8)
        cnGateway.Close()
    End Sub

End Module
