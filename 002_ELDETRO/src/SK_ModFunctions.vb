' Keeps running invoice-number counters in the Invmaxno table, rebuilds transfer-in/transfer-out
' stock figures for a date range, and supplies several small lookup and form helpers.
' SK_GetInvMaxNo proposes the next number for a series, SK_SaveInvMaxNo raises the stored counter,
' SK_SaveInvMaxNoLess lowers it by one, and Sk_TypeMaxno seeds counters from invoices already
' saved. Sk_TrOutInProductInfo computes each batch's net transfer balance for a period; when only
' surplus movement remains it calls Sk_DelAllTransferInout, which first runs Sk_TrOutInSurplus on
' its own connection and then reverses and deletes the period's transfers. Every routine shares
' one error handler: a lock error waits two seconds and retries the same statement with no limit,
' and any other error continues at the next statement.
Imports Microsoft.Office.Interop.Access

Module SK_ModFunctions
    ''' <summary>
    ''' Returns the series text followed by one more than the highest number already stored for that
    ''' series and type, reading Invmaxno through a DAO dynaset. It only reads; the caller is
    ''' expected to save the number with SK_SaveInvMaxNo once it is used.
    ''' </summary>
    Public Function SK_GetInvMaxNo(ByRef P_Type As Object, ByRef P_Series As Object, ByRef P_Cnn As ADODB.Connection) As Object
        On Error GoTo L0
        Dim nextsno As String = String.Empty
        Dim myseries As String = String.Empty
        Dim seriesnowm As Integer
        Dim rs As DAO.Recordset
        Dim mysql As String = String.Empty

        ' The number part starts just after the series text, so Mid needs the trimmed series
        ' length plus one; for series "AB" the digits start at position 3.
        seriesnowm = P_Series.ToString.Trim.Length
        seriesnowm = seriesnowm + 1

        myseries = P_Series & "*"

        ' Like with a trailing "*" matches every Sno that begins with the series, and
        ' Val(Mid(...)) turns the tail into a number so that "AB9" ranks below "AB10"; quotes in
        ' the series and type are doubled before they are placed in the SQL.
        mysql = "Select Max(Val(Mid(Sno," & seriesnowm & "))) as sv From Invmaxno Where Sno Like '" & Replace(myseries, "'", "''") & "' And IType = '" & Replace(CStr(P_Type), "'", "''") & "'"
        rs = db.OpenRecordset(mysql, DAO.RecordsetTypeEnum.dbOpenDynaset, DAO.RecordsetOptionEnum.dbSeeChanges)

        ' Max over no rows gives Null, so an empty series falls through to 0 and the first number
        ' handed out is 1.
        If Not IsDBNull(rs.Fields(0).Value) = True Then
            If rs.Fields(0).Value.ToString <> "" Then
                nextsno = rs.Fields(0).Value
            Else
                nextsno = 0
            End If
        Else
            nextsno = 0
        End If
        If Not (rs Is Nothing) Then
            rs.Close()
        End If
        ' nextsno holds text, so "+ 1" converts it to a number first; with stored numbers "AB17"
        ' and "AB9" the maximum is 17 and the result is "AB18".
        nextsno = nextsno + 1
        SK_GetInvMaxNo = P_Series & nextsno
        nextsno = Nothing
        myseries = Nothing
        seriesnowm = Nothing
        rs = Nothing
        mysql = Nothing
        Exit Function
L0:
        ' Lock and update-conflict messages make the handler sleep two seconds and Resume the very
        ' statement that failed, so the routine keeps waiting until the lock is released; any
        ' other error is passed over with Resume Next.
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function
    ''' <summary>
    ''' Records P_Sno as the latest number for P_Type, adding an Invmaxno row when the type has none
    ''' and otherwise overwriting the stored Sno only when the new number is greater. Returns True
    ''' when a row was added or changed and False when the stored number was already equal or
    ''' higher.
    ''' </summary>
    Public Function SK_SaveInvMaxNo(ByRef P_Type As String, ByRef P_Series As String, ByRef P_Sno As Object, ByRef P_Cnn As ADODB.Connection) As Boolean
        On Error GoTo L0
        Dim P_Sval As Integer
        Dim IsValue As String = String.Empty
        Dim Mvalue As String = String.Empty
        Dim Sno As String = String.Empty
        Dim mylno As Integer
        Dim rs As DAO.Recordset
        Dim Maxnostr As String = String.Empty
        Dim Maxnostr1 As String = String.Empty
        Dim recordcount As Integer
        SK_SaveInvMaxNo = False
        ' Both branches run the same query, so the lookup depends on the type alone and the row
        ' found is the first row stored for that type, whatever its series.
        If P_Series <> "" Then
            Maxnostr = "Select * From Invmaxno Where Itype = '" & Replace(P_Type, "'", "''") & "'"
            rs = db.OpenRecordset(Maxnostr, DAO.RecordsetTypeEnum.dbOpenDynaset, DAO.RecordsetOptionEnum.dbSeeChanges)
        Else
            Maxnostr1 = "Select * From Invmaxno Where Itype = '" & Replace(P_Type, "'", "''") & "'"
            rs = db.OpenRecordset(Maxnostr1, DAO.RecordsetTypeEnum.dbOpenDynaset, DAO.RecordsetOptionEnum.dbSeeChanges)
        End If
        ' For a DAO dynaset RecordCount counts only the records reached so far, which is 0 for an
        ' empty result and at least 1 otherwise, and that is all this test needs.
        recordcount = rs.RecordCount
        If recordcount = 0 Then
            ' First number for the type: blank arguments are skipped, so those columns keep their
            ' table defaults.
            rs.AddNew()
            If P_Type.Trim <> "" Then
                rs.Fields("Itype").Value = P_Type
            End If
            If P_Series.Trim <> "" Then
                rs.Fields("SeriesN").Value = P_Series
            End If
            If P_Sno.ToString.Trim <> "" Then
                rs.Fields("Sno").Value = P_Sno.ToString
            End If
            rs.Update()
            SK_SaveInvMaxNo = True
        Else
            If Not IsDBNull(rs.Fields("SeriesN").Value) = True Then
                Mvalue = rs.Fields("SeriesN").Value
            Else
                Mvalue = ""
            End If
            Sno = rs.Fields("Sno").Value
            ' Both numbers are cut after the length of P_Series; with P_Series "AB", P_Sno "AB20"
            ' and stored Sno "AB18", IsValue is "20" and Mvalue is "18".
            mylno = P_Series.Trim.Length
            P_Sval = P_Sno.ToString.Trim.Length
            IsValue = Right(P_Sno.ToString.Trim, P_Sval - mylno)
            P_Sval = Sno.Trim.Length
            Mvalue = Right(Sno, P_Sval - mylno)
            ' The numeric comparison makes "AB20" win over "AB9"; an equal or lower number leaves
            ' the row untouched and the function returns False.
            If Val(IsValue) > Val(Mvalue) Then
                rs.Edit()
                If P_Type.Trim <> "" Then
                    rs.Fields("Itype").Value = P_Type
                End If
                If P_Series.Trim <> "" Then
                    rs.Fields("SeriesN").Value = P_Series
                End If
                If P_Sno.ToString.Trim <> "" Then
                    rs.Fields("Sno").Value = P_Sno.ToString.Trim
                End If
                rs.Update()
                SK_SaveInvMaxNo = True
            End If
        End If
        If Not (rs Is Nothing) Then
            rs.Close()
        End If
        Mvalue = Nothing
        P_Sval = Nothing
        IsValue = Nothing
        mylno = Nothing
        Sno = Nothing
        Mvalue = Nothing
        recordcount = Nothing
        Maxnostr = Nothing
        Maxnostr1 = Nothing
        rs = Nothing
        Exit Function
L0:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function
    ''' <summary>
    ''' Seeds Invmaxno from invoices already stored in P_Tbl: for each distinct prefix of
    ''' P_SeriesSize characters in column P_Fld, with rows limited to P_Type, it finds the highest
    ''' numeric tail. Each prefix that has no Invmaxno row for that type and series is passed to
    ''' SK_SaveInvMaxNo. P_Tbl and P_Fld go into the SQL unquoted, so they must be valid table and
    ''' column names.
    ''' </summary>
    Public Function Sk_TypeMaxno(ByRef P_Type As String, ByRef P_Tbl As Object, ByRef P_Fld As Object, ByRef P_SeriesSize As Object, ByRef P_Cnn As ADODB.Connection)
        On Error GoTo L0
        Dim mnostr As String = String.Empty
        Dim sno As String = String.Empty
        Dim Sz As String = String.Empty
        Dim svl As String = String.Empty
        Dim Rcount As Integer
        Dim Mysql As String = String.Empty
        Dim Svsize As Integer
        Dim Sno1 As String = String.Empty
        Dim Rcount1 As Integer
        Dim tp As Integer
        Dim mysql1 As String = String.Empty
        Dim rs As DAO.Recordset
        Dim rsmaxno As DAO.Recordset
        Dim invnosearch As String = String.Empty
        ' The series occupies the first Svsize characters and the number begins at tp; with a
        ' series size of 2 the number starts at character 3.
        Svsize = Val(P_SeriesSize)
        tp = Val(Svsize) + 1
        ' Grouping on the prefix gives one row per series; invoices "AB5", "AB12" and "CD3"
        ' produce ("AB", 12) and ("CD", 3).
        mysql1 = "Select Distinct Left(" & P_Fld & "," & Svsize & ") As Sz,Max(Val(Mid(" & P_Fld & "," & tp & "))) as sv  From " & P_Tbl & " Where Type = '" & Replace(P_Type, "'", "''") & "' Group By Left(" & P_Fld & "," & Svsize & ")"
        rs = db.OpenRecordset(mysql1, DAO.RecordsetTypeEnum.dbOpenDynaset)
        Rcount1 = rs.RecordCount
        If rs.RecordCount > 0 Then
            Do While rs.EOF = False
                ' Null or empty values become empty strings, so svl is the prefix joined to its
                ' highest number, for example "AB12".
                If rs.Fields(0).Value.ToString <> "" Then
                    Sno = rs.Fields(0).Value
                Else
                    Sno = ""
                End If
                If rs.Fields(1).Value.ToString <> "" Then
                    sno1 = rs.Fields(1).Value
                Else
                    sno1 = ""
                End If
                svl = Sno & sno1
                ' Checks for an existing counter row that matches both the type and this series
                ' prefix.
                invnosearch = "Select * From Invmaxno Where Itype = '" & Replace(P_Type, "'", "''") & "' And SeriesN = '" & Replace(sno, "'", "''") & "'"
                rsmaxno = db.OpenRecordset(invnosearch, DAO.RecordsetTypeEnum.dbOpenDynaset)
                Rcount = rsmaxno.RecordCount
                ' Only series with no counter row are seeded; SK_SaveInvMaxNo then adds or raises
                ' the stored value as described at that function.
                If Rcount = 0 Then
                    SK_SaveInvMaxNo(P_Type, Sno, svl, P_Cnn)
                End If
                If Not (rsmaxno Is Nothing) Then
                    rsmaxno.Close()
                End If
                rs.MoveNext()
            Loop
        End If
        If Not (rs Is Nothing) Then
            rs.Close()
        End If
        Rcount = Nothing
        svl = Nothing
        sno1 = Nothing
        Rcount1 = Nothing
        mysql1 = Nothing
        Rcount = Nothing
        mnostr = Nothing
        sno = Nothing
        Sz = Nothing
        svl = Nothing
        Mysql = Nothing
        Svsize = Nothing
        tp = Nothing
        invnosearch = Nothing
        rs = Nothing
        rsmaxno = Nothing
        Exit Function
L0:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function
    ''' <summary>
    ''' Lowers the counter row whose Sno equals P_Sno by one, using ADO on P_Cnn. This undoes the
    ''' last number when the invoice it belonged to is not kept. Returns True only when such a row
    ''' exists and the update ran.
    ''' </summary>
    Public Function SK_SaveInvMaxNoLess(ByRef P_Type As Object, ByRef P_Series As Object, ByRef P_Sno As Object, ByRef P_Cnn As ADODB.Connection) As Boolean
        On Error GoTo L0
        Dim Maxno As String = String.Empty
        Dim Sno As String = String.Empty
        Dim Maxnostr As String = String.Empty
        Dim P_Sval As Integer
        Dim mylno As Integer
        Dim Recordcount As Integer
        Dim rs As New ADODB.Recordset

        SK_SaveInvMaxNoLess = False
        ' The match is on the full Sno, so nothing changes unless P_Sno is exactly the value
        ' currently stored.
        Maxnostr = "Select * From Invmaxno Where Sno = '" & Replace(CStr(P_Sno), "'", "''") & "'"
        rs.Open(Maxnostr, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        Recordcount = rs.RecordCount
        If Recordcount > 0 Then
            ' The number is the part after the series; P_Series "AB" with P_Sno "AB18" gives "18",
            ' then 17, so Maxno becomes "AB17".
            mylno = P_Series.ToString.Trim.Length
            P_Sval = P_Sno.ToString.Trim.Length
            Sno = Right(P_Sno, P_Sval - mylno)
            Sno = Val(Sno) - 1
            Maxno = P_Series & Sno
            ' Blank arguments leave their columns unchanged.
            If P_Type.ToString.Trim <> "" Then
                rs.Fields("Itype").Value = P_Type
            End If
            If P_Series.ToString.Trim <> "" Then
                rs.Fields("SeriesN").Value = P_Series
            End If
            If P_Sno.ToString.Trim <> "" Then
                rs.Fields("Sno").Value = Maxno
            End If
            ' adAffectCurrent limits the batch write to the one row being edited.
            rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            SK_SaveInvMaxNoLess = True
        End If
        If Not rs Is Nothing Then
            If rs.State = 1 Then
                rs.Close()
            End If
        End If
        Maxno = Nothing
        Sno = Nothing
        mylno = Nothing
        P_Sval = Nothing
        Recordcount = Nothing
        Maxnostr = Nothing
        rs = Nothing
        Exit Function
L0:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function
    ''' <summary>
    ''' Clears every transfer-in and transfer-out in the date range after first posting their net
    ''' surplus through Sk_TrOutInSurplus. Each side reverses its stock effect, removes the linked
    ''' voucher or money entries and adjustvalue links, and then deletes detail, return and header
    ''' rows. The order is fixed: stock updates and link lookups join through the header and
    ''' adjustvalue rows, so they must run before those rows are deleted.
    ''' </summary>
    Public Sub Sk_DelAllTransferInout(ByRef P_Date1 As Object, ByRef P_Date2 As Object, ByRef P_Invdate As Object, ByRef P_RateFld As Object)
        On Error GoTo L0
        Dim tecom As String = String.Empty
        Dim tecom1 As String = String.Empty
        Dim tnarr As String = String.Empty
        Dim tnarr1 As String = String.Empty
        Dim adjdesc As String = String.Empty
        Dim adjdesc1 As String = String.Empty
        Dim ty As String = String.Empty
        Dim ty1 As String = String.Empty
        Dim allinv As String = String.Empty
        Dim todate As String = String.Empty
        Dim fromdate As String = String.Empty
        Dim con As ADODB.Connection
        Dim cmd As ADODB.Recordset
        Dim rsadj As ADODB.Recordset
        Dim sql1 As String = String.Empty
        Dim sql2 As String = String.Empty
        Dim Sql3 As String = String.Empty
        Dim sql33 As String = String.Empty
        Dim Sql4 As String = String.Empty
        Dim Sql41 As String = String.Empty
        Dim Sql5 As String = String.Empty
        Dim Sql6 As String = String.Empty
        Dim Sqla As String = String.Empty
        Dim Sqlb As String = String.Empty
        Dim Sqlc As String = String.Empty
        Dim Sqld As String = String.Empty
        Dim Sqle As String = String.Empty
        Dim Sqlf As String = String.Empty
        Dim Sqlg As String = String.Empty
        Dim Sqlh As String = String.Empty
        Dim Sqli As String = String.Empty
        Dim Sqlj As String = String.Empty
        Dim Sqlk As String = String.Empty
        Dim Sqll As String = String.Empty
        Dim Sqlm As String = String.Empty
        Dim Sqln As String = String.Empty
        Dim Sqlo As String = String.Empty
        Dim Sqlp As String = String.Empty
        ' Jet reads #...# date literals as month/day/year, so both dates are written in that
        ' order; the range used below runs from P_Date1 to P_Date2.
        todate = Format(CDate(P_Date1), "MM/dd/yyyy")
        fromdate = Format(CDate(P_Date2), "MM/dd/yyyy")
        con = New ADODB.Connection
        cmd = New ADODB.Recordset
        rsadj = New ADODB.Recordset
        ' A separate connection is opened here, and the surplus step below writes through it.
        con.Open(ADOStrcnn)
        ' The surplus must be computed while the transfer rows still exist, because its quantities
        ' are summed from them.
        Call Sk_TrOutInSurplus(P_Date1, P_Date2, P_Invdate, P_RateFld, con)
        tnarr = "4"
        tnarr1 = "TransferIn"
        adjdesc = "15"
        adjdesc1 = "TransferOut"
        allinv = "Select Invno From Transferout Where Invdate Between #" & todate & "# And #" & fromdate & "#"
        sql1 = "Select Distinct Ltrim(Rtrim(adjustvalue.Fromno)) As Fromno From adjustvalue INNER JOIN transferout ON adjustvalue.tono = transferout.invno Where Val(adjustvalue.Type) = '" & adjdesc & "' And Ltrim(Rtrim(adjustvalue.ToType)) = '" & adjdesc1.Trim & "' And Transferout.Invdate Between #" & todate & "# And #" & fromdate & "#"
        ' These three values act as a marker: linked voucher and money rows are first stamped with
        ' them and then deleted by matching the stamp.
        tecom = "Z"
        tecom1 = "DELFORTOUT"
        ty = "X"
        ' Undoes the stock added by transfers in: billed, free and replacement quantities are
        ' subtracted from the matching product number and batch.
        Sqlb = "UPDATE (transferin INNER JOIN transferindetail ON transferin.Sno = transferindetail.Sno) INNER JOIN stock ON (transferindetail.batchno = stock.batchno) AND (transferindetail.pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - transferindetail.qtybilled - transferindetail.qtyfree - transferindetail.qtyrepl) Where transferin.Sdate Between #" & todate & "# And #" & fromdate & "#"
        ' Each action query is run through Recordset.Open; State 1 means open, so the recordset is
        ' closed only if the statement returned rows, and a new one is created for the next
        ' statement.
        cmd.Open(Sqlb, con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        If Not (cmd Is Nothing) Then
            If cmd.State = 1 Then : cmd.Close()
            End If
            cmd = Nothing
        End If

        cmd = New ADODB.Recordset
        ' Transfer-in returns had reduced stock, so their quantity and free quantity are added
        ' back.
        sql2 = "UPDATE (transferin INNER JOIN TinReturnDetail ON transferin.Sno = TinReturnDetail.creditno) INNER JOIN stock ON (TinReturnDetail.batchno = stock.batchno) AND (TinReturnDetail.pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + TinReturnDetail.quantity + TinReturnDetail.quantityfree) Where transferin.Sdate Between #" & todate & "# And #" & fromdate & "#"
        cmd.Open(sql2, con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        If Not (cmd Is Nothing) Then
            If cmd.State = 1 Then : cmd.Close()
            End If
            cmd = Nothing
        End If

        cmd = New ADODB.Recordset
        ' Stamps the marker on vouchers linked through adjustvalue type 4 with ToType TransferIn
        ' for transfer-ins in the range; the two deletes that follow find them by that stamp.
        Sql3 = "UPDATE ([Voucher] INNER JOIN adjustvalue ON [Voucher].mno = adjustvalue.[fromno]) INNER JOIN transferin ON adjustvalue.[tono] = transferin.Sno SET [Voucher].[mop] = '" & tecom & "', [Voucher].[type] = '" & tecom1 & "', [Voucher].[vouchertype] = '" & ty & "' Where transferin.Sdate Between #" & todate & "# And #" & fromdate & "# And Val(adjustvalue.Type) = '" & tnarr & "' And adjustvalue.ToType = '" & tnarr1 & "'"
        cmd.Open(sql3, con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
        If Not (cmd Is Nothing) Then
            If cmd.State = 1 Then : cmd.Close()
            End If
            cmd = Nothing
        End If

        cmd = New ADODB.Recordset
        ' Voucher lines are removed before their headers because the delete finds them by joining
        ' to the stamped headers.
        Sql33 = "DELETE Voucherdetail.* FROM [Voucher] INNER JOIN Voucherdetail ON [Voucher].mno = Voucherdetail.mno WHERE [Voucher].[mop] = '" & tecom & "' AND [Voucher].[type] = '" & tecom1 & "' AND [Voucher].[vouchertype] = '" & ty & "'"
        cmd.Open(sql33, con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
        If Not (cmd Is Nothing) Then
            If cmd.State = 1 Then : cmd.Close()
            End If
            cmd = Nothing
        End If

        cmd = New ADODB.Recordset
        ' Every voucher carrying the marker is deleted, including any stamped by an earlier run
        ' that was not cleared.
        Sql4 = "DELETE * FROM [Voucher] WHERE [Voucher].mop = '" & tecom & "' AND [Voucher].type = '" & tecom1 & "' AND [Voucher].vouchertype = '" & ty & "'"
        cmd.open(sql4, con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
        If Not (cmd Is Nothing) Then
            If cmd.State = 1 Then : cmd.Close()
            End If
            cmd = Nothing
        End If

        cmd = New ADODB.Recordset
        ' The adjustvalue links are removed only after the vouchers they pointed to have been
        ' stamped.
        Sql5 = "Delete adjustvalue.* From adjustvalue INNER JOIN transferin ON adjustvalue.tono = transferin.Sno Where Val(adjustvalue.Type) = '" & tnarr & "' And adjustvalue.ToType = '" & tnarr1 & "' And transferin.Sdate Between #" & todate & "# And #" & fromdate & "#"
        cmd.Open(sql5, con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
        If Not (cmd Is Nothing) Then
            If cmd.State = 1 Then : cmd.Close()
            End If
            cmd = Nothing
        End If

        cmd = New ADODB.Recordset
        ' Detail rows are deleted through a join to transferin, so this must run before the
        ' transferin headers are deleted.
        Sqla = "Delete transferindetail.* FROM transferindetail INNER JOIN transferin ON transferindetail.Sno = transferin.Sno Where transferin.Sdate Between #" & todate & "# And #" & fromdate & "#"
        cmd.Open(sqla, con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
        If Not (cmd Is Nothing) Then
            If cmd.State = 1 Then : cmd.Close()
            End If
            cmd = Nothing
        End If

        cmd = New ADODB.Recordset
        Sqlc = "Delete TinReturnDetail.* FROM TinReturnDetail INNER JOIN transferin ON TinReturnDetail.creditno = transferin.Sno Where transferin.Sdate Between #" & todate & "# And #" & fromdate & "#"
        cmd.Open(Sqlc, con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
        If Not (cmd Is Nothing) Then
            If cmd.State = 1 Then : cmd.Close()
            End If
            cmd = Nothing
        End If

        cmd = New ADODB.Recordset
        ' Headers go last, once nothing else needs to join to them.
        Sqld = "Delete * From transferin Where Sdate Between #" & todate & "# And #" & fromdate & "#"
        cmd.Open(Sqld, con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
        If Not (cmd Is Nothing) Then
            If cmd.State = 1 Then : cmd.Close()
            End If
            cmd = Nothing
        End If

        cmd = New ADODB.Recordset
        ' The transfer-out side mirrors the transfer-in side: stock that was sent out (quantity,
        ' free and replacement) is added back.
        Sqle = "UPDATE (transferout INNER JOIN transferoutdetail ON transferout.invno = transferoutdetail.invno) INNER JOIN stock ON (transferoutdetail.batchno = stock.batchno) AND (transferoutdetail.pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + Transferoutdetail.Quantity + transferoutdetail.freequantity + transferoutdetail.repqty) Where Transferout.Invdate Between #" & todate & "# And #" & fromdate & "#"
        cmd.open(Sqle, con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        If Not (cmd Is Nothing) Then
            If cmd.State = 1 Then : cmd.Close()
            End If
            cmd = Nothing
        End If

        cmd = New ADODB.Recordset
        ' Transfer-out returns had put stock back, so their quantities are subtracted again.
        Sqlf = "UPDATE (transferout INNER JOIN toutreturndetail ON transferout.invno = toutreturndetail.creditno) INNER JOIN stock ON (toutreturndetail.batchno = stock.batchno) AND (toutreturndetail.pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - toutreturndetail.Quantity - toutreturndetail.quantityfree) Where Transferout.Invdate Between #" & todate & "# And #" & fromdate & "#"
        cmd.Open(Sqlf, con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        If Not (cmd Is Nothing) Then
            If cmd.State = 1 Then : cmd.Close()
            End If
            cmd = Nothing
        End If

        cmd = New ADODB.Recordset
        ' Stamps money entries linked through adjustvalue type 15 with ToType TransferOut for
        ' transfer-outs in the range, using the same marker as the vouchers.
        Sqlg = "UPDATE ([money] INNER JOIN adjustvalue ON [money].mno = adjustvalue.[fromno]) INNER JOIN transferout ON adjustvalue.[tono] = transferout.invno SET [money].[mop] = '" & tecom & "', [money].[type] = '" & tecom1 & "', [money].[vouchertype] = '" & ty & "' Where Transferout.Invdate Between #" & todate & "# And #" & fromdate & "# And Val(adjustvalue.Type) = '" & adjdesc & "' And adjustvalue.ToType = '" & adjdesc1 & "'"
        cmd.open(Sqlg, con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
        If Not (cmd Is Nothing) Then
            If cmd.State = 1 Then : cmd.Close()
            End If
            cmd = Nothing
        End If

        cmd = New ADODB.Recordset
        ' Money lines are deleted before their headers, matched through the stamped headers.
        Sqlh = "DELETE moneydetail.* FROM [money] INNER JOIN moneydetail ON [money].mno = moneydetail.mno WHERE [money].[mop] = '" & tecom & "' AND [money].[type] = '" & tecom1 & "' AND [money].[vouchertype] = '" & ty & "'"
        cmd.open(Sqlh, con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
        If Not (cmd Is Nothing) Then
            If cmd.State = 1 Then : cmd.Close()
            End If
            cmd = Nothing
        End If

        cmd = New ADODB.Recordset
        ' As with vouchers, any money row that already carries the marker is also deleted.
        Sqli = "DELETE * FROM [money] WHERE [money].mop = '" & tecom & "' AND [money].type = '" & tecom1 & "' AND [money].vouchertype = '" & ty & "'"
        cmd.open(Sqli, con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
        If Not (cmd Is Nothing) Then
            If cmd.State = 1 Then : cmd.Close()
            End If
            cmd = Nothing
        End If

        cmd = New ADODB.Recordset
        ' The transfer-out adjustvalue links go after the money rows they identified have been
        ' stamped.
        Sqlj = "Delete adjustvalue.* From adjustvalue INNER JOIN transferout ON adjustvalue.tono = transferout.invno Where Val(adjustvalue.Type) = '" & adjdesc & "' And adjustvalue.ToType = '" & adjdesc1 & "' And Transferout.Invdate Between #" & todate & "# And #" & fromdate & "#"
        cmd.Open(Sqlj, con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
        If Not (cmd Is Nothing) Then
            If cmd.State = 1 Then : cmd.Close()
            End If
            cmd = Nothing
        End If

        cmd = New ADODB.Recordset
        ' Detail and return rows are deleted through the transferout join, before the headers
        ' below.
        Sqlk = "Delete transferoutdetail.* FROM transferoutdetail INNER JOIN transferout ON transferoutdetail.invno = transferout.invno Where Transferout.Invdate Between #" & todate & "# And #" & fromdate & "#"
        cmd.Open(Sqlk, con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
        If Not (cmd Is Nothing) Then
            If cmd.State = 1 Then : cmd.Close()
            End If
            cmd = Nothing
        End If

        cmd = New ADODB.Recordset
        Sqll = "Delete toutreturndetail.* FROM toutreturndetail INNER JOIN transferout ON toutreturndetail.creditno = transferout.invno Where Transferout.Invdate Between #" & todate & "# And #" & fromdate & "#"
        cmd.Open(Sqll, con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
        If Not (cmd Is Nothing) Then
            If cmd.State = 1 Then : cmd.Close()
            End If
            cmd = Nothing
        End If
        cmd = New ADODB.Recordset
        ' Last step: the transfer-out headers for the range.
        Sqlm = "Delete * From Transferout Where Invdate Between #" & todate & "# And #" & fromdate & "#"
        cmd.Open(Sqlm, con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
        If Not (cmd Is Nothing) Then
            If cmd.State = 1 Then : cmd.Close()
            End If
        End If

        tecom = Nothing
        tecom1 = Nothing
        tnarr = Nothing
        tnarr1 = Nothing
        adjdesc = Nothing
        adjdesc1 = Nothing
        ty = Nothing
        ty1 = Nothing
        allinv = Nothing
        todate = Nothing
        fromdate = Nothing
        con = Nothing
        cmd = Nothing
        rsadj = Nothing
        sql1 = Nothing
        sql2 = Nothing
        Sql3 = Nothing
        sql33 = Nothing
        Sql4 = Nothing
        Sql41 = Nothing
        Sql5 = Nothing
        Sql6 = Nothing
        Sqla = Nothing
        Sqlb = Nothing
        Sqlc = Nothing
        Sqld = Nothing
        Sqle = Nothing
        Sqlf = Nothing
        Sqlg = Nothing
        Sqlh = Nothing
        Sqli = Nothing
        Sqlj = Nothing
        Sqlk = Nothing
        Sqll = Nothing
        Sqlm = Nothing
        Sqln = Nothing
        Sqlo = Nothing
        Sqlp = Nothing
        Exit Sub
L0:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Sub
    ''' <summary>
    ''' Lists every product batch whose transfers out, net of returns, exceed its transfers in for
    ''' the period, filling whichever of the optional arguments are list boxes and writing the total
    ''' value into P_Nbox. Returns the number of batches listed. When the period has movement but no
    ''' batch is listed, it asks the user whether only surplus should be generated, and on Yes calls
    ''' Sk_DelAllTransferInout.
    ''' </summary>
    Public Function Sk_TrOutInProductInfo(ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_RateFld As Object, Optional ByRef P_Nbox As Object = Nothing, Optional ByRef P_Lst1 As Object = Nothing, Optional ByRef P_Lst2 As Object = Nothing, Optional ByRef P_Lst3 As Object = Nothing, Optional ByRef P_Lst4 As Object = Nothing, Optional ByRef P_Lst5 As Object = Nothing, Optional ByRef P_Lst6 As Object = Nothing, Optional ByRef P_Lst7 As Object = Nothing, Optional ByRef P_Lst8 As Object = Nothing, Optional ByRef P_Lst9 As Object = Nothing, Optional ByRef P_Lst10 As Object = Nothing, Optional ByRef P_Lst11 As Object = Nothing, Optional ByRef P_Invdate As String = "") As Integer

        On Error GoTo L16
        Dim Prdcode As Integer
        Dim P_Fn1 As MsgBoxResult
        Dim FreeValue, FreeTotal, expqty, trade, Netstock, Excess As Double
        Dim P_Sno As String = String.Empty
        Dim afordesc As String = String.Empty
        Dim batchvalue As String = String.Empty
        Dim pnovalue As String = String.Empty
        Dim godwnvalue As String = String.Empty
        Dim exp As String = String.Empty
        Dim mrpvalue As String = String.Empty
        Dim batchvalue1 As String = String.Empty
        Dim pnovalue1 As String = String.Empty
        Dim Prdcname As String = String.Empty
        Dim I As Integer
        Dim Lstid As Integer
        Dim Fltrr, Fltrr2, Qty1p, Qty1h, Qty2, Qty3, Qty4, LoadCount, NetStk As Object
        Dim Stoqty, Prdcname1 As String
        Dim Qty1 As String = String.Empty
        Dim Qty2o As String = String.Empty
        Dim Qty3o As String = String.Empty
        Dim packing As String = String.Empty
        Dim packing2 As String = String.Empty
        Dim batchtoprint As String = String.Empty
        Dim P_Rate As String = String.Empty
        Dim conQ As ADODB.Connection = New ADODB.Connection
        Dim RSDT As ADODB.Recordset = New ADODB.Recordset
        Dim Rcount As Integer
        Dim Sqlstr As String = String.Empty
        Dim Tsql As String = String.Empty
        Dim Sql20 As String = String.Empty
        Dim Tsrv1 As String = String.Empty
        Dim Tsrv2 As String = String.Empty
        Dim Tsrv3 As String = String.Empty
        Dim Tsrv4 As String = String.Empty
        Dim TsrvX, Prt1, Prt2, Prt3, Prt4, Tqty, Tqty1, Tqty2, Tqty3, Tqty4, Tcom, Tprt As Double
        Dim Tstcksql As String = String.Empty
        Dim VTstcksql As String = String.Empty
        Dim PrdSql As String = String.Empty
        Dim Gdnsql As String = String.Empty
        Dim VGdnsql As String = String.Empty
        Dim todate As String = String.Empty
        Dim fromdate As String = String.Empty
        Dim rate1 As String = String.Empty
        conQ.Open(ADOStrcnn)

        ' P_RateFld must name one of these six rate columns, matched without regard to case; any
        ' other value leaves rate1 empty and the Rate column of the query has no expression.
        If P_RateFld.ToString.ToUpper = "PURCHASERATE" Then
            rate1 = "Stock.Purchaserate"
        End If
        If P_RateFld.ToString.ToUpper = "SALERATE" Then
            rate1 = "Stock.Salerate"
        End If
        If P_RateFld.ToString.ToUpper = "MRP" Then
            rate1 = "Stock.Mrp"
        End If
        If P_RateFld.ToString.ToUpper = "TRADERATE" Then
            rate1 = "Stock.Traderate"
        End If
        If P_RateFld.ToString.ToUpper = "INSTRATE" Then
            rate1 = "Stock.Instrate"
        End If
        If P_RateFld.ToString.ToUpper = "NETRATE" Then
            rate1 = "Stock.Netrate"
        End If

        todate = Format(CDate(p_Dt2), "MM/dd/yyyy")
        fromdate = Format(CDate(p_Dt1), "MM/dd/yyyy")

        ' Four correlated subqueries give per stock row, for the period: Qty1 transfer-out
        ' quantities, Qty2 transfer-out returns with status F, Qty3 transfer-in quantities and
        ' Qty4 transfer-in returns with status F.
        Tstcksql = "SELECT Sum(transferoutdetail.quantity + transferoutdetail.freequantity + transferoutdetail.repqty) FROM transferout INNER JOIN transferoutdetail ON transferout.invno = transferoutdetail.invno Where Transferoutdetail.Pno1 = Stock.Pno1 And Transferoutdetail.Batchno = Stock.Batchno And Transferout.Invdate Between #" & Format(CDate(p_Dt1), "MM/dd/yyyy") & "# And #" & Format(CDate(p_Dt2), "MM/dd/yyyy") & "#"
        VTstcksql = "SELECT Sum(toutreturndetail.quantity + toutreturndetail.quantityfree) FROM transferout INNER JOIN toutreturndetail ON transferout.invno = toutreturndetail.Creditno Where toutreturndetail.Pno1 = Stock.Pno1 And toutreturndetail.Batchno = Stock.Batchno And toutreturndetail.Status = 'F' And Transferout.Invdate Between #" & Format(CDate(p_Dt1), "MM/dd/yyyy") & "# And #" & Format(CDate(p_Dt2), "MM/dd/yyyy") & "#"

        Tsrv4 = "SELECT Sum(transferindetail.qtybilled + transferindetail.qtyfree + transferindetail.qtyrepl) FROM transferin INNER JOIN transferindetail ON transferin.sno = transferindetail.sno Where transferindetail.Pno1 = Stock.Pno1 And transferindetail.Batchno = Stock.Batchno And Transferin.Sdate Between #" & Format(CDate(p_Dt1), "MM/dd/yyyy") & "# And #" & Format(CDate(p_Dt2), "MM/dd/yyyy") & "#"
        Tsrv3 = "SELECT Sum(TinReturnDetail.quantity + TinReturnDetail.quantityfree) FROM transferin INNER JOIN TinReturnDetail ON transferin.sno = TinReturnDetail.creditno Where TinReturnDetail.Pno1 = Stock.Pno1 And TinReturnDetail.Batchno = Stock.Batchno And TinReturnDetail.Status = 'F' And Transferin.Sdate Between #" & Format(CDate(p_Dt1), "MM/dd/yyyy") & "# And #" & Format(CDate(p_Dt2), "MM/dd/yyyy") & "#"

        VGdnsql = "Select First(Godown.Godownname) From Godown"
        ' Every stock batch is returned, with its product, rate, godown and packing text, ordered
        ' by product name and batch so that equal product-and-batch rows arrive next to each other
        ' for the grouping below.
        Sql20 = "SELECT Product.pname As Product , Stock.pno1 As Pno1 , stock.batchno As Batchno ," & "'' As batchtoprint , stock.mrp As Mrp , " & rate1 & " As Rate ,stock.expdate As Expdate,(" & Tstcksql & ") As Qty1,(" & VTstcksql & ") As Qty2,(" & Tsrv4 & ") As Qty3,(" & Tsrv3 & ") As Qty4  ,'0' As Free ,(" & VGdnsql & ") AS Godownname,Ltrim(Rtrim(Str(Product.pack1))) + ' X ' + Ltrim(Rtrim(Str(Product.pack2))) As Packing  FROM stock INNER JOIN product ON stock.pno1 = product.pno1 Order By Product.pname,stock.batchno"
        RSDT.Open(Sql20, conQ, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        Rcount = RSDT.RecordCount
        If Rcount > 0 Then
            Do While RSDT.EOF = False
                ' A Sum over no matching rows is Null, so each quantity becomes 0 when there is no
                ' movement.
                If IsDBNull(RSDT.Fields("Qty1").Value) = False Then
                    If RSDT.Fields("Qty1").Value.ToString <> "" Then
                        Prt3 = RSDT.Fields("Qty1").Value
                    Else
                        Prt3 = 0
                    End If
                Else
                    Prt3 = 0
                End If
                If IsDBNull(RSDT.Fields("Qty2").Value) = False Then
                    If RSDT.Fields("Qty2").Value.ToString <> "" Then
                        Prt4 = RSDT.Fields("Qty2").Value
                    Else
                        Prt4 = 0
                    End If
                Else
                    Prt4 = 0
                End If
                If IsDBNull(RSDT.Fields("Qty3").Value) = False Then
                    If RSDT.Fields("Qty3").Value.ToString <> "" Then
                        Prt2 = RSDT.Fields("Qty3").Value
                    Else
                        Prt2 = 0
                    End If
                Else
                    Prt2 = 0
                End If

                If IsDBNull(RSDT.Fields("Qty4").Value) = False Then
                    If RSDT.Fields("Qty4").Value.ToString <> "" Then
                        Prt1 = RSDT.Fields("Qty4").Value
                    Else
                        Prt1 = 0
                    End If
                Else
                    Prt1 = 0
                End If
                ' Prdcode records that at least one batch moved during the period, even if nothing
                ' ends up listed.
                If Val(Prt3) > 0 Or Val(Prt4) > 0 Or Val(Prt2) > 0 Or Val(Prt1) > 0 Then
                    Prdcode = 5
                End If
                ' Net balance is out plus in-returns minus out-returns minus in; out 10,
                ' in-returns 1, out-returns 2 and in 5 give 4, so the batch is listed.
                Tprt = Val(Prt3) + Val(Prt1) - Val(Prt4) - Val(Prt2)
                If Val(Tprt) > 0 Then
                    afordesc = RSDT.Fields("Product").Value & RSDT.Fields("Batchno").Value
                    ' A new product-plus-batch key starts a group; rows with the same key are
                    ' added into the current group.
                    If afordesc <> batchvalue Then
                        If I > 0 Then
                            Excess = Format(Val(Excess), "########0.0###")
                            Qty1p = Format(Val(Qty1p), "########0.0###")
                            FreeValue = Format(Val(FreeValue), "########0.00")
                            NetStk = Val(NetStk) + Val(FreeValue)
                            LoadCount = Val(LoadCount) + 1
                            ' Only arguments that are list boxes receive values, and every flush
                            ' appends one entry to each of them, so the same index refers to the
                            ' same batch across the lists; P_Lst1 also stores the product number
                            ' as item data.
                            If TypeOf P_Lst1 Is System.Windows.Forms.ListBox Then
                                Lstid = P_Lst1.ListCount
                                P_Lst1.AddItem(Prdcname1, Lstid)
                                P_Lst1.ItemData(Lstid) = pnovalue1
                            End If
                            If TypeOf P_Lst2 Is System.Windows.Forms.ListBox Then
                                P_Lst2.AddItem(batchvalue1)
                            End If
                            If TypeOf P_Lst3 Is System.Windows.Forms.ListBox Then
                                P_Lst3.AddItem(mrpvalue)
                            End If
                            If TypeOf P_Lst4 Is System.Windows.Forms.ListBox Then
                                P_Lst4.AddItem(trade)
                            End If
                            If TypeOf P_Lst5 Is System.Windows.Forms.ListBox Then
                                P_Lst5.AddItem(exp)
                            End If
                            If TypeOf P_Lst6 Is System.Windows.Forms.ListBox Then
                                P_Lst6.AddItem(Val(Qty1p))
                            End If
                            If TypeOf P_Lst7 Is System.Windows.Forms.ListBox Then
                                P_Lst7.AddItem(FreeValue)
                            End If
                            If TypeOf P_Lst8 Is System.Windows.Forms.ListBox Then
                                P_Lst8.AddItem(godwnvalue)
                            End If
                            If TypeOf P_Lst9 Is System.Windows.Forms.ListBox Then
                                P_Lst9.AddItem(packing)
                            End If
                            If TypeOf P_Lst10 Is System.Windows.Forms.ListBox Then
                                P_Lst10.AddItem(Val(Excess))
                            End If
                            If TypeOf P_Lst11 Is System.Windows.Forms.ListBox Then
                                P_Lst11.AddItem(batchtoprint)
                            End If
                        End If
                        ' Captures the display values of the new group from its first row; null
                        ' values fall back to "" or "0.00".
                        If IsDBNull(RSDT.Fields("Product").Value) = False Then
                            Prdcname1 = RSDT.Fields("Product").Value
                        Else
                            Prdcname1 = ""
                        End If
                        If IsDBNull(RSDT.Fields("Pno1").Value) = False Then
                            pnovalue1 = RSDT.Fields("Pno1").Value
                        Else
                            pnovalue1 = ""
                        End If
                        If IsDBNull(RSDT.Fields("Batchno").Value) = False Then
                            If RSDT.Fields("Batchno").Value.ToString <> "" Then
                                batchvalue1 = RSDT.Fields("Batchno").Value
                            Else
                                batchvalue1 = ""
                            End If
                        Else
                            batchvalue1 = ""
                        End If
                        If IsDBNull(RSDT.Fields("Mrp").Value) = False Then
                            If RSDT.Fields("Mrp").Value.ToString <> "" Then
                                mrpvalue = Format(RSDT.Fields("Mrp").Value, "########0.00")
                            Else
                                mrpvalue = "0.00"
                            End If
                        Else
                            mrpvalue = "0.00"
                        End If
                        If IsDBNull(RSDT.Fields("rate").Value) = False Then
                            If RSDT.Fields("rate").Value.ToString <> "" Then
                                trade = Format(RSDT.Fields("rate").Value, "########0.00")
                            Else
                                trade = "0.00"
                            End If
                        Else
                            trade = "0.00"
                        End If
                        If IsDBNull(RSDT.Fields("Expdate").Value) = False Then
                            If RSDT.Fields("Expdate").Value.ToString <> "" Then
                                ' Expiry is shown as month and year.
                                exp = Format(RSDT.Fields("Expdate").Value, "MM/yyyy")
                            Else
                                exp = ""
                            End If
                        Else
                            exp = ""
                        End If
                        ' Totals are reset for the new group, after the previous group's totals
                        ' have been flushed.
                        Qty1p = 0
                        FreeValue = 0
                        Excess = 0
                        If IsDBNull(RSDT.Fields("Godownname").Value) = False Then
                            If RSDT.Fields("Godownname").Value.ToString <> "" Then
                                godwnvalue = RSDT.Fields("Godownname").Value
                            Else
                                godwnvalue = ""
                            End If
                        Else
                            godwnvalue = ""
                        End If
                        If IsDBNull(RSDT.Fields("Packing").Value) = False Then
                            If RSDT.Fields("Packing").Value.ToString <> "" Then
                                packing = RSDT.Fields("Packing").Value
                            Else
                                packing = ""
                            End If
                        Else
                            packing = ""
                        End If
                        If IsDBNull(RSDT.Fields("batchtoprint").Value) = False Then
                            If RSDT.Fields("batchtoprint").Value.ToString <> "" Then
                                batchtoprint = RSDT.Fields("batchtoprint").Value
                            Else
                                batchtoprint = ""
                            End If
                        Else
                            batchtoprint = ""
                        End If
                        I = 0
                    End If
                    ' Remembers the key of the current group for comparison with the next row.
                    batchvalue = RSDT.Fields("Product").Value & RSDT.Fields("Batchno").Value

                    ' The query always returns '0' for Free, so Excess stays 0 unless that column
                    ' changes.
                    If IsDBNull(RSDT.Fields("Free").Value) = False Then
                        If RSDT.Fields("Free").Value.ToString <> "" Then
                            FreeTotal = RSDT.Fields("Free").Value
                        Else
                            FreeTotal = 0
                        End If
                    Else
                        FreeTotal = 0
                    End If
                    ' Value uses the group's rate text; 4 units at rate "12.50" add 50 to
                    ' FreeValue, and Qty1p grows by 4.
                    expqty = Val(Tprt) * Val(trade)
                    Qty1p = Val(Qty1p) + Val(Tprt)
                    Excess = Val(Excess) + Val(FreeTotal)
                    FreeValue = Val(FreeValue) + Val(expqty)
                    I = I + 1
                End If
                RSDT.MoveNext()
            Loop
            ' The loop only flushes on a key change, so the last group is written out here.
            If I > 0 Then
                Excess = Format(Val(Excess), "########0.0###")
                Qty1p = Format(Val(Qty1p), "########0.0###")
                FreeValue = Format(Val(FreeValue), "########0.00")
                NetStk = Val(NetStk) + Val(FreeValue)
                LoadCount = Val(LoadCount) + 1
                If TypeOf P_Lst1 Is System.Windows.Forms.ListBox Then
                    Lstid = P_Lst1.ListCount
                    P_Lst1.AddItem(Prdcname1, Lstid)
                    P_Lst1.ItemData(Lstid) = pnovalue1
                End If
                If TypeOf P_Lst2 Is System.Windows.Forms.ListBox Then
                    P_Lst2.AddItem(batchvalue1)
                End If
                If TypeOf P_Lst3 Is System.Windows.Forms.ListBox Then
                    P_Lst3.AddItem(mrpvalue)
                End If
                If TypeOf P_Lst4 Is System.Windows.Forms.ListBox Then
                    P_Lst4.AddItem(trade)
                End If
                If TypeOf P_Lst5 Is System.Windows.Forms.ListBox Then
                    P_Lst5.AddItem(exp)
                End If
                If TypeOf P_Lst6 Is System.Windows.Forms.ListBox Then
                    P_Lst6.AddItem(Val(Qty1p))
                End If
                If TypeOf P_Lst7 Is System.Windows.Forms.ListBox Then
                    P_Lst7.AddItem(FreeValue)
                End If
                If TypeOf P_Lst8 Is System.Windows.Forms.ListBox Then
                    P_Lst8.AddItem(godwnvalue)
                End If
                If TypeOf P_Lst9 Is System.Windows.Forms.ListBox Then
                    P_Lst9.AddItem(packing)
                End If
                If TypeOf P_Lst10 Is System.Windows.Forms.ListBox Then
                    P_Lst10.AddItem(Val(Excess))
                End If
                If TypeOf P_Lst11 Is System.Windows.Forms.ListBox Then
                    P_Lst11.AddItem(batchtoprint)
                End If
            End If
            ' NetStk is the sum of all listed batch values, written with two decimals.
            If TypeOf P_Nbox Is System.Windows.Forms.TextBox Then
                P_Nbox.Text = Format(Val(NetStk), "########0.00")
            End If
            ' The return value is the number of groups flushed, meaning batches with a positive
            ' balance.
            Sk_TrOutInProductInfo = Val(LoadCount)
            ' Asks for confirmation only when transfers exist in the period but none leaves a
            ' positive balance.
            If Val(Prdcode) > 0 And Val(LoadCount) = 0 Then
                P_Fn1 = MsgBox("Generate Only Surplus ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                If P_Fn1 = MsgBoxResult.Yes Then
                    ' When no invoice date is given, today's date in day/month/year form is used.
                    If P_Invdate = "" Then P_Invdate = Format(Today, "dd/MM/yyyy")
                    Call Sk_DelAllTransferInout(p_Dt1, p_Dt2, P_Invdate, P_RateFld)
                End If
            End If
        End If
        If Not RSDT Is Nothing Then
            If RSDT.State = 1 Then : RSDT.Close()
            End If
        End If
        If conQ.State = 1 Then
            conQ.Close()
        End If
        P_Fn1 = Nothing
        FreeValue = Nothing
        FreeTotal = Nothing
        expqty = Nothing
        trade = Nothing
        Netstock = Nothing
        Excess = Nothing
        P_Sno = Nothing
        afordesc = Nothing
        batchvalue = Nothing
        pnovalue = Nothing
        godwnvalue = Nothing
        exp = Nothing
        mrpvalue = Nothing
        batchvalue1 = Nothing
        pnovalue1 = Nothing
        Prdcname = Nothing
        I = Nothing
        Lstid = Nothing
        Fltrr = Nothing
        Fltrr2 = Nothing
        Qty1p = Nothing
        Qty1h = Nothing
        Qty2 = Nothing
        Qty3 = Nothing
        Qty4 = Nothing
        LoadCount = Nothing
        NetStk = Nothing
        Stoqty = Nothing
        Prdcname1 = Nothing
        Qty1 = Nothing
        Qty2o = Nothing
        Qty3o = Nothing
        packing = Nothing
        packing2 = Nothing
        batchtoprint = Nothing
        P_Rate = Nothing
        conQ = Nothing
        RSDT = Nothing
        Rcount = Nothing
        Sqlstr = Nothing
        Tsql = Nothing
        Sql20 = Nothing
        Tsrv1 = Nothing
        Tsrv2 = Nothing
        Tsrv3 = Nothing
        Tsrv4 = Nothing
        TsrvX = Nothing
        Prt1 = Nothing
        Prt2 = Nothing
        Prt3 = Nothing
        Prt4 = Nothing
        Tqty = Nothing
        Tqty1 = Nothing
        Tqty2 = Nothing
        Tqty3 = Nothing
        Tqty4 = Nothing
        Tcom = Nothing
        Tprt = Nothing
        Tstcksql = Nothing
        VTstcksql = Nothing
        PrdSql = Nothing
        Gdnsql = Nothing
        VGdnsql = Nothing
        todate = Nothing
        fromdate = Nothing
        rate1 = Nothing
        Exit Function
L16:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function
    ''' <summary>
    ''' Posts a Surplus invoice for the period on Con, with one detail line for each stock batch
    ''' whose transfers in plus out-returns exceed its transfers out plus in-returns. Each line
    ''' stores quantity and value, and the matching stock quantities are then increased. It reads
    ''' the transfer rows, so it must run before they are deleted. When no batch has a surplus, no
    ''' invoice is created.
    ''' </summary>
    Public Function Sk_TrOutInSurplus(ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Invdate As Object, ByRef P_RateFld As Object, ByRef Con As ADODB.Connection) As Integer

        On Error GoTo L0
        Dim trate As Double
        Dim surplusamount As Double
        Dim invno As String = String.Empty
        Dim Cno As Double
        Dim Cqty As Double
        Dim surnarration As String = String.Empty
        Dim qty1 As Double
        Dim qty2 As Double
        Dim qty3 As Double
        Dim qty4 As Double
        Dim Stockqty As Double
        Dim detno As Integer
        Dim trateqqy1 As String
        Dim trateqqy2 As String = String.Empty
        Dim trateqqy3 As String = String.Empty
        Dim trateqqy4 As String = String.Empty
        Dim trateqqy5 As String = String.Empty
        Dim trateqqy6 As String
        Dim trateqqy7 As String = String.Empty
        Dim taxcount As Integer
        Dim trsrecord1, trsrecord2 As ADODB.Recordset
        Dim surserchsql As String = String.Empty
        Dim VGdnsql As String = String.Empty
        Dim trocstk As String = String.Empty
        Dim trincstk As String = String.Empty
        Dim surpdetsch As String = String.Empty
        Dim trsrecord1q As String = String.Empty
        Dim trsrecord1w As String = String.Empty
        trsrecord1 = New ADODB.Recordset
        trsrecord2 = New ADODB.Recordset
        ' taxcount starts above zero so that the header is created once, at the first surplus
        ' batch, and is then set to 0.
        taxcount = 5
        ' Same six rate columns as in Sk_TrOutInProductInfo; P_RateFld is also stored on the
        ' header.
        If P_RateFld.ToString.ToUpper = "PURCHASERATE" Then
            trateqqy7 = "Stock.Purchaserate"
        End If
        If P_RateFld.ToString.ToUpper = "SALERATE" Then
            trateqqy7 = "Stock.Salerate"
        End If
        If P_RateFld.ToString.ToUpper = "MRP" Then
            trateqqy7 = "Stock.Mrp"
        End If
        If P_RateFld.ToString.ToUpper = "TRADERATE" Then
            trateqqy7 = "Stock.Traderate"
        End If
        If P_RateFld.ToString.ToUpper = "INSTRATE" Then
            trateqqy7 = "Stock.Instrate"
        End If
        If P_RateFld.ToString.ToUpper = "NETRATE" Then
            trateqqy7 = "Stock.Netrate"
        End If
        ' Same four correlated sums as the product listing, over transfers whose dates fall
        ' between p_Dt1 and p_Dt2.
        trsrecord1q = "SELECT Sum(transferoutdetail.quantity + transferoutdetail.freequantity + transferoutdetail.repqty) FROM transferout INNER JOIN transferoutdetail ON transferout.invno = transferoutdetail.invno Where Transferoutdetail.Pno1 = Stock.Pno1 And Transferoutdetail.Batchno = Stock.Batchno And Transferout.Invdate Between #" & Format(CDate(p_Dt1), "MM/dd/yyyy") & "# And #" & Format(CDate(p_Dt2), "MM/dd/yyyy") & "#"
        trsrecord1w = "SELECT Sum(toutreturndetail.quantity + toutreturndetail.quantityfree) FROM transferout INNER JOIN toutreturndetail ON transferout.invno = toutreturndetail.Creditno Where toutreturndetail.Pno1 = Stock.Pno1 And toutreturndetail.Batchno = Stock.Batchno And toutreturndetail.Status = 'F' And Transferout.Invdate Between #" & Format(CDate(p_Dt1), "MM/dd/yyyy") & "# And #" & Format(CDate(p_Dt2), "MM/dd/yyyy") & "#"
        trincstk = "SELECT Sum(transferindetail.qtybilled + transferindetail.qtyfree + transferindetail.qtyrepl) FROM transferin INNER JOIN transferindetail ON transferin.sno = transferindetail.sno Where transferindetail.Pno1 = Stock.Pno1 And transferindetail.Batchno = Stock.Batchno And Transferin.Sdate Between #" & Format(CDate(p_Dt1), "MM/dd/yyyy") & "# And #" & Format(CDate(p_Dt2), "MM/dd/yyyy") & "#"
        trocstk = "SELECT Sum(TinReturnDetail.quantity + TinReturnDetail.quantityfree) FROM transferin INNER JOIN TinReturnDetail ON transferin.sno = TinReturnDetail.creditno Where TinReturnDetail.Pno1 = Stock.Pno1 And TinReturnDetail.Batchno = Stock.Batchno And TinReturnDetail.Status = 'F' And Transferin.Sdate Between #" & Format(CDate(p_Dt1), "MM/dd/yyyy") & "# And #" & Format(CDate(p_Dt2), "MM/dd/yyyy") & "#"
        VGdnsql = "Select First([Godown].Godownname) From [Godown]"
        surserchsql = "SELECT Product.pname As Product,Stock.pno1 As Pno1,stock.batchno As Batchno, stock.mrp As Mrp , " & trateqqy7 & " As Rate ,stock.expdate As Expdate,(" & trsrecord1q & ") As Qty1,(" & trsrecord1w & ") As Qty2,(" & trincstk & ") As Qty3,(" & trocstk & ") As Qty4,(" & VGdnsql & ") AS Godownname ,Ltrim(Rtrim(Str(Product.pack1))) + ' X ' + Ltrim(Rtrim(Str(Product.pack2))) As Packing  FROM stock INNER JOIN product ON stock.pno1 = product.pno1 Order By Product.pname,stock.batchno"
        trsrecord1.Open(surserchsql, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        detno = trsrecord1.RecordCount
        If detno > 0 Then
            Do While trsrecord1.EOF = False
                ' Mapping: qty3 holds transfers out, qty2 out-returns, qty1 transfers in and
                ' Stockqty in-returns; Null or empty becomes 0.
                If IsDBNull(trsrecord1.Fields("Qty1").Value) = False Then
                    If trsrecord1.Fields("Qty1").Value.ToString <> "" Then
                        qty3 = trsrecord1.Fields("Qty1").Value
                    Else
                        qty3 = 0
                    End If
                Else
                    qty3 = 0
                End If
                If IsDBNull(trsrecord1.Fields("Qty2").Value) = False Then
                    If trsrecord1.Fields("Qty2").Value.ToString <> "" Then
                        qty2 = trsrecord1.Fields("Qty2").Value
                    Else
                        qty2 = 0
                    End If
                Else
                    qty2 = 0
                End If
                If IsDBNull(trsrecord1.Fields("Qty3").Value) = False Then
                    If trsrecord1.Fields("Qty3").Value.ToString <> "" Then
                        qty1 = trsrecord1.Fields("Qty3").Value
                    Else
                        qty1 = 0
                    End If
                Else
                    qty1 = 0
                End If
                If IsDBNull(trsrecord1.Fields("Qty4").Value) = False Then
                    If trsrecord1.Fields("Qty4").Value.ToString <> "" Then
                        Stockqty = trsrecord1.Fields("Qty4").Value
                    Else
                        Stockqty = 0
                    End If
                Else
                    Stockqty = 0
                End If
                ' Surplus is the opposite of the listing's balance; out-returns 1 plus in 9 minus
                ' out 4 minus in-returns 2 gives 4 units.
                surplusamount = Val(qty2) + Val(qty1) - Val(qty3) - Val(Stockqty)
                If Val(surplusamount) > 0 Then
                    If Val(taxcount) > 0 Then
                        ' A P_Invdate that is not a date is replaced with today's date.
                        If IsDate(P_Invdate) = False Then
                            P_Invdate = Format(Today, "dd/MM/yyyy")
                        End If
                        ' The new invoice number comes from SK_NewMultiIntSNo for the Surplus
                        ' table and the invoice date.
                        invno = SK_NewMultiIntSNo("Invno", "Surplus", Con, P_Invdate, "Invdate")
                        trateqqy1 = "Select * From Surplus Where Val(Invno) = '" & invno & "'"
                        ' The header row is inserted with only its number and date; item count and
                        ' totals are filled in after the loop.
                        trsrecord2.Open(trateqqy1, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                        trsrecord2.AddNew()
                        trsrecord2.Fields("Invno").Value = invno
                        trsrecord2.Fields("Invdate").Value = P_Invdate
                        trsrecord2.Update()
                        If Not trsrecord2 Is Nothing Then
                            If trsrecord2.State = 1 Then : trsrecord2.Close()
                            End If
                        End If
                        surnarration = "Surplus" & invno
                        taxcount = 0
                        trateqqy5 = "Delete * From XXX Where Sno = '" & surnarration & "'"
                        trsrecord2.Open(, Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                    End If
                    If IsDBNull(trsrecord1.Fields("rate").Value) = False Then
                        If trsrecord1.Fields("rate").Value.ToString <> "" Then
                            ' The rate is rounded to two decimals before it is used, and a null or
                            ' empty rate counts as 0.
                            trate = Format(trsrecord1.Fields("rate").Value, "########0.00")
                        Else
                            trate = "0.00"
                        End If
                    Else
                        trate = "0.00"
                    End If
                    ' Line amount is quantity times rate, for example 4 × 12.50 = 50.00.
                    qty4 = Val(surplusamount) * Val(trate)
                    surplusamount = Format(Val(surplusamount), "########0.0###")
                    qty4 = Format(Val(qty4), "########0.00")
                    ' Each surplus batch becomes one Surplusdetail row, copying product number,
                    ' batch, MRP, rate, expiry, packing and godown from the query row.
                    trateqqy6 = "Select * From Surplusdetail Where Val(Invno) = '" & invno & "'"
                    trsrecord2.Open(trateqqy6, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    trsrecord2.AddNew()
                    trsrecord2.Fields("Invno").Value = invno
                    trsrecord2.Fields("Pno1").Value = trsrecord1.Fields("Pno1").Value
                    trsrecord2.Fields("Batchno").Value = trsrecord1.Fields("Batchno").Value
                    trsrecord2.Fields("Mrp").Value = trsrecord1.Fields("Mrp").Value
                    trsrecord2.Fields("rate").Value = trsrecord1.Fields("rate").Value
                    trsrecord2.Fields("Expdate").Value = trsrecord1.Fields("Expdate").Value
                    trsrecord2.Fields("Quantity").Value = Val(surplusamount)
                    trsrecord2.Fields("Amount").Value = Val(qty4)
                    trsrecord2.Fields("Packing").Value = trsrecord1.Fields("Packing").Value
                    trsrecord2.Fields("Godownname").Value = trsrecord1.Fields("Godownname").Value
                    trsrecord2.Update()
                    If Not trsrecord2 Is Nothing Then
                        trsrecord2.Close()
                    End If
                    ' Cqty counts lines and Cno sums their amounts, for the header.
                    Cqty = Val(Cqty) + 1
                    Cno = Val(Cno) + Val(qty4)
                End If
                trsrecord1.MoveNext()
            Loop
            ' Runs only if at least one line was written, so an invoice number exists.
            If Val(Cqty) > 0 Then
                trateqqy2 = "Select * From Surplus Where Val(Invno) = '" & invno & "'"
                trsrecord2.Open(trateqqy2, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                trsrecord2.Fields("noitem").Value = Val(Cqty)
                trsrecord2.Fields("Total").Value = Format(Val(Cno), "########0.00")
                ' Gross drops the fraction of the total; a total of 123.75 gives a gross of
                ' 123.00.
                trsrecord2.Fields("Gross").Value = Format(Fix(Val(Cno)), "########0.00")
                trsrecord2.Fields("Calculationon").Value = P_RateFld
                ' Remarks record the period in day/month/two-digit-year form.
                surnarration = "TOUT ADDDL (" & Format(CDate(p_Dt1), "dd/MM/yy") & "-" & Format(CDate(p_Dt2), "dd/MM/yy") & ")"
                trsrecord2.Fields("Remarks").Value = surnarration
                trsrecord2.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                trsrecord2.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                If Not trsrecord2 Is Nothing Then
                    trsrecord2.Close()
                End If
                ' Adds each line's quantity to the matching stock batch, selecting only this
                ' invoice's lines.
                trateqqy4 = "UPDATE (Surplus INNER JOIN Surplusdetail ON Surplus.invno = Surplusdetail.invno) INNER JOIN stock ON (Surplusdetail.batchno = stock.batchno) AND (Surplusdetail.pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + Surplusdetail.Quantity) Where Val(Surplus.Invno) = '" & invno & "'"
                trsrecord2.Open(trateqqy4, Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            End If
        End If
        If Not trsrecord1 Is Nothing Then
            If trsrecord1.State = 1 Then : trsrecord1.Close()
            End If
        End If
        trate = Nothing
        surplusamount = Nothing
        invno = Nothing
        Cno = Nothing
        Cqty = Nothing
        surnarration = Nothing
        qty1 = Nothing
        qty2 = Nothing
        qty3 = Nothing
        qty4 = Nothing
        Stockqty = Nothing
        detno = Nothing
        trateqqy1 = Nothing
        trateqqy2 = Nothing
        trateqqy3 = Nothing
        trateqqy4 = Nothing
        trateqqy5 = Nothing
        trateqqy6 = Nothing
        trateqqy7 = Nothing
        taxcount = Nothing
        trsrecord1 = Nothing
        trsrecord2 = Nothing
        surserchsql = Nothing
        VGdnsql = Nothing
        trocstk = Nothing
        trincstk = Nothing
        surpdetsch = Nothing
        trsrecord1q = Nothing
        trsrecord1w = Nothing
        Exit Function
L0:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function
    ''' <summary>
    ''' Shows SK_FrmSelection as a modal pick list next to P_Nbox, built from two comma-separated
    ''' strings paired by position: P_Sval supplies the values and P_STx the texts. After the dialog
    ''' closes, a non-empty Text1 on the form replaces P_Nbox's text, and a zero Text2 moves focus
    ''' to P_Sbox.
    ''' </summary>
    Public Function Sk_SelectionwindowTxVal(ByRef P_Nbox As System.Windows.Forms.Control, ByRef P_STx As Object, ByRef P_Sval As Object, ByRef P_Title As Object, ByRef P_Sbox As System.Windows.Forms.Control)
        On Error GoTo L0
        Dim P_Fid As Integer
        Dim itemsstring As String = String.Empty
        Dim itemvalue As String = String.Empty
        Dim itemssvr1 As String = String.Empty
        Dim itemsvalue1 As String = String.Empty
        Dim itemss As String = String.Empty
        Dim itemvalue2 As String = String.Empty
        Dim I, S, Smmv, Smms As Integer
        Dim Smmv1 As Object
        Dim Smms1, twdv, tswr, thgt, tsky, twrh, thgh As Object
        Dim PT As RECT
        With SK_FrmSelection
            ' The result boxes are cleared first so that a value left from an earlier use is not
            ' copied back.
            SK_FrmSelection.Text1.Text = ""
            SK_FrmSelection.Text2.Text = ""
            SK_FrmSelection.Label1.Text = LTrim(RTrim(P_Nbox.Text))
            ' GetWindowRect gives screen pixels, which are converted to twips so they can be
            ' compared with the form's own size; the form opens at the control's top-left corner.
            Call GetWindowRect(P_Nbox.Handle.ToInt32, PT)
            tsky = PT.top * Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsPerPixelY
            twdv = PT.left * Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsPerPixelX
            thgt = PT.bottom * Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsPerPixelX
            twrh = PT.right * Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsPerPixelX
            thgh = SK_FrmSelection.Width + twdv
            tswr = SK_FrmSelection.Height + tsky
            ' If the form would pass the right edge of the primary screen, it is shifted so that
            ' its right edge lines up with the control's right edge.
            If thgh > Microsoft.VisualBasic.Compatibility.VB6.Support.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) Then
                twdv = twrh - SK_FrmSelection.Width
            End If
            ' Likewise, a form that would run below the screen is raised so that its bottom lines
            ' up with the control's bottom.
            If tswr > Microsoft.VisualBasic.Compatibility.VB6.Support.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) Then
                tsky = thgt - SK_FrmSelection.Height
            End If
            SK_FrmSelection.Top = tsky
            SK_FrmSelection.Left = twdv
            ' Two read-only columns: Col0, narrow, for the value and Col1, wide, titled with
            ' P_Title, for the text.
            .MSHFlexGrid1.Columns.Clear()
            .MSHFlexGrid1.Rows.Clear()
            .MSHFlexGrid1.AllowUserToAddRows = False
            .MSHFlexGrid1.AllowUserToDeleteRows = False
            .MSHFlexGrid1.ReadOnly = True
            Dim c1ic As New System.Windows.Forms.DataGridViewTextBoxColumn
            Dim c1sn As New System.Windows.Forms.DataGridViewTextBoxColumn
            c1ic.Name = "Col0"
            c1ic.Width = 300
            c1ic.HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            c1ic.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            c1sn.Name = "Col1"
            c1sn.Width = 3000
            c1sn.HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            c1sn.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            c1sn.HeaderText = P_Title
            .MSHFlexGrid1.Columns.Add(c1ic)
            .MSHFlexGrid1.Columns.Add(c1sn)
            ' This empty row stays in place as the first row, above the parsed items, and is
            ' counted in P_Fid below.
            .MSHFlexGrid1.Rows.Add()
            itemss = P_STx.ToString.Trim
            Smms = itemss.Trim.Length
            itemvalue2 = P_Sval.ToString.Trim
            Smmv = itemvalue2.Trim.Length
            ' Each pass cuts the text up to the first comma from both lists; "Cash,Credit" with
            ' "1,2" first adds ("1", "Cash") and leaves "Credit" and "2" for the next pass.
            While Smms <> 0
                For S = 1 To Smms
                    itemssvr1 = Mid(itemss, S, 1)
                    If itemssvr1 = "," Then
                        itemsstring = Left(itemss, S - 1)
                        itemss = Right(itemss, Smms - S)
                        Exit For
                    End If
                Next S
                For I = 1 To Smmv
                    itemsvalue1 = Mid(itemvalue2, I, 1)
                    If itemsvalue1 = "," Then
                        itemvalue = Left(itemvalue2, I - 1)
                        itemvalue2 = Right(itemvalue2, Smmv - I)
                        Exit For
                    End If
                Next I
                ' Rebuilds the two columns if they have been lost.
                If .MSHFlexGrid1.Columns.Count < 2 Then
                    .MSHFlexGrid1.Columns.Clear()
                    Dim c1es0 As New System.Windows.Forms.DataGridViewTextBoxColumn
                    Dim c1es4 As New System.Windows.Forms.DataGridViewTextBoxColumn
                    c1es0.Name = "Col0"
                    c1es4.Name = "Col1"
                    .MSHFlexGrid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {c1es0, c1es4})
                End If
                ' When the text list has no comma left, the whole remainder of both lists becomes
                ' the last row and both are emptied, which ends the loop.
                If Not itemsstring Is Nothing AndAlso itemsstring.Trim <> "" Then
                    .MSHFlexGrid1.Rows.Add(itemvalue.Trim, itemsstring.Trim)
                    itemsstring = ""
                    itemvalue = ""
                Else
                    .MSHFlexGrid1.Rows.Add(itemvalue2.Trim, itemss.Trim)
                    itemss = ""
                    itemsstring = ""
                    itemvalue2 = ""
                    itemvalue = ""
                End If
                itemss = itemss.Trim
                Smms = itemss.Trim.Length
                itemvalue2 = itemvalue2.Trim
                Smmv = itemvalue2.Trim.Length
            End While
            ' Ensures at least one row exists.
            If .MSHFlexGrid1.Rows.Count < 1 Then : .MSHFlexGrid1.Rows.Add()
            End If
            ' When P_Nbox already holds text, that text goes to Sk_Resetgridtext together with the
            ' grid and 0, 0.
            If Trim(SK_FrmSelection.Label1.Text.Trim) <> "" Then
                Call Sk_Resetgridtext(SK_FrmSelection.MSHFlexGrid1, SK_FrmSelection.Label1.Text, 0, 0)
            End If
            P_Fid = .MSHFlexGrid1.Rows.Count
            ' More than 13 rows turns on the overflow labels; 20 rows show "7 MORE RECORDS".
            If P_Fid > 13 Then
                .Label2.Visible = True
                .Label3.Visible = True
                .Label3.Text = CStr(P_Fid - 13) & " MORE RECORDS"
            Else
                .Label2.Visible = False
                .Label3.Visible = False
            End If
            ' Blocks until the form is closed; the results come back through Text1 and Text2.
            .ShowDialog()
            If .Text1.Text <> "" Then
                P_Nbox.Text = .Text1.Text
            End If
            If Val(.Text2.Text) = 0 Then
                P_Sbox.Focus()
            End If
        End With
        I = Nothing
        itemsstring = Nothing
        itemvalue = Nothing
        itemssvr1 = Nothing
        itemsvalue1 = Nothing
        itemss = Nothing
        itemvalue2 = Nothing
        S = Nothing
        Smmv = Nothing
        Smms = Nothing
        Smmv1 = Nothing
        Smms1 = Nothing
        twdv = Nothing
        tswr = Nothing
        thgt = Nothing
        tsky = Nothing
        twrh = Nothing
        thgh = Nothing
        PT = Nothing
        Exit Function
L0:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function
    ''' <summary>
    ''' Returns True when the first row of P_Tbl whose P_RName equals P_Rvalue has P_Intfield equal
    ''' to P_Intvalue, and False otherwise. P_Intfield and P_Tbl are wrapped in brackets, P_RName is
    ''' inserted as given, and only P_Rvalue is quoted.
    ''' </summary>
    Public Function SK_DplRecord1(ByRef P_Intfield As String, ByRef P_RName As String, ByRef P_Tbl As String, ByRef P_Intvalue As Object, ByRef P_Rvalue As String, ByRef P_Cnn1 As ADODB.Connection) As Boolean
        On Error GoTo L0
        Dim rsvalue As String = String.Empty
        Dim recordfound As Integer
        Dim trsrecord As ADODB.Recordset
        Dim intsrecord As String = String.Empty
        SK_DplRecord1 = False
        trsrecord = New ADODB.Recordset
        intsrecord = "Select [" & P_Intfield & "] from [" & P_Tbl & "] Where " & P_RName & " = '" & Replace(P_Rvalue, "'", "''") & "'"
        trsrecord.Open(intsrecord, P_Cnn1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        recordfound = trsrecord.RecordCount
        If recordfound > 0 Then
            rsvalue = trsrecord.Fields(0).Value
            ' Only the first matching row is compared; the field value is read as text before
            ' being compared with P_Intvalue.
            If rsvalue = P_Intvalue Then
                SK_DplRecord1 = True
            End If
        End If
        If Not (trsrecord Is Nothing) Then
            If trsrecord.State = 1 Then : trsrecord.Close()
            End If
        End If
        rsvalue = Nothing
        recordfound = Nothing
        trsrecord = Nothing
        intsrecord = Nothing
        Exit Function
L0:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function
    ''' <summary>
    ''' Splits a quantity into whole cases and a remainder using asCaseQty units per case; a case
    ''' size of 1 or less gives an empty string.
    ''' </summary>
    Public Function asConvertQtyToCases(ByRef ProductCode As Integer, ByRef Qty As Double, Optional ByRef asCaseQty As Int16 = 0) As String
        'returns string example 5-10
        On Error GoTo L0
        Dim asQtyInHand As Integer
        Dim asQtyInCases As Integer
        Dim asRes As String = String.Empty
        Dim astr1 As String = String.Empty
        Dim IsCaseQty As Object
        asRes = ""
        IsCaseQty = asCaseQty
        ' With 12 per case, 130 gives 10 cases and 10 left over, so "10-10"; 120 gives just "10";
        ' 25.5 gives Int(2.125) = 2 and 25.5 Mod 12 = 1.5, cut to 1, so "2-1".
        If IsCaseQty > 1 Then
            asQtyInCases = Int(Val(Qty) / IsCaseQty)
            asQtyInHand = Int(Val(Qty) Mod IsCaseQty)
            If asQtyInHand > 0 Then
                astr1 = asQtyInCases.ToString & "-" & asQtyInHand.ToString
            Else
                astr1 = asQtyInCases.ToString
            End If
            asRes = astr1.ToString
        End If
        asConvertQtyToCases = asRes


        asQtyInHand = Nothing
        asQtyInCases = Nothing
        asRes = Nothing
        astr1 = Nothing
        IsCaseQty = Nothing
        Exit Function
L0:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function
    ''' <summary>
    ''' Builds "count:list" for a bill series, where list is the company numbers joined with commas
    ''' and count is the row count of the whole table. Returns "" when the series is blank or has no
    ''' rows.
    ''' </summary>
    Public Function asGetProdComapnyAccordingToBillSeries(ByRef asBillSeries As String) As String
        On Error GoTo L0
        Dim asRes As String = String.Empty
        Dim asSeriesNoCount As Integer
        Dim asQry As String = String.Empty
        Dim asRs As New ADODB.Recordset
        Dim asTmpRs As New ADODB.Recordset
        asRes = ""
        asSeriesNoCount = 0
        If asBillSeries <> "" Then
            asQry = "SELECT * from billseriescompdetail "
            asRs.Open(asQry, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            ' The count is taken before the filter is applied, so it is the number of rows in the
            ' whole table, not the number for this series.
            asSeriesNoCount = asRs.RecordCount
            If asSeriesNoCount > 0 Then
                asRs.Filter = "seriesname='" & Replace(asBillSeries, "'", "''") & "'"
                ' This assignment copies the reference, so the loop walks the filtered asRs
                ' itself.
                asTmpRs = asRs
                With asTmpRs
                    Do While Not .EOF
                        If asRes = "" Then
                            asRes = .Fields("companyno").Value
                        Else
                            asRes = asRes & "," & .Fields("companyno").Value
                        End If
                        .MoveNext()
                    Loop
                End With
            End If
            If Not asRs Is Nothing Then
                If asRs.State = 1 Then
                    asRs.Close()
                End If
            End If
        End If
        If asRes.Trim = "" Then
            asGetProdComapnyAccordingToBillSeries = ""
        Else
            ' A table of 5 rows with company numbers 3 and 7 under the series gives "5:3,7".
            asGetProdComapnyAccordingToBillSeries = asSeriesNoCount.ToString & ":" & asRes
        End If
        asRes = Nothing
        asSeriesNoCount = Nothing
        asQry = Nothing
        asRs = Nothing
        asTmpRs = Nothing
        Exit Function
L0:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function
    ''' <summary>
    ''' Returns "count:company" for a party code, where company is the PcompanyNo of the first
    ''' matching row in PartyDetailCompanyforProd.
    ''' </summary>
    Public Function asGetProdComapnyAccordingParty(ByRef asPartyCode As String) As String
        On Error GoTo L0
        Dim asRes As String = String.Empty
        Dim asStr As String = String.Empty
        Dim asRCnt As Integer
        Dim asRs As New ADODB.Recordset
        asRes = ""

        asRCnt = 0
        ' Codes that are not a positive number skip the query and return "0:".
        If Val(asPartyCode) > 0 Then
            asStr = "SELECT * from PartyDetailCompanyforProd where pcode=" & Val(asPartyCode)
            asRs.Open(asStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            asRCnt = asRs.RecordCount
            If asRCnt > 0 Then
                asRes = asRs.Fields("PcompanyNo").Value
            End If
            If Not asRs Is Nothing Then
                If asRs.State = 1 Then
                    asRs.Close()
                End If
            End If
        End If
        ' A party with two rows whose first PcompanyNo is 4 gives "2:4".
        asGetProdComapnyAccordingParty = asRCnt.ToString & ":" & asRes
        asRes = Nothing
        asRCnt = Nothing
        asStr = Nothing
        asRs = Nothing
        Exit Function
L0:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function

    ''' <summary>
    ''' Sets the shared UseMultiWindow flag from the USEMULTIWINDOW parameter; asCheckUsedInvoice
    ''' reads this flag, so this routine must run first.
    ''' </summary>
    Public Sub asCheckMultiWindow()
        On Error GoTo L0
        ' The flag is cleared first, so an absent parameter or any value other than 1 leaves it
        ' False.
        UseMultiWindow = False
        Dim rowC As DataRow() = KbModCommonForAll.GetParameter2DataTable("fieldname1='USEMULTIWINDOW'", False, 0, False)
        If rowC.Length > 0 Then
            If rowC(0)("fieldvalue1").ToString = 1 Then
                UseMultiWindow = True
            End If
        End If
        Exit Sub
L0:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Sub
    ''' <summary>
    ''' Reports whether invoice number invno is already held in table xxx by another window on this
    ''' computer or by any other computer. It always returns False when UseMultiWindow is off.
    ''' </summary>
    Public Function asCheckUsedInvoice(ByRef invno As String, ByRef windid As String) As Boolean
        On Error GoTo L0
        Dim iStr As String = String.Empty
        Dim rsT As New ADODB.Recordset
        Dim rCnt As Integer

        If UseMultiWindow = True Then
            ' First check: a row for this invoice on this computer whose window id is set and
            ' differs from windid; a Null window id is treated as empty and so does not count.
            iStr = "select * from xxx where sno='" & Replace(invno, "'", "''") & "' and iif(windowid is null,'',windowid)<>'" & Replace(windid, "'", "''") & "' and iif(windowid is null,'',windowid)<>'' and cl='" & ComputerName & "'"
            rsT.Open(iStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            rCnt = rsT.RecordCount
            If rCnt > 0 Then
                asCheckUsedInvoice = True
                Exit Function
            End If
            If Not rsT Is Nothing Then
                If rsT.State = 1 Then
                    rsT.Close()
                End If
            End If

            ' Second check: a row for this invoice whose cl differs from ComputerName.
            iStr = "select * from xxx where sno='" & Replace(invno, "'", "''") & "' and cl<>'" & ComputerName & "'"
            rsT.Open(iStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            rCnt = 0
            rCnt = rsT.RecordCount
            If rCnt > 0 Then
                asCheckUsedInvoice = True
                Exit Function
            End If
            If Not rsT Is Nothing Then
                If rsT.State = 1 Then
                    rsT.Close()
                End If
            End If
        End If

        ' Reached only when neither check found a row, or when the multi-window flag is off.
        asCheckUsedInvoice = False
        iStr = Nothing
        rsT = Nothing
        rCnt = Nothing
        Exit Function
L0:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function

    ''' <summary>
    ''' Counts the visible open forms whose Name matches asFrmName, ignoring case, and returns
    ''' "count|PMS|list", with their captions numbered and separated by "/PMS/".
    ''' </summary>
    Public Function asCheckFormIsOpened(ByRef asFrmName As String) As String
        On Error GoTo L1
        Dim newFrm As Form
        Dim asRes As String = String.Empty
        Dim asTmpStr As String = String.Empty
        Dim ii, i As Integer
        Dim asFn As String = String.Empty
        asRes = ""
        For Each newFrm In My.Application.OpenForms
            If newFrm.Name.ToUpper <> "MDIFORM1" Or newFrm.Name.ToUpper <> "SK_FRMCPANEL" Or newFrm.Name.ToUpper() <> "AS_FRMONLINESERVICECOMPLAINTS" Then
                ' Two visible matches titled "Sale A" and "Sale B" give "2|PMS|1.   Sale A/PMS/2.
                ' Sale B"; no match gives "0|PMS|".
                If asFrmName.ToUpper = newFrm.Name.ToUpper() Then
                    If newFrm.Visible = True Then
                        i = i + 1
                        If asFn = "" Then
                            asFn = i.ToString & ".   " & newFrm.Text
                        Else
                            asFn = asFn & "/PMS/" & i & ".   " & newFrm.Text
                        End If
                    End If
                End If
            End If
        Next
        asRes = i.ToString & "|PMS|" & asFn
        asCheckFormIsOpened = asRes
        Exit Function
L1:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function

    ''' <summary>
    ''' Focuses the first open form with the given name that is not MDIForm1's active child and
    ''' returns True. It returns False when no form was focused.
    ''' </summary>
    Public Function asSetFormActivate(ByRef asFrmName As String) As Boolean
        On Error GoTo L0
        Dim newFrm As Form
        Dim asTmpStr As String = String.Empty
        For Each newFrm In My.Application.OpenForms
            If newFrm.Name.ToString.ToUpper <> "MDIFORM1" Or newFrm.Name.ToString.ToUpper <> "SK_FRMCPANEL" Or newFrm.Name.ToString.ToUpper <> "AS_FRMONLINESERVICECOMPLAINTS" Then
                asTmpStr = newFrm.Name.ToString.ToUpper
                If asFrmName.ToUpper() = asTmpStr Then
                    ' A matching form that is already the active child is passed over, and the
                    ' search continues with the next form.
                    If MDIForm1.ActiveMdiChild.Name.ToUpper = newFrm.Name.ToString.ToUpper Then
                    Else
                        newFrm.Focus()
                        asSetFormActivate = True
                        Exit Function
                    End If
                End If
            End If
        Next
        newFrm = Nothing
        asSetFormActivate = False
        Exit Function
L0:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function

End Module
