Partial Class Form1003

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Delete = New System.Windows.Forms.Button()
        Me.txtcompanyno = New System.Windows.Forms.TextBox()
        Me.TextPrd = New System.Windows.Forms.TextBox()
        Me.textprdno = New System.Windows.Forms.TextBox()
        Me.TxtCompany = New System.Windows.Forms.TextBox()
        Me.Txtgroup = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Txtqty2 = New System.Windows.Forms.TextBox()
        Me.Product2Free = New System.Windows.Forms.TextBox()
        Me.txtqty1 = New System.Windows.Forms.TextBox()
        Me.Product1Free = New System.Windows.Forms.TextBox()
        Me.Lstqty2 = New System.Windows.Forms.ListBox()
        Me.Lstproduct2free = New System.Windows.Forms.ListBox()
        Me.Lstqty1 = New System.Windows.Forms.ListBox()
        Me.Lstproduct1free = New System.Windows.Forms.ListBox()
        Me.txtproduct2freeno = New System.Windows.Forms.TextBox()
        Me.txtproduct1freeno = New System.Windows.Forms.TextBox()
        Me.txttdate = New System.Windows.Forms.MaskedTextBox()
        Me.txtfdate = New System.Windows.Forms.MaskedTextBox()
        Me.List6 = New System.Windows.Forms.ListBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.List5 = New System.Windows.Forms.ListBox()
        Me.List4 = New System.Windows.Forms.ListBox()
        Me.List3 = New System.Windows.Forms.ListBox()
        Me.List2 = New System.Windows.Forms.ListBox()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.Combo3 = New System.Windows.Forms.ComboBox()
        Me.Combo2 = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Text2 = New System.Windows.Forms.MaskedTextBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Frame5 = New System.Windows.Forms.Panel()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.Text7 = New System.Windows.Forms.MaskedTextBox()
        Me.Text6 = New System.Windows.Forms.MaskedTextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me.Text15 = New System.Windows.Forms.TextBox()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Combo4 = New System.Windows.Forms.ComboBox()
        Me.Text3 = New System.Windows.Forms.RichTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.txtno = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Delete
        '
        Me.Delete.Location = New System.Drawing.Point(232, 500)
        Me.Delete.Size = New System.Drawing.Size(100, 26)
        Me.Delete.Name = "Delete"
        Me.Delete.TabIndex = 0
        Me.Delete.Text = "&Delete"
        '
        'txtcompanyno
        '
        Me.txtcompanyno.Location = New System.Drawing.Point(628, 10)
        Me.txtcompanyno.Size = New System.Drawing.Size(40, 20)
        Me.txtcompanyno.Name = "txtcompanyno"
        Me.txtcompanyno.TabIndex = 1
        '
        'TextPrd
        '
        Me.TextPrd.Location = New System.Drawing.Point(10, 134)
        Me.TextPrd.Size = New System.Drawing.Size(200, 20)
        Me.TextPrd.Name = "TextPrd"
        Me.TextPrd.TabIndex = 2
        '
        'textprdno
        '
        Me.textprdno.Location = New System.Drawing.Point(212, 134)
        Me.textprdno.Size = New System.Drawing.Size(40, 20)
        Me.textprdno.Name = "textprdno"
        Me.textprdno.TabIndex = 3
        '
        'TxtCompany
        '
        Me.TxtCompany.Location = New System.Drawing.Point(385, 10)
        Me.TxtCompany.Size = New System.Drawing.Size(240, 20)
        Me.TxtCompany.Name = "TxtCompany"
        Me.TxtCompany.TabIndex = 4
        '
        'Txtgroup
        '
        Me.Txtgroup.Location = New System.Drawing.Point(258, 134)
        Me.Txtgroup.Size = New System.Drawing.Size(120, 20)
        Me.Txtgroup.Name = "Txtgroup"
        Me.Txtgroup.TabIndex = 5
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(0, 0)
        Me.Label24.Size = New System.Drawing.Size(0, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Text = ""
        '
        'ListBox1
        '
        Me.ListBox1.Location = New System.Drawing.Point(258, 160)
        Me.ListBox1.Size = New System.Drawing.Size(120, 160)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.TabIndex = 6
        '
        'Txtqty2
        '
        Me.Txtqty2.Location = New System.Drawing.Point(807, 350)
        Me.Txtqty2.Size = New System.Drawing.Size(60, 20)
        Me.Txtqty2.Name = "Txtqty2"
        Me.Txtqty2.TabIndex = 7
        '
        'Product2Free
        '
        Me.Product2Free.Location = New System.Drawing.Point(560, 350)
        Me.Product2Free.Size = New System.Drawing.Size(200, 20)
        Me.Product2Free.Name = "Product2Free"
        Me.Product2Free.TabIndex = 8
        '
        'txtqty1
        '
        Me.txtqty1.Location = New System.Drawing.Point(372, 350)
        Me.txtqty1.Size = New System.Drawing.Size(60, 20)
        Me.txtqty1.Name = "txtqty1"
        Me.txtqty1.TabIndex = 9
        '
        'Product1Free
        '
        Me.Product1Free.Location = New System.Drawing.Point(125, 350)
        Me.Product1Free.Size = New System.Drawing.Size(200, 20)
        Me.Product1Free.Name = "Product1Free"
        Me.Product1Free.TabIndex = 10
        '
        'Lstqty2
        '
        Me.Lstqty2.Location = New System.Drawing.Point(807, 376)
        Me.Lstqty2.Size = New System.Drawing.Size(60, 80)
        Me.Lstqty2.Name = "Lstqty2"
        Me.Lstqty2.TabIndex = 11
        '
        'Lstproduct2free
        '
        Me.Lstproduct2free.Location = New System.Drawing.Point(560, 376)
        Me.Lstproduct2free.Size = New System.Drawing.Size(243, 80)
        Me.Lstproduct2free.Name = "Lstproduct2free"
        Me.Lstproduct2free.TabIndex = 12
        '
        'Lstqty1
        '
        Me.Lstqty1.Location = New System.Drawing.Point(372, 376)
        Me.Lstqty1.Size = New System.Drawing.Size(60, 80)
        Me.Lstqty1.Name = "Lstqty1"
        Me.Lstqty1.TabIndex = 13
        '
        'Lstproduct1free
        '
        Me.Lstproduct1free.Location = New System.Drawing.Point(125, 376)
        Me.Lstproduct1free.Size = New System.Drawing.Size(243, 80)
        Me.Lstproduct1free.Name = "Lstproduct1free"
        Me.Lstproduct1free.TabIndex = 14
        '
        'txtproduct2freeno
        '
        Me.txtproduct2freeno.Location = New System.Drawing.Point(763, 350)
        Me.txtproduct2freeno.Size = New System.Drawing.Size(40, 20)
        Me.txtproduct2freeno.Name = "txtproduct2freeno"
        Me.txtproduct2freeno.TabIndex = 15
        '
        'txtproduct1freeno
        '
        Me.txtproduct1freeno.Location = New System.Drawing.Point(328, 350)
        Me.txtproduct1freeno.Size = New System.Drawing.Size(40, 20)
        Me.txtproduct1freeno.Name = "txtproduct1freeno"
        Me.txtproduct1freeno.TabIndex = 16
        '
        'txttdate
        '
        Me.txttdate.Location = New System.Drawing.Point(222, 38)
        Me.txttdate.Size = New System.Drawing.Size(90, 20)
        Me.txttdate.Name = "txttdate"
        Me.txttdate.TabIndex = 17
        '
        'txtfdate
        '
        Me.txtfdate.Location = New System.Drawing.Point(90, 38)
        Me.txtfdate.Size = New System.Drawing.Size(80, 20)
        Me.txtfdate.Name = "txtfdate"
        Me.txtfdate.TabIndex = 18
        '
        'List6
        '
        Me.List6.Location = New System.Drawing.Point(698, 160)
        Me.List6.Size = New System.Drawing.Size(90, 160)
        Me.List6.Name = "List6"
        Me.List6.TabIndex = 19
        '
        'Text10
        '
        Me.Text10.Location = New System.Drawing.Point(300, 470)
        Me.Text10.Size = New System.Drawing.Size(60, 20)
        Me.Text10.Name = "Text10"
        Me.Text10.TabIndex = 20
        '
        'Text8
        '
        Me.Text8.Location = New System.Drawing.Point(90, 470)
        Me.Text8.Size = New System.Drawing.Size(60, 20)
        Me.Text8.Name = "Text8"
        Me.Text8.TabIndex = 21
        '
        'List5
        '
        Me.List5.Location = New System.Drawing.Point(607, 160)
        Me.List5.Size = New System.Drawing.Size(85, 160)
        Me.List5.Name = "List5"
        Me.List5.TabIndex = 22
        '
        'List4
        '
        Me.List4.Location = New System.Drawing.Point(516, 160)
        Me.List4.Size = New System.Drawing.Size(85, 160)
        Me.List4.Name = "List4"
        Me.List4.TabIndex = 23
        '
        'List3
        '
        Me.List3.Location = New System.Drawing.Point(450, 160)
        Me.List3.Size = New System.Drawing.Size(60, 160)
        Me.List3.Name = "List3"
        Me.List3.TabIndex = 24
        '
        'List2
        '
        Me.List2.Location = New System.Drawing.Point(384, 160)
        Me.List2.Size = New System.Drawing.Size(60, 160)
        Me.List2.Name = "List2"
        Me.List2.TabIndex = 25
        '
        'List1
        '
        Me.List1.Location = New System.Drawing.Point(10, 160)
        Me.List1.Size = New System.Drawing.Size(242, 160)
        Me.List1.Name = "List1"
        Me.List1.TabIndex = 26
        '
        'Combo3
        '
        Me.Combo3.Location = New System.Drawing.Point(845, 10)
        Me.Combo3.Size = New System.Drawing.Size(120, 21)
        Me.Combo3.Name = "Combo3"
        Me.Combo3.TabIndex = 27
        '
        'Combo2
        '
        Me.Combo2.Location = New System.Drawing.Point(685, 66)
        Me.Combo2.Size = New System.Drawing.Size(135, 21)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.TabIndex = 28
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(10, 472)
        Me.Label17.Size = New System.Drawing.Size(75, 20)
        Me.Label17.Name = "Label17"
        Me.Label17.Text = "No. of Items"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 40)
        Me.Label5.Size = New System.Drawing.Size(75, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Valid From"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(772, 12)
        Me.Label4.Size = New System.Drawing.Size(70, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Calc. On"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(322, 12)
        Me.Label3.Size = New System.Drawing.Size(60, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Company"
        '
        'Frame2
        '
        Me.Frame2.Location = New System.Drawing.Point(4, 112)
        Me.Frame2.Size = New System.Drawing.Size(966, 236)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Text = ""
        '
        'Text2
        '
        Me.Text2.Location = New System.Drawing.Point(222, 10)
        Me.Text2.Size = New System.Drawing.Size(90, 20)
        Me.Text2.Name = "Text2"
        Me.Text2.TabIndex = 29
        '
        'Text1
        '
        Me.Text1.Location = New System.Drawing.Point(90, 10)
        Me.Text1.Size = New System.Drawing.Size(80, 20)
        Me.Text1.Name = "Text1"
        Me.Text1.TabIndex = 30
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(180, 12)
        Me.Label2.Size = New System.Drawing.Size(40, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Date"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 12)
        Me.Label1.Size = New System.Drawing.Size(75, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Scheme No."
        '
        'Frame1
        '
        Me.Frame1.Location = New System.Drawing.Point(4, 0)
        Me.Frame1.Size = New System.Drawing.Size(966, 112)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Text = ""
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.TabIndex = 31
        '
        'Command4
        '
        Me.Command4.Location = New System.Drawing.Point(338, 500)
        Me.Command4.Size = New System.Drawing.Size(100, 26)
        Me.Command4.Name = "Command4"
        Me.Command4.TabIndex = 32
        Me.Command4.Text = "&Close"
        '
        'Command3
        '
        Me.Command3.Location = New System.Drawing.Point(116, 500)
        Me.Command3.Size = New System.Drawing.Size(110, 26)
        Me.Command3.Name = "Command3"
        Me.Command3.TabIndex = 33
        Me.Command3.Text = "Accept &Print"
        '
        'Command2
        '
        Me.Command2.Location = New System.Drawing.Point(10, 500)
        Me.Command2.Size = New System.Drawing.Size(100, 26)
        Me.Command2.Name = "Command2"
        Me.Command2.TabIndex = 34
        Me.Command2.Text = "&Accept"
        '
        'Frame5
        '
        Me.Frame5.Location = New System.Drawing.Point(0, 0)
        Me.Frame5.Size = New System.Drawing.Size(0, 0)
        Me.Frame5.Name = "Frame5"
        '
        'Text14
        '
        Me.Text14.Location = New System.Drawing.Point(685, 38)
        Me.Text14.Size = New System.Drawing.Size(280, 20)
        Me.Text14.Name = "Text14"
        Me.Text14.TabIndex = 35
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(160, 472)
        Me.Label18.Size = New System.Drawing.Size(60, 20)
        Me.Label18.Name = "Label18"
        Me.Label18.Text = "Total Qty"
        '
        'Frame4
        '
        Me.Frame4.Location = New System.Drawing.Point(4, 466)
        Me.Frame4.Size = New System.Drawing.Size(966, 30)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Text = ""
        '
        'Command6
        '
        Me.Command6.Location = New System.Drawing.Point(10, 324)
        Me.Command6.Size = New System.Drawing.Size(110, 22)
        Me.Command6.Name = "Command6"
        Me.Command6.TabIndex = 36
        Me.Command6.Text = "New &Product"
        '
        'Text7
        '
        Me.Text7.Location = New System.Drawing.Point(607, 134)
        Me.Text7.Size = New System.Drawing.Size(85, 20)
        Me.Text7.Name = "Text7"
        Me.Text7.TabIndex = 37
        '
        'Text6
        '
        Me.Text6.Location = New System.Drawing.Point(516, 134)
        Me.Text6.Size = New System.Drawing.Size(85, 20)
        Me.Text6.Name = "Text6"
        Me.Text6.TabIndex = 38
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(807, 334)
        Me.Label23.Size = New System.Drawing.Size(60, 16)
        Me.Label23.Name = "Label23"
        Me.Label23.Text = "Qty"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(372, 334)
        Me.Label22.Size = New System.Drawing.Size(60, 16)
        Me.Label22.Name = "Label22"
        Me.Label22.Text = "Qty"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(0, 0)
        Me.Label21.Size = New System.Drawing.Size(0, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Text = ""
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(0, 0)
        Me.Label20.Size = New System.Drawing.Size(0, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Text = ""
        '
        'Frame6
        '
        Me.Frame6.Location = New System.Drawing.Point(0, 0)
        Me.Frame6.Size = New System.Drawing.Size(0, 0)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Text = "Frame6"
        '
        'Text15
        '
        Me.Text15.Location = New System.Drawing.Point(698, 134)
        Me.Text15.Size = New System.Drawing.Size(90, 20)
        Me.Text15.Name = "Text15"
        Me.Text15.TabIndex = 39
        '
        'Text12
        '
        Me.Text12.Location = New System.Drawing.Point(432, 470)
        Me.Text12.Size = New System.Drawing.Size(60, 20)
        Me.Text12.Name = "Text12"
        Me.Text12.TabIndex = 40
        '
        'Text11
        '
        Me.Text11.Location = New System.Drawing.Point(366, 470)
        Me.Text11.Size = New System.Drawing.Size(60, 20)
        Me.Text11.Name = "Text11"
        Me.Text11.TabIndex = 41
        '
        'Text9
        '
        Me.Text9.Location = New System.Drawing.Point(222, 470)
        Me.Text9.Size = New System.Drawing.Size(60, 20)
        Me.Text9.Name = "Text9"
        Me.Text9.TabIndex = 42
        '
        'Command1
        '
        Me.Command1.Location = New System.Drawing.Point(795, 133)
        Me.Command1.Size = New System.Drawing.Size(70, 22)
        Me.Command1.Name = "Command1"
        Me.Command1.TabIndex = 43
        Me.Command1.Text = "&Add"
        '
        'Text5
        '
        Me.Text5.Location = New System.Drawing.Point(450, 134)
        Me.Text5.Size = New System.Drawing.Size(60, 20)
        Me.Text5.Name = "Text5"
        Me.Text5.TabIndex = 44
        '
        'Text4
        '
        Me.Text4.Location = New System.Drawing.Point(384, 134)
        Me.Text4.Size = New System.Drawing.Size(60, 20)
        Me.Text4.Name = "Text4"
        Me.Text4.TabIndex = 45
        '
        'Combo4
        '
        Me.Combo4.Location = New System.Drawing.Point(830, 66)
        Me.Combo4.Size = New System.Drawing.Size(135, 21)
        Me.Combo4.Name = "Combo4"
        Me.Combo4.TabIndex = 46
        '
        'Text3
        '
        Me.Text3.Location = New System.Drawing.Point(90, 66)
        Me.Text3.Size = New System.Drawing.Size(535, 40)
        Me.Text3.Name = "Text3"
        Me.Text3.TabIndex = 47
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(180, 40)
        Me.Label6.Size = New System.Drawing.Size(40, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "To"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(0, 0)
        Me.Label19.Size = New System.Drawing.Size(0, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Text = ""
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(698, 116)
        Me.Label16.Size = New System.Drawing.Size(90, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "Packing"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(607, 116)
        Me.Label15.Size = New System.Drawing.Size(85, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "To"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(516, 116)
        Me.Label14.Size = New System.Drawing.Size(85, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "From"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(450, 116)
        Me.Label13.Size = New System.Drawing.Size(60, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "Free"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(384, 116)
        Me.Label12.Size = New System.Drawing.Size(60, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "Qty"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(258, 116)
        Me.Label11.Size = New System.Drawing.Size(120, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Group"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(10, 116)
        Me.Label10.Size = New System.Drawing.Size(200, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Product"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(10, 68)
        Me.Label9.Size = New System.Drawing.Size(75, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Remarks"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(632, 40)
        Me.Label8.Size = New System.Drawing.Size(50, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Footer"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(322, 40)
        Me.Label7.Size = New System.Drawing.Size(60, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Header"
        '
        'Frame3
        '
        Me.Frame3.Location = New System.Drawing.Point(4, 332)
        Me.Frame3.Size = New System.Drawing.Size(966, 134)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Text = ""
        '
        'Command5
        '
        Me.Command5.Location = New System.Drawing.Point(672, 9)
        Me.Command5.Size = New System.Drawing.Size(90, 22)
        Me.Command5.Name = "Command5"
        Me.Command5.TabIndex = 48
        Me.Command5.Text = "New Compan&y"
        '
        'Text13
        '
        Me.Text13.Location = New System.Drawing.Point(385, 38)
        Me.Text13.Size = New System.Drawing.Size(240, 20)
        Me.Text13.Name = "Text13"
        Me.Text13.TabIndex = 49
        '
        'txtno
        '
        Me.txtno.Location = New System.Drawing.Point(498, 470)
        Me.txtno.Size = New System.Drawing.Size(60, 20)
        Me.txtno.Name = "txtno"
        Me.txtno.TabIndex = 50
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(0, 0)
        Me.Label28.Size = New System.Drawing.Size(0, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Text = ""
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(0, 0)
        Me.Label26.Size = New System.Drawing.Size(0, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Text = ""
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Size = New System.Drawing.Size(0, 0)
        Me.Panel1.Name = "Panel1"
        '
        'Panel2
        '
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Size = New System.Drawing.Size(0, 0)
        Me.Panel2.Name = "Panel2"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(10, 350)
        Me.CheckBox1.Size = New System.Drawing.Size(110, 20)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.TabIndex = 51
        Me.CheckBox1.Text = "Free Product 1"
        '
        'CheckBox2
        '
        Me.CheckBox2.Location = New System.Drawing.Point(445, 350)
        Me.CheckBox2.Size = New System.Drawing.Size(110, 20)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.TabIndex = 52
        Me.CheckBox2.Text = "Free Product 2"
        '
        'Panel3
        '
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Size = New System.Drawing.Size(0, 0)
        Me.Panel3.Name = "Panel3"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(0, 0)
        Me.Label27.Size = New System.Drawing.Size(0, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Text = ""
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(0, 0)
        Me.Label25.Size = New System.Drawing.Size(0, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Text = ""
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(12, 108)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(760, 180)
        '
        'Form1003
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(975, 535)
        Me.Controls.Add(Me.MSHFlexGrid1)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.txtno)
        Me.Controls.Add(Me.Text13)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Text3)
        Me.Controls.Add(Me.Combo4)
        Me.Controls.Add(Me.Text4)
        Me.Controls.Add(Me.Text5)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Text9)
        Me.Controls.Add(Me.Text11)
        Me.Controls.Add(Me.Text12)
        Me.Controls.Add(Me.Text15)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Text6)
        Me.Controls.Add(Me.Text7)
        Me.Controls.Add(Me.Command6)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Text14)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Text2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Combo2)
        Me.Controls.Add(Me.Combo3)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.List2)
        Me.Controls.Add(Me.List3)
        Me.Controls.Add(Me.List4)
        Me.Controls.Add(Me.List5)
        Me.Controls.Add(Me.Text8)
        Me.Controls.Add(Me.Text10)
        Me.Controls.Add(Me.List6)
        Me.Controls.Add(Me.txtfdate)
        Me.Controls.Add(Me.txttdate)
        Me.Controls.Add(Me.txtproduct1freeno)
        Me.Controls.Add(Me.txtproduct2freeno)
        Me.Controls.Add(Me.Lstproduct1free)
        Me.Controls.Add(Me.Lstqty1)
        Me.Controls.Add(Me.Lstproduct2free)
        Me.Controls.Add(Me.Lstqty2)
        Me.Controls.Add(Me.Product1Free)
        Me.Controls.Add(Me.txtqty1)
        Me.Controls.Add(Me.Product2Free)
        Me.Controls.Add(Me.Txtqty2)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Txtgroup)
        Me.Controls.Add(Me.TxtCompany)
        Me.Controls.Add(Me.textprdno)
        Me.Controls.Add(Me.TextPrd)
        Me.Controls.Add(Me.txtcompanyno)
        Me.Controls.Add(Me.Delete)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame6)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame2)
        Me.AutoScroll = True
        Me.Name = "Form1003"
        Me.Text = "Scheme Circular"
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
