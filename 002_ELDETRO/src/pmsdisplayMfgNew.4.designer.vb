Partial Class pmsdisplayMfgNew
    Inherits System.Windows.Forms.Form

    Public WithEvents DepartmentMasterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents TestingFrequencyMasterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem


    Public WithEvents EquipmentMasterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents WashingMasterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem


    Public WithEvents ProductionStartToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents REQUISTIONSLIPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents REQUISTIONRETURNSLIPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents StepsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ProcedureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents EquipmentDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ProtocolStepsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents StepsDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents BatchStepSOPEntryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents IntimationSlipToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents TestAnalysisReportRawMaterialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents TestAnalysisReportPackMaterialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents TestAnalysisReportFinishedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DailyMfgWaterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DailyConsumptionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents WaterAnalysisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents TestAnalysisReportDMWaterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents AnalysisEntryEquipmentIssueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents IntimationSlipTypeListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents BMRStepsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MfgProcedureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents EquipmentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ProtocolBMRStepsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ProtocolEquipmentsDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ReleaseOrderTypeListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents RequisitionSlipTypeProductionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ProductionListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DepartmentListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents TestFrequencyListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents WashingMasterListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DailyMfgRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DailyConsumptionToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents WaterAnalysisToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
End Class
