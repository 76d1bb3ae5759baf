<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Sk_FrmSplitgrid1
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents MSHFlexGrid3 As AxMSHFlexGridArray.AxMSHFlexGridArray
	Public WithEvents _MSHFlexGrid3_0 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Public WithEvents _MSHFlexGrid3_1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Public WithEvents _MSHFlexGrid3_2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Public WithEvents _MSHFlexGrid3_3 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Timer1 As System.Windows.Forms.Timer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.MSHFlexGrid3 = New AxMSHFlexGridArray.AxMSHFlexGridArray(Me.components)
		Me._MSHFlexGrid3_0 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
		Me._MSHFlexGrid3_1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
		Me._MSHFlexGrid3_2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
		Me._MSHFlexGrid3_3 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MSHFlexGrid3_0, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MSHFlexGrid3_1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MSHFlexGrid3_2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MSHFlexGrid3_3, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'_MSHFlexGrid3_0 .. _MSHFlexGrid3_3: top-left, top-right, bottom-left, bottom-right panes
		'
		Me._MSHFlexGrid3_0.Name = "_MSHFlexGrid3_0"
		Me._MSHFlexGrid3_1.Name = "_MSHFlexGrid3_1"
		Me._MSHFlexGrid3_2.Name = "_MSHFlexGrid3_2"
		Me._MSHFlexGrid3_3.Name = "_MSHFlexGrid3_3"
		Me._MSHFlexGrid3_3.TabIndex = 0
		Me.MSHFlexGrid3.SetIndex(Me._MSHFlexGrid3_0, CType(0, Short))
		Me.MSHFlexGrid3.SetIndex(Me._MSHFlexGrid3_1, CType(1, Short))
		Me.MSHFlexGrid3.SetIndex(Me._MSHFlexGrid3_2, CType(2, Short))
		Me.MSHFlexGrid3.SetIndex(Me._MSHFlexGrid3_3, CType(3, Short))
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Name = "Label1"
		Me.Label1.Visible = False
		'
		'Timer1
		'
		Me.Timer1.Interval = 200
		'
		'Sk_FrmSplitgrid1
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(600, 400)
		Me.Controls.Add(Me._MSHFlexGrid3_0)
		Me.Controls.Add(Me._MSHFlexGrid3_1)
		Me.Controls.Add(Me._MSHFlexGrid3_2)
		Me.Controls.Add(Me._MSHFlexGrid3_3)
		Me.Controls.Add(Me.Label1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.KeyPreview = True
		Me.Name = "Sk_FrmSplitgrid1"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MSHFlexGrid3_0, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MSHFlexGrid3_1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MSHFlexGrid3_2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MSHFlexGrid3_3, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
