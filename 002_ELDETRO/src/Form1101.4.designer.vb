Partial Friend Class Form1101
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents Text32 As System.Windows.Forms.TextBox
    Public WithEvents Text45 As System.Windows.Forms.TextBox
    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents Text43 As System.Windows.Forms.TextBox
    Public WithEvents Text19 As System.Windows.Forms.TextBox
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Text23 As System.Windows.Forms.TextBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents ListGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents MaskEdBox2 As System.Windows.Forms.MaskedTextBox
    Public WithEvents txtFalseFocus As System.Windows.Forms.TextBox
    Public WithEvents Text224 As System.Windows.Forms.TextBox
    Public WithEvents _Label29_7 As System.Windows.Forms.Label
    Public WithEvents _Label29_6 As System.Windows.Forms.Label
    Public WithEvents _Label29_4 As System.Windows.Forms.Label
    Public WithEvents _Label29_3 As System.Windows.Forms.Label
    Public WithEvents Label300 As System.Windows.Forms.Label
    Public WithEvents _Shape3_12 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents _Label3_23 As System.Windows.Forms.Label
    Public WithEvents _Label3_22 As System.Windows.Forms.Label
    Public WithEvents _Label3_21 As System.Windows.Forms.Label
    Public WithEvents _Label3_20 As System.Windows.Forms.Label
    Public WithEvents _Shape3_6 As System.Windows.Forms.Label
    Public WithEvents _Label3_19 As System.Windows.Forms.Label
    Public WithEvents _Label3_18 As System.Windows.Forms.Label
    Public WithEvents _Label3_17 As System.Windows.Forms.Label
    Public WithEvents _Label3_16 As System.Windows.Forms.Label
    Public WithEvents _Label3_15 As System.Windows.Forms.Label
    Public WithEvents lblExcise As System.Windows.Forms.Label
    Public WithEvents Label31 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label36 As System.Windows.Forms.Label
    Public WithEvents Label53 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label94 As System.Windows.Forms.Label
    Public WithEvents Label46 As System.Windows.Forms.Label
    Public WithEvents Label47 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Label37 As System.Windows.Forms.Label
    Public WithEvents Label38 As System.Windows.Forms.Label
    Public WithEvents Label39 As System.Windows.Forms.Label
    Public WithEvents Label54 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
#End Region
End Class
