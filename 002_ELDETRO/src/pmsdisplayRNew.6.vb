' Handles the keyboard and report menus for a grid display form. Key handlers on the grid dg
' resize columns, save or restore column layout, freeze the leading one or two columns, and flag
' columns by colouring their first-row cell. Each menu handler reads the shared report dates
' pms.cdt1 and pms.cdt2 and runs one ReportEssNet report into this form. Most report handlers then
' call JK_SettingDisplayBoard on the form. The regular customer report also copies the returned
' record array into pms.DispRecord and writes new dates back to pms.cdt1 and pms.cdt2, which later
' reports then read.
Option Strict Off
Option Explicit On

Partial Friend Class pmsdisplayRNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both combo boxes are hidden before the regular customer report fills this form.
    ''' </summary>
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents Combo2 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' The D and P shortcuts need Ctrl held; F3, F4, Left and Right act on their own. On Error
    ''' Resume Next skips any failing statement, such as when there is no current cell.
    ''' </summary>
    Private Sub dg_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dg.KeyDown
        On Error Resume Next
        Dim I As Integer

        On Error Resume Next

        If e.KeyCode = Keys.D And e.Control Then

            Dim wd As Integer = 0

            ' Sizing the column to fit all cells lets the grid measure the width. The width is
            ' then read and written back with sizing turned off, so the column keeps that width
            ' but stops resizing when the data changes.
            Me.dg.Columns(Me.dg.CurrentCell.ColumnIndex).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            wd = Me.dg.Columns(Me.dg.CurrentCell.ColumnIndex).Width

            Me.dg.Columns(Me.dg.CurrentCell.ColumnIndex).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            Me.dg.Columns(Me.dg.CurrentCell.ColumnIndex).Width = wd

        ElseIf e.KeyCode = Keys.P And e.Control Then

            Command2_Click(sender, System.EventArgs.Empty)

        ElseIf e.KeyCode = Keys.F3 Then

            ' F3 saves the current column layout under the form's caption, and F4 reads it back
            ' and applies it, both through G_Con.
            Sk_SaveReportDefColPosOnDgv(Me.Text, Me.dg, G_Con, "", False)

        ElseIf e.KeyCode = Keys.F4 Then

            Sk_GetReportDefColPosOnDgv(Me.Text, Me.dg, G_Con)

        ElseIf e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then

            Dim dt As Object

            ' Object holds the column index; with Option Strict Off it compares as a number
            ' against clocnt below.
            dt = Me.dg.CurrentCell.OwningColumn.Index

            Dim clocnt As Integer

            ' The first header decides how many leading columns count as key columns. For example,
            ' a header of "PRODUCT NAME" contains "PRODUCT", so clocnt is 2 and columns 0 and 1
            ' are handled; any other header gives 1, so only column 0 is handled.
            If Me.dg.Columns(0).HeaderText.ToUpper.Contains("NO") Or Me.dg.Columns(0).HeaderText.ToUpper.Contains("PRODUCT") Or Me.dg.Columns(0).HeaderText.ToUpper.Contains("PARTY") Or Me.dg.Columns(0).HeaderText.ToUpper.Contains("PCODE") Or Me.dg.Columns(0).HeaderText.ToUpper.Contains("NAME") Then
                clocnt = 2
            Else
                clocnt = 1
            End If

            ' Moving right off the last key column freezes the key columns. For clocnt = 2 and
            ' current index 2, column 1 is frozen and columns 0 and 1 turn silver, which shows
            ' they stay fixed while the grid scrolls.
            If e.KeyCode = Keys.Right And dt = clocnt Then

                Me.dg.Columns(clocnt - 1).Frozen = True

                If clocnt = 1 Then
                    Me.dg.Columns(0).DefaultCellStyle.BackColor = Color.Silver
                Else

                    Me.dg.Columns(0).DefaultCellStyle.BackColor = Color.Silver
                    Me.dg.Columns(1).DefaultCellStyle.BackColor = Color.Silver

                End If

            ElseIf dt <= clocnt Then

                Me.dg.Columns(clocnt).Frozen = False

                If clocnt = 1 Then
                    Me.dg.Columns(0).DefaultCellStyle.BackColor = Color.White
                Else
                    Me.dg.Columns(0).DefaultCellStyle.BackColor = Color.White
                    Me.dg.Columns(1).DefaultCellStyle.BackColor = Color.White
                End If

            Else
                Me.dg.Columns(clocnt - 1).Frozen = True

                If clocnt = 1 Then
                    Me.dg.Columns(0).DefaultCellStyle.BackColor = Color.Silver
                Else

                    Me.dg.Columns(0).DefaultCellStyle.BackColor = Color.Silver
                    Me.dg.Columns(1).DefaultCellStyle.BackColor = Color.Silver

                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Enter and Space flag the current column through the style of its row-0 cell only. The row
    ''' index j is read but not used by either branch.
    ''' </summary>
    Private Sub dg_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dg.KeyPress

        Dim k As Integer
        Dim j As Integer
        On Error Resume Next
        ' Enter toggles between red and white. Any colour other than red, magenta included,
        ' becomes red, and red returns to white.
        If Asc(e.KeyChar) = 13 Then

            Dim currentCell As DataGridViewCell = dg.CurrentCell
            k = dg.CurrentCell.ColumnIndex
            j = dg.CurrentRow.Index

            If dg.Item(k, 0).Style.BackColor = Color.Red Then

                Me.dg.Item(k, 0).Style.BackColor = Color.White

            Else

                Me.dg.Item(k, 0).Style.BackColor = Color.Red

            End If

        ElseIf Asc(e.KeyChar) = 32 Then
            k = dg.CurrentCell.ColumnIndex
            j = dg.CurrentRow.Index
            ' Space toggles magenta only from white (OLE &HFFFFFF) or an OLE value of 0. A red
            ' cell is left unchanged because its OLE value is &HFF, so a cell flagged by Enter
            ' cannot also be flagged by Space.
            If dg.Item(k, 0).Style.BackColor.Equals(Color.Magenta) Then
                dg.Item(k, 0).Style.BackColor = ColorTranslator.FromOle(&HFFFFFF)
            Else
                If ColorTranslator.ToOle(dg.Item(k, 0).Style.BackColor) = &HFFFFFF Or ColorTranslator.ToOle(dg.Item(k, 0).Style.BackColor) = &H0 Then
                    dg.Item(k, 0).Style.BackColor = Color.Magenta
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Each report handler below follows the same steps: copy the shared dates, build a
    ''' ReportEssNet, and call one report method. That method receives this form, the ADO connection
    ''' string, the date setting, the shared DispStack and DispRecord buffers, the login operator
    ''' and two empty strings. JK_SettingDisplayBoard(Me, 0) then sets up the display.
    ''' </summary>
    Public Sub SummaryToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SummaryToolStripMenuItem.Click

        On Error GoTo H

        ' This later On Error Resume Next replaces the GoTo H handler, so a failing report call
        ' moves on to the next statement and the message box at H is not shown.
        On Error Resume Next
        Dim dt1 As Object
        Dim dt2 As Object

        Dim Ret As New PmsEssReportRNet.ReportEssNet

        ' The dates come from pms, so every report uses the range last stored there, including the
        ' one the regular customer report writes back.
        dt1 = pms.cdt1
        dt2 = pms.cdt2

        Ret = New PmsEssReportRNet.ReportEssNet()

        ' The report fills this form rather than a new window.
        Ret.SK_DoctorSaleTransferReport(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")

        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

        Exit Sub
H:
        MsgBox(Err.Description)

        Resume Next

    End Sub

    ''' <summary>
    ''' This handler differs from the summary handler only in the report called,
    ''' SK_SupplierWiseProductList.
    ''' </summary>
    Public Sub SupplierWiseProductListToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SupplierWiseProductListToolStripMenuItem1.Click
        On Error GoTo H

        On Error Resume Next
        Dim dt1 As Object
        Dim dt2 As Object

        Dim Ret As New PmsEssReportRNet.ReportEssNet

        dt1 = pms.cdt1
        dt2 = pms.cdt2

        Ret = New PmsEssReportRNet.ReportEssNet()

        ' Dates and buffers are passed exactly as in the other handlers, so the report shares the
        ' same DispStack and DispRecord state.
        Ret.SK_SupplierWiseProductList(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")

        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

        Exit Sub
H:
        MsgBox(Err.Description)

        Resume Next
    End Sub

    ''' <summary>
    ''' Runs SK_SupplierWiseCompanyList into this form, using the same steps as the handlers above.
    ''' </summary>
    Public Sub SupplierWiseCompanyListToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SupplierWiseCompanyListToolStripMenuItem.Click
        On Error GoTo H

        On Error Resume Next
        Dim dt1 As Object
        Dim dt2 As Object

        Dim Ret As New PmsEssReportRNet.ReportEssNet

        dt1 = pms.cdt1
        dt2 = pms.cdt2

        Ret = New PmsEssReportRNet.ReportEssNet()

        Ret.SK_SupplierWiseCompanyList(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")

        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

        Exit Sub
H:
        MsgBox(Err.Description)

        Resume Next
    End Sub

    ''' <summary>
    ''' Runs SK_CompanyWiseSupplierList into this form, using the shared dates and buffers.
    ''' </summary>
    Public Sub CompanyWiseSupplierListToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompanyWiseSupplierListToolStripMenuItem1.Click
        On Error GoTo H

        On Error Resume Next
        Dim dt1 As Object
        Dim dt2 As Object

        Dim Ret As New PmsEssReportRNet.ReportEssNet

        dt1 = pms.cdt1
        dt2 = pms.cdt2

        Ret = New PmsEssReportRNet.ReportEssNet()

        Ret.SK_CompanyWiseSupplierList(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")

        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

        Exit Sub
H:
        MsgBox(Err.Description)

        Resume Next
    End Sub

    ''' <summary>
    ''' Runs the supplier-wise purchase net summary into this form; the next handler runs the
    ''' detailed version.
    ''' </summary>
    Public Sub PurchaseNetSummaryToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PurchaseNetSummaryToolStripMenuItem1.Click
        On Error GoTo H

        On Error Resume Next
        Dim dt1 As Object
        Dim dt2 As Object

        Dim Ret As New PmsEssReportRNet.ReportEssNet

        dt1 = pms.cdt1
        dt2 = pms.cdt2

        Ret = New PmsEssReportRNet.ReportEssNet()

        Ret.Sk_SupplierWisePurNetSummary(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")

        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

        Exit Sub
H:
        MsgBox(Err.Description)

        Resume Next
    End Sub

    ''' <summary>
    ''' Runs Sk_SupplierWisePurNet, using the same steps and date range as the summary handler.
    ''' </summary>
    Public Sub PurchaseNetDetailToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PurchaseNetDetailToolStripMenuItem1.Click
        On Error GoTo H

        On Error Resume Next
        Dim dt1 As Object
        Dim dt2 As Object

        Dim Ret As New PmsEssReportRNet.ReportEssNet

        dt1 = pms.cdt1
        dt2 = pms.cdt2

        Ret = New PmsEssReportRNet.ReportEssNet()

        Ret.Sk_SupplierWisePurNet(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")

        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

        Exit Sub
H:
        MsgBox(Err.Description)

        Resume Next
    End Sub

    ''' <summary>
    ''' Runs SK_ProductSupplierListAll_280809 into this form.
    ''' </summary>
    Public Sub SupplierListWithProductToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SupplierListWithProductToolStripMenuItem1.Click

        On Error GoTo H

        On Error Resume Next
        Dim dt1 As Object
        Dim dt2 As Object

        Dim Ret As New PmsEssReportRNet.ReportEssNet

        dt1 = pms.cdt1
        dt2 = pms.cdt2

        Ret = New PmsEssReportRNet.ReportEssNet()

        Ret.SK_ProductSupplierListAll_280809(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")

        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

        Exit Sub
H:
        MsgBox(Err.Description)

        Resume Next
    End Sub

    ''' <summary>
    ''' Runs SK_SupplierProductWisePurchase_250909 into this form, with the shared dates.
    ''' </summary>
    Public Sub PurchaseMarginComparisonToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PurchaseMarginComparisonToolStripMenuItem.Click
        On Error GoTo H

        On Error Resume Next
        Dim dt1 As Object
        Dim dt2 As Object

        Dim Ret As New PmsEssReportRNet.ReportEssNet

        dt1 = pms.cdt1
        dt2 = pms.cdt2

        Ret = New PmsEssReportRNet.ReportEssNet()

        Ret.SK_SupplierProductWisePurchase_250909(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")

        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

        Exit Sub
H:
        MsgBox(Err.Description)

        Resume Next
    End Sub

    ''' <summary>
    ''' Runs SK_SupplierWiseProductReport_280809 into this form.
    ''' </summary>
    Public Sub SupplierSummaryToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SupplierSummaryToolStripMenuItem.Click
        On Error GoTo H

        On Error Resume Next
        Dim dt1 As Object
        Dim dt2 As Object

        Dim Ret As New PmsEssReportRNet.ReportEssNet

        dt1 = pms.cdt1
        dt2 = pms.cdt2

        Ret = New PmsEssReportRNet.ReportEssNet()

        Ret.SK_SupplierWiseProductReport_280809(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")

        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

        Exit Sub
H:
        MsgBox(Err.Description)

        Resume Next
    End Sub

    ''' <summary>
    ''' Runs SK_ProductBatchAnalysisReport into this form.
    ''' </summary>
    Public Sub ProductAnalysisReportToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProductAnalysisReportToolStripMenuItem1.Click
        On Error GoTo H

        On Error Resume Next
        Dim dt1 As Object
        Dim dt2 As Object

        Dim Ret As New PmsEssReportRNet.ReportEssNet

        dt1 = pms.cdt1
        dt2 = pms.cdt2

        Ret = New PmsEssReportRNet.ReportEssNet()

        Ret.SK_ProductBatchAnalysisReport(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")

        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

        Exit Sub
H:
        MsgBox(Err.Description)

        Resume Next
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, this one keeps the report's return value in pms.retval2. It
    ''' copies the item "2" array into pms.DispRecord and sets pms.DispStack from item "1". It then
    ''' reads new dates out of the record at that stack position and stores them in pms.cdt1 and
    ''' pms.cdt2.
    ''' </summary>
    Public Sub RegularCustomerToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RegularCustomerToolStripMenuItem.Click

        On Error Resume Next
        ' These are typed as Date here, unlike the Object dates in the other handlers, so the
        ' values read from DispRecord below are converted to dates.
        Dim dt1 As Date
        Dim dt2 As Date

        Dim Ret As New PmsEssReportRNet.ReportEssNet
        Dim FrmB As New pmsdisplayRNew
        Dim FrmD As New pmsdisplayRNew

        dt1 = pms.cdt1
        dt2 = pms.cdt2

        Ret = New PmsEssReportRNet.ReportEssNet()

        dt1 = pms.cdt1
        dt2 = pms.cdt2

        ' When NewWinFlag is positive the report goes to a new pmsdisplayRNew instance. FrmB and
        ' FrmD then refer to the same form, so focusing FrmD.dg focuses the grid the report
        ' filled.
        If NewWinFlag > 0 Then
            FrmB = FrmD
            pms.retval2 = Ret.SK_RegularCustomerDetailAll(FrmB, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")

            Dim Lst As Object

            Lst = pms.retval2.Item("2")

            Dim i As Object
            Dim j As Object

            ' The copy loops over both dimensions of the returned array using its own bounds.
            ' pms.DispRecord must already be at least that large in each dimension, or the failing
            ' assignments are skipped.
            For i = LBound(Lst, 1) To UBound(Lst, 1)
                For j = LBound(Lst, 2) To UBound(Lst, 2)
                    pms.DispRecord(i, j) = Lst(i, j)
                Next
            Next

            FrmD.dg.Focus()

        Else
            ' In the same-window case the shared display state is cleared and the combo boxes
            ' hidden before the report fills this form.
            Call pms.Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False

            pms.retval2 = Ret.SK_RegularCustomerDetailAll(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")

            Dim Lst As Object

            Lst = pms.retval2.Item("2")

            Dim i As Object
            Dim j As Object

            For i = LBound(Lst, 1) To UBound(Lst, 1)
                For j = LBound(Lst, 2) To UBound(Lst, 2)
                    pms.DispRecord(i, j) = Lst(i, j)
                Next
            Next

            dg.Focus()

        End If

        ' Item "1" is used both as the new stack depth and as the row index k into DispRecord.
        pms.DispStack = pms.retval2.Item("1")
        Dim k As Integer
        Dim test() As String
        k = pms.retval2.Item("1")

        ' Column 0 of that row holds a "|PMS|"-separated string whose second part is a column
        ' number. If it read "x|PMS|5", dt1 would come from column 5 and dt2 from column 6; with
        ' Option Strict Off, test(1) + 1 turns "5" into 6.
        test = Split(pms.DispRecord(k, 0), "|PMS|")

        dt1 = pms.DispRecord(k, CInt(test(1)))
        dt2 = pms.DispRecord(k, test(1) + 1)

        ' Storing these dates makes every later report on this form use the range saved for this
        ' record.
        pms.cdt1 = dt1
        pms.cdt2 = dt2

        Exit Sub

        MsgBox(Err.Description)

        Resume Next
    End Sub

    ''' <summary>
    ''' Runs SK_DoctorWiseRegCustGROUPCOMPNAY into this form, with the shared dates.
    ''' </summary>
    Public Sub CompanyGroupWiseToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompanyGroupWiseToolStripMenuItem1.Click
        On Error GoTo H

        On Error Resume Next
        Dim dt1 As Object
        Dim dt2 As Object

        Dim Ret As New PmsEssReportRNet.ReportEssNet

        dt1 = pms.cdt1
        dt2 = pms.cdt2

        Ret = New PmsEssReportRNet.ReportEssNet()

        Ret.SK_DoctorWiseRegCustGROUPCOMPNAY(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")

        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

        Exit Sub
H:
        MsgBox(Err.Description)

        Resume Next
    End Sub

    ''' <summary>
    ''' Runs AS_regularcustomerreport_Main_160911 into this form.
    ''' </summary>
    Public Sub PartyProductWiseToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PartyProductWiseToolStripMenuItem1.Click
        On Error GoTo H

        On Error Resume Next
        Dim dt1 As Object
        Dim dt2 As Object

        Dim Ret As New PmsEssReportRNet.ReportEssNet

        dt1 = pms.cdt1
        dt2 = pms.cdt2

        Ret = New PmsEssReportRNet.ReportEssNet()

        Ret.AS_regularcustomerreport_Main_160911(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")

        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

        Exit Sub
H:
        MsgBox(Err.Description)

        Resume Next
    End Sub

    ''' <summary>
    ''' This report call and the one in the next handler take an extra trailing argument, passed
    ''' here as 0.
    ''' </summary>
    Public Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        On Error GoTo H

        On Error Resume Next
        Dim dt1 As Object
        Dim dt2 As Object

        Dim Ret As New PmsEssReportRNet.ReportEssNet

        dt1 = pms.cdt1
        dt2 = pms.cdt2

        Ret = New PmsEssReportRNet.ReportEssNet()

        Ret.SK_DoctorWiseRegCustProdDetail(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

        Exit Sub
H:
        MsgBox(Err.Description)

        Resume Next

    End Sub

    ''' <summary>
    ''' Runs SK_DoctorWiseRegCustDetail with the same trailing 0 as the handler above.
    ''' </summary>
    Public Sub RefBySaleToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefBySaleToolStripMenuItem.Click
        On Error GoTo H

        On Error Resume Next
        Dim dt1 As Object
        Dim dt2 As Object

        Dim Ret As New PmsEssReportRNet.ReportEssNet

        dt1 = pms.cdt1
        dt2 = pms.cdt2

        Ret = New PmsEssReportRNet.ReportEssNet()

        Ret.SK_DoctorWiseRegCustDetail(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

        Exit Sub
H:
        MsgBox(Err.Description)

        Resume Next

    End Sub

    ''' <summary>
    ''' Runs Sk_PurOrderReport_130609 into this form.
    ''' </summary>
    Public Sub PurchaseOrderToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PurchaseOrderToolStripMenuItem.Click
        On Error GoTo H

        On Error Resume Next
        Dim dt1 As Object
        Dim dt2 As Object

        Dim Ret As New PmsEssReportRNet.ReportEssNet

        dt1 = pms.cdt1
        dt2 = pms.cdt2

        Ret = New PmsEssReportRNet.ReportEssNet()

        Ret.Sk_PurOrderReport_130609(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")

        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

        Exit Sub
H:
        MsgBox(Err.Description)

        Resume Next

    End Sub

    ''' <summary>
    ''' Runs Sk_StockReportForLooseQty_100210 into this form, with the shared dates.
    ''' </summary>
    Public Sub ALLToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ALLToolStripMenuItem1.Click
        On Error GoTo H

        On Error Resume Next
        Dim dt1 As Object
        Dim dt2 As Object

        Dim Ret As New PmsEssReportRNet.ReportEssNet

        dt1 = pms.cdt1
        dt2 = pms.cdt2

        Ret = New PmsEssReportRNet.ReportEssNet()

        Ret.Sk_StockReportForLooseQty_100210(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")

        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

        Exit Sub
H:
        MsgBox(Err.Description)

        Resume Next

    End Sub

    ''' <summary>
    ''' Runs Sk_NonMovingPartySupp_100210 into this form, using the stored date range.
    ''' </summary>
    Public Sub NonMovingPartySupplierAccountToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NonMovingPartySupplierAccountToolStripMenuItem.Click
        On Error GoTo H

        On Error Resume Next
        Dim dt1 As Object
        Dim dt2 As Object

        Dim Ret As New PmsEssReportRNet.ReportEssNet

        dt1 = pms.cdt1
        dt2 = pms.cdt2

        Ret = New PmsEssReportRNet.ReportEssNet()

        Ret.Sk_NonMovingPartySupp_100210(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")

        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

        Exit Sub
H:
        MsgBox(Err.Description)

        Resume Next

    End Sub

    ''' <summary>
    ''' Runs NK_NON_TRANSACTEDPARTY_Main into this form, then applies the display settings as the
    ''' other handlers do.
    ''' </summary>
    Public Sub CustomerWithNoBillingToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomerWithNoBillingToolStripMenuItem1.Click
        On Error GoTo H

        On Error Resume Next
        Dim dt1 As Object
        Dim dt2 As Object

        Dim Ret As New PmsEssReportRNet.ReportEssNet

        dt1 = pms.cdt1
        dt2 = pms.cdt2

        Ret = New PmsEssReportRNet.ReportEssNet()

        Ret.NK_NON_TRANSACTEDPARTY_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")

        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

        Exit Sub
H:
        MsgBox(Err.Description)

        Resume Next

    End Sub

End Class
