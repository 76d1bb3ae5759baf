<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class asFrmBatchList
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
	Public WithEvents Frame1 As System.Windows.Forms.Panel
	Public WithEvents asGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Public WithEvents _Shape2_4 As System.Windows.Forms.Label
	Public WithEvents Shape2 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents Frame3 As System.Windows.Forms.Panel
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents lblProductName As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents lblProdCompany As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents lblProdGroup As System.Windows.Forms.Label
	Public WithEvents Frame4 As System.Windows.Forms.Panel
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents lblBillingOn As System.Windows.Forms.Label
	Public WithEvents lblSelectedGodown As System.Windows.Forms.Label
	Public WithEvents Frame5 As System.Windows.Forms.Panel
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents lblBatches As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents lblToQty As System.Windows.Forms.Label
	Public WithEvents Frame6 As System.Windows.Forms.Panel
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents lblCases As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents lblWeight As System.Windows.Forms.Label
	Public WithEvents lblSearchedText As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Text2 As System.Windows.Forms.TextBox
	Public WithEvents cbEscaped As System.Windows.Forms.CheckBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Frame1 = New System.Windows.Forms.Panel()
		Me.asGrid = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
		Me._Shape2_4 = New System.Windows.Forms.Label()
		Me.Shape2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Frame3 = New System.Windows.Forms.Panel()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.lblProductName = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.lblProdCompany = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.lblProdGroup = New System.Windows.Forms.Label()
		Me.Frame4 = New System.Windows.Forms.Panel()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.lblBillingOn = New System.Windows.Forms.Label()
		Me.lblSelectedGodown = New System.Windows.Forms.Label()
		Me.Frame5 = New System.Windows.Forms.Panel()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.lblBatches = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.lblToQty = New System.Windows.Forms.Label()
		Me.Frame6 = New System.Windows.Forms.Panel()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.lblCases = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.lblWeight = New System.Windows.Forms.Label()
		Me.lblSearchedText = New System.Windows.Forms.Label()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.Text2 = New System.Windows.Forms.TextBox()
		Me.cbEscaped = New System.Windows.Forms.CheckBox()
		CType(Me.asGrid, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Shape2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame1.SuspendLayout()
		Me.Frame3.SuspendLayout()
		Me.Frame4.SuspendLayout()
		Me.Frame5.SuspendLayout()
		Me.Frame6.SuspendLayout()
		Me.SuspendLayout()
		'
		'Frame1 : the batch grid inside its outline (Shape2(4)); callers size both to the rows
		'
		Me.Frame1.Controls.Add(Me.asGrid)
		Me.Frame1.Controls.Add(Me._Shape2_4)
		Me.Frame1.SetBounds(0, 0, 704, 147)
		Me.Frame1.Name = "Frame1"
		Me.asGrid.Dock = System.Windows.Forms.DockStyle.Fill
		Me.asGrid.Name = "asGrid"
		Me.asGrid.TabIndex = 0
		Me._Shape2_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Shape2_4.SetBounds(0, 0, 704, 147)
		Me._Shape2_4.Name = "_Shape2_4"
		'
		'Frame3 : product name, company and group
		'
		Me.Frame3.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.lblProductName, Me.Label2, Me.lblProdCompany, Me.Label3, Me.lblProdGroup})
		Me.Frame3.SetBounds(0, 150, 352, 66)
		Me.Frame3.Name = "Frame3"
		Me.Label1.SetBounds(3, 3, 70, 18)
		Me.Label1.Text = "Product"
		Me.lblProductName.SetBounds(75, 3, 274, 18)
		Me.lblProductName.Name = "lblProductName"
		Me.Label2.SetBounds(3, 24, 70, 18)
		Me.Label2.Text = "Company"
		Me.lblProdCompany.SetBounds(75, 24, 274, 18)
		Me.lblProdCompany.Name = "lblProdCompany"
		Me.Label3.SetBounds(3, 45, 70, 18)
		Me.Label3.Text = "Group"
		Me.lblProdGroup.SetBounds(75, 45, 274, 18)
		Me.lblProdGroup.Name = "lblProdGroup"
		'
		'Frame4 : billing rate and godown
		'
		Me.Frame4.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label4, Me.lblBillingOn, Me.lblSelectedGodown})
		Me.Frame4.SetBounds(355, 150, 120, 66)
		Me.Frame4.Name = "Frame4"
		Me.Label4.SetBounds(3, 3, 114, 18)
		Me.Label4.Text = "Billing On"
		Me.lblBillingOn.SetBounds(3, 24, 114, 18)
		Me.lblBillingOn.Name = "lblBillingOn"
		Me.lblSelectedGodown.SetBounds(3, 45, 114, 18)
		Me.lblSelectedGodown.Name = "lblSelectedGodown"
		'
		'Frame5 : batch count and total quantity
		'
		Me.Frame5.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label5, Me.lblBatches, Me.Label6, Me.lblToQty})
		Me.Frame5.SetBounds(478, 150, 110, 66)
		Me.Frame5.Name = "Frame5"
		Me.Label5.SetBounds(3, 3, 55, 18)
		Me.Label5.Text = "Batches"
		Me.lblBatches.SetBounds(60, 3, 47, 18)
		Me.lblBatches.Name = "lblBatches"
		Me.Label6.SetBounds(3, 24, 55, 18)
		Me.Label6.Text = "Tot Qty"
		Me.lblToQty.SetBounds(60, 24, 47, 18)
		Me.lblToQty.Name = "lblToQty"
		'
		'Frame6 : cases, weight and the typed search text
		'
		Me.Frame6.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label7, Me.lblCases, Me.Label8, Me.lblWeight, Me.lblSearchedText})
		Me.Frame6.SetBounds(591, 150, 113, 66)
		Me.Frame6.Name = "Frame6"
		Me.Label7.SetBounds(3, 3, 50, 18)
		Me.Label7.Text = "Cases"
		Me.lblCases.SetBounds(55, 3, 55, 18)
		Me.lblCases.Name = "lblCases"
		Me.Label8.SetBounds(3, 24, 50, 18)
		Me.Label8.Text = "Weight"
		Me.lblWeight.SetBounds(55, 24, 55, 18)
		Me.lblWeight.Name = "lblWeight"
		Me.lblSearchedText.SetBounds(3, 45, 107, 18)
		Me.lblSearchedText.Name = "lblSearchedText"
		'
		'Label9, Text2 and cbEscaped are hidden fields the callers read and set
		'
		Me.Label9.Visible = False
		Me.Label9.Name = "Label9"
		Me.Text2.Visible = False
		Me.Text2.Name = "Text2"
		Me.Text2.Text = "0"
		Me.cbEscaped.Visible = False
		Me.cbEscaped.Name = "cbEscaped"
		Me.cbEscaped.Text = "Escaped"
		'
		'asFrmBatchList
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(704, 219)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.Frame3)
		Me.Controls.Add(Me.Frame4)
		Me.Controls.Add(Me.Frame5)
		Me.Controls.Add(Me.Frame6)
		Me.Controls.Add(Me.Label9)
		Me.Controls.Add(Me.Text2)
		Me.Controls.Add(Me.cbEscaped)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "asFrmBatchList"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Batch List"
		Me.Shape2.SetIndex(Me._Shape2_4, CType(4, Short))
		CType(Me.Shape2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.asGrid, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame1.ResumeLayout(False)
		Me.Frame3.ResumeLayout(False)
		Me.Frame4.ResumeLayout(False)
		Me.Frame5.ResumeLayout(False)
		Me.Frame6.ResumeLayout(False)
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
