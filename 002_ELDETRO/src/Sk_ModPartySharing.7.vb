' Saves a sales representative's reporting chain for a month, and lets the user pick
' representatives into a share grid. Sk_SaveMonthlyMgtdetail writes one Monthlymgtdetail row per
' msrno and month. With P_Type 0 it looks up the asm, rsm and dsm numbers itself; otherwise it
' takes them from the caller. SK_SaveAllMsrMgtDetail walks the form's tree, reads the chain from
' the names of each checked M node and its ancestors, and calls the save with P_Type 1.
' Sk_InsertMSRForSharing opens a multi-select popup over the target grid and appends the picked
' msr rows with a zero share; all three use the shared connection G_Con and resume at the next
' statement on any error.
Imports ADODB
Partial Module Sk_ModPartySharing
    ''' <summary>
    ''' Inserts or updates the Monthlymgtdetail row keyed by month and msrno. Arguments are ByRef,
    ''' so with P_Type 0 the caller's P_Msrno, P_Asmno, P_Rsmno and P_Dsmno are overwritten by the
    ''' values read from the msr, asm, rsm and dsm tables. Any other P_Type skips that lookup and
    ''' stores the numbers passed in.
    ''' </summary>
    Public Function Sk_SaveMonthlyMgtdetail(ByRef P_Msrno As Object, ByRef P_Month As Object, Optional ByRef P_Asmno As Integer = 0, Optional ByRef P_Rsmno As Integer = 0, Optional ByRef P_Dsmno As Integer = 0, Optional ByRef P_Type As Integer = 0)
        ' Every runtime error jumps to ERR1, which resumes at the following statement. A failed
        ' query or field write therefore does not stop the later steps, and nothing is raised to
        ' the caller.
        On Error GoTo ERR1

        Dim mSno As Integer
        Dim mRecordCount As Integer
        Dim mexitemsno As Integer
        Dim mSqlStr As String = String.Empty
        Dim mSqlStr1 As String = String.Empty
        Dim mSqlStr2 As String = String.Empty
        Dim Rst As New Recordset

        If P_Type = 0 Then
            ' Left joins keep the msr row even when its asm, rsm or dsm link is absent. Val turns
            ' P_Msrno into a number before it goes into the SQL, so text such as 12abc becomes 12.
            mSqlStr = "SELECT msr.msrno As msrno, asm.asmno As asmno, rsm.rsmno As rsmno, dsm.dsmno As dsmno" & _
                      " FROM ((msr LEFT JOIN asm ON msr.asmno = asm.asmno) LEFT JOIN rsm ON asm.rsmno = rsm.rsmno)" & _
                      " LEFT JOIN dsm ON rsm.dsmno = dsm.dsmno Where msr.msrno = (" & Val(P_Msrno) & ")"


            ' A static cursor gives a real RecordCount, and that count decides below whether
            ' anything is saved at all.
            Rst.Open(mSqlStr, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            mRecordCount = Rst.RecordCount
            If mRecordCount > 0 Then
                P_Msrno = Rst.Fields("msrno").Value
                P_Asmno = Rst.Fields("asmno").Value
                P_Rsmno = Rst.Fields("rsmno").Value
                P_Dsmno = Rst.Fields("dsmno").Value
            End If
            If Not Rst Is Nothing Then Rst.Close()

            ' When the msrno is not found in msr, nothing is written for this month.
            If mRecordCount > 0 Then
                ' Months are matched as text: both the stored Smonth and P_Month are formatted as
                ' abbreviated month plus two-digit year. Any day inside the same month therefore
                ' finds the same row, one per msrno and month.
                mSqlStr1 = "Select * From Monthlymgtdetail Where Format(Smonth,'MMM YY') = '" & Format(CDate(P_Month), "MMM yy") & "'" & _
                   " And msrno = (" & Val(P_Msrno) & ")"

                ' A pessimistic lock is used because the current record may be edited and written
                ' back below.
                Rst.Open(mSqlStr1, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                mRecordCount = Rst.RecordCount

                ' Only a new row needs a fresh Sno, taken from SK_NewMultiIntSNo for the Sno
                ' column of Monthlymgtdetail.
                If mRecordCount = 0 Then
                    'This Check is Placed Due to Multi Of Monthlymgtdetail
                    mexitemsno = Sk_Mod_Req_Globalfunction.SK_NewMultiIntSNo("Sno", "Monthlymgtdetail", G_Con, Nothing, "")
                    mSno = "Monthlymgtdetail" & Val(mexitemsno)
                End If

                ' For a new month the record is added and Sno and Smonth are set once. For an
                ' existing one those keep their stored values, and only the four hierarchy numbers
                ' are rewritten.
                If mRecordCount = 0 Then
                    Rst.AddNew()
                End If
                If mRecordCount = 0 Then
                    Rst.Fields("Sno").Value = Val(mexitemsno)
                End If
                If mRecordCount = 0 Then
                    Rst.Fields("Smonth").Value = P_Month
                End If
                Rst.Fields("msrno").Value = Val(P_Msrno)
                Rst.Fields("asmno").Value = Val(P_Asmno)
                Rst.Fields("rsmno").Value = Val(P_Rsmno)
                Rst.Fields("dsmno").Value = Val(P_Dsmno)
                ' Update commits the added record; UpdateBatch with adAffectCurrent writes the
                ' changes made to the already existing current record.
                If mRecordCount = 0 Then
                    Rst.Update()
                Else
                    Rst.UpdateBatch(AffectEnum.adAffectCurrent)
                End If
                If mRecordCount = 0 Then
                    Rst.Update()
                Else
                    Rst.UpdateBatch(AffectEnum.adAffectCurrent)
                End If

                If Not Rst Is Nothing Then Rst.Close()

                If mSno.ToString.Trim <> "" Then
                    Rst.Open("Delete * From XXX Where Sno = '" & mSno & "'", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
                End If
            End If
        Else
            ' The caller already supplies the chain, so the month row is opened directly with the
            ' same month-text match as above.
            mSqlStr2 = "Select * From Monthlymgtdetail Where Format(Smonth,'MMM YY') = '" & Format(CDate(P_Month), "MMM yy") & "'" & _
                      " And msrno = (" & Val(P_Msrno) & ")"

            Rst.Open(mSqlStr2, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            mRecordCount = Rst.RecordCount


            ' This is the same insert-or-update sequence as the lookup branch, but it runs even
            ' when the msrno has no msr record.
            If mRecordCount = 0 Then
                'This Check is Placed Due to Multi Of Monthlymgtdetail
                mexitemsno = Sk_Mod_Req_Globalfunction.SK_NewMultiIntSNo("Sno", "Monthlymgtdetail", G_Con, Nothing, "")
                mSno = "Monthlymgtdetail" & Val(mexitemsno)
            End If

            If mRecordCount = 0 Then
                Rst.AddNew()
            End If
            If mRecordCount = 0 Then
                Rst.Fields("Sno").Value = Val(mexitemsno)
            End If
            If mRecordCount = 0 Then
                Rst.Fields("Smonth").Value = P_Month
            End If
            Rst.Fields("msrno").Value = Val(P_Msrno)
            Rst.Fields("asmno").Value = Val(P_Asmno)
            Rst.Fields("rsmno").Value = Val(P_Rsmno)
            Rst.Fields("dsmno").Value = Val(P_Dsmno)
            If mRecordCount = 0 Then
                Rst.Update()
            Else
                Rst.UpdateBatch(AffectEnum.adAffectCurrent)
            End If
            If mRecordCount = 0 Then
                Rst.Update()
            Else
                Rst.UpdateBatch(AffectEnum.adAffectCurrent)
            End If

            If Not Rst Is Nothing Then Rst.Close()

            If mSno.ToString.Trim <> "" Then
                Rst.Open("Delete * From XXX Where Sno = '" & mSno & "'", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
            End If
        End If

        ' Locals are cleared before leaving, while ByRef arguments keep whatever the lookup wrote
        ' into them.
        mSno = 0
        mexitemsno = 0
        mRecordCount = 0

        mSqlStr = Nothing
        mSqlStr1 = Nothing
        mSqlStr2 = Nothing
        Rst = Nothing

        Exit Function
ERR1:
        Resume Next
    End Function

    ''' <summary>
    ''' Saves the month rows for every checked representative node of TreeView1, using the month
    ''' typed in MaskEdBox1.
    ''' </summary>
    Sub SK_SaveAllMsrMgtDetail(ByVal SK_FrmPartySharing As SK_FrmPartySharing)
        On Error GoTo ERR1

        Dim mRow As Integer
        Dim mLen As Object
        Dim mLen1 As Object
        Dim mLen2 As Object
        Dim mLen3 As Object
        Dim mLeftStr As Object
        Dim mTag As Object
        Dim mTag1 As Object
        Dim mTag2 As Object
        Dim mTag3 As Object
        Dim mMsrno As Object
        Dim mAsmno As Integer
        Dim mRsmno As Integer
        Dim mDsmno As Integer

        With SK_FrmPartySharing
            ' Only the TreeView1.Nodes collection is walked. Each node name is a one-letter prefix
            ' followed by a number, and a leading M selects the node for saving.
            For mRow = 0 To .TreeView1.Nodes.Count - 1
                mTag = .TreeView1.Nodes.Item(mRow).Name
                mLeftStr = Left(mTag, 1)
                If mLeftStr = "M" Then
                    If .TreeView1.Nodes.Item(mRow).Checked = True Then
                        ' The number is the name without its first character. For example, M12 has
                        ' length 3, so Right takes 2 characters and gives 12.
                        mLen = Len(Trim(mTag))
                        mMsrno = Microsoft.VisualBasic.Right(mTag, mLen - 1)
                        ' The parent, grandparent and great-grandparent names give the asm, rsm
                        ' and dsm numbers the same way, each looked up by key in TreeView1.Nodes.
                        ' Their prefix letter is dropped but not checked, so A3 yields 3.
                        mTag1 = .TreeView1.Nodes.Item(mTag).Parent.Name
                        mLen1 = Len(Trim(mTag1))
                        mAsmno = Microsoft.VisualBasic.Right(mTag1, mLen1 - 1)
                        mTag2 = .TreeView1.Nodes.Item(mTag1).Parent.Name
                        mLen2 = Len(Trim(mTag2))
                        mRsmno = Microsoft.VisualBasic.Right(mTag2, mLen2 - 1)
                        mTag3 = .TreeView1.Nodes.Item(mTag2).Parent.Name
                        mLen3 = Len(Trim(mTag3))
                        mDsmno = Microsoft.VisualBasic.Right(mTag3, mLen3 - 1)
                        ' P_Type 1 makes the save use these tree values instead of reading the
                        ' chain from the database.
                        Call Sk_SaveMonthlyMgtdetail(mMsrno, .MaskEdBox1.Text, mAsmno, mRsmno, mDsmno, 1)
                    End If
                End If
            Next
        End With

        mLen3 = Nothing
        mTag3 = Nothing
        mLen2 = Nothing
        mTag2 = Nothing
        mLen1 = Nothing
        mTag1 = Nothing
        mMsrno = Nothing
        mLen = Nothing
        mLeftStr = Nothing
        mTag = Nothing
        mRow = 0
        mAsmno = 0
        mRsmno = 0
        mDsmno = 0
        Exit Sub
ERR1:
        Resume Next
    End Sub

    ''' <summary>
    ''' Lets the user pick representatives from a popup grid and appends each pick as a new row of
    ''' P_Tgt with a zero share, dated P_Dt. P_Chk is ticked only when the popup leaves Text2 at
    ''' zero.
    ''' </summary>
    Public Function Sk_InsertMSRForSharing(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_Dt As Object, ByRef P_Chk As CheckBox)
        On Error GoTo ERR1

        Dim mBlnCancel As Integer
        Dim mPidx As Integer
        Dim mCheck1 As Integer
        Dim mCount As Integer
        Dim mRow As Integer
        Dim mPartyCode As String = String.Empty
        Dim mQry As String = String.Empty

        Dim mX As Object
        Dim mY As Object
        Dim mBottom As Object
        Dim mRight As Object
        Dim mFormRight As Object
        Dim mFormBottom As Object
        Dim mMERect As PmsUtl.RECT
        Dim mTotalShare As Object
        Dim rstTemp As ADODB.Recordset

        ' Sums column 2 of P_Tgt from row 1, skipping the header row; mTotalShare starts empty,
        ' which Val reads as 0. For example, rows of 60 and 40 give 100.
        For mRow = 1 To P_Tgt.Rows - 1
            mTotalShare = Val(mTotalShare) + Val(P_Tgt.get_TextMatrix(mRow, 2))
        Next

        ' Picking is only allowed while the total is under 100. The 100 from the example above
        ' shows the message at the end instead.
        If Val(mTotalShare) < 100 Then
            With My.Forms.SK_FrmMulticolMultiSelection
                .Text1.Text = ""
                .Text2.Text = ""
                .Label1.Text = ""


                ' GetWindowRect gives the target grid's screen rectangle in pixels, and each edge
                ' is multiplied by a twips-per-pixel factor.
                PmsUtl.GetWindowRect(P_Tgt.hWnd, mMERect)
                mY = mMERect.Top * Compatibility.VB6.TwipsPerPixelY()
                mX = mMERect.Left * Compatibility.VB6.TwipsPerPixelX()
                mBottom = mMERect.bottom * Compatibility.VB6.TwipsPerPixelX()
                mRight = mMERect.Right * Compatibility.VB6.TwipsPerPixelX()

                mFormRight = .Width + mX
                mFormBottom = .Height + mY

                ' If the popup, placed at the grid's top-left, would pass the screen's right or
                ' bottom edge, its right or bottom edge is lined up with the grid's instead.
                If mFormRight > Compatibility.VB6.PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) Then
                    mX = mRight - .Width
                End If
                If mFormBottom > Compatibility.VB6.PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) Then
                    mY = mBottom - .Height
                End If


                .Top = mY
                .Left = mX

                'FORM'S LOAD
                .MSHFlexGrid1.Rows = 1
                .MSHFlexGrid1.Cols = 4
                .MSHFlexGrid1.FixedCols = 2


                .MSHFlexGrid1.set_TextMatrix(0, 2, "HEAD")
                .MSHFlexGrid1.set_ColAlignment(2, 1)
                .MSHFlexGrid1.set_ColAlignmentFixed(2, 1)


                .MSHFlexGrid1.set_TextMatrix(0, 3, "REMARKS")
                .MSHFlexGrid1.set_ColAlignment(3, 1)
                .MSHFlexGrid1.set_ColAlignmentFixed(3, 1)


                'FILLING M.S.R..
                rstTemp = New ADODB.Recordset
                ' The grid is reshaped to one header row and one data row with 13 columns, two of
                ' them fixed, replacing the HEAD and REMARKS layout set just above.
                .MSHFlexGrid1.Rows = 2
                .MSHFlexGrid1.Cols = 13
                .MSHFlexGrid1.FixedRows = 1
                .MSHFlexGrid1.FixedCols = 2

                mPartyCode = Format(CDate(P_Dt), "MMM YY")

                ' Every representative is listed, ordered by name, with the names of its asm, rsm
                ' and dsm; no month filter is applied here.
                mQry = "SELECT msr.msrno, msr.msrname, asm.asmname, rsm.rsmname, dsm.dsmname" & _
                  " FROM ((msr LEFT JOIN asm ON msr.asmno = asm.asmno) LEFT JOIN rsm ON asm.rsmno = rsm.rsmno)" & _
                  " LEFT JOIN dsm ON rsm.dsmno = dsm.dsmno Order By msr.msrname"

                rstTemp.Open(mQry, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                mCount = rstTemp.RecordCount

                ' When there are rows, the recordset is bound to the grid. When there are none,
                ' the empty data row is removed and the header cells are painted in the fixed-cell
                ' colours.
                If mCount > 0 Then
                    .MSHFlexGrid1.Recordset = rstTemp
                Else
                    .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                    For mRow = 0 To .MSHFlexGrid1.Cols - 1
                        .MSHFlexGrid1.Row = 0
                        .MSHFlexGrid1.Col = mRow
                        .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                        .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
                    Next mRow
                End If

                If Not rstTemp Is Nothing Then rstTemp.Close()
                ' Header text, widths and alignments are set per column: 0 shows the tick picture,
                ' 1 has width 1 and holds the mark, and 2 to 6 are code, name, A.S.M., R.S.M. and
                ' D.S.M.
                .MSHFlexGrid1.set_TextMatrix(0, 0, "")
                .MSHFlexGrid1.set_ColWidth(0, 300)
                .MSHFlexGrid1.set_ColAlignment(0, 1)
                .MSHFlexGrid1.set_ColAlignmentFixed(0, 1)


                .MSHFlexGrid1.set_TextMatrix(0, 1, "")
                .MSHFlexGrid1.set_ColWidth(1, 1)
                .MSHFlexGrid1.set_ColAlignment(1, 1)
                .MSHFlexGrid1.set_ColAlignmentFixed(1, 1)


                .MSHFlexGrid1.set_TextMatrix(0, 2, "CODE")
                .MSHFlexGrid1.set_ColWidth(2, 1000)
                .MSHFlexGrid1.set_ColAlignment(2, 1)
                .MSHFlexGrid1.set_ColAlignmentFixed(2, 1)

                .MSHFlexGrid1.set_TextMatrix(0, 3, "M.S.R. NAME")
                .MSHFlexGrid1.set_ColWidth(3, 3000)
                .MSHFlexGrid1.set_ColAlignment(3, 1)
                .MSHFlexGrid1.set_ColAlignmentFixed(3, 1)

                .MSHFlexGrid1.set_TextMatrix(0, 4, "A.S.M.")
                .MSHFlexGrid1.set_ColWidth(4, 1100)
                .MSHFlexGrid1.set_ColAlignment(4, 7)
                .MSHFlexGrid1.set_ColAlignmentFixed(4, 1)

                .MSHFlexGrid1.set_TextMatrix(0, 5, "R.S.M.")
                .MSHFlexGrid1.set_ColWidth(5, 2000)
                .MSHFlexGrid1.set_ColAlignment(5, 1)
                .MSHFlexGrid1.set_ColAlignmentFixed(5, 1)

                .MSHFlexGrid1.set_TextMatrix(0, 6, "D.S.M.")
                .MSHFlexGrid1.set_ColWidth(6, 3000)
                .MSHFlexGrid1.set_ColAlignment(6, 1)
                .MSHFlexGrid1.set_ColAlignmentFixed(6, 1)

                If .MSHFlexGrid1.Rows > 1 Then
                    .MSHFlexGrid1.FixedRows = 1
                End If
                ' With flexFillRepeat, the cell properties set next apply to the whole selected
                ' range, column 0 from row 1 to the last row, so every data row gets the picture
                ' at once.
                .MSHFlexGrid1.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillRepeat
                'FOR CHECK BOX MARKING IN THE FIRST COLUMN
                .MSHFlexGrid1.Row = 1
                .MSHFlexGrid1.Col = 0
                .MSHFlexGrid1.RowSel = .MSHFlexGrid1.Rows - 1
                .MSHFlexGrid1.ColSel = 0
                .MSHFlexGrid1.CellPicture = .Image1.Image
                .MSHFlexGrid1.CellPictureAlignment = 4
                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed

                'CONTRA CODE...CERTAIN ENTRY
                .MSHFlexGrid1.Row = 1
                .MSHFlexGrid1.Col = 1
                .MSHFlexGrid1.RowSel = .MSHFlexGrid1.Rows - 1
                .MSHFlexGrid1.ColSel = 1
                .MSHFlexGrid1.Text = CStr(0)


                '=============ENTERINING FIELDS IS RUNTIME
                .MSHFlexGrid1.Row = 1
                .MSHFlexGrid1.Col = 2
                ' Switching back to flexFillSingle makes later cell changes affect one cell only.
                .MSHFlexGrid1.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillSingle



                .MSHFlexGrid1.set_ColWidth(0, 300)
                .MSHFlexGrid1.set_ColAlignmentFixed(0, 4)
                .MSHFlexGrid1.set_ColAlignment(0, 1)

                .MSHFlexGrid1.set_ColWidth(1, 1)


                .MSHFlexGrid1.Col = 2
                ' Label9 receives the column number 2, and Label8 receives the count of data rows.
                .Label9.Text = CStr(2)
                Call PmsUtl.SK_Resetgridtext(.MSHFlexGrid1, .Label1.Text, 0, 0)
                .Label8.Text = .MSHFlexGrid1.Rows - 1

                ' ShowDialog blocks until the popup closes, and its grid and Text2 are read
                ' afterwards.
                .ShowDialog()

                mCheck1 = 1
                ' Rows are copied only when Text2 holds zero, empty or non-numeric text, since Val
                ' reads all of these as 0.
                If Val(.Text2.Text) = 0 Then
                    For mRow = 1 To .MSHFlexGrid1.Rows - 1
                        If .MSHFlexGrid1.get_TextMatrix(mRow, 1) = 1 Then
                            ' mBlnCancel works as a first-time flag: the first marked row's index
                            ' is kept in mCheck1, and setting the flag to 5 stops later rows from
                            ' changing it.
                            If Val(mBlnCancel) = 0 Then
                                mCheck1 = mRow
                                mBlnCancel = 5
                            End If

                            ' Each pick grows P_Tgt by one row. Column 0 gets the name, 2 a share
                            ' of 0.00, 3 P_Dt as dd/mm/yy, 4 the grid's Tag as a number, and 5 the
                            ' code.
                            mPidx = P_Tgt.Rows
                            P_Tgt.Rows = mPidx + 1
                            P_Tgt.set_TextMatrix(mPidx, 0, .MSHFlexGrid1.get_TextMatrix(mRow, 3))
                            P_Tgt.set_TextMatrix(mPidx, 2, "0.00")
                            P_Tgt.set_TextMatrix(mPidx, 3, Compatibility.VB6.Format(P_Dt, "dd/mm/yy"))
                            P_Tgt.set_TextMatrix(mPidx, 4, Val(P_Tgt.Tag))
                            P_Tgt.set_TextMatrix(mPidx, 5, .MSHFlexGrid1.get_TextMatrix(mRow, 2))
                        End If
                    Next mRow
                    If P_Tgt.Rows > 1 Then
                        P_Tgt.FixedRows = 1
                    End If
                    P_Chk.CheckState = CheckState.Checked
                End If
                .Close()

                ' The cursor goes to column 2 at row mCheck1, which counts rows of the popup grid
                ' and stays 1 when nothing was marked.
                P_Tgt.Row = mCheck1
                P_Tgt.Col = 2
                P_Tgt.Focus()
            End With
        Else
            MsgBox("Total Share% Cannot Be More Than 100 ???", MsgBoxStyle.Information)

        End If

        ' Locals are cleared on both paths before returning, and the function yields no value to
        ' its caller.
        mBlnCancel = 0
        mPidx = 0
        mCheck1 = 0
        mCount = 0
        mRow = 0
        mPartyCode = Nothing
        mQry = Nothing

        mX = Nothing
        mY = Nothing
        mBottom = Nothing
        mRight = Nothing
        mFormRight = Nothing
        mFormBottom = Nothing
        mMERect = Nothing
        mTotalShare = Nothing
        rstTemp = Nothing
        Exit Function
ERR1:
        Resume Next
    End Function

End Module
