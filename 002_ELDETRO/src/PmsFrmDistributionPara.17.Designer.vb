Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    Public WithEvents TextVerticleLineSize As System.Windows.Forms.TextBox
    Public WithEvents TextProdLineSpace As System.Windows.Forms.TextBox
    Public WithEvents TextProdLineSize As System.Windows.Forms.TextBox
    Public WithEvents TextExtraLines As System.Windows.Forms.TextBox
    Public WithEvents TextPageWithoutHeader As System.Windows.Forms.TextBox
    Public WithEvents TextPageTotal As System.Windows.Forms.TextBox
    Public WithEvents TextPageEnd As System.Windows.Forms.TextBox
    Public WithEvents TextPageHeaderSize As System.Windows.Forms.TextBox
    Public WithEvents TextPageC_FText As System.Windows.Forms.TextBox
    Public WithEvents TextPageB_FText As System.Windows.Forms.TextBox
    Public WithEvents TextPageBreakStyle As System.Windows.Forms.TextBox
    Public WithEvents TextPageBreakLine As System.Windows.Forms.TextBox
    Public WithEvents TextPageBreakLineChar As System.Windows.Forms.TextBox
    Public WithEvents ChkboxVerticleLine As System.Windows.Forms.CheckBox
    Public WithEvents Label76 As System.Windows.Forms.Label
    Public WithEvents Label77 As System.Windows.Forms.Label
    Public WithEvents Label78 As System.Windows.Forms.Label
    Public WithEvents Label79 As System.Windows.Forms.Label
    Public WithEvents Label80 As System.Windows.Forms.Label
    Public WithEvents Label81 As System.Windows.Forms.Label
    Public WithEvents Label82 As System.Windows.Forms.Label
    Public WithEvents Label83 As System.Windows.Forms.Label
    Public WithEvents Label84 As System.Windows.Forms.Label
    Public WithEvents Label87 As System.Windows.Forms.Label
    Public WithEvents Label88 As System.Windows.Forms.Label
    Public WithEvents Label89 As System.Windows.Forms.Label
End Class
