' Shows or hides a grid of earlier adjustments for the bill on the selected row of an adjustment
' grid, driven by the form's "show previous adjustment" checkbox. The form is late-bound, so its
' controls are reached by name at run time. When shown, the row's reference code has its prefix
' stripped and is used to query the adjustvalue table through the shared G_OleCon connection. Each
' matching source document is listed with its date, amount and a type label. The form's height is
' grown or shrunk to match whether the grid is visible.
Partial Module SK_ModAdjustBillOLE



    Public Function pmsShowPrevAdjustment_OLE(ByVal Sk_FrmAdjustBill As Object, ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal curRow As String, ByVal grdPrevAdjDetail As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal P_Db As Microsoft.Office.Interop.Access.Dao.Database)

        ' With Resume Next, any failing step (a bad row index, a missing control, a query error)
        ' is skipped silently and the following lines still run, so the form can end up only
        ' partly updated.
        On Error Resume Next

        Dim I As Integer
        Dim curCol As Integer
        Dim totRow As Integer
        Dim chkCnt As Integer
        Dim adjtype As Integer
        Dim adject As String = String.Empty
        Dim codeprint As String = String.Empty
        Dim totsales As String = String.Empty
        Dim tottransferin As String = String.Empty
        Dim tottransferout As String = String.Empty
        Dim refName As String = String.Empty
        Dim sqlstr As String = String.Empty
        Dim fldValue As String = String.Empty
        Dim billNo As String = String.Empty
        Dim newbilNo As String = String.Empty
        Dim v As Double = 0
        sqlstr = "0"
        Dim codestr As String = ""

        Dim rset As New DataTable
        Dim filladp As New OleDb.OleDbDataAdapter
        Dim YesPrev As Integer
        Dim stSql As String

        With Sk_FrmAdjustBill
            adjtype = Val(.txtType.Text)

            billNo = .txtcurno.Text

            ' The checkbox alone decides the path below; visibility is set here first and then
            ' adjusted again by each branch.
            If .chkShowPrevAdjustment.Checked = True Then

                YesPrev = 1
                .grdPrevAdjDetail.Visible = True
            Else
                .grdPrevAdjDetail.Visible = False
                YesPrev = 0
            End If
        End With

        ' Unchecked means the grid is emptied and the form returns to its fixed compact height of
        ' 356.
        If YesPrev = 0 Then
            Sk_FrmAdjustBill.grdPrevAdjDetail.Clear()
            Sk_FrmAdjustBill.Height = 356

            If Sk_FrmAdjustBill.grdPrevAdjDetail.Visible = True Then
                Sk_FrmAdjustBill.grdPrevAdjDetail.Visible = False
            End If
        Else
            ' 434 is the starting height for the expanded path; the branches below then add or
            ' subtract the grid height plus 20 on top of it.
            Sk_FrmAdjustBill.Height = 434

            Dim adjbillNo As Object
            ' Column 3 of the selected row gates the whole lookup; anything Val reads as zero or
            ' less, including non-numeric text, takes the hide branch.
            adjbillNo = P_Tgt.get_TextMatrix(CInt(curRow), 3)


            Dim prevrefno As Object

            refName = P_Tgt.get_TextMatrix(CInt(curRow), 0)

            codeprint = P_Tgt.get_TextMatrix(CInt(curRow), 0)

            prevrefno = P_Tgt.get_TextMatrix(CInt(curRow), 1)

            adject = String.Empty
            adject = ""
            Dim codesplit() As String

            ' The row code is split on "-" so its leading prefix can be rebuilt and removed,
            ' leaving the number that adjustvalue stores in tono.
            codesplit = Split(refName, "-", -1, vbBinaryCompare)

            ' Codes containing "O-" carry a two-part prefix, so "TO-IN-55" loses "TO-IN-" and
            ' becomes "55"; otherwise only the first part goes, so "S-123" becomes "123".
            If InStr(1, refName, "O-", vbBinaryCompare) > 0 Then
                adject = codesplit(0) & "-" & codesplit(1) & "-"
            Else
                adject = codesplit(0) & "-"
            End If

            ' Replace removes every occurrence of the prefix text, not only the leading one; a
            ' code with no "-" keeps its full text because the rebuilt prefix "code-" is never
            ' found.
            refName = Replace(refName, adject, "", 1, , vbBinaryCompare)

            If sqlstr = "" Then
                sqlstr = "0"
            End If
            Dim totvalue As String
            Dim rclb As DataTable
            Dim filladpb As OleDb.OleDbDataAdapter
            Dim sqlstrb As String
            Dim lctr As Integer

            totvalue = String.Empty
            rclb = New DataTable
            filladpb = New OleDb.OleDbDataAdapter

            sqlstrb = String.Empty


            If Val(adjbillNo) > 0 Then
                ' Access switch() maps each adjustvalue type code to the date column and label of
                ' its own source table, so one left-joined query covers every document kind. Types
                ' 20 and 21 fall back to mjournal when no journal row matches. Unknown types get a
                ' Null date and an empty label.
                stSql = " select distinct av.fromno, " _
                     & "switch(av.type=1,s.invdate," _
                     & "av.type=31,t.invdate," _
                     & "av.type=6,p.invdate," _
                     & "av.type=8,tin.invdate, " _
                     & "av.type=3,c.creditdate," _
                     & "av.type=11,d.creditdate," _
                     & "av.type=15,m.mdate," _
                     & "av.type=4,v.mdate, " _
                     & "av.type=20,iif(isnull(j.mdate),mj.mdate,j.mdate)," _
                     & "av.type=21,iif(isnull(j.mdate),mj.mdate,j.mdate)) AS mdate," _
                     & "av.amount, switch(av.type=1,'SALE'," _
                     & "av.type=31,'TRANSFER OUT'," _
                     & "av.type=6,'PURCHASE'," _
                     & "av.type=8,'TRANSFER IN', " _
                     & "av.type=3,'CREDIT NOTE'," _
                     & "av.type=11,'DEBIT NOTE'," _
                     & "av.type=15,'MONEY RECEIPT'," _
                     & "av.type=4,'VOUCHER', " _
                     & "av.type=20,iif(isnull(j.mno),'MULTI JOURNAL','JOURNAL')," _
                     & "av.type=21,iif(isnull(j.mno),'MULTI JOURNAL','JOURNAL') ,true,'') AS TYPE1 From " _
                     & "((((((((( adjustvalue as av left join sale as s on s.invno=av.fromno) " _
                     & "left join transferout as t on t.invno=av.fromno) " _
                     & "left join purchase as p on p.sno=av.fromno) " _
                     & "left join transferin as tin on tin.sno=av.fromno) " _
                     & "left join credit as c on c.creditno=av.fromno) " _
                     & "left join debit as d on d.creditno=av.fromno) " _
                     & "left join [money] as m on m.mno=av.fromno) " _
                     & "left join voucher as v on v.mno=av.fromno) " _
                     & "left join journal as j on j.mno=av.fromno) " _
                     & "left join mjournal as mj on mj.mno=av.fromno where av.tono=?"

                filladp = New OleDb.OleDbDataAdapter(stSql, G_OleCon)
                ' OleDb binds "?" by position, so this single value fills the av.tono placeholder.
                filladp.SelectCommand.Parameters.AddWithValue("?", refName)
                filladp.Fill(rclb)
                If rclb.Rows.Count > 0 Then

                    ' The form only grows when the grid was hidden, so repeated calls do not keep
                    ' adding the grid height.
                    If Sk_FrmAdjustBill.grdPrevAdjDetail.Visible = False Then
                        Sk_FrmAdjustBill.grdPrevAdjDetail.Visible = True
                        Sk_FrmAdjustBill.Height = Sk_FrmAdjustBill.Height + Sk_FrmAdjustBill.grdPrevAdjDetail.Height + 20
                    End If

                    Sk_FrmAdjustBill.grdPrevAdjDetail.Clear()

                    ' Rows starts at 3 with 2 fixed rows. Row 0 holds the title and row 1 the
                    ' headers; the spare row is dropped after formatting.
                    grdPrevAdjDetail.Rows = 3
                    grdPrevAdjDetail.Cols = 4
                    grdPrevAdjDetail.FixedRows = 2
                    grdPrevAdjDetail.FixedCols = 0

                    ' The same title goes into all four cells of row 0 so that free merging joins
                    ' them into one banner.
                    totvalue = "*PREV ADJ DETAIL(INV NO:" & codeprint & ")*"
                    grdPrevAdjDetail.set_TextMatrix(0, 0, totvalue)
                    grdPrevAdjDetail.set_TextMatrix(0, 1, totvalue)

                    grdPrevAdjDetail.set_TextMatrix(0, 2, totvalue)
                    grdPrevAdjDetail.set_TextMatrix(0, 3, totvalue)


                    grdPrevAdjDetail.MergeCells = MSHierarchicalFlexGridLib.MergeCellsSettings.flexMergeFree
                    grdPrevAdjDetail.set_MergeRow(0, True)


                    ' Alignment value 1 is left-centre; the amount column keeps the grid's default
                    ' alignment.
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

                    ' Removing the spare row leaves only the two fixed rows, so the loop below
                    ' appends data starting at row 2.
                    grdPrevAdjDetail.Rows = grdPrevAdjDetail.Rows - 1

                    ' Row and Col select each header cell in turn so the Cell* properties can
                    ' recolour it; row 0 is also centred (alignment 4).
                    For curCol = 0 To grdPrevAdjDetail.Cols - 1
                        grdPrevAdjDetail.Row = 0
                        grdPrevAdjDetail.Col = curCol
                        grdPrevAdjDetail.CellBackColor = grdPrevAdjDetail.BackColorFixed
                        grdPrevAdjDetail.CellForeColor = grdPrevAdjDetail.ForeColorFixed
                        grdPrevAdjDetail.CellAlignment = 4
                        grdPrevAdjDetail.Row = 1
                        grdPrevAdjDetail.Col = curCol
                        grdPrevAdjDetail.CellBackColor = grdPrevAdjDetail.BackColorFixed
                        grdPrevAdjDetail.CellForeColor = grdPrevAdjDetail.ForeColorFixed
                    Next


                    lctr = rclb.Rows.Count



                    I = 0
                    If lctr > 0 Then


                        Do While I < lctr

                            ' The current row count is the index of the row about to be added, so
                            ' each pass grows the grid by one and fills that new last row.
                            chkCnt = grdPrevAdjDetail.Rows
                            grdPrevAdjDetail.Rows = chkCnt + 1
                            grdPrevAdjDetail.set_TextMatrix(chkCnt, 0, IIf(IsDBNull(rclb.Rows(I).Item(0)), "", rclb.Rows(I).Item(0).ToString))
                            grdPrevAdjDetail.set_TextMatrix(chkCnt, 1, IIf(IsDBNull(rclb.Rows(I).Item(1)), "", rclb.Rows(I).Item(1).ToString))

                            ' Amounts are reformatted to two decimals, so 1234.5 shows as
                            ' "1234.50"; a Null cell shows blank.
                            grdPrevAdjDetail.set_TextMatrix(chkCnt, 2, IIf(IsDBNull(rclb.Rows(I).Item(2)), "", Format(Val(rclb.Rows(I).Item(2).ToString), "#######0.00")))
                            grdPrevAdjDetail.set_TextMatrix(chkCnt, 3, IIf(IsDBNull(rclb.Rows(I).Item(3)), "", rclb.Rows(I).Item(3).ToString))

                            I = I + 1
                        Loop
                    End If

                    ' FixedRows is set again after the rows were rebuilt, so the two header rows
                    ' stay fixed above the data.
                    grdPrevAdjDetail.FixedRows = 2
                Else
                    ' No earlier adjustments: clear and hide the grid, and take back the grid
                    ' height plus 20 only if it was showing.
                    Sk_FrmAdjustBill.grdPrevAdjDetail.Clear()
                    If Sk_FrmAdjustBill.grdPrevAdjDetail.Visible = True Then
                        Sk_FrmAdjustBill.grdPrevAdjDetail.Visible = False
                        Sk_FrmAdjustBill.Height = Sk_FrmAdjustBill.Height - Sk_FrmAdjustBill.grdPrevAdjDetail.Height - 20
                    End If
                End If
            Else

                ' The same hide-and-shrink step applies when the selected row has no positive
                ' value in column 3.
                Sk_FrmAdjustBill.grdPrevAdjDetail.Clear()

                If Sk_FrmAdjustBill.grdPrevAdjDetail.Visible = True Then
                    Sk_FrmAdjustBill.grdPrevAdjDetail.Visible = False
                    Sk_FrmAdjustBill.Height = Sk_FrmAdjustBill.Height - Sk_FrmAdjustBill.grdPrevAdjDetail.Height - 20
                End If

            End If
        End If
    End Function

End Module
