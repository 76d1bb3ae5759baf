' Partial form code that handles keys, cell colours and menu clicks for the grid dg. Keys resize
' columns, print, save or restore column positions, and freeze leading columns. Enter and Space
' colour-mark column headers in row 0, and the current cell is lit in lime. Master-data menu items
' open forms through a PmsConversionNet4.Main object. List menu items run a report that fills the
' shared DispStack and DispRecord from the cdt1 and cdt2 dates and the PmsConMfg connection, then
' redraw with JK_SettingDisplayBoard(Me, 0).
Partial Friend Class pmsdisplayMfgNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ctrl+D fits the current column, Ctrl+P prints through Command2_Click, and F3 and F4 handle
    ''' column positions. Left and Right freeze or unfreeze the leading columns based on the current
    ''' column index when the key arrives.
    ''' </summary>
    Private Sub dg_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dg.KeyDown
        On Error Resume Next
        Dim cnt As New Integer
        Dim nFill As Integer

        cnt = 1
        On Error Resume Next
        If (e.KeyCode = Keys.D) And e.Control Then
            nFill = 0
            ' Switching to AllCells makes the grid measure the widest content. The measured width
            ' is then set again after returning to None, so it stays fixed as data changes. For
            ' example, a column fitted to 140 pixels stays 140 wide.
            dg.Columns(dg.CurrentCell.ColumnIndex).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            nFill = dg.Columns(dg.CurrentCell.ColumnIndex).Width
            dg.Columns(dg.CurrentCell.ColumnIndex).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            dg.Columns(dg.CurrentCell.ColumnIndex).Width = (nFill)

        ElseIf (e.KeyCode = Keys.P) And e.Control Then
            Command2_Click(sender, EventArgs.Empty)

        ElseIf e.KeyCode = Keys.F3 Then
            ' F3 and F4 pass the same form caption and grid to the column-position module's save
            ' and get routines.
            JK_ModExcelForGridView.Sk_SaveReportDefColPosOnDgv(Me.Text, Me.dg, G_Con, "", False)
        ElseIf e.KeyCode = Keys.F4 Then
            JK_ModExcelForGridView.Sk_GetReportDefColPosOnDgv(Me.Text, Me.dg, G_Con)
            ' trying to implement freeze
        ElseIf (e.KeyCode = Keys.Left) Or (e.KeyCode = Keys.Right) Then
            ' The index of the column holding the current cell decides which of the three branches
            ' below runs.
            Dim FrzCol = dg.CurrentCell.OwningColumn.Index
            ' When the first header names a key column, cnt becomes 2 and the first two columns
            ' count as the frozen block; otherwise only column 0 does. ToUpper makes the match
            ' case-insensitive, and a substring match is enough, so a header such as "PARTY NAME"
            ' also gives 2.
            If dg.Columns(0).HeaderText.ToUpper.Contains("NO") Or dg.Columns(0).HeaderText.ToUpper.Contains("PRODUCT") Or dg.Columns(0).HeaderText.ToUpper.Contains("PARTY") Or dg.Columns(0).HeaderText.ToUpper.Contains("PCODE") Or dg.Columns(0).HeaderText.ToUpper.Contains("NAME") Then
                cnt = 2
            Else
                cnt = 1
            End If

            ' With cnt = 2, pressing Right on column 2 freezes through column 1. A DataGridView
            ' freezes a frozen column and every column to its left, so columns 0 and 1 both stay
            ' put while scrolling.
            If (e.KeyCode = Keys.Right) And (FrzCol = cnt) Then

                dg.Columns(cnt - 1).Frozen = True

                If cnt = 1 Then
                    ' freeze only first column
                    dg.Columns(0).DefaultCellStyle.BackColor = Color.Silver
                Else
                    ' freeze first two columns
                    dg.Columns(0).DefaultCellStyle.BackColor = Color.Silver
                    dg.Columns(1).DefaultCellStyle.BackColor = Color.Silver
                End If
                Exit Sub

            End If

            ' Any other key on a column at or before the block edge unfreezes the block and turns
            ' it white again. For example, with cnt = 1, Left on column 1 or Right on column 0
            ' unfreezes column 0.
            If (FrzCol <= cnt) Then

                dg.Columns(cnt - 1).Frozen = False
                If cnt = 1 Then
                    dg.Columns(0).DefaultCellStyle.BackColor = Color.White
                Else
                    dg.Columns(0).DefaultCellStyle.BackColor = Color.White
                    dg.Columns(1).DefaultCellStyle.BackColor = Color.White
                End If
                Exit Sub

            End If

            ' Past the block edge, either arrow re-freezes the block. This keeps the key columns
            ' pinned while the user works further right.
            If (FrzCol > cnt) Then

                dg.Columns(cnt - 1).Frozen = True

                If cnt = 1 Then
                    ' freeze only first column
                    dg.Columns(0).DefaultCellStyle.BackColor = Color.Silver
                Else
                    ' freeze first two columns
                    dg.Columns(0).DefaultCellStyle.BackColor = Color.Silver
                    dg.Columns(1).DefaultCellStyle.BackColor = Color.Silver
                End If
                Exit Sub

            End If

        End If
    End Sub

    ''' <summary>
    ''' Enter and Space toggle colour marks on the row-0 cell of the current column, whatever row
    ''' the current cell is in.
    ''' </summary>
    Private Sub dg_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dg.KeyPress
        On Error Resume Next
        Dim cl As System.Windows.Forms.DataGridViewCell
        Dim ColIndex As Integer
        Dim RowIndex As Integer

        ' Enter flips the row-0 cell between red and white; any colour other than red becomes red.
        If Asc(e.KeyChar) = 13 Then
            cl = dg.CurrentCell
            ColIndex = dg.CurrentCell.ColumnIndex
            RowIndex = dg.CurrentRow.Index
            If dg(ColIndex, 0).Style.BackColor = Color.Red Then
                dg(ColIndex, 0).Style.BackColor = Color.White
            Else
                dg(ColIndex, 0).Style.BackColor = Color.Red
            End If
            Exit Sub
        End If

        ' Space flips between magenta and white. Because ToOle must read white or 0, a red mark
        ' from Enter is left as is.
        If Asc(e.KeyChar) = 32 Then

            ColIndex = dg.CurrentCell.ColumnIndex
            RowIndex = dg.CurrentRow.Index
            If dg(ColIndex, 0).Style.BackColor.Equals(Color.Magenta) Then
                dg(ColIndex, 0).Style.BackColor = ColorTranslator.FromOle(&HFFFFFF)
            ElseIf (ColorTranslator.ToOle(dg(ColIndex, 0).Style.BackColor) = &HFFFFFF) Or (ColorTranslator.ToOle(dg(ColIndex, 0).Style.BackColor) = 0) Then
                dg(ColIndex, 0).Style.BackColor = Color.Magenta

            End If
        End If

    End Sub


    ''' <summary>
    ''' On leaving a cell, its lime highlight is turned back to white. This pairs with the lime set
    ''' in CellStateChanged.
    ''' </summary>
    Private Sub dg_CellLeave(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg.CellLeave
        On Error Resume Next
        If (dg.Rows.Count > 1) Then
            ' The Rows.Count > 1 guard means a grid with a single row is never highlighted or
            ' cleared.
            If dg.CurrentCell.Style.BackColor.Equals(Color.Lime) Then
                dg.CurrentCell.Style.BackColor = Color.White
            End If
        End If
    End Sub

    Private Sub dg_CellEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg.CellEnter

    End Sub

    ''' <summary>
    ''' When a cell's state changes, the current cell toggles between white and lime. A cell whose
    ''' style colour is still unset does not equal white, so only cells already styled white get the
    ''' lime highlight.
    ''' </summary>
    Private Sub dg_CellStateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellStateChangedEventArgs) Handles dg.CellStateChanged
        On Error Resume Next
        If (dg.Rows.Count > 1) Then
            If dg.CurrentCell.Style.BackColor.Equals(Color.White) Then
                dg.CurrentCell.Style.BackColor = Color.Lime
            Else
                If dg.CurrentCell.Style.BackColor.Equals(Color.Lime) Then
                    dg.CurrentCell.Style.BackColor = Color.White
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The untyped parameter is late bound and hides the form's own dg field within this method.
    ''' </summary>
    Public Sub dgClear(ByRef dg)
        On Error Resume Next
        ' The data source is detached before clearing, because a DataGridView refuses to clear
        ' rows while it is bound.
        dg.DataSource = Nothing
        dg.Rows.Clear()
        dg.Columns.Clear()
        Exit Sub

    End Sub


    ''' <summary>
    ''' Fills the grid from the supplier-wise product report and takes the next date range from the
    ''' returned record. Errors show a message box, and Resume Next carries on with the statement
    ''' after the failing one.
    ''' </summary>
    Public Sub ALLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ALLToolStripMenuItem.Click
        Dim MyDate1, MyDate2 As Object
        Dim i, j As Object
        On Error GoTo ErrHandler
        ' The form-level dates are copied in and only updated after the report has returned.
        MyDate1 = cdt1
        MyDate2 = cdt2
        Dim report As New PmsEssReportRNet.ReportEssNet
        dgClear(dg)
        ' retval2 is indexed by the keys "1" and "2": "2" holds a two-dimensional record array and
        ' "1" holds the stack position.
        retval2 = report.SK_SupplierWiseProductList(Me, ADOStrcnn, UseReportDateUniv, MyDate1, MyDate2, DispStack, DispRecord, LoginOperator, "", "")
        Dim mainArr = retval2("2")
        ' Elements are copied one by one into DispRecord using the returned array's bounds, so
        ' DispRecord must already be at least that large in both dimensions.
        For i = LBound(mainArr) To UBound(mainArr)
            For j = LBound(mainArr, 2) To UBound(mainArr, 2)
                DispRecord(i, j) = mainArr(i, j)
            Next
        Next

        DispStack = retval2("1")
        Dim stk As Integer = retval2("1")
        Dim str() As String
        ' The stack row's first cell holds text split on "|PMS|". The second piece is the column
        ' index where the date pair is stored.
        str = Split(DispRecord(stk, 0), "|PMS|")
        ' The start date is read from column str(1) and the end date from the next column. With
        ' non-strict typing the string is converted for the addition, so a text of "x|PMS|5" reads
        ' columns 5 and 6.
        MyDate1 = (DispRecord(stk, str(1)))
        MyDate2 = (DispRecord(stk, str(1) + 1))
        cdt1 = MyDate1
        cdt2 = MyDate2
        ' Redraws the display from the updated DispStack and DispRecord.
        JK_SettingDisplayBoard(Me, 0)

        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Each form-opening handler below follows the same steps: it creates a Main object, copies the
    ''' full-screen flag and the manufacturing connection into it, then calls the form's Show method
    ''' with G_Con and this form.
    ''' </summary>
    Private Sub StepsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StepsToolStripMenuItem.Click
        On Error Resume Next
        Dim obj As New PmsConversionNet4.Main
        obj = New PmsConversionNet4.Main
        obj.PMSFullScreenVal = PMSFullScreen
        obj.Set_PmsConMfg = PmsConMfg
        obj.pmsShowFrmStepmaster(G_Con, Me)
    End Sub
    Private Sub ProcedureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProcedureToolStripMenuItem.Click
        On Error Resume Next
        Dim obj As New PmsConversionNet4.Main
        obj = New PmsConversionNet4.Main
        obj.PMSFullScreenVal = PMSFullScreen
        obj.Set_PmsConMfg = PmsConMfg
        obj.pmsShowFrmBMRProcedure(G_Con, Me)

    End Sub
    Private Sub DailyConsumptionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DailyConsumptionToolStripMenuItem.Click
        On Error Resume Next
        Dim obj As New PmsConversionNet4.Main
        obj = New PmsConversionNet4.Main
        obj.PMSFullScreenVal = PMSFullScreen
        obj.Set_PmsConMfg = PmsConMfg
        obj.pmsShowFrmmdailyconsuption(G_Con, Me)
    End Sub
    Private Sub DepartmentMasterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DepartmentMasterToolStripMenuItem.Click
        On Error Resume Next
        Dim obj As New PmsConversionNet4.Main
        obj = New PmsConversionNet4.Main
        obj.PMSFullScreenVal = PMSFullScreen
        obj.Set_PmsConMfg = PmsConMfg
        obj.pmsShowpmsFrmkfrmdept(G_Con, Me)
    End Sub
    Private Sub IntimationSlipTypeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IntimationSlipTypeToolStripMenuItem.Click
        On Error Resume Next
        Dim obj As New PmsConversionNet4.Main
        obj = New PmsConversionNet4.Main
        obj.PMSFullScreenVal = PMSFullScreen
        obj.Set_PmsConMfg = PmsConMfg
        obj.pmsShowsFrmSK_frmISlipType(G_Con, Me)
    End Sub
    Private Sub TestingFrequencyMasterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestingFrequencyMasterToolStripMenuItem.Click
        On Error Resume Next
        Dim obj As New PmsConversionNet4.Main
        obj = New PmsConversionNet4.Main
        obj.PMSFullScreenVal = PMSFullScreen
        obj.Set_PmsConMfg = PmsConMfg
        obj.pmsShowpmskfrmfreqmaster(G_Con, Me)
    End Sub
    Private Sub ProductAnalysisMasterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductAnalysisMasterToolStripMenuItem.Click
        On Error Resume Next
        Dim obj As New PmsConversionNet4.Main
        obj = New PmsConversionNet4.Main
        obj.PMSFullScreenVal = PMSFullScreen
        obj.Set_PmsConMfg = PmsConMfg
        obj.pmsShowpmskfrmProdAnalysismaster(G_Con, Me)
    End Sub
    Private Sub RequistionSlipTypeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RequistionSlipTypeToolStripMenuItem.Click
        On Error Resume Next
        Dim obj As New PmsConversionNet4.Main
        obj = New PmsConversionNet4.Main
        obj.PMSFullScreenVal = PMSFullScreen
        obj.Set_PmsConMfg = PmsConMfg
        obj.pmsShowpmspmskfrmSK_frmRqTableType(G_Con, Me)
    End Sub
    Private Sub WashingMasterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WashingMasterToolStripMenuItem.Click
        On Error Resume Next
        Dim obj As New PmsConversionNet4.Main
        obj = New PmsConversionNet4.Main
        obj.PMSFullScreenVal = PMSFullScreen
        obj.Set_PmsConMfg = PmsConMfg
        obj.pmsShowFrmkfrmwasting(G_Con, Me)
    End Sub
    Private Sub ReleaseOrderTypeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReleaseOrderTypeToolStripMenuItem.Click
        On Error Resume Next
        Dim obj As New PmsConversionNet4.Main
        obj = New PmsConversionNet4.Main
        obj.PMSFullScreenVal = PMSFullScreen
        obj.Set_PmsConMfg = PmsConMfg
        obj.pmsShowfrmRorderType(G_Con, Me)
    End Sub
    ''' <summary>
    ''' This one opens the planning form with the same set-up as the handlers above it.
    ''' </summary>
    Private Sub AnalysisEntryProductionPlanningToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim obj As New PmsConversionNet4.Main
        obj = New PmsConversionNet4.Main
        obj.PMSFullScreenVal = PMSFullScreen
        obj.Set_PmsConMfg = PmsConMfg
        obj.pmsShowpmskfrmplanning(G_Con, Me)
    End Sub
    ''' <summary>
    ''' Each report handler below passes copies of cdt1 and cdt2 with the shared display buffers to
    ''' a ReportEssMfg method, then redraws. Unlike the ALL handler, none of them writes dates back
    ''' to cdt1 or cdt2.
    ''' </summary>
    Public Sub BMRStepsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMRStepsToolStripMenuItem.Click
        Dim MyDate1, MyDate2 As Object
        On Error GoTo ErrHandler

        ' The later On Error Resume Next replaces the ErrHandler target. An error in the report
        ' call is therefore passed over without a message, and the board is still redrawn.
        On Error Resume Next
        MyDate1 = cdt1
        MyDate2 = cdt2
        Dim report As New PmsEssReportMNet4v2.ReportEssMfg
        report = New PmsEssReportMNet4v2.ReportEssMfg
        report.Set_PmsConMfg = PmsConMfg
        ' The report gets the connection both through Set_PmsConMfg and as an argument. Its
        ' trailing empty strings differ in count between reports: five here, two for the protocol
        ' lists.
        report.SK_BMRStepsList(Me, PmsConMfg, UseReportDateUniv, MyDate1, MyDate2, DispStack, DispRecord, LoginOperator, "", "", "", "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    ''' <summary>
    ''' Same steps as the BMR steps report, with the manufacturing procedure list.
    ''' </summary>
    Public Sub MfgProcedureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MfgProcedureToolStripMenuItem.Click
        Dim MyDate1, MyDate2 As Object
        On Error GoTo ErrHandler

        On Error Resume Next

        MyDate1 = cdt1
        MyDate2 = cdt2
        Dim report As New PmsEssReportMNet4v2.ReportEssMfg
        report = New PmsEssReportMNet4v2.ReportEssMfg
        report.Set_PmsConMfg = PmsConMfg
        report.SK_MFGProcedureList(Me, PmsConMfg, UseReportDateUniv, MyDate1, MyDate2, DispStack, DispRecord, LoginOperator, "", "", "", "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    ''' <summary>
    ''' Same steps, with the BMR equipment list.
    ''' </summary>
    Public Sub EquipmentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EquipmentsToolStripMenuItem.Click
        Dim MyDate1, MyDate2 As Object
        On Error GoTo ErrHandler

        On Error Resume Next

        MyDate1 = cdt1
        MyDate2 = cdt2
        Dim report As New PmsEssReportMNet4v2.ReportEssMfg
        report = New PmsEssReportMNet4v2.ReportEssMfg
        report.Set_PmsConMfg = PmsConMfg
        report.SK_BMREquipmentsList(Me, PmsConMfg, UseReportDateUniv, MyDate1, MyDate2, DispStack, DispRecord, LoginOperator, "", "", "", "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Takes two trailing empty arguments instead of five.
    ''' </summary>
    Public Sub ProtocolBMRStepsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProtocolBMRStepsToolStripMenuItem.Click
        Dim MyDate1, MyDate2 As Object
        On Error GoTo ErrHandler

        On Error Resume Next
        MyDate1 = cdt1
        MyDate2 = cdt2
        Dim report As New PmsEssReportMNet4v2.ReportEssMfg
        report = New PmsEssReportMNet4v2.ReportEssMfg
        report.Set_PmsConMfg = PmsConMfg
        report.SK_ProtocolBMRSteps(Me, PmsConMfg, UseReportDateUniv, MyDate1, MyDate2, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Same steps, with the protocol equipment detail; it also takes two trailing arguments.
    ''' </summary>
    Public Sub ProtocolEquipmentsDetailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProtocolEquipmentsDetailToolStripMenuItem.Click
        Dim MyDate1, MyDate2 As Object
        On Error GoTo ErrHandler

        On Error Resume Next
        MyDate1 = cdt1
        MyDate2 = cdt2
        Dim report As New PmsEssReportMNet4v2.ReportEssMfg
        report = New PmsEssReportMNet4v2.ReportEssMfg
        report.Set_PmsConMfg = PmsConMfg
        report.SK_ProtocolBMREquipmentsDetail(Me, PmsConMfg, UseReportDateUniv, MyDate1, MyDate2, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Same steps, with the intimation slip type list.
    ''' </summary>
    Public Sub IntimationSlipTypeListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IntimationSlipTypeListToolStripMenuItem.Click
        Dim MyDate1, MyDate2 As Object
        On Error GoTo ErrHandler

        On Error Resume Next
        MyDate1 = cdt1
        MyDate2 = cdt2
        Dim report As New PmsEssReportMNet4v2.ReportEssMfg
        report = New PmsEssReportMNet4v2.ReportEssMfg
        report.Set_PmsConMfg = PmsConMfg
        report.SK_ISliptypeList(Me, PmsConMfg, UseReportDateUniv, MyDate1, MyDate2, DispStack, DispRecord, LoginOperator, "", "", "", "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Same steps, with the release order type list.
    ''' </summary>
    Public Sub ReleaseOrderTypeListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReleaseOrderTypeListToolStripMenuItem.Click
        Dim MyDate1, MyDate2 As Object
        On Error GoTo ErrHandler

        On Error Resume Next
        MyDate1 = cdt1
        MyDate2 = cdt2
        Dim report As New PmsEssReportMNet4v2.ReportEssMfg
        report = New PmsEssReportMNet4v2.ReportEssMfg
        report.Set_PmsConMfg = PmsConMfg
        report.SK_ROrdertypeList(Me, PmsConMfg, UseReportDateUniv, MyDate1, MyDate2, DispStack, DispRecord, LoginOperator, "", "", "", "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Same steps, with the requisition table type list.
    ''' </summary>
    Public Sub RequisitionSlipTypeProductionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RequisitionSlipTypeProductionToolStripMenuItem.Click
        Dim MyDate1, MyDate2 As Object
        On Error GoTo ErrHandler

        On Error Resume Next
        MyDate1 = cdt1
        MyDate2 = cdt2
        Dim report As New PmsEssReportMNet4v2.ReportEssMfg
        report = New PmsEssReportMNet4v2.ReportEssMfg
        report.Set_PmsConMfg = PmsConMfg
        report.SK_RqtabletypeList(Me, PmsConMfg, UseReportDateUniv, MyDate1, MyDate2, DispStack, DispRecord, LoginOperator, "", "", "", "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Despite the menu item's name, this handler calls the protocol list report.
    ''' </summary>
    Public Sub ProductionListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductionListToolStripMenuItem.Click
        Dim MyDate1, MyDate2 As Object
        On Error GoTo ErrHandler

        On Error Resume Next
        MyDate1 = cdt1
        MyDate2 = cdt2
        Dim report As New PmsEssReportMNet4v2.ReportEssMfg
        report = New PmsEssReportMNet4v2.ReportEssMfg
        report.Set_PmsConMfg = PmsConMfg
        report.SK_ProtocolList(Me, PmsConMfg, UseReportDateUniv, MyDate1, MyDate2, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Same steps, with the department list.
    ''' </summary>
    Public Sub DepartmentListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DepartmentListToolStripMenuItem.Click
        Dim MyDate1, MyDate2 As Object
        On Error GoTo ErrHandler

        On Error Resume Next
        MyDate1 = cdt1
        MyDate2 = cdt2
        Dim report As New PmsEssReportMNet4v2.ReportEssMfg
        report = New PmsEssReportMNet4v2.ReportEssMfg
        report.Set_PmsConMfg = PmsConMfg
        report.K_ReportDeprtment_List(Me, PmsConMfg, UseReportDateUniv, MyDate1, MyDate2, DispStack, DispRecord, LoginOperator, "", "", "", "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Same steps, with the frequency master list and two trailing arguments.
    ''' </summary>
    Public Sub TestFrequencyListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestFrequencyListToolStripMenuItem.Click
        Dim MyDate1, MyDate2 As Object
        On Error GoTo ErrHandler

        On Error Resume Next
        MyDate1 = cdt1
        MyDate2 = cdt2
        Dim report As New PmsEssReportMNet4v2.ReportEssMfg
        report = New PmsEssReportMNet4v2.ReportEssMfg
        report.Set_PmsConMfg = PmsConMfg
        report.K_ReportFreqMaster_List(Me, PmsConMfg, UseReportDateUniv, MyDate1, MyDate2, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Same steps, with two trailing arguments, before redrawing the board.
    ''' </summary>
    Public Sub WashingMasterListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WashingMasterListToolStripMenuItem.Click
        Dim MyDate1, MyDate2 As Object
        On Error GoTo ErrHandler

        On Error Resume Next
        MyDate1 = cdt1
        MyDate2 = cdt2
        Dim report As New PmsEssReportMNet4v2.ReportEssMfg
        report = New PmsEssReportMNet4v2.ReportEssMfg
        report.Set_PmsConMfg = PmsConMfg
        report.functionMising(Me, PmsConMfg, UseReportDateUniv, MyDate1, MyDate2, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
End Class
