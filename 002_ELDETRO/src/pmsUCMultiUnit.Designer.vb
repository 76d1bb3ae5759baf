<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pmsUCMultiUnit
	Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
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
	Friend WithEvents pnlHead As System.Windows.Forms.Panel
	Friend WithEvents lblFactor As System.Windows.Forms.Label
	Friend WithEvents chkRetail As System.Windows.Forms.CheckBox
	Friend WithEvents chkBatchFactor As System.Windows.Forms.CheckBox
	Friend WithEvents chkUsePackFactor As System.Windows.Forms.CheckBox
	Friend WithEvents lblExpand As System.Windows.Forms.Label
	Friend WithEvents dg As System.Windows.Forms.DataGridView
	Friend WithEvents pnlFooter As System.Windows.Forms.Panel
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents txtTotalQty As System.Windows.Forms.TextBox
	Friend WithEvents txtQty As System.Windows.Forms.TextBox
	Friend WithEvents txtFree As System.Windows.Forms.TextBox
	Friend WithEvents txtMRpl As System.Windows.Forms.TextBox
	Friend WithEvents txtPack As System.Windows.Forms.TextBox
	Friend WithEvents lblPno1 As System.Windows.Forms.Label
	Friend WithEvents lblBatchNo As System.Windows.Forms.Label
	Friend WithEvents lblPrimaryUnit As System.Windows.Forms.Label
	Friend WithEvents lblQtyControl As System.Windows.Forms.Label
	Friend WithEvents lblNextControl As System.Windows.Forms.Label
	Friend WithEvents lblPrevControl As System.Windows.Forms.Label
	Friend WithEvents lblQFR As System.Windows.Forms.Label

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.pnlHead = New System.Windows.Forms.Panel()
		Me.lblFactor = New System.Windows.Forms.Label()
		Me.chkRetail = New System.Windows.Forms.CheckBox()
		Me.chkBatchFactor = New System.Windows.Forms.CheckBox()
		Me.chkUsePackFactor = New System.Windows.Forms.CheckBox()
		Me.lblExpand = New System.Windows.Forms.Label()
		Me.dg = New System.Windows.Forms.DataGridView()
		Me.pnlFooter = New System.Windows.Forms.Panel()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.txtTotalQty = New System.Windows.Forms.TextBox()
		Me.txtQty = New System.Windows.Forms.TextBox()
		Me.txtFree = New System.Windows.Forms.TextBox()
		Me.txtMRpl = New System.Windows.Forms.TextBox()
		Me.txtPack = New System.Windows.Forms.TextBox()
		Me.lblPno1 = New System.Windows.Forms.Label()
		Me.lblBatchNo = New System.Windows.Forms.Label()
		Me.lblPrimaryUnit = New System.Windows.Forms.Label()
		Me.lblQtyControl = New System.Windows.Forms.Label()
		Me.lblNextControl = New System.Windows.Forms.Label()
		Me.lblPrevControl = New System.Windows.Forms.Label()
		Me.lblQFR = New System.Windows.Forms.Label()
		CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.pnlHead.SuspendLayout()
		Me.pnlFooter.SuspendLayout()
		Me.SuspendLayout()
		'
		'pnlHead
		'
		Me.pnlHead.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.pnlHead.Controls.Add(Me.lblFactor)
		Me.pnlHead.Controls.Add(Me.chkRetail)
		Me.pnlHead.Controls.Add(Me.chkBatchFactor)
		Me.pnlHead.Controls.Add(Me.chkUsePackFactor)
		Me.pnlHead.Controls.Add(Me.lblExpand)
		Me.pnlHead.Location = New System.Drawing.Point(0, 0)
		Me.pnlHead.Name = "pnlHead"
		Me.pnlHead.Size = New System.Drawing.Size(546, 25)
		'
		'lblFactor
		'
		Me.lblFactor.Location = New System.Drawing.Point(4, 4)
		Me.lblFactor.Name = "lblFactor"
		Me.lblFactor.Size = New System.Drawing.Size(120, 18)
		'
		'chkRetail
		'
		Me.chkRetail.Location = New System.Drawing.Point(130, 3)
		Me.chkRetail.Name = "chkRetail"
		Me.chkRetail.Size = New System.Drawing.Size(70, 18)
		Me.chkRetail.Text = "Retail"
		'
		'chkBatchFactor
		'
		Me.chkBatchFactor.Location = New System.Drawing.Point(206, 3)
		Me.chkBatchFactor.Name = "chkBatchFactor"
		Me.chkBatchFactor.Size = New System.Drawing.Size(110, 18)
		Me.chkBatchFactor.Text = "Batch Factor"
		'
		'chkUsePackFactor
		'
		Me.chkUsePackFactor.Location = New System.Drawing.Point(322, 3)
		Me.chkUsePackFactor.Name = "chkUsePackFactor"
		Me.chkUsePackFactor.Size = New System.Drawing.Size(120, 18)
		Me.chkUsePackFactor.Text = "Use Pack Factor"
		'
		'lblExpand
		'
		Me.lblExpand.Location = New System.Drawing.Point(500, 4)
		Me.lblExpand.Name = "lblExpand"
		Me.lblExpand.Size = New System.Drawing.Size(40, 18)
		Me.lblExpand.Text = "[Esc]"
		'
		'dg
		'
		Me.dg.AllowUserToAddRows = False
		Me.dg.AllowUserToDeleteRows = False
		Me.dg.AllowUserToResizeRows = False
		Me.dg.RowHeadersVisible = False
		' Header and one row fit the 45-pixel grid the loader sets: Mono counts the hidden factor rows when it scrolls
		' to the entry row and fails when not even one row fits.
		Me.dg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.dg.ColumnHeadersHeight = 18
		Me.dg.RowTemplate.Height = 18
		Me.dg.Location = New System.Drawing.Point(0, 26)
		Me.dg.Name = "dg"
		Me.dg.Size = New System.Drawing.Size(546, 45)
		Me.dg.TabIndex = 0
		'
		'pnlFooter
		'
		Me.pnlFooter.Controls.Add(Me.Label1)
		Me.pnlFooter.Controls.Add(Me.txtTotalQty)
		Me.pnlFooter.Location = New System.Drawing.Point(0, 74)
		Me.pnlFooter.Name = "pnlFooter"
		Me.pnlFooter.Size = New System.Drawing.Size(546, 26)
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(300, 4)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(120, 18)
		Me.Label1.Text = "Total (primary unit)"
		'
		'txtTotalQty
		'
		Me.txtTotalQty.Location = New System.Drawing.Point(424, 2)
		Me.txtTotalQty.Name = "txtTotalQty"
		Me.txtTotalQty.ReadOnly = True
		Me.txtTotalQty.Size = New System.Drawing.Size(116, 20)
		Me.txtTotalQty.TabStop = False
		'
		'txtQty
		'
		Me.txtQty.Name = "txtQty"
		Me.txtQty.Visible = False
		'
		'txtFree
		'
		Me.txtFree.Name = "txtFree"
		Me.txtFree.Visible = False
		'
		'txtMRpl
		'
		Me.txtMRpl.Name = "txtMRpl"
		Me.txtMRpl.Visible = False
		'
		'txtPack
		'
		Me.txtPack.Name = "txtPack"
		Me.txtPack.Visible = False
		'
		'lblPno1
		'
		Me.lblPno1.Name = "lblPno1"
		Me.lblPno1.Visible = False
		'
		'lblBatchNo
		'
		Me.lblBatchNo.Name = "lblBatchNo"
		Me.lblBatchNo.Visible = False
		'
		'lblPrimaryUnit
		'
		Me.lblPrimaryUnit.Name = "lblPrimaryUnit"
		Me.lblPrimaryUnit.Visible = False
		'
		'lblQtyControl
		'
		Me.lblQtyControl.Name = "lblQtyControl"
		Me.lblQtyControl.Visible = False
		'
		'lblNextControl
		'
		Me.lblNextControl.Name = "lblNextControl"
		Me.lblNextControl.Visible = False
		'
		'lblPrevControl
		'
		Me.lblPrevControl.Name = "lblPrevControl"
		Me.lblPrevControl.Visible = False
		'
		'lblQFR
		'
		Me.lblQFR.Name = "lblQFR"
		Me.lblQFR.Visible = False
		'
		'pmsUCMultiUnit
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Controls.Add(Me.pnlHead)
		Me.Controls.Add(Me.dg)
		Me.Controls.Add(Me.pnlFooter)
		Me.Controls.Add(Me.txtQty)
		Me.Controls.Add(Me.txtFree)
		Me.Controls.Add(Me.txtMRpl)
		Me.Controls.Add(Me.txtPack)
		Me.Controls.Add(Me.lblPno1)
		Me.Controls.Add(Me.lblBatchNo)
		Me.Controls.Add(Me.lblPrimaryUnit)
		Me.Controls.Add(Me.lblQtyControl)
		Me.Controls.Add(Me.lblNextControl)
		Me.Controls.Add(Me.lblPrevControl)
		Me.Controls.Add(Me.lblQFR)
		Me.Name = "pmsUCMultiUnit"
		Me.Size = New System.Drawing.Size(546, 126)
		Me.Visible = False
		CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
		Me.pnlHead.ResumeLayout(False)
		Me.pnlFooter.ResumeLayout(False)
		Me.pnlFooter.PerformLayout()
		Me.ResumeLayout(False)
	End Sub
End Class
