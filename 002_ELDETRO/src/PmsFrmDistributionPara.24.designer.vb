Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    Public WithEvents RdProductGroupWise As System.Windows.Forms.RadioButton
    Public WithEvents RdCompanyWise As System.Windows.Forms.RadioButton
    Public WithEvents Label36 As System.Windows.Forms.Label
    Public WithEvents GroupBox1 As System.Windows.Forms.Panel
    Public WithEvents Label37 As System.Windows.Forms.Label
    Public WithEvents TxtWidth As System.Windows.Forms.TextBox
    Public WithEvents TxtHeight As System.Windows.Forms.TextBox
    Public WithEvents Label39 As System.Windows.Forms.Label
    Public WithEvents Label64 As System.Windows.Forms.Label
    Public WithEvents Panel13 As System.Windows.Forms.Panel
    Public WithEvents Label65 As System.Windows.Forms.Label
    Public WithEvents TxtRight As System.Windows.Forms.TextBox
    Public WithEvents TxtLeft As System.Windows.Forms.TextBox
    Public WithEvents TxtBottom As System.Windows.Forms.TextBox
    Public WithEvents TxtTop As System.Windows.Forms.TextBox
    Public WithEvents Label68 As System.Windows.Forms.Label
    Public WithEvents Label70 As System.Windows.Forms.Label
    Public WithEvents Label75 As System.Windows.Forms.Label
    Public WithEvents Label92 As System.Windows.Forms.Label
    Public WithEvents ChkCustomPaperSizeAndPageMargin As System.Windows.Forms.CheckBox
    Public WithEvents RdLandscape As System.Windows.Forms.RadioButton
    Public WithEvents RdPortrait As System.Windows.Forms.RadioButton
    Public WithEvents Label94 As System.Windows.Forms.Label
    Public WithEvents ChkProductDetailsHeader As System.Windows.Forms.CheckBox
    Public WithEvents Panel14 As System.Windows.Forms.Panel
    Public WithEvents Label95 As System.Windows.Forms.Label
    Public WithEvents ChkPrePrintedInvoce As System.Windows.Forms.CheckBox
    Public WithEvents ChkPrintAdjustmentDetails As System.Windows.Forms.CheckBox
    Public WithEvents RdOrderByProductName As System.Windows.Forms.RadioButton
    Public WithEvents RdOrderByProductEntry As System.Windows.Forms.RadioButton
    Public WithEvents Label96 As System.Windows.Forms.Label
    Public WithEvents ChkPrintPartyCurrentBalance As System.Windows.Forms.CheckBox
    Public WithEvents BtnClose As System.Windows.Forms.Button
End Class
