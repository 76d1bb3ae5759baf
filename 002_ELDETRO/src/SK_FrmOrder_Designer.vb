' Declares an order form's controls as public WithEvents fields, so handlers in other parts of
' this partial class can bind to them with Handles clauses.
Partial Class SK_FrmOrder
    Inherits System.Windows.Forms.Form

    Public WithEvents Frame5 As GroupBox
    Public WithEvents MaskEdBox7 As MaskedTextBox
    ''' <summary>
    ''' An ActiveX date picker reached through the AxMSComCtl2 interop wrapper, so it needs its COM
    ''' control registered where the form runs.
    ''' </summary>
    Public WithEvents _DTPicker1_4 As AxMSComCtl2.AxDTPicker
    Public WithEvents Label19 As Label
    Public WithEvents Label18 As Label
    Public WithEvents Label17 As Label
    Public WithEvents Label12 As Label
    ''' <summary>
    ''' Compatibility LabelArray groups labels by index, letting one handler serve every member.
    ''' </summary>
    Public WithEvents lblPrdName As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents lblPrdNameaa As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label37 As Label
    Public WithEvents Label36 As Label
    Public WithEvents Label35 As Label
    Public WithEvents Label34 As Label
    Public WithEvents Label33 As Label
    Public WithEvents Label32 As Label
    Public WithEvents Label26 As Label
    Public WithEvents Label25 As Label
    Public WithEvents Label24 As Label
    Public WithEvents GroupBox1 As GroupBox
    Public WithEvents Label44 As Label
    Public WithEvents TabControl1 As TabControl
    Public WithEvents TabPage1 As TabPage
    Public WithEvents TabPage2 As TabPage
    Public WithEvents TabPage3 As TabPage
End Class
