' Declares part of a Windows Forms form class that holds the form's control and component fields,
' which the designer attribute marks for the Windows Forms Designer to manage. Because the class
' is Partial, these fields are shared with the class's other parts.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class Sk_FrmHolidayManagement
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' A single ToolTip component can attach tip text to any control on the form, so one field
    ''' serves them all.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets methods of this class bind to the control's events with Handles clauses;
    ''' assigning a new control to the field moves those bindings to it.
    ''' </summary>
    Friend WithEvents Text7 As System.Windows.Forms.TextBox
    Friend WithEvents Text6 As System.Windows.Forms.TextBox
    Friend WithEvents Check1 As System.Windows.Forms.CheckBox
    Friend WithEvents Command5 As System.Windows.Forms.Button
    Friend WithEvents Text3 As System.Windows.Forms.TextBox
    Friend WithEvents Text2 As System.Windows.Forms.TextBox
    Friend WithEvents Text1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Frame4 As System.Windows.Forms.GroupBox
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents Text8 As System.Windows.Forms.TextBox
    Friend WithEvents Picture4 As System.Windows.Forms.Panel
    Friend WithEvents Frame5 As System.Windows.Forms.GroupBox
    Friend WithEvents Command8 As System.Windows.Forms.Button
    Friend WithEvents Command7 As System.Windows.Forms.Button
    Friend WithEvents Frame9 As System.Windows.Forms.Panel
    Friend WithEvents Picture1 As System.Windows.Forms.Panel
    Friend WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' A MaskedTextBox limits typed input to the pattern in its Mask property.
    ''' </summary>
    Friend WithEvents MaskEdBox4 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Frame10 As System.Windows.Forms.GroupBox
    Friend WithEvents Text4 As System.Windows.Forms.TextBox
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Frame6 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Not declared WithEvents, so its events need AddHandler; ShowDialog returns a DialogResult
    ''' before FileName is read.
    ''' </summary>
    Public imageDialogOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button

    ''' <summary>
    ''' Dim at class level is Private; it starts at 0 and keeps its value for the life of each form
    ''' instance.
    ''' </summary>
    Dim cnt As Integer
End Class
