' Handles keyboard input in the sale detail grid dg on pmsFrmSale, driving product and tax plan
' pickers, recalculating line tax and bill totals, and committing or deleting rows. Values pass
' between columns by fixed index: column 0 holds the product name, 18 its id, 11 the tax plan, 6
' to 10 the editable figures, 15 the computed tax, and 19 a row serial. After any edit to columns
' 6 to 11, the code calls sk_CalTaxAmt, then Sk_SaleDetailProdTotalForGrid, then
' Sk_GetSaleBillGrossForGrid, in that order. Rows are committed through Sk_FillSaleDetailFromGrid
' and removed through Sk_FillSaleDetailFromGridDelete.
Imports ELDETRO.pmsCommon
Imports System.Data.SqlClient
Partial Public Class pmsFrmSale
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Receives focus on Escape when neither TxtCashDison nor TxtOtherAdj is visible.
    ''' </summary>
    Public WithEvents TxtRemarks As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Each key is handled by a separate column test, so a single key press can pass through
    ''' several of the blocks below in order. The form's ColumnIndex value selects the block, while
    ''' r_ind always comes from the current row.
    ''' </summary>
    Private Sub dg_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dg.KeyDown
        ' Any runtime error in a statement is skipped and execution continues with the next one,
        ' so a failed step does not stop the rest of the handler.
        On Error Resume Next
        Dim PSCODE As String = String.Empty
        Dim r_ind As Integer
        Dim sql_exe As String = String.Empty
        ' Captured once, so later row additions in this handler still refer to the row where the
        ' key was pressed.
        r_ind = dg.CurrentRow.Index
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Space Then
            If ColumnIndex = 0 Then
                ' A blank cell yields an empty code instead of Nothing, so the Trim test below can
                ' run.
                PSCODE = IIf(dg.Rows(r_ind).Cells(0).Value = Nothing, "", dg.Rows(r_ind).Cells(0).Value)
                ' The picker opens when the name is blank or is not found under pname in the
                ' product list. Space always opens it, even for a name that is already valid.
                If PSCODE.Trim = "" Or pmsCheckItemsInTable_Sql(dg.Rows(r_ind).Cells(ColumnIndex).Value, "pname", pms_tbl_ProductTableList, 0) = False Or e.KeyCode = Keys.Space Then
                    Dim fld As String = String.Empty
                    Dim w As String = String.Empty
                    Dim h As String = String.Empty
                    fld = "NO,PRODUCT NAME,PNO,SALE TAX,PACKING,GROUP,COMPANY"
                    w = "75,200,200,100,80,200,300"
                    h = "16,16,16,16,64,16,16"
                    Dim pmsd As New pmsDialog
                    Dim msg As String = String.Empty
                    Dim cur_cell As DataGridViewCell = dg(0, r_ind)
                    ' The dialog returns the chosen row as one string; an empty result means
                    ' nothing was picked, and the row is left as it was.
                    msg = pmsd.asShowDialog(Me, pmsNewFormDeligate(frmProdudctList, "frmProdudctList"), "Product List", pmsProductDataTable, fld, w, h, 1, "0,1,3", pmsGridClientLocation(dg, r_ind, ColumnIndex), True, 600, 300, 1, 0, 1)
                    If msg = "" Then Exit Sub
                    ' Replacing a product that is already on the row first removes its detail
                    ' through the delete routine, with the flag False, keyed by the serial in
                    ' column 19. It then blanks every column except the last, so the serial
                    ' survives.
                    If dg.CurrentRow.Cells(0).Value <> "" Then
                        Sk_FillSaleDetailFromGridDelete(Me, r_ind, dg.Rows(r_ind).Cells(19).Value, False)
                        For j As Integer = 0 To dg.ColumnCount - 2
                            dg.Rows(r_ind).Cells(j).Value = ""
                        Next
                    End If
                    Dim my_arr() As String
                    ' For a result such as 12::SOAP::TAXA, the pieces fill column 18 with 12,
                    ' column 0 with SOAP and column 11 with TAXA.
                    my_arr = Split(msg, "::")
                    dg.Rows(r_ind).Cells(0).Value = my_arr(1)
                    dg.Rows(r_ind).Cells(18).Value = my_arr(0)
                    dg.Rows(r_ind).Cells(11).Value = my_arr(2)
                    ' Queues a Tab keystroke so that input moves on from the name cell after the
                    ' fill.
                    SendKeys.Send("{TAB}")
                    Dim pid As Long
                    If dg(18, r_ind).Value = Nothing Then
                    Else
                        ' Val turns a non-numeric id into 0, which skips the batch load below.
                        pid = Val(dg(18, r_ind).Value)
                    End If
                    If pid > 0 Then
                        ' A product id of 12 calls asLoadBatch("12").
                        asLoadBatch(pid.ToString)
                    End If
                End If
            Else
                ' For any column other than 0, Enter or Space queues a Tab here, before the
                ' per-column blocks below run.
                SendKeys.Send("{TAB}")
            End If
            ' Column 1 reloads batches for the product id already stored in column 18.
            If ColumnIndex = 1 Then
                Dim pid As Long
                If dg(18, r_ind).Value = Nothing Then
                Else
                    pid = Val(dg(18, r_ind).Value)
                End If
                If pid > 0 Then
                    asLoadBatch(pid.ToString)
                End If
            End If
        End If
        
        If ColumnIndex = 4 Then
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")

            End If
        End If
        If ColumnIndex = 5 Then
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")

            End If
        End If
        If ColumnIndex = 6 Then
            If e.KeyCode = Keys.Enter Then
                ' Val reads text such as "abc" as 0, so a non-numeric entry is stored as 0. An
                ' entry of "5" is stored as 5.
                Dim av As Double = Val(dg.CurrentCell.Value)
                If av = 0 Then
                    dg.Rows(r_ind).Cells(6).Value = 0
                Else
                    If av > 0 Then
                        dg.Rows(r_ind).Cells(ColumnIndex).Value = av
                    Else
                        If dg.Rows(r_ind).Cells(6).Value = "" Then dg.Rows(r_ind).Cells(6).Value = 0
                    End If
                End If

                ' Recomputes the line tax into column 15 from the tax plan in 11 and the figures
                ' in 6 to 10, with column 7 passed twice.
                dg.Rows(r_ind).Cells(15).Value = sk_CalTaxAmt(dg.Rows(r_ind).Cells(11).Value, dg.Rows(r_ind).Cells(7).Value, dg.Rows(r_ind).Cells(6).Value, dg.Rows(r_ind).Cells(7).Value, dg.Rows(r_ind).Cells(8).Value, dg.Rows(r_ind).Cells(9).Value, 0, 0, 0, dg.Rows(r_ind).Cells(10).Value, "")
                Call Sk_SaleDetailProdTotalForGrid(Me)
                ' The bill gross is refreshed only when columns 13, 14 and 15 all hold text.
                If dg.Rows(r_ind).Cells(13).Value <> "" And dg.Rows(r_ind).Cells(14).Value <> "" And dg.Rows(r_ind).Cells(15).Value <> "" Then
                    Call Sk_GetSaleBillGrossForGrid(Me)
                End If
            End If
        End If
        If ColumnIndex = 7 Then
            If e.KeyCode = Keys.Enter Then

                ' Same recalculation path as column 6. Here a blank or zero entry becomes 0 before
                ' the tax is recomputed.
                Dim av As String = dg.CurrentCell.Value
                If av = 0 Then
                    dg.Rows(r_ind).Cells(7).Value = 0
                Else
                    If av > 0 Then
                        dg.Rows(r_ind).Cells(ColumnIndex).Value = av
                    Else
                        If "" + dg.Rows(r_ind).Cells(7).Value = "" Then dg.Rows(r_ind).Cells(7).Value = 0
                    End If
                End If

                dg.Rows(r_ind).Cells(15).Value = sk_CalTaxAmt(dg.Rows(r_ind).Cells(11).Value, dg.Rows(r_ind).Cells(7).Value, dg.Rows(r_ind).Cells(6).Value, dg.Rows(r_ind).Cells(7).Value, dg.Rows(r_ind).Cells(8).Value, dg.Rows(r_ind).Cells(9).Value, 0, 0, 0, dg.Rows(r_ind).Cells(10).Value, "")
                Call Sk_SaleDetailProdTotalForGrid(Me)
                If dg.Rows(r_ind).Cells(13).Value <> "" And dg.Rows(r_ind).Cells(14).Value <> "" And dg.Rows(r_ind).Cells(15).Value <> "" Then
                    Call Sk_GetSaleBillGrossForGrid(Me)
                End If
            End If
        End If
        If ColumnIndex = 8 Then
            If e.KeyCode = Keys.Enter Then
                ' For column 8, any entry other than zero is kept as typed, and only a blank cell
                ' is replaced with 0.
                Dim av As String = dg.CurrentCell.Value
                If av = 0 Then
                    dg.Rows(r_ind).Cells(8).Value = 0
                Else

                    If dg.Rows(r_ind).Cells(8).Value = "" Then dg.Rows(r_ind).Cells(8).Value = 0
                End If

                dg.Rows(r_ind).Cells(15).Value = sk_CalTaxAmt(dg.Rows(r_ind).Cells(11).Value, dg.Rows(r_ind).Cells(7).Value, dg.Rows(r_ind).Cells(6).Value, dg.Rows(r_ind).Cells(7).Value, dg.Rows(r_ind).Cells(8).Value, dg.Rows(r_ind).Cells(9).Value, 0, 0, 0, dg.Rows(r_ind).Cells(10).Value, "")
                Call Sk_SaleDetailProdTotalForGrid(Me)
                If dg.Rows(r_ind).Cells(13).Value <> "" And dg.Rows(r_ind).Cells(14).Value <> "" And dg.Rows(r_ind).Cells(15).Value <> "" Then
                    Call Sk_GetSaleBillGrossForGrid(Me)
                End If
            End If
        End If
        If ColumnIndex = 9 Then
            If e.KeyCode = Keys.Enter Then
                ' Column 9 follows the same rule as column 8.
                Dim av As String = dg.CurrentCell.Value
                If av = 0 Then
                    dg.Rows(r_ind).Cells(9).Value = 0
                Else

                    If dg.Rows(r_ind).Cells(9).Value = "" Then dg.Rows(r_ind).Cells(9).Value = 0
                End If

                dg.Rows(r_ind).Cells(15).Value = sk_CalTaxAmt(dg.Rows(r_ind).Cells(11).Value, dg.Rows(r_ind).Cells(7).Value, dg.Rows(r_ind).Cells(6).Value, dg.Rows(r_ind).Cells(7).Value, dg.Rows(r_ind).Cells(8).Value, dg.Rows(r_ind).Cells(9).Value, 0, 0, 0, dg.Rows(r_ind).Cells(10).Value, "")
                Call Sk_SaleDetailProdTotalForGrid(Me)
                If dg.Rows(r_ind).Cells(13).Value <> "" And dg.Rows(r_ind).Cells(14).Value <> "" And dg.Rows(r_ind).Cells(15).Value <> "" Then
                    Call Sk_GetSaleBillGrossForGrid(Me)
                End If
            End If
        End If

        If ColumnIndex = 10 Then
            If e.KeyCode = Keys.Enter Then

                ' Column 10 follows the same rule as column 8. Column 10 is the last figure passed
                ' to sk_CalTaxAmt.
                Dim av As String = dg.CurrentCell.Value
                If av = 0 Then
                    dg.Rows(r_ind).Cells(10).Value = 0
                Else
                    If dg.Rows(r_ind).Cells(10).Value = "" Then dg.Rows(r_ind).Cells(10).Value = 0

                End If
                dg.Rows(r_ind).Cells(15).Value = sk_CalTaxAmt(dg.Rows(r_ind).Cells(11).Value, dg.Rows(r_ind).Cells(7).Value, dg.Rows(r_ind).Cells(6).Value, dg.Rows(r_ind).Cells(7).Value, dg.Rows(r_ind).Cells(8).Value, dg.Rows(r_ind).Cells(9).Value, 0, 0, 0, dg.Rows(r_ind).Cells(10).Value, "")
                Call Sk_SaleDetailProdTotalForGrid(Me)
                If dg.Rows(r_ind).Cells(13).Value <> "" And dg.Rows(r_ind).Cells(14).Value <> "" And dg.Rows(r_ind).Cells(15).Value <> "" Then
                    Call Sk_GetSaleBillGrossForGrid(Me)
                End If
            End If
        End If
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Space Then
            If ColumnIndex = 11 Then
                PSCODE = IIf(dg.Rows(r_ind).Cells(11).Value = Nothing, "", dg.Rows(r_ind).Cells(0).Value)
                ' The tax plan picker opens when the name is blank, when taxname is not found in
                ' the tax plan table, or always on Space.
                If PSCODE.Trim = "" Or pmsCheckItemsInTable_Sql(dg.Rows(r_ind).Cells(ColumnIndex).Value, "taxname", pms_tbl_TaxPlanTable, 0) = False Or e.KeyCode = Keys.Space Then
                    Dim dv_group As DataView = pms_tbl_TaxPlanTable.DefaultView
                    ' The filter is set on the table's shared DefaultView, so other code that
                    ' reads that view also sees only rows with applicablefor = 1.
                    dv_group.RowFilter = "applicablefor=1 "
                    Dim dt_group_d As New DataTable
                    ' The True argument keeps only distinct taxname and sno pairs.
                    dt_group_d = dv_group.ToTable("taxPlan", True, "taxname", "sno")
                    Dim pmsd2 As New pmsDialog
                    Dim g As String = String.Empty
                    Dim tax_sel As Object
                    tax_sel = pmsd2.asShowDialog(Me, pmsNewFormDeligate(frmTaxPlanList, "frmTaxPlanList"), "Taxplan List", dt_group_d, "TAXPLAN NAME,", "200,0", "16,16", 0, "0", pmsGridClientLocation(dg, r_ind, ColumnIndex), True, 210, 200, 1, 0, 1)
                    dg.Rows(r_ind).Cells(ColumnIndex).Value = tax_sel
                    ' An empty pick becomes 0 before the tax is recalculated.
                    If dg.Rows(r_ind).Cells(11).Value = "" Then dg.Rows(r_ind).Cells(11).Value = 0

                    dg.Rows(r_ind).Cells(15).Value = sk_CalTaxAmt(dg.Rows(r_ind).Cells(11).Value, dg.Rows(r_ind).Cells(7).Value, dg.Rows(r_ind).Cells(6).Value, dg.Rows(r_ind).Cells(7).Value, dg.Rows(r_ind).Cells(8).Value, dg.Rows(r_ind).Cells(9).Value, 0, 0, 0, dg.Rows(r_ind).Cells(10).Value, "")
                    Call Sk_SaleDetailProdTotalForGrid(Me)
                    If dg.Rows(r_ind).Cells(13).Value <> "" And dg.Rows(r_ind).Cells(14).Value <> "" And dg.Rows(r_ind).Cells(15).Value <> "" Then
                        Call Sk_GetSaleBillGrossForGrid(Me)
                        Dim tax_m As String = String.Empty
                        If Not String.IsNullOrEmpty(dg.Rows(r_ind).Cells(11).Value) Then tax_m = dg.Rows(r_ind).Cells(11).Value
                        dg.Rows(r_ind).Cells(11).Value = tax_m
                    End If
                End If
            End If
        End If
        If ColumnIndex = 12 Then
            If e.KeyCode = Keys.Enter Then
                PSCODE = IIf(dg.Rows(r_ind).Cells(12).Value = Nothing, "", dg.Rows(r_ind).Cells(0).Value)
                If PSCODE.Trim = "" Or pmsCheckItemsInTable_Sql(dg.Rows(r_ind).Cells(ColumnIndex).Value, "pname", pms_tbl_ProductTableList, 0) = False Or e.KeyCode = Keys.Space Then
                    ' Column 12 loads godown names in alphabetical order and binds them into
                    ' TxtGrid.
                    sql_exe = "Select GodownName As B From Godown Order By GodownName"
                    Dim dt As New DataTable
                    dt = pmsReturnDataTable(sql_exe)
                    Dim rt = JKBindDataGrid(TxtGrid, dt, 0, 0, "GODOWN NAME", pmsCon, TxtGrid, "250", "16", "", "GODOWN NAME")
                Else

                End If
            End If
        End If
        If ColumnIndex = 13 Then
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            End If
        End If
        If ColumnIndex = 14 Then
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            End If
        End If
        If ColumnIndex = 15 Then
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            End If
        End If
        If ColumnIndex = 16 Then
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            End If
        End If
        If ColumnIndex = 17 Then
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            End If
        End If
        ' PageDown commits the current row and then looks for a place for the next entry.
        If e.KeyCode = Keys.PageDown Then
            Sk_FillSaleDetailFromGrid(Me, r_ind)
            For r As Integer = 0 To dg.Rows.Count - 1
                ' If any row has a blank name, focus goes back to column 0 of the row where the
                ' key was pressed, not to the blank row.
                If dg.Rows(r).Cells(0).Value.ToString = "" Then
                    dg.Rows(r_ind).Cells(0).Selected = True
                    dg.CurrentCell = dg.Rows(r_ind).Cells(0)

                Else
                    ' If every row has a name, one row is added at the end. Its serial in column
                    ' 19 is the new row count, so four rows give a serial of 4.
                    If r = dg.Rows.Count - 1 Then
                        dg.Rows.Add(1)
                        Dim rc As Int32 = dg.RowCount - 1
                        dg.Rows(rc).Cells(19).Value = dg.RowCount
                        dg.Rows(rc).Cells(0).Selected = True
                        dg.Rows(rc).Cells(0).Value = ""

                        dg.CurrentCell = dg.Rows(rc).Cells(0)
                    End If
                End If
            Next
        End If
        If e.KeyCode = Keys.Delete Then
            Dim ans As DialogResult
            ' Delete is ignored on the last row when it has no product name.
            If r_ind = dg.RowCount - 1 Then
                If dg.CurrentRow.Cells(0).Value = "" Then Exit Sub
            End If
            ans = MessageBox.Show("Are you sure to DELETE Product:  " & dg.Rows(r_ind).Cells(0).Value & "?", "Delete Record", MessageBoxButtons.YesNo)
            If ans = Windows.Forms.DialogResult.Yes Then
                ' The flag True marks this as a real removal, unlike the replacement path above
                ' that passes False.
                Sk_FillSaleDetailFromGridDelete(Me, r_ind, dg.Rows(r_ind).Cells(19).Value, True)

                ' If the grid is left empty, a fresh row with serial 1 is added so input can
                ' continue.
                If dg.RowCount = 0 Then
                    dg.Rows.Add()
                    dg.Rows(dg.RowCount - 1).Cells(19).Value = dg.RowCount
                End If
            End If
        End If
        ' Escape moves focus to the first visible field among TxtCashDison, TxtOtherAdj and
        ' TxtRemarks.
        If e.KeyCode = Keys.Escape Then
            If TxtCashDison.Visible = True Then
                TxtCashDison.Focus()
            Else
                If TxtOtherAdj.Visible Then
                    TxtOtherAdj.Focus()
                Else
                    TxtRemarks.Focus()
                End If

            End If


        End If
        If e.KeyCode = Keys.Enter Then
            ' Enter in a column past 12 commits the row and then uses the same find-or-append scan
            ' as PageDown.
            If dg.CurrentCell.ColumnIndex > 12 Then
                Sk_FillSaleDetailFromGrid(Me, r_ind)
                ' Two Left keystrokes are queued to pull the cursor back after the earlier Tab
                ' handling.
                SendKeys.Send("{LEFT}")
                SendKeys.Send("{LEFT}")
                For r As Integer = 0 To dg.Rows.Count - 1
                    If dg.Rows(r).Cells(0).Value.ToString = "" Then
                        dg.Rows(r_ind).Cells(0).Selected = True
                        dg.CurrentCell = dg.Rows(r_ind).Cells(0)
                        If Not dg.CurrentCell.ColumnIndex = 0 Then
                            dg.CurrentCell = dg.Rows(r_ind).Cells(0)
                        End If
                    Else
                        If r = dg.Rows.Count - 1 Then
                            dg.Rows.Add(1)
                            ' The count is read after the row is added, so the new row's serial
                            ' equals its 1-based position.
                            Dim rc As Int32 = dg.Rows.Count
                            dg.Rows(r + 1).Cells(19).Value = rc
                            dg.Rows(r + 1).Cells(0).Selected = True
                            dg.Rows(r + 1).Cells(0).Value = ""
                            dg.CurrentCell = dg.Rows(r + 1).Cells(0)
                            If Not dg.CurrentCell.ColumnIndex = 0 Then
                                dg.CurrentCell = dg.Rows(r + 1).Cells(0)
                            End If
                        End If
                    End If
                Next
            Else
                ' Enter in any column from 1 to 12 ends the handler here.
                If dg.CurrentCell.ColumnIndex > 0 Then
                    Exit Sub
                End If
            End If

        End If

    End Sub
 
End Class
