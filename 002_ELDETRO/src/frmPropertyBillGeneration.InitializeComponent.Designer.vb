Partial Public Class frmPropertyBillGeneration
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Column1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OwnerCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Rentercode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtSno = New System.Windows.Forms.TextBox()
        Me.txtBlock = New System.Windows.Forms.TextBox()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblInvdate = New System.Windows.Forms.Label()
        Me.txtDate = New System.Windows.Forms.MaskedTextBox()
        Me.lblSno = New System.Windows.Forms.Label()
        Me.DGrid1 = New System.Windows.Forms.DataGridView()
        Me.btnGeneratebill = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnshowrecord = New System.Windows.Forms.Button()
        Me.lblBlock = New System.Windows.Forms.Label()
        Me.btnsavebill = New System.Windows.Forms.Button()
        Me.lblblocktype = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.Panel()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.DGrid2 = New System.Windows.Forms.DataGridView()
        Me.txtbillingon = New System.Windows.Forms.TextBox()
        Me.txtQty = New System.Windows.Forms.TextBox()
        Me.txtitem = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtflattype = New System.Windows.Forms.TextBox()
        Me.txtSno1 = New System.Windows.Forms.TextBox()
        Me.txtFlatno = New System.Windows.Forms.TextBox()
        Me.txtBlockno = New System.Windows.Forms.TextBox()
        Me.txtInvdate = New System.Windows.Forms.MaskedTextBox()
        Me.txtpno1 = New System.Windows.Forms.TextBox()
        Me.txtgridindex = New System.Windows.Forms.TextBox()
        Me.txtQtyValue = New System.Windows.Forms.TextBox()
        Me.txtRate = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtTax = New System.Windows.Forms.TextBox()
        Me.lblTax = New System.Windows.Forms.Label()
        Me.txtTaxno = New System.Windows.Forms.TextBox()
        Me.pnlPropertyName = New System.Windows.Forms.Panel()
        Me.TxtPropertyName = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.pnlBlock = New System.Windows.Forms.Panel()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnlSno = New System.Windows.Forms.Panel()
        Me.TxtNo = New System.Windows.Forms.TextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.QtyValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.Label5.Location = New System.Drawing.Point(540, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Billing On"
        Me.Label5.Size = New System.Drawing.Size(70, 18)
        Me.Label5.TabIndex = 0
        Me.Label6.Location = New System.Drawing.Point(124, 542)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 18)
        Me.Label6.TabIndex = 1
        Me.Label7.Location = New System.Drawing.Point(188, 542)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 18)
        Me.Label7.TabIndex = 2
        Me.Label8.Location = New System.Drawing.Point(10, 542)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Listed / Amount"
        Me.Label8.Size = New System.Drawing.Size(110, 18)
        Me.Label8.TabIndex = 3
        Me.Label9.Location = New System.Drawing.Point(320, 542)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Total Properties"
        Me.Label9.Size = New System.Drawing.Size(110, 18)
        Me.Label9.TabIndex = 4
        Me.Label10.Location = New System.Drawing.Point(432, 542)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(60, 18)
        Me.Label10.TabIndex = 5
        Me.Label11.Location = New System.Drawing.Point(602, 542)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(60, 18)
        Me.Label11.TabIndex = 6
        Me.Label12.Location = New System.Drawing.Point(500, 542)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "Already Billed"
        Me.Label12.Size = New System.Drawing.Size(100, 18)
        Me.Label12.TabIndex = 7
        Me.txtSno.Location = New System.Drawing.Point(75, 12)
        Me.txtSno.Name = "txtSno"
        Me.txtSno.Size = New System.Drawing.Size(90, 22)
        Me.txtSno.TabIndex = 8
        Me.txtBlock.Location = New System.Drawing.Point(75, 42)
        Me.txtBlock.Name = "txtBlock"
        Me.txtBlock.Size = New System.Drawing.Size(200, 22)
        Me.txtBlock.TabIndex = 9
        Me.lblDate.Location = New System.Drawing.Point(210, 14)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Text = "Date"
        Me.lblDate.Size = New System.Drawing.Size(40, 18)
        Me.lblDate.TabIndex = 10
        Me.lblInvdate.Location = New System.Drawing.Point(360, 14)
        Me.lblInvdate.Name = "lblInvdate"
        Me.lblInvdate.Text = "Inv. Date"
        Me.lblInvdate.Size = New System.Drawing.Size(65, 18)
        Me.lblInvdate.TabIndex = 11
        Me.txtDate.Location = New System.Drawing.Point(252, 12)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(90, 22)
        Me.txtDate.TabIndex = 12
        Me.lblSno.Location = New System.Drawing.Point(10, 14)
        Me.lblSno.Name = "lblSno"
        Me.lblSno.Text = "Sr. No."
        Me.lblSno.Size = New System.Drawing.Size(60, 18)
        Me.lblSno.TabIndex = 13
        Me.lblBlock.Location = New System.Drawing.Point(10, 44)
        Me.lblBlock.Name = "lblBlock"
        Me.lblBlock.Text = "Block"
        Me.lblBlock.Size = New System.Drawing.Size(60, 18)
        Me.lblBlock.TabIndex = 14
        Me.lblblocktype.Location = New System.Drawing.Point(330, 44)
        Me.lblblocktype.Name = "lblblocktype"
        Me.lblblocktype.Text = "Flat Type"
        Me.lblblocktype.Size = New System.Drawing.Size(65, 18)
        Me.lblblocktype.TabIndex = 15
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(0, 0)
        Me.Frame1.TabIndex = 16
        Me.txtbillingon.Location = New System.Drawing.Point(612, 12)
        Me.txtbillingon.Name = "txtbillingon"
        Me.txtbillingon.Size = New System.Drawing.Size(120, 22)
        Me.txtbillingon.TabIndex = 17
        Me.txtQty.Location = New System.Drawing.Point(308, 94)
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(100, 22)
        Me.txtQty.TabIndex = 18
        Me.txtitem.Location = New System.Drawing.Point(10, 94)
        Me.txtitem.Name = "txtitem"
        Me.txtitem.Size = New System.Drawing.Size(250, 22)
        Me.txtitem.TabIndex = 19
        Me.Label3.Location = New System.Drawing.Point(412, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Qty"
        Me.Label3.Size = New System.Drawing.Size(70, 16)
        Me.Label3.TabIndex = 20
        Me.Label2.Location = New System.Drawing.Point(308, 76)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Qty Type"
        Me.Label2.Size = New System.Drawing.Size(100, 16)
        Me.Label2.TabIndex = 21
        Me.Label1.Location = New System.Drawing.Point(10, 76)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Item"
        Me.Label1.Size = New System.Drawing.Size(250, 16)
        Me.Label1.TabIndex = 22
        Me.txtflattype.Location = New System.Drawing.Point(398, 42)
        Me.txtflattype.Name = "txtflattype"
        Me.txtflattype.Size = New System.Drawing.Size(200, 22)
        Me.txtflattype.TabIndex = 23
        Me.txtSno1.Location = New System.Drawing.Point(168, 12)
        Me.txtSno1.Name = "txtSno1"
        Me.txtSno1.Size = New System.Drawing.Size(30, 22)
        Me.txtSno1.TabIndex = 24
        Me.txtFlatno.Location = New System.Drawing.Point(601, 42)
        Me.txtFlatno.Name = "txtFlatno"
        Me.txtFlatno.Size = New System.Drawing.Size(40, 22)
        Me.txtFlatno.TabIndex = 25
        Me.txtBlockno.Location = New System.Drawing.Point(278, 42)
        Me.txtBlockno.Name = "txtBlockno"
        Me.txtBlockno.Size = New System.Drawing.Size(40, 22)
        Me.txtBlockno.TabIndex = 26
        Me.txtInvdate.Location = New System.Drawing.Point(428, 12)
        Me.txtInvdate.Name = "txtInvdate"
        Me.txtInvdate.Size = New System.Drawing.Size(90, 22)
        Me.txtInvdate.TabIndex = 27
        Me.txtpno1.Location = New System.Drawing.Point(263, 94)
        Me.txtpno1.Name = "txtpno1"
        Me.txtpno1.Size = New System.Drawing.Size(40, 22)
        Me.txtpno1.TabIndex = 28
        Me.txtgridindex.Location = New System.Drawing.Point(782, 94)
        Me.txtgridindex.Name = "txtgridindex"
        Me.txtgridindex.Size = New System.Drawing.Size(30, 22)
        Me.txtgridindex.TabIndex = 29
        Me.txtQtyValue.Location = New System.Drawing.Point(412, 94)
        Me.txtQtyValue.Name = "txtQtyValue"
        Me.txtQtyValue.Size = New System.Drawing.Size(70, 22)
        Me.txtQtyValue.TabIndex = 30
        Me.txtRate.Location = New System.Drawing.Point(486, 94)
        Me.txtRate.Name = "txtRate"
        Me.txtRate.Size = New System.Drawing.Size(80, 22)
        Me.txtRate.TabIndex = 31
        Me.Label4.Location = New System.Drawing.Point(486, 76)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Rate"
        Me.Label4.Size = New System.Drawing.Size(80, 16)
        Me.Label4.TabIndex = 32
        Me.CheckBox1.Location = New System.Drawing.Point(800, 42)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox1.TabIndex = 33
        Me.CheckBox1.Text = "All"
        Me.txtTax.Location = New System.Drawing.Point(570, 94)
        Me.txtTax.Name = "txtTax"
        Me.txtTax.Size = New System.Drawing.Size(100, 22)
        Me.txtTax.TabIndex = 34
        Me.lblTax.Location = New System.Drawing.Point(570, 76)
        Me.lblTax.Name = "lblTax"
        Me.lblTax.Text = "Tax"
        Me.lblTax.Size = New System.Drawing.Size(100, 16)
        Me.lblTax.TabIndex = 35
        Me.txtTaxno.Location = New System.Drawing.Point(673, 94)
        Me.txtTaxno.Name = "txtTaxno"
        Me.txtTaxno.Size = New System.Drawing.Size(40, 22)
        Me.txtTaxno.TabIndex = 36
        Me.pnlPropertyName.Location = New System.Drawing.Point(0, 0)
        Me.pnlPropertyName.Name = "pnlPropertyName"
        Me.pnlPropertyName.Size = New System.Drawing.Size(0, 0)
        Me.pnlPropertyName.TabIndex = 37
        Me.TxtPropertyName.Location = New System.Drawing.Point(0, 0)
        Me.TxtPropertyName.Name = "TxtPropertyName"
        Me.TxtPropertyName.Size = New System.Drawing.Size(0, 0)
        Me.TxtPropertyName.TabIndex = 38
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(0, 0)
        Me.Panel1.TabIndex = 39
        Me.TextBox1.Location = New System.Drawing.Point(0, 0)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(0, 0)
        Me.TextBox1.TabIndex = 40
        Me.pnlBlock.Location = New System.Drawing.Point(0, 0)
        Me.pnlBlock.Name = "pnlBlock"
        Me.pnlBlock.Size = New System.Drawing.Size(0, 0)
        Me.pnlBlock.TabIndex = 41
        Me.TextBox2.Location = New System.Drawing.Point(0, 0)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(0, 0)
        Me.TextBox2.TabIndex = 42
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(0, 0)
        Me.Panel2.TabIndex = 43
        Me.pnlSno.Location = New System.Drawing.Point(0, 0)
        Me.pnlSno.Name = "pnlSno"
        Me.pnlSno.Size = New System.Drawing.Size(0, 0)
        Me.pnlSno.TabIndex = 44
        Me.TxtNo.Location = New System.Drawing.Point(0, 0)
        Me.TxtNo.Name = "TxtNo"
        Me.TxtNo.Size = New System.Drawing.Size(0, 0)
        Me.TxtNo.TabIndex = 45
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(0, 0)
        Me.Panel3.TabIndex = 46
        Me.TextBox3.Location = New System.Drawing.Point(0, 0)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(0, 0)
        Me.TextBox3.TabIndex = 47
        Me.DGrid1.Location = New System.Drawing.Point(10, 252)
        Me.DGrid1.Name = "DGrid1"
        Me.DGrid1.Size = New System.Drawing.Size(966, 280)
        Me.DGrid1.TabIndex = 48
        Me.DGrid1.AllowUserToAddRows = False
        Me.DGrid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.OwnerCode, Me.Column5, Me.Rentercode, Me.Column4, Me.Column6, Me.Column7, Me.Column8, Me.Column14, Me.Column16})
        Me.Column1.HeaderText = "Bill"
        Me.Column1.Name = "Column1"
        Me.Column2.HeaderText = "Property"
        Me.Column2.Name = "Column2"
        Me.Column3.HeaderText = "Owner"
        Me.Column3.Name = "Column3"
        Me.OwnerCode.HeaderText = "Owner Code"
        Me.OwnerCode.Name = "OwnerCode"
        Me.Column5.HeaderText = "Renter"
        Me.Column5.Name = "Column5"
        Me.Rentercode.HeaderText = "Renter Code"
        Me.Rentercode.Name = "Rentercode"
        Me.Column4.HeaderText = "Mobile"
        Me.Column4.Name = "Column4"
        Me.Column6.HeaderText = "Size"
        Me.Column6.Name = "Column6"
        Me.Column7.HeaderText = "Amount"
        Me.Column7.Name = "Column7"
        Me.Column8.HeaderText = "Inv. No."
        Me.Column8.Name = "Column8"
        Me.Column14.HeaderText = "S. No."
        Me.Column14.Name = "Column14"
        Me.Column16.HeaderText = "Column16"
        Me.Column16.Name = "Column16"
        Me.DGrid2.Location = New System.Drawing.Point(10, 124)
        Me.DGrid2.Name = "DGrid2"
        Me.DGrid2.Size = New System.Drawing.Size(966, 120)
        Me.DGrid2.TabIndex = 49
        Me.DGrid2.AllowUserToAddRows = False
        Me.DGrid2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column9, Me.Column10, Me.Column11, Me.QtyValue, Me.Column12, Me.Column13, Me.Column15})
        Me.Column9.HeaderText = "Code"
        Me.Column9.Name = "Column9"
        Me.Column10.HeaderText = "Item"
        Me.Column10.Name = "Column10"
        Me.Column11.HeaderText = "Qty Type"
        Me.Column11.Name = "Column11"
        Me.QtyValue.HeaderText = "Qty/Amount"
        Me.QtyValue.Name = "QtyValue"
        Me.Column12.HeaderText = "Billing On"
        Me.Column12.Name = "Column12"
        Me.Column13.HeaderText = "Rate"
        Me.Column13.Name = "Column13"
        Me.Column15.HeaderText = "Tax"
        Me.Column15.Name = "Column15"
        Me.btnDelete.Location = New System.Drawing.Point(342, 566)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(100, 28)
        Me.btnDelete.TabIndex = 50
        Me.btnDelete.Text = "&Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        Me.btnGeneratebill.Location = New System.Drawing.Point(10, 566)
        Me.btnGeneratebill.Name = "btnGeneratebill"
        Me.btnGeneratebill.Size = New System.Drawing.Size(150, 28)
        Me.btnGeneratebill.TabIndex = 51
        Me.btnGeneratebill.Text = "&Generate Invoice"
        Me.btnGeneratebill.UseVisualStyleBackColor = True
        Me.btnClose.Location = New System.Drawing.Point(448, 566)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(100, 28)
        Me.btnClose.TabIndex = 52
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        Me.btnshowrecord.Location = New System.Drawing.Point(660, 40)
        Me.btnshowrecord.Name = "btnshowrecord"
        Me.btnshowrecord.Size = New System.Drawing.Size(130, 26)
        Me.btnshowrecord.TabIndex = 53
        Me.btnshowrecord.Text = "&Show Records"
        Me.btnshowrecord.UseVisualStyleBackColor = True
        Me.btnsavebill.Location = New System.Drawing.Point(166, 566)
        Me.btnsavebill.Name = "btnsavebill"
        Me.btnsavebill.Size = New System.Drawing.Size(170, 28)
        Me.btnsavebill.TabIndex = 54
        Me.btnsavebill.Text = "Generate/&Save Records"
        Me.btnsavebill.UseVisualStyleBackColor = True
        Me.btnOk.Location = New System.Drawing.Point(718, 92)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(60, 26)
        Me.btnOk.TabIndex = 55
        Me.btnOk.Text = "&Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(990, 600)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnsavebill)
        Me.Controls.Add(Me.btnshowrecord)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnGeneratebill)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.DGrid2)
        Me.Controls.Add(Me.DGrid1)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TxtNo)
        Me.Controls.Add(Me.pnlSno)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.pnlBlock)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TxtPropertyName)
        Me.Controls.Add(Me.pnlPropertyName)
        Me.Controls.Add(Me.txtTaxno)
        Me.Controls.Add(Me.lblTax)
        Me.Controls.Add(Me.txtTax)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtRate)
        Me.Controls.Add(Me.txtQtyValue)
        Me.Controls.Add(Me.txtgridindex)
        Me.Controls.Add(Me.txtpno1)
        Me.Controls.Add(Me.txtInvdate)
        Me.Controls.Add(Me.txtBlockno)
        Me.Controls.Add(Me.txtFlatno)
        Me.Controls.Add(Me.txtSno1)
        Me.Controls.Add(Me.txtflattype)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtitem)
        Me.Controls.Add(Me.txtQty)
        Me.Controls.Add(Me.txtbillingon)
        Me.Controls.Add(Me.lblblocktype)
        Me.Controls.Add(Me.lblBlock)
        Me.Controls.Add(Me.lblSno)
        Me.Controls.Add(Me.txtDate)
        Me.Controls.Add(Me.lblInvdate)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.txtBlock)
        Me.Controls.Add(Me.txtSno)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Frame1)
        Me.KeyPreview = True
        Me.Name = "frmPropertyBillGeneration"
        Me.Text = "Rental Billing"
        CType(Me.DGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
