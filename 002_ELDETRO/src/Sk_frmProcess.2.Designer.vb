Partial Class Sk_frmProcess
    Friend WithEvents LblCap1 As System.Windows.Forms.Label
    Friend WithEvents LblCap2 As System.Windows.Forms.Label
    Friend WithEvents LblCap3 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Text33 = New System.Windows.Forms.TextBox()
        Me.Text31 = New System.Windows.Forms.TextBox()
        Me.Text21 = New System.Windows.Forms.TextBox()
        Me.Text42 = New System.Windows.Forms.TextBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Text32 = New System.Windows.Forms.TextBox()
        Me.Text39 = New System.Windows.Forms.TextBox()
        Me.Text15 = New System.Windows.Forms.TextBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.dgIn = New System.Windows.Forms.DataGridView()
        Me.txtExpdate = New System.Windows.Forms.MaskedTextBox()
        Me.txtMfgdate = New System.Windows.Forms.MaskedTextBox()
        Me.Text20 = New System.Windows.Forms.TextBox()
        Me.cmdok1 = New System.Windows.Forms.Button()
        Me.Text35 = New System.Windows.Forms.TextBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Text41 = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.dgOut = New System.Windows.Forms.DataGridView()
        Me.txtproddate = New System.Windows.Forms.MaskedTextBox()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Text38 = New System.Windows.Forms.TextBox()
        Me.Option3 = New System.Windows.Forms.RadioButton()
        Me.Text43 = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.label8 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.Command9 = New System.Windows.Forms.Button()
        Me.Text26 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Command8 = New System.Windows.Forms.Button()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.Text34 = New System.Windows.Forms.TextBox()
        Me.Text40 = New System.Windows.Forms.TextBox()
        Me.Option2 = New System.Windows.Forms.RadioButton()
        Me.Option1 = New System.Windows.Forms.RadioButton()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.Option4 = New System.Windows.Forms.RadioButton()
        Me.Frame8 = New System.Windows.Forms.GroupBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Text46 = New System.Windows.Forms.TextBox()
        Me.Text45 = New System.Windows.Forms.TextBox()
        Me.Text44 = New System.Windows.Forms.TextBox()
        Me.Text30 = New System.Windows.Forms.TextBox()
        Me.Text29 = New System.Windows.Forms.TextBox()
        Me.Text28 = New System.Windows.Forms.TextBox()
        Me.Text25 = New System.Windows.Forms.TextBox()
        Me.Text24 = New System.Windows.Forms.TextBox()
        Me.Text19 = New System.Windows.Forms.TextBox()
        Me.Text18 = New System.Windows.Forms.TextBox()
        Me.Text17 = New System.Windows.Forms.TextBox()
        Me.Text16 = New System.Windows.Forms.TextBox()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Frame6 = New System.Windows.Forms.Panel()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.label10 = New System.Windows.Forms.Label()
        Me.Command10 = New System.Windows.Forms.Button()
        Me.Text37 = New System.Windows.Forms.TextBox()
        Me.Text27 = New System.Windows.Forms.TextBox()
        Me.Text23 = New System.Windows.Forms.TextBox()
        Me.Text22 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.cmdok2 = New System.Windows.Forms.Button()
        Me.Text36 = New System.Windows.Forms.TextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.LblCap1 = New System.Windows.Forms.Label()
        Me.LblCap2 = New System.Windows.Forms.Label()
        Me.LblCap3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        Me.Frame1.Location = New System.Drawing.Point(4, 2)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(992, 110)
        Me.Frame1.Text = "Production"
        Me.Controls.Add(Me.Frame1)
        Me.Label1.Location = New System.Drawing.Point(6, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.Text = "Processing No"
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Text1.Location = New System.Drawing.Point(96, 16)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(100, 20)
        Me.Frame1.Controls.Add(Me.Text1)
        Me.Label2.Location = New System.Drawing.Point(202, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 16)
        Me.Label2.Text = "Date"
        Me.Frame1.Controls.Add(Me.Label2)
        Me.txtproddate.Location = New System.Drawing.Point(292, 16)
        Me.txtproddate.Name = "txtproddate"
        Me.txtproddate.Size = New System.Drawing.Size(100, 20)
        Me.txtproddate.Mask = "##/##/####"
        Me.Frame1.Controls.Add(Me.txtproddate)
        Me.Label3.Location = New System.Drawing.Point(398, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 16)
        Me.Label3.Text = "Prod. Start No"
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Text32.Location = New System.Drawing.Point(488, 16)
        Me.Text32.Name = "Text32"
        Me.Text32.Size = New System.Drawing.Size(100, 20)
        Me.Frame1.Controls.Add(Me.Text32)
        Me.Label4.Location = New System.Drawing.Point(594, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 16)
        Me.Label4.Text = "Protocol"
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Text41.Location = New System.Drawing.Point(684, 16)
        Me.Text41.Name = "Text41"
        Me.Text41.Size = New System.Drawing.Size(100, 20)
        Me.Frame1.Controls.Add(Me.Text41)
        Me.Label5.Location = New System.Drawing.Point(790, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 16)
        Me.Label5.Text = "Batch No"
        Me.Frame1.Controls.Add(Me.Label5)
        Me.Text11.Location = New System.Drawing.Point(880, 16)
        Me.Text11.Name = "Text11"
        Me.Text11.Size = New System.Drawing.Size(100, 20)
        Me.Frame1.Controls.Add(Me.Text11)
        Me.Label6.Location = New System.Drawing.Point(6, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 16)
        Me.Label6.Text = "Batch Size"
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Text12.Location = New System.Drawing.Point(96, 44)
        Me.Text12.Name = "Text12"
        Me.Text12.Size = New System.Drawing.Size(100, 20)
        Me.Frame1.Controls.Add(Me.Text12)
        Me.Label7.Location = New System.Drawing.Point(202, 47)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 16)
        Me.Label7.Text = "Unit"
        Me.Frame1.Controls.Add(Me.Label7)
        Me.Text13.Location = New System.Drawing.Point(292, 44)
        Me.Text13.Name = "Text13"
        Me.Text13.Size = New System.Drawing.Size(100, 20)
        Me.Frame1.Controls.Add(Me.Text13)
        Me.label8.Location = New System.Drawing.Point(398, 47)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(88, 16)
        Me.label8.Text = "Mfg Date"
        Me.Frame1.Controls.Add(Me.label8)
        Me.txtMfgdate.Location = New System.Drawing.Point(488, 44)
        Me.txtMfgdate.Name = "txtMfgdate"
        Me.txtMfgdate.Size = New System.Drawing.Size(100, 20)
        Me.txtMfgdate.Mask = "##/####"
        Me.Frame1.Controls.Add(Me.txtMfgdate)
        Me.Label9.Location = New System.Drawing.Point(594, 47)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(88, 16)
        Me.Label9.Text = "Exp Date"
        Me.Frame1.Controls.Add(Me.Label9)
        Me.txtExpdate.Location = New System.Drawing.Point(684, 44)
        Me.txtExpdate.Name = "txtExpdate"
        Me.txtExpdate.Size = New System.Drawing.Size(100, 20)
        Me.txtExpdate.Mask = "##/####"
        Me.Frame1.Controls.Add(Me.txtExpdate)
        Me.label10.Location = New System.Drawing.Point(790, 47)
        Me.label10.Name = "label10"
        Me.label10.Size = New System.Drawing.Size(88, 16)
        Me.label10.Text = "R.No. RM"
        Me.Frame1.Controls.Add(Me.label10)
        Me.Text14.Location = New System.Drawing.Point(880, 44)
        Me.Text14.Name = "Text14"
        Me.Text14.Size = New System.Drawing.Size(100, 20)
        Me.Frame1.Controls.Add(Me.Text14)
        Me.Label11.Location = New System.Drawing.Point(6, 75)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(88, 16)
        Me.Label11.Text = "R.No. PM"
        Me.Frame1.Controls.Add(Me.Label11)
        Me.Text15.Location = New System.Drawing.Point(96, 72)
        Me.Text15.Name = "Text15"
        Me.Text15.Size = New System.Drawing.Size(100, 20)
        Me.Frame1.Controls.Add(Me.Text15)
        Me.Label12.Location = New System.Drawing.Point(202, 75)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(88, 16)
        Me.Label12.Text = "Workman"
        Me.Frame1.Controls.Add(Me.Label12)
        Me.Text39.Location = New System.Drawing.Point(292, 72)
        Me.Text39.Name = "Text39"
        Me.Text39.Size = New System.Drawing.Size(100, 20)
        Me.Frame1.Controls.Add(Me.Text39)
        Me.Label13.Location = New System.Drawing.Point(398, 75)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(88, 16)
        Me.Label13.Text = "QC Qty"
        Me.Frame1.Controls.Add(Me.Label13)
        Me.Text19.Location = New System.Drawing.Point(488, 72)
        Me.Text19.Name = "Text19"
        Me.Text19.Size = New System.Drawing.Size(100, 20)
        Me.Frame1.Controls.Add(Me.Text19)
        Me.Label14.Location = New System.Drawing.Point(594, 75)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(88, 16)
        Me.Label14.Text = "Total Hrs"
        Me.Frame1.Controls.Add(Me.Label14)
        Me.Text30.Location = New System.Drawing.Point(684, 72)
        Me.Text30.Name = "Text30"
        Me.Text30.Size = New System.Drawing.Size(100, 20)
        Me.Frame1.Controls.Add(Me.Text30)
        Me.Text40.Location = New System.Drawing.Point(900, 84)
        Me.Text40.Name = "Text40"
        Me.Text40.Size = New System.Drawing.Size(20, 20)
        Me.Text40.Visible = False
        Me.Frame1.Controls.Add(Me.Text40)
        Me.Text38.Location = New System.Drawing.Point(900, 84)
        Me.Text38.Name = "Text38"
        Me.Text38.Size = New System.Drawing.Size(20, 20)
        Me.Text38.Visible = False
        Me.Frame1.Controls.Add(Me.Text38)
        Me.Command7.Location = New System.Drawing.Point(900, 14)
        Me.Command7.Name = "Command7"
        Me.Command7.Size = New System.Drawing.Size(80, 22)
        Me.Command7.Text = "Protocol"
        Me.Frame1.Controls.Add(Me.Command7)
        Me.Frame2.Location = New System.Drawing.Point(4, 114)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(992, 230)
        Me.Frame2.Text = "Input"
        Me.Controls.Add(Me.Frame2)
        Me.Label15.Location = New System.Drawing.Point(6, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(150, 16)
        Me.Label15.Text = "Product"
        Me.Frame2.Controls.Add(Me.Label15)
        Me.Text33.Location = New System.Drawing.Point(6, 32)
        Me.Text33.Name = "Text33"
        Me.Text33.Size = New System.Drawing.Size(150, 20)
        Me.Frame2.Controls.Add(Me.Text33)
        Me.Label16.Location = New System.Drawing.Point(160, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(90, 16)
        Me.Label16.Text = "Batch"
        Me.Frame2.Controls.Add(Me.Label16)
        Me.Text20.Location = New System.Drawing.Point(160, 32)
        Me.Text20.Name = "Text20"
        Me.Text20.Size = New System.Drawing.Size(90, 20)
        Me.Frame2.Controls.Add(Me.Text20)
        Me.Label17.Location = New System.Drawing.Point(254, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(70, 16)
        Me.Label17.Text = "AR No"
        Me.Frame2.Controls.Add(Me.Label17)
        Me.Text31.Location = New System.Drawing.Point(254, 32)
        Me.Text31.Name = "Text31"
        Me.Text31.Size = New System.Drawing.Size(70, 20)
        Me.Frame2.Controls.Add(Me.Text31)
        Me.Label18.Location = New System.Drawing.Point(328, 16)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(70, 16)
        Me.Label18.Text = "Rate"
        Me.Frame2.Controls.Add(Me.Label18)
        Me.Text21.Location = New System.Drawing.Point(328, 32)
        Me.Text21.Name = "Text21"
        Me.Text21.Size = New System.Drawing.Size(70, 20)
        Me.Frame2.Controls.Add(Me.Text21)
        Me.Label19.Location = New System.Drawing.Point(402, 16)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(70, 16)
        Me.Label19.Text = "Qty"
        Me.Frame2.Controls.Add(Me.Label19)
        Me.Text3.Location = New System.Drawing.Point(402, 32)
        Me.Text3.Name = "Text3"
        Me.Text3.Size = New System.Drawing.Size(70, 20)
        Me.Frame2.Controls.Add(Me.Text3)
        Me.Label20.Location = New System.Drawing.Point(476, 16)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(90, 16)
        Me.Label20.Text = "Godown"
        Me.Frame2.Controls.Add(Me.Label20)
        Me.Text42.Location = New System.Drawing.Point(476, 32)
        Me.Text42.Name = "Text42"
        Me.Text42.Size = New System.Drawing.Size(90, 20)
        Me.Frame2.Controls.Add(Me.Text42)
        Me.cmdok1.Location = New System.Drawing.Point(570, 30)
        Me.cmdok1.Name = "cmdok1"
        Me.cmdok1.Size = New System.Drawing.Size(50, 24)
        Me.cmdok1.Text = "OK"
        Me.Frame2.Controls.Add(Me.cmdok1)
        Me.Command9.Location = New System.Drawing.Point(624, 30)
        Me.Command9.Name = "Command9"
        Me.Command9.Size = New System.Drawing.Size(60, 24)
        Me.Command9.Text = "Master"
        Me.Frame2.Controls.Add(Me.Command9)
        Me.Option3.Location = New System.Drawing.Point(688, 16)
        Me.Option3.Name = "Option3"
        Me.Option3.Size = New System.Drawing.Size(140, 18)
        Me.Option3.Text = "Protocol Items"
        Me.Option3.Checked = True
        Me.Frame2.Controls.Add(Me.Option3)
        Me.Option4.Location = New System.Drawing.Point(688, 34)
        Me.Option4.Name = "Option4"
        Me.Option4.Size = New System.Drawing.Size(140, 18)
        Me.Option4.Text = "Group Items"
        Me.Frame2.Controls.Add(Me.Option4)
        Me.Text35.Location = New System.Drawing.Point(960, 16)
        Me.Text35.Name = "Text35"
        Me.Text35.Size = New System.Drawing.Size(20, 20)
        Me.Text35.Visible = False
        Me.Frame2.Controls.Add(Me.Text35)
        Me.Text44.Location = New System.Drawing.Point(960, 16)
        Me.Text44.Name = "Text44"
        Me.Text44.Size = New System.Drawing.Size(20, 20)
        Me.Text44.Visible = False
        Me.Frame2.Controls.Add(Me.Text44)
        Me.dgIn.Location = New System.Drawing.Point(6, 58)
        Me.dgIn.Name = "dgIn"
        Me.dgIn.Size = New System.Drawing.Size(978, 166)
        Me.dgIn.AllowUserToAddRows = False
        Me.dgIn.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgIn.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column6, Me.Column7, Me.Column8, Me.Column9, Me.Column10, Me.Column11, Me.Column18})
        Me.Frame2.Controls.Add(Me.dgIn)
        Me.Frame3.Location = New System.Drawing.Point(4, 346)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(992, 190)
        Me.Frame3.Text = "Output"
        Me.Controls.Add(Me.Frame3)
        Me.Label21.Location = New System.Drawing.Point(6, 16)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(150, 16)
        Me.Label21.Text = "Product"
        Me.Frame3.Controls.Add(Me.Label21)
        Me.Text37.Location = New System.Drawing.Point(6, 32)
        Me.Text37.Name = "Text37"
        Me.Text37.Size = New System.Drawing.Size(150, 20)
        Me.Frame3.Controls.Add(Me.Text37)
        Me.Label22.Location = New System.Drawing.Point(160, 16)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(90, 16)
        Me.Label22.Text = "Batch"
        Me.Frame3.Controls.Add(Me.Label22)
        Me.Text23.Location = New System.Drawing.Point(160, 32)
        Me.Text23.Name = "Text23"
        Me.Text23.Size = New System.Drawing.Size(90, 20)
        Me.Frame3.Controls.Add(Me.Text23)
        Me.Label24.Location = New System.Drawing.Point(254, 16)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(70, 16)
        Me.Label24.Text = "Rate"
        Me.Frame3.Controls.Add(Me.Label24)
        Me.Text22.Location = New System.Drawing.Point(254, 32)
        Me.Text22.Name = "Text22"
        Me.Text22.Size = New System.Drawing.Size(70, 20)
        Me.Frame3.Controls.Add(Me.Text22)
        Me.Label25.Location = New System.Drawing.Point(328, 16)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(70, 16)
        Me.Label25.Text = "Qty"
        Me.Frame3.Controls.Add(Me.Label25)
        Me.Text4.Location = New System.Drawing.Point(328, 32)
        Me.Text4.Name = "Text4"
        Me.Text4.Size = New System.Drawing.Size(70, 20)
        Me.Frame3.Controls.Add(Me.Text4)
        Me.Label26.Location = New System.Drawing.Point(402, 16)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(90, 16)
        Me.Label26.Text = "Godown"
        Me.Frame3.Controls.Add(Me.Label26)
        Me.Text43.Location = New System.Drawing.Point(402, 32)
        Me.Text43.Name = "Text43"
        Me.Text43.Size = New System.Drawing.Size(90, 20)
        Me.Frame3.Controls.Add(Me.Text43)
        Me.cmdok2.Location = New System.Drawing.Point(496, 30)
        Me.cmdok2.Name = "cmdok2"
        Me.cmdok2.Size = New System.Drawing.Size(50, 24)
        Me.cmdok2.Text = "OK"
        Me.Frame3.Controls.Add(Me.cmdok2)
        Me.Command10.Location = New System.Drawing.Point(550, 30)
        Me.Command10.Name = "Command10"
        Me.Command10.Size = New System.Drawing.Size(60, 24)
        Me.Command10.Text = "Master"
        Me.Frame3.Controls.Add(Me.Command10)
        Me.Text36.Location = New System.Drawing.Point(960, 16)
        Me.Text36.Name = "Text36"
        Me.Text36.Size = New System.Drawing.Size(20, 20)
        Me.Text36.Visible = False
        Me.Frame3.Controls.Add(Me.Text36)
        Me.Text45.Location = New System.Drawing.Point(960, 16)
        Me.Text45.Name = "Text45"
        Me.Text45.Size = New System.Drawing.Size(20, 20)
        Me.Text45.Visible = False
        Me.Frame3.Controls.Add(Me.Text45)
        Me.dgOut.Location = New System.Drawing.Point(6, 58)
        Me.dgOut.Name = "dgOut"
        Me.dgOut.Size = New System.Drawing.Size(978, 126)
        Me.dgOut.AllowUserToAddRows = False
        Me.dgOut.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgOut.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column19})
        Me.Frame3.Controls.Add(Me.dgOut)
        Me.Frame4.Location = New System.Drawing.Point(4, 538)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Size = New System.Drawing.Size(992, 110)
        Me.Frame4.Text = "Totals"
        Me.Controls.Add(Me.Frame4)
        Me.Label27.Location = New System.Drawing.Point(6, 19)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(88, 16)
        Me.Label27.Text = "In Items"
        Me.Frame4.Controls.Add(Me.Label27)
        Me.Text7.Location = New System.Drawing.Point(96, 16)
        Me.Text7.Name = "Text7"
        Me.Text7.Size = New System.Drawing.Size(70, 20)
        Me.Frame4.Controls.Add(Me.Text7)
        Me.Label28.Location = New System.Drawing.Point(170, 19)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(88, 16)
        Me.Label28.Text = "In Qty"
        Me.Frame4.Controls.Add(Me.Label28)
        Me.Text9.Location = New System.Drawing.Point(260, 16)
        Me.Text9.Name = "Text9"
        Me.Text9.Size = New System.Drawing.Size(70, 20)
        Me.Frame4.Controls.Add(Me.Text9)
        Me.Label29.Location = New System.Drawing.Point(334, 19)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(88, 16)
        Me.Label29.Text = "From Amount"
        Me.Frame4.Controls.Add(Me.Label29)
        Me.Text26.Location = New System.Drawing.Point(424, 16)
        Me.Text26.Name = "Text26"
        Me.Text26.Size = New System.Drawing.Size(70, 20)
        Me.Frame4.Controls.Add(Me.Text26)
        Me.Label30.Location = New System.Drawing.Point(498, 19)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(88, 16)
        Me.Label30.Text = "Out Items"
        Me.Frame4.Controls.Add(Me.Label30)
        Me.Text8.Location = New System.Drawing.Point(588, 16)
        Me.Text8.Name = "Text8"
        Me.Text8.Size = New System.Drawing.Size(70, 20)
        Me.Frame4.Controls.Add(Me.Text8)
        Me.Label31.Location = New System.Drawing.Point(662, 19)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(88, 16)
        Me.Label31.Text = "Out Qty"
        Me.Frame4.Controls.Add(Me.Label31)
        Me.Text10.Location = New System.Drawing.Point(752, 16)
        Me.Text10.Name = "Text10"
        Me.Text10.Size = New System.Drawing.Size(70, 20)
        Me.Frame4.Controls.Add(Me.Text10)
        Me.Label32.Location = New System.Drawing.Point(826, 19)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(88, 16)
        Me.Label32.Text = "To Amount"
        Me.Frame4.Controls.Add(Me.Label32)
        Me.Text27.Location = New System.Drawing.Point(916, 16)
        Me.Text27.Name = "Text27"
        Me.Text27.Size = New System.Drawing.Size(70, 20)
        Me.Frame4.Controls.Add(Me.Text27)
        Me.Label33.Location = New System.Drawing.Point(6, 47)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(88, 16)
        Me.Label33.Text = "Prod. Loss"
        Me.Frame4.Controls.Add(Me.Label33)
        Me.Text16.Location = New System.Drawing.Point(96, 44)
        Me.Text16.Name = "Text16"
        Me.Text16.Size = New System.Drawing.Size(70, 20)
        Me.Frame4.Controls.Add(Me.Text16)
        Me.Label36.Location = New System.Drawing.Point(170, 47)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(88, 16)
        Me.Label36.Text = "Rej. Qty"
        Me.Frame4.Controls.Add(Me.Label36)
        Me.Text17.Location = New System.Drawing.Point(260, 44)
        Me.Text17.Name = "Text17"
        Me.Text17.Size = New System.Drawing.Size(70, 20)
        Me.Frame4.Controls.Add(Me.Text17)
        Me.Label37.Location = New System.Drawing.Point(334, 47)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(88, 16)
        Me.Label37.Text = "Rej. Rate"
        Me.Frame4.Controls.Add(Me.Label37)
        Me.Text24.Location = New System.Drawing.Point(424, 44)
        Me.Text24.Name = "Text24"
        Me.Text24.Size = New System.Drawing.Size(70, 20)
        Me.Frame4.Controls.Add(Me.Text24)
        Me.Label38.Location = New System.Drawing.Point(498, 47)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(88, 16)
        Me.Label38.Text = "PS Qty"
        Me.Frame4.Controls.Add(Me.Label38)
        Me.Text25.Location = New System.Drawing.Point(588, 44)
        Me.Text25.Name = "Text25"
        Me.Text25.Size = New System.Drawing.Size(70, 20)
        Me.Frame4.Controls.Add(Me.Text25)
        Me.Label39.Location = New System.Drawing.Point(662, 47)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(88, 16)
        Me.Label39.Text = "Mfg Cost"
        Me.Frame4.Controls.Add(Me.Label39)
        Me.Text18.Location = New System.Drawing.Point(752, 44)
        Me.Text18.Name = "Text18"
        Me.Text18.Size = New System.Drawing.Size(70, 20)
        Me.Frame4.Controls.Add(Me.Text18)
        Me.Label40.Location = New System.Drawing.Point(826, 47)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(88, 16)
        Me.Label40.Text = "Other Cost"
        Me.Frame4.Controls.Add(Me.Label40)
        Me.Text28.Location = New System.Drawing.Point(916, 44)
        Me.Text28.Name = "Text28"
        Me.Text28.Size = New System.Drawing.Size(70, 20)
        Me.Frame4.Controls.Add(Me.Text28)
        Me.Label41.Location = New System.Drawing.Point(6, 75)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(88, 16)
        Me.Label41.Text = "Other Cost %"
        Me.Frame4.Controls.Add(Me.Label41)
        Me.Text46.Location = New System.Drawing.Point(96, 72)
        Me.Text46.Name = "Text46"
        Me.Text46.Size = New System.Drawing.Size(70, 20)
        Me.Frame4.Controls.Add(Me.Text46)
        Me.LblCap1.Location = New System.Drawing.Point(170, 75)
        Me.LblCap1.Name = "LblCap1"
        Me.LblCap1.Size = New System.Drawing.Size(88, 16)
        Me.LblCap1.Text = "Total Cost"
        Me.Frame4.Controls.Add(Me.LblCap1)
        Me.Text29.Location = New System.Drawing.Point(260, 72)
        Me.Text29.Name = "Text29"
        Me.Text29.Size = New System.Drawing.Size(70, 20)
        Me.Frame4.Controls.Add(Me.Text29)
        Me.LblCap2.Location = New System.Drawing.Point(334, 75)
        Me.LblCap2.Name = "LblCap2"
        Me.LblCap2.Size = New System.Drawing.Size(88, 16)
        Me.LblCap2.Text = "Narration"
        Me.Frame4.Controls.Add(Me.LblCap2)
        Me.Text5.Location = New System.Drawing.Point(424, 72)
        Me.Text5.Name = "Text5"
        Me.Text5.Size = New System.Drawing.Size(230, 20)
        Me.Frame4.Controls.Add(Me.Text5)
        Me.LblCap3.Location = New System.Drawing.Point(498, 75)
        Me.LblCap3.Name = "LblCap3"
        Me.LblCap3.Size = New System.Drawing.Size(88, 16)
        Me.LblCap3.Text = "Remarks"
        Me.Frame4.Controls.Add(Me.LblCap3)
        Me.Text6.Location = New System.Drawing.Point(588, 72)
        Me.Text6.Name = "Text6"
        Me.Text6.Size = New System.Drawing.Size(230, 20)
        Me.Frame4.Controls.Add(Me.Text6)
        Me.Label34.Location = New System.Drawing.Point(4, 652)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(300, 18)
        Me.Controls.Add(Me.Label34)
        Me.Label35.Location = New System.Drawing.Point(310, 652)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(120, 18)
        Me.Controls.Add(Me.Label35)
        Me.Label23.Location = New System.Drawing.Point(436, 652)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(120, 18)
        Me.Controls.Add(Me.Label23)
        Me.Command1.Location = New System.Drawing.Point(560, 650)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(110, 26)
        Me.Command1.Text = "&Accept"
        Me.Controls.Add(Me.Command1)
        Me.Command2.Location = New System.Drawing.Point(674, 650)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(110, 26)
        Me.Command2.Text = "Accept &Print"
        Me.Controls.Add(Me.Command2)
        Me.Command3.Location = New System.Drawing.Point(788, 650)
        Me.Command3.Name = "Command3"
        Me.Command3.Size = New System.Drawing.Size(110, 26)
        Me.Command3.Text = "&Close"
        Me.Controls.Add(Me.Command3)
        Me.Check1.Location = New System.Drawing.Point(940, 652)
        Me.Check1.Name = "Check1"
        Me.Check1.Size = New System.Drawing.Size(20, 20)
        Me.Check1.Visible = False
        Me.Controls.Add(Me.Check1)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Visible = False
        Me.Controls.Add(Me.Frame5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Visible = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Command8.Name = "Command8"
        Me.Command8.Visible = False
        Me.Controls.Add(Me.Command8)
        Me.Text34.Name = "Text34"
        Me.Text34.Visible = False
        Me.Controls.Add(Me.Text34)
        Me.Option2.Name = "Option2"
        Me.Option2.Visible = False
        Me.Controls.Add(Me.Option2)
        Me.Option1.Name = "Option1"
        Me.Option1.Visible = False
        Me.Controls.Add(Me.Option1)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Visible = False
        Me.Controls.Add(Me.Frame7)
        Me.Check2.Name = "Check2"
        Me.Check2.Visible = False
        Me.Controls.Add(Me.Check2)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.Visible = False
        Me.Controls.Add(Me.Frame8)
        Me.Command4.Name = "Command4"
        Me.Command4.Visible = False
        Me.Controls.Add(Me.Command4)
        Me.Command6.Name = "Command6"
        Me.Command6.Visible = False
        Me.Controls.Add(Me.Command6)
        Me.Command5.Name = "Command5"
        Me.Command5.Visible = False
        Me.Controls.Add(Me.Command5)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Visible = False
        Me.Controls.Add(Me.Frame6)
        Me.Column6.HeaderText = "P.No"
        Me.Column6.Name = "Column6"
        Me.Column7.HeaderText = "Product"
        Me.Column7.Name = "Column7"
        Me.Column7.Width = 300
        Me.Column8.HeaderText = "Batch"
        Me.Column8.Name = "Column8"
        Me.Column9.HeaderText = "AR No"
        Me.Column9.Name = "Column9"
        Me.Column10.HeaderText = "Rate"
        Me.Column10.Name = "Column10"
        Me.Column11.HeaderText = "Qty"
        Me.Column11.Name = "Column11"
        Me.Column18.HeaderText = "Godown"
        Me.Column18.Name = "Column18"
        Me.Column1.HeaderText = "P.No"
        Me.Column1.Name = "Column1"
        Me.Column2.HeaderText = "Product"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 300
        Me.Column3.HeaderText = "Batch"
        Me.Column3.Name = "Column3"
        Me.Column4.HeaderText = "Rate"
        Me.Column4.Name = "Column4"
        Me.Column5.HeaderText = "Qty"
        Me.Column5.Name = "Column5"
        Me.Column19.HeaderText = "Godown"
        Me.Column19.Name = "Column19"
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 680)
        Me.KeyPreview = True
        Me.Name = "Sk_frmProcess"
        Me.Text = "Production Entry"
        Me.ResumeLayout(False)
    End Sub
End Class
