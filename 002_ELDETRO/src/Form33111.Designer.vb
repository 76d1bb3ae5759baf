<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form33111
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
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Text101 As System.Windows.Forms.MaskedTextBox
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Text3 As System.Windows.Forms.TextBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Text2 As System.Windows.Forms.TextBox
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Text5 As System.Windows.Forms.TextBox
	Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents BtnAcceptPrint As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Text1 = New System.Windows.Forms.TextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Text101 = New System.Windows.Forms.MaskedTextBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Text3 = New System.Windows.Forms.TextBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Text2 = New System.Windows.Forms.TextBox()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Text5 = New System.Windows.Forms.TextBox()
		Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.BtnAcceptPrint = New System.Windows.Forms.Button()
		CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Header : dispatch number and date
		'
		Me.Label1.SetBounds(12, 12, 90, 20)
		Me.Label1.Text = "Lr Dispatch No"
		Me.Text1.SetBounds(105, 10, 90, 20)
		Me.Text1.Name = "Text1"
		Me.Text1.TabIndex = 0
		Me.Label2.SetBounds(220, 12, 40, 20)
		Me.Label2.Text = "Date"
		Me.Text101.SetBounds(262, 10, 90, 20)
		Me.Text101.Mask = "##/##/####"
		Me.Text101.Name = "Text101"
		Me.Text101.TabIndex = 1
		'
		'Line : invoice number (Label3 shows what was found for it), courier and consignment
		'
		Me.Label4.SetBounds(12, 42, 90, 20)
		Me.Label4.Text = "Inv No"
		Me.Text3.SetBounds(105, 40, 90, 20)
		Me.Text3.Name = "Text3"
		Me.Text3.TabIndex = 2
		Me.Label3.SetBounds(220, 42, 300, 20)
		Me.Label3.Name = "Label3"
		Me.Label5.SetBounds(12, 72, 90, 20)
		Me.Label5.Text = "Courier Name"
		Me.Text2.SetBounds(105, 70, 250, 20)
		Me.Text2.Name = "Text2"
		Me.Text2.TabIndex = 3
		Me.Label6.SetBounds(370, 72, 90, 20)
		Me.Label6.Text = "Consingment No"
		Me.Text5.SetBounds(462, 70, 150, 20)
		Me.Text5.Name = "Text5"
		Me.Text5.TabIndex = 4
		'
		'MSHFlexGrid1 : the dispatch lines (layout set by RkResizeMshflexgridlrdispatch)
		'
		Me.MSHFlexGrid1.SetBounds(12, 100, 800, 300)
		Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
		Me.MSHFlexGrid1.TabIndex = 5
		'
		'Command1 / BtnAcceptPrint
		'
		Me.Command1.SetBounds(600, 410, 100, 28)
		Me.Command1.Name = "Command1"
		Me.Command1.Text = "&Accept"
		Me.Command1.TabIndex = 6
		Me.BtnAcceptPrint.SetBounds(710, 410, 100, 28)
		Me.BtnAcceptPrint.Name = "BtnAcceptPrint"
		Me.BtnAcceptPrint.Text = "Accept &Print"
		Me.BtnAcceptPrint.TabIndex = 7
		'
		'Form33111
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(824, 450)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.Text1, Me.Label2, Me.Text101, Me.Label4, Me.Text3, Me.Label3, Me.Label5, Me.Text2, Me.Label6, Me.Text5, Me.MSHFlexGrid1, Me.Command1, Me.BtnAcceptPrint})
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.Name = "Form33111"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Lr Dispatch"
		CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
