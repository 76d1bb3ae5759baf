Partial Class Extra1
#Region "Windows Form Designer generated code "
	Inherits System.Windows.Forms.Form
	Public WithEvents PopupMenuExtra1 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
#End Region 
End Class
