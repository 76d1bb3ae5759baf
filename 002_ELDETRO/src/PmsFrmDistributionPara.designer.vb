<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TextPackQtyPos As System.Windows.Forms.TextBox
    Friend WithEvents TextPackQtyPrintName As System.Windows.Forms.TextBox
    Friend WithEvents TextTaxRateSize As System.Windows.Forms.TextBox
    Friend WithEvents ChkboxTaxRate As System.Windows.Forms.CheckBox
    Friend WithEvents TextTaxRatePos As System.Windows.Forms.TextBox
    Friend WithEvents TextTaxRatePrintName As System.Windows.Forms.TextBox
    Friend WithEvents TextQuantityAlign As System.Windows.Forms.TextBox
    Friend WithEvents TextRplAlign As System.Windows.Forms.TextBox
    Friend WithEvents TextPackQtyAlign As System.Windows.Forms.TextBox
    Friend WithEvents TextTaxRateAlign As System.Windows.Forms.TextBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents TextMfgDatePos As System.Windows.Forms.TextBox
    Friend WithEvents TextExpDatePos As System.Windows.Forms.TextBox
    Friend WithEvents TextMfgDatePrintName As System.Windows.Forms.TextBox
    Friend WithEvents TextExpDatePrintName As System.Windows.Forms.TextBox
    Friend WithEvents TextRackSize As System.Windows.Forms.TextBox
    Friend WithEvents ChkboxRack As System.Windows.Forms.CheckBox
    Friend WithEvents TextRackPos As System.Windows.Forms.TextBox
    Friend WithEvents TextRackPrintName As System.Windows.Forms.TextBox
    Friend WithEvents ChkboxExpDate As System.Windows.Forms.CheckBox
    Friend WithEvents ChkboxMfgDate As System.Windows.Forms.CheckBox
    Friend WithEvents TextMrpStyle As System.Windows.Forms.TextBox
    Friend WithEvents TextSaleRateStyle As System.Windows.Forms.TextBox
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents TextTradeDisAmtPrintName As System.Windows.Forms.TextBox
    Friend WithEvents TextTradeDisAmtSize As System.Windows.Forms.TextBox
    Friend WithEvents TextTradeDisAmtPos As System.Windows.Forms.TextBox
    Friend WithEvents TextTradeDiscountPos As System.Windows.Forms.TextBox
    Friend WithEvents TextTotQtyPos As System.Windows.Forms.TextBox
    Friend WithEvents TextDiscountAmtPos As System.Windows.Forms.TextBox
    Public showImage As Boolean
    Friend WithEvents pnlMenuArrangement As System.Windows.Forms.Panel
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents lblCallHelp As System.Windows.Forms.Label
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents Label147 As System.Windows.Forms.Label
    Friend WithEvents Panel27 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents Label150 As System.Windows.Forms.Label
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label142 As System.Windows.Forms.Label
    Friend WithEvents TabPage12 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage13 As System.Windows.Forms.TabPage
    Friend WithEvents Panel31 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents Label163 As System.Windows.Forms.Label
    Private barcodeDesignerButton As Button
End Class
