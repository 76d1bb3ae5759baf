Partial Class Sk_FrmHolidayManagement
    Inherits System.Windows.Forms.Form

    Public WithEvents Frame18 As System.Windows.Forms.Panel
    Public WithEvents Picture3 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
    Public WithEvents Image2 As System.Windows.Forms.PictureBox
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents Frame12 As System.Windows.Forms.GroupBox
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents Check4 As System.Windows.Forms.CheckBox
    Public WithEvents Check3 As System.Windows.Forms.CheckBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Frame14 As System.Windows.Forms.GroupBox
End Class
