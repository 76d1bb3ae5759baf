<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SV_frmDataMaster_271011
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
	Public WithEvents cmdEdit As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
	Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
	Friend WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Public WithEvents _cmdEdit_0 As System.Windows.Forms.Button
	Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
	Friend WithEvents MSHFlexGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Public WithEvents _cmdEdit_1 As System.Windows.Forms.Button
	Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
	Friend WithEvents MSHFlexGrid3 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Public WithEvents _cmdEdit_2 As System.Windows.Forms.Button
	Friend WithEvents Frame4 As System.Windows.Forms.GroupBox
	Friend WithEvents MSHFlexGrid4 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Public WithEvents _cmdEdit_3 As System.Windows.Forms.Button
	Friend WithEvents Frame5 As System.Windows.Forms.GroupBox
	Friend WithEvents MSHFlexGrid5 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Public WithEvents _cmdEdit_4 As System.Windows.Forms.Button
	Friend WithEvents Frame6 As System.Windows.Forms.GroupBox
	Friend WithEvents MSHFlexGrid6 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Public WithEvents _cmdEdit_5 As System.Windows.Forms.Button
	Friend WithEvents txtEdit As System.Windows.Forms.TextBox
	Friend WithEvents txtEditNum As System.Windows.Forms.TextBox
	Friend WithEvents txtDate As System.Windows.Forms.MaskedTextBox
	Friend WithEvents cboBool As System.Windows.Forms.ComboBox
	Friend WithEvents cboList1 As System.Windows.Forms.ComboBox

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.cmdEdit = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
		Me._cmdEdit_0 = New System.Windows.Forms.Button()
		Me.Frame2 = New System.Windows.Forms.GroupBox()
		Me.MSHFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
		Me._cmdEdit_1 = New System.Windows.Forms.Button()
		Me.Frame3 = New System.Windows.Forms.GroupBox()
		Me.MSHFlexGrid3 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
		Me._cmdEdit_2 = New System.Windows.Forms.Button()
		Me.Frame4 = New System.Windows.Forms.GroupBox()
		Me.MSHFlexGrid4 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
		Me._cmdEdit_3 = New System.Windows.Forms.Button()
		Me.Frame5 = New System.Windows.Forms.GroupBox()
		Me.MSHFlexGrid5 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
		Me._cmdEdit_4 = New System.Windows.Forms.Button()
		Me.Frame6 = New System.Windows.Forms.GroupBox()
		Me.MSHFlexGrid6 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
		Me._cmdEdit_5 = New System.Windows.Forms.Button()
		Me.txtEdit = New System.Windows.Forms.TextBox()
		Me.txtEditNum = New System.Windows.Forms.TextBox()
		Me.txtDate = New System.Windows.Forms.MaskedTextBox()
		Me.cboBool = New System.Windows.Forms.ComboBox()
		Me.cboList1 = New System.Windows.Forms.ComboBox()
		CType(Me.cmdEdit, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Frame1
		'
		Me.Frame1.Controls.Add(Me.MSHFlexGrid1)
		Me.Frame1.Location = New System.Drawing.Point(4, 34)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Size = New System.Drawing.Size(256, 226)
		Me.Frame1.Visible = True
		'
		'MSHFlexGrid1
		'
		Me.MSHFlexGrid1.Location = New System.Drawing.Point(4, 16)
		Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
		Me.MSHFlexGrid1.Size = New System.Drawing.Size(248, 206)
		Me.MSHFlexGrid1.TabIndex = 1
		'
		'_cmdEdit_0
		'
		Me._cmdEdit_0.Location = New System.Drawing.Point(4, 4)
		Me._cmdEdit_0.Name = "_cmdEdit_0"
		Me._cmdEdit_0.Size = New System.Drawing.Size(106, 26)
		Me._cmdEdit_0.Visible = False
		Me.cmdEdit.SetIndex(Me._cmdEdit_0, CType(0, Short))
		'
		'Frame2
		'
		Me.Frame2.Controls.Add(Me.MSHFlexGrid2)
		Me.Frame2.Location = New System.Drawing.Point(264, 34)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Size = New System.Drawing.Size(256, 226)
		Me.Frame2.Visible = False
		'
		'MSHFlexGrid2
		'
		Me.MSHFlexGrid2.Location = New System.Drawing.Point(4, 16)
		Me.MSHFlexGrid2.Name = "MSHFlexGrid2"
		Me.MSHFlexGrid2.Size = New System.Drawing.Size(248, 206)
		Me.MSHFlexGrid2.TabIndex = 2
		'
		'_cmdEdit_1
		'
		Me._cmdEdit_1.Location = New System.Drawing.Point(114, 4)
		Me._cmdEdit_1.Name = "_cmdEdit_1"
		Me._cmdEdit_1.Size = New System.Drawing.Size(106, 26)
		Me._cmdEdit_1.Visible = False
		Me.cmdEdit.SetIndex(Me._cmdEdit_1, CType(1, Short))
		'
		'Frame3
		'
		Me.Frame3.Controls.Add(Me.MSHFlexGrid3)
		Me.Frame3.Location = New System.Drawing.Point(524, 34)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Size = New System.Drawing.Size(256, 226)
		Me.Frame3.Visible = False
		'
		'MSHFlexGrid3
		'
		Me.MSHFlexGrid3.Location = New System.Drawing.Point(4, 16)
		Me.MSHFlexGrid3.Name = "MSHFlexGrid3"
		Me.MSHFlexGrid3.Size = New System.Drawing.Size(248, 206)
		Me.MSHFlexGrid3.TabIndex = 3
		'
		'_cmdEdit_2
		'
		Me._cmdEdit_2.Location = New System.Drawing.Point(224, 4)
		Me._cmdEdit_2.Name = "_cmdEdit_2"
		Me._cmdEdit_2.Size = New System.Drawing.Size(106, 26)
		Me._cmdEdit_2.Visible = False
		Me.cmdEdit.SetIndex(Me._cmdEdit_2, CType(2, Short))
		'
		'Frame4
		'
		Me.Frame4.Controls.Add(Me.MSHFlexGrid4)
		Me.Frame4.Location = New System.Drawing.Point(4, 264)
		Me.Frame4.Name = "Frame4"
		Me.Frame4.Size = New System.Drawing.Size(256, 226)
		Me.Frame4.Visible = False
		'
		'MSHFlexGrid4
		'
		Me.MSHFlexGrid4.Location = New System.Drawing.Point(4, 16)
		Me.MSHFlexGrid4.Name = "MSHFlexGrid4"
		Me.MSHFlexGrid4.Size = New System.Drawing.Size(248, 206)
		Me.MSHFlexGrid4.TabIndex = 4
		'
		'_cmdEdit_3
		'
		Me._cmdEdit_3.Location = New System.Drawing.Point(334, 4)
		Me._cmdEdit_3.Name = "_cmdEdit_3"
		Me._cmdEdit_3.Size = New System.Drawing.Size(106, 26)
		Me._cmdEdit_3.Visible = False
		Me.cmdEdit.SetIndex(Me._cmdEdit_3, CType(3, Short))
		'
		'Frame5
		'
		Me.Frame5.Controls.Add(Me.MSHFlexGrid5)
		Me.Frame5.Location = New System.Drawing.Point(264, 264)
		Me.Frame5.Name = "Frame5"
		Me.Frame5.Size = New System.Drawing.Size(256, 226)
		Me.Frame5.Visible = False
		'
		'MSHFlexGrid5
		'
		Me.MSHFlexGrid5.Location = New System.Drawing.Point(4, 16)
		Me.MSHFlexGrid5.Name = "MSHFlexGrid5"
		Me.MSHFlexGrid5.Size = New System.Drawing.Size(248, 206)
		Me.MSHFlexGrid5.TabIndex = 5
		'
		'_cmdEdit_4
		'
		Me._cmdEdit_4.Location = New System.Drawing.Point(444, 4)
		Me._cmdEdit_4.Name = "_cmdEdit_4"
		Me._cmdEdit_4.Size = New System.Drawing.Size(106, 26)
		Me._cmdEdit_4.Visible = False
		Me.cmdEdit.SetIndex(Me._cmdEdit_4, CType(4, Short))
		'
		'Frame6
		'
		Me.Frame6.Controls.Add(Me.MSHFlexGrid6)
		Me.Frame6.Location = New System.Drawing.Point(524, 264)
		Me.Frame6.Name = "Frame6"
		Me.Frame6.Size = New System.Drawing.Size(256, 226)
		Me.Frame6.Visible = False
		'
		'MSHFlexGrid6
		'
		Me.MSHFlexGrid6.Location = New System.Drawing.Point(4, 16)
		Me.MSHFlexGrid6.Name = "MSHFlexGrid6"
		Me.MSHFlexGrid6.Size = New System.Drawing.Size(248, 206)
		Me.MSHFlexGrid6.TabIndex = 6
		'
		'_cmdEdit_5
		'
		Me._cmdEdit_5.Location = New System.Drawing.Point(554, 4)
		Me._cmdEdit_5.Name = "_cmdEdit_5"
		Me._cmdEdit_5.Size = New System.Drawing.Size(106, 26)
		Me._cmdEdit_5.Visible = False
		Me.cmdEdit.SetIndex(Me._cmdEdit_5, CType(5, Short))
		'
		'txtEdit, txtEditNum, txtDate, cboBool, cboList1: cell editors laid over the grid being edited
		'
		Me.txtEdit.Name = "txtEdit"
		Me.txtEdit.Visible = False
		Me.txtEditNum.Name = "txtEditNum"
		Me.txtEditNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.txtEditNum.Visible = False
		Me.txtDate.Mask = "00/00/0000"
		Me.txtDate.Name = "txtDate"
		Me.txtDate.Visible = False
		Me.cboBool.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboBool.Items.AddRange(New Object() {"True", "False"})
		Me.cboBool.Name = "cboBool"
		Me.cboBool.Visible = False
		Me.cboList1.Name = "cboList1"
		Me.cboList1.Visible = False
		'
		'SV_frmDataMaster_271011
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(788, 500)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me._cmdEdit_0)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me._cmdEdit_1)
		Me.Controls.Add(Me.Frame3)
		Me.Controls.Add(Me._cmdEdit_2)
		Me.Controls.Add(Me.Frame4)
		Me.Controls.Add(Me._cmdEdit_3)
		Me.Controls.Add(Me.Frame5)
		Me.Controls.Add(Me._cmdEdit_4)
		Me.Controls.Add(Me.Frame6)
		Me.Controls.Add(Me._cmdEdit_5)
		Me.Controls.Add(Me.txtEdit)
		Me.Controls.Add(Me.txtEditNum)
		Me.Controls.Add(Me.txtDate)
		Me.Controls.Add(Me.cboBool)
		Me.Controls.Add(Me.cboList1)
		Me.KeyPreview = True
		Me.Name = "SV_frmDataMaster_271011"
		Me.Text = "Data Master"
		CType(Me.cmdEdit, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
