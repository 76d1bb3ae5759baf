' Database cleanup routines and a login lookup, all built on the project's shared ADO connection
' string pms.ADOStrcnn. Each routine opens its own connection, runs SQL text built from its
' parameters, and closes the connection before returning. Each starts with On Error Resume Next,
' so a failing statement is skipped and the next one still runs. Sk_DelAllTransferout runs a fixed
' sequence of joined updates and deletes in which every step finds its rows through the
' Transferout date range. The other routines remove duplicate rows, or rows whose key or named
' field is null, blank or zero.
Partial Module PmsUtl
    Public Sub Sk_DelAllTransferout(ByRef p_Dt1, ByRef p_Dt2)
        On Error Resume Next
        Dim mFmFn As String = String.Empty
        Dim mTpFn As String = String.Empty
        Dim mTable As String = String.Empty
        Dim mMOP As String = String.Empty
        Dim mTyp As String = String.Empty
        Dim mToTyp As String = String.Empty
        Dim mStr As String = String.Empty
        Dim mStr7 As String = String.Empty
        Dim mStr8 As String = String.Empty
        Dim mStr9 As String = String.Empty
        Dim mStr10 As String = String.Empty
        Dim mStr11 As String = String.Empty
        Dim mStr12 As String = String.Empty
        Dim mStr13 As String = String.Empty
        Dim mStr14 As String = String.Empty
        Dim mStr15 As String = String.Empty
        ' Both dates are rewritten as MM/dd/yyyy because Access reads a #...# literal month first;
        ' CDate fails on text it cannot parse as a date.
        p_Dt1 = Format(CDate(p_Dt1), "MM/dd/yyyy")
        p_Dt2 = Format(CDate(p_Dt2), "MM/dd/yyyy")
        Dim Cn_Sk As New ADODB.Connection
        Dim rsT As New ADODB.Recordset
        Dim rsM As New ADODB.Recordset
        Cn_Sk.Open(pms.ADOStrcnn)
        mTyp = "15"
        mToTyp = "TransferOut"
        mFmFn = "Select Invno From Transferout " & "Where Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
        mTpFn = "Select Distinct Ltrim(Rtrim(adjustvalue.Fromno)) As Fromno From " & "adjustvalue INNER JOIN transferout ON adjustvalue.tono = transferout.invno Where " & "Val(adjustvalue.Type) = '" & mTyp & "' And Ltrim(Rtrim(adjustvalue.ToType)) = '" & LTrim(RTrim(mToTyp)) & "' And " & "Transferout.Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
        mMOP = "Z"
        mTable = "DELFORTOUT"
        mStr = "X"

        '---------------- Adjust The Quantity In Stock For TRANSFEROUT ---------------
        mStr8 = "UPDATE (transferout INNER JOIN transferoutdetail ON transferout.invno = transferoutdetail.invno) INNER JOIN stock ON " & "(transferoutdetail.batchno = stock.batchno) AND (transferoutdetail.pno1 = stock.pno1) SET stock.quantity = " & "(Stock.quantity + Transferoutdetail.Quantity + transferoutdetail.freequantity + transferoutdetail.repqty) " & "Where Transferout.Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
        ' Undoes the stock reduction of each transfer-out line in the range: stock 10 with
        ' quantity 3, free 1 and repqty 0 becomes 14.
        rsT.Open(mStr8, Cn_Sk, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        mStr9 = "UPDATE (transferout INNER JOIN toutreturndetail ON transferout.invno = toutreturndetail.creditno) INNER JOIN stock ON " & "(toutreturndetail.batchno = stock.batchno) AND (toutreturndetail.pno1 = stock.pno1) SET stock.quantity = " & "(Stock.quantity - toutreturndetail.Quantity - toutreturndetail.quantityfree) " & "Where Transferout.Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
        ' Reverses stock added by returns against those transfers by subtracting the returned
        ' quantity and free quantity.
        rsT.Open(mStr9, Cn_Sk, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        '------------ For DELFORTOUT Delete Money Details Recored ----------------
        mStr10 = "UPDATE ([money] INNER JOIN adjustvalue ON [money].mno = adjustvalue.[fromno]) INNER JOIN transferout ON adjustvalue.[tono] = transferout.invno " & "SET [money].[mop] = '" & mMOP & "', [money].[type] = '" & mTable & "', [money].[vouchertype] = '" & mStr & "' " & "Where Transferout.Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
        ' Tags every money row linked through adjustvalue to a transfer in the range with the
        ' marker Z / DELFORTOUT / X, so the next two deletes can find them without the join. This
        ' step must run before the adjustvalue rows are deleted.
        rsT.Open(mStr10, Cn_Sk, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)

        mStr11 = "DELETE moneydetail.* FROM [money] INNER JOIN moneydetail ON [money].mno = moneydetail.mno " & "WHERE [money].[mop] = '" & mMOP & "' AND [money].[type] = '" & mTable & "' AND [money].[vouchertype] = '" & mStr & "'"
        ' Detail rows go before their money headers, while the inner join on mno can still match
        ' them.
        rsT.Open(mStr11, Cn_Sk, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)

        mStr12 = "DELETE * FROM [money] WHERE [money].mop = '" & mMOP & "' AND [money].type = '" & mTable & "' AND [money].vouchertype = '" & mStr & "'"
        ' Deletes every money row carrying the marker, including any still tagged from an earlier
        ' run.
        rsT.Open(mStr12, Cn_Sk, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)

        mStr13 = "Delete adjustvalue.* From adjustvalue INNER JOIN transferout ON adjustvalue.tono = transferout.invno " & _
                    "Where Val(adjustvalue.Type) = '" & mTyp & "' And adjustvalue.ToType = '" & mToTyp & "' And " & _
                    "Transferout.Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
        ' Removes the link rows of type 15 and ToType TransferOut; Val turns the text Type into a
        ' number before it is compared.
        rsT.Open(mStr13, Cn_Sk, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)

        mStr14 = "Delete transferoutdetail.* FROM transferoutdetail INNER JOIN transferout ON " & _
                    "transferoutdetail.invno = transferout.invno Where " & _
                    "Transferout.Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
        rsT.Open(mStr14, Cn_Sk, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
        mStr15 = "Delete toutreturndetail.* FROM toutreturndetail INNER JOIN transferout ON " & _
                 "toutreturndetail.creditno = transferout.invno Where " & _
                 "Transferout.Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
        rsT.Open(mStr15, Cn_Sk, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
        mStr7 = "Delete * From Transferout " & _
                    "Where Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
        ' The headers are deleted last because every earlier statement reaches its rows by joining
        ' on Transferout and its Invdate.
        rsT.Open(mStr7, Cn_Sk, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
        Cn_Sk.Close()
        Cn_Sk = Nothing
        mStr = Nothing
        mFmFn = Nothing
        mTpFn = Nothing
        mTable = Nothing
        mMOP = Nothing
        mTyp = Nothing
        mToTyp = Nothing
        mStr7 = Nothing

        mStr8 = Nothing
        mStr9 = Nothing
        mStr10 = Nothing
        mStr11 = Nothing
        mStr12 = Nothing
        mStr13 = Nothing
        mStr14 = Nothing
        mStr15 = Nothing
    End Sub

    ''' <summary>
    ''' Returns the pcode of the operator named in LoginOperator, or 0 when the field is null; with
    ''' no matching row the function keeps Integer's default of 0.
    ''' </summary>
    Public Function LoginPcode() As Integer
        On Error Resume Next
        Dim RsTmp As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim mSqltmp As String = String.Empty
        Dim mTmp As Integer
        ' Doubling single quotes keeps a name such as O'Neil inside the SQL string literal.
        mSqltmp = "select operator.* from operator where username='" & Replace(LoginOperator, "'", "''") & "'"
        RsTmp = Db.OpenRecordset(mSqltmp, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If RsTmp.RecordCount > 0 Then
            If Not IsDBNull(RsTmp.Fields("pcode").Value) Then
                mTmp = RsTmp.Fields("pcode").Value
            Else
                mTmp = 0
            End If
            LoginPcode = mTmp
        End If
        RsTmp = Nothing
        mSqltmp = Nothing
    End Function

    ''' <summary>
    ''' Deletes rows of P_Tbl that repeat the previous row, matching on the text of all columns
    ''' joined together.
    ''' </summary>
    Public Sub Sk_DelAllDuplicates(ByRef P_Tbl As Object)
        On Error Resume Next
        Dim mAmt2 As String = String.Empty
        Dim mCnt, mIndx As Integer
        Dim mStr As String = String.Empty
        Dim mStr1 As String = String.Empty
        Dim mFld As String = String.Empty
        Dim mStr2 As String = String.Empty
        Dim mStr3 As String = String.Empty
        Dim mStr5 As String = String.Empty
        Dim mCnt1 As Integer
        Dim mTable As String = String.Empty
        Dim mMamt1 As String = String.Empty
        Dim mMamt2 As String = String.Empty

        Dim cn As New ADODB.Connection
        Dim rs As New ADODB.Recordset
        cn.Open(pms.ADOStrcnn)
        mTable = "DELDPL" & P_Tbl
        mStr = "Select * From " & P_Tbl & ""
        rs.Open(mStr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        ' Builds a comma list of every column name, so the next query sorts on all columns and
        ' equal rows end up next to each other.
        For mCnt1 = 0 To rs.Fields.Count - 1
            If Not mMamt2 = "" Then
                mMamt2 = mMamt2 & "," & rs.Fields.Item(mCnt1).Name
            Else
                mMamt2 = rs.Fields.Item(mCnt1).Name
            End If
        Next
        If Not rs Is Nothing Then rs.Close()
        ' The recordset is reopened with optimistic locking because rows are deleted through it.
        mStr1 = "Select * From " & P_Tbl & " Order By " & mMamt2 & "" : rs.Open(mStr1, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        Do Until rs.EOF
            mStr2 = ""
            ' Null and empty values both add nothing to the key, and the values are joined without
            ' a separator, so a row with fields 1 and 23 gives the same key as one with fields 12
            ' and 3.
            For mCnt1 = 0 To rs.Fields.Count - 1
                mFld = rs.Fields(mCnt1).Name
                If Not IsDBNull(rs.Fields(CStr(mFld) & "").Value) Then
                    If Not Convert.ToString(rs.Fields(CStr(mFld) & "").Value) = "" Then
                        mStr5 = Convert.ToString(rs.Fields(CStr(mFld) & "").Value)
                    Else
                        mStr5 = ""
                    End If
                Else
                    mStr5 = ""
                End If
                If mStr2 = "" Then
                    mStr2 = mStr5
                Else
                    mStr2 = mStr2 + mStr5
                End If
            Next
            mMamt1 = mStr2
            ' UCase makes the neighbour comparison case-insensitive, while InStr below uses the
            ' default binary comparison, which is case-sensitive.
            If UCase(mMamt1) = UCase(mAmt2) Then
                ' mStr3 collects the exact-case keys seen in the current run of equal keys. With
                ' rows "Ab", "AB", "AB", the second row is kept and added as "Ab$AB", and the
                ' third row is deleted.
                mIndx = InStr(1, mStr3, mStr2)
                If Val(mIndx) > 0 Then
                    rs.Delete()
                    mCnt = mCnt + 1
                Else
                    If mStr3 = "" Then
                        mStr3 = mStr2
                    Else
                        mStr3 = mStr3 & "$" & mStr2
                    End If
                End If
            Else
                ' A new key starts a new run, so the collected list is reset to this row's key
                ' alone.
                mStr3 = mStr2
            End If
            ' The key is kept even when the row was deleted, so the next row is still compared
            ' against it.
            mAmt2 = mStr2
            rs.MoveNext()
        Loop
        If Not rs Is Nothing Then rs.Close()
        cn.Close()
        cn = Nothing
    End Sub

    ''' <summary>
    ''' For each primary or unique index of P_Tbl, deletes the rows whose first index field is zero,
    ''' null, or the text '0'.
    ''' </summary>
    Public Sub Sk_DelNullPrimery(ByRef P_Tbl As Object)
        On Error Resume Next
        Dim mCnt As Integer
        Dim mStr As String = String.Empty
        Dim mPath As String = String.Empty
        Dim Dbe As Microsoft.Office.Interop.Access.Dao.DBEngine
        Dim Dbs As Microsoft.Office.Interop.Access.Dao.Database
        Dim mPrimery As String = String.Empty
        Dim mTable As String = String.Empty
        Dim mStr1 As String = String.Empty
        Dim mStr2 As String = String.Empty
        Dim cn As New ADODB.Connection
        Dim rs As New ADODB.Recordset
        cn.Open(pms.ADOStrcnn)
        mTable = "DELDPL" & P_Tbl
        Dim Rs3 As New ADODB.Recordset
        mPath = pms.fileName & ".accdb"
        ' DAO is used here only to read the table's index definitions; the file is pms.fileName
        ' plus .accdb, opened with the password D_pwd.
        Dbs = (New Microsoft.Office.Interop.Access.Dao.DBEngine).OpenDatabase(mPath, False, False, ";pwd=" & D_pwd & "")

        For mCnt = 0 To Dbs.TableDefs("" & P_Tbl & "").Indexes.Count - 1
            If Dbs.TableDefs("" & P_Tbl & "").Indexes(mCnt).Primary Or Dbs.TableDefs("" & P_Tbl & "").Indexes(mCnt).Unique Then
                ' Only the first field of each index is checked; a plus sign in its name is
                ' replaced by a space and the name is trimmed.
                mPrimery = Dbs.TableDefs("" & P_Tbl & "").Indexes(mCnt).Fields(0).Name
                mPrimery = Replace$(mPrimery, "+", " ")
                mPrimery = LTrim(RTrim(mPrimery))
                mStr2 = "Delete * From " & P_Tbl & " Where (((" & mPrimery & ")=0))"
                ' The numeric zero delete runs before the empty-name check, so it is attempted
                ' even when no field name was read.
                rs.Open(mStr2, cn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                If Trim$(mPrimery).Length > 0 Then
                    If (Trim$(P_Tbl).Length > 0) Then
                        mStr = "Delete * From " & P_Tbl & " Where Ltrim(rtrim(" & mPrimery & ")) Is Null"
                        rs.Open(mStr, cn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                        mStr1 = "Delete * From " & P_Tbl & " Where Ltrim(rtrim(" & mPrimery & ")) = '0'"
                        rs.Open(mStr1, cn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                    End If
                End If
            End If
        Next
        Dbs.Close()
        cn.Close()
        Dbe = Nothing
        Dbs = Nothing
    End Sub

    ''' <summary>
    ''' Deletes the rows of P_Tbl where P_Fld is null, blank after trimming, or the text '0', all in
    ''' one statement.
    ''' </summary>
    Public Sub Sk_DelNullField(ByRef P_Tbl As Object, ByRef P_Fld As Object)
        On Error Resume Next
        Dim mTable As String = String.Empty
        Dim mStr As String = String.Empty
        Dim cn As New ADODB.Connection
        cn.Open(pms.ADOStrcnn)
        mTable = "DELDPL" & P_Tbl
        ' Appending an empty string turns Null into text so Trim can compare it, and the square
        ' brackets allow table and field names that contain spaces.
        mStr = "Delete * From [" & P_Tbl & "] Where [" & P_Fld & "] Is Null Or Trim([" & P_Fld & "] & '') = '' Or Trim([" & P_Fld & "] & '') = '0'"
        cn.Execute(mStr)
        cn.Close()
        cn = Nothing
        mTable = Nothing
        mStr = Nothing
    End Sub

End Module
