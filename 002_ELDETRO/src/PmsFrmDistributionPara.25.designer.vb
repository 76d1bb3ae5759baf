Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    Public WithEvents BtnDelete As System.Windows.Forms.Button
    Public WithEvents BtnAccept As System.Windows.Forms.Button
    Public WithEvents Label97 As System.Windows.Forms.Label
    Public WithEvents TxtRptFileName As System.Windows.Forms.TextBox
    Public WithEvents Label98 As System.Windows.Forms.Label
    Public WithEvents Label99 As System.Windows.Forms.Label
    Public WithEvents TxtRecordName As System.Windows.Forms.TextBox
    Public WithEvents Label100 As System.Windows.Forms.Label
    Public WithEvents Label101 As System.Windows.Forms.Label
    Public WithEvents PnlWinNewRec As System.Windows.Forms.Panel
    Public WithEvents PicWinPreview As System.Windows.Forms.PictureBox
    Public WithEvents Panel15 As System.Windows.Forms.Panel
    Public WithEvents Panel16 As System.Windows.Forms.Panel
    Public WithEvents Panel19 As System.Windows.Forms.Panel
    Public WithEvents Panel18 As System.Windows.Forms.Panel
    Public WithEvents Panel17 As System.Windows.Forms.Panel
    Public WithEvents TabPage11 As System.Windows.Forms.TabPage
    Public WithEvents TxtMfgStyle As System.Windows.Forms.TextBox
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents TxtLine2 As System.Windows.Forms.TextBox
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents TxtLine1 As System.Windows.Forms.TextBox
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents TxtPrintPosLine As System.Windows.Forms.TextBox
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents TxtPrintPos As System.Windows.Forms.TextBox
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents TxtPrint2 As System.Windows.Forms.TextBox
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents TextPage2Position As System.Windows.Forms.TextBox
    Public WithEvents TextPage2PosLine As System.Windows.Forms.TextBox
    Public WithEvents ChkboxPage2 As System.Windows.Forms.CheckBox
    Public WithEvents Label85 As System.Windows.Forms.Label
    Public WithEvents Label86 As System.Windows.Forms.Label
    Public WithEvents TxtPage2Pos As System.Windows.Forms.TextBox
    Public WithEvents TxtPage2PosLine As System.Windows.Forms.TextBox
    Public WithEvents ChkPage2 As System.Windows.Forms.CheckBox
    Public WithEvents Label102 As System.Windows.Forms.Label
    Public WithEvents Label103 As System.Windows.Forms.Label
    Public WithEvents Label104 As System.Windows.Forms.Label
    Public WithEvents Label105 As System.Windows.Forms.Label
End Class
