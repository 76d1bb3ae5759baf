<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pmsSaleQuantityF2F3Detail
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
	Friend WithEvents Caption1 As System.Windows.Forms.Label
	Friend WithEvents lblInv As System.Windows.Forms.Label
	Friend WithEvents Caption2 As System.Windows.Forms.Label
	Friend WithEvents lblQty As System.Windows.Forms.Label
	Friend WithEvents Caption3 As System.Windows.Forms.Label
	Friend WithEvents lblScheme As System.Windows.Forms.Label
	Friend WithEvents Caption4 As System.Windows.Forms.Label
	Friend WithEvents lblRate As System.Windows.Forms.Label
	Friend WithEvents Caption5 As System.Windows.Forms.Label
	Friend WithEvents lblMrp As System.Windows.Forms.Label
	Friend WithEvents Caption6 As System.Windows.Forms.Label
	Friend WithEvents lblNetRate As System.Windows.Forms.Label
	Friend WithEvents Caption7 As System.Windows.Forms.Label
	Friend WithEvents lblTaxPlan As System.Windows.Forms.Label
	Friend WithEvents Caption8 As System.Windows.Forms.Label
	Friend WithEvents lblDiscount As System.Windows.Forms.Label
	Friend WithEvents Caption9 As System.Windows.Forms.Label
	Friend WithEvents lblDisRs As System.Windows.Forms.Label
	Friend WithEvents Caption10 As System.Windows.Forms.Label
	Friend WithEvents lblDiscAmt As System.Windows.Forms.Label
	Friend WithEvents Caption11 As System.Windows.Forms.Label
	Friend WithEvents lblDis1 As System.Windows.Forms.Label
	Friend WithEvents Caption12 As System.Windows.Forms.Label
	Friend WithEvents lblDis2 As System.Windows.Forms.Label
	Friend WithEvents Caption13 As System.Windows.Forms.Label
	Friend WithEvents lblDis3 As System.Windows.Forms.Label
	Friend WithEvents Caption14 As System.Windows.Forms.Label
	Friend WithEvents lblDis4 As System.Windows.Forms.Label

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.Caption1 = New System.Windows.Forms.Label()
		Me.lblInv = New System.Windows.Forms.Label()
		Me.Caption2 = New System.Windows.Forms.Label()
		Me.lblQty = New System.Windows.Forms.Label()
		Me.Caption3 = New System.Windows.Forms.Label()
		Me.lblScheme = New System.Windows.Forms.Label()
		Me.Caption4 = New System.Windows.Forms.Label()
		Me.lblRate = New System.Windows.Forms.Label()
		Me.Caption5 = New System.Windows.Forms.Label()
		Me.lblMrp = New System.Windows.Forms.Label()
		Me.Caption6 = New System.Windows.Forms.Label()
		Me.lblNetRate = New System.Windows.Forms.Label()
		Me.Caption7 = New System.Windows.Forms.Label()
		Me.lblTaxPlan = New System.Windows.Forms.Label()
		Me.Caption8 = New System.Windows.Forms.Label()
		Me.lblDiscount = New System.Windows.Forms.Label()
		Me.Caption9 = New System.Windows.Forms.Label()
		Me.lblDisRs = New System.Windows.Forms.Label()
		Me.Caption10 = New System.Windows.Forms.Label()
		Me.lblDiscAmt = New System.Windows.Forms.Label()
		Me.Caption11 = New System.Windows.Forms.Label()
		Me.lblDis1 = New System.Windows.Forms.Label()
		Me.Caption12 = New System.Windows.Forms.Label()
		Me.lblDis2 = New System.Windows.Forms.Label()
		Me.Caption13 = New System.Windows.Forms.Label()
		Me.lblDis3 = New System.Windows.Forms.Label()
		Me.Caption14 = New System.Windows.Forms.Label()
		Me.lblDis4 = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		'
		'Caption1
		'
		Me.Caption1.Location = New System.Drawing.Point(6, 4)
		Me.Caption1.Name = "Caption1"
		Me.Caption1.Size = New System.Drawing.Size(70, 18)
		Me.Caption1.TabIndex = 0
		Me.Caption1.Text = "Inv."
		'
		'lblInv
		'
		Me.lblInv.Location = New System.Drawing.Point(78, 4)
		Me.lblInv.Name = "lblInv"
		Me.lblInv.Size = New System.Drawing.Size(96, 18)
		Me.lblInv.TabIndex = 1
		'
		'Caption2
		'
		Me.Caption2.Location = New System.Drawing.Point(178, 4)
		Me.Caption2.Name = "Caption2"
		Me.Caption2.Size = New System.Drawing.Size(70, 18)
		Me.Caption2.TabIndex = 2
		Me.Caption2.Text = "Qty"
		'
		'lblQty
		'
		Me.lblQty.Location = New System.Drawing.Point(250, 4)
		Me.lblQty.Name = "lblQty"
		Me.lblQty.Size = New System.Drawing.Size(96, 18)
		Me.lblQty.TabIndex = 3
		'
		'Caption3
		'
		Me.Caption3.Location = New System.Drawing.Point(350, 4)
		Me.Caption3.Name = "Caption3"
		Me.Caption3.Size = New System.Drawing.Size(70, 18)
		Me.Caption3.TabIndex = 4
		Me.Caption3.Text = "Scheme"
		'
		'lblScheme
		'
		Me.lblScheme.Location = New System.Drawing.Point(422, 4)
		Me.lblScheme.Name = "lblScheme"
		Me.lblScheme.Size = New System.Drawing.Size(96, 18)
		Me.lblScheme.TabIndex = 5
		'
		'Caption4
		'
		Me.Caption4.Location = New System.Drawing.Point(6, 24)
		Me.Caption4.Name = "Caption4"
		Me.Caption4.Size = New System.Drawing.Size(70, 18)
		Me.Caption4.TabIndex = 6
		Me.Caption4.Text = "Rate"
		'
		'lblRate
		'
		Me.lblRate.Location = New System.Drawing.Point(78, 24)
		Me.lblRate.Name = "lblRate"
		Me.lblRate.Size = New System.Drawing.Size(96, 18)
		Me.lblRate.TabIndex = 7
		'
		'Caption5
		'
		Me.Caption5.Location = New System.Drawing.Point(178, 24)
		Me.Caption5.Name = "Caption5"
		Me.Caption5.Size = New System.Drawing.Size(70, 18)
		Me.Caption5.TabIndex = 8
		Me.Caption5.Text = "MRP"
		'
		'lblMrp
		'
		Me.lblMrp.Location = New System.Drawing.Point(250, 24)
		Me.lblMrp.Name = "lblMrp"
		Me.lblMrp.Size = New System.Drawing.Size(96, 18)
		Me.lblMrp.TabIndex = 9
		'
		'Caption6
		'
		Me.Caption6.Location = New System.Drawing.Point(350, 24)
		Me.Caption6.Name = "Caption6"
		Me.Caption6.Size = New System.Drawing.Size(70, 18)
		Me.Caption6.TabIndex = 10
		Me.Caption6.Text = "Net Rate"
		'
		'lblNetRate
		'
		Me.lblNetRate.Location = New System.Drawing.Point(422, 24)
		Me.lblNetRate.Name = "lblNetRate"
		Me.lblNetRate.Size = New System.Drawing.Size(96, 18)
		Me.lblNetRate.TabIndex = 11
		'
		'Caption7
		'
		Me.Caption7.Location = New System.Drawing.Point(6, 44)
		Me.Caption7.Name = "Caption7"
		Me.Caption7.Size = New System.Drawing.Size(70, 18)
		Me.Caption7.TabIndex = 12
		Me.Caption7.Text = "Tax"
		'
		'lblTaxPlan
		'
		Me.lblTaxPlan.Location = New System.Drawing.Point(78, 44)
		Me.lblTaxPlan.Name = "lblTaxPlan"
		Me.lblTaxPlan.Size = New System.Drawing.Size(96, 18)
		Me.lblTaxPlan.TabIndex = 13
		'
		'Caption8
		'
		Me.Caption8.Location = New System.Drawing.Point(178, 44)
		Me.Caption8.Name = "Caption8"
		Me.Caption8.Size = New System.Drawing.Size(70, 18)
		Me.Caption8.TabIndex = 14
		Me.Caption8.Text = "Disc %"
		'
		'lblDiscount
		'
		Me.lblDiscount.Location = New System.Drawing.Point(250, 44)
		Me.lblDiscount.Name = "lblDiscount"
		Me.lblDiscount.Size = New System.Drawing.Size(96, 18)
		Me.lblDiscount.TabIndex = 15
		'
		'Caption9
		'
		Me.Caption9.Location = New System.Drawing.Point(350, 44)
		Me.Caption9.Name = "Caption9"
		Me.Caption9.Size = New System.Drawing.Size(70, 18)
		Me.Caption9.TabIndex = 16
		Me.Caption9.Text = "Disc Rs"
		'
		'lblDisRs
		'
		Me.lblDisRs.Location = New System.Drawing.Point(422, 44)
		Me.lblDisRs.Name = "lblDisRs"
		Me.lblDisRs.Size = New System.Drawing.Size(96, 18)
		Me.lblDisRs.TabIndex = 17
		'
		'Caption10
		'
		Me.Caption10.Location = New System.Drawing.Point(6, 64)
		Me.Caption10.Name = "Caption10"
		Me.Caption10.Size = New System.Drawing.Size(70, 18)
		Me.Caption10.TabIndex = 18
		Me.Caption10.Text = "Disc Amt"
		'
		'lblDiscAmt
		'
		Me.lblDiscAmt.Location = New System.Drawing.Point(78, 64)
		Me.lblDiscAmt.Name = "lblDiscAmt"
		Me.lblDiscAmt.Size = New System.Drawing.Size(96, 18)
		Me.lblDiscAmt.TabIndex = 19
		'
		'Caption11
		'
		Me.Caption11.Location = New System.Drawing.Point(178, 64)
		Me.Caption11.Name = "Caption11"
		Me.Caption11.Size = New System.Drawing.Size(70, 18)
		Me.Caption11.TabIndex = 20
		Me.Caption11.Text = "Disc 1"
		'
		'lblDis1
		'
		Me.lblDis1.Location = New System.Drawing.Point(250, 64)
		Me.lblDis1.Name = "lblDis1"
		Me.lblDis1.Size = New System.Drawing.Size(96, 18)
		Me.lblDis1.TabIndex = 21
		'
		'Caption12
		'
		Me.Caption12.Location = New System.Drawing.Point(350, 64)
		Me.Caption12.Name = "Caption12"
		Me.Caption12.Size = New System.Drawing.Size(70, 18)
		Me.Caption12.TabIndex = 22
		Me.Caption12.Text = "Disc 2"
		'
		'lblDis2
		'
		Me.lblDis2.Location = New System.Drawing.Point(422, 64)
		Me.lblDis2.Name = "lblDis2"
		Me.lblDis2.Size = New System.Drawing.Size(96, 18)
		Me.lblDis2.TabIndex = 23
		'
		'Caption13
		'
		Me.Caption13.Location = New System.Drawing.Point(6, 84)
		Me.Caption13.Name = "Caption13"
		Me.Caption13.Size = New System.Drawing.Size(70, 18)
		Me.Caption13.TabIndex = 24
		Me.Caption13.Text = "Disc 3"
		'
		'lblDis3
		'
		Me.lblDis3.Location = New System.Drawing.Point(78, 84)
		Me.lblDis3.Name = "lblDis3"
		Me.lblDis3.Size = New System.Drawing.Size(96, 18)
		Me.lblDis3.TabIndex = 25
		'
		'Caption14
		'
		Me.Caption14.Location = New System.Drawing.Point(178, 84)
		Me.Caption14.Name = "Caption14"
		Me.Caption14.Size = New System.Drawing.Size(70, 18)
		Me.Caption14.TabIndex = 26
		Me.Caption14.Text = "Disc 4"
		'
		'lblDis4
		'
		Me.lblDis4.Location = New System.Drawing.Point(250, 84)
		Me.lblDis4.Name = "lblDis4"
		Me.lblDis4.Size = New System.Drawing.Size(96, 18)
		Me.lblDis4.TabIndex = 27
		'
		'pmsSaleQuantityF2F3Detail
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.Caption1)
		Me.Controls.Add(Me.lblInv)
		Me.Controls.Add(Me.Caption2)
		Me.Controls.Add(Me.lblQty)
		Me.Controls.Add(Me.Caption3)
		Me.Controls.Add(Me.lblScheme)
		Me.Controls.Add(Me.Caption4)
		Me.Controls.Add(Me.lblRate)
		Me.Controls.Add(Me.Caption5)
		Me.Controls.Add(Me.lblMrp)
		Me.Controls.Add(Me.Caption6)
		Me.Controls.Add(Me.lblNetRate)
		Me.Controls.Add(Me.Caption7)
		Me.Controls.Add(Me.lblTaxPlan)
		Me.Controls.Add(Me.Caption8)
		Me.Controls.Add(Me.lblDiscount)
		Me.Controls.Add(Me.Caption9)
		Me.Controls.Add(Me.lblDisRs)
		Me.Controls.Add(Me.Caption10)
		Me.Controls.Add(Me.lblDiscAmt)
		Me.Controls.Add(Me.Caption11)
		Me.Controls.Add(Me.lblDis1)
		Me.Controls.Add(Me.Caption12)
		Me.Controls.Add(Me.lblDis2)
		Me.Controls.Add(Me.Caption13)
		Me.Controls.Add(Me.lblDis3)
		Me.Controls.Add(Me.Caption14)
		Me.Controls.Add(Me.lblDis4)
		Me.Name = "pmsSaleQuantityF2F3Detail"
		Me.Size = New System.Drawing.Size(520, 108)
		Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.BackColor = System.Drawing.Color.LightYellow
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
