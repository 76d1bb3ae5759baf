' Event handlers for a sale invoice form: the header fields (discount, invoice type, salesman,
' billing basis), the Accept, Delete and Reject buttons, a clock timer, and editing in the product
' grid dg. Pick lists open through pmsDialog. Each list returns one string whose fields are joined
' by "::", and the handler splits it into the matching controls. The fields RowIndex and
' ColumnIndex are set by dg_RowEnter and dg_CellEnter. The double-click and editing handlers read
' them instead of their own event arguments, so those handlers only act on the right cell after
' the grid has raised its enter events. Most handlers start with On Error Resume Next, so a
' failing statement is skipped and the next one runs.
Imports PMSWNET.Sk_Mod_Req_Globalfunction
Imports System.Data.OleDb
Imports DateFormatDll

Partial Public Class pmsFrmSale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the current time. Timer1 refreshes it only while the form is in Accept mode.
    ''' </summary>
    Public WithEvents txtTime As System.Windows.Forms.MaskedTextBox
    ''' <summary>
    ''' If left blank, this falls back to its first item during validation.
    ''' </summary>
    Public WithEvents cmbInvoiceType As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Name and code are always filled together from the same pick-list row, with the code kept in
    ''' txtSaleManCode.
    ''' </summary>
    Public WithEvents txtSalesManName As System.Windows.Forms.TextBox
    Public WithEvents txtSaleManCode As System.Windows.Forms.TextBox


#Region "TxtProdDis"
    Private Sub TxtProdDis_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtProdDis.GotFocus
        On Error Resume Next
        TxtProdDis.SelectAll()
        asSetTooTip(sender)
    End Sub
    Private Sub TxtProdDis_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtProdDis.KeyDown
        On Error Resume Next
        KeyB(e)
    End Sub

    Private Sub TxtProdDis_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtProdDis.KeyPress
        On Error Resume Next
        ' The key is marked handled before KeyF sees it, so the typed character reaches the box
        ' only if KeyF sets e.Handled back to False.
        e.Handled = True
        KeyF(e)
    End Sub

    Private Sub TxtProdDis_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProdDis.LostFocus
        On Error Resume Next
        ' Normalises the entry to two decimals when focus leaves. For example "12.5" becomes
        ' "12.50", and non-numeric text gives Val 0, which shows as "0.00".
        TxtProdDis.Text = Format(Val(TxtProdDis.Text), "########0.00")
    End Sub
#End Region

#Region "BtnParty"
    Private Sub BtnParty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParty.Click
        On Error Resume Next

    End Sub

    Private Sub BtnParty_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnParty.GotFocus
        On Error Resume Next
        TxtGrid.Visible = False

    End Sub
#End Region

#Region "BtnAccept"
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        On Error Resume Next
        tssStatus.Text = "Wait... Accepting/Modifying Invoice."
        ' Lets the status text repaint before the save call blocks the UI thread.
        Application.DoEvents()
        ' t2 and t3 bracket the save, and t1 is the reference time passed with them to
        ' asSetUserLogCheck.
        t2 = Now()
        ' Mode 0 is used here. Button1_Click runs the same routine with mode 1.
        Sk_AcceptSaleSnoFromGrid(Me, 0)
        tssStatus.Text = "..."
        t3 = Now()
        asSetUserLogCheck(t1, t2, t3)
        ' Resetting t1 after logging makes the next accept measure from this point. Clearing t2
        ' and t3 leaves no stale end times behind.
        t1 = Now()
        t2 = Nothing
        t3 = Nothing
    End Sub

    Private Sub BtnAccept_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAccept.GotFocus
        On Error Resume Next
        TxtGrid.Visible = False

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        tssStatus.Text = "Wait... Accepting/Modifying Invoice."
        Application.DoEvents()
        Sk_AcceptSaleSnoFromGrid(Me, 1)
        tssStatus.Text = "..."

    End Sub
    Private Sub Button1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        TxtGrid.Visible = False

    End Sub
#End Region

#Region "BtnDelete"
    Private Sub BtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDelete.Click
        On Error Resume Next
        tssStatus.Text = "Wait... Accepting/Modifying Invoice."
        Application.DoEvents()
        SK_DeleteSaleSnoFromGrid(Me)
        tssStatus.Text = "..."
    End Sub
    Private Sub BtnDelete_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnDelete.GotFocus
        On Error Resume Next
        TxtGrid.Visible = False

    End Sub

#End Region


#Region "BtnReject"
    Private Sub BtnReject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnReject.Click
        On Error Resume Next
        Dim DltcMsgRH As DialogResult = New System.Windows.Forms.DialogResult
        ' Answering No leaves the invoice and the form untouched. Only Yes continues to reject and
        ' close.
        DltcMsgRH = MessageBox.Show("Are you sure to Close this window?", "Close Window.", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If DltcMsgRH = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If
        ' Passes the invoice number, the series name and the window handle as an Int32, so the
        ' reject call can identify both the invoice and this form instance.
        pmsessgbSaleR.JK_RejectSale(Me.Txtno.Text, Me.txtSeriesName.Text, Me.Handle.ToInt32, 1, "")
        ' The grid is reset after the reject call and before the form closes.
        asRejectSaleFormGrid(Me)
        MyBase.Close()
    End Sub
    Private Sub BtnReject_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnReject.GotFocus
        On Error Resume Next
        TxtGrid.Visible = False

    End Sub
#End Region

#Region "Control Keydown"
    Private Sub BtnAccept_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BtnAccept.KeyDown
        On Error Resume Next
        ' Escape on any of the action buttons sends focus back to the invoice number box rather
        ' than closing the form.
        If e.KeyCode = Keys.Escape Then
            Txtno.Focus()
        End If

    End Sub

    Private Sub Button1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            Txtno.Focus()
        End If

    End Sub
    Private Sub BtnDelete_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BtnDelete.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            Txtno.Focus()
        End If

    End Sub
    Private Sub BtnReject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BtnReject.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            Txtno.Focus()
        End If

    End Sub
#End Region

#Region "Timer1"
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error Resume Next
        ' The clock only ticks while the Accept caption reads "&Accept"; any other caption keeps
        ' the time already shown. For example, 14:05 shows as "02:05 PM".
        If BtnAccept.Text = "&Accept" Then
            txtTime.Text = Format(Now, "hh:mm tt")
        End If
    End Sub
#End Region

#Region "cmbInvoiceType"
    Private Sub cmbInvoiceType_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbInvoiceType.GotFocus
        On Error Resume Next
        ' Opens the list as soon as the box gets focus, so a choice can be made without clicking
        ' the arrow.
        cmbInvoiceType.DroppedDown = True
        asSetTooTip(sender)

    End Sub
    Private Sub cmbInvoiceType_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbInvoiceType.KeyPress
        On Error Resume Next
        KeyF(e)

    End Sub
    Private Sub cmbInvoiceType_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmbInvoiceType.Validating
        On Error Resume Next
        If cmbInvoiceType.Text = "" Then
            ' A blank type becomes the first entry. On an empty list this assignment raises an
            ' error, which On Error Resume Next skips.
            cmbInvoiceType.SelectedIndex = 0
        End If

    End Sub
#End Region

#Region "pnNewParty"
    Private Sub pnNewParty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnNewParty.Click
        On Error Resume Next
    End Sub
#End Region

#Region "pbNewproduct"
    Private Sub pbNewProduct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbNewProduct.Click
        On Error Resume Next
    End Sub
#End Region

#Region "txtSalesManName"
    Private Sub txtSalesManName_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSalesManName.DoubleClick
        On Error Resume Next
        Dim FStr As String = String.Empty
        Dim FFormat As String = String.Empty
        Dim FrmLocation As String = String.Empty
        ' FStr holds the column headers, and FFormat the column widths. A width of 0 hides the
        ' CODE column while its value is still returned.
        FStr = "CODE,SALESPERSON NAME"
        FFormat = "0,280"
        FrmLocation = "16,16"
        Dim fR As New pmsDialog
        Dim ReturnText As String = String.Empty
        ReturnText = fR.asShowDialog(Me, pmsNewFormDeligate(frmSalesPersonList, "frmSalesPersonList"), "Sales Person List", pmsSalesPersonDataTable, FStr, FFormat, FrmLocation, 1, "0,1", pmsObjectClientLocation(txtSalesManName), True, 310, 300, -1, 0, 1)
        If ReturnText <> "" Then
            ' The returned text is split on "::", giving code at index 0 and name at index 1.
            Dim StrSplitArry() As String = Split(ReturnText, "::")
            ' Val followed by ToString normalises the code. "007" becomes "7" and non-numeric text
            ' becomes "0".
            txtSaleManCode.Text = Val(StrSplitArry(0)).ToString
            txtSalesManName.Text = StrSplitArry(1)
            ' Simulates Tab so focus moves on to the next control once a salesman is picked.
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txtSalesManName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSalesManName.GotFocus
        On Error Resume Next
        sender.SelectAll()
        asSetTooTip(sender)
    End Sub
    Private Sub txtSalesManName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSalesManName.KeyDown
        On Error Resume Next
        KeyB(e)
    End Sub
    Private Sub txtSalesManName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSalesManName.KeyPress
        On Error Resume Next
        ' Lowercase a–z (codes 97–122) are converted to uppercase as they are typed.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then e.KeyChar = UCase(e.KeyChar)
        If Asc(e.KeyChar) = 13 Then
            ' VB's Or evaluates both sides, so the SQL name check runs even when the box is blank.
            ' The list opens when the box is blank or the check fails.
            If LTrim(RTrim(txtSalesManName.Text)) = "" Or SK_SNamevalidate_Sql(Me.txtSalesManName, "pname", "PARTY") = False Then
                Dim FStr As String = String.Empty
                Dim FFormat As String = String.Empty
                Dim FrmLocation As String = String.Empty
                FStr = "CODE,SALESPERSON NAME"
                FFormat = "0,280"
                FrmLocation = "16,16"
                Dim fR As New pmsDialog
                Dim ReturnText As String = String.Empty
                ReturnText = fR.asShowDialog(Me, pmsNewFormDeligate(frmSalesPersonList, "frmSalesPersonList"), "Sales Person List", pmsSalesPersonDataTable, FStr, FFormat, FrmLocation, 1, "0,1", pmsObjectClientLocation(txtSalesManName), True, 310, 300, -1, 0, 1)
                If ReturnText <> "" Then
                    Dim StrSplitArry() As String = Split(ReturnText, "::")
                    txtSaleManCode.Text = Val(StrSplitArry(0)).ToString
                    txtSalesManName.Text = StrSplitArry(1)
                    ' Every Enter path ends by making column 0 of the last grid row current and
                    ' sending Tab. Enter therefore always leads toward product entry, whether a
                    ' salesman was picked or the list was cancelled.
                    dg.CurrentCell = dg.Rows(dg.Rows.Count - 1).Cells(0)
                    SendKeys.Send("{TAB}")
                Else
                    dg.CurrentCell = dg.Rows(dg.Rows.Count - 1).Cells(0)
                    SendKeys.Send("{TAB}")
                End If
            Else
                dg.CurrentCell = dg.Rows(dg.Rows.Count - 1).Cells(0)
                SendKeys.Send("{TAB}")
            End If
        End If
    End Sub
    Private Sub txtSalesManName_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSalesManName.KeyUp
        On Error Resume Next
        ' F3 opens the list whatever the box holds. Here the code column is shown 75 wide and no
        ' location string is passed. Cancelling leaves the fields and focus as they were.
        If e.KeyCode = Keys.F3 Then
            Dim FStr As String = String.Empty
            Dim FFormat As String = String.Empty
            Dim FrmLocation As String = String.Empty
            FStr = "CODE,SALESPERSON NAME"
            FFormat = "75,200"
            Dim fR As New pmsDialog
            Dim ReturnText As String = String.Empty
            ReturnText = fR.asShowDialog(Me, pmsNewFormDeligate(frmSalesPersonList, "frmSalesPersonList"), "Sales Person List", pmsSalesPersonDataTable, FStr, FFormat, FrmLocation, 1, "0,1", pmsObjectClientLocation(txtSalesManName), True, 310, 300, -1, 0, 1)
            If ReturnText <> "" Then
                Dim StrSplitArry() As String = Split(ReturnText, "::")
                txtSaleManCode.Text = Val(StrSplitArry(0)).ToString
                txtSalesManName.Text = StrSplitArry(1)
                dg.CurrentCell = dg.Rows(dg.Rows.Count - 1).Cells(0)
                SendKeys.Send("{TAB}")
            End If
        End If
    End Sub
    Private Sub txtSalesManName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSalesManName.Validating
        On Error Resume Next

        ' Cancelling validation keeps focus in the name box until the name and code check returns
        ' True.
        If SK_Strvalidate_Sql(Me.txtSalesManName, Me.txtSaleManCode, "Pcode", "Pname", "Party", "") = False Then
            e.Cancel = True
        End If
    End Sub
#End Region

#Region "txtBillingOn"
    Private Sub txtBillingOn_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBillingOn.DoubleClick
        On Error Resume Next
        Dim FStr As String = String.Empty
        Dim FHead As String = String.Empty
        Dim FFormat As String = String.Empty
        Dim FrmLocation As String = String.Empty
        ' A fixed set of billing bases, given as one comma-separated string, is passed to
        ' asShowDialog_Manual.
        FStr = "InstRate,MRP,MSRRate,NetRate,PurchaseRate,SaleRate"
        FHead = "BILLING ON"
        FFormat = "250"
        FrmLocation = "1"
        Dim fR As New pmsDialog
        Dim ReturnText As String = String.Empty
        ReturnText = fR.asShowDialog_Manual(Me, "Billing On Style", FStr, FHead, FFormat, FrmLocation, 0, "0,2", pmsObjectClientLocation(txtBillingOn), True, 270, 300, True)
        If ReturnText = "" Then Exit Sub
        Dim StrSplitArry() As String = Split(ReturnText, "::")
        ' Only the first "::" field, the chosen option's text, is kept.
        txtBillingOn.Text = StrSplitArry(0)
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtBillingOn_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBillingOn.GotFocus
        On Error Resume Next
        txtBillingOn.SelectAll()
        ' The box turns lime on focus. No handler here sets another colour back.
        txtBillingOn.BackColor = Color.Lime
        asSetTooTip(sender)
    End Sub
    Private Sub txtBillingOn_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBillingOn.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then e.KeyChar = UCase(e.KeyChar)
        If Asc(e.KeyChar) = 13 Then

            ' InStr is a substring test that returns 0 when nothing is found. Any fragment of the
            ' option string, such as "MRP", counts as valid; otherwise the list opens.
            If (txtBillingOn.Text.Trim = "") Or (InStr("InstRate,MRP,MSRRate,NetRate,PurchaseRate,SaleRate", txtBillingOn.Text.Trim) = 0) Then
                Dim FStr As String = String.Empty
                Dim FHead As String = String.Empty
                Dim FFormat As String = String.Empty
                Dim FrmLocation As String = String.Empty
                FStr = "InstRate,MRP,MSRRate,NetRate,PurchaseRate,SaleRate"
                FHead = "BILLING ON"
                FFormat = "250"
                FrmLocation = "1"
                Dim fR As New pmsDialog
                Dim ReturnText As String = String.Empty
                ReturnText = fR.asShowDialog_Manual(Me, "Billing On Style", FStr, FHead, FFormat, FrmLocation, 0, "0,2", pmsObjectClientLocation(txtBillingOn), True, 270, 300, True)
                If ReturnText = "" Then Exit Sub
                Dim StrSplitArry() As String = Split(ReturnText, "::")
                txtBillingOn.Text = StrSplitArry(0)
                SendKeys.Send("{TAB}")
            Else
                ' A valid entry passes the Enter key to KeyF instead of opening the list.
                KeyF(e)
            End If


        End If
    End Sub
#End Region


#Region "Grid Dg"

    Private Sub dg_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dg.CellMouseClick


    End Sub
    ''' <summary>
    ''' Column 0 opens the product list and column 11 opens the tax-plan list. Both use the stored
    ''' RowIndex and ColumnIndex, not e.RowIndex.
    ''' </summary>
    Private Sub dg_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dg.CellMouseDoubleClick
        Dim TaxationName As String = String.Empty
        Dim BatchName As String = String.Empty
        If e.ColumnIndex = 0 Then
            Dim FStr, FFormat, FrmLocation As String
            FStr = String.Empty
            FFormat = String.Empty
            FrmLocation = String.Empty
            FStr = "NO,PRODUCT NAME,PNO,SALE TAX,PACKING,GROUP,COMPANY"
            FFormat = "75,200,200,100,80,200,300"
            FrmLocation = "16,16,16,16,64,16,16"
            Dim fR As New pmsDialog
            Dim ReturnText As String
            ReturnText = String.Empty
            Dim DefaultCell As DataGridViewCell = dg(0, RowIndex)
            ' The list's return columns are given as "0,1,3", and the three "::" fields are read
            ' below as indexes 0, 1 and 2.
            ReturnText = fR.asShowDialog(Me, pmsNewFormDeligate(frmProdudctList, "frmProdudctList"), "Product List", pmsProductDataTable, FStr, FFormat, FrmLocation, 1, "0,1,3", pmsGridClientLocation(dg, RowIndex, ColumnIndex), True, 600, 300, 1, 0, 1)
            If ReturnText = "" Then Exit Sub
            Dim StrSplitArry() As String = Split(ReturnText, "::")
            ' Field 1 (the name) goes to cell 0, field 0 (the number) to cell 18, and field 2 to
            ' cell 11, the tax column handled below.
            dg.Rows(RowIndex).Cells(0).Value = StrSplitArry(1)
            dg.Rows(RowIndex).Cells(18).Value = StrSplitArry(0)
            dg.Rows(RowIndex).Cells(11).Value = StrSplitArry(2)
            SendKeys.Send("{TAB}")

            Dim BatchCode As Long
            ' An empty cell 18 leaves BatchCode at 0, so batches are loaded only for a positive
            ' product number.
            If dg.Rows(RowIndex).Cells(18).Value = Nothing Then
            Else
                BatchCode = Val(dg.Rows(RowIndex).Cells(18).Value)
            End If
            If BatchCode > 0 Then
                asLoadBatch(BatchCode.ToString)
            End If
        End If
        If Me.ColumnIndex = 11 Then
            TaxationName = IIf(dg.Rows(RowIndex).Cells(11).Value = Nothing, "", dg.Rows(RowIndex).Cells(0).Value)
            ' Only tax plans whose applicablefor is 1 are offered.
            Dim myView = pms_tbl_TaxPlanTable.DefaultView
            myView.RowFilter = "applicablefor=1 "
            Dim tTaxPlan As New DataTable
            ' ToTable with distinct True gives unique taxname/sno pairs, so a plan repeated in the
            ' source table is listed once.
            tTaxPlan = myView.ToTable("taxPlan", True, "taxname", "sno")
            Dim fR As New pmsDialog
            Dim ReturnText As String = String.Empty
            ReturnText = fR.asShowDialog(Me, pmsNewFormDeligate(frmTaxPlanList, "frmTaxPlanList"), "Taxplan List", tTaxPlan, "TAXPLAN NAME,", "200,0", "16,16", 0, "0", pmsGridClientLocation(dg, RowIndex, ColumnIndex), True, 210, 200, 1, 0, 1)
            ' The chosen text overwrites cell 11 directly, including an empty string when the list
            ' is cancelled.
            dg.Rows(RowIndex).Cells(Me.ColumnIndex).Value = ReturnText
            ' In VB, Nothing compares equal to "". Both a cancelled pick and an unset cell
            ' therefore become 0 before the tax calculation.
            If dg.Rows(RowIndex).Cells(11).Value = "" Then dg.Rows(RowIndex).Cells(11).Value = 0
            ' The tax amount in cell 15 is computed from the tax value in cell 11 and the row's
            ' values in cells 6 to 10, with cell 7 passed twice.
            dg.Rows(RowIndex).Cells(15).Value = sk_CalTaxAmt(dg.Rows(RowIndex).Cells(11).Value, dg.Rows(RowIndex).Cells(7).Value, dg.Rows(RowIndex).Cells(6).Value, dg.Rows(RowIndex).Cells(7).Value, dg.Rows(RowIndex).Cells(8).Value, dg.Rows(RowIndex).Cells(9).Value, 0, 0, 0, dg.Rows(RowIndex).Cells(10).Value, "")
            Sk_SaleDetailProdTotalForGrid(Me)
            ' Bill gross is recomputed only when cells 13, 14 and 15 all hold values.
            If dg.Rows(RowIndex).Cells(13).Value <> "" And dg.Rows(RowIndex).Cells(14).Value <> "" And dg.Rows(RowIndex).Cells(15).Value <> "" Then
                Sk_GetSaleBillGrossForGrid(Me)
                Try
                    If dg.Rows(RowIndex).Cells(11).Value = "" Then dg.Rows(RowIndex).Cells(11).Value = 0
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Key handlers are attached only when editing columns 4 to 10.
    ''' </summary>
    Private Sub dg_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dg.EditingControlShowing
        On Error Resume Next
        Dim Col As Integer
        Dim txtEditCell As TextBox
        ' The grid reuses one editing TextBox across edits. CType fails for other editor types,
        ' and On Error skips the rest in that case.
        txtEditCell = CType(e.Control, TextBox)
        Col = ColumnIndex
        If Col >= 4 And Col <= 10 Then
            ' Removing before adding keeps exactly one subscription per handler, however often the
            ' editor is shown.
            RemoveHandler txtEditCell.KeyPress, AddressOf txtEditCell_KeyPress
            AddHandler txtEditCell.KeyPress, AddressOf txtEditCell_KeyPress
            RemoveHandler txtEditCell.KeyDown, AddressOf txtEditCell_KeyDown
            AddHandler txtEditCell.KeyDown, AddressOf txtEditCell_KeyDown
        End If
    End Sub
    Private Sub txtEditCell_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        On Error Resume Next
        ' Page Down (Keys.Next) commits the edit and stores the row through
        ' Sk_FillSaleDetailFromGrid before moving on.
        If e.KeyCode = Keys.Next Then
            If dg.EditingControl.Visible = True Then
                dg.EndEdit()
                SendKeys.Send("{LEFT}")
            End If
            Sk_FillSaleDetailFromGrid(Me, RowIndex)
            Dim CRIndex As Integer
            CRIndex = dg.CurrentCell.RowIndex
            ' The scan starts at the current row. If any row from there down has an empty product
            ' cell, focus goes to column 0 of the row below the current one.
            For k = CRIndex To dg.Rows.Count - 1
                If dg.Rows(k).Cells(0).Value = "" Then
                    dg.Rows(dg.CurrentCell.RowIndex + 1).Cells(0).Selected = True
                    dg.CurrentCell = dg.Rows(dg.CurrentCell.RowIndex + 1).Cells(0)
                    Exit For
                ElseIf k = dg.Rows.Count - 1 Then
                    ' When no empty row is found, one row is appended and its cell 19 gets the new
                    ' row count as its serial number. For example, the fifth row gets 5.
                    dg.Rows.Add(1)
                    dg.Rows(dg.RowCount - 1).Cells(19).Value = dg.RowCount
                    dg.Rows(dg.Rows.Count - 1).Cells(0).Value = ""
                    dg.Rows(dg.Rows.Count - 1).Cells(0).Selected = True
                    dg.CurrentCell = dg.Rows(dg.Rows.Count - 1).Cells(0)
                End If
            Next
        End If
    End Sub
    Private Sub txtEditCell_KeyPress(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        On Error Resume Next
        Dim CurrentRowIndex As Integer
        ' Backspace (8) is allowed through before any filtering, so entries can always be
        ' corrected.
        If Asc(e.KeyChar) = 8 Then Exit Sub
        If Asc(e.KeyChar) = 13 Then
            If dg.EditingControl.Visible = True Then
                ' Enter copies the editor text into the cell and hides the editor.
                ' asCheckNextVisibleCell then chooses the next visible column to make current.
                dg.CurrentCell.Value = dg.EditingControl.Text
                dg.EditingControl.Visible = False
                Dim Col As Integer
                Col = asCheckNextVisibleCell(dg.CurrentCell.ColumnIndex, dg.CurrentCell.RowIndex)
                dg.Rows(CurrentRowIndex).Cells(Col).Selected = True
                dg.CurrentCell = dg.Rows(CurrentRowIndex).Cells(Col)
            End If
        End If

        ' Enter also reaches this digit filter, and since 13 is not an allowed character it is
        ' consumed here.
        If pmsCheckDoubleValue(Sender, e) = False Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Returns True and leaves e unchanged only for a digit, or for a dot when the text has none
    ''' yet. In every other case it sets e.Handled and returns False.
    ''' </summary>
    Function pmsCheckDoubleValue(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) As Boolean
        On Error Resume Next
        Dim allowedchars, c As String
        Dim f As Integer
        allowedchars = "0123456789."
        c = e.KeyChar
        If allowedchars.Contains(c) = True Then
            f = InStr(sender.Text, ".")
            ' InStr returns 1 or more once a dot is present. Typing "." into "12.5" is therefore
            ' rejected, while "." into "125" is accepted.
            If (f > 0) And (c = ".") Then
                e.Handled = True
                Return False
            End If
        Else
            e.Handled = True
            Return False
        End If
        Return True
    End Function
    Private Sub dg_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg.RowEnter
        On Error Resume Next
        ' Stores the row index that the double-click and editing handlers rely on.
        RowIndex = e.RowIndex
    End Sub
    Private Sub dg_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dg.CellEnter
        On Error Resume Next
        ' Stores the column index that dg_EditingControlShowing and the double-click handler test.
        ColumnIndex = e.ColumnIndex
        Dim fInvFont As Font = New Font("Bookman Old Style", 9.75, FontStyle.Bold)
        ' The row being worked on is shown in bold Bookman Old Style 9.75.
        dg.CurrentRow.DefaultCellStyle.Font = fInvFont
        ' The label shows a 1-based row number, so grid row index 0 shows as "1".
        lblItemRowNo.Text = (dg.CurrentRow.Index + 1).ToString
    End Sub

#End Region

End Class
