Partial Friend Class Form4103
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents Text31 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text40 As System.Windows.Forms.TextBox
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    Public WithEvents Text20 As System.Windows.Forms.TextBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents List15 As System.Windows.Forms.ListBox
    Public WithEvents Text41 As System.Windows.Forms.TextBox
    Public WithEvents List16 As System.Windows.Forms.ListBox
    Public WithEvents Text42 As System.Windows.Forms.TextBox
    Public WithEvents List11 As System.Windows.Forms.ListBox
    Public WithEvents Text35 As System.Windows.Forms.TextBox
    Public WithEvents List10 As System.Windows.Forms.ListBox
    Public WithEvents Combo10 As System.Windows.Forms.ComboBox
    Public WithEvents List9 As System.Windows.Forms.ListBox
    Public WithEvents List8 As System.Windows.Forms.ListBox
    Public WithEvents List5 As System.Windows.Forms.ListBox
    Public WithEvents List2 As System.Windows.Forms.ListBox
    Public WithEvents List4 As System.Windows.Forms.ListBox
    Public WithEvents List17 As System.Windows.Forms.ListBox
    Public WithEvents List7 As System.Windows.Forms.ListBox
    Public WithEvents List3 As System.Windows.Forms.ListBox
    Public WithEvents List1 As System.Windows.Forms.ListBox
    Public WithEvents Text33 As System.Windows.Forms.TextBox
    Public WithEvents Text32 As System.Windows.Forms.TextBox
    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents Text43 As System.Windows.Forms.TextBox
    Public WithEvents Text19 As System.Windows.Forms.TextBox
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Text23 As System.Windows.Forms.TextBox
    Public WithEvents List21 As System.Windows.Forms.ListBox
    Public WithEvents List6 As System.Windows.Forms.ListBox
    Public WithEvents Label19 As System.Windows.Forms.Label
#End Region 
End Class
