' Declares the fields of a Windows Forms order window: its designer-created controls, Win32 hotkey
' imports and message constants, and a few values of form-level state. The report library it
' imports depends on the LOCAL_REPORT compile constant. When it is 0 the PmsEssReportDll namespace
' is imported, and for any other value PMSReportWEb is imported instead, so code using report
' types compiles against whichever one the build selects. The controls mix managed WinForms types
' with ActiveX wrappers and VB6 compatibility arrays, so both interop assemblies must be
' referenced for the class to build. The hotkey declarations are meant to be used as a pair: a
' window handle and id passed to RegisterHotKey must later be passed to UnregisterHotKey.
#If LOCAL_REPORT = 0 Then
Imports PmsEssReportDll
#Else
Imports PMSReportWEb
#End If
Imports System.Data.OleDb
Imports AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
Imports System.Runtime.InteropServices
Imports System.Net.Http
Imports Newtonsoft.Json

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class SK_FrmOrder
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Public rather than Friend, so code outside the assembly can reach this ToolTip; every other
    ''' control field here is Friend WithEvents.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Every control below is declared WithEvents, which lets methods bind to its events through a
    ''' Handles clause. Reassigning one of these fields moves those bindings to the new instance and
    ''' drops them from the old one.
    ''' </summary>
    Friend WithEvents txtQty As System.Windows.Forms.TextBox
    Friend WithEvents chkPrdFilter As System.Windows.Forms.CheckBox
    Friend WithEvents txtThrough As System.Windows.Forms.TextBox
    Friend WithEvents txtLrNo As System.Windows.Forms.TextBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents lblLogo As System.Windows.Forms.Label
    Friend WithEvents Shape2 As System.Windows.Forms.Label
    ''' <summary>
    ''' Panels and GroupBoxes in this list act as containers; a control's visibility and position
    ''' depend on the container it was added to, not on where its field appears in this list.
    ''' </summary>
    Friend WithEvents asFrameF2 As System.Windows.Forms.Panel
    Friend WithEvents Command10 As System.Windows.Forms.Button
    Friend WithEvents MaskEdBox5 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MaskEdBox6 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents _lblPrdNameaa_3 As System.Windows.Forms.Label
    Friend WithEvents _lblPrdName_2 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents framePrvOrd As System.Windows.Forms.Panel
    Friend WithEvents chkAutoCompare As System.Windows.Forms.CheckBox
    Friend WithEvents Text16 As System.Windows.Forms.TextBox
    Friend WithEvents Check11 As System.Windows.Forms.CheckBox
    Friend WithEvents Frame7 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Command7 As System.Windows.Forms.Button
    Friend WithEvents Text13 As System.Windows.Forms.TextBox
    Friend WithEvents Text12 As System.Windows.Forms.TextBox
    Friend WithEvents Text9 As System.Windows.Forms.TextBox
    Friend WithEvents Text6 As System.Windows.Forms.TextBox
    Friend WithEvents Text5 As System.Windows.Forms.TextBox
    Friend WithEvents Check2 As System.Windows.Forms.CheckBox
    Friend WithEvents Check1 As System.Windows.Forms.CheckBox
    Friend WithEvents Text2 As System.Windows.Forms.TextBox
    Friend WithEvents Text1 As System.Windows.Forms.TextBox
    Friend WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
    ''' <summary>
    ''' These AxDTPicker fields wrap an ActiveX date picker, not the managed DateTimePicker used
    ''' further down. They need the ActiveX control registered on the machine, and they expose their
    ''' value through the ActiveX interface.
    ''' </summary>
    Friend WithEvents _DTPicker1_0 As AxMSComCtl2.AxDTPicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents Check7 As System.Windows.Forms.CheckBox
    Friend WithEvents _DTPicker1_3 As AxMSComCtl2.AxDTPicker
    Friend WithEvents _DTPicker1_1 As AxMSComCtl2.AxDTPicker
    Friend WithEvents _DTPicker1_2 As AxMSComCtl2.AxDTPicker
    Friend WithEvents Option8 As System.Windows.Forms.RadioButton
    Friend WithEvents Option7 As System.Windows.Forms.RadioButton
    Friend WithEvents Option6 As System.Windows.Forms.RadioButton
    Friend WithEvents Option5 As System.Windows.Forms.RadioButton
    Friend WithEvents Option4 As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Frame4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtOtherAdj As System.Windows.Forms.TextBox
    Friend WithEvents txtGross As System.Windows.Forms.TextBox
    Friend WithEvents txtPrdDis As System.Windows.Forms.TextBox
    Friend WithEvents txtProdTAx As System.Windows.Forms.TextBox
    Friend WithEvents Command8 As System.Windows.Forms.Button
    Friend WithEvents txtGrossAmt As System.Windows.Forms.TextBox
    Friend WithEvents Check10 As System.Windows.Forms.CheckBox
    Friend WithEvents Check9 As System.Windows.Forms.CheckBox
    Friend WithEvents Command6 As System.Windows.Forms.Button
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler may touch the controls
    ''' here directly, but a long handler will freeze the window.
    ''' </summary>
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Image2 As System.Windows.Forms.PictureBox
    Friend WithEvents Image1 As System.Windows.Forms.PictureBox
    Friend WithEvents Frame12 As System.Windows.Forms.GroupBox
    Friend WithEvents Text21 As System.Windows.Forms.TextBox
    Friend WithEvents Text18 As System.Windows.Forms.TextBox
    Friend WithEvents Picture2 As System.Windows.Forms.Panel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Frame16 As System.Windows.Forms.GroupBox
    Friend WithEvents Text7 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Frame6 As System.Windows.Forms.GroupBox
    Friend WithEvents txtTmp As System.Windows.Forms.TextBox
    Friend WithEvents Command4 As System.Windows.Forms.Button
    Friend WithEvents Text8 As System.Windows.Forms.TextBox
    Friend WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents Command3 As System.Windows.Forms.Button
    Friend WithEvents Frame5 As System.Windows.Forms.GroupBox
    Friend WithEvents MaskEdBox7 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents _DTPicker1_4 As AxMSComCtl2.AxDTPicker
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblinvno As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    ''' <summary>
    ''' A LabelArray groups labels under integer indexes so that one handler can serve every member
    ''' and tell them apart by index. Labels named with a trailing underscore and number, such as
    ''' _lblPrdName_2, follow the naming pattern these arrays use for their members.
    ''' </summary>
    Friend WithEvents lblPrdName As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Friend WithEvents lblPrdNameaa As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFooter As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtHeader As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The grid columns c1 to c7 are declared as separate fields so that code can refer to a column
    ''' by field as well as by index. Changing the column order in the designer changes the indexes
    ''' but not these references.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents c1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents c2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents c3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents c4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents c5 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Button columns do not raise Click on a control. A press is reported through the grid's
    ''' CellContentClick or CellClick events, with the column and row index in the event arguments.
    ''' </summary>
    Friend WithEvents c6 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents c7 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Command5 As System.Windows.Forms.Button
    Friend WithEvents chkBySale As System.Windows.Forms.CheckBox
    Friend WithEvents Text15 As System.Windows.Forms.TextBox
    Friend WithEvents Check8 As System.Windows.Forms.CheckBox
    Friend WithEvents Text14 As System.Windows.Forms.TextBox
    Friend WithEvents Check6 As System.Windows.Forms.CheckBox
    Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblOrderLevel As System.Windows.Forms.Label
    Friend WithEvents TextOrderLevel As System.Windows.Forms.TextBox
    Friend WithEvents TextOrderLevelNo As System.Windows.Forms.TextBox
    Friend WithEvents ListOrderLevel As System.Windows.Forms.ListBox
    Friend WithEvents Command9 As System.Windows.Forms.Button
    Friend WithEvents Text11 As System.Windows.Forms.TextBox
    Friend WithEvents List1 As System.Windows.Forms.ListBox
    Friend WithEvents Text10 As System.Windows.Forms.TextBox
    Friend WithEvents Check5 As System.Windows.Forms.CheckBox
    Friend WithEvents Check4 As System.Windows.Forms.CheckBox
    Friend WithEvents Check3 As System.Windows.Forms.CheckBox
    Friend WithEvents Picture1 As System.Windows.Forms.Panel
    Friend WithEvents Text4 As System.Windows.Forms.TextBox
    Friend WithEvents Text3 As System.Windows.Forms.TextBox
    Friend WithEvents MaskEdBox2 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents MaskEdBox3 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MaskEdBox4 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents rbLoadSheetAll As System.Windows.Forms.RadioButton
    Friend WithEvents rbLoadSheetBySalesMan As System.Windows.Forms.RadioButton
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents maskEdLoadFrom As System.Windows.Forms.MaskedTextBox
    Friend WithEvents maskEdLoadTo As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label53 As System.Windows.Forms.Label
    ''' <summary>
    ''' dc1 to dc8 are typed columns of another grid. Like c1 to c7, they can be reached by field
    ''' name instead of by position.
    ''' </summary>
    Friend WithEvents dc1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dc2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dc3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dc4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dc5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dc6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dc7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dc8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Checkbox cells commit their value only when the cell leaves edit mode or the edit is
    ''' committed explicitly, so reading the cell value straight after a click can return the
    ''' previous state.
    ''' </summary>
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' These are managed DateTimePickers, alongside the ActiveX _DTPicker1 fields and the
    ''' MaskedTextBox date entries. Each type exposes its date through a different member, so code
    ''' moving a date between them must convert it.
    ''' </summary>
    Friend WithEvents dtpLoadFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpLoadTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Command14 As System.Windows.Forms.Button
    Friend WithEvents txtSalesPer As System.Windows.Forms.TextBox
    Friend WithEvents txtSPNo As System.Windows.Forms.TextBox
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Frame9 As System.Windows.Forms.Panel
    Friend WithEvents rbPurNetRate As System.Windows.Forms.RadioButton
#End Region
#Region "MESSAGE_FILTER"
    ''' <summary>
    ''' Registers a system-wide key combination for a window, identified by an application-chosen
    ''' id. The call returns False if the combination is already registered, so a failed
    ''' registration leaves the key inactive without raising an exception.
    ''' </summary>
    Private Declare Function RegisterHotKey Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal id As Integer, ByVal fsModifiers As Integer, ByVal vk As Integer) As Boolean
    ''' <summary>
    ''' Must be called with the same window handle and id as the registration, or the hotkey stays
    ''' registered. A handle recreated after registration no longer matches.
    ''' </summary>
    Private Declare Function UnregisterHotKey Lib "user32.dll" (ByVal hWnd As System.IntPtr, ByVal id As Integer) As Boolean
    ''' <summary>
    ''' Windows posts this message to the registering window when the hotkey is pressed. Its wParam
    ''' holds the id given at registration, which is how a handler tells one hotkey from another.
    ''' </summary>
    Private Const WM_HOTKEY As Integer = &H312
    ''' <summary>
    ''' Modifier flag for the Ctrl key. Flags are combined with Or, so Ctrl plus Shift would be this
    ''' value Or the Shift flag.
    ''' </summary>
    Private Const MOD_CONTROL As Integer = &H2
    ''' <summary>
    ''' Id passed to RegisterHotKey and UnregisterHotKey and compared against wParam of WM_HOTKEY.
    ''' The same value must be used at all three points for the hotkey to be recognised and later
    ''' released.
    ''' </summary>
    Private Const HOTKEY_PREVIOUS_ORDER_HISTORY As Integer = 240720
#End Region
    ''' <summary>
    ''' A Boolean and a Point stored on the form, so their values persist between separate event
    ''' calls instead of being lost when one handler returns. The Boolean starts as False and the
    ''' Point starts at (0, 0).
    ''' </summary>
    Private mPreviousOrderFrameDragging As Boolean
    Private mPreviousOrderFrameDragOffset As System.Drawing.Point
    ''' <summary>
    ''' A Dim at class level is Private to this class. The Integer starts at 0 for each new instance
    ''' of the form.
    ''' </summary>
    Dim KCount As Integer
    ''' <summary>
    ''' Private per-instance flag that starts as False, so any behaviour tied to it is off until
    ''' code sets it.
    ''' </summary>
    Dim ShowSalesPerBill As Boolean
    ''' <summary>
    ''' Declared Public, so other forms can read or set it on an instance. It is an Integer, not a
    ''' Boolean, and starts at 0, so code testing it should compare it with numbers rather than rely
    ''' on True and False.
    ''' </summary>
    Public includeToutInSaleTrend As Integer
#Region "Drag previous order"
    ''' <summary>
    ''' 0x10 is the standard Windows close message. The S suffix makes the literal a Short, which
    ''' widens without loss to the Integer type of the constant.
    ''' </summary>
    Private Const WM_CLOSE As Integer = &H10S
#End Region
End Class
