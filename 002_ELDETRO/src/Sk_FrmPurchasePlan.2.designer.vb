Partial Class Sk_FrmPurchasePlan
    Inherits System.Windows.Forms.Form

    Public WithEvents Check8 As CheckBox
    Public WithEvents Check7 As CheckBox
    Public WithEvents Check6 As CheckBox
    Public WithEvents Check5 As CheckBox
    Public WithEvents Check4 As CheckBox
    Public WithEvents Check3 As CheckBox
    Public WithEvents Check2 As CheckBox
    Public WithEvents Frame3 As GroupBox
    Public WithEvents Check18 As CheckBox
    Public WithEvents Text14 As TextBox
    Public WithEvents Text11 As TextBox
    Public WithEvents Label13 As Label
    Public WithEvents Frame6 As GroupBox
    Public WithEvents Frame7 As GroupBox
    Public WithEvents List1 As ListBox
    Public WithEvents Frame8 As GroupBox
    Public WithEvents Command2 As Button
    Public WithEvents Command3 As Button
    Public WithEvents Command4 As Button
    Public WithEvents Frame5 As GroupBox
    Public WithEvents Text13 As TextBox
    Public WithEvents Text12 As TextBox
    Public WithEvents Label15 As Label
    Public WithEvents Label14 As Label
    Public WithEvents Frame9 As GroupBox
    Public WithEvents Command1 As Button
    Public WithEvents Text20 As TextBox
    Public WithEvents Text19 As TextBox
    Public WithEvents Text18 As TextBox
    Public WithEvents Label20 As Label
    Public WithEvents Label19 As Label
    Public WithEvents Label18 As Label
    Public WithEvents Picture4 As Panel
    Public WithEvents Check19 As CheckBox
End Class
