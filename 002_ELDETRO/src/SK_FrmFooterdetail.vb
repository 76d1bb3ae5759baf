' Declares the designer-side fields of a Windows Forms dialog: panels, labels, text boxes,
' buttons, a check box and grid text columns, plus two private Boolean flags. The class is
' Partial, so its other part can use these fields to show and edit remaining points, point values
' and totals. Every control field except ToolTip1 is declared Friend WithEvents, so handlers in
' the same assembly can attach to it through Handles clauses. Re-declaring the class as
' non-Partial, or renaming a field, breaks any code or Handles clause that refers to it.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SK_FrmFooterdetail
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Public, unlike every other control field here, so code outside the assembly can also reach
    ''' this tooltip provider and set or change tooltip text on the form's controls.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Frame1 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Frame2 As System.Windows.Forms.Panel
    Friend WithEvents Frame3 As System.Windows.Forms.Panel
    Friend WithEvents Frame4 As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    ''' <summary>
    ''' WithEvents lets a Handles btnFindLoyalty.Click clause bind to this button; swapping the
    ''' field for another instance moves the handler to the new instance.
    ''' </summary>
    Friend WithEvents btnFindLoyalty As System.Windows.Forms.Button
    ''' <summary>
    ''' These four text boxes hold point figures as plain text, so any code reading them has to
    ''' parse and check the value itself.
    ''' </summary>
    Friend WithEvents txtRemPointValue As System.Windows.Forms.TextBox
    Friend WithEvents txtVRP As System.Windows.Forms.TextBox
    Friend WithEvents txtRemPoint As System.Windows.Forms.TextBox
    Friend WithEvents txtPTR As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents lblTotalPointValue As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents lblTotalPoints As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' These nine grid columns are DataGridViewTextBoxColumn, so their cells show and edit values
    ''' as text.
    ''' </summary>
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    ''' <summary>
    ''' A CheckBox's Checked state starts False unless it is set.
    ''' </summary>
    Friend WithEvents chkDefaultTCS As System.Windows.Forms.CheckBox
    Friend WithEvents _Command22_0 As System.Windows.Forms.Button
    Friend WithEvents Label29 As System.Windows.Forms.Label
    ''' <summary>
    ''' Dim at class level makes this field Private to the form; as a Boolean it is False until
    ''' assigned.
    ''' </summary>
    Dim cdm As Boolean
    ''' <summary>
    ''' Also Private and False until assigned.
    ''' </summary>
    Dim chkAccountBox As Boolean
End Class
