Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.VisualBasic
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports DAO = Microsoft.Office.Interop.Access.Dao
Partial Module SK_ModAdjustBillDAO


    ''' <summary>
    ''' Writes the adjustment rows for P_Sno from the text in P_Lbl. Unless Action is "&amp;ACCEPT",
    ''' it first removes the rows of this adjustment kind, so saving again replaces the entries
    ''' instead of adding duplicates.
    ''' </summary>
    Public Function Sk_SaveBillAdjDetailDAO(ByRef P_Sno As Object, ByRef P_Lbl As Label, ByRef P_AdType As ADJ_TYPE, ByRef P_Db As DAO.Database, Optional ByRef Action As String = "&MODIFY")
        ' With Resume Next, a failing statement is skipped and the function carries on. A bad
        ' split, a missing field or a failed Execute therefore ends nothing and raises nothing to
        ' the caller.
        On Error Resume Next

        Dim mAdjArr(), mRef, mvar, mStr
        Dim mRefNo() As String, mVal() As String, mType() As String, mToTypeArr() As String, mToType As String
        Dim I As Integer, mRs As DAO.Recordset
        Dim mSnoStr As String
        ' Doubles any single quote so the number can sit inside the quoted SQL literals below;
        ' P_Sno itself is still what gets stored in Fromno.
        mSnoStr = Replace(P_Sno & "", "'", "''")
        ' Only the note, voucher and journal kinds get a ToType list here; sale, transfer-out,
        ' purchase and transfer-in leave mToType empty because their deletes filter by type code
        ' alone.
        If P_AdType = ADJ_TYPE.ADJ_SALE Then
        ElseIf P_AdType = ADJ_TYPE.ADJ_TOUT Then
        ElseIf P_AdType = ADJ_TYPE.ADJ_PUR Then
        ElseIf P_AdType = ADJ_TYPE.ADJ_TIN Then

        ElseIf P_AdType = ADJ_TYPE.ADJ_CDT Then
            mToType = "'Opening','Distribution','TransferOut','Journal'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_DBT Then
            mToType = "'Opening','Purchase','TransferIn'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_MRT Then
            mToType = "'Opening','Distribution','TransferOut','Journal','MJournal'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_VHR Then
            mToType = "'Opening','Purchase','TransferIn','Journal','MJournal'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_JRNCR Then
            mToType = "'Opening','Distribution','TransferOut','Journal','CreditNote','Voucher'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_JRNDR Then
            mToType = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNCR Then
            mToType = "'Opening','Distribution','TransferOut','Journal','CreditNote'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNDR Then
            mToType = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
        End If

        ' The test ignores case and surrounding spaces, so " &accept " also skips the clearing
        ' step and only appends rows.
        If UCase(Trim(Action)) <> "&ACCEPT" Then
            Sk_DeleteBillAdjDetailDAO(P_Sno, P_AdType, P_Db)
            ' Each kind deletes by its own Type codes, the same codes Sk_GetBillAdjDetailDAO
            ' selects on, so the rows removed are the rows that function would read back.
            If P_AdType = ADJ_TYPE.ADJ_SALE Then
                P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & mSnoStr & "' And Type In (1,11)")
                P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & mSnoStr & "' And Type = (1) And Totype = 'OpeningCR'")
            ElseIf P_AdType = ADJ_TYPE.ADJ_TOUT Then
                P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & mSnoStr & "' And Type In (31,32)")
                P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & mSnoStr & "' And Type = (31) And Totype = 'OpeningCR'")
            ElseIf P_AdType = ADJ_TYPE.ADJ_PUR Then
                P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & mSnoStr & "' And Type In (6,7)")
                P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & mSnoStr & "' And Type = (6) And Totype = 'OpeningDR'")
            ElseIf P_AdType = ADJ_TYPE.ADJ_TIN Then
                P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & mSnoStr & "' And Type In (8,9)")
                P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & mSnoStr & "' And Type = (8) And Totype = 'OpeningDR'")
            ElseIf P_AdType = ADJ_TYPE.ADJ_CDT Then
                ' The kinds from here on delete only rows whose ToType is in the list chosen at
                ' the top. Rows of the same Type with another ToType stay in place.
                P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & mSnoStr & "' And ToType In (" & mToType & ") And Type = (3)")
            ElseIf P_AdType = ADJ_TYPE.ADJ_DBT Then
                P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & mSnoStr & "' And ToType In (" & mToType & ") And Type = (11)")
            ElseIf P_AdType = ADJ_TYPE.ADJ_MRT Then
                P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & mSnoStr & "' And ToType In (" & mToType & ") And Type = (15)")
            ElseIf P_AdType = ADJ_TYPE.ADJ_VHR Then
                P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & mSnoStr & "' And ToType In (" & mToType & ") And Type = (4)")
            ElseIf P_AdType = ADJ_TYPE.ADJ_JRNCR Then
                P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & mSnoStr & "' And ToType In (" & mToType & ") And Type = (20)")
            ElseIf P_AdType = ADJ_TYPE.ADJ_JRNDR Then
                P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & mSnoStr & "' And ToType In (" & mToType & ") And Type = (21)")
            ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNCR Then
                P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & mSnoStr & "' And ToType In (" & mToType & ") And Type = (20)")
            ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNDR Then
                P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & mSnoStr & "' And ToType In (" & mToType & ") And Type = (21)")
            End If
        End If
        ' Blank or whitespace-only text writes nothing and skips the Sk_UPDATETADJBILLSDAO call,
        ' so with a non-accept Action the net effect is only the delete.
        If LTrim(RTrim(P_Lbl.Text)) <> "" Then
            ' For example, "B1,B2::100,50::1,11::Opening," splits into refs B1,B2, amounts 100,50,
            ' types 1,11 and totypes Opening and an empty string.
            mAdjArr = Split(P_Lbl.Text, "::") 'filling from-Amount-Type-ToType  array
            mRefNo = Split(mAdjArr(0), ",") 'from refno array 
            mVal = Split(mAdjArr(1), ",") 'from amount array
            mType = Split(mAdjArr(2), ",") ' type array 
            mToTypeArr = Split(mAdjArr(3), ",") ' totype array
            ' The loop runs over the ref list and reads the other three lists at the same index. A
            ' shorter list raises an out-of-range error, which Resume Next turns into a skipped
            ' assignment.
            For I = LBound(mRefNo) To UBound(mRefNo)
                mRef = mRefNo(I)
                mvar = mVal(I)
                mStr = mType(I)
                ' mToType is reused here for the per-entry ToType; its earlier value was only
                ' needed for the delete.
                mToType = mToTypeArr(I)
                ' Entries with a blank ref or an amount that Val reads as zero or negative are
                ' dropped. In the example both rows qualify: B1 gets Amount 100, Type 1, ToType
                ' Opening, and B2 gets Amount 50, Type 11.
                If LTrim(RTrim(mRef)) <> "" And Val(mvar) > 0 Then
                    ' A recordset is opened and closed per entry only to get an updatable set to
                    ' AddNew on; the filter does not limit which values can be added.
                    mRs = P_Db.OpenRecordset("Select * From Adjustvalue Where Fromno = '" & mSnoStr & "'")
                    mRs.AddNew()
                    mRs.Fields("Fromno").Value = P_Sno
                    mRs.Fields("Tono").Value = mRef
                    mRs.Fields("Amount").Value = Val(mvar)
                    mRs.Fields("Type").Value = Val(mStr)
                    ' A blank ToType is not written, so that field keeps whatever the table gives
                    ' a new row, as for B2 in the example.
                    If LTrim(RTrim(mToType)) <> "" Then mRs.Fields("ToType").Value = mToType
                    mRs.Update()
                    mRs.Close()
                End If
            Next
            ' Receives the full label text after all rows are written, whether or not any entry
            ' passed the filter.
            Sk_UPDATETADJBILLSDAO(P_Sno, P_Lbl.Text, P_AdType, 0, P_Db)
        End If
    End Function

    ''' <summary>
    ''' Returns the "refnos::amounts::types::totypes" text for P_Sno and this kind, or an empty
    ''' string when no rows match. With P_ShowDetail above zero it also calls Sk_GetAdjOnGridDAO to
    ''' fill P_Tgt.
    ''' </summary>
    Public Function Sk_GetBillAdjDetailDAO(ByRef P_Sno As Object, ByRef P_AdType As ADJ_TYPE, ByRef P_Db As DAO.Database, Optional ByRef P_ShowDetail As Integer = 0, Optional ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid = Nothing)
        On Error Resume Next
        Dim mSql As String, mRs As DAO.Recordset, mTotal As Double, mStr As String
        Dim mRefNoStr As String, mVal As Double, mTStr As String, mTRefNoStr As String
        Dim mVarType As Object, mVarRef As Object, mRowCount As Integer
        Dim mAdjStr As String, mToTypeApndStr As String
        Dim mSnoStr As String
        mAdjStr = ""
        ' Quote doubling matches the save path, so both functions build the same Fromno literal.
        mSnoStr = Replace(P_Sno & "", "'", "''")
        If P_AdType = ADJ_TYPE.ADJ_SALE Then
            ' In SQL, And binds tighter than Or, so this reads as two complete conditions joined
            ' by Or, each repeating the Fromno test.
            mSql = "Select * From Adjustvalue Where Fromno = '" & mSnoStr & "' And Type In (1,11) Or Fromno = '" & mSnoStr & "' And Type = (1) And Totype = 'OpeningCR'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_TOUT Then
            mSql = "Select * From Adjustvalue Where Fromno = '" & mSnoStr & "' And Type In (31,32) Or Fromno = '" & mSnoStr & "' And Type = (31) And Totype = 'OpeningCR'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_PUR Then
            mSql = "Select * From Adjustvalue Where Fromno = '" & mSnoStr & "' And Type In (6,7) Or Fromno = '" & mSnoStr & "' And Type = (6) And Totype = 'OpeningDR'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_TIN Then
            mSql = "Select * From Adjustvalue Where Fromno = '" & mSnoStr & "' And Type In (8,9) Or Fromno = '" & mSnoStr & "' And Type = (8) And Totype = 'OpeningDR'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_CDT Then
            mToTypeApndStr = "'Opening','Distribution','TransferOut','Journal'"
            mSql = "Select * From Adjustvalue Where Fromno = '" & mSnoStr & "' And ToType In (" & mToTypeApndStr & ") And Type = (3)"
        ElseIf P_AdType = ADJ_TYPE.ADJ_DBT Then
            mToTypeApndStr = "'Opening','Purchase','TransferIn'"
            mSql = "Select * From Adjustvalue Where Fromno = '" & mSnoStr & "' And ToType In (" & mToTypeApndStr & ") And Type = (11)"
        ElseIf P_AdType = ADJ_TYPE.ADJ_MRT Then
            mToTypeApndStr = "'Opening','Distribution','TransferOut','Journal','MJournal'"
            mSql = "Select * From Adjustvalue Where Fromno = '" & mSnoStr & "' And ToType In (" & mToTypeApndStr & ") And Type = (15)"
        ElseIf P_AdType = ADJ_TYPE.ADJ_VHR Then
            mToTypeApndStr = "'Opening','Purchase','TransferIn','Journal','Mjournal'"
            mSql = "Select * From Adjustvalue Where Fromno = '" & mSnoStr & "' And ToType In (" & mToTypeApndStr & ") And Type = (4)"
        ElseIf P_AdType = ADJ_TYPE.ADJ_JRNCR Then
            mToTypeApndStr = "'Opening','Distribution','TransferOut','Journal','CreditNote','Voucher'"
            mSql = "Select * From Adjustvalue Where Fromno = '" & mSnoStr & "' And ToType In (" & mToTypeApndStr & ") And Type = (20)"
        ElseIf P_AdType = ADJ_TYPE.ADJ_JRNDR Then
            mToTypeApndStr = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
            mSql = "Select * From Adjustvalue Where Fromno = '" & mSnoStr & "' And ToType In (" & mToTypeApndStr & ") And Type = (21)"
        ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNCR Then
            mToTypeApndStr = "'Opening','Distribution','TransferOut','Journal','CreditNote'"
            mSql = "Select * From Adjustvalue Where Fromno = '" & mSnoStr & "' And ToType In (" & mToTypeApndStr & ") And Type = (20)"
        ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNDR Then
            mToTypeApndStr = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
            mSql = "Select * From Adjustvalue Where Fromno = '" & mSnoStr & "' And ToType In (" & mToTypeApndStr & ") And Type = (21)"
        End If
        With P_Db
            mRs = .OpenRecordset(mSql)
            ' RecordCount is only compared with zero here, to tell an empty result from a
            ' non-empty one before walking the rows.
            mRowCount = mRs.RecordCount
            If mRowCount > 0 Then
                Do While Not mRs.EOF
                    mVal = mRs.Fields("Amount").Value
                    mVarType = mRs.Fields("Type").Value
                    ' An empty ToType becomes a single space. That keeps a slot in the totype
                    ' list, so its positions still line up with the other three lists.
                    If LTrim(RTrim(mRs.Fields("Totype").Value)) <> "" Then
                        mToTypeApndStr = mRs.Fields("Totype").Value
                    Else
                        mToTypeApndStr = " "
                    End If
                    mVarRef = mRs.Fields("Tono").Value

                    ' Each list starts with the first value and appends ",value" afterwards. Two
                    ' rows (B1,100,1,Opening) and (B2,50,11,empty) build the lists B1,B2 / 100,50
                    ' / 1,11 / "Opening, ".
                    If mTStr = "" Then
                        mTStr = mVal
                    Else
                        mTStr = mTStr & "," & mVal
                    End If
                    If mTRefNoStr = "" Then
                        mTRefNoStr = mVarType
                    Else
                        mTRefNoStr = mTRefNoStr & "," & mVarType
                    End If

                    If mStr = "" Then
                        mStr = mToTypeApndStr
                    Else
                        mStr = mStr & "," & mToTypeApndStr
                    End If
                    If mRefNoStr = "" Then
                        mRefNoStr = mVarRef
                    Else
                        mRefNoStr = mRefNoStr & "," & mVarRef
                    End If

                    mTotal = Val(mTotal) + Val(mVal)

                    mRs.MoveNext()
                Loop
                ' The parts go in the order Sk_SaveBillAdjDetailDAO splits them: refs, amounts,
                ' types, totypes. The example gives "B1,B2::100,50::1,11::Opening, ".
                mAdjStr = mRefNoStr & "::" & mTStr & "::" & mTRefNoStr & "::" & mStr
            End If
            mRs.Close()
        End With
        ' The return value is set before the grid call, so a failure inside Sk_GetAdjOnGridDAO
        ' does not change the text returned.
        Sk_GetBillAdjDetailDAO = mAdjStr
        ' P_Tgt defaults to Nothing and is passed on unchanged, so a caller asking for detail is
        ' expected to supply the grid.
        If P_ShowDetail > 0 Then
            Sk_GetAdjOnGridDAO(P_Sno, P_AdType, P_Db, P_Tgt)
        End If
    End Function

End Module
