' Runs the report menu entries of Form11New and leaves the chosen form showing the result. Grid
' reports take the shared range cdt1/cdt2 and call a ReportEssReport2Net *_Main method with the
' form, connection, dates, DispStack and DispRecord. They copy returned key "2" into DispRecord,
' use key "1" to find a "|PMS|"-delimited row that locates the report's dates, store those dates
' back in cdt1/cdt2, and pass the form to JK_SettingDisplayBoard. Handlers backed by Report_Rpt
' first check that folder under wArea. Every handler runs under On Error Resume Next, so a failing
' statement is skipped and the later steps still run.
Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    Public Sub NotHavingLrReportToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotHavingLrReportToolStripMenuItem.Click
        On Error Resume Next
        Dim retc As Object
        Dim i As Object
        Dim j As Object
        Dim fdt As Date
        Dim tdt As Date
        Dim thisform2 As Form11New
        Dim tempform As Form11New
        ' Starting from the shared range makes the report open on the period last shown, and the
        ' range is only replaced once the report's own dates are read back below.
        fdt = cdt1
        tdt = cdt2
        Dim obj As New PmsEssReport2Net.ReportEssReport2Net
        thisform2 = New Form11New
        tempform = New Form11New
        ' With NewWinFlag above zero the report is built into a fresh Form11New, and after the
        ' next line thisform2 and tempform are one instance, so the focus call and the
        ' display-board call address the same window.
        If NewWinFlag > 0 Then
            thisform2 = tempform
            retval2 = obj.SK_SaleWithoutLrnoReport_Main(thisform2, ADOStrcnn, UseReportDateUniv, fdt, tdt, DispStack, DispRecord, LoginOperator, "", "", 0)
            retc = retval2.Item("2")
            ' The copy goes cell by cell over retc's own bounds, so DispRecord must be at least
            ' that large in both dimensions, and cells outside those bounds keep whatever they
            ' held before.
            For i = LBound(retc, 1) To UBound(retc, 1)
                For j = LBound(retc, 2) To UBound(retc, 2)
                    DispRecord(i, j) = retc(i, j)
                Next
            Next
            tempform.MSHFlexGrid1.Focus()
        Else
            ' The in-place branch clears this form and hides both combos before the report writes
            ' into Me.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.SK_SaleWithoutLrnoReport_Main(Me, ADOStrcnn, UseReportDateUniv, fdt, tdt, DispStack, DispRecord, LoginOperator, "", "", 0)
            retc = retval2.Item("2")
            For i = LBound(retc, 1) To UBound(retc, 1)
                For j = LBound(retc, 2) To UBound(retc, 2)
                    DispRecord(i, j) = retc(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Key "1" serves twice: as the new DispStack and, below, as the row of DispRecord whose
        ' column 0 holds the delimited locator.
        DispStack = retval2.Item("1")
        Dim darr() As String
        Dim cnt As Integer
        cnt = retval2.Item("1")
        ' For example, if DispRecord(cnt, 0) were "x|PMS|3|PMS|7", darr(1) is "3" and darr(2) is
        ' "7".
        darr = Split(DispRecord(cnt, 0), "|PMS|")
        ' cnt is replaced by the third field, so the dates are read from that row rather than from
        ' the locator row; with the example above that is row 7.
        cnt = Val(darr(2))
        ' The second field is converted implicitly to a column index, and darr(1) + 1 is numeric
        ' addition, so "3" gives the from-date in column 3 and the to-date in column 4.
        fdt = DispRecord(cnt, darr(1))
        tdt = DispRecord(cnt, darr(1) + 1)
        cdt1 = fdt
        cdt2 = tdt
        ' IIf returns whichever form received the report, so the display board is set on that
        ' window.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, thisform2, Me), 0)
    End Sub
    Public Sub MostFastMovingSaleReportToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MostFastMovingSaleReportToolStripMenuItem1.Click
        On Error Resume Next
        Dim retc As Object
        Dim i As Object
        Dim j As Object
        Dim fdt As Date
        Dim tdt As Date

        fdt = cdt1
        tdt = cdt2

        Extra1Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim obj As New PmsEssReport2Net.ReportEssReport2Net
        ' The report runs only when cell (10, 1) of SK_FrmCusparty's grid equals 1; otherwise
        ' retval2 is not reassigned and the lines after End If read whatever retval2 already
        ' holds.
        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(10, 1) = 1 Then
            retval2 = obj.NK_MOST_FASTMOVINGREPORT_Main(Me, ADOStrcnn, UseReportDateUniv, fdt, tdt, DispStack, DispRecord, LoginOperator, "", "", 0)
            retc = retval2.Item("2")
            For i = LBound(retc, 1) To UBound(retc, 1)
                For j = LBound(retc, 2) To UBound(retc, 2)
                    DispRecord(i, j) = retc(i, j)
                Next
            Next
        End If
        DispStack = retval2.Item("1")
        Dim darr() As String
        Dim cnt As Integer
        cnt = retval2.Item("1")
        darr = Split(DispRecord(cnt, 0), "|PMS|")
        cnt = Val(darr(2))
        fdt = DispRecord(cnt, darr(1))
        tdt = DispRecord(cnt, darr(1) + 1)
        cdt1 = fdt
        cdt2 = tdt
        ' The selection form is closed only after its grid cell has been read above.
        SK_FrmCusparty.Close()

        Dim thisform2 As Object
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, thisform2, Me), 0)
    End Sub
    Public Sub SaleTypeWiseReportToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaleTypeWiseReportToolStripMenuItem1.Click
        On Error Resume Next
        Dim retc As Object
        Dim i As Object
        Dim j As Object
        Dim fdt As Date
        Dim tdt As Date

        fdt = cdt1
        tdt = cdt2

        Extra1Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim obj As New PmsEssReport2Net.ReportEssReport2Net
        ' Row 8 of the same selection grid gates this report, in the same way that row 10 gates
        ' the fast-moving report.
        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(8, 1) = 1 Then
            retval2 = obj.as_ExpenseReport_SaleType_State_SalesManWise_main(Me, ADOStrcnn, UseReportDateUniv, fdt, tdt, DispStack, DispRecord, LoginOperator, "", "", 0)
            retc = retval2.Item("2")
            For i = LBound(retc, 1) To UBound(retc, 1)
                For j = LBound(retc, 2) To UBound(retc, 2)
                    DispRecord(i, j) = retc(i, j)
                Next
            Next
        End If
        DispStack = retval2.Item("1")
        Dim darr() As String
        Dim cnt As Integer
        cnt = retval2.Item("1")
        darr = Split(DispRecord(cnt, 0), "|PMS|")
        cnt = Val(darr(2))
        fdt = DispRecord(cnt, darr(1))
        tdt = DispRecord(cnt, darr(1) + 1)
        cdt1 = fdt
        cdt2 = tdt
        SK_FrmCusparty.Close()

        Dim thisform2 As Object
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, thisform2, Me), 0)
    End Sub
    Public Sub AllToolStripMenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AllToolStripMenuItem3.Click
        On Error Resume Next
        Dim fdt As Object
        Dim tdt As Object
        Dim thisform2 As Object
        Dim s1 As String = String.Empty, s2 As String = String.Empty
        ' The preview routines need the Report_Rpt folder under wArea; if it is missing the user
        ' is told and the handler leaves before the preview runs and before cdt1/cdt2 change.
        s1 = wArea + "\Report_Rpt"
        If System.IO.Directory.Exists(s1) = False Then
            MsgBox("Report_Rpt Folder Not Found." + vbCrLf + "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If

        ' The whole sales and stock statement is previewed here; the group and company handlers
        ' below differ only in the routine they call.
        RG_SalesAndStockStatementPreviewAll()
        cdt1 = fdt
        cdt2 = tdt

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, thisform2, Me), 0)
    End Sub
    Public Sub GroupToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupToolStripMenuItem.Click
        On Error Resume Next
        Dim fdt As Object
        Dim tdt As Object
        Dim thisform2 As Object
        Dim s1 As String = String.Empty, s2 As String = String.Empty
        s1 = wArea + "\Report_Rpt"
        If System.IO.Directory.Exists(s1) = False Then
            MsgBox("Report_Rpt Folder Not Found." + vbCrLf + "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If

        RG_SalesAndStockStatementPreviewGroup()
        cdt1 = fdt
        cdt2 = tdt

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, thisform2, Me), 0)
    End Sub
    Public Sub CompanyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompanyToolStripMenuItem.Click
        On Error Resume Next
        Dim fdt As Object
        Dim tdt As Object
        Dim thisform2 As Object
        Dim s1 As String = String.Empty, s2 As String = String.Empty
        s1 = wArea + "\Report_Rpt"
        If System.IO.Directory.Exists(s1) = False Then
            MsgBox("Report_Rpt Folder Not Found." + vbCrLf + "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If

        RG_SalesAndStockStatementPreviewCompany()
        cdt1 = fdt
        cdt2 = tdt

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, thisform2, Me), 0)
    End Sub
    Public Sub MonthWiseToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MonthWiseToolStripMenuItem.Click
        On Error Resume Next
        Dim thisform2 As Object
        Dim s1 As String = String.Empty, s2 As String = String.Empty
        s1 = wArea + "\Report_Rpt"
        If System.IO.Directory.Exists(s1) = False Then
            MsgBox("Report_Rpt Folder Not Found." + vbCrLf + "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If

        ' The month-wise and headquarter-wise charts do no date handling, so cdt1/cdt2 are left as
        ' they were.
        RG_MonthlyIncomeExpenceChartMonth()

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, thisform2, Me), 0)
    End Sub
    Public Sub HqtrWiseToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HqtrWiseToolStripMenuItem.Click
        On Error Resume Next
        Dim thisform2 As Object
        Dim s1 As String = String.Empty, s2 As String = String.Empty
        s1 = wArea + "\Report_Rpt"
        If System.IO.Directory.Exists(s1) = False Then
            MsgBox("Report_Rpt Folder Not Found." + vbCrLf + "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If

        RG_MonthlyIncomeExpenceChartHqtr()

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, thisform2, Me), 0)
    End Sub
    Public Sub HQtrBillWiseSaleReportToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HQtrBillWiseSaleReportToolStripMenuItem.Click
        On Error Resume Next
        Dim fdt As Object
        Dim tdt As Object
        Dim thisform2 As Object
        Dim s1 As String = String.Empty, s2 As String = String.Empty
        s1 = wArea + "\Report_Rpt"
        If System.IO.Directory.Exists(s1) = False Then
            MsgBox("Report_Rpt Folder Not Found." + vbCrLf + "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If

        ' The headquarter report handlers share the folder check and the display-board call, and
        ' differ only in the routine that builds the report.
        RG_SaleReportHqtrWise()
        cdt1 = fdt
        cdt2 = tdt

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, thisform2, Me), 0)
    End Sub
    Public Sub HQtrItemWiseSaleReportSummaryToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HQtrItemWiseSaleReportSummaryToolStripMenuItem.Click
        On Error Resume Next
        Dim fdt As Object
        Dim tdt As Object
        Dim thisform2 As Object
        Dim s1 As String = String.Empty, s2 As String = String.Empty
        s1 = wArea + "\Report_Rpt"
        If System.IO.Directory.Exists(s1) = False Then
            MsgBox("Report_Rpt Folder Not Found." + vbCrLf + "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If

        ar_SaleReportHqtrItemWiseSummary()
        cdt1 = fdt
        cdt2 = tdt

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, thisform2, Me), 0)
    End Sub
    Public Sub HQtrItemWiseSaleReportDetailToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HQtrItemWiseSaleReportDetailToolStripMenuItem.Click
        On Error Resume Next
        Dim fdt As Object
        Dim tdt As Object
        Dim thisform2 As Object
        Dim s1 As String = String.Empty, s2 As String = String.Empty
        s1 = wArea + "\Report_Rpt"
        If System.IO.Directory.Exists(s1) = False Then
            MsgBox("Report_Rpt Folder Not Found." + vbCrLf + "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If

        ar_SaleReportHqtrItemWiseDetail()
        cdt1 = fdt
        cdt2 = tdt

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, thisform2, Me), 0)
    End Sub
    ''' <summary>
    ''' The order is: optional custom image, the tax-detail table copy for this form, and then the
    ''' maximize request, which is queued so it runs after the show has finished.
    ''' </summary>
    Private Sub Form11New_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        On Error Resume Next
        If AllowDwnPrgImg = True Then ShowPrgCustomImage()

        JK_CopyDbForTaxAcDetailsTable(False, Me, False, 0)
        MaximizeMdiChildAfterLayout()
    End Sub
    ''' <summary>
    ''' Only MDI children are maximized; a top-level or already disposed form returns at once.
    ''' </summary>
    Private Sub MaximizeMdiChildAfterLayout()
        On Error Resume Next
        If Me.MdiParent Is Nothing OrElse Me.IsDisposed Then
            Return
        End If

        ' BeginInvoke posts the call to this form's message queue, so the resize runs after the
        ' current Shown processing and layout have finished rather than inside them.
        Me.BeginInvoke(New MethodInvoker(AddressOf MaximizeMdiChildNow))
    End Sub
    ''' <summary>
    ''' Runs from the message queue, by which time the form may have been closed or hidden, so the
    ''' same guards are checked again together with Visible.
    ''' </summary>
    Private Sub MaximizeMdiChildNow()
        On Error Resume Next
        If Me.MdiParent Is Nothing OrElse Me.IsDisposed OrElse Not Me.Visible Then
            Return
        End If
        ' Going through Normal first makes the Maximized assignment a real change of state rather
        ' than a repeat of the current one.
        Me.WindowState = FormWindowState.Normal
        Me.WindowState = FormWindowState.Maximized
    End Sub
    ''' <summary>
    ''' The local names are swapped here (tdt holds cdt1, fdt holds cdt2), but they are passed in
    ''' that order, so the report still receives the range in the same positions as the other
    ''' handlers.
    ''' </summary>
    Public Sub AllToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AllToolStripMenuItem2.Click
        On Error Resume Next
        Dim retc As Object
        Dim i As Object
        Dim j As Object
        Dim fdt As Date
        Dim tdt As Date
        Dim s1 As String = String.Empty

        tdt = cdt1
        fdt = cdt2
        Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim obj As New PmsEssReport2Net.ReportEssReport2Net
        Dim thisform2 As New Form11New
        ' The trailing 1 selects the all-items form of ProdReportAll_Main; the rack-wise handler
        ' passes 2 to the same method.
        retval2 = obj.ProdReportAll_Main(Me, ADOStrcnn, UseReportDateUniv, tdt, fdt, DispStack, DispRecord, LoginOperator, "", "", 0, 1)
        retc = retval2.Item("2")
        For i = LBound(retc, 1) To UBound(retc, 1)
            For j = LBound(retc, 2) To UBound(retc, 2)
                DispRecord(i, j) = retc(i, j)
            Next
        Next
        DispStack = retval2.Item("1")
        Dim darr() As String
        Dim cnt As Integer
        cnt = retval2.Item("1")
        ' Unlike the sale reports above, cnt is not replaced by the third field, so both dates are
        ' read from the locator row itself, at the column in darr(1) and the one after it.
        darr = Split(DispRecord(cnt, 0), "|PMS|")
        tdt = DispRecord(cnt, darr(1))
        fdt = DispRecord(cnt, darr(1) + 1)
        cdt1 = tdt
        cdt2 = fdt
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, thisform2, Me), 0)
    End Sub
    Public Sub RackWiseToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RackWiseToolStripMenuItem.Click
        On Error Resume Next
        Dim retc As Object
        Dim i As Object
        Dim j As Object
        Dim fdt As Date
        Dim tdt As Date
        Dim s1 As String = String.Empty

        tdt = cdt1
        fdt = cdt2
        Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim obj As New PmsEssReport2Net.ReportEssReport2Net
        Dim thisform2 As New Form11New
        ' Identical to the all-items handler apart from the final argument 2, so any change to the
        ' date read-back must be made in both.
        retval2 = obj.ProdReportAll_Main(Me, ADOStrcnn, UseReportDateUniv, tdt, fdt, DispStack, DispRecord, LoginOperator, "", "", 0, 2)
        retc = retval2.Item("2")
        For i = LBound(retc, 1) To UBound(retc, 1)
            For j = LBound(retc, 2) To UBound(retc, 2)
                DispRecord(i, j) = retc(i, j)
            Next
        Next
        DispStack = retval2.Item("1")
        Dim darr() As String
        Dim cnt As Integer
        cnt = retval2.Item("1")
        darr = Split(DispRecord(cnt, 0), "|PMS|")
        tdt = DispRecord(cnt, darr(1))
        fdt = DispRecord(cnt, darr(1) + 1)
        cdt1 = tdt
        cdt2 = fdt
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, thisform2, Me), 0)
    End Sub
End Class
