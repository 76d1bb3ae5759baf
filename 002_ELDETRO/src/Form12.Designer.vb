Partial Class Form12
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Public WithEvents Text36 As System.Windows.Forms.TextBox
    Public WithEvents Text35 As System.Windows.Forms.TextBox
    Public WithEvents Text12 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text26 As System.Windows.Forms.TextBox
    Public WithEvents Text25 As System.Windows.Forms.TextBox
    Public WithEvents Text24 As System.Windows.Forms.TextBox
    Public WithEvents Text23 As System.Windows.Forms.TextBox
    Public WithEvents List15 As System.Windows.Forms.ListBox
    Public WithEvents Text21 As System.Windows.Forms.TextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Text16 As System.Windows.Forms.TextBox
    Public WithEvents Text17 As System.Windows.Forms.TextBox
    Public WithEvents Text18 As System.Windows.Forms.TextBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Text7 As System.Windows.Forms.TextBox
    Public WithEvents List4 As System.Windows.Forms.ListBox
    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents List3 As System.Windows.Forms.ListBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents List13 As System.Windows.Forms.ListBox
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    Public WithEvents Text20 As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents List7 As System.Windows.Forms.ListBox
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents Text11 As System.Windows.Forms.TextBox
    Public WithEvents List16 As System.Windows.Forms.ListBox
#End Region
End Class
