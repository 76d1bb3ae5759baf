Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    Public WithEvents Label90 As System.Windows.Forms.Label
    Public WithEvents Label91 As System.Windows.Forms.Label
    Public WithEvents ButtonPreview As System.Windows.Forms.Button
    Public WithEvents Label34 As System.Windows.Forms.Label
    Public WithEvents Label33 As System.Windows.Forms.Label
    Public WithEvents PnlDosNewRec As System.Windows.Forms.Panel
    Public WithEvents ButtonClose As System.Windows.Forms.Button
    Public WithEvents ButttonSave As System.Windows.Forms.Button
    Public WithEvents TextNewRecordName As System.Windows.Forms.TextBox
    Public WithEvents Label32 As System.Windows.Forms.Label
    Public WithEvents Panel5 As System.Windows.Forms.Panel
    Public WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Public WithEvents Label31 As System.Windows.Forms.Label
    Public WithEvents PicRecName As System.Windows.Forms.PictureBox
    Public WithEvents TextReCordName As System.Windows.Forms.TextBox
    Public WithEvents TextInvoiceType As System.Windows.Forms.TextBox
    Public WithEvents Label30 As System.Windows.Forms.Label
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents TabControl1 As System.Windows.Forms.TabControl
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents ChkCaseRate As System.Windows.Forms.CheckBox
    Public WithEvents TxtCaseRatePos As System.Windows.Forms.TextBox
    Public WithEvents TxtCaseRatePrintName As System.Windows.Forms.TextBox
    Public WithEvents TxtCaseRateStyle As System.Windows.Forms.TextBox
    Public WithEvents ChkPieceQty As System.Windows.Forms.CheckBox
    Public WithEvents TxtPieceQtyPos As System.Windows.Forms.TextBox
    Public WithEvents TxtPieceQtyPrintName As System.Windows.Forms.TextBox
    Public WithEvents TxtProductHsnSize As System.Windows.Forms.TextBox
    Public WithEvents TxtProductHsnPos As System.Windows.Forms.TextBox
    Public WithEvents TxtProductHsnPrintName As System.Windows.Forms.TextBox
    Public WithEvents ChkProductHsn As System.Windows.Forms.CheckBox
    Public WithEvents TxtPieceQtyStyle As System.Windows.Forms.TextBox
End Class
