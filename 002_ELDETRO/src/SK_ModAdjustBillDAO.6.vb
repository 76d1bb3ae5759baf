' Shows, under the adjust-bill form, the adjustments already recorded against the bill selected in
' a target grid. The "show previous adjustment" checkbox decides whether anything happens. The
' selected row's code (column 0) and balance (column 3) drive a DAO query on adjustvalue, joined
' to each source document table to get a date and a type label. Results go into a grid with a
' two-row header, and the form's height grows or shrinks as that grid is shown or hidden. The
' selected row's column 1 is handed back through curRow.
Partial Module SK_ModAdjustBillDAO

    Public Function pmsShowPrevAdjustmentDAO(ByVal Sk_FrmAdjustBill As Object, ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef curRow As String, ByRef grdPrevAdjDetail As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database)
        ' Every runtime error is skipped, so a failed query or grid call leaves the grid partly
        ' built instead of stopping the method.
        On Error Resume Next
        Dim mSno, tmpItemNo, type As Integer
        Dim mSql As String
        Dim mChk, tTdate, ItmCode, BName As String
        Dim amtTemp As String
        Dim tot As Object
        Dim mAmtserch As String
        Dim mCheck, showGrid As Integer
        Dim mTrans As String
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset

        Dim PrevAdjRows As Integer
        Dim mFromNo As String = ""
        type = Val(Sk_FrmAdjustBill.txtType.Text)
        tTdate = Sk_FrmAdjustBill.txtcurno.Text
        mCheck = 0
        mAmtserch = "0"
        ' The checkbox alone sets mCheck; later it is reused to hold the record count.
        If Sk_FrmAdjustBill.chkShowPrevAdjustment.Checked = True Then
            mCheck = 1
            Sk_FrmAdjustBill.grdPrevAdjDetail.Visible = True
        Else
            Sk_FrmAdjustBill.grdPrevAdjDetail.Visible = False
            mCheck = 0
        End If
        ' When unchecked, the grid is cleared and hidden and the form returns to its fixed short
        ' height. No query runs.
        If mCheck = 0 Then
            Sk_FrmAdjustBill.grdPrevAdjDetail.Clear()

            Sk_FrmAdjustBill.Height = 356
            If Sk_FrmAdjustBill.grdPrevAdjDetail.Visible = True Then
                Sk_FrmAdjustBill.grdPrevAdjDetail.Visible = False
            End If
            Exit Function
        End If
        Sk_FrmAdjustBill.Height = 434
        Dim mTmpBal As Object
        ' The balance in column 3 decides later whether the query runs; only a value above zero
        ' does.
        mTmpBal = P_Tgt.get_TextMatrix(P_Tgt.Row, 3)
        Dim mRow As String
        Dim mColm As String
        Dim mCode As String
        ' mRow and mColm both take the full code. mColm keeps it whole for the query, while mRow
        ' is trimmed for the header text.
        mRow = P_Tgt.get_TextMatrix(P_Tgt.Row, 0)
        mColm = P_Tgt.get_TextMatrix(P_Tgt.Row, 0)
        ' curRow is ByRef, so the caller receives column 1 of the selected row even if no
        ' adjustments are found.
        curRow = P_Tgt.get_TextMatrix(P_Tgt.Row, 1)
        Dim tmpCode As String = ""
        Dim tmpArray() As String
        tmpArray = Split(mRow, "-")
        ' Strips the prefix segments. "S-123" gives tmpCode "S-" and mRow "123", while "X-O-45"
        ' gives "X-O-" and mRow "45". InStr finds "O-" anywhere in the code, not only at the
        ' start.
        If InStr(1, mRow, "O-") > 0 Then
            tmpCode = tmpArray(0) & "-" & tmpArray(1) & "-"
        Else
            tmpCode = tmpArray(0) & "-"
        End If
        ' The replace ignores case and removes every occurrence of the prefix, not just the
        ' leading one.
        mRow = Replace(mRow, tmpCode, "", , , vbTextCompare)

        Dim mPartyCode As String
        If mAmtserch = "" Then
            mAmtserch = "0"
        End If
        If Val(mTmpBal) > 0 Then
            ' fromno is left-joined against every document table because its type is only known
            ' per row. The switch picks the date and label by av.type. For types 20 and 21, a
            ' missing journal row falls back to mjournal and is labelled MULTI JOURNAL. Quotes in
            ' the code are doubled to keep the literal intact.
            mSql = " select distinct av.fromno, switch(av.type=1,s.invdate,av.type=31,t.invdate,av.type=6,p.invdate,av.type=8,tin.invdate, av.type=3,c.creditdate,av.type=11,d.creditdate,av.type=15,m.mdate,av.type=4,v.mdate, av.type=20,iif(isnull(j.mdate),mj.mdate,j.mdate),av.type=21,iif(isnull(j.mdate),mj.mdate,j.mdate)) AS mdate,av.amount, switch(av.type=1,'SALE',av.type=31,'TRANSFER OUT',av.type=6,'PURCHASE',av.type=8,'TRANSFER IN', av.type=3,'CREDIT NOTE',av.type=11,'DEBIT NOTE',av.type=15,'MONEY RECEIPT',av.type=4,'VOUCHER', av.type=20,iif(isnull(j.mno),'MULTI JOURNAL','JOURNAL'),av.type=21,iif(isnull(j.mno),'MULTI JOURNAL','JOURNAL') ,true,'') AS TYPE1 From ((((((((( adjustvalue as av left join sale as s on s.invno=av.fromno) left join transferout as t on t.invno=av.fromno) left join purchase as p on p.sno=av.fromno) left join transferin as tin on tin.sno=av.fromno) left join credit as c on c.creditno=av.fromno) left join debit as d on d.creditno=av.fromno) left join [money] as m on m.mno=av.fromno) left join voucher as v on v.mno=av.fromno) left join journal as j on j.mno=av.fromno) left join mjournal as mj on mj.mno=av.fromno where av.tono='" & Replace(mColm, "'", "''") & "'"

            rs = P_Db.OpenRecordset(mSql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            mCheck = rs.RecordCount
            If rs.RecordCount > 0 Then
                ' Growth is the grid height plus 20, matching the shrink in the empty branches
                ' below.
                If Sk_FrmAdjustBill.grdPrevAdjDetail.Visible = False Then
                    Sk_FrmAdjustBill.grdPrevAdjDetail.Visible = True
                    Sk_FrmAdjustBill.Height = Sk_FrmAdjustBill.Height + Sk_FrmAdjustBill.grdPrevAdjDetail.Height + 20
                End If
                Sk_FrmAdjustBill.grdPrevAdjDetail.Clear()
                ' Starts with one spare data row below the two fixed header rows. The spare row is
                ' removed further down, so appending begins at index 2.
                grdPrevAdjDetail.Rows = 3
                grdPrevAdjDetail.Cols = 4
                grdPrevAdjDetail.FixedRows = 2
                grdPrevAdjDetail.FixedCols = 0

                Dim headArr As String
                ' All four cells hold identical text so that MergeRow on row 0 joins them into one
                ' title across the grid.
                headArr = "*PREV ADJ DETAIL(INV NO:" & mRow & ")*"
                grdPrevAdjDetail.set_TextMatrix(0, 0, headArr)
                grdPrevAdjDetail.set_TextMatrix(0, 1, headArr)
                grdPrevAdjDetail.set_TextMatrix(0, 2, headArr)
                grdPrevAdjDetail.set_TextMatrix(0, 3, headArr)
                grdPrevAdjDetail.MergeCells = 1 'flexMergeFree
                grdPrevAdjDetail.set_MergeRow(0, True)

                ' Widths are in twips. Alignment 1 is left-centre for both data and header cells
                ' of that column, while ADJ AMT keeps the default.
                grdPrevAdjDetail.set_TextMatrix(1, 0, "NO")
                grdPrevAdjDetail.set_ColWidth(0, 1800)
                grdPrevAdjDetail.set_ColAlignment(0, 1)
                grdPrevAdjDetail.set_ColAlignmentFixed(0, 1)

                grdPrevAdjDetail.set_TextMatrix(1, 1, "DATE")
                grdPrevAdjDetail.set_ColWidth(1, 1300)
                grdPrevAdjDetail.set_ColAlignment(1, 1)
                grdPrevAdjDetail.set_ColAlignmentFixed(1, 1)

                grdPrevAdjDetail.set_TextMatrix(1, 2, "ADJ AMT")
                grdPrevAdjDetail.set_ColWidth(2, 1500)

                grdPrevAdjDetail.set_TextMatrix(1, 3, "TYPE")
                grdPrevAdjDetail.set_ColWidth(3, 2800)
                grdPrevAdjDetail.set_ColAlignment(3, 1)
                grdPrevAdjDetail.set_ColAlignmentFixed(3, 1)

                ' Drops the spare row, leaving only the two header rows.
                grdPrevAdjDetail.Rows = grdPrevAdjDetail.Rows - 1
                ' Header cells are recoloured one by one with the fixed colours. Row 0 is also
                ' centred (alignment 4).
                For mSno = 0 To grdPrevAdjDetail.Cols - 1
                    grdPrevAdjDetail.Row = 0
                    grdPrevAdjDetail.Col = mSno
                    grdPrevAdjDetail.CellBackColor = grdPrevAdjDetail.BackColorFixed
                    grdPrevAdjDetail.CellForeColor = grdPrevAdjDetail.ForeColorFixed
                    grdPrevAdjDetail.CellAlignment = 4

                    grdPrevAdjDetail.Row = 1
                    grdPrevAdjDetail.Col = mSno
                    grdPrevAdjDetail.CellBackColor = grdPrevAdjDetail.BackColorFixed
                    grdPrevAdjDetail.CellForeColor = grdPrevAdjDetail.ForeColorFixed

                Next
                Dim mcureco As Integer
                mCheck = rs.RecordCount
                If rs.RecordCount > 0 Then
                    Do While rs.EOF = False
                        ' The current row count is the index of the row about to be added, so each
                        ' record lands just below the last.
                        mcureco = grdPrevAdjDetail.Rows
                        grdPrevAdjDetail.Rows = mcureco + 1

                        grdPrevAdjDetail.set_TextMatrix(mcureco, 0, IIf(IsDBNull(rs.Fields(0).Value), "", rs.Fields(0).Value))
                        grdPrevAdjDetail.set_TextMatrix(mcureco, 1, IIf(IsDBNull(rs.Fields(1).Value), "", rs.Fields(1).Value))
                        ' Amounts are shown with two decimals. For example, 1500 becomes
                        ' "1500.00", and null fields show as empty text.
                        grdPrevAdjDetail.set_TextMatrix(mcureco, 2, IIf(IsDBNull(rs.Fields(2).Value), "", Format(Val(rs.Fields(2).Value), "#######0.00")))
                        grdPrevAdjDetail.set_TextMatrix(mcureco, 3, IIf(IsDBNull(rs.Fields(3).Value), "", rs.Fields(3).Value))
                        rs.MoveNext()
                    Loop
                End If
                grdPrevAdjDetail.FixedRows = 2 ' stops scroll by setting head one row below
                Exit Function
            Else
                ' No adjustments exist for this code, so the grid is emptied and hidden and the
                ' form is shortened by the amount it was grown.
                Sk_FrmAdjustBill.grdPrevAdjDetail.Clear()
                If Sk_FrmAdjustBill.grdPrevAdjDetail.Visible = True Then
                    Sk_FrmAdjustBill.grdPrevAdjDetail.Visible = False
                    Sk_FrmAdjustBill.Height = Sk_FrmAdjustBill.Height - Sk_FrmAdjustBill.grdPrevAdjDetail.Height - 20
                End If

            End If
        Else

            ' A balance of zero or less skips the query and hides the grid the same way.
            Sk_FrmAdjustBill.grdPrevAdjDetail.Clear()
            If Sk_FrmAdjustBill.grdPrevAdjDetail.Visible = True Then
                Sk_FrmAdjustBill.grdPrevAdjDetail.Visible = False
                Sk_FrmAdjustBill.Height = Sk_FrmAdjustBill.Height - Sk_FrmAdjustBill.grdPrevAdjDetail.Height - 20
            End If

        End If
    End Function

End Module
