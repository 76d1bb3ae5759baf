<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class asFrmBatchList_net
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		' Mono makes a bound grid's columns again when the grid's window is first made, dropping the
		' layout asBatchBrowsing_NET gives them before the list is shown; the window is made here.
		Dim gridWindow As IntPtr = DG.Handle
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
	Public WithEvents DG As System.Windows.Forms.DataGridView
	Public WithEvents cbEscaped As System.Windows.Forms.CheckBox
	Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
	Public WithEvents VerticalHorizontalBarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents OnlyVerticalBarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents OnlyHorizontalBarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents NoCellBorderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents Panel4 As System.Windows.Forms.Panel
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents lblProductName As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents lblProdCompany As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents lblProdGroup As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents lblBillingOn As System.Windows.Forms.Label
	Friend WithEvents Panel8 As System.Windows.Forms.Panel
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents lblBatches As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents lblToQty As System.Windows.Forms.Label
	Friend WithEvents Label17 As System.Windows.Forms.Label
	Public WithEvents lblCases As System.Windows.Forms.Label
	Friend WithEvents Label19 As System.Windows.Forms.Label
	Public WithEvents lblWeight As System.Windows.Forms.Label
	Public WithEvents lblSearchedText As System.Windows.Forms.Label
	Public WithEvents lblSelectedGodown As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.DG = New System.Windows.Forms.DataGridView()
		Me.cbEscaped = New System.Windows.Forms.CheckBox()
		Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.VerticalHorizontalBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.OnlyVerticalBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.OnlyHorizontalBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.NoCellBorderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.Panel4 = New System.Windows.Forms.Panel()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.lblProductName = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.lblProdCompany = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.lblProdGroup = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.lblBillingOn = New System.Windows.Forms.Label()
		Me.Panel8 = New System.Windows.Forms.Panel()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.lblBatches = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.lblToQty = New System.Windows.Forms.Label()
		Me.Label17 = New System.Windows.Forms.Label()
		Me.lblCases = New System.Windows.Forms.Label()
		Me.Label19 = New System.Windows.Forms.Label()
		Me.lblWeight = New System.Windows.Forms.Label()
		Me.lblSearchedText = New System.Windows.Forms.Label()
		Me.lblSelectedGodown = New System.Windows.Forms.Label()
		CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.ContextMenuStrip1.SuspendLayout()
		Me.Panel4.SuspendLayout()
		Me.Panel8.SuspendLayout()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(8, 6)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(60, 18)
		Me.Label1.Text = "Product"
		'
		'lblProductName
		'
		Me.lblProductName.Location = New System.Drawing.Point(70, 6)
		Me.lblProductName.Name = "lblProductName"
		Me.lblProductName.Size = New System.Drawing.Size(330, 18)
		Me.lblProductName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(410, 6)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(60, 18)
		Me.Label2.Text = "Company"
		'
		'lblProdCompany
		'
		Me.lblProdCompany.Location = New System.Drawing.Point(472, 6)
		Me.lblProdCompany.Name = "lblProdCompany"
		Me.lblProdCompany.Size = New System.Drawing.Size(220, 18)
		Me.lblProdCompany.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(8, 28)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(60, 18)
		Me.Label3.Text = "Group"
		'
		'lblProdGroup
		'
		Me.lblProdGroup.Location = New System.Drawing.Point(70, 28)
		Me.lblProdGroup.Name = "lblProdGroup"
		Me.lblProdGroup.Size = New System.Drawing.Size(330, 18)
		Me.lblProdGroup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(410, 28)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(60, 18)
		Me.Label4.Text = "Billing On"
		'
		'lblBillingOn
		'
		Me.lblBillingOn.Location = New System.Drawing.Point(472, 28)
		Me.lblBillingOn.Name = "lblBillingOn"
		Me.lblBillingOn.Size = New System.Drawing.Size(220, 18)
		Me.lblBillingOn.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
		'
		'Panel4
		'
		Me.Panel4.Controls.Add(Me.Label1)
		Me.Panel4.Controls.Add(Me.lblProductName)
		Me.Panel4.Controls.Add(Me.Label2)
		Me.Panel4.Controls.Add(Me.lblProdCompany)
		Me.Panel4.Controls.Add(Me.Label3)
		Me.Panel4.Controls.Add(Me.lblProdGroup)
		Me.Panel4.Controls.Add(Me.Label4)
		Me.Panel4.Controls.Add(Me.lblBillingOn)
		'
		'Label5
		'
		Me.Label5.Location = New System.Drawing.Point(8, 6)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(52, 18)
		Me.Label5.Text = "Batches"
		'
		'lblBatches
		'
		Me.lblBatches.Location = New System.Drawing.Point(62, 6)
		Me.lblBatches.Name = "lblBatches"
		Me.lblBatches.Size = New System.Drawing.Size(50, 18)
		Me.lblBatches.Text = "0"
		Me.lblBatches.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(118, 6)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(56, 18)
		Me.Label6.Text = "Total Qty"
		'
		'lblToQty
		'
		Me.lblToQty.Location = New System.Drawing.Point(176, 6)
		Me.lblToQty.Name = "lblToQty"
		Me.lblToQty.Size = New System.Drawing.Size(70, 18)
		Me.lblToQty.Text = "0"
		Me.lblToQty.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
		'
		'Label17
		'
		Me.Label17.Location = New System.Drawing.Point(252, 6)
		Me.Label17.Name = "Label17"
		Me.Label17.Size = New System.Drawing.Size(40, 18)
		Me.Label17.Text = "Cases"
		'
		'lblCases
		'
		Me.lblCases.Location = New System.Drawing.Point(294, 6)
		Me.lblCases.Name = "lblCases"
		Me.lblCases.Size = New System.Drawing.Size(70, 18)
		Me.lblCases.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
		'
		'Label19
		'
		Me.Label19.Location = New System.Drawing.Point(370, 6)
		Me.Label19.Name = "Label19"
		Me.Label19.Size = New System.Drawing.Size(44, 18)
		Me.Label19.Text = "Weight"
		'
		'lblWeight
		'
		Me.lblWeight.Location = New System.Drawing.Point(416, 6)
		Me.lblWeight.Name = "lblWeight"
		Me.lblWeight.Size = New System.Drawing.Size(70, 18)
		Me.lblWeight.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
		'
		'lblSearchedText
		'
		Me.lblSearchedText.Location = New System.Drawing.Point(492, 6)
		Me.lblSearchedText.Name = "lblSearchedText"
		Me.lblSearchedText.Size = New System.Drawing.Size(110, 18)
		Me.lblSearchedText.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
		'
		'lblSelectedGodown
		'
		Me.lblSelectedGodown.Location = New System.Drawing.Point(606, 6)
		Me.lblSelectedGodown.Name = "lblSelectedGodown"
		Me.lblSelectedGodown.Size = New System.Drawing.Size(90, 18)
		Me.lblSelectedGodown.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
		'
		'Panel8
		'
		Me.Panel8.Controls.Add(Me.Label5)
		Me.Panel8.Controls.Add(Me.lblBatches)
		Me.Panel8.Controls.Add(Me.Label6)
		Me.Panel8.Controls.Add(Me.lblToQty)
		Me.Panel8.Controls.Add(Me.Label17)
		Me.Panel8.Controls.Add(Me.lblCases)
		Me.Panel8.Controls.Add(Me.Label19)
		Me.Panel8.Controls.Add(Me.lblWeight)
		Me.Panel8.Controls.Add(Me.lblSearchedText)
		Me.Panel8.Controls.Add(Me.lblSelectedGodown)
		Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel4.Name = "Panel4"
		Me.Panel4.Size = New System.Drawing.Size(704, 50)
		Me.Panel8.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Panel8.Name = "Panel8"
		Me.Panel8.Size = New System.Drawing.Size(704, 30)
		'
		'DG
		'
		Me.DG.AllowUserToAddRows = False
		Me.DG.AllowUserToDeleteRows = False
		Me.DG.ReadOnly = True
		Me.DG.RowHeadersVisible = False
		Me.DG.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.DG.MultiSelect = False
		Me.DG.ContextMenuStrip = Me.ContextMenuStrip1
		Me.DG.Dock = System.Windows.Forms.DockStyle.Fill
		Me.DG.Name = "DG"
		Me.DG.TabIndex = 0
		'
		'cbEscaped
		'
		Me.cbEscaped.Name = "cbEscaped"
		Me.cbEscaped.Visible = False
		'
		'ContextMenuStrip1
		'
		Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VerticalHorizontalBarToolStripMenuItem, Me.OnlyVerticalBarToolStripMenuItem, Me.OnlyHorizontalBarToolStripMenuItem, Me.NoCellBorderToolStripMenuItem})
		Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
		'
		'VerticalHorizontalBarToolStripMenuItem
		'
		Me.VerticalHorizontalBarToolStripMenuItem.Name = "VerticalHorizontalBarToolStripMenuItem"
		Me.VerticalHorizontalBarToolStripMenuItem.Text = "Vertical && Horizontal Bar"
		'
		'OnlyVerticalBarToolStripMenuItem
		'
		Me.OnlyVerticalBarToolStripMenuItem.Name = "OnlyVerticalBarToolStripMenuItem"
		Me.OnlyVerticalBarToolStripMenuItem.Text = "Only Vertical Bar"
		'
		'OnlyHorizontalBarToolStripMenuItem
		'
		Me.OnlyHorizontalBarToolStripMenuItem.Name = "OnlyHorizontalBarToolStripMenuItem"
		Me.OnlyHorizontalBarToolStripMenuItem.Text = "Only Horizontal Bar"
		'
		'NoCellBorderToolStripMenuItem
		'
		Me.NoCellBorderToolStripMenuItem.Name = "NoCellBorderToolStripMenuItem"
		Me.NoCellBorderToolStripMenuItem.Text = "No Cell Border"
		'
		'asFrmBatchList_net
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(704, 300)
		Me.Controls.Add(Me.DG)
		Me.Controls.Add(Me.Panel4)
		Me.Controls.Add(Me.Panel8)
		Me.Controls.Add(Me.cbEscaped)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "asFrmBatchList_net"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Batch List"
		CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ContextMenuStrip1.ResumeLayout(False)
		Me.Panel4.ResumeLayout(False)
		Me.Panel8.ResumeLayout(False)
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
