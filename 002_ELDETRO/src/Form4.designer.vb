Partial Class Form4
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.SSTab1 = New System.Windows.Forms.TabControl
		Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage
		Me.Panel4 = New System.Windows.Forms.Panel
		Me.txtSubGroupNoOld = New System.Windows.Forms.TextBox
		Me._txtsubgroup_1 = New System.Windows.Forms.TextBox
		Me._txtsubgroup_0 = New System.Windows.Forms.TextBox
		Me._Label56_7 = New System.Windows.Forms.Label
		Me._Txtstatus_0 = New System.Windows.Forms.TextBox
		Me._Label56_5 = New System.Windows.Forms.Label
		Me.Label15 = New System.Windows.Forms.Label
		Me.chkScheduleH = New System.Windows.Forms.CheckBox
		Me.Panel3 = New System.Windows.Forms.Panel
		Me.BtnHsnSac = New System.Windows.Forms.Button
		Me.ChkLoose = New System.Windows.Forms.CheckBox
		Me.txtITC = New System.Windows.Forms.TextBox
		Me._Label78_1 = New System.Windows.Forms.Label
		Me.txtproducttype = New System.Windows.Forms.TextBox
		Me.Label80 = New System.Windows.Forms.Label
		Me.txtProdCategory = New System.Windows.Forms.TextBox
		Me.Label82 = New System.Windows.Forms.Label
		Me.Label14 = New System.Windows.Forms.Label
		Me.Label47 = New System.Windows.Forms.Label
		Me.Text38 = New System.Windows.Forms.TextBox
		Me.Panel2 = New System.Windows.Forms.Panel
		Me.BtnEcommerPrd = New System.Windows.Forms.Button
		Me.txtTaxSample = New System.Windows.Forms.TextBox
		Me.Label44 = New System.Windows.Forms.Label
		Me.Label13 = New System.Windows.Forms.Label
		Me._txtchargeValue_3 = New System.Windows.Forms.TextBox
		Me._txtchargeValue_2 = New System.Windows.Forms.TextBox
		Me._txtchargeValue_1 = New System.Windows.Forms.TextBox
		Me._txtchargeValue_0 = New System.Windows.Forms.TextBox
		Me._Label77_4 = New System.Windows.Forms.Label
		Me._Label77_3 = New System.Windows.Forms.Label
		Me._Label77_2 = New System.Windows.Forms.Label
		Me._Label77_1 = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.Combo21 = New System.Windows.Forms.TextBox
		Me.Combo20 = New System.Windows.Forms.TextBox
		Me.Combo16 = New System.Windows.Forms.TextBox
		Me.Combo19 = New System.Windows.Forms.TextBox
		Me.Command22 = New System.Windows.Forms.Button
		Me.Command21 = New System.Windows.Forms.Button
		Me.Command20 = New System.Windows.Forms.Button
		Me.Command12 = New System.Windows.Forms.Button
		Me._Label64_1 = New System.Windows.Forms.Label
		Me._Label63_1 = New System.Windows.Forms.Label
		Me._Label16_1 = New System.Windows.Forms.Label
		Me.Label40 = New System.Windows.Forms.Label
		Me.Combo14 = New System.Windows.Forms.TextBox
		Me.Combo11 = New System.Windows.Forms.TextBox
		Me.Combo7 = New System.Windows.Forms.TextBox
		Me.Combo5 = New System.Windows.Forms.TextBox
		Me.Command14 = New System.Windows.Forms.Button
		Me.Command13 = New System.Windows.Forms.Button
		Me.Command11 = New System.Windows.Forms.Button
		Me.Command10 = New System.Windows.Forms.Button
		Me._Label64_0 = New System.Windows.Forms.Label
		Me._Label63_0 = New System.Windows.Forms.Label
		Me._Label16_0 = New System.Windows.Forms.Label
		Me.Label18 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.lblProductShow = New System.Windows.Forms.Label
		Me.pnlProductSearch = New System.Windows.Forms.Panel
		Me.dgvProductSearch = New System.Windows.Forms.DataGridView
		Me.Text2 = New System.Windows.Forms.TextBox
		Me.CheckBox1 = New System.Windows.Forms.CheckBox
		Me.Text34 = New System.Windows.Forms.TextBox
		Me.Command18 = New System.Windows.Forms.Button
		Me.Label41 = New System.Windows.Forms.Label
		Me.Text31 = New System.Windows.Forms.TextBox
		Me.Text32 = New System.Windows.Forms.TextBox
		Me.Label37 = New System.Windows.Forms.Label
		Me.Label38 = New System.Windows.Forms.Label
		Me.TextBox1 = New System.Windows.Forms.TextBox
		Me.Check6 = New System.Windows.Forms.CheckBox
		Me.txtCompany = New System.Windows.Forms.TextBox
		Me.txtCode = New System.Windows.Forms.TextBox
		Me.Command8 = New System.Windows.Forms.Button
		Me.Label12 = New System.Windows.Forms.Label
		Me.Label25 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.Txtpno1 = New System.Windows.Forms.TextBox
		Me.Text7 = New System.Windows.Forms.TextBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.txtUnitNo = New System.Windows.Forms.TextBox
		Me.Text5 = New System.Windows.Forms.TextBox
		Me.Text6 = New System.Windows.Forms.TextBox
		Me.txtUnit = New System.Windows.Forms.TextBox
		Me.Text1 = New System.Windows.Forms.TextBox
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Command6 = New System.Windows.Forms.Button
		Me.Command7 = New System.Windows.Forms.Button
		Me.txtgno = New System.Windows.Forms.TextBox
		Me.txtGroupName = New System.Windows.Forms.TextBox
		Me.Label5 = New System.Windows.Forms.Label
		Me.Text35 = New System.Windows.Forms.TextBox
		Me.Combo6 = New System.Windows.Forms.ComboBox
		Me.Combo3 = New System.Windows.Forms.ComboBox
		Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage
		Me.Panel9 = New System.Windows.Forms.Panel
		Me.Text43 = New System.Windows.Forms.TextBox
		Me.Label86 = New System.Windows.Forms.Label
		Me.Text41 = New System.Windows.Forms.TextBox
		Me.Label85 = New System.Windows.Forms.Label
		Me.txtPGrading = New System.Windows.Forms.TextBox
		Me.Label62 = New System.Windows.Forms.Label
		Me.Text42 = New System.Windows.Forms.TextBox
		Me.Label70 = New System.Windows.Forms.Label
		Me.Text13 = New System.Windows.Forms.TextBox
		Me.TxtProdGetup = New System.Windows.Forms.TextBox
		Me.Label75 = New System.Windows.Forms.Label
		Me.Label63 = New System.Windows.Forms.Label
		Me.Text51 = New System.Windows.Forms.TextBox
		Me.Label65 = New System.Windows.Forms.Label
		Me.Label61 = New System.Windows.Forms.Label
		Me.Panel8 = New System.Windows.Forms.Panel
		Me.txtcspoint = New System.Windows.Forms.TextBox
		Me.Label87 = New System.Windows.Forms.Label
		Me.TxtPotancil = New System.Windows.Forms.TextBox
		Me._Label78_0 = New System.Windows.Forms.Label
		Me.Text36 = New System.Windows.Forms.TextBox
		Me.Label43 = New System.Windows.Forms.Label
		Me.Text52 = New System.Windows.Forms.TextBox
		Me.Label66 = New System.Windows.Forms.Label
		Me.Text40 = New System.Windows.Forms.TextBox
		Me.Label48 = New System.Windows.Forms.Label
		Me.Label58 = New System.Windows.Forms.Label
		Me.Panel7 = New System.Windows.Forms.Panel
		Me.Text47 = New System.Windows.Forms.TextBox
		Me.Text102 = New System.Windows.Forms.MaskedTextBox
		Me.Text101 = New System.Windows.Forms.MaskedTextBox
		Me.Label52 = New System.Windows.Forms.Label
		Me.Label53 = New System.Windows.Forms.Label
		Me.Label57 = New System.Windows.Forms.Label
		Me.Text11 = New System.Windows.Forms.TextBox
		Me.Text18 = New System.Windows.Forms.MaskedTextBox
		Me.Text17 = New System.Windows.Forms.MaskedTextBox
		Me.Label46 = New System.Windows.Forms.Label
		Me.Label48_ = New System.Windows.Forms.Label
		Me.Label54 = New System.Windows.Forms.Label
		Me.Text10 = New System.Windows.Forms.TextBox
		Me.Text19 = New System.Windows.Forms.MaskedTextBox
		Me.Text16 = New System.Windows.Forms.MaskedTextBox
		Me._Label56_8 = New System.Windows.Forms.Label
		Me.Label55 = New System.Windows.Forms.Label
		Me.Label56 = New System.Windows.Forms.Label
		Me.Label43_ = New System.Windows.Forms.Label
		Me.Panel6 = New System.Windows.Forms.Panel
		Me.Frame4 = New System.Windows.Forms.GroupBox
		Me.TxtOldBatch = New System.Windows.Forms.TextBox
		Me.txtBatch = New System.Windows.Forms.TextBox
		Me.Combo18 = New System.Windows.Forms.ComboBox
		Me.Text30 = New System.Windows.Forms.TextBox
		Me.Text3 = New System.Windows.Forms.TextBox
		Me.Text14 = New System.Windows.Forms.TextBox
		Me.Text9 = New System.Windows.Forms.TextBox
		Me.Text8 = New System.Windows.Forms.TextBox
		Me.Text4 = New System.Windows.Forms.TextBox
		Me.Text60 = New System.Windows.Forms.MaskedTextBox
		Me.Label68 = New System.Windows.Forms.Label
		Me.Label49 = New System.Windows.Forms.Label
		Me.Label19 = New System.Windows.Forms.Label
		Me.Label21 = New System.Windows.Forms.Label
		Me.Label22 = New System.Windows.Forms.Label
		Me.Label23 = New System.Windows.Forms.Label
		Me.Label24 = New System.Windows.Forms.Label
		Me.Label42 = New System.Windows.Forms.Label
		Me.ListOldBatch = New System.Windows.Forms.ListBox
		Me.Label17 = New System.Windows.Forms.Label
		Me.Panel5 = New System.Windows.Forms.Panel
		Me.Frame10 = New System.Windows.Forms.GroupBox
		Me._txtsubgroup_3 = New System.Windows.Forms.TextBox
		Me.Textprddetail = New System.Windows.Forms.TextBox
		Me.Label73 = New System.Windows.Forms.Label
		Me.Command9 = New System.Windows.Forms.Button
		Me.TextPPlan = New System.Windows.Forms.TextBox
		Me._txtsubgroup_2 = New System.Windows.Forms.TextBox
		Me._Label78_2 = New System.Windows.Forms.Label
		Me.Command32 = New System.Windows.Forms.Button
		Me.Label39 = New System.Windows.Forms.Label
		Me.Text33 = New System.Windows.Forms.TextBox
		Me.Label16 = New System.Windows.Forms.Label
		Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage
		Me.LblPorductimageshow = New System.Windows.Forms.Label
		Me.Panel13 = New System.Windows.Forms.Panel
		Me.chkshow = New System.Windows.Forms.CheckBox
		Me.Label78 = New System.Windows.Forms.Label
		Me.Command17 = New System.Windows.Forms.Button
		Me.Label77 = New System.Windows.Forms.Label
		Me.Picture1 = New System.Windows.Forms.Panel
		Me.Image3 = New System.Windows.Forms.PictureBox
		Me.Panel12 = New System.Windows.Forms.Panel
		Me.Label76 = New System.Windows.Forms.Label
		Me.txtindex = New System.Windows.Forms.TextBox
		Me.txtCompno = New System.Windows.Forms.TextBox
		Me.txtComposition = New System.Windows.Forms.TextBox
		Me.dgComposition = New System.Windows.Forms.DataGridView
		Me.composition = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.compno = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Command15 = New System.Windows.Forms.Button
		Me._Label56_6 = New System.Windows.Forms.Label
		Me.Combo4 = New System.Windows.Forms.ComboBox
		Me.Panel11 = New System.Windows.Forms.Panel
		Me.chkViewOnly = New System.Windows.Forms.CheckBox
		Me.Check4 = New System.Windows.Forms.CheckBox
		Me.ChkProductImage = New System.Windows.Forms.CheckBox
		Me.chkShowOnline = New System.Windows.Forms.CheckBox
		Me.Chkdeemedexport = New System.Windows.Forms.CheckBox
		Me.ChkNoDisPrd = New System.Windows.Forms.CheckBox
		Me.Label74 = New System.Windows.Forms.Label
		Me.Panel10 = New System.Windows.Forms.Panel
		Me.Frame6 = New System.Windows.Forms.GroupBox
		Me.Label69 = New System.Windows.Forms.Label
		Me.Text37 = New System.Windows.Forms.TextBox
		Me.Check2 = New System.Windows.Forms.CheckBox
		Me.Text46 = New System.Windows.Forms.TextBox
		Me.Check3 = New System.Windows.Forms.CheckBox
		Me.Label64 = New System.Windows.Forms.Label
		Me.txtStripBoxLocation = New System.Windows.Forms.TextBox
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.Command3 = New System.Windows.Forms.Button
		Me.TxtEditable = New System.Windows.Forms.TextBox
		Me.TxtGridIndex = New System.Windows.Forms.TextBox
		Me.txtGodown = New System.Windows.Forms.TextBox
		Me.DataGridView1 = New System.Windows.Forms.DataGridView
		Me.Batch = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.ExpDate = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.OpQty = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.OpFree = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.CurQty = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Mrp = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.SaleRt = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.TradeRt = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.InstRt = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.PurRt = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.SaleTax = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.ToutTax = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Scheme = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Discount = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.GodownName = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.EntDate = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Excise = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.mfgdate = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.NetRate = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.CmbToutTax = New System.Windows.Forms.ComboBox
		Me.CmbSaLeTax = New System.Windows.Forms.ComboBox
		Me.Command16 = New System.Windows.Forms.Button
		Me.Text45 = New System.Windows.Forms.TextBox
		Me.Text44 = New System.Windows.Forms.TextBox
		Me.Text27 = New System.Windows.Forms.MaskedTextBox
		Me.Text39 = New System.Windows.Forms.TextBox
		Me.Text12 = New System.Windows.Forms.TextBox
		Me.Text15 = New System.Windows.Forms.TextBox
		Me.Text20 = New System.Windows.Forms.TextBox
		Me.Text21 = New System.Windows.Forms.TextBox
		Me.Text22 = New System.Windows.Forms.TextBox
		Me.Text23 = New System.Windows.Forms.TextBox
		Me.Text24 = New System.Windows.Forms.TextBox
		Me.Text25 = New System.Windows.Forms.TextBox
		Me.Text26 = New System.Windows.Forms.TextBox
		Me.Text28 = New System.Windows.Forms.TextBox
		Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox
		Me.Text29 = New System.Windows.Forms.MaskedTextBox
		Me.LblToutTax = New System.Windows.Forms.Label
		Me.LblSaleTax = New System.Windows.Forms.Label
		Me.Label71 = New System.Windows.Forms.Label
		Me.Label67 = New System.Windows.Forms.Label
		Me.Label50 = New System.Windows.Forms.Label
		Me.Label45 = New System.Windows.Forms.Label
		Me.Label20 = New System.Windows.Forms.Label
		Me.Label26 = New System.Windows.Forms.Label
		Me.Label27 = New System.Windows.Forms.Label
		Me.Label28 = New System.Windows.Forms.Label
		Me.Label29 = New System.Windows.Forms.Label
		Me.Label30 = New System.Windows.Forms.Label
		Me.Label31 = New System.Windows.Forms.Label
		Me.Label32 = New System.Windows.Forms.Label
		Me.Label33 = New System.Windows.Forms.Label
		Me.Label34 = New System.Windows.Forms.Label
		Me.Label35 = New System.Windows.Forms.Label
		Me.Label36 = New System.Windows.Forms.Label
		Me.Label51 = New System.Windows.Forms.Label
		Me.List2 = New System.Windows.Forms.ListBox
		Me.TxtRemoveFileName = New System.Windows.Forms.TextBox
		Me.Text53 = New System.Windows.Forms.TextBox
		Me.Frame5 = New System.Windows.Forms.Panel
		Me.BtnDelete = New System.Windows.Forms.Button
		Me.Command1 = New System.Windows.Forms.Button
		Me.Command2 = New System.Windows.Forms.Button
		Me.Button1 = New System.Windows.Forms.Button
		Me.Label72 = New System.Windows.Forms.Label
		Me.Check1 = New System.Windows.Forms.CheckBox
		Me.Frame8 = New System.Windows.Forms.Panel
		Me.Text50 = New System.Windows.Forms.TextBox
		Me.Combo10 = New System.Windows.Forms.ComboBox
		Me.Combo8 = New System.Windows.Forms.ComboBox
		Me.Combo9 = New System.Windows.Forms.ComboBox
		Me.Text49 = New System.Windows.Forms.TextBox
		Me.Text48 = New System.Windows.Forms.TextBox
		Me.Combo12 = New System.Windows.Forms.ComboBox
		Me.Combo13 = New System.Windows.Forms.ComboBox
		Me._Label56_4 = New System.Windows.Forms.Label
		Me._Label56_3 = New System.Windows.Forms.Label
		Me._Label56_2 = New System.Windows.Forms.Label
		Me._Label56_0 = New System.Windows.Forms.Label
		Me._Label56_1 = New System.Windows.Forms.Label
		Me.Label79 = New System.Windows.Forms.Label
		Me.Label81 = New System.Windows.Forms.Label
		Me.Label83 = New System.Windows.Forms.Label
		Me.dg = New System.Windows.Forms.DataGridView
		Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column3 = New System.Windows.Forms.DataGridViewComboBoxColumn
		Me.FrmShowPicture = New System.Windows.Forms.GroupBox
		Me.Picture2 = New System.Windows.Forms.Panel
		Me.DGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me.DFrame2 = New System.Windows.Forms.GroupBox
		Me.Image1 = New System.Windows.Forms.PictureBox
		Me.DGrid = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me.DText2 = New System.Windows.Forms.TextBox
		Me._Label77_0 = New System.Windows.Forms.Label
		Me.Label84 = New System.Windows.Forms.Label
		Me.Line1 = New System.Windows.Forms.Label
		Me.Shape9 = New System.Windows.Forms.Label
		Me.Frame9 = New System.Windows.Forms.GroupBox
		Me.Command19 = New System.Windows.Forms.Button
		Me.cd1Font = New System.Windows.Forms.FontDialog
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.LabelArray1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.LabelArray2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.LabelArray3 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.LabelArray4 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.LabelArray5 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.LabelArray6 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Txtstatus = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.txtchargeValue = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.txtsubgroup = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.lblgrdSearch = New System.Windows.Forms.Label
		Me.Label59 = New System.Windows.Forms.Label
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.PmsUCMultiUnit1 = New ELDETRO.pmsUCMultiUnit()
		Me.pbOpng = New System.Windows.Forms.PictureBox
		Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
		Me.SSTab1.SuspendLayout()
		Me._SSTab1_TabPage0.SuspendLayout()
		Me.Panel4.SuspendLayout()
		Me.Panel3.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.pnlProductSearch.SuspendLayout()
		CType(Me.dgvProductSearch, System.ComponentModel.ISupportInitialize).BeginInit()
		Me._SSTab1_TabPage1.SuspendLayout()
		Me.Panel9.SuspendLayout()
		Me.Panel8.SuspendLayout()
		Me.Panel7.SuspendLayout()
		Me.Panel6.SuspendLayout()
		Me.Frame4.SuspendLayout()
		Me.Panel5.SuspendLayout()
		Me.Frame10.SuspendLayout()
		Me._SSTab1_TabPage2.SuspendLayout()
		Me.Panel13.SuspendLayout()
		Me.Picture1.SuspendLayout()
		CType(Me.Image3, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Panel12.SuspendLayout()
		CType(Me.dgComposition, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Panel11.SuspendLayout()
		Me.Panel10.SuspendLayout()
		Me.Frame6.SuspendLayout()
		Me.Frame2.SuspendLayout()
		CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame5.SuspendLayout()
		Me.Frame8.SuspendLayout()
		CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.FrmShowPicture.SuspendLayout()
		CType(Me.DGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.DFrame2.SuspendLayout()
		CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.DGrid, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame9.SuspendLayout()
		CType(Me.LabelArray1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.LabelArray2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.LabelArray3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.LabelArray4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.LabelArray5, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.LabelArray6, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Txtstatus, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtchargeValue, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtsubgroup, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.pbOpng, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'SSTab1
		'
		Me.SSTab1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
		Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
		Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
		Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
		Me.SSTab1.Location = New System.Drawing.Point(10, 7)
		Me.SSTab1.Name = "SSTab1"
		Me.SSTab1.SelectedIndex = 0
		Me.SSTab1.Size = New System.Drawing.Size(908, 306)
		Me.SSTab1.TabIndex = 0
		'
		'_SSTab1_TabPage0
		'
		Me._SSTab1_TabPage0.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(215, Byte), Integer))
		Me._SSTab1_TabPage0.Controls.Add(Me.Panel4)
		Me._SSTab1_TabPage0.Controls.Add(Me.Panel3)
		Me._SSTab1_TabPage0.Controls.Add(Me.Panel2)
		Me._SSTab1_TabPage0.Controls.Add(Me.Panel1)
		Me._SSTab1_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 26)
		Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
		Me._SSTab1_TabPage0.Padding = New System.Windows.Forms.Padding(3)
		Me._SSTab1_TabPage0.Size = New System.Drawing.Size(900, 276)
		Me._SSTab1_TabPage0.TabIndex = 0
		Me._SSTab1_TabPage0.Text = "PRODUCT INFO.(PRIMARY)"
		'
		'Panel4
		'
		Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Panel4.Controls.Add(Me.txtSubGroupNoOld)
		Me.Panel4.Controls.Add(Me._txtsubgroup_1)
		Me.Panel4.Controls.Add(Me._txtsubgroup_0)
		Me.Panel4.Controls.Add(Me._Label56_7)
		Me.Panel4.Controls.Add(Me._Txtstatus_0)
		Me.Panel4.Controls.Add(Me._Label56_5)
		Me.Panel4.Controls.Add(Me.Label15)
		Me.Panel4.Controls.Add(Me.chkScheduleH)
		Me.Panel4.Location = New System.Drawing.Point(668, 163)
		Me.Panel4.Name = "Panel4"
		Me.Panel4.Size = New System.Drawing.Size(230, 110)
		Me.Panel4.TabIndex = 3
		'
		'txtSubGroupNoOld
		'
		Me.txtSubGroupNoOld.Location = New System.Drawing.Point(121, 51)
		Me.txtSubGroupNoOld.Name = "txtSubGroupNoOld"
		Me.txtSubGroupNoOld.Size = New System.Drawing.Size(27, 22)
		Me.txtSubGroupNoOld.TabIndex = 284
		Me.txtSubGroupNoOld.Visible = False
		'
		'_txtsubgroup_1
		'
		Me._txtsubgroup_1.AcceptsReturn = True
		Me._txtsubgroup_1.BackColor = System.Drawing.Color.White
		Me._txtsubgroup_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtsubgroup_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtsubgroup.SetIndex(Me._txtsubgroup_1, CType(1, Short))
		Me._txtsubgroup_1.Location = New System.Drawing.Point(170, 50)
		Me._txtsubgroup_1.MaxLength = 20
		Me._txtsubgroup_1.Name = "_txtsubgroup_1"
		Me._txtsubgroup_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtsubgroup_1.Size = New System.Drawing.Size(19, 22)
		Me._txtsubgroup_1.TabIndex = 283
		Me._txtsubgroup_1.Visible = False
		'
		'_txtsubgroup_0
		'
		Me._txtsubgroup_0.AcceptsReturn = True
		Me._txtsubgroup_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._txtsubgroup_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtsubgroup_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtsubgroup.SetIndex(Me._txtsubgroup_0, CType(0, Short))
		Me._txtsubgroup_0.Location = New System.Drawing.Point(118, 50)
		Me._txtsubgroup_0.MaxLength = 20
		Me._txtsubgroup_0.Name = "_txtsubgroup_0"
		Me._txtsubgroup_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtsubgroup_0.Size = New System.Drawing.Size(108, 22)
		Me._txtsubgroup_0.TabIndex = 5
		'
		'_Label56_7
		'
		Me._Label56_7.AutoSize = True
		Me._Label56_7.BackColor = System.Drawing.Color.Transparent
		Me._Label56_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label56_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label56_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label56_7.Location = New System.Drawing.Point(4, 51)
		Me._Label56_7.Name = "_Label56_7"
		Me._Label56_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label56_7.Size = New System.Drawing.Size(117, 16)
		Me._Label56_7.TabIndex = 4
		Me._Label56_7.Text = "Category (Level 4)"
		'
		'_Txtstatus_0
		'
		Me._Txtstatus_0.AcceptsReturn = True
		Me._Txtstatus_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Txtstatus_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._Txtstatus_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txtstatus.SetIndex(Me._Txtstatus_0, CType(0, Short))
		Me._Txtstatus_0.Location = New System.Drawing.Point(118, 26)
		Me._Txtstatus_0.MaxLength = 20
		Me._Txtstatus_0.Name = "_Txtstatus_0"
		Me._Txtstatus_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Txtstatus_0.Size = New System.Drawing.Size(108, 22)
		Me._Txtstatus_0.TabIndex = 3
		'
		'_Label56_5
		'
		Me._Label56_5.AutoSize = True
		Me._Label56_5.BackColor = System.Drawing.Color.Transparent
		Me._Label56_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label56_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label56_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label56_5.Location = New System.Drawing.Point(4, 28)
		Me._Label56_5.Name = "_Label56_5"
		Me._Label56_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label56_5.Size = New System.Drawing.Size(45, 16)
		Me._Label56_5.TabIndex = 2
		Me._Label56_5.Text = "Status"
		'
		'Label15
		'
		Me.Label15.AutoSize = True
		Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(215, Byte), Integer))
		Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label15.Location = New System.Drawing.Point(3, 4)
		Me.Label15.Name = "Label15"
		Me.Label15.Size = New System.Drawing.Size(57, 20)
		Me.Label15.TabIndex = 1
		Me.Label15.Text = "Others"
		'
		'chkScheduleH
		'
		Me.chkScheduleH.AutoSize = True
		Me.chkScheduleH.BackColor = System.Drawing.Color.Transparent
		Me.chkScheduleH.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkScheduleH.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkScheduleH.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.chkScheduleH.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkScheduleH.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkScheduleH.Location = New System.Drawing.Point(3, 83)
		Me.chkScheduleH.Name = "chkScheduleH"
		Me.chkScheduleH.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkScheduleH.Size = New System.Drawing.Size(126, 20)
		Me.chkScheduleH.TabIndex = 6
		Me.chkScheduleH.TabStop = False
		Me.chkScheduleH.Text = "Schedule H Drug"
		Me.chkScheduleH.UseVisualStyleBackColor = False
		'
		'Panel3
		'
		Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Panel3.Controls.Add(Me.BtnHsnSac)
		Me.Panel3.Controls.Add(Me.ChkLoose)
		Me.Panel3.Controls.Add(Me.txtITC)
		Me.Panel3.Controls.Add(Me._Label78_1)
		Me.Panel3.Controls.Add(Me.txtproducttype)
		Me.Panel3.Controls.Add(Me.Label80)
		Me.Panel3.Controls.Add(Me.txtProdCategory)
		Me.Panel3.Controls.Add(Me.Label82)
		Me.Panel3.Controls.Add(Me.Label14)
		Me.Panel3.Controls.Add(Me.Label47)
		Me.Panel3.Controls.Add(Me.Text38)
		Me.Panel3.Location = New System.Drawing.Point(668, 5)
		Me.Panel3.Name = "Panel3"
		Me.Panel3.Size = New System.Drawing.Size(230, 153)
		Me.Panel3.TabIndex = 2
		'
		'BtnHsnSac
		'
		Me.BtnHsnSac.BackColor = System.Drawing.Color.Lime
		Me.BtnHsnSac.Cursor = System.Windows.Forms.Cursors.Default
		Me.BtnHsnSac.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.BtnHsnSac.Font = New System.Drawing.Font("Webdings", 9.0!)
		Me.BtnHsnSac.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BtnHsnSac.Location = New System.Drawing.Point(206, 25)
		Me.BtnHsnSac.Name = "BtnHsnSac"
		Me.BtnHsnSac.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BtnHsnSac.Size = New System.Drawing.Size(19, 22)
		Me.BtnHsnSac.TabIndex = 272
		Me.BtnHsnSac.TabStop = False
		Me.BtnHsnSac.Text = "2"
		Me.BtnHsnSac.UseVisualStyleBackColor = False
		'
		'ChkLoose
		'
		Me.ChkLoose.BackColor = System.Drawing.Color.Transparent
		Me.ChkLoose.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.ChkLoose.Cursor = System.Windows.Forms.Cursors.Default
		Me.ChkLoose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.ChkLoose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkLoose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ChkLoose.Location = New System.Drawing.Point(158, 4)
		Me.ChkLoose.Name = "ChkLoose"
		Me.ChkLoose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ChkLoose.Size = New System.Drawing.Size(60, 18)
		Me.ChkLoose.TabIndex = 5
		Me.ChkLoose.Text = "Loose"
		Me.ChkLoose.UseVisualStyleBackColor = False
		'
		'txtITC
		'
		Me.txtITC.AcceptsReturn = True
		Me.txtITC.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.txtITC.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtITC.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtITC.Location = New System.Drawing.Point(102, 73)
		Me.txtITC.MaxLength = 80
		Me.txtITC.Name = "txtITC"
		Me.txtITC.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtITC.Size = New System.Drawing.Size(122, 22)
		Me.txtITC.TabIndex = 7
		'
		'_Label78_1
		'
		Me._Label78_1.AutoSize = True
		Me._Label78_1.BackColor = System.Drawing.Color.Transparent
		Me._Label78_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label78_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label78_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label78_1.Location = New System.Drawing.Point(4, 76)
		Me._Label78_1.Name = "_Label78_1"
		Me._Label78_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label78_1.Size = New System.Drawing.Size(100, 16)
		Me._Label78_1.TabIndex = 6
		Me._Label78_1.Text = "Eligible For ITC"
		'
		'txtproducttype
		'
		Me.txtproducttype.AcceptsReturn = True
		Me.txtproducttype.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.txtproducttype.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtproducttype.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtproducttype.Location = New System.Drawing.Point(102, 49)
		Me.txtproducttype.MaxLength = 0
		Me.txtproducttype.Name = "txtproducttype"
		Me.txtproducttype.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtproducttype.Size = New System.Drawing.Size(122, 22)
		Me.txtproducttype.TabIndex = 4
		'
		'Label80
		'
		Me.Label80.AutoSize = True
		Me.Label80.BackColor = System.Drawing.Color.Transparent
		Me.Label80.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label80.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label80.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label80.Location = New System.Drawing.Point(4, 50)
		Me.Label80.Name = "Label80"
		Me.Label80.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label80.Size = New System.Drawing.Size(97, 16)
		Me.Label80.TabIndex = 3
		Me.Label80.Text = "Product Nature"
		'
		'txtProdCategory
		'
		Me.txtProdCategory.AcceptsReturn = True
		Me.txtProdCategory.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.txtProdCategory.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtProdCategory.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtProdCategory.Location = New System.Drawing.Point(7, 119)
		Me.txtProdCategory.MaxLength = 80
		Me.txtProdCategory.Name = "txtProdCategory"
		Me.txtProdCategory.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtProdCategory.Size = New System.Drawing.Size(142, 22)
		Me.txtProdCategory.TabIndex = 9
		'
		'Label82
		'
		Me.Label82.AutoSize = True
		Me.Label82.BackColor = System.Drawing.Color.Transparent
		Me.Label82.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label82.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label82.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label82.Location = New System.Drawing.Point(4, 99)
		Me.Label82.Name = "Label82"
		Me.Label82.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label82.Size = New System.Drawing.Size(171, 16)
		Me.Label82.TabIndex = 8
		Me.Label82.Text = "Product's GST Applicability"
		'
		'Label14
		'
		Me.Label14.AutoSize = True
		Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(215, Byte), Integer))
		Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label14.Location = New System.Drawing.Point(3, 3)
		Me.Label14.Name = "Label14"
		Me.Label14.Size = New System.Drawing.Size(100, 20)
		Me.Label14.TabIndex = 0
		Me.Label14.Text = "GST Section"
		'
		'Label47
		'
		Me.Label47.AutoSize = True
		Me.Label47.BackColor = System.Drawing.Color.Transparent
		Me.Label47.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label47.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label47.Location = New System.Drawing.Point(4, 28)
		Me.Label47.Name = "Label47"
		Me.Label47.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label47.Size = New System.Drawing.Size(68, 16)
		Me.Label47.TabIndex = 1
		Me.Label47.Text = "HSN/SAC"
		'
		'Text38
		'
		Me.Text38.AcceptsReturn = True
		Me.Text38.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Text38.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text38.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text38.Location = New System.Drawing.Point(102, 25)
		Me.Text38.MaxLength = 20
		Me.Text38.Name = "Text38"
		Me.Text38.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text38.Size = New System.Drawing.Size(104, 22)
		Me.Text38.TabIndex = 2
		'
		'Panel2
		'
		Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Panel2.Controls.Add(Me.BtnEcommerPrd)
		Me.Panel2.Controls.Add(Me.txtTaxSample)
		Me.Panel2.Controls.Add(Me.Label44)
		Me.Panel2.Controls.Add(Me.Label13)
		Me.Panel2.Controls.Add(Me._txtchargeValue_3)
		Me.Panel2.Controls.Add(Me._txtchargeValue_2)
		Me.Panel2.Controls.Add(Me._txtchargeValue_1)
		Me.Panel2.Controls.Add(Me._txtchargeValue_0)
		Me.Panel2.Controls.Add(Me._Label77_4)
		Me.Panel2.Controls.Add(Me._Label77_3)
		Me.Panel2.Controls.Add(Me._Label77_2)
		Me.Panel2.Controls.Add(Me._Label77_1)
		Me.Panel2.Controls.Add(Me.Label11)
		Me.Panel2.Controls.Add(Me.Combo21)
		Me.Panel2.Controls.Add(Me.Combo20)
		Me.Panel2.Controls.Add(Me.Combo16)
		Me.Panel2.Controls.Add(Me.Combo19)
		Me.Panel2.Controls.Add(Me.Command22)
		Me.Panel2.Controls.Add(Me.Command21)
		Me.Panel2.Controls.Add(Me.Command20)
		Me.Panel2.Controls.Add(Me.Command12)
		Me.Panel2.Controls.Add(Me._Label64_1)
		Me.Panel2.Controls.Add(Me._Label63_1)
		Me.Panel2.Controls.Add(Me._Label16_1)
		Me.Panel2.Controls.Add(Me.Label40)
		Me.Panel2.Controls.Add(Me.Combo14)
		Me.Panel2.Controls.Add(Me.Combo11)
		Me.Panel2.Controls.Add(Me.Combo7)
		Me.Panel2.Controls.Add(Me.Combo5)
		Me.Panel2.Controls.Add(Me.Command14)
		Me.Panel2.Controls.Add(Me.Command13)
		Me.Panel2.Controls.Add(Me.Command11)
		Me.Panel2.Controls.Add(Me.Command10)
		Me.Panel2.Controls.Add(Me._Label64_0)
		Me.Panel2.Controls.Add(Me._Label63_0)
		Me.Panel2.Controls.Add(Me._Label16_0)
		Me.Panel2.Controls.Add(Me.Label18)
		Me.Panel2.Controls.Add(Me.Label10)
		Me.Panel2.Controls.Add(Me.Label9)
		Me.Panel2.Controls.Add(Me.Label3)
		Me.Panel2.Location = New System.Drawing.Point(301, 5)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(364, 269)
		Me.Panel2.TabIndex = 1
		'
		'BtnEcommerPrd
		'
		Me.BtnEcommerPrd.BackColor = System.Drawing.Color.Lime
		Me.BtnEcommerPrd.Cursor = System.Windows.Forms.Cursors.Default
		Me.BtnEcommerPrd.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.BtnEcommerPrd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.BtnEcommerPrd.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BtnEcommerPrd.Location = New System.Drawing.Point(199, 209)
		Me.BtnEcommerPrd.Name = "BtnEcommerPrd"
		Me.BtnEcommerPrd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BtnEcommerPrd.Size = New System.Drawing.Size(159, 46)
		Me.BtnEcommerPrd.TabIndex = 287
		Me.BtnEcommerPrd.Text = "Product Information " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "For ECommerce"
		Me.ToolTip1.SetToolTip(Me.BtnEcommerPrd, "Please Click On The ECommerce Product  Form Open")
		Me.BtnEcommerPrd.UseVisualStyleBackColor = False
		'
		'txtTaxSample
		'
		Me.txtTaxSample.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.txtTaxSample.Location = New System.Drawing.Point(198, 180)
		Me.txtTaxSample.Name = "txtTaxSample"
		Me.txtTaxSample.Size = New System.Drawing.Size(160, 22)
		Me.txtTaxSample.TabIndex = 30
		'
		'Label44
		'
		Me.Label44.AutoSize = True
		Me.Label44.BackColor = System.Drawing.Color.Transparent
		Me.Label44.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label44.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label44.Location = New System.Drawing.Point(198, 156)
		Me.Label44.Name = "Label44"
		Me.Label44.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label44.Size = New System.Drawing.Size(168, 16)
		Me.Label44.TabIndex = 29
		Me.Label44.Text = "Tax for Sample Distribution"
		Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label13
		'
		Me.Label13.AutoSize = True
		Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(215, Byte), Integer))
		Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label13.Location = New System.Drawing.Point(196, 135)
		Me.Label13.Name = "Label13"
		Me.Label13.Size = New System.Drawing.Size(73, 18)
		Me.Label13.TabIndex = 28
		Me.Label13.Text = "Other Tax"
		'
		'_txtchargeValue_3
		'
		Me._txtchargeValue_3.AcceptsReturn = True
		Me._txtchargeValue_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._txtchargeValue_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtchargeValue_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtchargeValue.SetIndex(Me._txtchargeValue_3, CType(3, Short))
		Me._txtchargeValue_3.Location = New System.Drawing.Point(95, 227)
		Me._txtchargeValue_3.MaxLength = 20
		Me._txtchargeValue_3.Name = "_txtchargeValue_3"
		Me._txtchargeValue_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtchargeValue_3.Size = New System.Drawing.Size(97, 22)
		Me._txtchargeValue_3.TabIndex = 27
		'
		'_txtchargeValue_2
		'
		Me._txtchargeValue_2.AcceptsReturn = True
		Me._txtchargeValue_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._txtchargeValue_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtchargeValue_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtchargeValue.SetIndex(Me._txtchargeValue_2, CType(2, Short))
		Me._txtchargeValue_2.Location = New System.Drawing.Point(95, 203)
		Me._txtchargeValue_2.MaxLength = 20
		Me._txtchargeValue_2.Name = "_txtchargeValue_2"
		Me._txtchargeValue_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtchargeValue_2.Size = New System.Drawing.Size(97, 22)
		Me._txtchargeValue_2.TabIndex = 25
		'
		'_txtchargeValue_1
		'
		Me._txtchargeValue_1.AcceptsReturn = True
		Me._txtchargeValue_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._txtchargeValue_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtchargeValue_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtchargeValue.SetIndex(Me._txtchargeValue_1, CType(1, Short))
		Me._txtchargeValue_1.Location = New System.Drawing.Point(95, 179)
		Me._txtchargeValue_1.MaxLength = 10
		Me._txtchargeValue_1.Name = "_txtchargeValue_1"
		Me._txtchargeValue_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtchargeValue_1.Size = New System.Drawing.Size(97, 22)
		Me._txtchargeValue_1.TabIndex = 23
		'
		'_txtchargeValue_0
		'
		Me._txtchargeValue_0.AcceptsReturn = True
		Me._txtchargeValue_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtchargeValue_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtchargeValue_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtchargeValue.SetIndex(Me._txtchargeValue_0, CType(0, Short))
		Me._txtchargeValue_0.Location = New System.Drawing.Point(95, 155)
		Me._txtchargeValue_0.MaxLength = 10
		Me._txtchargeValue_0.Name = "_txtchargeValue_0"
		Me._txtchargeValue_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtchargeValue_0.Size = New System.Drawing.Size(97, 22)
		Me._txtchargeValue_0.TabIndex = 21
		Me._txtchargeValue_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_Label77_4
		'
		Me._Label77_4.AutoSize = True
		Me._Label77_4.BackColor = System.Drawing.Color.Transparent
		Me._Label77_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label77_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label77_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label77_4.Location = New System.Drawing.Point(4, 228)
		Me._Label77_4.Name = "_Label77_4"
		Me._Label77_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label77_4.Size = New System.Drawing.Size(93, 16)
		Me._Label77_4.TabIndex = 26
		Me._Label77_4.Text = "Inter State Tax"
		'
		'_Label77_3
		'
		Me._Label77_3.AutoSize = True
		Me._Label77_3.BackColor = System.Drawing.Color.Transparent
		Me._Label77_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label77_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label77_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label77_3.Location = New System.Drawing.Point(4, 205)
		Me._Label77_3.Name = "_Label77_3"
		Me._Label77_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label77_3.Size = New System.Drawing.Size(93, 16)
		Me._Label77_3.TabIndex = 24
		Me._Label77_3.Text = "Intra State Tax"
		'
		'_Label77_2
		'
		Me._Label77_2.AutoSize = True
		Me._Label77_2.BackColor = System.Drawing.Color.Transparent
		Me._Label77_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label77_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label77_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label77_2.Location = New System.Drawing.Point(4, 181)
		Me._Label77_2.Name = "_Label77_2"
		Me._Label77_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label77_2.Size = New System.Drawing.Size(64, 16)
		Me._Label77_2.TabIndex = 22
		Me._Label77_2.Text = "Condition"
		'
		'_Label77_1
		'
		Me._Label77_1.AutoSize = True
		Me._Label77_1.BackColor = System.Drawing.Color.Transparent
		Me._Label77_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label77_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label77_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label77_1.Location = New System.Drawing.Point(4, 159)
		Me._Label77_1.Name = "_Label77_1"
		Me._Label77_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label77_1.Size = New System.Drawing.Size(50, 16)
		Me._Label77_1.TabIndex = 20
		Me._Label77_1.Text = "Values"
		'
		'Label11
		'
		Me.Label11.AutoSize = True
		Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(215, Byte), Integer))
		Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label11.Location = New System.Drawing.Point(3, 133)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(110, 18)
		Me.Label11.TabIndex = 19
		Me.Label11.Text = "Conditional Tax"
		'
		'Combo21
		'
		Me.Combo21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Combo21.Location = New System.Drawing.Point(266, 111)
		Me.Combo21.Name = "Combo21"
		Me.Combo21.Size = New System.Drawing.Size(74, 22)
		Me.Combo21.TabIndex = 18
		'
		'Combo20
		'
		Me.Combo20.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Combo20.Location = New System.Drawing.Point(266, 90)
		Me.Combo20.Name = "Combo20"
		Me.Combo20.Size = New System.Drawing.Size(74, 22)
		Me.Combo20.TabIndex = 16
		'
		'Combo16
		'
		Me.Combo16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Combo16.Location = New System.Drawing.Point(266, 67)
		Me.Combo16.Name = "Combo16"
		Me.Combo16.Size = New System.Drawing.Size(74, 22)
		Me.Combo16.TabIndex = 14
		'
		'Combo19
		'
		Me.Combo19.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Combo19.Location = New System.Drawing.Point(266, 44)
		Me.Combo19.Name = "Combo19"
		Me.Combo19.Size = New System.Drawing.Size(74, 22)
		Me.Combo19.TabIndex = 12
		'
		'Command22
		'
		Me.Command22.BackColor = System.Drawing.Color.Lime
		Me.Command22.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command22.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command22.Font = New System.Drawing.Font("Webdings", 9.0!)
		Me.Command22.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command22.Location = New System.Drawing.Point(340, 110)
		Me.Command22.Name = "Command22"
		Me.Command22.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command22.Size = New System.Drawing.Size(18, 22)
		Me.Command22.TabIndex = 286
		Me.Command22.TabStop = False
		Me.Command22.Text = "2"
		Me.Command22.UseVisualStyleBackColor = False
		'
		'Command21
		'
		Me.Command21.BackColor = System.Drawing.Color.Lime
		Me.Command21.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command21.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command21.Font = New System.Drawing.Font("Webdings", 9.0!)
		Me.Command21.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command21.Location = New System.Drawing.Point(340, 89)
		Me.Command21.Name = "Command21"
		Me.Command21.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command21.Size = New System.Drawing.Size(18, 22)
		Me.Command21.TabIndex = 285
		Me.Command21.TabStop = False
		Me.Command21.Text = "2"
		Me.Command21.UseVisualStyleBackColor = False
		'
		'Command20
		'
		Me.Command20.BackColor = System.Drawing.Color.Lime
		Me.Command20.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command20.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command20.Font = New System.Drawing.Font("Webdings", 9.0!)
		Me.Command20.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command20.Location = New System.Drawing.Point(340, 44)
		Me.Command20.Name = "Command20"
		Me.Command20.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command20.Size = New System.Drawing.Size(18, 22)
		Me.Command20.TabIndex = 284
		Me.Command20.TabStop = False
		Me.Command20.Text = "2"
		Me.Command20.UseVisualStyleBackColor = False
		'
		'Command12
		'
		Me.Command12.BackColor = System.Drawing.Color.Lime
		Me.Command12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command12.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command12.Font = New System.Drawing.Font("Webdings", 9.0!)
		Me.Command12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command12.Location = New System.Drawing.Point(340, 66)
		Me.Command12.Name = "Command12"
		Me.Command12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command12.Size = New System.Drawing.Size(18, 22)
		Me.Command12.TabIndex = 280
		Me.Command12.TabStop = False
		Me.Command12.Text = "2"
		Me.Command12.UseVisualStyleBackColor = False
		'
		'_Label64_1
		'
		Me._Label64_1.AutoSize = True
		Me._Label64_1.BackColor = System.Drawing.Color.Transparent
		Me._Label64_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label64_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label64_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label64_1.Location = New System.Drawing.Point(197, 110)
		Me._Label64_1.Name = "_Label64_1"
		Me._Label64_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label64_1.Size = New System.Drawing.Size(67, 16)
		Me._Label64_1.TabIndex = 17
		Me._Label64_1.Text = "Tin Tax (I)"
		'
		'_Label63_1
		'
		Me._Label63_1.AutoSize = True
		Me._Label63_1.BackColor = System.Drawing.Color.Transparent
		Me._Label63_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label63_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label63_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label63_1.Location = New System.Drawing.Point(196, 90)
		Me._Label63_1.Name = "_Label63_1"
		Me._Label63_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label63_1.Size = New System.Drawing.Size(69, 16)
		Me._Label63_1.TabIndex = 15
		Me._Label63_1.Text = "ToutTax(I)"
		'
		'_Label16_1
		'
		Me._Label16_1.AutoSize = True
		Me._Label16_1.BackColor = System.Drawing.Color.Transparent
		Me._Label16_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label16_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label16_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label16_1.Location = New System.Drawing.Point(196, 46)
		Me._Label16_1.Name = "_Label16_1"
		Me._Label16_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label16_1.Size = New System.Drawing.Size(71, 16)
		Me._Label16_1.TabIndex = 11
		Me._Label16_1.Text = "PURTax(I)"
		'
		'Label40
		'
		Me.Label40.AutoSize = True
		Me.Label40.BackColor = System.Drawing.Color.Transparent
		Me.Label40.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label40.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label40.Location = New System.Drawing.Point(196, 68)
		Me.Label40.Name = "Label40"
		Me.Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label40.Size = New System.Drawing.Size(70, 16)
		Me.Label40.TabIndex = 13
		Me.Label40.Text = "SaleTax(I)"
		'
		'Combo14
		'
		Me.Combo14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Combo14.Location = New System.Drawing.Point(92, 111)
		Me.Combo14.Name = "Combo14"
		Me.Combo14.Size = New System.Drawing.Size(82, 22)
		Me.Combo14.TabIndex = 9
		'
		'Combo11
		'
		Me.Combo11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Combo11.Location = New System.Drawing.Point(92, 88)
		Me.Combo11.Name = "Combo11"
		Me.Combo11.Size = New System.Drawing.Size(82, 22)
		Me.Combo11.TabIndex = 7
		'
		'Combo7
		'
		Me.Combo7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Combo7.Location = New System.Drawing.Point(92, 65)
		Me.Combo7.Name = "Combo7"
		Me.Combo7.Size = New System.Drawing.Size(82, 22)
		Me.Combo7.TabIndex = 5
		'
		'Combo5
		'
		Me.Combo5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Combo5.Location = New System.Drawing.Point(92, 42)
		Me.Combo5.Name = "Combo5"
		Me.Combo5.Size = New System.Drawing.Size(82, 22)
		Me.Combo5.TabIndex = 3
		'
		'Command14
		'
		Me.Command14.BackColor = System.Drawing.Color.Lime
		Me.Command14.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command14.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command14.Font = New System.Drawing.Font("Webdings", 9.0!)
		Me.Command14.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command14.Location = New System.Drawing.Point(174, 88)
		Me.Command14.Name = "Command14"
		Me.Command14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command14.Size = New System.Drawing.Size(18, 22)
		Me.Command14.TabIndex = 274
		Me.Command14.TabStop = False
		Me.Command14.Text = "2"
		Me.Command14.UseVisualStyleBackColor = False
		InitializeComponentPart2()
		InitializeComponentPart3()
		InitializeComponentPart4()
		InitializeComponentPart5()
	End Sub
#End Region
End Class
