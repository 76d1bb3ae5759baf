<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class kfrmToolBar
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
        InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents ImageList1 As System.Windows.Forms.ImageList
	Public WithEvents _Toolbar1_Button1_ButtonMenu1 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button1_ButtonMenu2 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button1_ButtonMenu3 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button1_ButtonMenu4 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button1 As System.Windows.Forms.ToolStripDropDownButton
	Public WithEvents _Toolbar1_Button2_ButtonMenu1 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button2_ButtonMenu2 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button2 As System.Windows.Forms.ToolStripDropDownButton
	Public WithEvents _Toolbar1_Button3_ButtonMenu1 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button3_ButtonMenu2 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button3_ButtonMenu3 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button3_ButtonMenu4 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button3_ButtonMenu5 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button3_ButtonMenu6 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button3 As System.Windows.Forms.ToolStripDropDownButton
	Public WithEvents _Toolbar1_Button4_ButtonMenu1 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button4_ButtonMenu2 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button4 As System.Windows.Forms.ToolStripDropDownButton
	Public WithEvents _Toolbar1_Button5_ButtonMenu1 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button5_ButtonMenu2 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button5_ButtonMenu3 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button5_ButtonMenu4 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button5 As System.Windows.Forms.ToolStripDropDownButton
	Public WithEvents _Toolbar1_Button6_ButtonMenu1 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button6_ButtonMenu2 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button6_ButtonMenu3 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button6 As System.Windows.Forms.ToolStripDropDownButton
	Public WithEvents _Toolbar1_Button7 As System.Windows.Forms.ToolStripButton
	Public WithEvents _Toolbar1_Button8_ButtonMenu1 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button8_ButtonMenu2 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button8_ButtonMenu3 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button8_ButtonMenu4 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents _Toolbar1_Button8_ButtonMenu5 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button8_ButtonMenu6 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button8 As System.Windows.Forms.ToolStripDropDownButton
	Public WithEvents _Toolbar1_Button9 As System.Windows.Forms.ToolStripButton
	Public WithEvents Toolbar1 As System.Windows.Forms.ToolStrip
    Public WithEvents irow As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents icol As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents rrow As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents rcol As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents grid As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents stotal As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ctotal As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents subtotal As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents fsumr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents fsumc As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents fmaxr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents fmaxc As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents fminr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents fminc As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents function_Renamed As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents sortasc As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents sortdesc As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents sort As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents excel As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents word As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents html As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pdf As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents export As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents find As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents findnext As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents search As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents chart As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents close_Renamed As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupop As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(kfrmToolBar))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Toolbar1 = New System.Windows.Forms.ToolStrip()
        Me._Toolbar1_Button1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me._Toolbar1_Button1_ButtonMenu1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button1_ButtonMenu2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button1_ButtonMenu3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button1_ButtonMenu4 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button2 = New System.Windows.Forms.ToolStripDropDownButton()
        Me._Toolbar1_Button2_ButtonMenu1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button2_ButtonMenu2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button3 = New System.Windows.Forms.ToolStripDropDownButton()
        Me._Toolbar1_Button3_ButtonMenu1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button3_ButtonMenu2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button3_ButtonMenu3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button3_ButtonMenu4 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button3_ButtonMenu5 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button3_ButtonMenu6 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button4 = New System.Windows.Forms.ToolStripDropDownButton()
        Me._Toolbar1_Button4_ButtonMenu1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button4_ButtonMenu2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button5 = New System.Windows.Forms.ToolStripDropDownButton()
        Me._Toolbar1_Button5_ButtonMenu1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button5_ButtonMenu2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button5_ButtonMenu3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button5_ButtonMenu4 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button6 = New System.Windows.Forms.ToolStripDropDownButton()
        Me._Toolbar1_Button6_ButtonMenu1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button6_ButtonMenu2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button6_ButtonMenu3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button7 = New System.Windows.Forms.ToolStripButton()
        Me._Toolbar1_Button8 = New System.Windows.Forms.ToolStripDropDownButton()
        Me._Toolbar1_Button8_ButtonMenu1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button8_ButtonMenu2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button8_ButtonMenu3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button8_ButtonMenu4 = New System.Windows.Forms.ToolStripSeparator()
        Me._Toolbar1_Button8_ButtonMenu5 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button8_ButtonMenu6 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button9 = New System.Windows.Forms.ToolStripButton()
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.mnupop = New System.Windows.Forms.ToolStripMenuItem()
        Me.grid = New System.Windows.Forms.ToolStripMenuItem()
        Me.irow = New System.Windows.Forms.ToolStripMenuItem()
        Me.icol = New System.Windows.Forms.ToolStripMenuItem()
        Me.rrow = New System.Windows.Forms.ToolStripMenuItem()
        Me.rcol = New System.Windows.Forms.ToolStripMenuItem()
        Me.subtotal = New System.Windows.Forms.ToolStripMenuItem()
        Me.stotal = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctotal = New System.Windows.Forms.ToolStripMenuItem()
        Me.function_Renamed = New System.Windows.Forms.ToolStripMenuItem()
        Me.fsumr = New System.Windows.Forms.ToolStripMenuItem()
        Me.fsumc = New System.Windows.Forms.ToolStripMenuItem()
        Me.fmaxr = New System.Windows.Forms.ToolStripMenuItem()
        Me.fmaxc = New System.Windows.Forms.ToolStripMenuItem()
        Me.fminr = New System.Windows.Forms.ToolStripMenuItem()
        Me.fminc = New System.Windows.Forms.ToolStripMenuItem()
        Me.sort = New System.Windows.Forms.ToolStripMenuItem()
        Me.sortasc = New System.Windows.Forms.ToolStripMenuItem()
        Me.sortdesc = New System.Windows.Forms.ToolStripMenuItem()
        Me.export = New System.Windows.Forms.ToolStripMenuItem()
        Me.excel = New System.Windows.Forms.ToolStripMenuItem()
        Me.word = New System.Windows.Forms.ToolStripMenuItem()
        Me.html = New System.Windows.Forms.ToolStripMenuItem()
        Me.pdf = New System.Windows.Forms.ToolStripMenuItem()
        Me.search = New System.Windows.Forms.ToolStripMenuItem()
        Me.find = New System.Windows.Forms.ToolStripMenuItem()
        Me.findnext = New System.Windows.Forms.ToolStripMenuItem()
        Me.chart = New System.Windows.Forms.ToolStripMenuItem()
        Me.close_Renamed = New System.Windows.Forms.ToolStripMenuItem()
        Me.KGrid = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Toolbar1.SuspendLayout()
        Me.MainMenu1.SuspendLayout()
        CType(Me.KGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        ' The form's resources hold no images: 15 blank placeholders take the keys below.
        If Me.ImageList1.Images.Count = 0 Then Me.ImageList1.Images.AddStrip(New System.Drawing.Bitmap(240, 16))
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "")
        Me.ImageList1.Images.SetKeyName(8, "")
        Me.ImageList1.Images.SetKeyName(9, "")
        Me.ImageList1.Images.SetKeyName(10, "")
        Me.ImageList1.Images.SetKeyName(11, "")
        Me.ImageList1.Images.SetKeyName(12, "")
        Me.ImageList1.Images.SetKeyName(13, "")
        Me.ImageList1.Images.SetKeyName(14, "")
        '
        'Toolbar1
        '
        Me.Toolbar1.Dock = System.Windows.Forms.DockStyle.None
        Me.Toolbar1.ImageList = Me.ImageList1
        Me.Toolbar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Toolbar1_Button1, Me._Toolbar1_Button2, Me._Toolbar1_Button3, Me._Toolbar1_Button4, Me._Toolbar1_Button5, Me._Toolbar1_Button6, Me._Toolbar1_Button7, Me._Toolbar1_Button8, Me._Toolbar1_Button9})
        Me.Toolbar1.Location = New System.Drawing.Point(0, 1)
        Me.Toolbar1.Name = "Toolbar1"
        Me.Toolbar1.Size = New System.Drawing.Size(683, 38)
        Me.Toolbar1.TabIndex = 0
        '
        '_Toolbar1_Button1
        '
        Me._Toolbar1_Button1.AutoSize = False
        Me._Toolbar1_Button1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Toolbar1_Button1_ButtonMenu1, Me._Toolbar1_Button1_ButtonMenu2, Me._Toolbar1_Button1_ButtonMenu3, Me._Toolbar1_Button1_ButtonMenu4})
        Me._Toolbar1_Button1.ImageIndex = 0
        Me._Toolbar1_Button1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._Toolbar1_Button1.Name = "_Toolbar1_Button1"
        Me._Toolbar1_Button1.Size = New System.Drawing.Size(74, 35)
        Me._Toolbar1_Button1.Text = "Grid"
        Me._Toolbar1_Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        '_Toolbar1_Button1_ButtonMenu1
        '
        Me._Toolbar1_Button1_ButtonMenu1.Name = "_Toolbar1_Button1_ButtonMenu1"
        Me._Toolbar1_Button1_ButtonMenu1.Size = New System.Drawing.Size(143, 22)
        Me._Toolbar1_Button1_ButtonMenu1.Tag = "irow"
        Me._Toolbar1_Button1_ButtonMenu1.Text = "Insert Row"
        '
        '_Toolbar1_Button1_ButtonMenu2
        '
        Me._Toolbar1_Button1_ButtonMenu2.Name = "_Toolbar1_Button1_ButtonMenu2"
        Me._Toolbar1_Button1_ButtonMenu2.Size = New System.Drawing.Size(143, 22)
        Me._Toolbar1_Button1_ButtonMenu2.Tag = "icol"
        Me._Toolbar1_Button1_ButtonMenu2.Text = "Insert Col"
        '
        '_Toolbar1_Button1_ButtonMenu3
        '
        Me._Toolbar1_Button1_ButtonMenu3.Name = "_Toolbar1_Button1_ButtonMenu3"
        Me._Toolbar1_Button1_ButtonMenu3.Size = New System.Drawing.Size(143, 22)
        Me._Toolbar1_Button1_ButtonMenu3.Tag = "rrow"
        Me._Toolbar1_Button1_ButtonMenu3.Text = "Remove Row"
        '
        '_Toolbar1_Button1_ButtonMenu4
        '
        Me._Toolbar1_Button1_ButtonMenu4.Name = "_Toolbar1_Button1_ButtonMenu4"
        Me._Toolbar1_Button1_ButtonMenu4.Size = New System.Drawing.Size(143, 22)
        Me._Toolbar1_Button1_ButtonMenu4.Tag = "rcol"
        Me._Toolbar1_Button1_ButtonMenu4.Text = "Remove Col"
        '
        '_Toolbar1_Button2
        '
        Me._Toolbar1_Button2.AutoSize = False
        Me._Toolbar1_Button2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Toolbar1_Button2_ButtonMenu1, Me._Toolbar1_Button2_ButtonMenu2})
        Me._Toolbar1_Button2.ImageIndex = 1
        Me._Toolbar1_Button2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._Toolbar1_Button2.Name = "_Toolbar1_Button2"
        Me._Toolbar1_Button2.Size = New System.Drawing.Size(74, 35)
        Me._Toolbar1_Button2.Text = "S.Total"
        Me._Toolbar1_Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        '_Toolbar1_Button2_ButtonMenu1
        '
        Me._Toolbar1_Button2_ButtonMenu1.Name = "_Toolbar1_Button2_ButtonMenu1"
        Me._Toolbar1_Button2_ButtonMenu1.Size = New System.Drawing.Size(154, 22)
        Me._Toolbar1_Button2_ButtonMenu1.Tag = "stotal"
        Me._Toolbar1_Button2_ButtonMenu1.Text = "Sub Total"
        '
        '_Toolbar1_Button2_ButtonMenu2
        '
        Me._Toolbar1_Button2_ButtonMenu2.Name = "_Toolbar1_Button2_ButtonMenu2"
        Me._Toolbar1_Button2_ButtonMenu2.Size = New System.Drawing.Size(154, 22)
        Me._Toolbar1_Button2_ButtonMenu2.Tag = "ctotal"
        Me._Toolbar1_Button2_ButtonMenu2.Text = "Clear Sub Total"
        '
        '_Toolbar1_Button3
        '
        Me._Toolbar1_Button3.AutoSize = False
        Me._Toolbar1_Button3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Toolbar1_Button3_ButtonMenu1, Me._Toolbar1_Button3_ButtonMenu2, Me._Toolbar1_Button3_ButtonMenu3, Me._Toolbar1_Button3_ButtonMenu4, Me._Toolbar1_Button3_ButtonMenu5, Me._Toolbar1_Button3_ButtonMenu6})
        Me._Toolbar1_Button3.ImageIndex = 2
        Me._Toolbar1_Button3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._Toolbar1_Button3.Name = "_Toolbar1_Button3"
        Me._Toolbar1_Button3.Size = New System.Drawing.Size(74, 35)
        Me._Toolbar1_Button3.Text = " Function "
        Me._Toolbar1_Button3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        '_Toolbar1_Button3_ButtonMenu1
        '
        Me._Toolbar1_Button3_ButtonMenu1.Name = "_Toolbar1_Button3_ButtonMenu1"
        Me._Toolbar1_Button3_ButtonMenu1.Size = New System.Drawing.Size(150, 22)
        Me._Toolbar1_Button3_ButtonMenu1.Tag = "fsumr"
        Me._Toolbar1_Button3_ButtonMenu1.Text = "SUM(Row)"
        '
        '_Toolbar1_Button3_ButtonMenu2
        '
        Me._Toolbar1_Button3_ButtonMenu2.Name = "_Toolbar1_Button3_ButtonMenu2"
        Me._Toolbar1_Button3_ButtonMenu2.Size = New System.Drawing.Size(150, 22)
        Me._Toolbar1_Button3_ButtonMenu2.Tag = "fsumc"
        Me._Toolbar1_Button3_ButtonMenu2.Text = "SUM(Column)"
        '
        '_Toolbar1_Button3_ButtonMenu3
        '
        Me._Toolbar1_Button3_ButtonMenu3.Name = "_Toolbar1_Button3_ButtonMenu3"
        Me._Toolbar1_Button3_ButtonMenu3.Size = New System.Drawing.Size(150, 22)
        Me._Toolbar1_Button3_ButtonMenu3.Tag = "fmaxr"
        Me._Toolbar1_Button3_ButtonMenu3.Text = "Max(Row)"
        '
        '_Toolbar1_Button3_ButtonMenu4
        '
        Me._Toolbar1_Button3_ButtonMenu4.Name = "_Toolbar1_Button3_ButtonMenu4"
        Me._Toolbar1_Button3_ButtonMenu4.Size = New System.Drawing.Size(150, 22)
        Me._Toolbar1_Button3_ButtonMenu4.Tag = "fmaxc"
        Me._Toolbar1_Button3_ButtonMenu4.Text = "Max(Column)"
        '
        '_Toolbar1_Button3_ButtonMenu5
        '
        Me._Toolbar1_Button3_ButtonMenu5.Name = "_Toolbar1_Button3_ButtonMenu5"
        Me._Toolbar1_Button3_ButtonMenu5.Size = New System.Drawing.Size(150, 22)
        Me._Toolbar1_Button3_ButtonMenu5.Tag = "fminr"
        Me._Toolbar1_Button3_ButtonMenu5.Text = "Min(Row)"
        '
        '_Toolbar1_Button3_ButtonMenu6
        '
        Me._Toolbar1_Button3_ButtonMenu6.Name = "_Toolbar1_Button3_ButtonMenu6"
        Me._Toolbar1_Button3_ButtonMenu6.Size = New System.Drawing.Size(150, 22)
        Me._Toolbar1_Button3_ButtonMenu6.Tag = "fminc"
        Me._Toolbar1_Button3_ButtonMenu6.Text = "Min(Column)"
        '
        '_Toolbar1_Button4
        '
        Me._Toolbar1_Button4.AutoSize = False
        Me._Toolbar1_Button4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Toolbar1_Button4_ButtonMenu1, Me._Toolbar1_Button4_ButtonMenu2})
        Me._Toolbar1_Button4.ImageIndex = 3
        Me._Toolbar1_Button4.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._Toolbar1_Button4.Name = "_Toolbar1_Button4"
        Me._Toolbar1_Button4.Size = New System.Drawing.Size(74, 35)
        Me._Toolbar1_Button4.Text = "Sort"
        Me._Toolbar1_Button4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        '_Toolbar1_Button4_ButtonMenu1
        '
        Me._Toolbar1_Button4_ButtonMenu1.Name = "_Toolbar1_Button4_ButtonMenu1"
        Me._Toolbar1_Button4_ButtonMenu1.Size = New System.Drawing.Size(136, 22)
        Me._Toolbar1_Button4_ButtonMenu1.Tag = "sortasc"
        Me._Toolbar1_Button4_ButtonMenu1.Text = "Ascending"
        '
        '_Toolbar1_Button4_ButtonMenu2
        '
        Me._Toolbar1_Button4_ButtonMenu2.Name = "_Toolbar1_Button4_ButtonMenu2"
        Me._Toolbar1_Button4_ButtonMenu2.Size = New System.Drawing.Size(136, 22)
        Me._Toolbar1_Button4_ButtonMenu2.Tag = "sortdesc"
        Me._Toolbar1_Button4_ButtonMenu2.Text = "Descending"
        '
        '_Toolbar1_Button5
        '
        Me._Toolbar1_Button5.AutoSize = False
        Me._Toolbar1_Button5.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Toolbar1_Button5_ButtonMenu1, Me._Toolbar1_Button5_ButtonMenu2, Me._Toolbar1_Button5_ButtonMenu3, Me._Toolbar1_Button5_ButtonMenu4})
        Me._Toolbar1_Button5.ImageIndex = 4
        Me._Toolbar1_Button5.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._Toolbar1_Button5.Name = "_Toolbar1_Button5"
        Me._Toolbar1_Button5.Size = New System.Drawing.Size(74, 35)
        Me._Toolbar1_Button5.Text = "Export"
        Me._Toolbar1_Button5.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        '_Toolbar1_Button5_ButtonMenu1
        '
        Me._Toolbar1_Button5_ButtonMenu1.Name = "_Toolbar1_Button5_ButtonMenu1"
        Me._Toolbar1_Button5_ButtonMenu1.Size = New System.Drawing.Size(124, 22)
        Me._Toolbar1_Button5_ButtonMenu1.Tag = "excel"
        Me._Toolbar1_Button5_ButtonMenu1.Text = "To Excel"
        '
        '_Toolbar1_Button5_ButtonMenu2
        '
        Me._Toolbar1_Button5_ButtonMenu2.Name = "_Toolbar1_Button5_ButtonMenu2"
        Me._Toolbar1_Button5_ButtonMenu2.Size = New System.Drawing.Size(124, 22)
        Me._Toolbar1_Button5_ButtonMenu2.Tag = "word"
        Me._Toolbar1_Button5_ButtonMenu2.Text = "To Word"
        '
        '_Toolbar1_Button5_ButtonMenu3
        '
        Me._Toolbar1_Button5_ButtonMenu3.Name = "_Toolbar1_Button5_ButtonMenu3"
        Me._Toolbar1_Button5_ButtonMenu3.Size = New System.Drawing.Size(124, 22)
        Me._Toolbar1_Button5_ButtonMenu3.Tag = "html"
        Me._Toolbar1_Button5_ButtonMenu3.Text = "To HTML"
        '
        '_Toolbar1_Button5_ButtonMenu4
        '
        Me._Toolbar1_Button5_ButtonMenu4.Name = "_Toolbar1_Button5_ButtonMenu4"
        Me._Toolbar1_Button5_ButtonMenu4.Size = New System.Drawing.Size(124, 22)
        Me._Toolbar1_Button5_ButtonMenu4.Tag = "pdf"
        Me._Toolbar1_Button5_ButtonMenu4.Text = "To PDF"
        '
        '_Toolbar1_Button6
        '
        Me._Toolbar1_Button6.AutoSize = False
        Me._Toolbar1_Button6.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Toolbar1_Button6_ButtonMenu1, Me._Toolbar1_Button6_ButtonMenu2, Me._Toolbar1_Button6_ButtonMenu3})
        Me._Toolbar1_Button6.ImageIndex = 5
        Me._Toolbar1_Button6.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._Toolbar1_Button6.Name = "_Toolbar1_Button6"
        Me._Toolbar1_Button6.Size = New System.Drawing.Size(74, 35)
        Me._Toolbar1_Button6.Text = "Search"
        Me._Toolbar1_Button6.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        '_Toolbar1_Button6_ButtonMenu1
        '
        Me._Toolbar1_Button6_ButtonMenu1.Name = "_Toolbar1_Button6_ButtonMenu1"
        Me._Toolbar1_Button6_ButtonMenu1.Size = New System.Drawing.Size(115, 22)
        Me._Toolbar1_Button6_ButtonMenu1.Tag = "find"
        Me._Toolbar1_Button6_ButtonMenu1.Text = "Find"
        '
        '_Toolbar1_Button6_ButtonMenu2
        '
        Me._Toolbar1_Button6_ButtonMenu2.Name = "_Toolbar1_Button6_ButtonMenu2"
        Me._Toolbar1_Button6_ButtonMenu2.Size = New System.Drawing.Size(115, 22)
        Me._Toolbar1_Button6_ButtonMenu2.Tag = "findnext"
        Me._Toolbar1_Button6_ButtonMenu2.Text = "Replace"
        '
        '_Toolbar1_Button6_ButtonMenu3
        '
        Me._Toolbar1_Button6_ButtonMenu3.Name = "_Toolbar1_Button6_ButtonMenu3"
        Me._Toolbar1_Button6_ButtonMenu3.Size = New System.Drawing.Size(115, 22)
        Me._Toolbar1_Button6_ButtonMenu3.Tag = "replace"
        Me._Toolbar1_Button6_ButtonMenu3.Text = "Replace"
        Me._Toolbar1_Button6_ButtonMenu3.Visible = False
        '
        '_Toolbar1_Button7
        '
        Me._Toolbar1_Button7.AutoSize = False
        Me._Toolbar1_Button7.ImageIndex = 6
        Me._Toolbar1_Button7.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._Toolbar1_Button7.Name = "_Toolbar1_Button7"
        Me._Toolbar1_Button7.Size = New System.Drawing.Size(61, 35)
        Me._Toolbar1_Button7.Text = "Chart"
        Me._Toolbar1_Button7.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        '_Toolbar1_Button8
        '
        Me._Toolbar1_Button8.AutoSize = False
        Me._Toolbar1_Button8.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Toolbar1_Button8_ButtonMenu1, Me._Toolbar1_Button8_ButtonMenu2, Me._Toolbar1_Button8_ButtonMenu3, Me._Toolbar1_Button8_ButtonMenu4, Me._Toolbar1_Button8_ButtonMenu5, Me._Toolbar1_Button8_ButtonMenu6})
        Me._Toolbar1_Button8.ImageIndex = 7
        Me._Toolbar1_Button8.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._Toolbar1_Button8.Name = "_Toolbar1_Button8"
        Me._Toolbar1_Button8.Size = New System.Drawing.Size(74, 35)
        Me._Toolbar1_Button8.Text = "Window"
        Me._Toolbar1_Button8.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        '_Toolbar1_Button8_ButtonMenu1
        '
        Me._Toolbar1_Button8_ButtonMenu1.Name = "_Toolbar1_Button8_ButtonMenu1"
        Me._Toolbar1_Button8_ButtonMenu1.Size = New System.Drawing.Size(184, 22)
        Me._Toolbar1_Button8_ButtonMenu1.Tag = "EditGrid"
        Me._Toolbar1_Button8_ButtonMenu1.Text = "Editable"
        '
        '_Toolbar1_Button8_ButtonMenu2
        '
        Me._Toolbar1_Button8_ButtonMenu2.Name = "_Toolbar1_Button8_ButtonMenu2"
        Me._Toolbar1_Button8_ButtonMenu2.Size = New System.Drawing.Size(184, 22)
        Me._Toolbar1_Button8_ButtonMenu2.Tag = "SplitGrid"
        Me._Toolbar1_Button8_ButtonMenu2.Text = "Split"
        Me._Toolbar1_Button8_ButtonMenu2.Visible = False
        '
        '_Toolbar1_Button8_ButtonMenu3
        '
        Me._Toolbar1_Button8_ButtonMenu3.Name = "_Toolbar1_Button8_ButtonMenu3"
        Me._Toolbar1_Button8_ButtonMenu3.Size = New System.Drawing.Size(184, 22)
        Me._Toolbar1_Button8_ButtonMenu3.Tag = "FreezeGrid"
        Me._Toolbar1_Button8_ButtonMenu3.Text = "Freeze"
        '
        '_Toolbar1_Button8_ButtonMenu4
        '
        Me._Toolbar1_Button8_ButtonMenu4.Name = "_Toolbar1_Button8_ButtonMenu4"
        Me._Toolbar1_Button8_ButtonMenu4.Size = New System.Drawing.Size(181, 6)
        '
        '_Toolbar1_Button8_ButtonMenu5
        '
        Me._Toolbar1_Button8_ButtonMenu5.Name = "_Toolbar1_Button8_ButtonMenu5"
        Me._Toolbar1_Button8_ButtonMenu5.Size = New System.Drawing.Size(184, 22)
        Me._Toolbar1_Button8_ButtonMenu5.Tag = "sdefcp"
        Me._Toolbar1_Button8_ButtonMenu5.Text = "Save Default Col/Pos"
        '
        '_Toolbar1_Button8_ButtonMenu6
        '
        Me._Toolbar1_Button8_ButtonMenu6.Name = "_Toolbar1_Button8_ButtonMenu6"
        Me._Toolbar1_Button8_ButtonMenu6.Size = New System.Drawing.Size(184, 22)
        Me._Toolbar1_Button8_ButtonMenu6.Tag = "gdefcp"
        Me._Toolbar1_Button8_ButtonMenu6.Text = "Get Default Col/Pos"
        '
        '_Toolbar1_Button9
        '
        Me._Toolbar1_Button9.AutoSize = False
        Me._Toolbar1_Button9.ImageIndex = 14
        Me._Toolbar1_Button9.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._Toolbar1_Button9.Name = "_Toolbar1_Button9"
        Me._Toolbar1_Button9.Size = New System.Drawing.Size(61, 35)
        Me._Toolbar1_Button9.Text = "E-Mail"
        Me._Toolbar1_Button9.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnupop})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(652, 24)
        Me.MainMenu1.TabIndex = 1
        '
        'mnupop
        '
        Me.mnupop.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.grid, Me.subtotal, Me.function_Renamed, Me.sort, Me.export, Me.search, Me.chart, Me.close_Renamed})
        Me.mnupop.Name = "mnupop"
        Me.mnupop.Size = New System.Drawing.Size(50, 20)
        Me.mnupop.Text = "Menu"
        Me.mnupop.Visible = False
        '
        'grid
        '
        Me.grid.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.irow, Me.icol, Me.rrow, Me.rcol})
        Me.grid.Name = "grid"
        Me.grid.Size = New System.Drawing.Size(124, 22)
        Me.grid.Text = "Grid"
        '
        'irow
        '
        Me.irow.Name = "irow"
        Me.irow.Size = New System.Drawing.Size(143, 22)
        Me.irow.Text = "Insert Row"
        '
        'icol
        '
        Me.icol.Name = "icol"
        Me.icol.Size = New System.Drawing.Size(143, 22)
        Me.icol.Text = "Insert Col"
        '
        'rrow
        '
        Me.rrow.Name = "rrow"
        Me.rrow.Size = New System.Drawing.Size(143, 22)
        Me.rrow.Text = "Remove Row"
        '
        'rcol
        '
        Me.rcol.Name = "rcol"
        Me.rcol.Size = New System.Drawing.Size(143, 22)
        Me.rcol.Text = "Remove Col"
        '
        'subtotal
        '
        Me.subtotal.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stotal, Me.ctotal})
        Me.subtotal.Name = "subtotal"
        Me.subtotal.Size = New System.Drawing.Size(124, 22)
        Me.subtotal.Text = "Sub Total"
        '
        'stotal
        '
        Me.stotal.Name = "stotal"
        Me.stotal.Size = New System.Drawing.Size(154, 22)
        Me.stotal.Text = "Sub Total"
        '
        'ctotal
        '
        Me.ctotal.Name = "ctotal"
        Me.ctotal.Size = New System.Drawing.Size(154, 22)
        Me.ctotal.Text = "Clear Sub Total"
        '
        'function_Renamed
        '
        Me.function_Renamed.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.fsumr, Me.fsumc, Me.fmaxr, Me.fmaxc, Me.fminr, Me.fminc})
        Me.function_Renamed.Name = "function_Renamed"
        Me.function_Renamed.Size = New System.Drawing.Size(124, 22)
        Me.function_Renamed.Text = "Function"
        '
        'fsumr
        '
        Me.fsumr.Name = "fsumr"
        Me.fsumr.Size = New System.Drawing.Size(129, 22)
        Me.fsumr.Text = "Sum(Row)"
        '
        'fsumc
        '
        Me.fsumc.Name = "fsumc"
        Me.fsumc.Size = New System.Drawing.Size(129, 22)
        Me.fsumc.Text = "Sum(Col)"
        '
        'fmaxr
        '
        Me.fmaxr.Name = "fmaxr"
        Me.fmaxr.Size = New System.Drawing.Size(129, 22)
        Me.fmaxr.Text = "Max(Row)"
        '
        'fmaxc
        '
        Me.fmaxc.Name = "fmaxc"
        Me.fmaxc.Size = New System.Drawing.Size(129, 22)
        Me.fmaxc.Text = "Max(Col)"
        '
        'fminr
        '
        Me.fminr.Name = "fminr"
        Me.fminr.Size = New System.Drawing.Size(129, 22)
        Me.fminr.Text = "Min(Row)"
        '
        'fminc
        '
        Me.fminc.Name = "fminc"
        Me.fminc.Size = New System.Drawing.Size(129, 22)
        Me.fminc.Text = "Min(Col)"
        '
        'sort
        '
        Me.sort.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sortasc, Me.sortdesc})
        Me.sort.Name = "sort"
        Me.sort.Size = New System.Drawing.Size(124, 22)
        Me.sort.Text = "Sort"
        '
        'sortasc
        '
        Me.sortasc.Name = "sortasc"
        Me.sortasc.Size = New System.Drawing.Size(136, 22)
        Me.sortasc.Text = "Ascending"
        '
        'sortdesc
        '
        Me.sortdesc.Name = "sortdesc"
        Me.sortdesc.Size = New System.Drawing.Size(136, 22)
        Me.sortdesc.Text = "Descending"
        '
        'export
        '
        Me.export.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.excel, Me.word, Me.html, Me.pdf})
        Me.export.Name = "export"
        Me.export.Size = New System.Drawing.Size(124, 22)
        Me.export.Text = "Export"
        '
        'excel
        '
        Me.excel.Name = "excel"
        Me.excel.Size = New System.Drawing.Size(124, 22)
        Me.excel.Text = "To Excel"
        '
        'word
        '
        Me.word.Name = "word"
        Me.word.Size = New System.Drawing.Size(124, 22)
        Me.word.Text = "To Word"
        '
        'html
        '
        Me.html.Name = "html"
        Me.html.Size = New System.Drawing.Size(124, 22)
        Me.html.Text = "To HTML"
        '
        'pdf
        '
        Me.pdf.Name = "pdf"
        Me.pdf.Size = New System.Drawing.Size(124, 22)
        Me.pdf.Text = "To PDF"
        '
        'search
        '
        Me.search.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.find, Me.findnext})
        Me.search.Name = "search"
        Me.search.Size = New System.Drawing.Size(124, 22)
        Me.search.Text = "Search"
        '
        'find
        '
        Me.find.Name = "find"
        Me.find.Size = New System.Drawing.Size(124, 22)
        Me.find.Text = "Find"
        '
        'findnext
        '
        Me.findnext.Name = "findnext"
        Me.findnext.Size = New System.Drawing.Size(124, 22)
        Me.findnext.Text = "Find Next"
        '
        'chart
        '
        Me.chart.Name = "chart"
        Me.chart.Size = New System.Drawing.Size(124, 22)
        Me.chart.Text = "Chart"
        '
        'close_Renamed
        '
        Me.close_Renamed.Name = "close_Renamed"
        Me.close_Renamed.Size = New System.Drawing.Size(124, 22)
        Me.close_Renamed.Text = "Close"
        '
        'KGrid
        '
        Me.KGrid.DataSource = Nothing
        Me.KGrid.Location = New System.Drawing.Point(80, 111)
        Me.KGrid.Name = "KGrid"
        Me.KGrid.OcxState = CType(resources.GetObject("KGrid.OcxState"), System.Windows.Forms.AxHost.State)
        Me.KGrid.Size = New System.Drawing.Size(132, 63)
        Me.KGrid.TabIndex = 6
        '
        'kfrmToolBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(652, 50)
        Me.Controls.Add(Me.KGrid)
        Me.Controls.Add(Me.Toolbar1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Location = New System.Drawing.Point(4, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "kfrmToolBar"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Tool Bar"
        Me.Toolbar1.ResumeLayout(False)
        Me.Toolbar1.PerformLayout()
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        CType(Me.KGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents KGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
#End Region 
End Class
