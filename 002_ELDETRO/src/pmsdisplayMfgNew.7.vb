' Menu click handlers on the manufacturing display form. Each one either runs a report through a
' new PmsEssReportMNet4v2.ReportEssMfg object or opens a screen through a new
' PmsConversionNet4.Main object. Report handlers hand the report object PmsConMfg, then call one
' report method with this form, PmsConMfg, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord
' and LoginOperator, and finish with JK_SettingDisplayBoard(Me, 0). Screen handlers copy
' PMSFullScreen and PmsConMfg, and in some cases ADOStrcnn, onto the Main object before calling a
' show method with G_Con and this form. Every click handler runs under On Error Resume Next, so a
' failing step does not stop the steps after it.
Imports System.Data.SqlClient
Partial Friend Class pmsdisplayMfgNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Report handler pattern shared by the menu items below. The report object is given PmsConMfg
    ''' first. The report method then receives this form as its first argument, with cdt1 and cdt2
    ''' passed through d and dd. JK_SettingDisplayBoard(Me, 0) runs only after that method returns.
    ''' The calls are early-bound on a ReportEssMfg variable, so changing an argument list here must
    ''' match the report method's signature or the project will not compile.
    ''' </summary>
    Public Sub AllStockItemWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllStockItemWiseToolStripMenuItem.Click
        On Error GoTo HELL
        ' This later statement replaces the GoTo HELL handler above as the one in force. A failing
        ' statement is therefore skipped, and execution carries on with the next line.
        On Error Resume Next
        Dim d As Object
        Dim dd As Object
        ' d and dd are declared As Object, so they accept whatever type cdt1 and cdt2 hold without
        ' a conversion at this point.
        d = cdt1
        dd = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg
        ' The connection is assigned to the report object before the report method runs; the same
        ' PmsConMfg is also passed directly as the method's second argument.
        rptEssMfg.Set_PmsConMfg = PmsConMfg
        ' The two trailing empty strings fill the last two parameters of the report method. The
        ' pack and finished QC register handlers further down pass five instead.
        rptEssMfg.StockStatusBatAll_Mfg(Me, PmsConMfg, UseReportDateUniv, d, dd, DispStack, DispRecord, LoginOperator, "", "")
        ' With Resume Next in force, this runs even when the report call above fails, so
        ' JK_SettingDisplayBoard is called whether or not the report succeeded.
        Call JK_SettingDisplayBoard(Me, 0)
        ' Exit Sub keeps normal flow from falling into the HELL block below.
        Exit Sub
' If this block is reached, it shows Err.Description in a message box, and Resume Next continues
' at the statement after the one that raised the error.
HELL:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    ''' <summary>
    ''' Differs from the item-wise stock handler only in the report method it calls. Every argument,
    ''' including both trailing empty strings, is the same.
    ''' </summary>
    Public Sub EvaluationAllItemWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EvaluationAllItemWiseToolStripMenuItem.Click
        On Error GoTo HELL
        On Error Resume Next

        Dim d As Object
        Dim dd As Object
        d = cdt1
        dd = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg.Set_PmsConMfg = PmsConMfg
        rptEssMfg.StockStatusEvaluation_Mfg(Me, PmsConMfg, UseReportDateUniv, d, dd, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
HELL:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    ''' <summary>
    ''' Uses the same argument list as the evaluation handler above, but calls
    ''' StockStatusEvaluationWithOutBatch_Mfg in place of StockStatusEvaluation_Mfg.
    ''' </summary>
    Public Sub EvaluationAllWithoutItemWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EvaluationAllWithoutItemWiseToolStripMenuItem.Click
        On Error GoTo HELL
        On Error Resume Next

        Dim d As Object
        Dim dd As Object
        d = cdt1
        dd = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg.Set_PmsConMfg = PmsConMfg
        rptEssMfg.StockStatusEvaluationWithOutBatch_Mfg(Me, PmsConMfg, UseReportDateUniv, d, dd, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
HELL:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    ''' <summary>
    ''' Calls SK_ProductStockReportGroupWise with the argument list used by the StockStatus
    ''' handlers, so the same cdt1/cdt2 pair and display settings reach it.
    ''' </summary>
    Public Sub StockGroupWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StockGroupWiseToolStripMenuItem.Click
        On Error GoTo HELL
        On Error Resume Next


        Dim d As Object
        Dim dd As Object
        d = cdt1
        dd = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg.Set_PmsConMfg = PmsConMfg
        rptEssMfg.SK_ProductStockReportGroupWise(Me, PmsConMfg, UseReportDateUniv, d, dd, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
HELL:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    ''' <summary>
    ''' Three On Error statements run one after another; only the last one, Resume Next, stays in
    ''' effect for the body.
    ''' </summary>
    Public Sub BankStockReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BankStockReportToolStripMenuItem.Click
        On Error GoTo HELL
        On Error GoTo HELL
        On Error Resume Next
        Dim d As Object
        Dim dd As Object
        d = cdt1
        dd = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg.Set_PmsConMfg = PmsConMfg
        ' This is the only report handler that also passes ADOStrcnn. It sits between PmsConMfg
        ' and UseReportDateUniv, so this call has one more argument than the other report calls.
        rptEssMfg.SK_StockReportBWithProduction(Me, PmsConMfg, ADOStrcnn, UseReportDateUniv, d, dd, DispStack, DispRecord, LoginOperator, "", "")

        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
HELL:
        MsgBox(Err.Description)
        Resume Next

    End Sub

    ''' <summary>
    ''' This handler and the two after it call the StockReconciliationGroup* family and
    ''' SalesStockStatementGroup. Each uses the standard report argument list with two trailing
    ''' empty strings.
    ''' </summary>
    Public Sub DetailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetailToolStripMenuItem.Click
        On Error GoTo HELL
        On Error Resume Next
        Dim d As Object
        Dim dd As Object
        d = cdt1
        dd = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg.Set_PmsConMfg = PmsConMfg
        rptEssMfg.StockReconciliationGroupDetail_Mfg(Me, PmsConMfg, UseReportDateUniv, d, dd, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
HELL:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    Public Sub GroupSummaryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupSummaryToolStripMenuItem.Click
        On Error GoTo HELL
        On Error Resume Next
        Dim d As Object
        Dim dd As Object
        d = cdt1
        dd = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg.Set_PmsConMfg = PmsConMfg
        rptEssMfg.StockReconciliationGroupGroupSummary_Mfg(Me, PmsConMfg, UseReportDateUniv, d, dd, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
HELL:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    ''' <summary>
    ''' The Summary item calls SalesStockStatementGroup rather than a StockReconciliation method,
    ''' unlike the two handlers just above it.
    ''' </summary>
    Public Sub SummaryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SummaryToolStripMenuItem.Click
        On Error GoTo HELL
        On Error Resume Next
        Dim d As Object
        Dim dd As Object
        d = cdt1
        dd = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg.Set_PmsConMfg = PmsConMfg
        rptEssMfg.SalesStockStatementGroup(Me, PmsConMfg, UseReportDateUniv, d, dd, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
HELL:
        MsgBox(Err.Description)
        Resume Next

    End Sub

    ''' <summary>
    ''' DetailToolStripMenuItem2 and the two handlers after it call the StockReconciliationAll*
    ''' methods. These are the All counterparts of the Group methods reached from the earlier Detail
    ''' and GroupSummary items.
    ''' </summary>
    Public Sub DetailToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetailToolStripMenuItem2.Click
        On Error GoTo HELL
        On Error Resume Next
        Dim d As Object
        Dim dd As Object
        d = cdt1
        dd = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg.Set_PmsConMfg = PmsConMfg
        rptEssMfg.StockReconciliationAllDetail_Mfg(Me, PmsConMfg, UseReportDateUniv, d, dd, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
HELL:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    Public Sub GroupSummaryToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupSummaryToolStripMenuItem1.Click
        On Error GoTo HELL
        On Error Resume Next
        Dim d As Object
        Dim dd As Object
        d = cdt1
        dd = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg.Set_PmsConMfg = PmsConMfg
        rptEssMfg.StockReconciliationAllSummaryDetail_Mfg(Me, PmsConMfg, UseReportDateUniv, d, dd, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
HELL:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    Public Sub SummaryToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SummaryToolStripMenuItem1.Click
        On Error GoTo HELL
        On Error Resume Next
        Dim d As Object
        Dim dd As Object
        d = cdt1
        dd = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg.Set_PmsConMfg = PmsConMfg
        rptEssMfg.StockReconciliationAllSummary_Mfg(Me, PmsConMfg, UseReportDateUniv, d, dd, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
HELL:
        MsgBox(Err.Description)
        Resume Next
    End Sub


    ''' <summary>
    ''' Screen handler pattern. A fresh PmsConversionNet4.Main gets PMSFullScreenVal and
    ''' Set_PmsConMfg before its show method is called with G_Con and this form. Unlike the report
    ''' handlers, these have no HELL block and make no JK_SettingDisplayBoard call, so an error is
    ''' skipped without any message.
    ''' </summary>
    Private Sub WaterAnalysisToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WaterAnalysisToolStripMenuItem.Click
        On Error Resume Next
        Dim frmWaterAnalysis As New PmsConversionNet4.Main
        frmWaterAnalysis = New PmsConversionNet4.Main
        frmWaterAnalysis.PMSFullScreenVal = PMSFullScreen
        frmWaterAnalysis.Set_PmsConMfg = PmsConMfg
        ' The property assignments above must come before this call so the screen it opens can use
        ' them.
        frmWaterAnalysis.pmsShowpmskfrmwateranalysis(G_Con, Me)
    End Sub


    ''' <summary>
    ''' The raw, packing and finished untested-material handlers differ only in the Sk_Untested*
    ''' method they call; their arguments are identical.
    ''' </summary>
    Public Sub RawMaterialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RawMaterialToolStripMenuItem.Click
        On Error GoTo HELL
        On Error Resume Next
        Dim d As Object
        Dim dd As Object
        d = cdt1
        dd = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg.Set_PmsConMfg = PmsConMfg
        rptEssMfg.Sk_UntestedRawMaterials(Me, PmsConMfg, UseReportDateUniv, d, dd, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
HELL:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    Public Sub PackingMaterialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PackingMaterialToolStripMenuItem.Click
        On Error GoTo HELL
        On Error Resume Next
        Dim d As Object
        Dim dd As Object
        d = cdt1
        dd = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg.Set_PmsConMfg = PmsConMfg
        rptEssMfg.Sk_UntestedPackMaterials(Me, PmsConMfg, UseReportDateUniv, d, dd, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
HELL:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    Public Sub FinishedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FinishedToolStripMenuItem.Click
        On Error GoTo HELL
        On Error Resume Next
        Dim d As Object
        Dim dd As Object
        d = cdt1
        dd = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg.Set_PmsConMfg = PmsConMfg
        rptEssMfg.Sk_UntestedFinishedMaterials(Me, PmsConMfg, UseReportDateUniv, d, dd, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
HELL:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    ''' <summary>
    ''' The raw QC register keeps the two-empty-string argument list. The pack and finished
    ''' registers below take five trailing strings.
    ''' </summary>
    Public Sub RawMaterialToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RawMaterialToolStripMenuItem1.Click
        On Error GoTo HELL
        On Error Resume Next
        Dim d As Object
        Dim dd As Object
        d = cdt1
        dd = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        rptEssMfg.Sk_RawQCRegister(Me, PmsConMfg, UseReportDateUniv, d, dd, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
HELL:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    Public Sub PackMaterialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PackMaterialToolStripMenuItem.Click
        On Error GoTo HELL
        On Error Resume Next
        Dim d As Object
        Dim dd As Object
        d = cdt1
        dd = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg.Set_PmsConMfg = PmsConMfg


        ' This call takes five trailing empty strings where Sk_RawQCRegister takes two; the count
        ' has to stay in step with the method's parameter list.
        rptEssMfg.Sk_PackQCRegister(Me, PmsConMfg, UseReportDateUniv, d, dd, DispStack, DispRecord, LoginOperator, "", "", "", "", "")
        Call JK_SettingDisplayBoard(Me, 0)

        Exit Sub
HELL:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    Public Sub FinishedGoodsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FinishedGoodsToolStripMenuItem.Click
        On Error GoTo HELL
        On Error Resume Next
        Dim d As Object
        Dim dd As Object
        d = cdt1
        dd = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg.Set_PmsConMfg = PmsConMfg
        ' Same five-string argument list as Sk_PackQCRegister above.
        rptEssMfg.Sk_FinishedQCRegister(Me, PmsConMfg, UseReportDateUniv, d, dd, DispStack, DispRecord, LoginOperator, "", "", "", "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
HELL:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    Public Sub ProductionDetailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductionDetailToolStripMenuItem.Click
        On Error GoTo HELL
        On Error Resume Next
        Dim d As Object
        Dim dd As Object
        d = cdt1
        dd = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg
        rptEssMfg.Set_PmsConMfg = PmsConMfg
        ' MR_Productionout takes the standard report argument order used throughout this file,
        ' ending in two empty strings.
        rptEssMfg.MR_Productionout(Me, PmsConMfg, UseReportDateUniv, d, dd, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
HELL:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    ''' <summary>
    ''' Uses the screen pattern: full-screen value and PmsConMfg are set, then
    ''' pmsShowfrmProdSectionmaster is called with G_Con and this form.
    ''' </summary>
    Private Sub ProductionSectionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductionSectionToolStripMenuItem.Click
        On Error Resume Next
        Dim frmFForm As New PmsConversionNet4.Main
        frmFForm = New PmsConversionNet4.Main
        frmFForm.PMSFullScreenVal = PMSFullScreen
        frmFForm.Set_PmsConMfg = PmsConMfg
        frmFForm.pmsShowfrmProdSectionmaster(G_Con, Me)
    End Sub

    Private Sub ProductionOtherChargesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductionOtherChargesToolStripMenuItem.Click
        On Error Resume Next
        Dim rframchargeOther As New PmsConversionNet4.Main
        rframchargeOther = New PmsConversionNet4.Main
        rframchargeOther.PMSFullScreenVal = PMSFullScreen
        rframchargeOther.Set_PmsConMfg = PmsConMfg
        rframchargeOther.pmsShowfrmProdChargeMaster(G_Con, Me)
    End Sub

    Private Sub EquipmentMasterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EquipmentMasterToolStripMenuItem.Click
        On Error Resume Next
        Dim rframEQmaster As New PmsConversionNet4.Main
        rframEQmaster = New PmsConversionNet4.Main
        rframEQmaster.PMSFullScreenVal = PMSFullScreen
        rframEQmaster.Set_PmsConMfg = PmsConMfg
        rframEQmaster.pmsShowfrmEqmaster(G_Con, Me)

    End Sub

    ''' <summary>
    ''' The variable name repeats the one in the equipment master handler, but this handler calls
    ''' pmsShowFrmISlipProdGroup.
    ''' </summary>
    Private Sub ProductGrpTypeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductGrpTypeToolStripMenuItem.Click
        On Error Resume Next
        Dim rframEQmaster As New PmsConversionNet4.Main
        rframEQmaster = New PmsConversionNet4.Main
        rframEQmaster.PMSFullScreenVal = PMSFullScreen
        rframEQmaster.Set_PmsConMfg = PmsConMfg
        rframEQmaster.pmsShowFrmISlipProdGroup(G_Con, Me)
    End Sub

    Private Sub StepsDetailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StepsDetailToolStripMenuItem.Click
        On Error Resume Next
        Dim frmSpecName As New PmsConversionNet4.Main
        frmSpecName = New PmsConversionNet4.Main
        frmSpecName.PMSFullScreenVal = PMSFullScreen
        frmSpecName.Set_PmsConMfg = PmsConMfg
        frmSpecName.pmsShowFrmBMRMFGRecord(G_Con, Me)
    End Sub

    ''' <summary>
    ''' Besides PmsConMfg, this screen also receives ADOStrcnn through Set_ADOStrcnn. Both are
    ''' assigned before the show call, so they are in place when the screen opens.
    ''' </summary>
    Private Sub ProductionStartToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductionStartToolStripMenuItem.Click
        On Error Resume Next
        Dim frmSpecName As New PmsConversionNet4.Main
        frmSpecName = New PmsConversionNet4.Main
        frmSpecName.PMSFullScreenVal = PMSFullScreen
        frmSpecName.Set_PmsConMfg = PmsConMfg
        frmSpecName.Set_ADOStrcnn = ADOStrcnn
        frmSpecName.pmsShowFRMFrmProdStart(G_Con, Me)
    End Sub

    ''' <summary>
    ''' Fires for every column added to dg, whether added in code or generated by data binding. Each
    ''' column is made NotSortable as it arrives, so clicking a header never reorders the rows.
    ''' </summary>
    Private Sub dg_ColumnAdded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dg.ColumnAdded
        e.Column.SortMode = DataGridViewColumnSortMode.NotSortable
    End Sub


    ''' <summary>
    ''' Ts is called before the screen is opened and Te after the show call returns. Under Resume
    ''' Next, Te still runs if the show call fails.
    ''' </summary>
    Private Sub TestAnalysisReportPackMaterialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestAnalysisReportPackMaterialToolStripMenuItem.Click
        On Error Resume Next
        GlobalErrorHandler.Ts("Open Pack Material analysis report", Nothing)
        Dim frmSpecName1 As New PmsConversionNet4.Main
        frmSpecName1 = New PmsConversionNet4.Main
        frmSpecName1.PMSFullScreenVal = PMSFullScreen
        frmSpecName1.Set_PmsConMfg = PmsConMfg
        frmSpecName1.pmsShowpmsSkFrmPackProdAnalysis(G_Con, Me)
        ' Te receives the result of MfgSelectionAutoKeys() as its second argument, where the
        ' matching Ts call passed Nothing. That result is evaluated only after the show call
        ' returns.
        GlobalErrorHandler.Te("Pack Material analysis report ready", MfgSelectionAutoKeys())
    End Sub

    ''' <summary>
    ''' Same Ts/Te bracketing as the pack material handler, but the show method here is
    ''' FrmFinProdAnalysis, which lacks the pmsShow prefix of the raw and pack variants.
    ''' </summary>
    Private Sub TestAnalysisReportFinishedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestAnalysisReportFinishedToolStripMenuItem.Click
        On Error Resume Next
        GlobalErrorHandler.Ts("Open Finished Material analysis report", Nothing)
        Dim frmSpecName3 As New PmsConversionNet4.Main
        frmSpecName3 = New PmsConversionNet4.Main
        frmSpecName3.PMSFullScreenVal = PMSFullScreen
        frmSpecName3.Set_PmsConMfg = PmsConMfg
        frmSpecName3.FrmFinProdAnalysis(G_Con, Me)
        GlobalErrorHandler.Te("Finished Material analysis report ready", MfgSelectionAutoKeys())
    End Sub

    ''' <summary>
    ''' Third of the analysis-report handlers; only the messages and the
    ''' pmsShowpmsSkFrmRawProdAnalysis call differ from the other two.
    ''' </summary>
    Private Sub TestAnalysisReportRawMaterialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestAnalysisReportRawMaterialToolStripMenuItem.Click
        On Error Resume Next
        GlobalErrorHandler.Ts("Open Raw Material analysis report", Nothing)
        Dim frmSpecName2 As New PmsConversionNet4.Main
        frmSpecName2 = New PmsConversionNet4.Main
        frmSpecName2.PMSFullScreenVal = PMSFullScreen
        frmSpecName2.Set_PmsConMfg = PmsConMfg
        frmSpecName2.pmsShowpmsSkFrmRawProdAnalysis(G_Con, Me)
        GlobalErrorHandler.Te("Raw Material analysis report ready", MfgSelectionAutoKeys())
    End Sub

    ''' <summary>
    ''' Both ADOStrcnn and PmsConMfg are assigned before the screen opens, as in the production
    ''' start handler.
    ''' </summary>
    Private Sub REQUISTIONSLIPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles REQUISTIONSLIPToolStripMenuItem.Click
        On Error Resume Next
        Dim frmSpecName As New PmsConversionNet4.Main
        frmSpecName = New PmsConversionNet4.Main
        frmSpecName.PMSFullScreenVal = PMSFullScreen
        frmSpecName.Set_ADOStrcnn = ADOStrcnn
        frmSpecName.Set_PmsConMfg = PmsConMfg
        ' CallByName sets Set_ProductCreateHandler by late binding at run time, so the compiler
        ' does not check that member on Main. If the set fails, Resume Next skips it and the
        ' screen still opens. The delegate wraps OpenProductMasterFromRequisitionSelection, which
        ' takes a Form.
        CallByName(frmSpecName, "Set_ProductCreateHandler", CallType.Set, New Action(Of Form)(AddressOf OpenProductMasterFromRequisitionSelection))
        ' The handler is attached before this show call, so it is already in place on the Main
        ' object when the requisition screen is opened.
        frmSpecName.pmsShowpmsSKFrmRqTable(G_Con, Me)
    End Sub

    ''' <summary>
    ''' Same setup as the requisition handler, without the product-create handler, ending in
    ''' pmsShowFrmProdStartBMRdetail.
    ''' </summary>
    Private Sub BatchStepSOPEntryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BatchStepSOPEntryToolStripMenuItem.Click
        On Error Resume Next
        Dim frmSpecName As New PmsConversionNet4.Main
        frmSpecName = New PmsConversionNet4.Main
        frmSpecName.PMSFullScreenVal = PMSFullScreen
        frmSpecName.Set_ADOStrcnn = ADOStrcnn
        frmSpecName.Set_PmsConMfg = PmsConMfg
        frmSpecName.pmsShowFrmProdStartBMRdetail(G_Con, Me)
    End Sub

    Private Sub IntimationSlipToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IntimationSlipToolStripMenuItem.Click
        On Error Resume Next
        Dim frmSpecName As New PmsConversionNet4.Main
        frmSpecName = New PmsConversionNet4.Main
        frmSpecName.PMSFullScreenVal = PMSFullScreen
        frmSpecName.Set_PmsConMfg = PmsConMfg
        frmSpecName.pmsShowFrmISlip(G_Con, Me)
    End Sub

    ''' <summary>
    ''' Main-based screen setup followed by SK_frmEqIssue. It gets no ADOStrcnn, only
    ''' PMSFullScreenVal and PmsConMfg.
    ''' </summary>
    Private Sub AnalysisEntryEquipmentIssueToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnalysisEntryEquipmentIssueToolStripMenuItem.Click
        On Error Resume Next
        Dim frmEquipment As New PmsConversionNet4.Main
        frmEquipment = New PmsConversionNet4.Main
        frmEquipment.PMSFullScreenVal = PMSFullScreen
        frmEquipment.Set_PmsConMfg = PmsConMfg
        frmEquipment.SK_frmEqIssue(G_Con, Me)
    End Sub

    ''' <summary>
    ''' Main-based screen setup ending in SK_FrmRorder with G_Con and this form.
    ''' </summary>
    Private Sub ReleaseOrderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim frnRorder As New PmsConversionNet4.Main
        frnRorder = New PmsConversionNet4.Main
        frnRorder.PMSFullScreenVal = PMSFullScreen
        frnRorder.Set_PmsConMfg = PmsConMfg
        frnRorder.SK_FrmRorder(G_Con, Me)

    End Sub

    ''' <summary>
    ''' Calls FrmProtocolBMRdetail after the usual full-screen and PmsConMfg assignments.
    ''' </summary>
    Private Sub ProtocolStepsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProtocolStepsToolStripMenuItem.Click
        On Error Resume Next
        Dim frmProtocolDetail As New PmsConversionNet4.Main
        frmProtocolDetail = New PmsConversionNet4.Main
        frmProtocolDetail.PMSFullScreenVal = PMSFullScreen
        frmProtocolDetail.Set_PmsConMfg = PmsConMfg
        frmProtocolDetail.FrmProtocolBMRdetail(G_Con, Me)

    End Sub

    ''' <summary>
    ''' Shares the frmWaterAnalysis variable name with the water analysis handler above, but calls
    ''' kfrmdailymgfwater.
    ''' </summary>
    Private Sub DailyMfgWaterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DailyMfgWaterToolStripMenuItem.Click
        On Error Resume Next
        Dim frmWaterAnalysis As New PmsConversionNet4.Main
        frmWaterAnalysis = New PmsConversionNet4.Main
        frmWaterAnalysis.PMSFullScreenVal = PMSFullScreen
        frmWaterAnalysis.Set_PmsConMfg = PmsConMfg
        frmWaterAnalysis.kfrmdailymgfwater(G_Con, Me)
    End Sub

    Private Sub EquipmentDetailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EquipmentDetailToolStripMenuItem.Click
        On Error Resume Next
        Dim frmSpecName As New PmsConversionNet4.Main
        frmSpecName = New PmsConversionNet4.Main
        frmSpecName.PMSFullScreenVal = PMSFullScreen
        frmSpecName.Set_PmsConMfg = PmsConMfg
        frmSpecName.pmsShowFrmBMREqdetail(G_Con, Me)
    End Sub

    ''' <summary>
    ''' Main-based setup ending in pmsShowfrmRqReturnType. Unlike the requisition slip handler, it
    ''' sets no ADOStrcnn and no product-create handler.
    ''' </summary>
    Private Sub RequistionSlipReturnTypeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RequistionSlipReturnTypeToolStripMenuItem.Click
        On Error Resume Next
        Dim FrmRQ As New PmsConversionNet4.Main
        FrmRQ = New PmsConversionNet4.Main
        FrmRQ.PMSFullScreenVal = PMSFullScreen
        FrmRQ.Set_PmsConMfg = PmsConMfg
        FrmRQ.pmsShowfrmRqReturnType(G_Con, Me)
    End Sub

    ''' <summary>
    ''' Unlike every other screen handler here, this opens Sk_frmProcess directly rather than
    ''' through PmsConversionNet4.Main, and passes none of PMSFullScreen, PmsConMfg or G_Con.
    ''' </summary>
    Private Sub ProductionToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductionToolStripMenuItem2.Click
        On Error Resume Next
        Dim FrmMfgTAble As New Sk_frmProcess()
        ' Show(Me) opens the form without blocking, with this form as owner. Windows Forms then
        ' keeps it above this form and minimizes and closes it together with this form.
        FrmMfgTAble.Show(Me)
    End Sub
End Class
