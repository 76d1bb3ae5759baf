Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    Public WithEvents ChkWinRptCustomPaperSizeAndPageMargin As System.Windows.Forms.CheckBox
    Public WithEvents RdbWinRptLandScape As System.Windows.Forms.RadioButton
    Public WithEvents RdbWinRptPortrait As System.Windows.Forms.RadioButton
    Public WithEvents Label159 As System.Windows.Forms.Label
    Public WithEvents Panel30 As System.Windows.Forms.Panel
    Public WithEvents Label160 As System.Windows.Forms.Label
    Public WithEvents TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents Label139 As System.Windows.Forms.Label
    Public WithEvents Panel22 As System.Windows.Forms.Panel
    Public WithEvents RdbCR13Rpt As System.Windows.Forms.RadioButton
    Public WithEvents RdbCR9Rpt As System.Windows.Forms.RadioButton
    Public WithEvents TxtGetUpSize As System.Windows.Forms.TextBox
    Public WithEvents Label151 As System.Windows.Forms.Label
    Public WithEvents txtGetupCol As System.Windows.Forms.TextBox
    Public WithEvents Label143 As System.Windows.Forms.Label
    Public WithEvents ChkGetUp As System.Windows.Forms.CheckBox
    Public WithEvents ChkPrinttaxtype As System.Windows.Forms.CheckBox
    Public WithEvents TxtTaxPrintsize As System.Windows.Forms.TextBox
    Public WithEvents Label161 As System.Windows.Forms.Label
    Public WithEvents TxtTaxCol As System.Windows.Forms.TextBox
    Public WithEvents Label162 As System.Windows.Forms.Label
    Public WithEvents Panel26 As System.Windows.Forms.Panel
    Public WithEvents Panel32 As System.Windows.Forms.Panel
    Public WithEvents ChkWinRptBarCodeCustomFooter As System.Windows.Forms.CheckBox
    Public WithEvents Panel33 As System.Windows.Forms.Panel
    Public WithEvents BtnWinRptBarCodeClose As System.Windows.Forms.Button
    Public WithEvents BtnWinRptBarCodeDelete As System.Windows.Forms.Button
    Public WithEvents BtnWinRptBarCodeAccept As System.Windows.Forms.Button
    Public WithEvents Label164 As System.Windows.Forms.Label
    Public WithEvents Label165 As System.Windows.Forms.Label
    Public WithEvents Label166 As System.Windows.Forms.Label
    Public WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    Public WithEvents TxtWinRptBarCodeRecordName As System.Windows.Forms.TextBox
    Public WithEvents PictureBox11 As System.Windows.Forms.PictureBox
    Public WithEvents Label167 As System.Windows.Forms.Label
    Public WithEvents Label168 As System.Windows.Forms.Label
End Class
