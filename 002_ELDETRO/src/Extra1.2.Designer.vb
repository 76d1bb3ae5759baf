Partial Class Extra1
    Inherits System.Windows.Forms.Form

    Public WithEvents mnurptgodownwiseledgerprod As ToolStripMenuItem

    Public WithEvents mnurptgodownwisesalesstockstatementdetail As ToolStripMenuItem

    Public WithEvents mnurptgodownwisesalesstockstatementgroupsummary As ToolStripMenuItem

    Public WithEvents mnurptgodownwisesalesstockstatementsummary As ToolStripMenuItem

    Public WithEvents mnurptgodownwisesalesstockstatementall As ToolStripMenuItem

    Public WithEvents mnurptgodownwisesalesstockstatementsummarygroup As ToolStripMenuItem

    Public WithEvents mnurptgodownwisesalesstockstatementgroupwise As ToolStripMenuItem

    Public WithEvents mnurptgodownwisesalesstockstatement As ToolStripMenuItem

    Public WithEvents mnurptgodownwisetransferproduct As ToolStripMenuItem

    Public WithEvents mnurptgodownwise As ToolStripMenuItem

    Public WithEvents mnurptgroupstock As ToolStripMenuItem

    Public WithEvents mnurptgroup As ToolStripMenuItem

    Public WithEvents mnurptpackingslipmulsliptosininv As ToolStripMenuItem

    Public WithEvents mnurptpackingslip As ToolStripMenuItem

    Public WithEvents mnurptLevelsalesmanprod As ToolStripMenuItem

    Public WithEvents mnurptLevelsalesmanpartyprod As ToolStripMenuItem

    Public WithEvents mnurptLevelpartywise As ToolStripMenuItem

    Public WithEvents mnurptLevelssalesmanparty As ToolStripMenuItem

    Public WithEvents mnurptLevelheadqtrprod As ToolStripMenuItem

    Public WithEvents mnurptLevelsalesmancompany As ToolStripMenuItem

    Public WithEvents mnurptLevelcompany As ToolStripMenuItem

    Public WithEvents mnurptlevelSaleBillCopyAll As ToolStripMenuItem

    Public WithEvents mnurptlevel As ToolStripMenuItem

    Public WithEvents mnurptaccountshead As ToolStripMenuItem

    Public WithEvents mnurptaccountsheadsumm As ToolStripMenuItem

    Public WithEvents mnurptaccountspartydetailmultidisc As ToolStripMenuItem

    Public WithEvents mnurptaccountspartydetail As ToolStripMenuItem

    Public WithEvents mnurptaccountspurreg As ToolStripMenuItem

    Public WithEvents mnurptaccountspartydetailpur As ToolStripMenuItem

    Public WithEvents mnurptaccountspartydetailpurproduct As ToolStripMenuItem

    Public WithEvents mnurptaccountsshortreghister As ToolStripMenuItem

    Public WithEvents mnurptaccountsshortregisterprod As ToolStripMenuItem

    Public WithEvents mnurptaccountsformd11 As ToolStripMenuItem

    Public WithEvents mnurptaccountsformrt1 As ToolStripMenuItem

    Public WithEvents mnurptaccountsformrt2 As ToolStripMenuItem

    Public WithEvents mnurptaccountsformd11detail As ToolStripMenuItem

    Public WithEvents mnurptaccountssuppbilldetail As ToolStripMenuItem

    Public WithEvents mnurptaccountspartybilldetail As ToolStripMenuItem

    Public WithEvents mnurptaccountschequedet As ToolStripMenuItem

    Public WithEvents mnurptaccreportcleardate As ToolStripMenuItem

    Public WithEvents mnurptaccreportchecklist As ToolStripMenuItem

    Public WithEvents mnurptaccreportexpmon As ToolStripMenuItem

    Public WithEvents mnurptaccrecordstatistics As ToolStripMenuItem

    Public WithEvents mnurptaccvatreport As ToolStripMenuItem
End Class
