' Handles the sale form's side grids (the customer's top invoices, the MFP product list and
' similar products) and the quantity-history panel. A polling timer binds tables prepared on
' CustInfoObject to the grids; key presses and clicks on the top-invoice grid either put that
' invoice number into Text5 for modification, copy its items into the current bill, or open it in
' a new MDI sale window. Choosing an MFP row fills the product fields, runs batch selection, and
' leaves a pending-add flag with the focus on the batch or quantity box. dmScheduleAutomaticQtyF2
' arms a 500 ms timer to load the F2 quantity history, and Text8_GotFocus shows that panel again
' once it is flagged as loaded.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System
Imports System.Web.script.Serialization
Imports System.Drawing.Printing

Imports System.Collections.Generic
Imports ADODB
Imports Microsoft.Office.Interop
Imports pmsCommonNet4
Imports Ionic.Zip
Imports System.Data.OleDb
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.ServiceProcess
Imports pmsMarqueeNet4
Imports PmsGuidSourceNet4
Imports pmsClosing
Imports System.Linq
Imports MANTRA.MFS100                        'matra
Imports System.Data
Imports System.Drawing
Imports System.Xml.Serialization
Imports ZXing
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports PmsUserRightsNet4
Imports PmsGstValidationDll
Imports pmsConversionNet4
Imports System.Xml.Serialization.XmlSerializer
Imports System.Data.SqlClient
Imports PmsSmEssNet4
Imports PmsEssacNet4
Imports PmsEssReportNet4
Imports PmsEssReport2Net4
Imports PmsMGTReportNet4
Imports PmsEssReportRNet4
Imports PmsEssReportMNet4
Imports PmsPartyModificationNet4
Partial Class Form3
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Esc hands off to the shared lifting-escape routine with grid id 1. Enter acts on the current
    ''' cell's column: 7 puts the row's invoice number into Text5 on this form, 8 loads that
    ''' invoice's items into this form, and 9 opens it on a new MDI Form3 when UseMultiWindow is
    ''' set. Ctrl+D, Ctrl+E and Ctrl+F repeat those three actions for the current row from any
    ''' column. The invoice number is always read from cell 0 of the row.
    ''' </summary>
    Private Sub dgTopInv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgTopInv.KeyDown
        On Error Resume Next

        Dim saleForm As Object

        If e.KeyCode = Keys.Escape Then
            dmHandleLiftingEscape(1)
            e.Handled = True
            e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.Enter Then
            If dgTopInv.CurrentCell.ColumnIndex = 7 Then
                Text5.Text = dgTopInv.Item(0, dgTopInv.CurrentCell.RowIndex).Value
                ' Tag "1" is set after every action so other code can tell that the grid has
                ' already been used for this bill.
                dgTopInv.Tag = "1"
                TextPrd.Focus()
            End If
            If dgTopInv.CurrentCell.ColumnIndex = 8 Then
                saleForm = Me
                Call Module7.asLoadInvoiceFromInvAndTemplatesForSale(saleForm, dgTopInv.Item(0, dgTopInv.CurrentCell.RowIndex).Value, frmSaleF5, pmsFrmTaxDetail_SALE)
                dgTopInv.Tag = "1"
                TextPrd.Focus()
            End If
            If dgTopInv.CurrentCell.ColumnIndex = 9 Then
                If UseMultiWindow Then
                    ' The new window goes through the same menu-rights and distribution setup as a
                    ' normally opened sale form before its Text5 receives the invoice number.
                    saleForm = New Form3
                    saleForm.MdiParent = MDIForm1
                Else
                    saleForm = Me
                End If
                Sk_ModOperator.Sk_GetMenuRight(MDIForm1.mnusaleent, saleForm, 0, 0)
                saleForm.AccessibleDescription = "1"
                Call Module7.DistributionLoad_Init(saleForm, 1, pmsFrmDistributionObjectControls)
                saleForm.Text5.Text = dgTopInv.Item(0, dgTopInv.CurrentCell.RowIndex).Value
                dgTopInv.Tag = "1"
                saleForm.TextPrd.Focus()
            End If
            e.Handled = True
        End If

        ' Relational operators bind tighter than And, so this reads as e.Control And (KeyCode =
        ' D), both Booleans.
        If e.Control And e.KeyCode = Keys.D Then
            Text5.Text = dgTopInv.Item(0, dgTopInv.CurrentCell.RowIndex).Value
            dgTopInv.Tag = "1"
            TextPrd.Focus()
        End If

        If e.Control And e.KeyCode = Keys.E Then
            saleForm = Me
            Call Module7.asLoadInvoiceFromInvAndTemplatesForSale(saleForm, dgTopInv.Item(0, dgTopInv.CurrentCell.RowIndex).Value, frmSaleF5, pmsFrmTaxDetail_SALE)
            dgTopInv.Tag = "1"
            TextPrd.Focus()
        End If

        If e.Control And e.KeyCode = Keys.F Then
            If UseMultiWindow Then
                saleForm = New Form3
                saleForm.MdiParent = MDIForm1
            Else
                saleForm = Me
            End If
            Sk_ModOperator.Sk_GetMenuRight(MDIForm1.mnusaleent, saleForm, 0, 0)
            saleForm.AccessibleDescription = "1"
            Call Module7.DistributionLoad_Init(saleForm, 1, pmsFrmDistributionObjectControls)
            saleForm.Text5.Text = dgTopInv.Item(0, dgTopInv.CurrentCell.RowIndex).Value
            dgTopInv.Tag = "1"
            saleForm.TextPrd.Focus()
        End If
        
    End Sub

    ''' <summary>
    ''' Esc uses grid id 2 for the lifting escape. Enter adds the current row through
    ''' asAddMfpSelectedProduct using its default row argument.
    ''' </summary>
    Private Sub dgMFP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgMFP.KeyDown
        On Error Resume Next

        If e.KeyCode = Keys.Escape Then
            dmHandleLiftingEscape(2)
            e.Handled = True
            e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.Enter Then
            asAddMfpSelectedProduct()
            e.Handled = True
        Else

        End If

    End Sub

    Private Sub dgMFP_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMFP.CellContentClick
        On Error Resume Next

        ' Header clicks give index -1. Only the column named mfpAddColumn acts as the add button.
        If (e.RowIndex < 0 Or e.ColumnIndex < 0) Then Exit Sub
        If dgMFP.Columns(e.ColumnIndex).Name <> "mfpAddColumn" Then Exit Sub
        asAddMfpSelectedProduct(e.RowIndex)

    End Sub

    ''' <summary>
    ''' rowIndex -1 means "use the current cell". The row must exist, be visible, and give both a
    ''' positive product code and a non-empty name. After that it fills the product fields, picks a
    ''' batch, derives rate, scheme and tax, and sets mfpAddProductPending/mfpAddProductCode so the
    ''' actual line is added later from the quantity box.
    ''' </summary>
    Private Sub asAddMfpSelectedProduct(Optional rowIndex As Integer = -1)
        On Error Resume Next
        Dim prdCode As Integer
        Dim rowPrdName As String
        Dim batchCount As Integer
        Dim batchcheck As Short

        If rowIndex < 0 Then
            If dgMFP.CurrentCell Is Nothing Then Exit Sub
            rowIndex = dgMFP.CurrentCell.RowIndex
        End If
        If rowIndex < 0 Or rowIndex >= dgMFP.Rows.Count Then Exit Sub
        If Not dgMFP.Rows(rowIndex).Visible Then Exit Sub

        prdCode = asGetMfpProductCode(dgMFP.Rows(rowIndex))
        rowPrdName = asGetMfpProductName(dgMFP.Rows(rowIndex))
        If (prdCode <= 0 Or rowPrdName = "") Then Exit Sub

        TextPrd.Text = rowPrdName
        TextPrd.AccessibleDescription = prdCode.ToString
        Text70.Text = prdCode.ToString
        Check8.Checked = True
        ' A blocked product leaves the fields filled but clears any pending add, so no line is
        ' added for it.
        If PrdBlockCheck(prdCode) Then
            asClearMfpAddPending()
            Exit Sub
        End If

        ' Only distinct batches with stock above zero are counted. For example, two batches
        ' trigger the browser, while one or none use automatic selection.
        batchCount = asMfpStockedBatchCount(prdCode)

HandleBatchSelection:
        If batchCount > 1 Then
            txtFakeFocus.Focus()
            Sk_Mod_Req_Globalfunction.asBatchBrowsing_NET(Me, "SALE", prdCode, TextPrd, Combo25.Text, Text13, Text23, Text43, Text8, Text42, Nothing, TextPrd, Combo10, Text7, TextParty.AccessibleDescription, Combo16, dtpara2, frmBatch, txtExpPrint, 0)

        Else
            Call Module7.DistributionAutoBatchSelect(Me)
        End If

        txtCommon(2).Text = Text8.Text
        txtCommon(2).Tag = 0

        ' A result of 2 blanks the chosen batch and repeats the whole batch choice from the label
        ' above, so the user must pick again.
        batchcheck = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, prdCode, Text6.Text)
        If batchcheck = 2 Then
            Text13.Text = ""
            GoTo HandleBatchSelection
        End If

        Call PartyDetails_TextPrdLostFocus()
        Call Module7.asSetSalePlan(Me)

        lblScheme1.Text = Text42.Text
        If Text44.Visible Then Text44.Text = asGetPurchaseExcise(prdCode, Text13.Text, Combo10.Text, Val(Text23.Text))

        If Mytable328.Fields("hotinfo").Value = True Then Call Module7.DistributionHotInformation(Me, False)

        Label300.Text = Sk_RateWithTax(Val(Text8.Text), Combo10.Text, Text43.Text)
        CheckPrBth = 1
        mfpAddProductPending = True
        mfpAddProductCode = prdCode
        ' With several batches the focus goes to the batch box. Otherwise any leftover batch
        ' window is hidden and quantity entry starts with the text selected.
        If batchCount > 1 Then
            Text13.Focus()
        Else
            If frmBatch IsNot Nothing Then frmBatch.Hide()
            Text23.Focus()
            Text23.SelectAll()
        End If

    End Sub

    ''' <summary>
    ''' Cancels a pending MFP add. Code 0 is never a valid product because asAddMfpSelectedProduct
    ''' rejects codes &lt;= 0.
    ''' </summary>
    Private Sub asClearMfpAddPending()

        On Error Resume Next
        mfpAddProductPending = False
        mfpAddProductCode = 0

    End Sub

    ''' <summary>
    ''' Looks up the code column by name in order: DataGridViewTextBoxColumn1, then pno1, and
    ''' finally cell 0. Val turns text that does not start with a number into 0, which the caller
    ''' treats as "no product".
    ''' </summary>
    Private Function asGetMfpProductCode(row As DataGridViewRow) As Integer
        On Error Resume Next

        If row Is Nothing Or dgMFP Is Nothing Then Return 0
        If dgMFP.Columns.Contains("DataGridViewTextBoxColumn1") Then Return Val(Convert.ToString(row.Cells("DataGridViewTextBoxColumn1").Value))
        If dgMFP.Columns.Contains("pno1") Then Return Val(Convert.ToString(row.Cells("pno1").Value))
        If row.Cells Is Nothing Then Return 0
        If (row.Cells.Count = 0) Then Return 0

        Return Val(Convert.ToString(row.Cells(0).Value))

    End Function

    ''' <summary>
    ''' Mirrors asGetMfpProductCode for the name: DataGridViewTextBoxColumn2, then pname, then cell
    ''' 1, trimmed. A Nothing value becomes an empty string, which the caller rejects.
    ''' </summary>
    Private Function asGetMfpProductName(row As DataGridViewRow) As String
        On Error Resume Next

        If row Is Nothing Or dgMFP Is Nothing Then Return ""
        If dgMFP.Columns.Contains("DataGridViewTextBoxColumn2") Then Return Convert.ToString(row.Cells("DataGridViewTextBoxColumn2").Value).Trim()
        If dgMFP.Columns.Contains("pname") Then Return Convert.ToString(row.Cells("pname").Value).Trim()
        If row.Cells Is Nothing Then Return ""
        If (row.Cells.Count <= 1) Then Return ""

        Return Convert.ToString(row.Cells(1).Value).Trim()

    End Function

    ''' <summary>
    ''' Counts distinct batch numbers in stock for the product, trimmed and compared without case,
    ''' so "B1" and "b1 " count once. Any DAO error jumps to herror and returns 0, which sends the
    ''' caller down the automatic-selection path.
    ''' </summary>
    Private Function asMfpStockedBatchCount(productCode As Integer) As Integer
        On Error GoTo herror

        Dim uniqueBatches As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Dim dt As Microsoft.Office.Interop.Access.Dao.Recordset = pms.Db.OpenRecordset("select batchno from stock where pno1=" & productCode & " and quantity>0", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        ' MoveFirst is skipped on an empty recordset because EOF is already true there and the
        ' loop simply runs zero times.
        If dt.RecordCount > 0 Then dt.MoveFirst()

        Do Until dt.EOF
            uniqueBatches.Add(Convert.ToString(dt.Fields("batchno").Value).Trim())
            dt.MoveNext()
        Loop
        dt.Close()
        Return uniqueBatches.Count

herror:
        Return 0

    End Function

    ''' <summary>
    ''' Only Esc is handled here, passing grid id 3 to the lifting escape.
    ''' </summary>
    Private Sub dgSimilarPrd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgSimilarPrd.KeyDown
        On Error Resume Next

        If e.KeyCode = Keys.Escape Then
            dmHandleLiftingEscape(3)
            e.Handled = True
            e.SuppressKeyPress = True
        Else

        End If

    End Sub

    ''' <summary>
    ''' Polls until the top-invoice table on CustInfoObject is ready. Having rows or just a column
    ''' schema counts as ready, and the timer stops then. With neither, the timer keeps ticking and
    ''' tries again. When top invoices are switched off (ShowCustomerInfo(0) not above zero) it
    ''' stops on the first tick. Similar products are bound on the same ticks, but only the
    ''' top-invoice state decides when polling ends.
    ''' </summary>
    Private Sub tmrLifting_Tick(sender As Object, e As EventArgs) Handles tmrLifting.Tick
        On Error Resume Next

        Dim tLifting As Boolean = False
        Dim sPrd As Boolean = False


        If Val(ShowCustomerInfo(0)) > 0 Then
            If CustInfoObject.dtTopInv.Rows.Count > 0 Then
                dgTopInv.DataSource = CustInfoObject.dtTopInv
                ' Clearing the current cell stops the freshly bound grid from starting with a
                ' selected row.
                dgTopInv.CurrentCell = Nothing
                tLifting = True
            Else
                If CustInfoObject.dtTopInv.Columns.Count > 0 Then
                    dgTopInv.DataSource = CustInfoObject.dtTopInv
                    tLifting = True
                End If
            End If
        Else
            tLifting = True
        End If

        If tLifting Then tmrLifting.Stop()

        If Val(ShowCustomerInfo(2)) > 0 Then
            If CustInfoObject.dtSimilarPrd.Rows.Count > 0 Then
                dgSimilarPrd.DataSource = CustInfoObject.dtSimilarPrd
                dgSimilarPrd.CurrentCell = Nothing
                If tLifting Then tmrLifting.Stop()
            Else
                If CustInfoObject.dtSimilarPrd.Columns.Count > 0 Then dgSimilarPrd.DataSource = CustInfoObject.dtSimilarPrd
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs after each rebind and writes the button captions into every row, because the bound
    ''' table does not carry them. The new-window column is hidden unless multi-window mode is on.
    ''' </summary>
    Private Sub dgTopInv_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgTopInv.DataBindingComplete
        On Error Resume Next
        Dim intCount As Integer
        If Not (pms.UseMultiWindow) Then
            dgTopInv.Columns("Column10").Visible = False
        End If
        For intCount = 0 To dgTopInv.RowCount - 1
            dgTopInv("Column8", intCount).Value = "Modify"
            dgTopInv("Column9", intCount).Value = "Copy Items"
            dgTopInv("Column10", intCount).Value = "Modify In New Wnd"

        Next intCount

    End Sub

    ''' <summary>
    ''' topInvoiceActionBusy blocks re-entry while a message box or a form load is in progress.
    ''' Every path, including a No answer, reaches herror, which clears the flag. Columns 7, 8 and 9
    ''' do the same three actions as the Enter key, and each one restarts tmrLifting so the grids
    ''' are bound again.
    ''' </summary>
    Private Sub dgTopInv_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgTopInv.CellClick
        On Error Resume Next
        If topInvoiceActionBusy Then Exit Sub
        If (e.RowIndex < 0 Or e.ColumnIndex < 0) Then Exit Sub
        Dim obj As New pmsClsMultiUnit_UC

        topInvoiceActionBusy = True

        If e.ColumnIndex = 7 Then

            Dim yesNo As String = String.Empty
            ' Confirmation is asked only when the current bill already has lines, because loading
            ' another invoice number replaces them.
            If (ListGrid.Rows > 0) Then
                yesNo = "This Operation Will Clear Current Invoice. " & vbCr & "Do You Want To Continue ?"
                If MsgBox(yesNo, MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "Sale") = MsgBoxResult.No Then GoTo herror
            End If

            Text5.Text = dgTopInv.Item(0, e.RowIndex).Value
            dgTopInv.Tag = "1"
            TextPrd.Focus()
            tmrLifting.Start()
        ElseIf e.ColumnIndex = 8 Then
            Dim saleForm As Object = Me
            Call Module7.asLoadInvoiceFromInvAndTemplatesForSale(saleForm, dgTopInv.Item(0, e.RowIndex).Value, frmSaleF5, pmsFrmTaxDetail_SALE)
            ' For sector 5 or multi-unit mode, the multi-unit table is also filled from the chosen
            ' bill so unit details follow the copied items.
            If pms.sectorId = 5 Or useMultiUnit = 1 Then obj.dmFillMultiUnitDatatableFromExistingBill(dtMUnitSale, dgTopInv.Item(0, e.RowIndex).Value, "1101", "saleDetailVariety")
            dgTopInv.Tag = "1"
            TextPrd.Focus()
            tmrLifting.Start()
        ElseIf e.ColumnIndex = 9 Then

            'below code for new mdi window
            Dim saleForm As Object
            If UseMultiWindow Then
                saleForm = New Form3
                saleForm.MdiParent = MDIForm1
            Else
                saleForm = Me
            End If
            Sk_ModOperator.Sk_GetMenuRight(MDIForm1.mnusaleent, saleForm, 0, 0)
            saleForm.AccessibleDescription = "1"
            Call Module7.DistributionLoad_Init(saleForm, 1, pmsFrmDistributionObjectControls)
            saleForm.Text5.Text = dgTopInv.Item(0, e.RowIndex).Value
            dgTopInv.Tag = "1"
            saleForm.TextPrd.Focus()
            tmrLifting.Start()
        End If
herror:
        topInvoiceActionBusy = False
    End Sub

    ''' <summary>
    ''' Re-enables ListGrid once the product box has passed validation.
    ''' </summary>
    Private Sub TextPrd_Validated(sender As Object, e As EventArgs) Handles TextPrd.Validated
        On Error Resume Next
        ListGrid.Enabled = True
    End Sub

    ''' <summary>
    ''' Insert in this combo acts as a click on Command5. Combo14 below does the same with Command6.
    ''' </summary>
    Private Sub Combo17_KeyDown(sender As Object, e As KeyEventArgs) Handles Combo17.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Insert Then
            Command5.PerformClick()
        End If
    End Sub

    Private Sub Combo14_KeyDown(sender As Object, e As KeyEventArgs) Handles Combo14.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Insert Then
            Command6.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Debounces loading of the F2 quantity history. The QtyDetailOnF2 parameter defaults to 1 when
    ''' absent, and 0 turns the feature off. Each call that schedules or cancels bumps
    ''' autoQtyF2RequestVersion and snapshots the party, product, discount level and criteria.
    ''' Stopping and then starting tmfQtyF2 restarts the 500 ms wait, so quick repeated calls lead
    ''' to one tick. This method has no error handler, so exceptions reach the caller.
    ''' </summary>
    Private Sub dmScheduleAutomaticQtyF2()

        Dim partyCode As Long
        Dim productCode As Long
        Dim qtyCriteria As Integer = 1
        Dim qtyDetailRows() As DataRow = KbModCommonForAll.GetParameter2DataTable("fieldname1='QtyDetailOnF2'", False, 0, False)

        If qtyDetailRows IsNot Nothing AndAlso qtyDetailRows.Length > 0 Then qtyCriteria = dmGetIntegerValue(qtyDetailRows(0)("fieldvalue1"))

        If qtyCriteria = 0 Then
            autoQtyF2RequestVersion += 1
            tmfQtyF2.Stop()
            PmsSaleQuantityF2F3.Visible = False
            Exit Sub
        End If

        ' Both codes must parse as Long from the AccessibleDescription fields. Otherwise nothing
        ' changes and any earlier request stays scheduled.
        If Not dmTryGetLongValue(TextParty.AccessibleDescription, partyCode) Then Exit Sub
        If Not dmTryGetLongValue(TextPrd.AccessibleDescription, productCode) Then Exit Sub

        autoQtyF2RequestVersion += 1
        autoQtyF2PartyCode = partyCode
        autoQtyF2ProductCode = productCode
        autoQtyF2MultiDiscountLevel = dmGetIntegerValue(Mytable328.Fields("multidiscount").Value)
        autoQtyF2Criteria = qtyCriteria

        ' An empty AccessibleDescription marks the panel as not yet loaded. Text8_GotFocus
        ' re-shows the panel only when this is "1".
        PmsSaleQuantityF2F3.AccessibleDescription = ""
        PmsSaleQuantityF2F3.lblQty.Text = ""
        PmsSaleQuantityF2F3.lblInv.Text = "Loading history..."
        PmsSaleQuantityF2F3.lblScheme.Text = ""
        PmsSaleQuantityF2F3.lblRate.Text = ""
        PmsSaleQuantityF2F3.lblDis1.Text = ""
        PmsSaleQuantityF2F3.lblDis2.Text = ""
        PmsSaleQuantityF2F3.lblDis3.Text = ""
        PmsSaleQuantityF2F3.lblDis4.Text = ""
        PmsSaleQuantityF2F3.lblDiscount.Text = ""
        PmsSaleQuantityF2F3.lblTaxPlan.Text = ""
        PmsSaleQuantityF2F3.lblMrp.Text = ""
        PmsSaleQuantityF2F3.lblDisRs.Text = ""
        PmsSaleQuantityF2F3.lblDiscAmt.Text = ""
        PmsSaleQuantityF2F3.lblNetRate.Text = ""
        PmsSaleQuantityF2F3.BringToFront()
        PmsSaleQuantityF2F3.Visible = True

        tmfQtyF2.Stop()
        tmfQtyF2.Interval = 500
        tmfQtyF2.Start()

    End Sub

    ''' <summary>
    ''' Resets the product-browser Insert flag and highlights the whole rate for overtyping. When
    ''' the auto-show setting is on and the history panel has been marked loaded, it brings that
    ''' panel back into view.
    ''' </summary>
    Private Sub Text8_GotFocus(sender As Object, e As EventArgs) Handles Text8.GotFocus
        On Error Resume Next

        pms.InsertKeyPressedOnProductBrowser = 0
        Text8.SelectAll()
        Text8.BackColor = Color.Lime

        '--------Code to call Prd F2 Quantity Control---------


        If Mytable328.Fields("saleautoshowqtyf2").Value = True Then
            If PmsSaleQuantityF2F3.AccessibleDescription = "1" Then
                PmsSaleQuantityF2F3.Visible = True
                PmsSaleQuantityF2F3.BringToFront()
            Else
            End If
        End If
        '-----------------------------------------------------------------

    End Sub


End Class
