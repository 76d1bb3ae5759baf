Partial Friend Class Form12
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents txtSalesPerBill As System.Windows.Forms.TextBox
    Public WithEvents Command8 As System.Windows.Forms.Button
    Public WithEvents Text42 As System.Windows.Forms.TextBox
    Public WithEvents Text41 As System.Windows.Forms.TextBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents Text22 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text49 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text19 As System.Windows.Forms.RichTextBox
    Public WithEvents _txtCommon_5 As System.Windows.Forms.TextBox
    Public WithEvents _LabelShow_0 As System.Windows.Forms.Label
    Public WithEvents Label34 As System.Windows.Forms.Label
    Public WithEvents _LabelShow_33 As System.Windows.Forms.Label
    Public WithEvents _LabelShow_34 As System.Windows.Forms.Label
    Public WithEvents _LabelShow_35 As System.Windows.Forms.Label
    Public WithEvents Label65 As System.Windows.Forms.Label
    Public WithEvents _LabelShow_36 As System.Windows.Forms.Label
    Public WithEvents _LabelShow_32 As System.Windows.Forms.Label
    Public WithEvents Label51 As System.Windows.Forms.Label
    Public WithEvents Label40 As System.Windows.Forms.Label
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents lblRemainigQty As System.Windows.Forms.Label
    Public WithEvents Label49 As System.Windows.Forms.Label
    Public WithEvents LabelAdj As System.Windows.Forms.Label
    Public WithEvents Command22 As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Public WithEvents LabelShow As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents txtCommon As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
#End Region
End Class
