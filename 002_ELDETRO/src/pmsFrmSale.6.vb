' Handles input on the sale form's item rows in dg. Edits in columns 4–11 make pmsModSale
' recalculate the product and bill totals. The txtPrd text box is laid over the current cell to
' take typed input, write it back and move to the next visible column. Context-menu items save
' column choices through pmsCommonClass, keyed by the upper-cased form Tag, and asShowHideObjects
' applies them to columns and panels, widening the remaining columns. The bill series box looks up
' billseries, offers a pick list when the name is blank or unknown, and has pmsModSale prepare the
' invoice number and reset the rows when the series changes. Nearly every handler uses On Error
' Resume Next, so a failing statement is skipped and execution carries on with the next one.
Partial Public Class pmsFrmSale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' GroupBox3's location is one of the offsets asShowTextBox adds to place txtPrd, so the
    ''' overlay lines up only while dg sits at dg.Location inside GroupBox3.
    ''' </summary>
    Public WithEvents GroupBox3 As System.Windows.Forms.GroupBox

    ''' <summary>
    ''' Recalculates totals when a value in the current row changes; the column test reads the
    ''' form-level ColumnIndex value, not e.ColumnIndex.
    ''' </summary>
    Private Sub dg_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg.CellValueChanged
        On Error Resume Next

        ' With no rows there is no current row to read, so the handler leaves before touching
        ' dg.CurrentRow.
        If dg.Rows.Count <= 0 Then Exit Sub

        Dim CRow As Integer
        CRow = dg.CurrentRow.Index

        ' Only columns 4 through 11 lead to recalculation; any other column exits with nothing
        ' changed.
        If ColumnIndex = 4 Or ColumnIndex = 5 Or ColumnIndex = 6 Or ColumnIndex = 7 Or ColumnIndex = 8 Or ColumnIndex = 9 Or ColumnIndex = 10 Or ColumnIndex = 11 Then
            ' All eight cells 4–11 must be non-negative. Val turns blank or non-numeric text into
            ' 0, so empty cells pass; a cell 9 holding "-5" gives -5 and the row is left
            ' unrecalculated.
            If Val(dg.Rows(CRow).Cells(4).Value) >= 0 And Val(dg.Rows(CRow).Cells(5).Value) >= 0 And Val(dg.Rows(CRow).Cells(6).Value) >= 0 And Val(dg.Rows(CRow).Cells(7).Value) >= 0 And Val(dg.Rows(CRow).Cells(8).Value) >= 0 And Val(dg.Rows(CRow).Cells(9).Value) >= 0 And Val(dg.Rows(CRow).Cells(10).Value) >= 0 And Val(dg.Rows(CRow).Cells(11).Value) >= 0 Then
                ' The row total is refreshed first; the bill gross follows only when cells 13, 14
                ' and 15 of the current row are all non-blank.
                pmsModSale.Sk_SaleDetailProdTotalForGrid(Me)
                If dg.Rows(CRow).Cells(13).Value <> "" And dg.Rows(CRow).Cells(14).Value <> "" And dg.Rows(CRow).Cells(15).Value <> "" Then
                    pmsModSale.Sk_GetSaleBillGrossForGrid(Me)
                End If
                Exit Sub
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' When cell 4 of the current row has text, or cell 7 converts to True, cell 4 is overwritten
    ''' with the form-level Total multiplied by cell 9.
    ''' </summary>
    Function CalculateNetTotal() As String
        Dim currentRow As Integer
        currentRow = dg.CurrentRow.Index
        On Error Resume Next

        Dim strNetTotal As String
        If (dg.Rows(currentRow).Cells(4).Value <> "" Or dg.Rows(currentRow).Cells(7).Value) Then dg.Rows(currentRow).Cells(4).Value = Total * dg.Rows(currentRow).Cells(9).Value

    End Function

    ''' <summary>
    ''' Every finished cell edit tries to move forward through ChangeSelectionToNextCell.
    ''' </summary>
    Private Sub dg_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg.CellEndEdit
        On Error Resume Next
        ChangeSelectionToNextCell()
    End Sub
    ''' <summary>
    ''' Moves on by sending a Tab keystroke, leaving the actual move to the control with focus. The
    ''' Tab is sent only when column 0 of the row at the form-level RowIndex holds text, so a row
    ''' without a product name keeps its current cell.
    ''' </summary>
    Private Sub ChangeSelectionToNextCell()

        On Error Resume Next
        Dim Trow As Integer
        Trow = dg.CurrentRow.Index
        If dg.CurrentCell IsNot Nothing Then
            Dim nextRowIndex As Integer = dg.CurrentCell.RowIndex
            Dim nextColumnIndex As Integer = dg.CurrentCell.ColumnIndex

            ' For example, column 5 becomes 6, and stepping past the last column wraps to column 0
            ' of the next row.
            nextColumnIndex += 1

            If nextColumnIndex = dg.ColumnCount Then
                nextColumnIndex = 0
                nextRowIndex += 1
            End If

            If (dg.Rows(RowIndex).Cells(0).Value <> "") Then
                SendKeys.Send("{TAB}")
            End If
        End If


    End Sub
    ''' <summary>
    ''' Resets the whole current row to a regular Bookman Old Style 9.75 font as a cell is left,
    ''' replacing any font set on that row's default style.
    ''' </summary>
    Private Sub dg_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg.CellLeave
        On Error Resume Next
        Dim f2 As New Font("Bookman Old Style", 9.75, FontStyle.Regular)
        dg.CurrentRow.DefaultCellStyle.Font = f2
    End Sub
    Private Sub Graphics(ByVal p1 As Object)
        On Error Resume Next
    End Sub

    ''' <summary>
    ''' Each context-menu handler passes the clicked item and the form Tag to
    ''' pmsEnableDisableContextMenu; the Tag is upper-cased so its casing does not change the key.
    ''' </summary>
    Private Sub tsmi_P_MRP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_P_MRP.Click
        On Error Resume Next
        Dim pmscomm As New pmsCommonClass

        pmscomm.pmsEnableDisableContextMenu(sender, Me.Tag.ToString.ToUpper)

    End Sub
    Private Sub tsmi_P_FREE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_P_FREE.Click
        On Error Resume Next
        Dim pmscomm As New pmsCommonClass

        pmscomm.pmsEnableDisableContextMenu(sender, Me.Tag.ToString.ToUpper)
    End Sub
    Private Sub tsmi_P_RPL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim pmscomm As New pmsCommonClass
        pmscomm.pmsEnableDisableContextMenu(sender, Me.Tag.ToString.ToUpper)
    End Sub
    Private Sub tsmi_P_DISPER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_P_DISPER.Click
        On Error Resume Next
        Dim pmscomm As New pmsCommonClass
        pmscomm.pmsEnableDisableContextMenu(sender, Me.Tag.ToString.ToUpper)
    End Sub
    Private Sub tsmi_P_DISRS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_P_DISRS.Click
        On Error Resume Next
        Dim pmscomm As New pmsCommonClass

        pmscomm.pmsEnableDisableContextMenu(sender, Me.Tag.ToString.ToUpper)
    End Sub


    Private Sub ShowTaxPlanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_P_TAXPLAN.Click
        On Error Resume Next
        Dim pmscomm As New pmsCommonClass
        pmscomm.pmsEnableDisableContextMenu(sender, Me.Tag.ToString.ToUpper)
    End Sub
    ''' <summary>
    ''' Applies the saved context-menu states to dg columns and panels. ct and ColumnNo are used as
    ''' parallel lists: entry i of the list returned by pmsCheckUncheckContextMenu governs column
    ''' ColumnNo(i), so the two orders must match.
    ''' </summary>
    Private Sub asShowHideObjects()
        On Error Resume Next
        Dim pmscomm As New pmsCommonClass
        Dim ct As New ArrayList
        Dim ColumnNo As New ArrayList
        ct.Add(tsmi_P_MRP)
        ct.Add(tsmi_P_FREE)
        ct.Add(tsmi_P_DISPER)
        ct.Add(tsmi_P_DISRS)
        ct.Add(tsmi_P_TAXPLAN)
        ct.Add(tsmi_P_DiscountAmount)
        ct.Add(tsmi_P_TaxAmount)
        ct.Add(tsmi_P_NetRate)
        ct.Add(tsmi_P_NetAmount)
        ct.Add(tsmi_P_ProductCode)
        ct.Add(tsmi_P_ProductPosition)
        ct.Add(tsmi_SICD)
        ct.Add(tsmi_SOA)

        ' Paired by position with ct: 4 with tsmi_P_MRP, 8 with tsmi_P_FREE, 9 with tsmi_P_DISPER,
        ' 10 with tsmi_P_DISRS, 11 with tsmi_P_TAXPLAN, and so on down the list.
        ColumnNo.Add(4)
        ColumnNo.Add(8) 'Free
        ColumnNo.Add(9) 'TDis%
        ColumnNo.Add(10) 'TDis
        ColumnNo.Add(11) ' Tax
        ColumnNo.Add(14)
        ColumnNo.Add(15)
        ColumnNo.Add(16)
        ColumnNo.Add(17)
        ColumnNo.Add(18)
        ColumnNo.Add(19)

        Dim y As New ArrayList
        y = pmscomm.pmsCheckUncheckContextMenu(ct, Me.Tag.ToString.ToUpper)
        Dim i As Integer

        Dim totWidth As Integer = 0
        Dim mm As String()
        For i = 0 To y.Count - 1
            ' Each returned entry splits on ":" into a name and a flag; a flag whose Val is 0
            ' hides the column, and any other value shows it.
            mm = Split(y(i), ":")

            If Val(mm(1)) = 0 Then
                Dim decWidth As Integer
                decWidth = dg.Columns(ColumnNo(i)).Width
                decWidth = decWidth / 4
                ' Only the first five entries (columns 4, 8, 9, 10 and 11) add their width to
                ' totWidth, so hiding a later column frees no width for the others.
                If i <= 4 Then totWidth = totWidth + dg.Columns(ColumnNo(i)).Width
                dg.Columns(ColumnNo(i)).Visible = False
            Else
                dg.Columns(ColumnNo(i)).Visible = True
            End If
            If mm(0) = "ShowTaxPlanToolStripMenuItem" Then
                If Val(mm(1)) = 0 Then
                    pnlTax.Visible = False
                Else
                    pnlTax.Visible = True
                End If
            End If
            If mm(0) = "tsmi_P_DISPER" Then
                If Val(mm(1)) = 0 Then
                    pnlProdDisc.Visible = False
                Else
                    pnlProdDisc.Visible = True
                End If
            End If
            ' The SICD entry also clears the three cash-discount boxes before setting pnlCashDis
            ' visibility, so every pass through here resets any typed cash discount.
            If mm(0).ToUpper = "TSMI_SICD" Then
                TxtCashDison.Text = ""
                TxtCashDisper.Text = ""
                TxtCashDis.Text = ""

                If Val(mm(1)) = 0 Then
                    pnlCashDis.Visible = False
                Else
                    pnlCashDis.Visible = True
                End If
            End If
        Next
        Dim toVisCols As New ArrayList
        Dim noToVisCols As Integer

        Dim ocw As String
        ' Freed width is shared evenly among the visible columns 0–12. Hiding columns 8 (width 60)
        ' and 11 (width 80) gives totWidth 140; with 7 visible columns each gains 140 / 7 = 20.
        ' The Integer assignment rounds, so 140 across 6 columns adds 23 each.
        If totWidth > 0 Then
            For i = 0 To 12
                If dg.Columns(i).Visible = True Then toVisCols.Add(i)
            Next
            noToVisCols = totWidth / toVisCols.Count
            For i = 0 To 12
                If dg.Columns(i).Visible = True Then
                    dg.Columns(i).Width = dg.Columns(i).Width + noToVisCols
                End If

            Next
            ocw = String.Empty
        End If

        ' Runs after every column's visibility is set, so the panel rules see the final state.
        pmsVisibleTrueFalseOthers()

    End Sub
    ''' <summary>
    ''' Ties panels to column visibility: pnlTax hides when column 11 is hidden, and pnlProdDisc
    ''' hides only when both 9 and 10 are hidden. It only ever hides, so panels shown by
    ''' asShowHideObjects stay shown while their columns are visible.
    ''' </summary>
    Public Sub pmsVisibleTrueFalseOthers()
        On Error Resume Next
        If dg.Columns(11).Visible = False Then pnlTax.Visible = False
        If dg.Columns(9).Visible = False And dg.Columns(10).Visible = False Then pnlProdDisc.Visible = False

    End Sub


    Private Sub tsmi_P_DiscountAmount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_P_DiscountAmount.Click
        On Error Resume Next
        Dim pmscomm As New pmsCommonClass

        pmscomm.pmsEnableDisableContextMenu(sender, Me.Tag.ToString.ToUpper)
    End Sub
    Private Sub tsmi_P_TaxAmount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_P_TaxAmount.Click
        On Error Resume Next
        Dim pmscomm As New pmsCommonClass
        pmscomm.pmsEnableDisableContextMenu(sender, Me.Tag.ToString.ToUpper)
    End Sub
    Private Sub tsmi_P_NetRate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_P_NetRate.Click
        On Error Resume Next
        Dim pmscomm As New pmsCommonClass
        pmscomm.pmsEnableDisableContextMenu(sender, Me.Tag.ToString.ToUpper)
    End Sub

    Private Sub tsmi_P_NetAmount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_P_NetAmount.Click
        On Error Resume Next
        Dim pmscomm As New pmsCommonClass
        pmscomm.pmsEnableDisableContextMenu(sender, Me.Tag.ToString.ToUpper)
    End Sub
    Private Sub tsmi_P_ProductCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_P_ProductCode.Click
        On Error Resume Next
        Dim pmscomm As New pmsCommonClass
        pmscomm.pmsEnableDisableContextMenu(sender, Me.Tag.ToString.ToUpper)
    End Sub
    Private Sub tsmi_P_ProductPosition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_P_ProductPosition.Click
        On Error Resume Next
        Dim pmscomm As New pmsCommonClass
        pmscomm.pmsEnableDisableContextMenu(sender, Me.Tag.ToString.ToUpper)
    End Sub


    ''' <summary>
    ''' Places txtPrd over the current cell, sized like the cell and positioned at
    ''' GroupBox3.Location plus dg.Location plus the cell's display offset inside dg. It is then
    ''' filled with the cell value, focused and fully selected, so typing replaces the old value.
    ''' </summary>
    Private Sub asShowTextBox()
        On Error Resume Next

        With txtPrd
            .AutoSize = False
            .Text = ""
            .Visible = False
            .Size = dg.CurrentCell.Size
            .Location = GroupBox3.Location + dg.Location + dg.GetCellDisplayRectangle(dg.CurrentCell.ColumnIndex, dg.CurrentCell.RowIndex, True).Location
            .Visible = True
            .Text = dg.CurrentCell.Value
            .Focus()
            .SelectAll()
        End With

    End Sub


    ''' <summary>
    ''' Right and Left arrows in the overlay write its text to the current cell, hide it and move to
    ''' the nearest visible column in that direction on the same row.
    ''' </summary>
    Private Sub txtPrd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPrd.KeyDown
        On Error Resume Next
        Dim ColNo As Integer
        Dim RowNo As Integer
        RowNo = dg.CurrentRow.Index
        ColNo = dg.CurrentCell.ColumnIndex
        If e.KeyCode = Keys.Right Then
            dg.CurrentCell.Value = txtPrd.Text
            txtPrd.Text = ""
            txtPrd.Visible = False
            Dim dcInfo As DataGridViewColumn
            ' Walks right past hidden columns. At column 7 with column 8 hidden and 9 visible,
            ' ColNo steps to 8, then column 9 is checked and becomes current. If the scan reaches
            ' the last column index first, the key is suppressed and the cell stays put.
            Do While 1
                dcInfo = New DataGridViewColumn

                dcInfo = dg.Columns(ColNo + 1)
                If dcInfo.Visible = True Then
                    dg.CurrentCell = dg.Rows(RowNo).Cells(ColNo + 1)
                    Exit Do
                Else
                    ColNo = ColNo + 1
                    If ColNo = dg.Columns.Count - 1 Then
                        e.SuppressKeyPress = True
                        Exit Sub
                    End If
                End If
            Loop
        End If
        If e.KeyCode = Keys.Left Then
            ' Left at column 0 does nothing, leaving the overlay open and its text not yet written
            ' back.
            If ColNo = 0 Then
                Exit Sub
            Else
                dg.CurrentCell.Value = txtPrd.Text
                txtPrd.Text = ""
                txtPrd.Visible = False
                Dim dcInfo As DataGridViewColumn
                ' Mirror of the rightward walk, stepping left until a visible column is found.
                Do While 1
                    dcInfo = New DataGridViewColumn

                    dcInfo = dg.Columns(ColNo - 1)
                    If dcInfo.Visible = True Then
                        dg.CurrentCell = dg.Rows(RowNo).Cells(ColNo - 1)
                        Exit Do

                    Else
                        ColNo = ColNo - 1

                    End If
                Loop
            End If

        End If
    End Sub

    ''' <summary>
    ''' Enter in the overlay may first open the product picker on column 0, then writes the text
    ''' back and jumps to the next visible column of the set that Enter moves between.
    ''' </summary>
    Private Sub txtPrd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPrd.KeyPress
        On Error Resume Next
        Dim ColNo As Integer
        Dim RowNo As Integer
        Dim strPname As String = String.Empty
        RowNo = dg.CurrentRow.Index
        ColNo = dg.CurrentCell.ColumnIndex
        If ColNo < 0 Then Exit Sub
        If Asc(e.KeyChar) = Keys.Return Then
            If ColNo = 0 Then
                strPname = IIf(dg.Rows(RowIndex).Cells(0).Value = Nothing, "", dg.Rows(RowIndex).Cells(0).Value)
                ' The product list opens when column 0 of the form-level RowIndex row is blank, or
                ' when pmsCheckItemsInTable_Sql reports that the cell at RowIndex and ColumnIndex
                ' is not found in pms_tbl_ProductTableList.
                If strPname.Trim = "" Or pmsCommon.pmsCheckItemsInTable_Sql(dg.Rows(RowIndex).Cells(ColumnIndex).Value, "pname", pmsMdlBackGroundWorker.pms_tbl_ProductTableList, 0) = False Or Asc(e.KeyChar) = Keys.Escape Then
                    Dim strHead, strWidth, strAlign As String
                    strHead = String.Empty
                    strWidth = String.Empty
                    strAlign = String.Empty

                    ' Header, width and alignment are comma-separated lists that must hold the
                    ' same count, seven each here, one per column of the dialog.
                    strHead = "NO,PRODUCT NAME,PNO,SALE TAX,PACKING,GROUP,COMPANY"
                    strWidth = "75,200,200,100,80,200,300"
                    strAlign = "16,16,16,16,64,16,16"

                    Dim obj As New pmsDialog
                    Dim strAr As String
                    strAr = String.Empty
                    strAr = obj.asShowDialog(Me, pmsMdlBackGroundWorker.pmsNewFormDeligate(pmsMdlBackGroundWorker.frmProdudctList, "frmProdudctList"), "Product List", pmsMdlBackGroundWorker.pmsProductDataTable, strHead, strWidth, strAlign, 1, "0,1,3", pmsMdlBackGroundWorker.pmsGridClientLocation(dg, RowIndex, ColumnIndex), True, 600, 300, 1, 0, 1)
                    ' A blank result means nothing was picked; the handler exits with the overlay
                    ' still showing.
                    If strAr = "" Then Exit Sub
                    Dim spltAr As String()
                    ' The picked row comes back as fields joined by "::": field 1 goes to column
                    ' 0, field 0 to column 18 and field 2 to column 11. For example, "12::ABC::5"
                    ' puts ABC in column 0, 12 in column 18 and 5 in column 11.
                    spltAr = Split(strAr, "::")
                    dg.Rows(RowIndex).Cells(0).Value = spltAr(1)
                    dg.Rows(RowIndex).Cells(18).Value = spltAr(0)
                    dg.Rows(RowIndex).Cells(11).Value = spltAr(2)
                    SendKeys.Send("{TAB}")
                    ' pno stays 0 when column 18 is empty or gives Val 0, and asLoadBatch runs
                    ' only for a positive number.
                    Dim pno As Long
                    If dg(18, RowIndex).Value = Nothing Then
                    Else
                        pno = Val(dg(18, RowIndex).Value)
                    End If
                    If pno > 0 Then
                        asLoadBatch(pno.ToString())
                    End If
                End If
            End If
            dg.CurrentCell.Value = txtPrd.Text
            txtPrd.Text = ""
            txtPrd.Visible = False
            Dim dcInfo As DataGridViewColumn
            ' Moves to the next visible column among 0, 4, 6, 7, 8, 9, 10 and 11, stepping over
            ' columns 1–3, 5 and 12 onward. From column 0 with column 4 visible, columns 1, 2 and
            ' 3 are skipped and column 4 becomes current. Running past the last column exits
            ' without a move.
            Do While 1
                dcInfo = New DataGridViewColumn
                If ColNo + 1 = dg.Columns.Count Then Exit Sub
                dcInfo = dg.Columns(ColNo + 1)

                If dcInfo.Visible = True Then
                    Select Case ColNo + 1
                        Case 0, 4, 6, 7, 8, 9, 10, 11
                            dg.CurrentCell = dg.Rows(RowNo).Cells(ColNo + 1)
                            Exit Do
                        Case Else
                            ColNo = ColNo + 1
                    End Select
                Else
                    ColNo = ColNo + 1
                End If
            Loop
        End If

    End Sub
    ''' <summary>
    ''' Writes the overlay back when it loses focus. The Visible check stops a second lost-focus
    ''' event from writing the already-cleared empty text into the cell.
    ''' </summary>
    Private Sub txtPrd_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPrd.LostFocus
        On Error Resume Next
        If txtPrd.Visible = True Then
            dg.CurrentCell.Value = txtPrd.Text
            txtPrd.Text = ""
            txtPrd.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Mirrors txtPrd_LostFocus for dg, writing the text back and hiding the overlay only while it
    ''' is showing.
    ''' </summary>
    Private Sub dg_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dg.LostFocus
        On Error Resume Next
        If txtPrd.Visible = True Then
            dg.CurrentCell.Value = txtPrd.Text
            txtPrd.Text = ""
            txtPrd.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Returns -1 for columns outside 4–11. For 4 and 6–11 it scans columns curCell+1 through 12 on
    ''' row cRow and returns the first visible one; curCell 8 with 9 hidden and 10 visible returns
    ''' 10. Column 5 passes the range test but is not scanned.
    ''' </summary>
    Private Function asCheckNextVisibleCell(ByVal curCell As Integer, ByVal cRow As Integer) As Integer
        On Error Resume Next
        If (curCell >= 4 And curCell <= 11) Then
        Else
            Return -1
        End If
        If curCell = 4 Or curCell = 6 Or curCell = 7 Or curCell = 8 Or curCell = 9 Or curCell = 10 Or curCell = 11 Then
            Dim rtCell As Integer = curCell
            For j As Integer = curCell To 11
                rtCell = rtCell + 1
                If dg.Rows(cRow).Cells(rtCell).Visible = True Then
                    Return rtCell
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Shows the focused control's tooltip in lblTips; a control with no tooltip leaves the label
    ''' empty.
    ''' </summary>
    Private Sub asSetTooTip(ByVal obj As Object)
        On Error Resume Next
        lblTips.Text = ""
        lblTips.Text = tt1.GetToolTip(obj)
    End Sub

    ''' <summary>
    ''' The challan number, challan date and Through boxes each put their tooltip into lblTips when
    ''' they gain focus.
    ''' </summary>
    Private Sub TxtChallanno_GotFocus1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChallanno.GotFocus
        On Error Resume Next
        asSetTooTip(sender)
    End Sub

    Private Sub MskChallandate_GotFocus1(ByVal sender As Object, ByVal e As System.EventArgs) Handles MskChallandate.GotFocus
        On Error Resume Next
        asSetTooTip(sender)
    End Sub

    Private Sub TxtThrough_GotFocus1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtThrough.GotFocus
        On Error Resume Next
        asSetTooTip(sender)
    End Sub

    Private Sub tsmi_SICD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_SICD.Click
        On Error Resume Next
        Dim pmscomm As New pmsCommonClass
        pmscomm.pmsEnableDisableContextMenu(sender, Me.Tag.ToString.ToUpper)
    End Sub

    Private Sub tsmi_SOA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_SOA.Click
        On Error Resume Next
        Dim pmscomm As New pmsCommonClass
        pmscomm.pmsEnableDisableContextMenu(sender, Me.Tag.ToString.ToUpper)
    End Sub

    ''' <summary>
    ''' Escape in TxtThrough sends focus back to TxtPname.
    ''' </summary>
    Private Sub TxtThrough_KeyDown1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtThrough.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            TxtPname.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Double-click resolves the bill series. A blank box first opens the series list, and a
    ''' cancelled pick leaves everything unchanged.
    ''' </summary>
    Private Sub txtSeriesName_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSeriesName.DoubleClick

        Dim strAr As String = String.Empty
        If txtSeriesName.Text.Trim = "" Then
            strAr = LoadBillSeries()
            If strAr.Trim = "" Then

                Exit Sub
            Else
                txtSeriesName.Text = strAr
            End If
        End If

        Dim strSeries As String
        ' Single quotes are doubled, so a name such as A'B stays inside the SQL string literal.
        strSeries = "Select * from billseries where seriesname='" & txtSeriesName.Text.Replace("'", "''") & "'"

        Dim dtBill As New DataTable
        dtBill = pmsCommon.pmsReturnDataTable(strSeries)
        Dim strInvno As String = String.Empty
        ' When the name is not in billseries, the list is offered again and an empty pick stops
        ' here.
        If dtBill.Rows.Count = 0 Then
            strAr = LoadBillSeries()
            If strAr.Trim = "" Then
                Exit Sub
            End If
            txtSeriesName.Text = strAr

            ' When the pick and the box content differ or the box is blank,
            ' pmsModSale.dmPrepareSaleinvNo runs, and the rows are rejected if the resulting Txtno
            ' differs from the series name. Otherwise focus moves to Txtno.
            If strAr <> txtSeriesName.Text Or txtSeriesName.Text.Trim = "" Then
                pmsModSale.dmPrepareSaleinvNo(Me)
                strInvno = Txtno.Text
                If strInvno <> txtSeriesName.Text Then
                    pmsModSale.asRejectSaleFormGrid(Me)
                    Txtno.Text = strInvno
                End If
            Else
                Txtno.Focus()
                Txtno.SelectAll()
            End If
        Else
            ' A known series goes straight to preparing the invoice number.
            pmsModSale.dmPrepareSaleinvNo(Me)

            strInvno = Txtno.Text

        End If
    End Sub
    ''' <summary>
    ''' Builds a comma-joined list of all series names in name order, so rows A, B and C give
    ''' "A,B,C", and shows it in a pick dialog placed at txtSeriesName. Callers treat a blank return
    ''' as no choice made.
    ''' </summary>
    Private Function LoadBillSeries() As String

        Dim dtB As New DataTable
        dtB = pmsCommon.pmsReturnDataTable("Select seriesname from billseries order by seriesname")
        Dim obj As New pmsDialog
        Dim objfrmDialog As New asFrmDialog_manual

        Dim Str As String
        Str = String.Empty
        For i = 0 To dtB.Rows.Count - 1
            If Str = "" Then
                Str = dtB.Rows(i)("SERIESNAME")
            Else
                Str = Str & "," & dtB.Rows(i)("SERIESNAME")
            End If

        Next
        Str = obj.asShowDialog_Manual(Me, "SERIES LIST", Str, "SERIES NAME", "200", "1", 0, "0", Sk_Mod_Req_Globalfunction.pmsObjectClientLocation(txtSeriesName), True, 270, 300, True)
        Return Str
    End Function
    ''' <summary>
    ''' Enter runs the same series resolution as double-click. For a known series, though, it
    ''' compares the name with the start of Txtno instead of always preparing a number.
    ''' </summary>
    Private Sub txtSeriesName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSeriesName.KeyPress

        If Asc(e.KeyChar) = Keys.Return Then

            Dim strAr As String = String.Empty
            If txtSeriesName.Text.Trim = "" Then
                strAr = LoadBillSeries()
                If strAr.Trim = "" Then

                    Exit Sub
                Else
                    txtSeriesName.Text = strAr
                End If
            End If

            Dim strSeries As String
            strSeries = "Select * from billseries where seriesname='" & txtSeriesName.Text.Replace("'", "''") & "'"

            Dim dtBill As New DataTable
            dtBill = pmsCommon.pmsReturnDataTable(strSeries)
            Dim strInvno As String = String.Empty
            If dtBill.Rows.Count = 0 Then
                strAr = LoadBillSeries()
                If strAr.Trim = "" Then
                    Exit Sub
                End If
                txtSeriesName.Text = strAr

                If strAr <> txtSeriesName.Text Or txtSeriesName.Text.Trim = "" Then
                    pmsModSale.dmPrepareSaleinvNo(Me)
                    strInvno = Txtno.Text
                    ' Compares the prepared number with its own first characters, as many as the
                    ' series name has; when they differ, the rows are rejected and the prepared
                    ' number is put back.
                    If strInvno <> Mid(Txtno.Text, 1, txtSeriesName.Text.Length) Then
                        pmsModSale.asRejectSaleFormGrid(Me)
                        Txtno.Text = strInvno
                    End If
                Else
                    Txtno.Focus()
                    Txtno.SelectAll()
                End If
            Else
                ' With series "SB", Txtno "SB101" gives Mid "SB", a match, so only focus moves.
                ' Txtno "CR12" gives "CR", so a non-blank old number first clears the rows through
                ' asRejectSaleFormGrid, then a new number is prepared.
                If txtSeriesName.Text <> Mid(Txtno.Text, 1, txtSeriesName.Text.Length) Then


                    If Txtno.Text.Trim <> "" Then
                        pmsModSale.asRejectSaleFormGrid(Me)
                    End If
                    pmsModSale.dmPrepareSaleinvNo(Me)
                    strInvno = Txtno.Text
                    Txtno.Text = strInvno
                    Txtno.Focus()
                    Txtno.SelectAll()
                Else
                    Txtno.Focus()
                    Txtno.SelectAll()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Repeats the resolution when focus leaves the box. Unlike the other two handlers, an empty
    ''' second pick does not exit, and the comparison below decides what happens.
    ''' </summary>
    Private Sub txtSeriesName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSeriesName.Validating

        Dim strAr As String = String.Empty
        If txtSeriesName.Text.Trim = "" Then
            strAr = LoadBillSeries()
            If strAr.Trim = "" Then

                Exit Sub
            Else
                txtSeriesName.Text = strAr
            End If
        End If

        Dim strSeries As String
        strSeries = "Select * from billseries where seriesname='" & txtSeriesName.Text.Replace("'", "''") & "'"

        Dim dtBill As New DataTable
        dtBill = pmsCommon.pmsReturnDataTable(strSeries)
        Dim strInvno As String = String.Empty
        If dtBill.Rows.Count = 0 Then
            strAr = LoadBillSeries()
            If strAr.Trim = "" Then
            Else
                txtSeriesName.Text = strAr
            End If

            If strAr <> txtSeriesName.Text Or txtSeriesName.Text.Trim = "" Then
                pmsModSale.dmPrepareSaleinvNo(Me)
                strInvno = Txtno.Text
                If strInvno <> txtSeriesName.Text Then
                    pmsModSale.asRejectSaleFormGrid(Me)
                    Txtno.Text = strInvno
                End If
            Else
                Txtno.Focus()
                Txtno.SelectAll()
            End If
        Else
            ' On a prefix mismatch the number is prepared before the rows are rejected, the
            ' reverse of the Enter handler's order.
            If txtSeriesName.Text <> Mid(Txtno.Text, 1, txtSeriesName.Text.Length) Then
                pmsModSale.dmPrepareSaleinvNo(Me)
                pmsModSale.asRejectSaleFormGrid(Me)
                Txtno.Focus()
                Txtno.SelectAll()
            Else
                Txtno.Focus()
                Txtno.SelectAll()
            End If
        End If

    End Sub
    Private Sub dg_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg.CellContentClick

    End Sub
End Class
