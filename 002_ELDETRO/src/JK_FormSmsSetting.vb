' Declares a Windows Forms form class that carries the designer-generated attribute; here it holds
' only control fields plus a little form-level state. Every control field is declared WithEvents,
' so any method in the class whose Handles clause names one of these fields is bound to that
' control's events, and the binding follows whichever instance the field holds at the time. The
' controls are panels, group boxes, grid views with text, check-box and combo-box columns, two
' menu strips, link labels, masked date boxes and radio buttons. The other fields are three
' integers, two dates, three strings and a constant. They start at their language defaults, and
' because none is Shared, each form instance keeps its own copy.
Imports System.Data.OleDb
Imports Ionic.Zip
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports PMSWNET.clsUserRights
Imports Microsoft.Office.Interop
Imports Microsoft.Office
Imports PmsGstValidationDll.clsApiReturn
Imports PmsGstValidationDll.GstStateCodeMaster
Imports PmsGstValidationDll.clsGeneral
Imports System.Web.Script.Serialization
Imports Newtonsoft.Json
Imports System.Net.Http


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class JK_FormSmsSetting
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because the field is WithEvents, assigning a different control to it at run time moves every
    ''' Handles-bound handler from the old control to the new one. Setting it to Nothing detaches
    ''' those handlers but does not dispose the control or remove it from its parent's Controls
    ''' collection.
    ''' </summary>
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents PnlBody As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents LabMenuTxt As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlCompose As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    ''' <summary>
    ''' When nothing is selected, SelectedIndex is -1 and SelectedItem is Nothing, so reading the
    ''' selected value before the user picks one yields no usable text.
    ''' </summary>
    Friend WithEvents FromComBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtPMobileNos As System.Windows.Forms.TextBox
    Friend WithEvents txtPMessage As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A LinkLabel reports clicks on its link area through LinkClicked, so a handler that must
    ''' react to the link itself belongs on that event rather than on Click.
    ''' </summary>
    Friend WithEvents LLabInsertTag As System.Windows.Forms.LinkLabel
    Friend WithEvents LLabInsertTemplate As System.Windows.Forms.LinkLabel
    Friend WithEvents LLabInsertParty As System.Windows.Forms.LinkLabel
    Friend WithEvents LLabSenderSetting As System.Windows.Forms.LinkLabel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LabCharacters As System.Windows.Forms.Label
    Friend WithEvents LabParts As System.Windows.Forms.Label
    Friend WithEvents PnlSettings As System.Windows.Forms.GroupBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Text18 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' If AllowUserToAddRows is on, the grid's last row is an uncommitted placeholder. Any loop
    ''' over Rows that reads or saves cell values must skip rows whose IsNewRow is true, or it will
    ''' pick up empty values.
    ''' </summary>
    Friend WithEvents dgSMSMsgSetting As System.Windows.Forms.DataGridView
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TxtMgt As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    ''' <summary>
    ''' CheckedChanged fires whenever Checked changes, including when code sets it while loading
    ''' saved values. Handlers on these boxes therefore also run during programmatic loads, not only
    ''' on user clicks.
    ''' </summary>
    Friend WithEvents Check8 As System.Windows.Forms.CheckBox
    Friend WithEvents Check7 As System.Windows.Forms.CheckBox
    Friend WithEvents Check6 As System.Windows.Forms.CheckBox
    Friend WithEvents Check5 As System.Windows.Forms.CheckBox
    Friend WithEvents Txtmgtperson As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents dgSmsMgtPhNoSetting As System.Windows.Forms.DataGridView
    Friend WithEvents CmdOk As System.Windows.Forms.Button
    Friend WithEvents btnSetSave As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents PnlOptionalSetting As System.Windows.Forms.Panel
    Friend WithEvents btnOptional As System.Windows.Forms.Button
    Friend WithEvents btnOptSetClose As System.Windows.Forms.Button
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column14 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' A FlowLayoutPanel places its children in the order of its Controls collection and ignores
    ''' their Location. Reordering or inserting children changes where they appear.
    ''' </summary>
    Friend WithEvents flp As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents dgSMSTag As System.Windows.Forms.DataGridView
    Friend WithEvents txtmgtPersonNo As System.Windows.Forms.TextBox
    Friend WithEvents Column15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtSMSProviderUrl As System.Windows.Forms.TextBox
    Friend WithEvents Command9 As System.Windows.Forms.Button
    Friend WithEvents txtMover As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PnlTemplate As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Items on a menu strip raise Click individually. With two strips on the form, only the one
    ''' assigned to the form's MainMenuStrip takes part in MDI menu merging.
    ''' </summary>
    Friend WithEvents TemplateStrip As System.Windows.Forms.MenuStrip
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
    Friend WithEvents mbtnRecharge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents s2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents s8 As System.Windows.Forms.ToolStripMenuItem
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
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' One ToolTip component serves many controls: text is attached per control through SetToolTip,
    ''' and passing Nothing or an empty string for a control removes its tip.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents labToDate As System.Windows.Forms.Label
    Friend WithEvents labFromDate As System.Windows.Forms.Label
    Friend WithEvents labSelectAcGroup As System.Windows.Forms.Label
    Friend WithEvents TxtAcGroup As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Radio buttons with AutoCheck on uncheck each other only when they share the same parent
    ''' container. Moving one into a different panel would let both stay checked.
    ''' </summary>
    Friend WithEvents RadCheck2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadCheck1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label18 As System.Windows.Forms.Label
    ''' <summary>
    ''' A MaskedTextBox's Text may include literal mask characters and prompt characters, depending
    ''' on TextMaskFormat. MaskCompleted is false while required positions are empty, so the text
    ''' should be checked or parsed with TryParse before being converted to a Date.
    ''' </summary>
    Friend WithEvents TxtToDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TxtFromDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    ''' <summary>
    ''' A check-box column's cell value stays at its pre-edit state until the cell leaves edit mode
    ''' or CommitEdit is called. Code that reacts to a tick immediately has to commit first, for
    ''' example from CurrentCellDirtyStateChanged.
    ''' </summary>
    Friend WithEvents chk As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn25 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column25 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column26 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PanelSmsType As System.Windows.Forms.Panel
    Friend WithEvents RadSO As System.Windows.Forms.RadioButton
    Friend WithEvents RadMSG As System.Windows.Forms.RadioButton
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents PanSpecialsms As System.Windows.Forms.GroupBox
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A PictureBox does not own its Image, so replacing or clearing the image leaves disposal of
    ''' the previous bitmap to the code that created it.
    ''' </summary>
    Friend WithEvents Image4 As System.Windows.Forms.PictureBox
    Friend WithEvents Image5 As System.Windows.Forms.PictureBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.GroupBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' A combo-box column cell whose value is not among the column's Items or DataSource values
    ''' raises the grid's DataError event when it is displayed. Values loaded from storage must
    ''' match one of the list entries.
    ''' </summary>
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column24 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents SenderName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EntityId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TemplateId As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' These three fields start at 0, which is also a valid row, column or position index. A value
    ''' of 0 therefore cannot mean "not yet set" without a separate flag.
    ''' </summary>
    Dim curRow, curCol, curPos As Integer
    ''' <summary>
    ''' Until they are assigned, both dates hold Date.MinValue, so comparing them or using them as a
    ''' range before assignment gives a range starting at the smallest representable date.
    ''' </summary>
    Dim fDatejk, tDatejk As Date

    ''' <summary>
    ''' These strings start as Nothing, not as an empty string. VB's = "" comparison treats Nothing
    ''' as equal to an empty string, but calling a member such as Length or Trim on it throws
    ''' NullReferenceException.
    ''' </summary>
    Dim senderNamedrgCell As String
    Dim EntityIddrgCell As String
    Dim TemplateIddrgCell As String
    ''' <summary>
    ''' The value equals the Win32 window-class style flag of the same name. It has an effect only
    ''' if it is OR-ed into a window's class style, for example through CreateParams.ClassStyle when
    ''' the window handle is created.
    ''' </summary>
    Private Const CS_DROPSHADOW As Integer = &H20000
End Class
