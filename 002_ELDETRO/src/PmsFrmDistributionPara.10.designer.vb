Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    Public WithEvents Label41 As System.Windows.Forms.Label
    Public WithEvents CheckBoxProductHeader As System.Windows.Forms.CheckBox
    Public WithEvents Label40 As System.Windows.Forms.Label
    Public WithEvents Label38 As System.Windows.Forms.Label
    Public WithEvents Label35 As System.Windows.Forms.Label
    Public WithEvents TabPage5 As System.Windows.Forms.TabPage
    Public WithEvents Panel6 As System.Windows.Forms.Panel
    Public WithEvents Label48 As System.Windows.Forms.Label
    Public WithEvents TextHeadline10 As System.Windows.Forms.TextBox
    Public WithEvents Panel3 As System.Windows.Forms.Panel
    Public WithEvents TextHeaderSize As System.Windows.Forms.TextBox
    Public WithEvents Label47 As System.Windows.Forms.Label
    Public WithEvents ChkboxCustomHeader As System.Windows.Forms.CheckBox
    Public WithEvents TabPage6 As System.Windows.Forms.TabPage
    Public WithEvents Panel8 As System.Windows.Forms.Panel
    Public WithEvents TextQtyFreeLot As System.Windows.Forms.TextBox
    Public WithEvents Label118 As System.Windows.Forms.Label
    Public WithEvents TextDiscountRsqtyPrintName As System.Windows.Forms.TextBox
    Public WithEvents TextDiscountRsqtyPos As System.Windows.Forms.TextBox
    Public WithEvents ChkboxDiscountRsqty As System.Windows.Forms.CheckBox
    Public WithEvents TextDiscountRsqtySize As System.Windows.Forms.TextBox
    Public WithEvents TextDiscountRSPrintName As System.Windows.Forms.TextBox
    Public WithEvents TextDiscountRSPos As System.Windows.Forms.TextBox
    Public WithEvents ChkboxDiscountRS As System.Windows.Forms.CheckBox
    Public WithEvents TextDisForNetPrintName As System.Windows.Forms.TextBox
    Public WithEvents TextDisForNetPos As System.Windows.Forms.TextBox
    Public WithEvents ChkboxDisForNet As System.Windows.Forms.CheckBox
    Public WithEvents TextFreeAmtPrintName As System.Windows.Forms.TextBox
    Public WithEvents TextFreeAmtPos As System.Windows.Forms.TextBox
    Public WithEvents ChkboxFreeAmt As System.Windows.Forms.CheckBox
End Class
