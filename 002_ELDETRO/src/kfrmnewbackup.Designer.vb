Partial Class kfrmnewbackup
    Inherits System.Windows.Forms.Form

    Public WithEvents lblremindermsg As System.Windows.Forms.Label
    Public WithEvents lblbackuptype As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents lbllasttime As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents lbllastdate As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents List1 As System.Windows.Forms.ListBox
    Public WithEvents File1 As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents Command8 As System.Windows.Forms.Button
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents Frame9 As System.Windows.Forms.GroupBox
    Public WithEvents Commandx As System.Windows.Forms.Button
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents lblpath As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
End Class
