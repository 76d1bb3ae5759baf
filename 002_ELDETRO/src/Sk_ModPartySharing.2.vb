' Rebuilds the party-sharing form's grid from a key whose first character picks a level and whose
' remaining characters give a numeric id. Before reloading, it can save pending edits flagged by
' Check3 through Sk_AcceptMsrPartySharing. The D, R and A levels list the rsm, asm or msr rows
' whose dsmno, rsmno or asmno equals the id. M and P list the partysharedetail rows for one msr or
' one party, limited to the month typed in MaskEdBox2. The letter and id are left in Text1.Tag and
' MSHFlexGrid1.Tag, and Command1 to Command3 are enabled to suit the level shown.
Imports ADODB

Partial Module Sk_ModPartySharing
    ''' <summary>
    ''' P_Key is read as a letter followed by an id. For example, "R7" fills the grid with asm rows
    ''' whose rsmno is 7. Any other letter, or an empty key, leaves an empty seven-column grid.
    ''' </summary>
    Function Sk_GetDSMRSMASMMSRDetail(ByVal SK_FrmPartySharing As SK_FrmPartySharing, ByRef P_Key As Object)
        ' Every runtime error jumps to ERR1, which resumes at the statement after the one that
        ' failed. A failed query or date conversion therefore never stops the method, and the
        ' later grid and button settings still run.
        On Error GoTo ERR1
        Dim RSTMP As ADODB.Recordset
        Dim CTR As Integer
        Dim SqlSTR As String = String.Empty
        Dim D As String = String.Empty
        Dim I As Integer, J As Integer, K As Integer
        Dim Choice As String = String.Empty
        Dim RETVAL As String = String.Empty

        With SK_FrmPartySharing
            ' When Check3 is ticked, grid edits made for the previous selection are treated as
            ' unsaved, so the user is asked before the grid is wiped.
            If .Check3.CheckState = Windows.Forms.CheckState.Checked Then
                RETVAL = MsgBox("Save Changes ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                If RETVAL = vbYes Then
                    Sk_AcceptMsrPartySharing(SK_FrmPartySharing)
                End If
                ' Check3 is cleared whichever answer is given, so answering No drops the pending
                ' edits and the question is not asked again on the next call.
                .Check3.CheckState = Windows.Forms.CheckState.Unchecked
            End If

            RSTMP = New ADODB.Recordset

            ' Emptying the grid first means no rows or columns from the previous level survive
            ' into the new layout.
            .MSHFlexGrid1.Rows = 0
            .MSHFlexGrid1.Cols = 0
            Choice = Left(P_Key, 1)
            If Choice = "P" Then
                For I = 1 To J
                    K = Mid(P_Key, I, 1)
                    If K = "M" Then
                        P_Key = Left(P_Key, J - I)
                        Exit For
                    End If
                Next I
            End If
            ' For "D12", J is 3 and D becomes "12", the key minus its first character. For an
            ' empty key, J is 0, so D stays empty and Val(D) gives 0.
            J = Len(Trim(P_Key))
            If J > 0 Then
                D = Right(P_Key, J - 1)
            End If
            ' The level letter is kept in Text1.Tag and the id in MSHFlexGrid1.Tag, so the form
            ' holds both halves of the key that built the grid.
            .Text1.Tag = Choice
            If Choice = "D" Then
                .MSHFlexGrid1.Clear()
                .MSHFlexGrid1.Rows = 2
                .MSHFlexGrid1.Cols = 3
                .MSHFlexGrid1.FixedRows = 1
                .MSHFlexGrid1.FixedCols = 0


                ' Val keeps only the leading numeric part of D, so "12" gives 12, while a
                ' non-numeric id becomes 0 and matches no rows.
                SqlSTR = "Select rsmname,Format(dateofjoin,'dd/MM/yyyy'),rsmno From rsm Where dsmno = (" & Val(D) & ") Order By rsmname"
                ' A static cursor is used so that RecordCount returns the real number of rows,
                ' which decides between binding the grid and showing a bare header.
                RSTMP.Open(SqlSTR, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                CTR = RSTMP.RecordCount
                If CTR > 0 Then
                    ' Binding the recordset replaces the grid contents, and row 0 gets field
                    ' names. The captions set below therefore overwrite those names after binding.
                    .MSHFlexGrid1.Recordset = RSTMP
                Else
                    ' With no rows, the grid drops from 2 rows to 1, leaving only the header. Its
                    ' cells are then repainted in the fixed-row colours.
                    .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                    For I = 0 To .MSHFlexGrid1.Cols - 1
                        .MSHFlexGrid1.Row = 0
                        .MSHFlexGrid1.Col = I
                        .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                        .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
                    Next
                End If
                .MSHFlexGrid1.TextMatrix(0, 0) = "R.S.M NAME"
                .MSHFlexGrid1.ColWidth(0) = 4000
                .MSHFlexGrid1.ColAlignment(0) = 1
                .MSHFlexGrid1.ColAlignmentFixed(0) = 1

                .MSHFlexGrid1.TextMatrix(0, 1) = "DATE CREATED"
                .MSHFlexGrid1.ColWidth(1) = 1500
                .MSHFlexGrid1.ColAlignment(1) = 7
                .MSHFlexGrid1.ColAlignmentFixed(1) = 7

                .MSHFlexGrid1.TextMatrix(0, 2) = "NO"
                .MSHFlexGrid1.ColWidth(2) = 1000
                .MSHFlexGrid1.ColAlignment(2) = 7
                .MSHFlexGrid1.ColAlignmentFixed(2) = 7

                ' At the D, R and A levels all three buttons are disabled, because these levels
                ' only browse the hierarchy and show no share rows.
                .Command1.Enabled = False
                .Command2.Enabled = False
                .MSHFlexGrid1.Tag = D
                .Command3.Enabled = False

            ElseIf Choice = "R" Then
                .MSHFlexGrid1.Clear()
                .MSHFlexGrid1.Rows = 2
                .MSHFlexGrid1.Cols = 3
                .MSHFlexGrid1.FixedRows = 1
                .MSHFlexGrid1.FixedCols = 0

                ' This mirrors the D branch one level down: asm rows are filtered by rsmno and
                ' given the same three-column layout.
                SqlSTR = "Select asmname,Format(dateofjoin,'dd/mm/yy'),asmno From asm Where rsmno = (" & Val(D) & ") Order By asmname"
                RSTMP.Open(SqlSTR, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                CTR = RSTMP.RecordCount
                If CTR > 0 Then
                    .MSHFlexGrid1.Recordset = RSTMP
                Else
                    .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                    For I = 0 To .MSHFlexGrid1.Cols - 1
                        .MSHFlexGrid1.Row = 0
                        .MSHFlexGrid1.Col = I
                        .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                        .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
                    Next
                End If

                .MSHFlexGrid1.TextMatrix(0, 0) = "A.S.M NAME"
                .MSHFlexGrid1.ColWidth(0) = 4000
                .MSHFlexGrid1.ColAlignment(0) = 1
                .MSHFlexGrid1.ColAlignmentFixed(0) = 1

                .MSHFlexGrid1.TextMatrix(0, 1) = "DATE CREATED"
                .MSHFlexGrid1.ColWidth(1) = 1500
                .MSHFlexGrid1.ColAlignment(1) = 7
                .MSHFlexGrid1.ColAlignmentFixed(1) = 7

                .MSHFlexGrid1.TextMatrix(0, 2) = "NO"
                .MSHFlexGrid1.ColWidth(2) = 1000
                .MSHFlexGrid1.ColAlignment(2) = 7
                .MSHFlexGrid1.ColAlignmentFixed(2) = 7

                .Command1.Enabled = False
                .Command2.Enabled = False
                .MSHFlexGrid1.Tag = D
                .Command3.Enabled = False

            ElseIf Choice = "A" Then
                .MSHFlexGrid1.Clear()
                .MSHFlexGrid1.Rows = 2
                .MSHFlexGrid1.Cols = 3
                .MSHFlexGrid1.FixedRows = 1
                .MSHFlexGrid1.FixedCols = 0

                ' This is the same pattern again: msr rows are filtered by asmno, with the msr
                ' number in the third column.
                SqlSTR = "Select msrname,Format(dateofjoin,'dd/mm/yy'),msrno From msr Where asmno = (" & Val(D) & ") Order By msrname"
                RSTMP.Open(SqlSTR, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                CTR = RSTMP.RecordCount
                If CTR > 0 Then
                    .MSHFlexGrid1.Recordset = RSTMP
                Else
                    .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                    For I = 0 To .MSHFlexGrid1.Cols - 1
                        .MSHFlexGrid1.Row = 0
                        .MSHFlexGrid1.Col = I
                        .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                        .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
                    Next
                End If

                .MSHFlexGrid1.TextMatrix(0, 0) = "M.S.R NAME"
                .MSHFlexGrid1.ColWidth(0) = 4000
                .MSHFlexGrid1.ColAlignment(0) = 1
                .MSHFlexGrid1.ColAlignmentFixed(0) = 1

                .MSHFlexGrid1.TextMatrix(0, 1) = "DATE CREATED"
                .MSHFlexGrid1.ColWidth(1) = 1500
                .MSHFlexGrid1.ColAlignment(1) = 7
                .MSHFlexGrid1.ColAlignmentFixed(1) = 7

                .MSHFlexGrid1.TextMatrix(0, 2) = "NO"
                .MSHFlexGrid1.ColWidth(2) = 1000
                .MSHFlexGrid1.ColAlignment(2) = 7
                .MSHFlexGrid1.ColAlignmentFixed(2) = 7

                .Command1.Enabled = False
                .Command2.Enabled = False
                .MSHFlexGrid1.Tag = D
                .Command3.Enabled = False

            ElseIf Choice = "M" Then
                .MSHFlexGrid1.Clear()
                .MSHFlexGrid1.Rows = 2
                .MSHFlexGrid1.Cols = 7
                .MSHFlexGrid1.FixedRows = 1
                .MSHFlexGrid1.FixedCols = 0

                ' Only share rows whose sdate has the same month abbreviation and two-digit year
                ' as the MaskEdBox2 date are returned. If MaskEdBox2 holds no valid date, CDate
                ' raises and the assignment is skipped. The Open and RecordCount calls then fail
                ' as well, CTR keeps 0, and the empty branch runs.
                SqlSTR = "SELECT party.pname, district.districtname, Format(partysharedetail.msrper,'########0.00'), Format(partysharedetail.sdate,'dd/mm/yy'),party.pcode,msr.msrno,partysharedetail.sno" & _
                             " FROM ((msr INNER JOIN partysharedetail ON msr.msrno = partysharedetail.msrno) INNER JOIN party ON partysharedetail.partycode = party.pcode) INNER JOIN district ON party.partydistrict = district.districtno" & _
                             " Where msr.msrno = (" & Val(D) & ") And Format(partysharedetail.sdate,'MMM YY') = '" & Format(CDate(.MaskEdBox2.Text), "MMM yy") & "' Order By party.pname"

                RSTMP.Open(SqlSTR, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                CTR = RSTMP.RecordCount
                If CTR > 0 Then
                    .MSHFlexGrid1.Recordset = RSTMP
                    ' Command1 and Command3 are enabled only when the msr has share rows for that
                    ' month.
                    .Command1.Enabled = True
                    .Command3.Enabled = True
                Else
                    .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                    For I = 0 To .MSHFlexGrid1.Cols - 1
                        .MSHFlexGrid1.Row = 0
                        .MSHFlexGrid1.Col = I
                        .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                        .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
                    Next
                    ' &HFF00 is an OLE colour in BGR order, so only the green component is set.
                    ' Command1 turns green and is disabled when no share rows exist.
                    .Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                    .Command1.Enabled = False
                    .Command3.Enabled = True
                End If

                .MSHFlexGrid1.TextMatrix(0, 0) = "SHARED PARTY NAME"
                .MSHFlexGrid1.ColWidth(0) = 3000
                .MSHFlexGrid1.ColAlignment(0) = 1
                .MSHFlexGrid1.ColAlignmentFixed(0) = 1

                .MSHFlexGrid1.TextMatrix(0, 1) = "HEAD QTR."
                .MSHFlexGrid1.ColWidth(1) = 2000
                .MSHFlexGrid1.ColAlignment(1) = 1
                .MSHFlexGrid1.ColAlignmentFixed(1) = 1

                .MSHFlexGrid1.TextMatrix(0, 2) = "SHARE%"
                .MSHFlexGrid1.ColWidth(2) = 900
                .MSHFlexGrid1.ColAlignment(2) = 7
                .MSHFlexGrid1.ColAlignmentFixed(2) = 7

                .MSHFlexGrid1.TextMatrix(0, 3) = "FROM DATE"
                .MSHFlexGrid1.ColWidth(3) = 1400
                .MSHFlexGrid1.ColAlignment(3) = 7
                .MSHFlexGrid1.ColAlignmentFixed(3) = 7

                ' A width of 1 twip hides columns 4 to 6 (party code, msr number and sno) from
                ' view while their values stay in the grid cells.
                .MSHFlexGrid1.TextMatrix(0, 4) = "PCODE"
                .MSHFlexGrid1.ColWidth(4) = 1
                .MSHFlexGrid1.ColAlignment(4) = 1
                .MSHFlexGrid1.ColAlignmentFixed(4) = 1

                .MSHFlexGrid1.TextMatrix(0, 5) = "MSRNO"
                .MSHFlexGrid1.ColWidth(5) = 1
                .MSHFlexGrid1.ColAlignment(5) = 1
                .MSHFlexGrid1.ColAlignmentFixed(5) = 1

                .MSHFlexGrid1.TextMatrix(0, 6) = "SNO"
                .MSHFlexGrid1.ColWidth(6) = 1
                .MSHFlexGrid1.ColAlignment(6) = 1
                .MSHFlexGrid1.ColAlignmentFixed(6) = 1

                ' Command2 is enabled whether or not rows were found, unlike Command1.
                .Command2.Enabled = True
                .MSHFlexGrid1.Tag = D

            ElseIf Choice = "P" Then
                .MSHFlexGrid1.Clear()
                .MSHFlexGrid1.Rows = 2
                .MSHFlexGrid1.Cols = 7
                .MSHFlexGrid1.FixedRows = 1
                .MSHFlexGrid1.FixedCols = 0

                ' The constant '0' AS HQR stands in for the district column of the M query. This
                ' keeps the same seven columns in the same positions, with the share percentage,
                ' date, party code, msr number and sno at indices 2 to 6.
                SqlSTR = "SELECT msr.msrname,'0' As HQR, Format(partysharedetail.msrper,'########0.00'), Format(partysharedetail.sdate,'dd/mm/yy'),partysharedetail.partycode,msr.msrno,partysharedetail.sno" & _
                             " FROM (msr INNER JOIN partysharedetail ON msr.msrno = partysharedetail.msrno) INNER JOIN party ON partysharedetail.partycode = party.pcode" & _
                             " Where Party.Pcode = (" & Val(D) & ") And Format(partysharedetail.sdate,'MMM YY') = '" & Format(CDate(.MaskEdBox2.Text), "MMM yy") & "' Order By Msr.Msrname"

                RSTMP.Open(SqlSTR, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                CTR = RSTMP.RecordCount
                If CTR > 0 Then
                    .MSHFlexGrid1.Recordset = RSTMP
                    .Command1.Enabled = True
                    .Command3.Enabled = True
                Else
                    .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                    For I = 0 To .MSHFlexGrid1.Cols - 1
                        .MSHFlexGrid1.Row = 0
                        .MSHFlexGrid1.Col = I
                        .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                        .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
                    Next
                    .Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                    .Command1.Enabled = False
                    .Command3.Enabled = True
                End If

                .MSHFlexGrid1.TextMatrix(0, 0) = "SHARED M.S.R. NAME"
                .MSHFlexGrid1.ColWidth(0) = 4500
                .MSHFlexGrid1.ColAlignment(0) = 1
                .MSHFlexGrid1.ColAlignmentFixed(0) = 1

                .MSHFlexGrid1.TextMatrix(0, 1) = "HEAD QTR."
                ' The placeholder HEAD QTR. column is hidden with a 1-twip width, since here it
                ' only holds '0'.
                .MSHFlexGrid1.ColWidth(1) = 1
                .MSHFlexGrid1.ColAlignment(1) = 1
                .MSHFlexGrid1.ColAlignmentFixed(1) = 1

                .MSHFlexGrid1.TextMatrix(0, 2) = "SHARE%"
                .MSHFlexGrid1.ColWidth(2) = 1000
                .MSHFlexGrid1.ColAlignment(2) = 7
                .MSHFlexGrid1.ColAlignmentFixed(2) = 7

                .MSHFlexGrid1.TextMatrix(0, 3) = "FROM DATE"
                .MSHFlexGrid1.ColWidth(3) = 1500
                .MSHFlexGrid1.ColAlignment(3) = 7
                .MSHFlexGrid1.ColAlignmentFixed(3) = 7

                .MSHFlexGrid1.TextMatrix(0, 4) = "PCODE"
                .MSHFlexGrid1.ColWidth(4) = 1
                .MSHFlexGrid1.ColAlignment(4) = 1
                .MSHFlexGrid1.ColAlignmentFixed(4) = 1

                .MSHFlexGrid1.TextMatrix(0, 5) = "MSRNO"
                .MSHFlexGrid1.ColWidth(5) = 1
                .MSHFlexGrid1.ColAlignment(5) = 1
                .MSHFlexGrid1.ColAlignmentFixed(5) = 1

                .MSHFlexGrid1.TextMatrix(0, 6) = "SNO"
                .MSHFlexGrid1.ColWidth(6) = 1
                .MSHFlexGrid1.ColAlignment(6) = 1
                .MSHFlexGrid1.ColAlignmentFixed(6) = 1

                .Command2.Enabled = True
                .MSHFlexGrid1.Tag = D
            Else
                ' For an unrecognised letter, an empty seven-column grid is laid out with no
                ' query. Command1 is disabled, Command3 is enabled and Command2 is left as it was.
                .MSHFlexGrid1.Clear()
                .MSHFlexGrid1.Rows = 2
                .MSHFlexGrid1.Cols = 7
                .MSHFlexGrid1.FixedRows = 1
                .MSHFlexGrid1.FixedCols = 0
                .Command1.Enabled = False
                .Command3.Enabled = True
            End If

            ' After the grid is rebuilt, focus returns to TreeView1.
            .TreeView1.Focus()
        End With
        ' Only the local reference is dropped here; the recordset is not closed explicitly.
        RSTMP = Nothing
        Exit Function
ERR1:
        ' Execution continues at the statement after the one that raised the error, so the grid
        ' and button setup carries on past it.
        Resume Next
    End Function
End Module
