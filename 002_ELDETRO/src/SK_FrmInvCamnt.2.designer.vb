Partial Class SK_FrmInvCamnt
    Inherits System.Windows.Forms.Form

    Friend WithEvents Picture2 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkDues As System.Windows.Forms.CheckBox
    Friend WithEvents lblDuesAmt As System.Windows.Forms.Label
    Friend WithEvents cmdMakeEMI As System.Windows.Forms.Button
    Friend WithEvents Command4 As System.Windows.Forms.Button
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Check1 As System.Windows.Forms.CheckBox
    Friend WithEvents Check2 As System.Windows.Forms.CheckBox
    Friend WithEvents Text13 As System.Windows.Forms.TextBox
    Friend WithEvents Text14 As System.Windows.Forms.TextBox
    Friend WithEvents Text7 As System.Windows.Forms.TextBox
    Friend WithEvents Text6 As System.Windows.Forms.TextBox
    Friend WithEvents cbClosed As System.Windows.Forms.CheckBox
    Friend WithEvents lblDocType As System.Windows.Forms.Label
    Friend WithEvents lblEMINo As System.Windows.Forms.Label
    Friend WithEvents lblIsJRL As System.Windows.Forms.Label
    Friend WithEvents lblPartyMobile As System.Windows.Forms.Label
    Friend WithEvents lblPartyName As System.Windows.Forms.Label
    Friend WithEvents lblPartyCode As System.Windows.Forms.Label
    Friend WithEvents lblShowType As System.Windows.Forms.Label
    Friend WithEvents mnuSettings As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuStopOnCurrencyDenomination As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoShowAmountRefund As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPayMode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBlank As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCash As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCheque As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDraft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuECS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCARD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Frame1 As System.Windows.Forms.Panel
    Friend WithEvents Frame4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtAmtCollected As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelAdj As System.Windows.Forms.Label
    Friend WithEvents Text10 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Picture1 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents Text5_2 As System.Windows.Forms.TextBox

End Class
