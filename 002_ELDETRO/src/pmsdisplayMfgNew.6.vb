' Connects each report entry of the manufacturing menu to a routine of the external ReportEssMfg
' class. The handlers share one path: they put the form's cdt1 and cdt2 into locals, create a
' fresh report object and give it the connection PmsConMfg. Most then call one report method,
' passing the form, the connection, UseReportDateUniv, both data objects, DispStack, DispRecord,
' LoginOperator and some empty trailing arguments. Each handler ends by calling
' JK_SettingDisplayBoard(Me, 0). The handlers keep no state of their own beyond local variables.
' Because each switches to On Error Resume Next, a failing report call does not stop the handler.
Partial Friend Class pmsdisplayMfgNew
    Inherits Form

    ''' <summary>
    ''' Opens the daily manufacturing register and shows the shared pattern in full. The handlers
    ''' below differ only in which ReportEssMfg method they call and in how many empty trailing
    ''' arguments they pass.
    ''' </summary>
    Public Sub DailyMfgRegisterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DailyMfgRegisterToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        ' As the later statement, Resume Next is the error mode in force for the rest of the
        ' handler. A runtime error in any statement after this point is passed over, and execution
        ' carries on with the next line.
        On Error Resume Next
        ' The form's cdt1 and cdt2 go into Object locals and reach the report method as its fourth
        ' and fifth arguments, right after the report date.
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        ' The connection is assigned to the report object before the report method runs. The same
        ' PmsConMfg is also passed to that method as its second argument, so the property and the
        ' argument hold the same value at call time.
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        ' Arguments in order: the form, the connection, UseReportDateUniv, the two data objects,
        ' DispStack, DispRecord, LoginOperator, then five empty strings. If this call raises an
        ' error, Resume Next sends execution straight on to the display board call below.
        rptEssMfg.K_Report_DailyMFGRegister(Me, PmsConMfg, UseReportDateUniv, dsr, DSr1, DispStack, DispRecord, LoginOperator, "", "", "", "", "")
        ' Every handler in this file passes Me and 0 here, after the report step. Because Resume
        ' Next is active, the call still runs when the report call before it failed.
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Follows the same flow as the daily manufacturing register but calls
    ''' K_Report_DailyConsuptionRegister, also with five empty trailing arguments.
    ''' </summary>
    Public Sub DailyConsumptionToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles DailyConsumptionToolStripMenuItem1.Click
        On Error GoTo ErrorHandler
        On Error Resume Next
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        ' A new ReportEssMfg is created on every click, so this handler reuses no report object
        ' from an earlier click.
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        rptEssMfg.K_Report_DailyConsuptionRegister(Me, PmsConMfg, UseReportDateUniv, dsr, DSr1, DispStack, DispRecord, LoginOperator, "", "", "", "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Whatever the menu name suggests, this entry runs K_Report_DailyMFGReport, which takes two
    ''' empty trailing arguments instead of five.
    ''' </summary>
    Public Sub WaterAnalysisToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles WaterAnalysisToolStripMenuItem1.Click
        On Error GoTo ErrorHandler
        On Error Resume Next
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        rptEssMfg.K_Report_DailyMFGReport(Me, PmsConMfg, UseReportDateUniv, dsr, DSr1, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Runs K_Report_PlanningRegister with two empty trailing arguments. The date it passes is
    ''' UseReportDateUniv, like every handler here that calls a report method.
    ''' </summary>
    Public Sub ProductionPlanningToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProductionPlanningToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        On Error Resume Next
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        rptEssMfg.K_Report_PlanningRegister(Me, PmsConMfg, UseReportDateUniv, dsr, DSr1, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Runs SK_DatewiseProdStartDetail, one of the calls in this file that takes five empty
    ''' trailing arguments rather than two.
    ''' </summary>
    Public Sub ProductionStartReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProductionStartReportToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        On Error Resume Next
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        rptEssMfg.SK_DatewiseProdStartDetail(Me, PmsConMfg, UseReportDateUniv, dsr, DSr1, DispStack, DispRecord, LoginOperator, "", "", "", "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Runs SK_ProductProcessDetailProdWise. The data objects, stack, record and operator come
    ''' straight from the form, followed by two empty trailing arguments.
    ''' </summary>
    Public Sub ProductionStartProcessToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProductionStartProcessToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        On Error Resume Next
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        rptEssMfg.SK_ProductProcessDetailProdWise(Me, PmsConMfg, UseReportDateUniv, dsr, DSr1, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Runs SK_ISlipRegisterSeriesWise with the common leading arguments and two empty trailing
    ''' arguments.
    ''' </summary>
    Public Sub IntimationSlipToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles IntimationSlipToolStripMenuItem1.Click
        On Error GoTo ErrorHandler
        On Error Resume Next
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        rptEssMfg.SK_ISlipRegisterSeriesWise(Me, PmsConMfg, UseReportDateUniv, dsr, DSr1, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Runs SK_PendingISlipRegisterSeriesWise with the same argument list as the handler above.
    ''' Only the called method differs.
    ''' </summary>
    Public Sub IntimationSlipPendingCompletedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IntimationSlipPendingCompletedToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        On Error Resume Next
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        rptEssMfg.SK_PendingISlipRegisterSeriesWise(Me, PmsConMfg, UseReportDateUniv, dsr, DSr1, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Runs SK_ReleaseOrderRegisterSeriesWise with the common leading arguments and two empty
    ''' trailing arguments.
    ''' </summary>
    Public Sub ReleaseOrderToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ReleaseOrderToolStripMenuItem1.Click
        On Error GoTo ErrorHandler
        On Error Resume Next
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        rptEssMfg.SK_ReleaseOrderRegisterSeriesWise(Me, PmsConMfg, UseReportDateUniv, dsr, DSr1, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Runs ProcessingReportDateWise with five empty trailing arguments. The two
    ''' ProcessingReportDateWise variants in the next handlers take only two.
    ''' </summary>
    Public Sub DatePlanWiseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DatePlanWiseToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        On Error Resume Next
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        rptEssMfg.ProcessingReportDateWise(Me, PmsConMfg, UseReportDateUniv, dsr, DSr1, DispStack, DispRecord, LoginOperator, "", "", "", "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Runs ProcessingReportDateWiseProduct with two empty trailing arguments. The report object is
    ''' built the same way as in the date-wise handler above.
    ''' </summary>
    Public Sub ProductWiseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProductWiseToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        On Error Resume Next
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        rptEssMfg.ProcessingReportDateWiseProduct(Me, PmsConMfg, UseReportDateUniv, dsr, DSr1, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Runs ProcessingReportDateWisePlanProduct with two empty trailing arguments.
    ''' </summary>
    Public Sub PlanProductWiseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PlanProductWiseToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        On Error Resume Next
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        rptEssMfg.ProcessingReportDateWisePlanProduct(Me, PmsConMfg, UseReportDateUniv, dsr, DSr1, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Runs MainProcessingReport with the common leading arguments and two empty trailing
    ''' arguments.
    ''' </summary>
    Public Sub ProductionReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProductionReportToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        On Error Resume Next
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        rptEssMfg.MainProcessingReport(Me, PmsConMfg, UseReportDateUniv, dsr, DSr1, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    Public Sub ProductionReportRptToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProductionReportRptToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        On Error Resume Next
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Runs RejectionPriceList, the last call in this file with five empty trailing arguments.
    ''' Every handler after it passes two.
    ''' </summary>
    Public Sub RejectionPriceListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RejectionPriceListToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        On Error Resume Next
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        rptEssMfg.RejectionPriceList(Me, PmsConMfg, UseReportDateUniv, dsr, DSr1, DispStack, DispRecord, LoginOperator, "", "", "", "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Runs ProductionYieldReport with the common leading arguments and two empty trailing
    ''' arguments.
    ''' </summary>
    Public Sub ProductionYieldToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProductionYieldToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        On Error Resume Next
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        rptEssMfg.ProductionYieldReport(Me, PmsConMfg, UseReportDateUniv, dsr, DSr1, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Runs SK_ProductionCost with two empty trailing arguments. Its result handling, like that of
    ''' the other calls, is left entirely to ReportEssMfg.
    ''' </summary>
    Public Sub ProductionCostToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProductionCostToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        On Error Resume Next
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        rptEssMfg.SK_ProductionCost(Me, PmsConMfg, UseReportDateUniv, dsr, DSr1, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Runs SK_MonthlyRawMaterialRequisition. The month is not passed separately; the only date
    ''' handed over is UseReportDateUniv.
    ''' </summary>
    Public Sub RequisitionMaterialMonthlyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RequisitionMaterialMonthlyToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        On Error Resume Next
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        rptEssMfg.SK_MonthlyRawMaterialRequisition(Me, PmsConMfg, UseReportDateUniv, dsr, DSr1, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Runs SK_AnalysisHourReport with the common leading arguments and two empty trailing
    ''' arguments.
    ''' </summary>
    Public Sub HourAnalysisReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HourAnalysisReportToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        On Error Resume Next
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        rptEssMfg.SK_AnalysisHourReport(Me, PmsConMfg, UseReportDateUniv, dsr, DSr1, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Runs SK_ProductionCostAnalysisReport with the common leading arguments and two empty
    ''' trailing arguments.
    ''' </summary>
    Public Sub ProductCostAnalysisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProductCostAnalysisToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        On Error Resume Next
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        rptEssMfg.SK_ProductionCostAnalysisReport(Me, PmsConMfg, UseReportDateUniv, dsr, DSr1, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Runs RG_ProductionCostWise, called with the same argument list as the SK_ cost reports
    ''' above.
    ''' </summary>
    Public Sub ProductCostAndGroupWiseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProductCostAndGroupWiseToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        On Error Resume Next
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        rptEssMfg.RG_ProductionCostWise(Me, PmsConMfg, UseReportDateUniv, dsr, DSr1, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Runs ProductionPlan with the common leading arguments and two empty trailing arguments.
    ''' </summary>
    Public Sub ProductionPlanStockStatusToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProductionPlanStockStatusToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        On Error Resume Next
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        rptEssMfg.ProductionPlan(Me, PmsConMfg, UseReportDateUniv, dsr, DSr1, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' This entry runs K_Report_Planning, which is a different method from the
    ''' K_Report_PlanningRegister used by the production planning entry.
    ''' </summary>
    Public Sub ProductionPlanningStockShortageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProductionPlanningStockShortageToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        On Error Resume Next
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        rptEssMfg.K_Report_Planning(Me, PmsConMfg, UseReportDateUniv, dsr, DSr1, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Runs SK_MonthlyProductionPlanning. As with the monthly requisition entry, the only date
    ''' passed is UseReportDateUniv.
    ''' </summary>
    Public Sub MonthlyPlanningToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MonthlyPlanningToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        On Error Resume Next
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        rptEssMfg.SK_MonthlyProductionPlanning(Me, PmsConMfg, UseReportDateUniv, dsr, DSr1, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Whatever the menu name suggests, this entry runs SK_ProtocolDetailGroupWise, with two empty
    ''' trailing arguments.
    ''' </summary>
    Public Sub ProductionCostCalculationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProductionCostCalculationToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        On Error Resume Next
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        rptEssMfg.SK_ProtocolDetailGroupWise(Me, PmsConMfg, UseReportDateUniv, dsr, DSr1, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Runs StockLedgerProduct_Mfg with the common leading arguments and two empty trailing
    ''' arguments.
    ''' </summary>
    Public Sub SingleLedgerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SingleLedgerToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        On Error Resume Next
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        rptEssMfg.StockLedgerProduct_Mfg(Me, PmsConMfg, UseReportDateUniv, dsr, DSr1, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Runs StockLedgerProductCompany_Mfg with the same argument list as the single ledger handler
    ''' above. Only the called method differs.
    ''' </summary>
    Public Sub StockLedgerCompanyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StockLedgerCompanyToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        On Error Resume Next
        Dim dsr As Object = cdt1
        Dim DSr1 As Object = cdt2
        Dim rptEssMfg As New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg = New PmsEssReportMNet4v2.ReportEssMfg()
        rptEssMfg.Set_PmsConMfg = PmsConMfg

        rptEssMfg.StockLedgerProductCompany_Mfg(Me, PmsConMfg, UseReportDateUniv, dsr, DSr1, DispStack, DispRecord, LoginOperator, "", "")
        JK_SettingDisplayBoard(Me, 0)
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Resume Next
    End Sub

End Class
