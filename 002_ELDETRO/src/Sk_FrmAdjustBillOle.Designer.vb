<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Sk_FrmAdjustBillOle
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
	Public WithEvents chkShowPrevAdjustment As System.Windows.Forms.CheckBox
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Picture1 As System.Windows.Forms.Panel
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Picture2 As System.Windows.Forms.Panel
	Public WithEvents Text2 As System.Windows.Forms.TextBox
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents Check7 As System.Windows.Forms.CheckBox
	Public WithEvents Text20 As System.Windows.Forms.TextBox
	Public WithEvents Text9 As System.Windows.Forms.TextBox
	Public WithEvents Picture3 As System.Windows.Forms.Panel
	Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Command3 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Frame6 As System.Windows.Forms.GroupBox
	Public WithEvents grdPrevAdjDetail As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Public WithEvents txtadjtype As System.Windows.Forms.TextBox
	Public WithEvents txtType As System.Windows.Forms.TextBox
	Public WithEvents txtcurno As System.Windows.Forms.TextBox
	Public WithEvents Label10 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Sk_FrmAdjustBill))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.chkShowPrevAdjustment = New System.Windows.Forms.CheckBox()
		Me.Picture1 = New System.Windows.Forms.Panel()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Picture2 = New System.Windows.Forms.Panel()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.Text2 = New System.Windows.Forms.TextBox()
		Me.Text1 = New System.Windows.Forms.TextBox()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.Picture3 = New System.Windows.Forms.Panel()
		Me.Check7 = New System.Windows.Forms.CheckBox()
		Me.Text20 = New System.Windows.Forms.TextBox()
		Me.Text9 = New System.Windows.Forms.TextBox()
		Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
		Me.Frame6 = New System.Windows.Forms.GroupBox()
		Me.Command3 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.grdPrevAdjDetail = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
		Me.txtadjtype = New System.Windows.Forms.TextBox()
		Me.txtType = New System.Windows.Forms.TextBox()
		Me.txtcurno = New System.Windows.Forms.TextBox()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.Picture1.SuspendLayout()
		Me.Picture2.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.Picture3.SuspendLayout()
		CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame6.SuspendLayout()
		CType(Me.grdPrevAdjDetail, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'ToolTip1
		'
		Me.ToolTip1.IsBalloon = True
		'
		'chkShowPrevAdjustment
		'
		Me.chkShowPrevAdjustment.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.chkShowPrevAdjustment.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkShowPrevAdjustment.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkShowPrevAdjustment.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.chkShowPrevAdjustment.Location = New System.Drawing.Point(8, 297)
		Me.chkShowPrevAdjustment.Name = "chkShowPrevAdjustment"
		Me.chkShowPrevAdjustment.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkShowPrevAdjustment.Size = New System.Drawing.Size(273, 17)
		Me.chkShowPrevAdjustment.TabIndex = 29
		Me.chkShowPrevAdjustment.Text = "&Show Prev. Adjustment"
		Me.ToolTip1.SetToolTip(Me.chkShowPrevAdjustment, "Check For Show Previous Adjusted Bill Of Current Bill." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "UnCheck For Hide.")
		Me.chkShowPrevAdjustment.UseVisualStyleBackColor = False
		'
		'Picture1
		'
		Me.Picture1.BackColor = System.Drawing.SystemColors.ActiveCaption
		Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Picture1.Controls.Add(Me.Label8)
		Me.Picture1.Controls.Add(Me.Label7)
		Me.Picture1.Controls.Add(Me.Label6)
		Me.Picture1.Controls.Add(Me.Label5)
		Me.Picture1.Controls.Add(Me.Label4)
		Me.Picture1.Controls.Add(Me.Label3)
		Me.Picture1.Controls.Add(Me.Label2)
		Me.Picture1.Controls.Add(Me.Label1)
		Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture1.Location = New System.Drawing.Point(0, 256)
		Me.Picture1.Name = "Picture1"
		Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture1.Size = New System.Drawing.Size(565, 33)
		Me.Picture1.TabIndex = 13
		Me.Picture1.TabStop = True
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.Transparent
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.Label8.Location = New System.Drawing.Point(456, 16)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(97, 17)
		Me.Label8.TabIndex = 21
		Me.Label8.Text = "0.00"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.Label7.Location = New System.Drawing.Point(160, 16)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(97, 17)
		Me.Label7.TabIndex = 20
		Me.Label7.Text = "0.00"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.Label6.Location = New System.Drawing.Point(8, 0)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(153, 17)
		Me.Label6.TabIndex = 19
		Me.Label6.Text = "Adjustment(Others):"
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.Label5.Location = New System.Drawing.Point(320, 16)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(137, 17)
		Me.Label5.TabIndex = 18
		Me.Label5.Text = "Remain To Adjust:"
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.Label4.Location = New System.Drawing.Point(456, 0)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(97, 17)
		Me.Label4.TabIndex = 17
		Me.Label4.Text = "0.00"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.Label3.Location = New System.Drawing.Point(160, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(97, 17)
		Me.Label3.TabIndex = 16
		Me.Label3.Text = "0.00"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.Label2.Location = New System.Drawing.Point(320, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(137, 17)
		Me.Label2.TabIndex = 15
		Me.Label2.Text = "Total Adjustment:"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.Label1.Location = New System.Drawing.Point(8, 16)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(157, 17)
		Me.Label1.TabIndex = 14
		Me.Label1.Text = "Amount To Adjust  :"
		'
		'Picture2
		'
		Me.Picture2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Picture2.Controls.Add(Me.Label11)
		Me.Picture2.Controls.Add(Me.Label9)
		Me.Picture2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture2.Location = New System.Drawing.Point(0, 224)
		Me.Picture2.Name = "Picture2"
		Me.Picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture2.Size = New System.Drawing.Size(565, 33)
		Me.Picture2.TabIndex = 22
		'
		'Label11
		'
		Me.Label11.AutoSize = True
		Me.Label11.BackColor = System.Drawing.Color.Transparent
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label11.Location = New System.Drawing.Point(4, 16)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(0, 16)
		Me.Label11.TabIndex = 24
		'
		'Label9
		'
		Me.Label9.AutoSize = True
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(4, 0)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(64, 16)
		Me.Label9.TabIndex = 23
		Me.Label9.Text = "INV NO:"
		'
		'Text2
		'
		Me.Text2.AcceptsReturn = True
		Me.Text2.BackColor = System.Drawing.SystemColors.Window
		Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text2.Location = New System.Drawing.Point(176, 432)
		Me.Text2.Name = "Text2"
		Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text2.Size = New System.Drawing.Size(121, 20)
		Me.Text2.TabIndex = 12
		Me.Text2.TabStop = False
		Me.Text2.Text = "Text1"
		'
		'Text1
		'
		Me.Text1.AcceptsReturn = True
		Me.Text1.BackColor = System.Drawing.SystemColors.Window
		Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text1.Location = New System.Drawing.Point(52, 432)
		Me.Text1.Name = "Text1"
		Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text1.Size = New System.Drawing.Size(121, 20)
		Me.Text1.TabIndex = 11
		Me.Text1.TabStop = False
		Me.Text1.Text = "Text1"
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Frame1.Controls.Add(Me.Picture3)
		Me.Frame1.Controls.Add(Me.MSHFlexGrid1)
		Me.Frame1.Location = New System.Drawing.Point(0, 16)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(565, 205)
		Me.Frame1.TabIndex = 5
		Me.Frame1.TabStop = False
		'
		'Picture3
		'
		Me.Picture3.BackColor = System.Drawing.SystemColors.Window
		Me.Picture3.Controls.Add(Me.Check7)
		Me.Picture3.Controls.Add(Me.Text20)
		Me.Picture3.Controls.Add(Me.Text9)
		Me.Picture3.Location = New System.Drawing.Point(164, 148)
		Me.Picture3.Name = "Picture3"
		Me.Picture3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture3.Size = New System.Drawing.Size(89, 29)
		Me.Picture3.TabIndex = 7
		Me.Picture3.TabStop = True
		Me.Picture3.Visible = False
		'
		'Check7
		'
		Me.Check7.BackColor = System.Drawing.SystemColors.Control
		Me.Check7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Check7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check7.Location = New System.Drawing.Point(332, 104)
		Me.Check7.Name = "Check7"
		Me.Check7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check7.Size = New System.Drawing.Size(53, 17)
		Me.Check7.TabIndex = 10
		Me.Check7.Text = "Check7"
		Me.Check7.UseVisualStyleBackColor = False
		Me.Check7.Visible = False
		'
		'Text20
		'
		Me.Text20.AcceptsReturn = True
		Me.Text20.BackColor = System.Drawing.SystemColors.Window
		Me.Text20.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Text20.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text20.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text20.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text20.Location = New System.Drawing.Point(4, 4)
		Me.Text20.Name = "Text20"
		Me.Text20.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text20.Size = New System.Drawing.Size(69, 15)
		Me.Text20.TabIndex = 9
		Me.Text20.Text = "Text6"
		'
		'Text9
		'
		Me.Text9.AcceptsReturn = True
		Me.Text9.BackColor = System.Drawing.SystemColors.Window
		Me.Text9.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Text9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text9.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text9.Location = New System.Drawing.Point(312, 152)
		Me.Text9.Name = "Text9"
		Me.Text9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text9.Size = New System.Drawing.Size(69, 13)
		Me.Text9.TabIndex = 8
		Me.Text9.TabStop = False
		Me.Text9.Text = "Text6"
		Me.Text9.Visible = False
		'
		'MSHFlexGrid1
		'
		Me.MSHFlexGrid1.DataSource = Nothing
		Me.MSHFlexGrid1.Location = New System.Drawing.Point(4, 8)
		Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
		Me.MSHFlexGrid1.OcxState = CType(resources.GetObject("MSHFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
		Me.MSHFlexGrid1.Size = New System.Drawing.Size(557, 193)
		Me.MSHFlexGrid1.TabIndex = 0
		Me.ToolTip1.SetToolTip(Me.MSHFlexGrid1, "List Of Bills To Adjust.")
		'
		'Frame6
		'
		Me.Frame6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Frame6.Controls.Add(Me.Command3)
		Me.Frame6.Controls.Add(Me.Command2)
		Me.Frame6.Controls.Add(Me.Command1)
		Me.Frame6.Location = New System.Drawing.Point(288, 288)
		Me.Frame6.Name = "Frame6"
		Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame6.Size = New System.Drawing.Size(277, 38)
		Me.Frame6.TabIndex = 6
		Me.Frame6.TabStop = False
		'
		'Command3
		'
		Me.Command3.BackColor = System.Drawing.Color.Lime
		Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.Command3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command3.Location = New System.Drawing.Point(88, 9)
		Me.Command3.Name = "Command3"
		Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command3.Size = New System.Drawing.Size(93, 25)
		Me.Command3.TabIndex = 2
		Me.Command3.Text = "&Adjust All"
		Me.ToolTip1.SetToolTip(Me.Command3, "Click Here To Adjust All.")
		Me.Command3.UseVisualStyleBackColor = False
		'
		'Command2
		'
		Me.Command2.BackColor = System.Drawing.Color.Lime
		Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.Command2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.Location = New System.Drawing.Point(184, 9)
		Me.Command2.Name = "Command2"
		Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command2.Size = New System.Drawing.Size(85, 25)
		Me.Command2.TabIndex = 3
		Me.Command2.Text = "&Reject"
		Me.ToolTip1.SetToolTip(Me.Command2, "Click Here To Close.")
		Me.Command2.UseVisualStyleBackColor = False
		'
		'Command1
		'
		Me.Command1.BackColor = System.Drawing.Color.Lime
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.Command1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Location = New System.Drawing.Point(8, 9)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(77, 25)
		Me.Command1.TabIndex = 1
		Me.Command1.Text = "&Ok"
		Me.ToolTip1.SetToolTip(Me.Command1, "Click Here To Adjust.")
		Me.Command1.UseVisualStyleBackColor = False
		'
		'grdPrevAdjDetail
		'
		Me.grdPrevAdjDetail.DataSource = Nothing
		Me.grdPrevAdjDetail.Location = New System.Drawing.Point(0, 328)
		Me.grdPrevAdjDetail.Name = "grdPrevAdjDetail"
		Me.grdPrevAdjDetail.OcxState = CType(resources.GetObject("grdPrevAdjDetail.OcxState"), System.Windows.Forms.AxHost.State)
		Me.grdPrevAdjDetail.Size = New System.Drawing.Size(557, 73)
		Me.grdPrevAdjDetail.TabIndex = 25
		Me.grdPrevAdjDetail.Visible = False
		'
		'txtadjtype
		'
		Me.txtadjtype.AcceptsReturn = True
		Me.txtadjtype.BackColor = System.Drawing.SystemColors.Window
		Me.txtadjtype.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.txtadjtype.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtadjtype.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtadjtype.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtadjtype.Location = New System.Drawing.Point(0, 304)
		Me.txtadjtype.Name = "txtadjtype"
		Me.txtadjtype.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtadjtype.Size = New System.Drawing.Size(69, 15)
		Me.txtadjtype.TabIndex = 28
		Me.txtadjtype.Text = "0"
		Me.txtadjtype.Visible = False
		'
		'txtType
		'
		Me.txtType.AcceptsReturn = True
		Me.txtType.BackColor = System.Drawing.SystemColors.Window
		Me.txtType.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.txtType.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtType.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtType.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtType.Location = New System.Drawing.Point(480, 296)
		Me.txtType.Name = "txtType"
		Me.txtType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtType.Size = New System.Drawing.Size(69, 15)
		Me.txtType.TabIndex = 26
		Me.txtType.Text = "0"
		Me.txtType.Visible = False
		'
		'txtcurno
		'
		Me.txtcurno.AcceptsReturn = True
		Me.txtcurno.BackColor = System.Drawing.SystemColors.Window
		Me.txtcurno.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.txtcurno.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtcurno.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtcurno.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtcurno.Location = New System.Drawing.Point(488, 320)
		Me.txtcurno.Name = "txtcurno"
		Me.txtcurno.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtcurno.Size = New System.Drawing.Size(69, 15)
		Me.txtcurno.TabIndex = 27
		Me.txtcurno.Text = "0"
		Me.txtcurno.Visible = False
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.Transparent
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label10.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label10.Location = New System.Drawing.Point(0, 0)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(517, 17)
		Me.Label10.TabIndex = 4
		Me.Label10.Text = "LIST OF BILLS TO ADJUST"
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Sk_FrmAdjustBill
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(565, 350)
		Me.ControlBox = False
		Me.Controls.Add(Me.chkShowPrevAdjustment)
		Me.Controls.Add(Me.Picture1)
		Me.Controls.Add(Me.Picture2)
		Me.Controls.Add(Me.Text2)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.Frame6)
		Me.Controls.Add(Me.grdPrevAdjDetail)
		Me.Controls.Add(Me.txtadjtype)
		Me.Controls.Add(Me.txtType)
		Me.Controls.Add(Me.txtcurno)
		Me.Controls.Add(Me.Label10)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 3)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "Sk_FrmAdjustBill"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Picture1.ResumeLayout(False)
		Me.Picture2.ResumeLayout(False)
		Me.Picture2.PerformLayout()
		Me.Frame1.ResumeLayout(False)
		Me.Picture3.ResumeLayout(False)
		Me.Picture3.PerformLayout()
		CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame6.ResumeLayout(False)
		CType(Me.grdPrevAdjDetail, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
