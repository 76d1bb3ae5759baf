Partial Class Form4
    Inherits System.Windows.Forms.Form

    Public WithEvents Text30 As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text60 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label68 As System.Windows.Forms.Label
    Public WithEvents Label49 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label42 As System.Windows.Forms.Label
    Public WithEvents Label58 As System.Windows.Forms.Label
    Public WithEvents Text47 As System.Windows.Forms.TextBox
    Public WithEvents Text102 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text101 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label52 As System.Windows.Forms.Label
    Public WithEvents Label53 As System.Windows.Forms.Label
    Public WithEvents Label57 As System.Windows.Forms.Label
    Public WithEvents Text11 As System.Windows.Forms.TextBox
    Public WithEvents Text18 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text17 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label46 As System.Windows.Forms.Label
    Public WithEvents Label48_ As System.Windows.Forms.Label
    Public WithEvents Label54 As System.Windows.Forms.Label
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents Text19 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text16 As System.Windows.Forms.MaskedTextBox
    Public WithEvents _Label56_8 As System.Windows.Forms.Label
    Public WithEvents Label55 As System.Windows.Forms.Label
    Public WithEvents Label56 As System.Windows.Forms.Label
    Public WithEvents Text40 As System.Windows.Forms.TextBox
    Public WithEvents Label48 As System.Windows.Forms.Label
End Class
