' Declares the fields of a Windows Forms window class: its labels, panels, group boxes, menu
' strips, grids and grid columns, rich text boxes, radio buttons and check boxes, each held in a
' Friend WithEvents field. Because the class is Partial, these declarations merge with every other
' declaration of JK_FormEmailSetting into one class, so that class's methods can reach and wire
' these controls by name. Each field starts as Nothing, so any code that touches a control has to
' run after that control has been created and assigned to its field. Three Integer fields and one
' Integer constant complete the state shared across the class. Imports apply only to the source
' file they appear in, so any other part of the class must declare its own.
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Math
Imports Microsoft.VisualBasic.DateAndTime
Imports System.Data.SqlClient

Imports System.Web.Script.Serialization
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Web.UI
Imports System.Text.Encoding

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JK_FormEmailSetting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Typed as the IContainer interface and Nothing after declaration; it holds components only
    ''' once some code creates a container and assigns it here.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend opens each control to any code in the same assembly, not just this form. WithEvents
    ''' lets any method of the class attach to a control's events with a Handles clause. Assigning a
    ''' new object to the field moves those handlers onto it, and assigning Nothing detaches them,
    ''' so replacing a control at run time keeps its handlers only if it goes through the field.
    ''' </summary>
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents PnlBody As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents LabMenuTxt As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlCompose As System.Windows.Forms.GroupBox
    Friend WithEvents PnlSettings As System.Windows.Forms.GroupBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents btnSetSave As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents flp As System.Windows.Forms.FlowLayoutPanel
    ''' <summary>
    ''' The four columns after the grid are separate objects and appear in a DataGridView only once
    ''' added to that grid's Columns collection. A grid with AutoGenerateColumns set may also add
    ''' columns of its own when it is bound to data.
    ''' </summary>
    Friend WithEvents dgSMSTag As System.Windows.Forms.DataGridView
    Friend WithEvents Column15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PnlTemplate As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents TemplateStrip As System.Windows.Forms.MenuStrip
    ''' <summary>
    ''' T1 to T4, and s1 to s7 further down, are plain ToolStripMenuItem fields. A menu item appears
    ''' in a strip only after it is added to that strip's Items or to another item's DropDownItems.
    ''' </summary>
    Friend WithEvents T1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewTemplateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents T2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents T3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents T4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents s1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mbtnCompose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents s3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mbtnContainer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents s4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mbtnTemplates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents s5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mbtnSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents s6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mbtnHistory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents s7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents s2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlAddTemplate As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtname As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtContent As System.Windows.Forms.TextBox
    Friend WithEvents flp1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CommonDialog1Open As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' A check box column's cell Value is a Boolean unless the column's ThreeState is set, in which
    ''' case it holds a CheckState. Code reading these cells has to match whichever type the column
    ''' is set to.
    ''' </summary>
    Friend WithEvents DataGridViewCheckBoxColumn2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column23 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column21 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' A TabPage is shown only after it is added to a TabControl's TabPages collection. Removing a
    ''' page from that collection hides it without disposing it, so the field still refers to the
    ''' page.
    ''' </summary>
    Friend WithEvents _SSTab1_TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents che_InstantMail3 As System.Windows.Forms.CheckBox
    Friend WithEvents flp3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents DgSelTemplate3 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents flp4 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents dgSMSTag3 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel5 As System.Windows.Forms.LinkLabel
    Friend WithEvents footerCheck3 As System.Windows.Forms.CheckBox
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox2 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox3 As System.Windows.Forms.RichTextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' RadioButtons with AutoCheck set clear one another only among siblings of the same parent
    ''' control. Whether Radxls and Radpdf form one choice, and radcsv, radimspdf and radnone
    ''' another, therefore depends on which container each button is added to.
    ''' </summary>
    Friend WithEvents Radxls As System.Windows.Forms.RadioButton
    Friend WithEvents Radpdf As System.Windows.Forms.RadioButton
    Friend WithEvents activeCheck3 As System.Windows.Forms.CheckBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents radcsv As System.Windows.Forms.RadioButton
    Friend WithEvents radimspdf As System.Windows.Forms.RadioButton
    Friend WithEvents radnone As System.Windows.Forms.RadioButton
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents lnkCreateDefaultInvoiceType As System.Windows.Forms.LinkLabel

    ''' <summary>
    ''' Dim at class level declares Private fields shared by every member of the class across all of
    ''' its partial declarations. Each one starts at 0 when the form object is created.
    ''' </summary>
    Dim curRow, curCol, curPos As Integer

    ''' <summary>
    ''' The value matches the Win32 window class style bit that requests a drop shadow. It has
    ''' effect only when ORed into a window's class style, for example through the ClassStyle of a
    ''' form's CreateParams.
    ''' </summary>
    Private Const cs_dropshadow As Integer = &H20000

End Class
