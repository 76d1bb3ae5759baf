''' <summary>
''' Builds a pop-up panel for entering one product's quantity split across several units, and keeps
''' those entries in a caller-owned DataTable (dtMUnit) that is later written to the detail-variety
''' tables and netted against stockVariety. The load methods build one text-box column per unit of
''' unitNo, named "_" plus its unitNameNo, with the current stock shown in each header. The panel's
''' txtQty, txtFree and txtMRpl hold the entries as "unitNameNo=value" pieces joined by ":" for QFR
''' "Q", "F" and "R". dmAddMultiUnit turns those strings into dtMUnit rows, dmAddUpMultiUnitList
''' moves rows back into the panel for editing, and the accept, delete and read methods move rows
''' between dtMUnit and the database. lblPno1, lblBatchNo and Tag on the panel carry state between
''' calls: a matching product and batch reuses the built columns, and Tag holds the QFR of the last
''' load.
''' </summary>
Public Class pmsClsMultiUnit_UC

    ''' <summary>
    ''' Fills frmMUnit for one product and batch and shows it modally, then copies the panel's
    ''' txtTotalQty into the caller's txtQty. The panel is rebuilt only when pno1 or batchNo differs
    ''' from what lblPno1 and lblBatchNo recorded on the last build. Otherwise the existing columns
    ''' and entered values are shown again as they are. The function declares no return type and
    ''' returns no value on any path.
    ''' </summary>
    Public Function dmLoadMultiUnitPanel(ByRef txtQty As TextBox, ByRef CallingObject As Object, ByRef frmMUnit As Object, ByVal unitNo As Integer, ByVal pno1 As Long, ByVal batchNo As String, ByRef dtMUnit As DataTable, Optional ByVal keepHide As Boolean = False, Optional ByVal pack As String = "")
        Dim strsql As String = String.Empty
        Dim dtProductMUnit As New DataTable
        Dim ds As DataSet
        Dim da As OleDb.OleDbDataAdapter
        ' Val turns the label text back into a number, so a label of "1204" matches pno1 1204. The
        ' batch must match exactly, including case and spacing, or the whole panel is rebuilt and
        ' any typed values are lost.
        If (Val(frmMUnit.lblPno1.Text) = pno1 And frmMUnit.lblBatchNo.Text = batchNo) Then
            frmMUnit.DG.Focus()
            frmMUnit.dg.ClearSelection()
            ' Item takes column first, then row. Column 1 is the first unit column, because column
            ' 0 is the frozen TP label column, and row 2 is the "Value:" row, the only row left
            ' visible for typing.
            frmMUnit.dg.CurrentCell = frmMUnit.dg.Item(1, 2)
            frmMUnit.dg.FirstDisplayedScrollingColumnIndex = 1
            ' showDialog blocks until the panel closes, so the next line reads the total only
            ' after the user has finished entering values.
            frmMUnit.showDialog()
            txtQty.Text = frmMUnit.txtTotalQty.Text
        Else
            Dim Qty As String = String.Empty
            Dim dtMUnitValue As New DataTable
            ' Reads the unit definitions for unitNo, one row per unit, ordered by unitPos. That
            ' order fixes the order of the panel columns. The left join keeps a unit detail row
            ' even when it has no UnitName match, in which case its header shows only the stock
            ' figure. unitNo is an Integer, so it is inserted into the SQL as plain digits.
            strsql = "select A.unitNameNo,B.unitname,A.factor,A.factorValue,A.primaryUnit,A.batchFactor,A.packFactor from  " & _
            "((UnitDetail as A left join UnitName as B on A.UnitNameNo=B.Sno) inner join unit as C on C.unitno=A.unitno) " & _
            "where C.unitno=" & unitNo & " order by A.unitPos "
            da = New OleDb.OleDbDataAdapter(strsql, ADOStrcnn)

            Try
                ' When no unit rows come back, the method leaves before touching the panel, so the
                ' previous columns stay. If Fill throws, the empty Catch lets the method carry on
                ' with an empty table: the panel is cleared, gets only the TP column, and is never
                ' shown.
                da.Fill(dtProductMUnit)
                If dtProductMUnit.Rows.Count = 0 Then Exit Function
            Catch ex As Exception
            End Try
            Dim dtcol As New DataGridViewTextBoxColumn
            ' Any pending edit is ended before the rows and columns are cleared, so a half-typed
            ' cell is not committed into the rebuilt layout. Errors here are ignored.
            Try
                frmMUnit.dg.EndEdit()
                frmMUnit.dg.Rows.Clear()
                frmMUnit.dg.Columns.Clear()
            Catch ex As Exception
            End Try

            frmMUnit.txtTotalQty.Clear()

            ' Column 0, TP, holds the row captions. It is frozen and read-only, so it stays in
            ' view while unit columns scroll. Because it is first, each unit i from the unit query
            ' lands in column i + 1.
            dtcol = New DataGridViewTextBoxColumn
            dtcol.Name = "TP"
            dtcol.HeaderText = ""
            dtcol.Width = 100
            dtcol.ReadOnly = True
            dtcol.Resizable = DataGridViewTriState.False
            dtcol.Frozen = True
            dtcol.SortMode = DataGridViewColumnSortMode.NotSortable
            frmMUnit.dg.Columns.Add(dtcol)
            If dtProductMUnit.Rows.Count > 0 Then
                ' Fetches the current stock for this product and batch. Stock columns [1] to [30]
                ' are named by unitNameNo, which is how each unit column finds its own stock
                ' figure. A Nothing batchNo is sent as an empty string through the positional ?
                ' parameter.
                strsql = "select [1],[2],[3],[4],[5],[6],[7],[8],[9],[10],[11],[12],[13],[14],[15],[16],[17],[18],[19],[20],[21],[22],[23],[24],[25],[26],[27],[28],[29],[30]" & _
                " from stockvariety where pno1=" & pno1 & " And batchno=?"
                da = New OleDb.OleDbDataAdapter(strsql, ADOStrcnn4)
                da.SelectCommand.Parameters.AddWithValue("?", If(batchNo, ""))
                da.Fill(dtMUnitValue)

                Dim dblValue As Double = 0
                For i As Integer = 0 To dtProductMUnit.Rows.Count - 1

                    dblValue = 0

                    If dtMUnitValue.Rows.Count > 0 Then
                        ' Looks up the stock column whose name equals this unit's unitNameNo. For
                        ' example, unitNameNo 2 reads stock column "2". Only the first stock row
                        ' is used, and the value stays 0 when the product has no stock row for the
                        ' batch.
                        dblValue = dtMUnitValue.Rows(0).Item(dtProductMUnit.Rows(i).Item("unitNameNo").ToString)
                    End If
                    dtcol = New DataGridViewTextBoxColumn
                    ' The "_" prefix turns unitNameNo 2 into column name "_2". Other methods rely
                    ' on this: dmLoadMultiUnitPanelForRetail prefixes "_" to a key to find its
                    ' cell, and dmAddUpMultiUnitList strips "_" to get back the dtMUnit column
                    ' name.
                    dtcol.Name = "_" & dtProductMUnit.Rows(i).Item("unitNameNo").ToString
                    ' The header shows the unit name with its stock in brackets. For example,
                    ' unitname "Box" with stock 14 gives "Box (14)".
                    dtcol.HeaderText = dtProductMUnit.Rows(i).Item("unitname").ToString & " (" & dblValue & ")"
                    dtcol.Width = 80
                    dtcol.SortMode = DataGridViewColumnSortMode.NotSortable
                    frmMUnit.dg.Columns.Add(dtcol)
                Next

                ' Adds five rows with fixed roles: row 0 holds factor, row 1 factorValue, row 2
                ' the values the user types, row 3 batchFactor and row 4 packFactor. Code
                ' throughout this class addresses these rows by index, so their order must not
                ' change.
                frmMUnit.dg.Rows.Add(5)
                frmMUnit.dg.Rows(0).Cells("TP").Value = "Unit Factor:"
                frmMUnit.dg.Rows(1).Cells("TP").Value = "Unit Value:"
                frmMUnit.dg.Rows(2).Cells("TP").Value = "Value:"
                frmMUnit.dg.Rows(3).Cells("TP").Value = "batch Factor:"
                frmMUnit.dg.Rows(4).Cells("TP").Value = "pack Factor:"

                Dim blnBatchFactor As Boolean = False
                Dim blnPackFactor As Boolean = False
                ' Copies each unit's factors into its own column, offset by one because of the TP
                ' column. While doing so it records whether any unit carries a batchFactor or a
                ' packFactor.
                For i As Integer = 0 To dtProductMUnit.Rows.Count - 1
                    frmMUnit.dg.Rows(0).Cells(i + 1).Value = dtProductMUnit.Rows(i).Item("factor").ToString
                    frmMUnit.dg.Rows(1).Cells(i + 1).Value = dtProductMUnit.Rows(i).Item("factorValue").ToString
                    frmMUnit.dg.Rows(3).Cells(i + 1).Value = dtProductMUnit.Rows(i).Item("batchFactor").ToString
                    frmMUnit.dg.Rows(4).Cells(i + 1).Value = dtProductMUnit.Rows(i).Item("packFactor").ToString

                    If dtProductMUnit.Rows(i).Item("batchFactor").ToString <> "" Then
                        blnBatchFactor = True
                    End If

                    If dtProductMUnit.Rows(i).Item("packFactor").ToString <> "" Then
                        blnPackFactor = True
                    End If

                    ' The unit flagged primaryUnit = 1 has its unitNameNo kept in lblPrimaryUnit.
                    ' If several units carry the flag, the last one in unitPos order wins.
                    If dtProductMUnit.Rows(i).Item("primaryUnit") = 1 Then
                        frmMUnit.lblPrimaryUnit.Text = dtProductMUnit.Rows(i).Item("unitNameNo").ToString
                    End If
                Next

                ' The pack check runs after the batch check, so when both kinds of factor exist,
                ' lblFactor ends up reading "Pack Factor."
                If blnBatchFactor Then
                    frmMUnit.chkBatchFactor.Checked = True
                    frmMUnit.lblFactor.Text = batchName() & " Factor."
                End If

                If blnPackFactor Then
                    frmMUnit.chkUsePackFactor.Checked = True
                    frmMUnit.lblFactor.Text = "Pack Factor."
                End If

                ' Rows 0, 1, 3 and 4 are hidden so that only the "Value:" row shows. They still
                ' hold their factors for whatever reads them from the panel.
                frmMUnit.dg.Rows(0).ReadOnly = True
                frmMUnit.dg.Rows(1).ReadOnly = True
                frmMUnit.dg.Rows(0).Visible = False
                frmMUnit.dg.Rows(1).Visible = False
                frmMUnit.dg.Rows(3).Visible = False
                frmMUnit.dg.Rows(4).Visible = False

                ' Records which product and batch the panel was built for. The next call with the
                ' same pair takes the reuse branch instead of querying again.
                frmMUnit.lblPno1.Text = pno1
                frmMUnit.lblBatchNo.Text = batchNo
                frmMUnit.txtPack.Text = pack
                Dim point As New Point
                ' Places the panel at the point pmsObjectClientLocation returns for the calling
                ' control.
                point = pmsObjectClientLocation(CallingObject)
                frmMUnit.Location = point
                frmMUnit.DG.Focus()
                frmMUnit.dg.ClearSelection()
                frmMUnit.dg.CurrentCell = frmMUnit.dg.Item(1, 2)
                ' Sets a fixed size of 485 by 188.
                frmMUnit.height = 188
                frmMUnit.width = 485
                ' With keepHide True the panel is built and positioned but not shown, and the
                ' caller's txtQty is left unchanged.
                If keepHide = False Then
                    frmMUnit.showDialog()
                    txtQty.Text = frmMUnit.txtTotalQty.Text
                End If
            End If

        End If

    End Function
    ''' <summary>
    ''' Retail variant of the loader. It shows frmMUnit without blocking and returns "Y" when the
    ''' panel is shown, or "N" when unitNo has no unit rows. If the unit query throws, no branch
    ''' returns, so the result is Nothing. It also records the next, previous and quantity control
    ''' names on the panel, and it chooses between a compact layout and a full layout depending on
    ''' whether any unit has a pack factor.
    ''' </summary>
    Public Function dmLoadMultiUnitPanelForRetail(ByRef txtQty As TextBox, ByRef CallingObject As Object, ByRef frmMUnit As pmsUCMultiUnit, ByVal unitNo As Integer, ByVal pno1 As Long, ByVal batchNo As String, ByRef dtMUnit As DataTable, Optional ByVal keepHide As Boolean = False, Optional ByVal pack As String = "", Optional ByVal focusControl As Object = Nothing, Optional ByVal prevBoxName As String = "", Optional ByVal qtyBox As String = "", Optional ByVal QFR As String = "Q", Optional ByRef FullBoxCallingObj As Object = Nothing) As String
        Dim strsql As String = String.Empty
        Dim dtProductMUnit As New DataTable
        Dim ds As DataSet
        Dim da As OleDb.OleDbDataAdapter
        Dim x As String = "N"

        ' Tag holds the QFR of the previous load. Moving from, say, "Q" to "F" blanks every row 2
        ' entry cell and resets its Tag to "0", so that quantity values do not show up as free
        ' values.
        If QFR <> Convert.ToString(frmMUnit.Tag) Then
            If frmMUnit.dg.ColumnCount > 0 Then
                For i As Integer = 1 To frmMUnit.dg.Columns.Count - 1
                    frmMUnit.dg.Rows(2).Cells(i).Value = ""
                    frmMUnit.dg.Rows(2).Cells(i).Tag = "0"
                Next
            End If
        End If

        ' Tag is stored before the reuse test, so it reflects this call even when the panel is
        ' rebuilt.
        frmMUnit.Tag = QFR
        ' The labels carry control names for the panel's own navigation. focusControl is turned
        ' into text with ToString.
        frmMUnit.lblNextControl.Text = focusControl.ToString
        frmMUnit.lblPrevControl.Text = prevBoxName
        frmMUnit.lblQtyControl.Text = qtyBox
        ' Same product and batch as the last build: the existing columns are reused and only the
        ' entry row, the position and the focus are refreshed.
        If Val(frmMUnit.lblPno1.Text) = pno1 And frmMUnit.lblBatchNo.Text = batchNo Then
            frmMUnit.DG.Focus()
            frmMUnit.dg.ClearSelection()

            If frmMUnit.lblQtyControl.Text.ToUpper <> qtyBox.ToString.ToUpper Then
                Dim rplData() As String
                ' Picks the stored string that matches the requested QFR: txtQty for "Q", txtFree
                ' for "F" and txtMRpl for "R". A string is used only when it is non-empty and
                ' contains ":". Otherwise the array stays Nothing and nothing is written back to
                ' the panel.
                If frmMUnit.txtQty.Text <> "" And frmMUnit.txtQty.Text.Contains(":") And QFR = "Q" Then
                    rplData = Split(frmMUnit.txtQty.Text, ":")
                ElseIf frmMUnit.txtFree.Text <> "" And frmMUnit.txtFree.Text.Contains(":") And QFR = "F" Then
                    rplData = Split(frmMUnit.txtFree.Text, ":")
                ElseIf frmMUnit.txtMRpl.Text <> "" And frmMUnit.txtMRpl.Text.Contains(":") And QFR = "R" Then
                    rplData = Split(frmMUnit.txtMRpl.Text, ":")
                End If
                If Not rplData Is Nothing Then
                    If rplData.Length > 0 Then
                        Dim value As String
                        ' Each piece has the form "key=value" and is written into the row 2 cell
                        ' of column "_key". For example, ":3=2:5=1" splits into "", "3=2" and
                        ' "5=1". The empty first piece is skipped, cell "_3" gets "2" and cell
                        ' "_5" gets "1".
                        For Each value In rplData
                            If value.Trim = "" Then Continue For
                            frmMUnit.DG.Rows(2).Cells.Item("_" & Split(value, "=").GetValue(0)).Value = Split(value, "=").GetValue(1)
                        Next
                    End If
                End If
                frmMUnit.dg.EndEdit()
            End If
            ' The panel opens just below a control. It is the full-box control when one is given
            ' and chkRetail is unchecked, and the calling control otherwise. Top is the control's
            ' top plus its parent's top plus its height: top 40, parent top 100 and height 20 give
            ' 160. Members are reached late-bound, so both objects must expose top, left, height
            ' and parent.
            If FullBoxCallingObj IsNot Nothing And Not frmMUnit.chkRetail.Checked Then
                frmMUnit.Top = FullBoxCallingObj.top + FullBoxCallingObj.parent.top + FullBoxCallingObj.height
                frmMUnit.Left = FullBoxCallingObj.left + FullBoxCallingObj.parent.left
            Else
                frmMUnit.Top = CallingObject.top + CallingObject.parent.top + CallingObject.height
                frmMUnit.Left = CallingObject.left + CallingObject.parent.left
            End If

            frmMUnit.dg.FirstDisplayedScrollingColumnIndex = 1
            frmMUnit.dg.EndEdit(DataGridViewDataErrorContexts.Commit)
            ' Show does not block, unlike showDialog in dmLoadMultiUnitPanel. The method returns
            ' at once, and the typed values are collected later by dmAddMultiUnit.
            frmMUnit.Show()
            frmMUnit.dg.Focus()
            frmMUnit.dg.CurrentCell = frmMUnit.dg.Item(1, 2)
            frmMUnit.BringToFront()
            x = "Y"
            Return x
        Else
            ' The three check boxes are cleared before the rebuild, so flags from the previous
            ' product cannot carry over. Only the factors found for this unitNo set them again.
            frmMUnit.chkBatchFactor.Checked = False
            frmMUnit.chkUsePackFactor.Checked = False
            frmMUnit.chkRetail.Checked = False

            Dim Qty As String = String.Empty
            Dim dtMUnitValue As New DataTable
            strsql = "select A.unitNameNo,B.unitname,A.factor,A.factorValue,A.primaryUnit,A.batchFactor,A.packFactor from  " & _
            "((UnitDetail as A left join UnitName as B on A.UnitNameNo=B.Sno) inner join unit as C on C.unitno=A.unitno) " & _
            "where C.unitno=" & unitNo & " order by A.unitPos "
            da = New OleDb.OleDbDataAdapter(strsql, ADOStrcnn)

            Try
                da.Fill(dtProductMUnit)
                If dtProductMUnit.Rows.Count = 0 Then
                    Return "N"
                End If
            Catch ex As Exception
            End Try
            Dim dtcol As New DataGridViewTextBoxColumn
            Try
                frmMUnit.dg.EndEdit()
                frmMUnit.dg.Rows.Clear()
                frmMUnit.dg.Columns.Clear()
                ' The stored Q, F and R strings belong to the previous product, so they are
                ' emptied together with the columns.
                frmMUnit.txtQty.Text = ""
                frmMUnit.txtFree.Text = ""
                frmMUnit.txtMRpl.Text = ""
            Catch ex As Exception
            End Try

            frmMUnit.txtTotalQty.Clear()

            dtcol = New DataGridViewTextBoxColumn
            dtcol.Name = "TP"
            dtcol.HeaderText = ""
            dtcol.Width = 100
            dtcol.ReadOnly = True
            dtcol.Resizable = DataGridViewTriState.False
            dtcol.Frozen = True
            dtcol.SortMode = DataGridViewColumnSortMode.NotSortable
            frmMUnit.dg.Columns.Add(dtcol)
            If dtProductMUnit.Rows.Count > 0 Then
                strsql = "select [1],[2],[3],[4],[5],[6],[7],[8],[9],[10],[11],[12],[13],[14],[15],[16],[17],[18],[19],[20],[21],[22],[23],[24],[25],[26],[27],[28],[29],[30]" & _
                " from stockvariety where pno1=" & pno1 & " And batchno=?"
                da = New OleDb.OleDbDataAdapter(strsql, ADOStrcnn4)
                da.SelectCommand.Parameters.AddWithValue("?", If(batchNo, ""))
                da.Fill(dtMUnitValue)

                Dim dblValue As Double = 0
                For i As Integer = 0 To dtProductMUnit.Rows.Count - 1

                    dblValue = 0

                    If dtMUnitValue.Rows.Count > 0 Then
                        dblValue = dtMUnitValue.Rows(0).Item(dtProductMUnit.Rows(i).Item("unitNameNo").ToString)
                    End If
                    dtcol = New DataGridViewTextBoxColumn
                    dtcol.Name = "_" & dtProductMUnit.Rows(i).Item("unitNameNo").ToString
                    dtcol.HeaderText = dtProductMUnit.Rows(i).Item("unitname").ToString & " (" & dblValue & ")"
                    ' Tag keeps the bare unit name without the stock figure. dmAddMultiUnit later
                    ' copies it back into HeaderText, which removes the " (stock)" suffix.
                    dtcol.Tag = dtProductMUnit.Rows(i).Item("unitname").ToString
                    ' The width scales with the header length at 9.6 per character. For example,
                    ' "Box (14)" has 8 characters, giving 76.8, which CInt rounds to 77.
                    dtcol.Width = CInt(dtcol.HeaderText.Length * 9.6)
                    dtcol.SortMode = DataGridViewColumnSortMode.NotSortable
                    frmMUnit.dg.Columns.Add(dtcol)
                Next
                ' A failure to add the five rows is reported in a message box. The method then
                ' goes on to fill those rows.
                Try
                    frmMUnit.dg.Rows.Add(5)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
                frmMUnit.dg.Rows(0).Cells("TP").Value = "Unit Factor:"
                frmMUnit.dg.Rows(1).Cells("TP").Value = "Unit Value:"
                frmMUnit.dg.Rows(2).Cells("TP").Value = "Value:"
                frmMUnit.dg.Rows(3).Cells("TP").Value = "batch Factor:"
                frmMUnit.dg.Rows(4).Cells("TP").Value = "pack Factor:"

                Dim blnBatchFactor As Boolean = False
                Dim blnPackFactor As Boolean = False
                For i As Integer = 0 To dtProductMUnit.Rows.Count - 1
                    frmMUnit.dg.Rows(0).Cells(i + 1).Value = dtProductMUnit.Rows(i).Item("factor").ToString
                    frmMUnit.dg.Rows(1).Cells(i + 1).Value = dtProductMUnit.Rows(i).Item("factorValue").ToString
                    frmMUnit.dg.Rows(3).Cells(i + 1).Value = dtProductMUnit.Rows(i).Item("batchFactor").ToString
                    frmMUnit.dg.Rows(4).Cells(i + 1).Value = dtProductMUnit.Rows(i).Item("packFactor").ToString

                    If dtProductMUnit.Rows(i).Item("batchFactor").ToString <> "" Then
                        blnBatchFactor = True
                    End If

                    If dtProductMUnit.Rows(i).Item("packFactor").ToString <> "" Then
                        blnPackFactor = True
                    End If

                    If dtProductMUnit.Rows(i).Item("primaryUnit") = 1 Then
                        frmMUnit.lblPrimaryUnit.Text = dtProductMUnit.Rows(i).Item("unitNameNo").ToString
                    End If
                Next
                ' Retail detection: when any unit has a packFactor, the row 4 cells are scanned in
                ' order, and the first blank one checks chkRetail. For example, pack factors "10"
                ' and "" check it. A cell whose value is Nothing is skipped rather than counted as
                ' blank.
                If blnPackFactor Then
                    For pkfactorIndex As Integer = 1 To frmMUnit.dg.Columns.Count - 1
                        If frmMUnit.dg.Rows(4).Cells(pkfactorIndex).Value IsNot Nothing Then
                            If frmMUnit.dg.Rows(4).Cells(pkfactorIndex).Value.ToString.Trim = "" Then
                                frmMUnit.chkRetail.Checked = True
                                Exit For
                            End If
                        End If
                    Next
                End If
                ' The keepHide argument is overwritten here. It ends up True when no unit has a
                ' pack factor and False when any unit does, and from here on it only chooses the
                ' position and layout.
                keepHide = True
                If blnBatchFactor Then
                    frmMUnit.chkBatchFactor.Checked = True
                    frmMUnit.lblFactor.Text = batchName() & " Factor."
                End If

                If blnPackFactor Then
                    frmMUnit.chkUsePackFactor.Checked = True
                    frmMUnit.lblFactor.Text = "Pack Factor."
                    keepHide = False
                End If
                frmMUnit.dg.Rows(0).ReadOnly = True
                frmMUnit.dg.Rows(1).ReadOnly = True
                frmMUnit.dg.Rows(0).Visible = False
                frmMUnit.dg.Rows(1).Visible = False
                frmMUnit.dg.Rows(3).Visible = False
                frmMUnit.dg.Rows(4).Visible = False

                frmMUnit.lblPno1.Text = pno1
                frmMUnit.lblBatchNo.Text = batchNo
                frmMUnit.txtPack.Text = pack

                ' Without pack factors, the full-box control decides the position whenever it is
                ' supplied. With pack factors, the calling control is always used.
                If FullBoxCallingObj IsNot Nothing And keepHide Then
                    frmMUnit.Top = FullBoxCallingObj.top + FullBoxCallingObj.parent.top + FullBoxCallingObj.height
                    frmMUnit.Left = FullBoxCallingObj.left + FullBoxCallingObj.parent.left
                Else
                    frmMUnit.Top = CallingObject.top + CallingObject.parent.top + CallingObject.height
                    frmMUnit.Left = CallingObject.left + CallingObject.parent.left
                End If
                frmMUnit.DG.Focus()

                frmMUnit.dg.ClearSelection()
                frmMUnit.dg.CurrentCell = frmMUnit.dg.Item(1, 2)
                ' Pack-factor layout: the header panel, footer panel, expand label and TP column
                ' are hidden, and the window shrinks to 270 wide and to the entry area's 45 plus
                ' 1, which is 46 high, so only the entry row shows.
                If (Not keepHide) Then
                    frmMUnit.pnlHead.Visible = False
                    frmMUnit.pnlFooter.Visible = False
                    frmMUnit.lblExpand.Visible = False
                    frmMUnit.dg.Height = 45

                    frmMUnit.dg.Columns.Item("TP").Visible = False
                    frmMUnit.Height = frmMUnit.dg.Height + 1
                    frmMUnit.Width = 270
                    frmMUnit.dg.Top = 1

                    frmMUnit.dg.ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(255, 224, 192)
                Else
                    frmMUnit.Width = 546
                    frmMUnit.Height = 126
                    frmMUnit.dg.Height = 45
                    frmMUnit.pnlHead.Visible = True
                    frmMUnit.pnlFooter.Visible = True
                    frmMUnit.lblExpand.Visible = True

                    frmMUnit.dg.Columns.Item("TP").Visible = True
                    frmMUnit.dg.Top = 26
                End If
                ' The panel is shown in both layouts. In this method keepHide never suppresses
                ' showing.
                frmMUnit.Show()
                frmMUnit.BringToFront()
                frmMUnit.dg.Focus()
                frmMUnit.dg.CurrentCell = frmMUnit.dg.Item(1, 2)
                x = "Y"
                Return x

            End If

        End If

    End Function
    ''' <summary>
    ''' Turns the panel's stored txtQty, txtFree and txtMRpl strings into new dtMUnit rows for pno1,
    ''' batchNo and ProdPos, one row per non-empty string. It then resets the panel so that the next
    ''' load rebuilds it. With chkRetail checked and all three strings empty it returns before the
    ''' reset. Without chkRetail, empty strings add no rows but the reset still runs.
    ''' </summary>
    Public Function dmAddMultiUnit(ByRef frmMUnit As pmsUCMultiUnit, ByRef dtMUnit As DataTable, ByVal pno1 As Long, ByVal batchNo As String, ByVal ProdPos As Integer, Optional ByVal pack2 As String = "", Optional ByVal QFR As String = "Q")
        If (frmMUnit.chkRetail.Checked) Then
            If frmMUnit.txtQty.Text = "" And frmMUnit.txtFree.Text = "" And frmMUnit.txtMRpl.Text = "" Then Exit Function
        End If
        Dim dr As DataRow
        Dim qty As String = String.Empty
        ' Creates the row layout on first use: the key columns at ordinals 0 to 4, unit columns
        ' "1" to "30" at ordinals 5 to 34, and unitType last. The non-zero check below starts at
        ' ordinal 5 for this reason, and the unit columns are named so that the "key" part of each
        ' stored piece is a column name.
        If dtMUnit.Columns.Count = 0 Then
            dtMUnit.Columns.Add("pno1", System.Type.GetType("System.Int32"))
            dtMUnit.Columns.Add("batchno", System.Type.GetType("System.String"))
            dtMUnit.Columns.Add("productPos", System.Type.GetType("System.Int32"))
            dtMUnit.Columns.Add("pack2", System.Type.GetType("System.Int32"))
            dtMUnit.Columns.Add("QFR", System.Type.GetType("System.String"))

            dtMUnit.Columns.Add("1", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("2", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("3", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("4", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("5", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("6", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("7", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("8", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("9", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("10", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("11", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("12", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("13", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("14", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("15", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("16", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("17", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("18", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("19", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("20", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("21", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("22", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("23", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("24", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("25", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("26", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("27", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("28", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("29", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("30", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("unitType", System.Type.GetType("System.String"))
        End If
        Dim IsZero As Boolean = False
        Dim ValuesIn As Integer = 0
        ' Passes 0, 1 and 2 handle Q, F and R in that order. A pass is skipped when its text box
        ' is empty, so at most three rows are added per call.
        For ValuesIn = 0 To 2
            If (frmMUnit.txtQty.Text <> "" And ValuesIn = 0) OrElse _
                (frmMUnit.txtFree.Text <> "" And ValuesIn = 1) OrElse _
                (frmMUnit.txtMRpl.Text <> "" And ValuesIn = 2) Then
            Else
                Continue For
            End If

            dr = dtMUnit.NewRow
            dr.Item("pno1") = pno1
            dr.Item("batchno") = batchNo
            dr.Item("productPos") = ProdPos
            If frmMUnit.chkRetail.Checked Then
                dr.Item("unitType") = "R"
            Else
                dr.Item("unitType") = ""
            End If
            ' Only a pack text with exactly one uppercase "X" is used. "1 X 10" gives "10", which
            ' goes into the Int32 pack2 column. Any other text leaves pack2 as DBNull, which later
            ' reads as 0 through Val.
            If pack2 <> "" Then
                If Split(pack2, "X").Length = 2 Then
                    dr("pack2") = Split(pack2, "X").GetValue(1).ToString.Trim
                End If
            End If

            If frmMUnit.txtQty.Text <> "" And ValuesIn = 0 Then
                Dim rplData() As String = Split(frmMUnit.txtQty.Text, ":")
                If Not rplData Is Nothing Then
                    If rplData.Length > 0 Then
                        Dim value As String
                        For Each value In rplData
                            If value.Trim = "" Then Continue For
                            ' The key before "=" is taken as the column name, so "3=2" puts 2 into
                            ' column "3". The DataRow converts the string to Decimal, so a piece
                            ' whose key is not a column name, or whose value is not numeric,
                            ' throws.
                            dr(Split(value, "=").GetValue(0)) = Split(value, "=").GetValue(1)
                        Next
                    End If
                End If
                dr.Item("QFR") = "Q"
            End If

            If frmMUnit.txtFree.Text <> "" And ValuesIn = 1 Then
                Dim rplData() As String = Split(frmMUnit.txtFree.Text, ":")
                If Not rplData Is Nothing Then
                    If rplData.Length > 0 Then
                        Dim value As String
                        For Each value In rplData
                            If value.Trim = "" Then Continue For
                            dr(Split(value, "=").GetValue(0)) = Split(value, "=").GetValue(1)
                        Next
                    End If
                    dr.Item("QFR") = "F"
                End If
            End If

            If frmMUnit.txtMRpl.Text <> "" And ValuesIn = 2 Then
                Dim rplData() As String = Split(frmMUnit.txtMRpl.Text, ":")
                If Not rplData Is Nothing Then
                    If rplData.Length > 0 Then
                        Dim value As String
                        For Each value In rplData
                            If value.Trim = "" Then Continue For
                            dr(Split(value, "=").GetValue(0)) = Split(value, "=").GetValue(1)
                        Next
                    End If
                    dr.Item("QFR") = "R"
                End If
            End If

            ' IsZero becomes True as soon as any column from ordinal 5 onward holds a non-zero
            ' value, and only then is the row added. An entry such as ":3=0" therefore adds
            ' nothing. Empty cells give "" through ToString, which Val reads as 0.
            IsZero = False
            For j As Integer = 5 To dtMUnit.Columns.Count - 1
                If Val(dr(j).ToString) <> "0" Then
                    IsZero = True
                    Exit For
                End If
            Next

            If IsZero Then dtMUnit.Rows.Add(dr)

        Next
        ' After rows are taken, the stored strings and the entry cells are blanked and Tag goes
        ' back to "Q", so the next product starts with nothing typed.
        frmMUnit.txtFree.Text = ""
        frmMUnit.txtQty.Text = ""
        frmMUnit.txtMRpl.Text = ""
        frmMUnit.Tag = "Q"
        For i As Integer = 1 To frmMUnit.dg.Columns.Count - 1
            frmMUnit.dg.Rows(2).Cells(i).Value = ""
            frmMUnit.dg.Rows(2).Cells(i).Tag = "0"
        Next

        ' Restores each header to the plain unit name kept in the column Tag. That removes the
        ' stock figure the loader appended.
        For i As Integer = 1 To frmMUnit.dg.Columns.Count - 1
            frmMUnit.dg.Columns(i).HeaderText = CStr(frmMUnit.dg.Columns(i).Tag)
        Next
        frmMUnit.lblNextControl.Text = ""
        frmMUnit.lblPrevControl.Text = ""
        frmMUnit.lblQFR.Text = ""
        frmMUnit.Tag = "Q"
        frmMUnit.lblQtyControl.Text = ""
        frmMUnit.txtTotalQty.Text = ""
        ' Blanking lblPno1 and lblBatchNo makes the next call to dmLoadMultiUnitPanelForRetail
        ' take the rebuild branch, even for the same product.
        frmMUnit.lblBatchNo.Text = ""
        frmMUnit.lblPno1.Text = ""
    End Function
    ''' <summary>
    ''' Moves the saved dtMUnit rows for one product position back into the panel so they can be
    ''' edited. It loads the panel through dmLoadMultiUnitPanelForRetail, copies every positive unit
    ''' value into the entry row and into the matching stored Q, F or R string, and then deletes
    ''' those rows from dtMUnit. The rows come back only if dmAddMultiUnit is called again. Any
    ''' exception ends the method silently.
    ''' </summary>
    Public Function dmAddUpMultiUnitList(ByRef frmMUnit As pmsUCMultiUnit, ByRef txtQty As TextBox, ByRef dtMUnit As DataTable, ByVal pno1 As Long, ByVal ProdPos As Integer, ByVal batchNo As String, Optional ByVal unitNo As Integer = 0, Optional ByVal callingObj As Object = Nothing, Optional ByVal IsDel As Boolean = False, Optional ByVal pack As String = "", Optional ByVal retail As Boolean = False, Optional ByVal focusControl As Object = Nothing, Optional ByVal prevBoxName As String = "", Optional ByVal qtyBox As String = "", Optional ByRef FullBoxCallingObj As Object = Nothing)
        Dim dr() As DataRow
        Try
            If dtMUnit.Rows.Count > 0 Then
                ' These labels are set before the panel loads so that it knows which controls to
                ' return focus to when it is reopened by keyboard.
                frmMUnit.lblQtyControl.Text = qtyBox ' In Case of Add BY UP/DOWN/F10
                frmMUnit.lblPrevControl.Text = prevBoxName
                frmMUnit.lblNextControl.Text = focusControl
                frmMUnit.txtPack.Text = pack
                ' The load comes first because the copy loop below needs the unit columns to
                ' exist. Passing "Q" clears the entry row if the panel was last used for "F" or
                ' "R".
                dmLoadMultiUnitPanelForRetail(txtQty, callingObj, frmMUnit, unitNo, pno1, batchNo, dtMUnit, False, pack, focusControl, prevBoxName, qtyBox, "Q", FullBoxCallingObj)
                For Each da As DataRow In dtMUnit.Rows
                    ' Rows are matched on pno1 and productPos only. The batch stored in the
                    ' matching row replaces the batchNo argument for the labels set further down.
                    If ((da("pno1") = pno1) And (da("productPos") = ProdPos)) Then
                        batchNo = da("batchno")
                        For i As Integer = 1 To (frmMUnit.dg.Columns.Count - 1)
                            Try
                                ' The column name "_3" becomes "3", which is the dtMUnit column to
                                ' read. Only values above zero are copied. A panel column with no
                                ' matching dtMUnit column throws inside the inner Try and is
                                ' skipped.
                                If Val(da(Replace(frmMUnit.dg.Columns(i).Name, "_", "")).ToString) > 0 Then

                                    frmMUnit.dg.Rows(2).Cells(frmMUnit.dg.Columns(i).Name).Value = da(Replace(frmMUnit.dg.Columns(i).Name, "_", ""))
                                    If (da("QFR") = "Q") Then
                                        ' Rebuilds the stored string in the format that
                                        ' dmAddMultiUnit parses. For example, values 2 in unit 3
                                        ' and 1 in unit 5 append ":3=2" and then ":5=1". The entry
                                        ' cell is shared by all QFR values, so when several rows
                                        ' match, the last one read is what the cell shows.
                                        frmMUnit.txtQty.Text += (":" & Replace(frmMUnit.dg.Columns(i).Name, "_", "") & "=") & da(Replace(frmMUnit.dg.Columns(i).Name, "_", ""))
                                        frmMUnit.dg.EndEdit()
                                    ElseIf (da("QFR") = "F") Then
                                        frmMUnit.txtFree.Text += (":" & Replace(frmMUnit.dg.Columns(i).Name, "_", "") & "=") & da(Replace(frmMUnit.dg.Columns(i).Name, "_", ""))
                                    ElseIf (da("QFR") = "R") Then
                                        frmMUnit.txtMRpl.Text += (":" & Replace(frmMUnit.dg.Columns(i).Name, "_", "") & "=") & da(Replace(frmMUnit.dg.Columns(i).Name, "_", ""))
                                    End If
                                End If

                            Catch ex As Exception

                            End Try
                        Next
                        dtMUnit.AcceptChanges()

                        frmMUnit.dg.Focus()
                        frmMUnit.dg.ClearSelection()
                        frmMUnit.dg.CurrentCell = frmMUnit.dg.Item(1, 2)
                        frmMUnit.dg.FirstDisplayedScrollingColumnIndex = 1

                        frmMUnit.lblPno1.Text = pno1
                        frmMUnit.lblBatchNo.Text = batchNo
                        ' The running total comes from the caller's txtQty, not from the restored
                        ' values.
                        frmMUnit.txtTotalQty.Text = txtQty.Text
                        ' Repeats the compact retail layout when chkRetail was set during the
                        ' load, or sets the full-layout height otherwise.
                        If frmMUnit.chkRetail.Checked Then
                            frmMUnit.pnlHead.Visible = False
                            frmMUnit.pnlFooter.Visible = False
                            frmMUnit.lblExpand.Visible = False
                            frmMUnit.dg.Height = 45

                            frmMUnit.dg.Columns.Item("TP").Visible = False
                            frmMUnit.Height = frmMUnit.dg.Height + 1
                            frmMUnit.Width = 270
                            frmMUnit.dg.Top = 1
                        Else
                            frmMUnit.Height = 126
                            frmMUnit.dg.Height = 45
                        End If
                    End If
                Next
                ' The filter is built from the numbers, for example "pno1=1204 And productPos =3".
                ' Delete followed by AcceptChanges removes the rows outright, so the table does
                ' not keep them as deleted rows.
                dr = dtMUnit.Select("pno1=" & pno1 & " And productPos =" & ProdPos)
                For Each da As DataRow In dr
                    da.Delete()
                Next
                dtMUnit.AcceptChanges()

            End If
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Saves dtMUnit under invNo and entType and moves stockVariety by the saved amounts. With
    ''' InOut = 1 the detail table is saleDetailVariety, or OutDetailVariety when isSalePurchase is
    ''' False, and saving lowers stock. Any other InOut uses PurchaseDetailVariety or
    ''' InDetailVariety, and saving raises stock. With mode 1 the rows already stored for the
    ''' invoice are first reversed out of stock. Each dtMUnit row then replaces its stored row and
    ''' is applied to stock. Mode 0 clears dtMUnit at the end. Returns nothing when dtMUnit is
    ''' empty.
    ''' </summary>
    Public Function dmAcceptMultiUnit(ByRef dtMUnit As DataTable, ByVal invNo As String, ByVal mode As Integer, ByVal entType As Integer, Optional ByVal InOut As Integer = 1, Optional ByVal isSalePurchase As Boolean = True)
        If dtMUnit.Rows.Count = 0 Then Exit Function
        Dim strsql As String = String.Empty
        Dim da As OleDb.OleDbDataAdapter
        Dim dtReturnVariety As New DataTable
        Dim dtOutDetailVariety As New DataTable
        Dim cmd As OleDb.OleDbCommand

        Dim SecondVariety As String = String.Empty
        Dim InOutPlus As String = String.Empty
        Dim InOutMinus As String = String.Empty
        Dim ToutPtount As Double = 0
        Dim OutDtInt As Double = 0
        Dim NewQty As Double = 0

        Dim OutDtPack As Integer = 0
        Dim ToutPt1 As Integer = 0

        Dim OutDtPack1 As Integer = 0
        Dim OutDtcount As Double
        Dim ToutPtcount As Double
        Dim Outfree As Integer
        Dim Inoutfree As Integer
        Dim Inoutfreecount As Integer
        Dim dtToutPt1 As DataTable
        Dim ChkPack As Integer
        Dim dr As DataRow, OutDetdr As DataRow
        Dim outDtPackFream As Integer
        Dim inoutDtpack As Integer
        Dim InoutDtPackfream As Integer


        ' One connection is opened for all the commands below and closed at the end of the method.
        Dim conTemp As New OleDb.OleDbConnection(ADOStrcnn4)
        conTemp.Open()

        ' InOutPlus reverses a stored row and InOutMinus applies a new one. For InOut = 1 they are
        ' "+" and "-", so an edit first adds the old sale back and then takes the new one away.
        If InOut = 1 Then
            InOutPlus = "+"
            InOutMinus = "-"

            If isSalePurchase = True Then
                SecondVariety = "saleDetailVariety"
            Else
                SecondVariety = "OutDetailVariety"
            End If
        Else
            InOutPlus = "-"
            InOutMinus = "+"

            If isSalePurchase = True Then
                SecondVariety = "PurchaseDetailVariety"
            Else
                SecondVariety = "InDetailVariety"
            End If
        End If

        ' Mode 1 is an edit: every row already stored for this invoice and entType is read and its
        ' effect on stock is undone before the new rows are written.
        If mode = 1 Then

            strsql = "select * from " & SecondVariety & " where invno=? and entType=" & entType

            da = New OleDb.OleDbDataAdapter(strsql, ADOStrcnn4)
            da.SelectCommand.Parameters.AddWithValue("?", If(invNo, ""))
            da.Fill(dtOutDetailVariety)
            Dim dtSearchVariety As New DataTable
            For Each di As DataRow In dtOutDetailVariety.Rows
                ' For retail rows ("R"), columns [1] and [2] count whole packs and loose pieces,
                ' with pack2 pieces in a pack. Both sides are turned into pieces, combined, and
                ' split back into packs and pieces.
                If Convert.ToString(di("unitType")) = "R" Then
                    da = New OleDb.OleDbDataAdapter("select [1],[2] from stockVariety where pno1=" & di("pno1") & " And batchno =?", ADOStrcnn4)
                    da.SelectCommand.Parameters.AddWithValue("?", di("batchno").ToString)
                    dtSearchVariety.Clear()
                    da.Fill(dtSearchVariety)
                    If dtSearchVariety.Rows.Count > 0 Then
                        ' Worked example with pack2 10: a stored row of [1]=1 and [2]=7 is 17
                        ' pieces, and stock of 5 and 3 is 53 pieces. Reversing a sale adds them to
                        ' get 70, which splits into 7 packs and 0 pieces.
                        Dim OutDtFraction As Double = (Val(di("1").ToString) * Val(di("pack2").ToString)) + Val(di("2").ToString)
                        Dim ToutPtFraction As Double = (Val(dtSearchVariety.Rows(0)("1").ToString) * Val(di("pack2").ToString)) + Val(dtSearchVariety.Rows(0)("2").ToString)
                        Dim NewFraction As Double
                        If InOutMinus = "-" Then
                            NewFraction = ToutPtFraction + OutDtFraction
                        Else
                            NewFraction = ToutPtFraction - OutDtFraction
                        End If

                        ' Int gives the whole packs and Mod the remaining pieces. For example, 36
                        ' pieces with pack2 10 give 3 and 6.
                        OutDtPack = Int(NewFraction / Val(di("pack2").ToString))
                        OutDtPack1 = NewFraction Mod Val(di("pack2").ToString)
                    End If

                    ' For retail rows, [1] and [2] are set to the recomputed absolute values.
                    ' Columns [3] to [30] are shifted by the stored amounts with InOutPlus.
                    strsql = "update stockVariety Set [1]=" & (Val(OutDtPack)) _
                    & ",[2]=" & (Val(OutDtPack1)) & _
                    ",[3]= [3]" & InOutPlus & (Val(di("3").ToString)) _
                    & ",[4]= [4]" & InOutPlus & (Val(di("4").ToString)) _
                    & ",[5]= [5]" & InOutPlus & (Val(di("5").ToString)) _
                    & ",[6]= [6]" & InOutPlus & (Val(di("6").ToString)) _
                    & ",[7]= [7]" & InOutPlus & (Val(di("7").ToString)) _
                    & ",[8]= [8]" & InOutPlus & (Val(di("8").ToString)) _
                    & ",[9]= [9]" & InOutPlus & (Val(di("9").ToString)) _
                    & ",[10]= [10]" & InOutPlus & (Val(di("10").ToString)) _
                    & ",[11]= [11]" & InOutPlus & (Val(di("11").ToString)) _
                    & ",[12]= [12]" & InOutPlus & (Val(di("12").ToString)) _
                    & ",[13]= [13]" & InOutPlus & (Val(di("13").ToString)) _
                     & ",[14]= [14]" & InOutPlus & (Val(di("14").ToString)) _
                     & ",[15]= [15]" & InOutPlus & (Val(di("15").ToString)) _
                    & ",[16]= [16]" & InOutPlus & (Val(di("16").ToString)) _
                    & ",[17]= [17]" & InOutPlus & (Val(di("17").ToString)) _
                    & ",[18]= [18]" & InOutPlus & (Val(di("18").ToString)) _
                    & ",[19]= [19]" & InOutPlus & (Val(di("19").ToString)) _
                    & ",[20]= [20]" & InOutPlus & (Val(di("20").ToString)) _
                    & ",[21]= [21]" & InOutPlus & (Val(di("21").ToString)) _
                    & ",[22]= [22]" & InOutPlus & (Val(di("22").ToString)) _
                    & ",[23]= [23]" & InOutPlus & (Val(di("23").ToString)) _
                    & ",[24]= [24]" & InOutPlus & (Val(di("24").ToString)) _
                    & ",[25]= [25]" & InOutPlus & (Val(di("25").ToString)) _
                    & ",[26]= [26]" & InOutPlus & (Val(di("26").ToString)) _
                    & ",[27]= [27]" & InOutPlus & (Val(di("27").ToString)) _
                    & ",[28]= [28]" & InOutPlus & (Val(di("28").ToString)) _
                    & ",[29]= [29]" & InOutPlus & (Val(di("29").ToString)) _
                    & ",[30]= [30]" & InOutPlus & (Val(di("30").ToString)) _
                    & " where pno1=" & di("pno1") & " And batchno =?"
                Else

                    ' For other rows, all thirty columns, [1] and [2] included, are shifted in
                    ' place by the stored amounts.
                    OutDtPack = Val(di("1").ToString)
                    OutDtPack1 = Val(di("2").ToString)

                    strsql = "update stockVariety Set [1]= [1]" & InOutPlus & _
                    (Val(OutDtPack)) & ",[2]= [2]" & InOutPlus & (Val(OutDtPack1)) & _
                    ",[3]= [3]" & InOutPlus & (Val(di("3").ToString)) _
                    & ",[4]= [4]" & InOutPlus & (Val(di("4").ToString)) _
                    & ",[5]= [5]" & InOutPlus & (Val(di("5").ToString)) _
                    & ",[6]= [6]" & InOutPlus & (Val(di("6").ToString)) _
                    & ",[7]= [7]" & InOutPlus & (Val(di("7").ToString)) _
                    & ",[8]= [8]" & InOutPlus & (Val(di("8").ToString)) _
                    & ",[9]= [9]" & InOutPlus & (Val(di("9").ToString)) _
                    & ",[10]= [10]" & InOutPlus & (Val(di("10").ToString)) _
                    & ",[11]= [11]" & InOutPlus & (Val(di("11").ToString)) _
                    & ",[12]= [12]" & InOutPlus & (Val(di("12").ToString)) _
                    & ",[13]= [13]" & InOutPlus & (Val(di("13").ToString)) _
                     & ",[14]= [14]" & InOutPlus & (Val(di("14").ToString)) _
                     & ",[15]= [15]" & InOutPlus & (Val(di("15").ToString)) _
                    & ",[16]= [16]" & InOutPlus & (Val(di("16").ToString)) _
                    & ",[17]= [17]" & InOutPlus & (Val(di("17").ToString)) _
                    & ",[18]= [18]" & InOutPlus & (Val(di("18").ToString)) _
                    & ",[19]= [19]" & InOutPlus & (Val(di("19").ToString)) _
                    & ",[20]= [20]" & InOutPlus & (Val(di("20").ToString)) _
                    & ",[21]= [21]" & InOutPlus & (Val(di("21").ToString)) _
                    & ",[22]= [22]" & InOutPlus & (Val(di("22").ToString)) _
                    & ",[23]= [23]" & InOutPlus & (Val(di("23").ToString)) _
                    & ",[24]= [24]" & InOutPlus & (Val(di("24").ToString)) _
                    & ",[25]= [25]" & InOutPlus & (Val(di("25").ToString)) _
                    & ",[26]= [26]" & InOutPlus & (Val(di("26").ToString)) _
                    & ",[27]= [27]" & InOutPlus & (Val(di("27").ToString)) _
                    & ",[28]= [28]" & InOutPlus & (Val(di("28").ToString)) _
                    & ",[29]= [29]" & InOutPlus & (Val(di("29").ToString)) _
                    & ",[30]= [30]" & InOutPlus & (Val(di("30").ToString)) _
                    & " where pno1=" & di("pno1") & " And batchno =?"


                End If
                ' The only ? in the update is the batch number. The row's pno1 is written into the
                ' SQL text.
                cmd = New OleDb.OleDbCommand(strsql, conTemp)
                cmd.Parameters.AddWithValue("?", di("batchno").ToString)
                Try
                    ' A failed reversal is ignored and the loop moves on to the next stored row.
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                End Try
            Next
        End If

        ' The thirty unit columns listed in the same order as the values appended below. Both
        ' inserts in this method depend on that order.
        Dim strcField As String = " [1],[2],[3],[4],[5],[6],[7],[8],[9],[10],[11],[12],[13],[14],[15],[16],[17],[18],[19],[20],[21],[22],[23],[24],[25],[26],[27],[28],[29],[30] "
        For Each dr In dtMUnit.Rows
            If (dtMUnit.Rows.Count > 0) Then
                ' Deletes any stored row for the same invoice, entType, product, batch and
                ' productPos before inserting, so saving the same row again replaces it instead of
                ' duplicating it.
                strsql = "delete from " & SecondVariety & " where invno=? and entType=" & entType & " and pno1=" & dr("pno1") & " and batchno=? and productPos=" & dr("productPos") & " "

                cmd = New OleDb.OleDbCommand(strsql, conTemp)
                cmd.Parameters.AddWithValue("?", If(invNo, ""))
                cmd.Parameters.AddWithValue("?", dr("batchno").ToString)
                Try
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                End Try
            End If
            ' Column order is EntType, invno, pno1, batchno, productPos, pack2, QFR, [1] to [30],
            ' unitType. OleDb binds ? by position, so the parameters must be added in the order
            ' invno, batchno, QFR, unitType.
            strsql = "insert into " & SecondVariety & " (EntType,invno,pno1,batchno,productPos,pack2,QFR,"
            strsql &= strcField & ",unitType"
            strsql &= ") values (" & entType & ",?,"
            strsql &= dr("pno1") & ",?,"
            strsql &= dr("productPos") & ","
            strsql &= Val(dr("pack2").ToString) & ",?,"

            strsql &= Val(dr("1").ToString) & ","
            strsql &= Val(dr("2").ToString) & ","
            strsql &= Val(dr("3").ToString) & ","
            strsql &= Val(dr("4").ToString) & ","
            strsql &= Val(dr("5").ToString) & ","
            strsql &= Val(dr("6").ToString) & ","

            strsql &= Val(dr("7").ToString) & ","
            strsql &= Val(dr("8").ToString) & ","
            strsql &= Val(dr("9").ToString) & ","
            strsql &= Val(dr("10").ToString) & ","
            strsql &= Val(dr("11").ToString) & ","
            strsql &= Val(dr("12").ToString) & ","
            strsql &= Val(dr("13").ToString) & ","
            strsql &= Val(dr("14").ToString) & ","
            strsql &= Val(dr("15").ToString) & ","
            strsql &= Val(dr("16").ToString) & ","
            strsql &= Val(dr("17").ToString) & ","
            strsql &= Val(dr("18").ToString) & ","
            strsql &= Val(dr("19").ToString) & ","
            strsql &= Val(dr("20").ToString) & ","
            strsql &= Val(dr("21").ToString) & ","
            strsql &= Val(dr("22").ToString) & ","
            strsql &= Val(dr("23").ToString) & ","
            strsql &= Val(dr("24").ToString) & ","
            strsql &= Val(dr("25").ToString) & ","
            strsql &= Val(dr("26").ToString) & ","
            strsql &= Val(dr("27").ToString) & ","
            strsql &= Val(dr("28").ToString) & ","
            strsql &= Val(dr("29").ToString) & ","
            strsql &= Val(dr("30").ToString) & ",?)"

            cmd = New OleDb.OleDbCommand(strsql, conTemp)
            cmd.Parameters.AddWithValue("?", If(invNo, ""))
            cmd.Parameters.AddWithValue("?", dr("batchno").ToString)
            cmd.Parameters.AddWithValue("?", dr("QFR").ToString)
            cmd.Parameters.AddWithValue("?", dr("unitType").ToString)
            Try
                ' Stock is moved only when exactly one row was inserted. A failed insert leaves
                ' stockVariety untouched for that row.
                If cmd.ExecuteNonQuery = 1 Then
                    strsql = "select pno1,[1],[2] from stockVariety where pno1=" & dr("pno1") & " and batchno =?"
                    da = New OleDb.OleDbDataAdapter(strsql, ADOStrcnn4)
                    da.SelectCommand.Parameters.AddWithValue("?", dr("batchno").ToString)
                    dtReturnVariety.Clear()
                    da.Fill(dtReturnVariety)
                    If dtReturnVariety.Rows.Count > 0 Then
                        ' Applying a retail sale with pack2 10: stock of 5 and 3 is 53 pieces, the
                        ' row of 1 and 7 is 17 pieces, and InOutMinus "-" gives 36, which becomes
                        ' [1]=3 and [2]=6. For the opposite direction the pieces are added.
                        If Convert.ToString(dr("unitType")) = "R" Then
                            OutDtcount = (Val(dr("1").ToString) * Val(dr("pack2").ToString)) + Val(dr("2").ToString)
                            ToutPtcount = (Val(dtReturnVariety.Rows(0)("1").ToString) * Val(dr("pack2").ToString)) + Val(dtReturnVariety.Rows(0)("2").ToString)
                            Dim NewFraction As Double
                            If InOutMinus = "-" Then
                                NewFraction = ToutPtcount - OutDtcount
                            Else
                                NewFraction = ToutPtcount + OutDtcount
                            End If

                            OutDtPack = Int(NewFraction / Val(dr("pack2").ToString))
                            OutDtPack1 = NewFraction Mod Val(dr("pack2").ToString)

                            strsql = "update stockVariety set [1]=" & (Val(OutDtPack)) _
                        & ",[2]=" & (Val(OutDtPack1)) & _
                        ",[3]= [3]" & InOutMinus & (Val(dr("3").ToString)) _
                        & ",[4]= [4]" & InOutMinus & (Val(dr("4").ToString)) _
                        & ",[5]= [5]" & InOutMinus & (Val(dr("5").ToString)) _
                        & ",[6]= [6]" & InOutMinus & (Val(dr("6").ToString)) _
                        & ",[7]= [7]" & InOutMinus & (Val(dr("7").ToString)) _
                        & ",[8]= [8]" & InOutMinus & (Val(dr("8").ToString)) _
                        & ",[9]= [9]" & InOutMinus & (Val(dr("9").ToString)) _
                        & ",[10]= [10]" & InOutMinus & (Val(dr("10").ToString)) _
                        & ",[11]= [11]" & InOutMinus & (Val(dr("11").ToString)) _
                        & ",[12]= [12]" & InOutMinus & (Val(dr("12").ToString)) _
                        & ",[13]= [13]" & InOutMinus & (Val(dr("13").ToString)) _
                         & ",[14]= [14]" & InOutMinus & (Val(dr("14").ToString)) _
                         & ",[15]= [15]" & InOutMinus & (Val(dr("15").ToString)) _
                        & ",[16]= [16]" & InOutMinus & (Val(dr("16").ToString)) _
                        & ",[17]= [17]" & InOutMinus & (Val(dr("17").ToString)) _
                        & ",[18]= [18]" & InOutMinus & (Val(dr("18").ToString)) _
                        & ",[19]= [19]" & InOutMinus & (Val(dr("19").ToString)) _
                        & ",[20]= [20]" & InOutMinus & (Val(dr("20").ToString)) _
                        & ",[21]= [21]" & InOutMinus & (Val(dr("21").ToString)) _
                        & ",[22]= [22]" & InOutMinus & (Val(dr("22").ToString)) _
                        & ",[23]= [23]" & InOutMinus & (Val(dr("23").ToString)) _
                        & ",[24]= [24]" & InOutMinus & (Val(dr("24").ToString)) _
                        & ",[25]= [25]" & InOutMinus & (Val(dr("25").ToString)) _
                        & ",[26]= [26]" & InOutMinus & (Val(dr("26").ToString)) _
                        & ",[27]= [27]" & InOutMinus & (Val(dr("27").ToString)) _
                        & ",[28]= [28]" & InOutMinus & (Val(dr("28").ToString)) _
                        & ",[29]= [29]" & InOutMinus & (Val(dr("29").ToString)) _
                        & ",[30]= [30]" & InOutMinus & (Val(dr("30").ToString)) _
                        & " where pno1=" & dr("pno1") & " And batchno =?"
                        Else
                            ' For other rows, every column is shifted in place, with the direction
                            ' given by InOutMinus.
                            OutDtPack = Val(dr("1").ToString)
                            OutDtPack1 = Val(dr("2").ToString)

                            strsql = "update stockVariety set [1]= [1]" & InOutMinus & _
                            (Val(OutDtPack)) & ",[2]= [2]" & InOutMinus & (Val(OutDtPack1)) & _
                            ",[3]= [3]" & InOutMinus & (Val(dr("3").ToString)) _
                            & ",[4]= [4]" & InOutMinus & (Val(dr("4").ToString)) _
                            & ",[5]= [5]" & InOutMinus & (Val(dr("5").ToString)) _
                            & ",[6]= [6]" & InOutMinus & (Val(dr("6").ToString)) _
                            & ",[7]= [7]" & InOutMinus & (Val(dr("7").ToString)) _
                            & ",[8]= [8]" & InOutMinus & (Val(dr("8").ToString)) _
                            & ",[9]= [9]" & InOutMinus & (Val(dr("9").ToString)) _
                            & ",[10]= [10]" & InOutMinus & (Val(dr("10").ToString)) _
                            & ",[11]= [11]" & InOutMinus & (Val(dr("11").ToString)) _
                            & ",[12]= [12]" & InOutMinus & (Val(dr("12").ToString)) _
                            & ",[13]= [13]" & InOutMinus & (Val(dr("13").ToString)) _
                             & ",[14]= [14]" & InOutMinus & (Val(dr("14").ToString)) _
                             & ",[15]= [15]" & InOutMinus & (Val(dr("15").ToString)) _
                            & ",[16]= [16]" & InOutMinus & (Val(dr("16").ToString)) _
                            & ",[17]= [17]" & InOutMinus & (Val(dr("17").ToString)) _
                            & ",[18]= [18]" & InOutMinus & (Val(dr("18").ToString)) _
                            & ",[19]= [19]" & InOutMinus & (Val(dr("19").ToString)) _
                            & ",[20]= [20]" & InOutMinus & (Val(dr("20").ToString)) _
                            & ",[21]= [21]" & InOutMinus & (Val(dr("21").ToString)) _
                            & ",[22]= [22]" & InOutMinus & (Val(dr("22").ToString)) _
                            & ",[23]= [23]" & InOutMinus & (Val(dr("23").ToString)) _
                            & ",[24]= [24]" & InOutMinus & (Val(dr("24").ToString)) _
                            & ",[25]= [25]" & InOutMinus & (Val(dr("25").ToString)) _
                            & ",[26]= [26]" & InOutMinus & (Val(dr("26").ToString)) _
                            & ",[27]= [27]" & InOutMinus & (Val(dr("27").ToString)) _
                            & ",[28]= [28]" & InOutMinus & (Val(dr("28").ToString)) _
                            & ",[29]= [29]" & InOutMinus & (Val(dr("29").ToString)) _
                            & ",[30]= [30]" & InOutMinus & (Val(dr("30").ToString)) _
                            & " where pno1=" & dr("pno1") & " And batchno =?"

                        End If

                        cmd = New OleDb.OleDbCommand(strsql, conTemp)
                        cmd.Parameters.AddWithValue("?", dr("batchno").ToString)
                        ' This execute has no Try of its own. If it fails, the outer Catch skips
                        ' the rest of the row and the loop continues with the next one.
                        cmd.ExecuteNonQuery()

                    Else
                        ' When the product and batch have no stock row yet, one is inserted
                        ' holding the row's own values as they are, without any sign applied for
                        ' the direction.
                        strsql = "insert into stockVariety (pno1,batchno," & strcField & ") values ("
                        strsql &= dr("pno1") & ",?,"

                        strsql &= Val(dr("1").ToString) & ","
                        strsql &= Val(dr("2").ToString) & ","
                        strsql &= Val(dr("3").ToString) & ","
                        strsql &= Val(dr("4").ToString) & ","
                        strsql &= Val(dr("5").ToString) & ","
                        strsql &= Val(dr("6").ToString) & ","

                        strsql &= Val(dr("7").ToString) & ","
                        strsql &= Val(dr("8").ToString) & ","
                        strsql &= Val(dr("9").ToString) & ","
                        strsql &= Val(dr("10").ToString) & ","
                        strsql &= Val(dr("11").ToString) & ","
                        strsql &= Val(dr("12").ToString) & ","
                        strsql &= Val(dr("13").ToString) & ","
                        strsql &= Val(dr("14").ToString) & ","
                        strsql &= Val(dr("15").ToString) & ","
                        strsql &= Val(dr("16").ToString) & ","
                        strsql &= Val(dr("17").ToString) & ","
                        strsql &= Val(dr("18").ToString) & ","
                        strsql &= Val(dr("19").ToString) & ","
                        strsql &= Val(dr("20").ToString) & ","
                        strsql &= Val(dr("21").ToString) & ","
                        strsql &= Val(dr("22").ToString) & ","
                        strsql &= Val(dr("23").ToString) & ","
                        strsql &= Val(dr("24").ToString) & ","
                        strsql &= Val(dr("25").ToString) & ","
                        strsql &= Val(dr("26").ToString) & ","
                        strsql &= Val(dr("27").ToString) & ","
                        strsql &= Val(dr("28").ToString) & ","
                        strsql &= Val(dr("29").ToString) & ","
                        strsql &= Val(dr("30").ToString) & ")"

                        cmd = New OleDb.OleDbCommand(strsql, conTemp)
                        cmd.Parameters.AddWithValue("?", dr("batchno").ToString)
                        cmd.ExecuteNonQuery()

                    End If


                End If
            Catch ex As Exception

            End Try
        Next

        ' Mode 0 empties dtMUnit after saving. Mode 1 leaves the rows in place.
        If mode = 0 Then dtMUnit.Rows.Clear()
        conTemp.Close()
    End Function


    ''' <summary>
    ''' Saves dtMUnit for invNo and entType into OutDetailVariety (InOut = 1) or InDetailVariety
    ''' (any other value) without touching stockVariety. Every stored row for the invoice is deleted
    ''' first and each dtMUnit row is then inserted, so the table ends up matching dtMUnit. mode 0
    ''' clears dtMUnit afterwards.
    ''' </summary>
    Public Function dmAcceptMultiUnitWithOutStockUpdate(ByRef dtMUnit As DataTable, ByVal invNo As String, ByVal mode As Integer, ByVal entType As Integer, Optional ByVal InOut As Integer = 1)
        If dtMUnit.Rows.Count = 0 Then Exit Function
        Dim strsql As String = String.Empty
        Dim da As OleDb.OleDbDataAdapter
        Dim dtReturnVariety As New DataTable
        Dim dtOutDetailVariety As New DataTable
        Dim cmd As OleDb.OleDbCommand

        Dim InOutPlus As String = String.Empty
        Dim InOutMinus As String = String.Empty
        Dim OutDtcount As Double = 0
        Dim ToutPtcount As Double = 0
        Dim newQty As Double = 0
        Dim OutDtPack As Integer = 0
        Dim OutDtPack1 As Integer = 0
        Dim dr As DataRow
        Dim SecondVariety As String = String.Empty

        Dim conTemp As New OleDb.OleDbConnection(ADOStrcnn4)
        conTemp.Open()

        If InOut = 1 Then
            InOutPlus = "+"
            InOutMinus = "-"
            SecondVariety = "OutDetailVariety"
        Else
            InOutPlus = "-"
            InOutMinus = "+"
            SecondVariety = "InDetailVariety"
        End If


        ' Clears the whole invoice for this entType in one statement, unlike dmAcceptMultiUnit,
        ' which deletes row by row.
        cmd = New OleDb.OleDbCommand("delete from " & SecondVariety & " where invno=? and entType=" & entType, conTemp)
        cmd.Parameters.AddWithValue("?", If(invNo, ""))
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
        End Try

        Dim strcField As String = " [1],[2],[3],[4],[5],[6],[7],[8],[9],[10],[11],[12],[13],[14],[15],[16],[17],[18],[19],[20],[21],[22],[23],[24],[25],[26],[27],[28],[29],[30] "
        For Each dr In dtMUnit.Rows
            ' This insert has no unitType column and takes three positional parameters, in the
            ' order invno, batchno, QFR.
            strsql = "insert into " & SecondVariety & " (EntType,invno,pno1,batchno,productPos,pack2,QFR,"
            strsql &= strcField & ") values (" & entType & ",?,"
            strsql &= dr("pno1") & ",?,"
            strsql &= dr("productPos") & ","
            strsql &= Val(dr("pack2").ToString) & ",?,"

            strsql &= Val(dr("1").ToString) & ","
            strsql &= Val(dr("2").ToString) & ","
            strsql &= Val(dr("3").ToString) & ","
            strsql &= Val(dr("4").ToString) & ","
            strsql &= Val(dr("5").ToString) & ","
            strsql &= Val(dr("6").ToString) & ","
            strsql &= Val(dr("7").ToString) & ","
            strsql &= Val(dr("8").ToString) & ","
            strsql &= Val(dr("9").ToString) & ","
            strsql &= Val(dr("10").ToString) & ","
            strsql &= Val(dr("11").ToString) & ","
            strsql &= Val(dr("12").ToString) & ","
            strsql &= Val(dr("13").ToString) & ","
            strsql &= Val(dr("14").ToString) & ","
            strsql &= Val(dr("15").ToString) & ","
            strsql &= Val(dr("16").ToString) & ","
            strsql &= Val(dr("17").ToString) & ","
            strsql &= Val(dr("18").ToString) & ","
            strsql &= Val(dr("19").ToString) & ","
            strsql &= Val(dr("20").ToString) & ","
            strsql &= Val(dr("21").ToString) & ","
            strsql &= Val(dr("22").ToString) & ","
            strsql &= Val(dr("23").ToString) & ","
            strsql &= Val(dr("24").ToString) & ","
            strsql &= Val(dr("25").ToString) & ","
            strsql &= Val(dr("26").ToString) & ","
            strsql &= Val(dr("27").ToString) & ","
            strsql &= Val(dr("28").ToString) & ","
            strsql &= Val(dr("29").ToString) & ","
            strsql &= Val(dr("30").ToString) & ")"

            cmd = New OleDb.OleDbCommand(strsql, conTemp)
            cmd.Parameters.AddWithValue("?", If(invNo, ""))
            cmd.Parameters.AddWithValue("?", dr("batchno").ToString)
            cmd.Parameters.AddWithValue("?", dr("QFR").ToString)
            Try
                cmd.ExecuteNonQuery()
            Catch ex As Exception
            End Try
        Next

        If mode = 0 Then dtMUnit.Rows.Clear()
        conTemp.Close()
    End Function


    ''' <summary>
    ''' Removes a saved invoice's multi-unit rows and undoes their effect on stock. The rows are
    ''' read from the detail table picked by InOut and isSalePurchase, not from dtMUnit. dtMUnit is
    ''' only checked for being non-empty, so an empty table makes the method return without deleting
    ''' anything. For InOut = 1 the stored quantities are added back to stock, and for other values
    ''' they are taken away.
    ''' </summary>
    Public Function dmDeleteMultiUnit(ByRef dtMUnit As DataTable, ByVal invNo As String, ByVal entType As Integer, Optional ByVal InOut As Integer = 1, Optional ByVal isSalePurchase As Boolean = True)
        If dtMUnit.Rows.Count = 0 Then Exit Function
        Dim strsql As String = String.Empty
        Dim cmd As OleDb.OleDbCommand
        Dim da As OleDb.OleDbDataAdapter
        Dim dtReturnVariety As New DataTable
        Dim dtOutDetailVariety As New DataTable
        Dim ToutPtount As Double
        Dim OutDtInt As Double
        Dim NewQty As Double = 0
        Dim ToutPt1 As Integer
        Dim OutDtPack1 As Integer
        Dim SecondVariety As String
        Dim InOutPlus As String

        Dim conTemp As New OleDb.OleDbConnection(ADOStrcnn4)
        conTemp.Open()

        If InOut = 1 Then
            InOutPlus = "+"
            If isSalePurchase = True Then
                SecondVariety = "saleDetailVariety"
            Else
                SecondVariety = "OutDetailVariety"
            End If
        Else
            If isSalePurchase = True Then
                SecondVariety = "PurchaseDetailVariety"
            Else
                SecondVariety = "InDetailVariety"
            End If
            InOutPlus = "-"
        End If

        Dim dtOutDetailVariety1 As New DataTable
        strsql = "select * from " & SecondVariety & " where invno=? and entType=" & entType

        da = New OleDb.OleDbDataAdapter(strsql, ADOStrcnn4)
        da.SelectCommand.Parameters.AddWithValue("?", If(invNo, ""))
        da.Fill(dtOutDetailVariety)

        ' Each stored row is reversed separately before the invoice rows are deleted. The reversal
        ' reads the stored values, so this order is required.
        For Each di As DataRow In dtOutDetailVariety.Rows
            If Convert.ToString(di("unitType")) = "R" Then
                da = New OleDb.OleDbDataAdapter("select [1],[2] from stockVariety where pno1=" & di("pno1") & " And batchno =?", ADOStrcnn4)
                da.SelectCommand.Parameters.AddWithValue("?", di("batchno").ToString)
                dtOutDetailVariety1.Clear()
                da.Fill(dtOutDetailVariety1)
                If dtOutDetailVariety1.Rows.Count > 0 Then
                    ' Retail example with pack2 10: a stored row of 1 and 7 is 17 pieces and stock
                    ' of 3 and 6 is 36 pieces. With InOutPlus "+" they add to 53, which is written
                    ' back as [1]=5 and [2]=3.
                    Dim OutDtFraction As Double = (Val(di("1").ToString) * Val(di("pack2").ToString)) + Val(di("2").ToString)
                    Dim ToutPtFraction As Double = (Val(dtOutDetailVariety1.Rows(0)("1").ToString) * Val(di("pack2").ToString)) + Val(dtOutDetailVariety1.Rows(0)("2").ToString)
                    Dim NewFraction As Double
                    If InOutPlus = "-" Then
                        NewFraction = ToutPtFraction - OutDtFraction
                    Else
                        NewFraction = ToutPtFraction + OutDtFraction
                    End If
                    ToutPt1 = Int(NewFraction / di("pack2"))
                    OutDtPack1 = NewFraction Mod di("pack2")
                End If
                ' For retail rows, [1] and [2] are set to the recomputed packs and pieces, and
                ' columns [3] to [30] shift by the stored amounts.
                strsql = "update stockVariety Set [1]= " & (Val(ToutPt1)) _
                & ",[2]= " & (Val(OutDtPack1)) & _
                ",[3]= [3]" & InOutPlus & (Val(di("3").ToString)) _
                & ",[4]= [4]" & InOutPlus & (Val(di("4").ToString)) _
                & ",[5]= [5]" & InOutPlus & (Val(di("5").ToString)) _
                & ",[6]= [6]" & InOutPlus & (Val(di("6").ToString)) _
                & ",[7]= [7]" & InOutPlus & (Val(di("7").ToString)) _
                & ",[8]= [8]" & InOutPlus & (Val(di("8").ToString)) _
                & ",[9]= [9]" & InOutPlus & (Val(di("9").ToString)) _
                & ",[10]= [10]" & InOutPlus & (Val(di("10").ToString)) _
                & ",[11]= [11]" & InOutPlus & (Val(di("11").ToString)) _
                & ",[12]= [12]" & InOutPlus & (Val(di("12").ToString)) _
                & ",[13]= [13]" & InOutPlus & (Val(di("13").ToString)) _
                 & ",[14]= [14]" & InOutPlus & (Val(di("14").ToString)) _
                 & ",[15]= [15]" & InOutPlus & (Val(di("15").ToString)) _
                & ",[16]= [16]" & InOutPlus & (Val(di("16").ToString)) _
                & ",[17]= [17]" & InOutPlus & (Val(di("17").ToString)) _
                & ",[18]= [18]" & InOutPlus & (Val(di("18").ToString)) _
                & ",[19]= [19]" & InOutPlus & (Val(di("19").ToString)) _
                & ",[20]= [20]" & InOutPlus & (Val(di("20").ToString)) _
                & ",[21]= [21]" & InOutPlus & (Val(di("21").ToString)) _
                & ",[22]= [22]" & InOutPlus & (Val(di("22").ToString)) _
                & ",[23]= [23]" & InOutPlus & (Val(di("23").ToString)) _
                & ",[24]= [24]" & InOutPlus & (Val(di("24").ToString)) _
                & ",[25]= [25]" & InOutPlus & (Val(di("25").ToString)) _
                & ",[26]= [26]" & InOutPlus & (Val(di("26").ToString)) _
                & ",[27]= [27]" & InOutPlus & (Val(di("27").ToString)) _
                & ",[28]= [28]" & InOutPlus & (Val(di("28").ToString)) _
                & ",[29]= [29]" & InOutPlus & (Val(di("29").ToString)) _
                & ",[30]= [30]" & InOutPlus & (Val(di("30").ToString)) _
                & " where pno1=" & di("pno1") & " And batchno =?"
            Else
                ' For other rows, every column, [1] and [2] included, shifts by the stored amount
                ' in the InOutPlus direction.
                ToutPt1 = Val(di("1").ToString)
                OutDtPack1 = Val(di("2").ToString)
                strsql = "update stockVariety Set [1]= [1]" & InOutPlus & _
                (Val(ToutPt1)) & ",[2]= [2]" & InOutPlus & (Val(OutDtPack1)) & _
                ",[3]= [3]" & InOutPlus & (Val(di("3").ToString)) _
                & ",[4]= [4]" & InOutPlus & (Val(di("4").ToString)) _
                & ",[5]= [5]" & InOutPlus & (Val(di("5").ToString)) _
                & ",[6]= [6]" & InOutPlus & (Val(di("6").ToString)) _
                & ",[7]= [7]" & InOutPlus & (Val(di("7").ToString)) _
                & ",[8]= [8]" & InOutPlus & (Val(di("8").ToString)) _
                & ",[9]= [9]" & InOutPlus & (Val(di("9").ToString)) _
                & ",[10]= [10]" & InOutPlus & (Val(di("10").ToString)) _
                & ",[11]= [11]" & InOutPlus & (Val(di("11").ToString)) _
                & ",[12]= [12]" & InOutPlus & (Val(di("12").ToString)) _
                & ",[13]= [13]" & InOutPlus & (Val(di("13").ToString)) _
                 & ",[14]= [14]" & InOutPlus & (Val(di("14").ToString)) _
                 & ",[15]= [15]" & InOutPlus & (Val(di("15").ToString)) _
                & ",[16]= [16]" & InOutPlus & (Val(di("16").ToString)) _
                & ",[17]= [17]" & InOutPlus & (Val(di("17").ToString)) _
                & ",[18]= [18]" & InOutPlus & (Val(di("18").ToString)) _
                & ",[19]= [19]" & InOutPlus & (Val(di("19").ToString)) _
                & ",[20]= [20]" & InOutPlus & (Val(di("20").ToString)) _
                & ",[21]= [21]" & InOutPlus & (Val(di("21").ToString)) _
                & ",[22]= [22]" & InOutPlus & (Val(di("22").ToString)) _
                & ",[23]= [23]" & InOutPlus & (Val(di("23").ToString)) _
                & ",[24]= [24]" & InOutPlus & (Val(di("24").ToString)) _
                & ",[25]= [25]" & InOutPlus & (Val(di("25").ToString)) _
                & ",[26]= [26]" & InOutPlus & (Val(di("26").ToString)) _
                & ",[27]= [27]" & InOutPlus & (Val(di("27").ToString)) _
                & ",[28]= [28]" & InOutPlus & (Val(di("28").ToString)) _
                & ",[29]= [29]" & InOutPlus & (Val(di("29").ToString)) _
                & ",[30]= [30]" & InOutPlus & (Val(di("30").ToString)) _
                & " where pno1=" & di("pno1") & " And batchno =?"
            End If

            cmd = New OleDb.OleDbCommand(strsql, conTemp)
            cmd.Parameters.AddWithValue("?", di("batchno").ToString)
            Try
                cmd.ExecuteNonQuery()
            Catch ex As Exception
            End Try
        Next
        ' Once every row has been reversed, all rows for the invoice and entType are removed in
        ' one statement.
        cmd = New OleDb.OleDbCommand("delete from " & SecondVariety & " where invno=? and entType=" & entType, conTemp)
        cmd.Parameters.AddWithValue("?", If(invNo, ""))
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
        End Try
        conTemp.Close()
    End Function

    ''' <summary>
    ''' Deletes an invoice's rows from OutDetailVariety or InDetailVariety and leaves stockVariety
    ''' alone. Nothing happens when dtMUnit is empty, even though dtMUnit plays no other part.
    ''' </summary>
    Public Function dmDeleteMultiUnitWithOutStockUpdate(ByRef dtMUnit As DataTable, ByVal invNo As String, ByVal entType As Integer, Optional ByVal InOut As Integer = 1)
        If dtMUnit.Rows.Count = 0 Then Exit Function
        Dim strsql As String = String.Empty
        Dim cmd As OleDb.OleDbCommand
        Dim da As OleDb.OleDbDataAdapter
        Dim dtReturnVariety As New DataTable
        Dim dtOutDetailVariety As New DataTable


        Dim conTemp As New OleDb.OleDbConnection(ADOStrcnn4)
        conTemp.Open()

        Dim SecondVariety As String

        If InOut = 1 Then
            SecondVariety = "OutDetailVariety"
        Else
            SecondVariety = "InDetailVariety"
        End If

        cmd = New OleDb.OleDbCommand("delete from " & SecondVariety & " where invno=? and entType=" & entType, conTemp)
        cmd.Parameters.AddWithValue("?", If(invNo, ""))
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
        End Try
        conTemp.Close()
    End Function


    ''' <summary>
    ''' Appends the stored rows for invNo and entType, from the table picked by InOut and
    ''' isSalePurchase, to dtMUnit. Existing rows are kept, so calling it twice for the same invoice
    ''' gives duplicates. A failed query is ignored and adds no rows.
    ''' </summary>
    Public Function dmReadMultiUnit(ByRef dtMUnit As DataTable, ByVal invNo As String, ByVal entType As Integer, Optional ByVal InOut As Integer = 1, Optional ByVal isSalePurchase As Boolean = True)
        Dim strsql As String = String.Empty
        Dim dtReturnVariety As New DataTable
        Dim dr As DataRow
        ' In this layout unitType sits between columns "15" and "16", matching the order of the
        ' select below. Columns are copied by name, so the ordinal difference from the other
        ' methods has no effect on the copy.
        If dtMUnit.Columns.Count = 0 Then
            dtMUnit.Columns.Add("pno1", System.Type.GetType("System.Int32"))
            dtMUnit.Columns.Add("batchno", System.Type.GetType("System.String"))
            dtMUnit.Columns.Add("productPos", System.Type.GetType("System.Int32"))
            dtMUnit.Columns.Add("pack2", System.Type.GetType("System.Int32"))
            dtMUnit.Columns.Add("QFR", System.Type.GetType("System.String"))

            dtMUnit.Columns.Add("1", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("2", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("3", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("4", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("5", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("6", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("7", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("8", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("9", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("10", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("11", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("12", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("13", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("14", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("15", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("unitType", System.Type.GetType("System.String"))
            dtMUnit.Columns.Add("16", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("17", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("18", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("19", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("20", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("21", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("22", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("23", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("24", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("25", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("26", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("27", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("28", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("29", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("30", System.Type.GetType("System.Decimal"))
        End If

        Dim SecondVariety As String
        If InOut = 1 Then
            If isSalePurchase = True Then
                SecondVariety = "saleDetailVariety"
            Else
                SecondVariety = "OutDetailVariety"
            End If
        Else
            If isSalePurchase = True Then
                SecondVariety = "PurchaseDetailVariety"
            Else
                SecondVariety = "InDetailVariety"
            End If
        End If

        strsql = "select pno1,batchno,productPos,Pack2,QFR,[1],[2],[3],[4],[5],[6],[7],[8],[9],[10],[11],[12],[13],[14],[15],unitType,[16],[17],[18],[19],[20],[21],[22],[23],[24],[25],[26],[27],[28],[29],[30] from " & SecondVariety & " where invno=? and entType=" & entType

        Dim da As New OleDb.OleDbDataAdapter(strsql, ADOStrcnn4)
        da.SelectCommand.Parameters.AddWithValue("?", If(invNo, ""))
        Try
            da.Fill(dtReturnVariety)
        Catch ex As Exception
        End Try

        If dtReturnVariety.Rows.Count > 0 Then
            For i As Integer = 0 To dtReturnVariety.Rows.Count - 1
                dr = dtMUnit.NewRow
                ' Key fields are copied as text and converted by the typed columns. An empty pack2
                ' would not convert to Int32.
                dr("pno1") = dtReturnVariety.Rows(i).Item("pno1").ToString
                dr("batchno") = dtReturnVariety.Rows(i).Item("batchno").ToString
                dr("productPos") = dtReturnVariety.Rows(i).Item("productPos").ToString
                dr("PACK2") = dtReturnVariety.Rows(i).Item("pack2").ToString
                dr("QFR") = dtReturnVariety.Rows(i).Item("QFR").ToString

                ' Starts at ordinal 5 of the query result, which is column [1], and copies by name
                ' everything after it, unitType included. DBNull values are skipped, so those
                ' cells stay DBNull in dtMUnit.
                For j As Integer = 5 To dtReturnVariety.Columns.Count - 1
                    If Not IsDBNull(dtReturnVariety.Rows(i).Item(dtReturnVariety.Columns(j).ColumnName)) Then
                        dr(dtReturnVariety.Columns(j).ColumnName) = dtReturnVariety.Rows(i).Item(dtReturnVariety.Columns(j).ColumnName).ToString
                    End If
                Next
                dtMUnit.Rows.Add(dr)
            Next
        End If

    End Function

    ''' <summary>
    ''' Shows frmPatient at the screen X position of ctrlBox's top-left corner. Only Left is set, so
    ''' the form keeps its current Top. frmPatient is used late-bound, so it needs Left, Show and
    ''' BringToFront.
    ''' </summary>
    Public Sub showPatientInfoDialog(ByVal frmPatient As Object, ByVal ctrlBox As Control, ByVal focusControl As Control)
        Dim tmpTop As Integer
        Dim tmpLeft As Integer
        tmpTop = ctrlBox.Top
        tmpLeft = ctrlBox.Left
        Dim point As New Point
        ' The point from the parent is replaced on the next line, so the screen position is taken
        ' from the control's own origin.
        Dim screenPoint As Point = ctrlBox.Parent.PointToScreen(point)
        screenPoint = ctrlBox.PointToScreen(point)
        With frmPatient
            .Left = screenPoint.X
            .Show()
            .BringToFront()
        End With
    End Sub

    ''' <summary>
    ''' Builds dtMUnit rows from plain amounts rather than from the panel, and only when sectorId
    ''' equals 5. Each non-zero amount becomes a row with the amount in column "1", 0 in column "2"
    ''' and QFR "Q", "F" or "R". For example, qty 5, free 2 and rpl 0 give index 2, so pass 0 adds a
    ''' "Q" row with 5 and pass 1 adds an "F" row with 2.
    ''' </summary>
    Public Function dmFillMultiUnitDatatable(ByRef dtMUnit As DataTable, ByVal pno1 As Long, ByVal batchNo As String, ByVal ProdPos As Integer, ByVal pack2 As String, ByVal qty As Double, ByVal free As Double, Optional ByVal rpl As Double = 0, Optional ByVal mltQty As String = "", Optional ByVal mltFree As String = "", Optional ByVal mltRpl As String = "", Optional ByVal unitType As String = "")
        Dim dr As DataRow
        Dim qty1 As String = String.Empty
        If dtMUnit.Columns.Count = 0 Then
            dtMUnit.Columns.Add("pno1", System.Type.GetType("System.Int32"))
            dtMUnit.Columns.Add("batchno", System.Type.GetType("System.String"))
            dtMUnit.Columns.Add("productPos", System.Type.GetType("System.Int32"))
            dtMUnit.Columns.Add("pack2", System.Type.GetType("System.Int32"))
            dtMUnit.Columns.Add("QFR", System.Type.GetType("System.String"))
            dtMUnit.Columns.Add("1", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("2", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("3", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("4", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("5", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("6", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("7", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("8", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("9", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("10", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("11", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("12", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("13", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("14", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("15", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("16", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("17", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("18", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("19", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("20", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("21", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("22", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("23", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("24", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("25", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("26", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("27", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("28", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("29", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("30", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("unitType", System.Type.GetType("System.String"))
        End If

        Dim index As Integer

        ' index counts the non-zero amounts and sets how many passes the loop below makes. Each
        ' pass is tied to one amount by its position: qty at 0, free at 1, rpl at 2.
        If qty <> 0 Then index += 1
        If free <> 0 Then index += 1
        If rpl <> 0 Then index += 1

        If sectorId = 5 Then
            For i As Integer = 0 To index - 1
                dr = dtMUnit.NewRow
                dr.Item("pno1") = pno1
                dr.Item("batchno") = batchNo
                dr.Item("productPos") = ProdPos
                ' The trimmed pack text goes into the Int32 pack2 column, so it must be a bare
                ' number such as "10".
                dr("pack2") = pack2.Trim

                If qty <> 0 And i = 0 Then
                    dr.Item("1") = qty
                    dr.Item("2") = 0
                    dr.Item("QFR") = "Q"
                    dtMUnit.Rows.Add(dr)
                ElseIf free <> 0 And i = 1 Then
                    dr.Item("1") = free
                    dr.Item("2") = 0
                    dr.Item("QFR") = "F"
                    dtMUnit.Rows.Add(dr)
                ElseIf rpl <> 0 And i = 2 Then
                    dr.Item("1") = rpl
                    dr.Item("2") = 0
                    dr.Item("QFR") = "R"
                    dtMUnit.Rows.Add(dr)
                End If
                ' unitType is set after Add, but the added row is the same object, so the value
                ' appears in the table. On a pass that added nothing, the row is simply dropped.
                dr.Item("unitType") = unitType
            Next
        End If
    End Function

    ''' <summary>
    ''' Loads an existing bill's rows from table tbl, for invno and entryType, into dtMUnit. Only
    ''' the keys, pack2, columns "1" and "2", QFR and unitType are copied, so columns "3" to "30"
    ''' stay DBNull. Returns False and closes the connection when the query fails or finds no rows.
    ''' </summary>
    Public Function dmFillMultiUnitDatatableFromExistingBill(ByRef dtMUnit As DataTable, ByVal invno As String, ByVal entryType As String, ByVal tbl As String) As Boolean
        Dim pno1 As Long
        Dim pack As Integer
        Dim i1 As Double = 0
        Dim i2 As Double = 0

        Dim qty As String = String.Empty
        Dim batchNo As String = String.Empty
        Dim prodPos As String = String.Empty
        Dim unitType As String = String.Empty
        Dim qfr As String = String.Empty
        Dim strsql As String = String.Empty
        Dim cmd As OleDb.OleDbCommand
        Dim dr As OleDb.OleDbDataReader
        Dim dtMUnit1 As DataRow

        Dim conTemp As New OleDb.OleDbConnection(ADOStrcnn4)
        conTemp.Open()

        If dtMUnit.Columns.Count = 0 Then
            dtMUnit.Columns.Add("pno1", System.Type.GetType("System.Int32"))
            dtMUnit.Columns.Add("batchno", System.Type.GetType("System.String"))
            dtMUnit.Columns.Add("productPos", System.Type.GetType("System.Int32"))
            dtMUnit.Columns.Add("pack2", System.Type.GetType("System.Int32"))
            dtMUnit.Columns.Add("QFR", System.Type.GetType("System.String"))

            dtMUnit.Columns.Add("1", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("2", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("3", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("4", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("5", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("6", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("7", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("8", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("9", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("10", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("11", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("12", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("13", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("14", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("15", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("16", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("17", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("18", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("19", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("20", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("21", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("22", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("23", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("24", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("25", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("26", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("27", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("28", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("29", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("30", System.Type.GetType("System.Decimal"))
            dtMUnit.Columns.Add("unitType", System.Type.GetType("System.String"))
        End If

        ' tbl and entryType are placed into the SQL text. The invoice number goes in through the
        ' positional parameter.
        Dim sqlCmd As String = "select * from " & tbl & " where invno = ? and EntType=" & entryType & ""

        Dim cmd1 As New OleDb.OleDbCommand(sqlCmd, conTemp)
        cmd1.Parameters.AddWithValue("?", If(invno, ""))

        Try
            dr = cmd1.ExecuteReader
            If dr.HasRows = False Then
                conTemp.Close()
                Return False
            End If
        Catch ex As Exception
            conTemp.Close()
            Return False
        End Try
        ' Reader values are assigned as they are, so a DBNull in the source stays DBNull in the
        ' new row.
        While (dr.Read)
            dtMUnit1 = dtMUnit.NewRow
            dtMUnit1("pno1") = dr("pno1")
            dtMUnit1("batchno") = dr("batchno")
            dtMUnit1("productPos") = dr("productPos")
            dtMUnit1("pack2") = dr("pack2")

            dtMUnit1("1") = dr("1")
            dtMUnit1("2") = dr("2")
            dtMUnit1("QFR") = dr("QFR")
            dtMUnit1("unitType") = dr("unitType")
            dtMUnit.Rows.Add(dtMUnit1)
        End While

        conTemp.Close()

    End Function

    ''' <summary>
    ''' Returns a short " [packs-pieces]" tag built from the first dtMUnit row matching the product,
    ''' batch, QFR and position, or "" when nothing matches. The tag is produced only when sectorId
    ''' equals 5. For example, a row with 3 in column "1" and 4 in column "2" gives " [3-4]".
    ''' </summary>
    Public Function getTabStripQtyInfo(ByVal dtMUnit As DataTable, ByVal pno1 As Integer, ByVal batchno As String, ByVal prodPos As Integer, Optional ByVal QFR As String = "Q") As String
        If sectorId <> 5 Then
            Return ""
        End If
        If dtMUnit.Rows.Count > 0 Then
            ' Numbers are quoted in the filter. DataTable expressions convert the quoted text to
            ' each column's type when comparing. A batch number containing a quote would break the
            ' filter.
            Dim grows() As DataRow = dtMUnit.Select("pno1='" & pno1 & "' and batchno='" & batchno & "' and QFR='" & QFR & "' and productPos='" & prodPos & "'")
            If grows.Length > 0 Then
                Return " [" & Val(grows(0).Item("1").ToString) & "-" & Val(grows(0).Item("2").ToString) & "]"
            Else
                Return ""
            End If
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Returns the same " [a-b]" tag for one product and batch, read from the stored detail rows of
    ''' a saved invoice. fromWhereTBL picks the table: SALE, PURCHASE, OUT or IN, in any letter
    ''' case. On Error Resume Next carries on past any failure, and an empty result gives "".
    ''' </summary>
    Public Function getTabStripQtyInfoForReturnBrowserCDT_DBT(ByVal pno1 As Integer, ByVal batchno As String, ByVal fromWhereTBL As String, ByVal entType As String, ByVal invNo As String) As String
        On Error Resume Next

        Dim da As New OleDb.OleDbDataAdapter
        Dim ds As New DataTable
        Dim sqlStr As String = String.Empty
        Dim tbl As String = String.Empty

        If fromWhereTBL.ToUpper = "SALE" Then
            tbl = "saleDetailVariety"
            ' For sales, the invoice number is upper-cased and its "SALE-" and "TOUT-" prefixes
            ' are removed. For example, "sale-102" becomes "102".
            invNo = Replace(invNo.ToUpper, "SALE-", "")
            invNo = Replace(invNo.ToUpper, "TOUT-", "")
        ElseIf fromWhereTBL.ToUpper = "PURCHASE" Then
            tbl = "purchaseDetailVariety"
        ElseIf fromWhereTBL.ToUpper = "OUT" Then
            tbl = "OutDetailVariety"
        ElseIf fromWhereTBL.ToUpper = "IN" Then
            tbl = "InDetailVariety"
        End If

        sqlStr = "select * from " & tbl & " where EntType=" & entType & " and " & _
        "invno=? and batchno =? and pno1=" & pno1 & ""

        da = New OleDb.OleDbDataAdapter(sqlStr, ADOStrcnn4)
        da.SelectCommand.Parameters.AddWithValue("?", If(invNo, ""))
        da.SelectCommand.Parameters.AddWithValue("?", If(batchno, ""))
        da.Fill(ds)
        If ds.Rows.Count > 0 Then
            ' Unlike getTabStripQtyInfo, the stored values are shown with ToString, without
            ' passing through Val.
            Return " [" & ds.Rows(0).Item("1").ToString & "-" & ds.Rows(0).Item("2").ToString & "]"
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Returns every stockVariety row for pno1, one per batch, with all columns. There is no error
    ''' handling here, so a failed query throws to the caller.
    ''' </summary>
    Public Function getTabStripQtyInfoFromStockByQuery(ByVal pno1 As Integer) As DataTable
        Dim da As New OleDb.OleDbDataAdapter
        Dim ds As New DataTable
        Dim sqlStr As String = String.Empty

        sqlStr = "select * from stockVariety where pno1 =" & pno1
        da = New OleDb.OleDbDataAdapter(sqlStr, ADOStrcnn4)
        da.Fill(ds)
        Return ds
    End Function

End Class
