Partial Friend Class Sk_FrmPartyQCmaster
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
        Me.Picture3 = New System.Windows.Forms.Panel()
        Me.Text18 = New System.Windows.Forms.TextBox()
        Me.Text17 = New System.Windows.Forms.TextBox()
        Me.Text16 = New System.Windows.Forms.TextBox()
        Me.Text15 = New System.Windows.Forms.TextBox()
        Me.Picture4 = New System.Windows.Forms.Panel()
        Me.Text21 = New System.Windows.Forms.TextBox()
        Me.Text20 = New System.Windows.Forms.TextBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Combo2 = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.MSHFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.Command14 = New System.Windows.Forms.Button()
        Me.Text22 = New System.Windows.Forms.TextBox()
        Me.Command13 = New System.Windows.Forms.Button()
        Me.Command12 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command16 = New System.Windows.Forms.Button()
        Me.Command15 = New System.Windows.Forms.Button()
        Me.Command11 = New System.Windows.Forms.Button()
        Me.Command10 = New System.Windows.Forms.Button()
        Me.Command9 = New System.Windows.Forms.Button()
        Me.Command8 = New System.Windows.Forms.Button()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.VScroll1 = New System.Windows.Forms.VScrollBar()
        Me.HScroll1 = New System.Windows.Forms.HScrollBar()
        Me.List18 = New System.Windows.Forms.ListBox()
        Me.List15 = New System.Windows.Forms.ListBox()
        Me.List14 = New System.Windows.Forms.ListBox()
        Me.List13 = New System.Windows.Forms.ListBox()
        Me.List12 = New System.Windows.Forms.ListBox()
        Me.Frame9 = New System.Windows.Forms.GroupBox()
        Me._Text24_0 = New System.Windows.Forms.TextBox()
        Me.Text23 = New System.Windows.Forms.TextBox()
        Me.Picture5 = New System.Windows.Forms.PictureBox()
        Me.Picture7 = New System.Windows.Forms.Panel()
        Me.Picture6 = New System.Windows.Forms.Panel()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me._Command5_0 = New System.Windows.Forms.Button()
        Me._Combo1_0 = New System.Windows.Forms.ComboBox()
        Me._Text5_0 = New System.Windows.Forms.TextBox()
        Me._MaskEdBox1_0 = New System.Windows.Forms.MaskedTextBox()
        Me._MSHFlexGrid1_0 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me._Label5_0 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Combo1 = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
        Me.Command5 = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        Me.Label5 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.MSHFlexGrid1 = New AxMSHFlexGridArray.AxMSHFlexGridArray(Me.components)
        Me.MaskEdBox1 = New Microsoft.VisualBasic.Compatibility.VB6.MaskedTextBoxArray(Me.components)
        Me.Text24 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.Text5 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Combo3 = New System.Windows.Forms.ComboBox()
        Me.Combo4 = New System.Windows.Forms.ComboBox()
        Me.Combo5 = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Text19 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Picture2 = New System.Windows.Forms.Panel()
        Me.List10 = New System.Windows.Forms.ListBox()
        Me.List11 = New System.Windows.Forms.ListBox()
        Me.Frame8 = New System.Windows.Forms.GroupBox()
        Me.List9 = New System.Windows.Forms.ListBox()
        Me.List8 = New System.Windows.Forms.ListBox()
        Me.List7 = New System.Windows.Forms.ListBox()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me.List17 = New System.Windows.Forms.ListBox()
        Me.List16 = New System.Windows.Forms.ListBox()
        Me.List6 = New System.Windows.Forms.ListBox()
        Me.List5 = New System.Windows.Forms.ListBox()
        Me.List4 = New System.Windows.Forms.ListBox()
        Me.List3 = New System.Windows.Forms.ListBox()
        Me.List2 = New System.Windows.Forms.ListBox()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Text25 = New System.Windows.Forms.TextBox()
        Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._MSHFlexGrid1_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Combo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Command5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MaskEdBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Text24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Text5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.Picture3.Location = New System.Drawing.Point(600, 260)
        Me.Picture3.Visible = False
        Me.Picture3.Name = "Picture3"
        Me.Picture3.Size = New System.Drawing.Size(185, 61)
        Me.Picture3.TabIndex = 0
        Me.Text18.Location = New System.Drawing.Point(130, 34)
        Me.Text18.Name = "Text18"
        Me.Text18.Size = New System.Drawing.Size(50, 20)
        Me.Text18.TabIndex = 1
        Me.Text17.Location = New System.Drawing.Point(40, 34)
        Me.Text17.Name = "Text17"
        Me.Text17.Size = New System.Drawing.Size(48, 20)
        Me.Text17.TabIndex = 2
        Me.Text16.Location = New System.Drawing.Point(130, 4)
        Me.Text16.Name = "Text16"
        Me.Text16.Size = New System.Drawing.Size(50, 20)
        Me.Text16.TabIndex = 3
        Me.Text15.Location = New System.Drawing.Point(40, 4)
        Me.Text15.Name = "Text15"
        Me.Text15.Size = New System.Drawing.Size(48, 20)
        Me.Text15.TabIndex = 4
        Me.Picture4.Location = New System.Drawing.Point(600, 260)
        Me.Picture4.Visible = False
        Me.Picture4.Name = "Picture4"
        Me.Picture4.Size = New System.Drawing.Size(185, 65)
        Me.Picture4.TabIndex = 5
        Me.Text21.Location = New System.Drawing.Point(150, 122)
        Me.Text21.Name = "Text21"
        Me.Text21.Size = New System.Drawing.Size(32, 20)
        Me.Text21.TabIndex = 6
        Me.Text20.Location = New System.Drawing.Point(54, 122)
        Me.Text20.Name = "Text20"
        Me.Text20.Size = New System.Drawing.Size(66, 20)
        Me.Text20.TabIndex = 7
        Me.Text14.Location = New System.Drawing.Point(62, 98)
        Me.Text14.Name = "Text14"
        Me.Text14.Size = New System.Drawing.Size(40, 20)
        Me.Text14.TabIndex = 8
        Me.Text12.Location = New System.Drawing.Point(130, 74)
        Me.Text12.Name = "Text12"
        Me.Text12.Size = New System.Drawing.Size(52, 20)
        Me.Text12.TabIndex = 9
        Me.Text11.Location = New System.Drawing.Point(40, 74)
        Me.Text11.Name = "Text11"
        Me.Text11.Size = New System.Drawing.Size(50, 20)
        Me.Text11.TabIndex = 10
        Me.Text10.Location = New System.Drawing.Point(130, 50)
        Me.Text10.Name = "Text10"
        Me.Text10.Size = New System.Drawing.Size(52, 20)
        Me.Text10.TabIndex = 11
        Me.Text9.Location = New System.Drawing.Point(40, 50)
        Me.Text9.Name = "Text9"
        Me.Text9.Size = New System.Drawing.Size(50, 20)
        Me.Text9.TabIndex = 12
        Me.Text8.Location = New System.Drawing.Point(60, 26)
        Me.Text8.Name = "Text8"
        Me.Text8.Size = New System.Drawing.Size(122, 20)
        Me.Text8.TabIndex = 13
        Me.Combo2.Location = New System.Drawing.Point(2, 2)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.Size = New System.Drawing.Size(180, 21)
        Me.Combo2.TabIndex = 14
        Me.Label13.Location = New System.Drawing.Point(2, 100)
        Me.Label13.Text = "Alignment"
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(58, 18)
        Me.Label13.TabIndex = 15
        Me.Label17.Location = New System.Drawing.Point(2, 124)
        Me.Label17.Text = "Heading"
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(50, 18)
        Me.Label17.TabIndex = 16
        Me.Label6.Location = New System.Drawing.Point(2, 28)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 18)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = " Caption"
        Me.Label18.Location = New System.Drawing.Point(122, 124)
        Me.Label18.Text = "Tab"
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(28, 18)
        Me.Label18.TabIndex = 18
        Me.Frame6.Location = New System.Drawing.Point(100, 72)
        Me.Frame6.Visible = False
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Size = New System.Drawing.Size(450, 250)
        Me.Frame6.TabIndex = 19
        Me.Frame6.Text = ""
        Me.Check2.Location = New System.Drawing.Point(0, 0)
        Me.Check2.Visible = False
        Me.Check2.Name = "Check2"
        Me.Check2.Size = New System.Drawing.Size(230, 22)
        Me.Check2.TabIndex = 20
        Me.Check2.Text = "Check2"
        Me.Text22.Location = New System.Drawing.Point(668, 8)
        Me.Text22.Name = "Text22"
        Me.Text22.Size = New System.Drawing.Size(90, 22)
        Me.Text22.TabIndex = 21
        Me.Picture1.Location = New System.Drawing.Point(0, 0)
        Me.Picture1.Visible = False
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(230, 24)
        Me.Picture1.TabIndex = 22
        Me.Text4.Location = New System.Drawing.Point(530, 8)
        Me.Text4.Name = "Text4"
        Me.Text4.Size = New System.Drawing.Size(60, 22)
        Me.Text4.TabIndex = 23
        Me.Text3.Location = New System.Drawing.Point(418, 8)
        Me.Text3.Name = "Text3"
        Me.Text3.Size = New System.Drawing.Size(60, 22)
        Me.Text3.TabIndex = 24
        Me.Text2.Location = New System.Drawing.Point(200, 8)
        Me.Text2.Name = "Text2"
        Me.Text2.Size = New System.Drawing.Size(150, 22)
        Me.Text2.TabIndex = 25
        Me.Text1.Location = New System.Drawing.Point(60, 8)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(60, 22)
        Me.Text1.TabIndex = 26
        Me.Label24.Location = New System.Drawing.Point(600, 11)
        Me.Label24.Text = "Report File"
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(65, 18)
        Me.Label24.TabIndex = 27
        Me.Label4.Location = New System.Drawing.Point(488, 11)
        Me.Label4.Text = "Prefix"
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 18)
        Me.Label4.TabIndex = 28
        Me.Label3.Location = New System.Drawing.Point(360, 11)
        Me.Label3.Text = "Start No."
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 18)
        Me.Label3.TabIndex = 29
        Me.Label2.Location = New System.Drawing.Point(130, 11)
        Me.Label2.Text = "Form Name"
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 18)
        Me.Label2.TabIndex = 30
        Me.Label1.Location = New System.Drawing.Point(8, 11)
        Me.Label1.Text = "Number"
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 18)
        Me.Label1.TabIndex = 31
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Visible = False
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(230, 24)
        Me.Frame1.TabIndex = 32
        Me.Frame1.Text = "Frame1"
        Me.VScroll1.Location = New System.Drawing.Point(578, 72)
        Me.VScroll1.Name = "VScroll1"
        Me.VScroll1.Size = New System.Drawing.Size(17, 230)
        Me.VScroll1.TabIndex = 33
        Me.HScroll1.Location = New System.Drawing.Point(8, 302)
        Me.HScroll1.Name = "HScroll1"
        Me.HScroll1.Size = New System.Drawing.Size(570, 17)
        Me.HScroll1.TabIndex = 34
        Me.List18.Location = New System.Drawing.Point(0, 0)
        Me.List18.Visible = False
        Me.List18.Name = "List18"
        Me.List18.Size = New System.Drawing.Size(230, 24)
        Me.List18.TabIndex = 35
        Me.List15.Location = New System.Drawing.Point(0, 0)
        Me.List15.Visible = False
        Me.List15.Name = "List15"
        Me.List15.Size = New System.Drawing.Size(230, 24)
        Me.List15.TabIndex = 36
        Me.List14.Location = New System.Drawing.Point(0, 0)
        Me.List14.Visible = False
        Me.List14.Name = "List14"
        Me.List14.Size = New System.Drawing.Size(230, 24)
        Me.List14.TabIndex = 37
        Me.List13.Location = New System.Drawing.Point(0, 0)
        Me.List13.Visible = False
        Me.List13.Name = "List13"
        Me.List13.Size = New System.Drawing.Size(230, 24)
        Me.List13.TabIndex = 38
        Me.List12.Location = New System.Drawing.Point(0, 0)
        Me.List12.Visible = False
        Me.List12.Name = "List12"
        Me.List12.Size = New System.Drawing.Size(230, 24)
        Me.List12.TabIndex = 39
        Me.Frame9.Location = New System.Drawing.Point(0, 0)
        Me.Frame9.Visible = False
        Me.Frame9.Name = "Frame9"
        Me.Frame9.Size = New System.Drawing.Size(230, 24)
        Me.Frame9.TabIndex = 40
        Me.Frame9.Text = "Frame9"
        Me._Text24_0.Location = New System.Drawing.Point(0, 0)
        Me._Text24_0.Visible = False
        Me._Text24_0.Name = "_Text24_0"
        Me._Text24_0.Size = New System.Drawing.Size(230, 22)
        Me._Text24_0.TabIndex = 41
        Me.Text24.SetIndex(Me._Text24_0, CType(0, Short))
        Me.Text23.Location = New System.Drawing.Point(0, 0)
        Me.Text23.Name = "Text23"
        Me.Text23.Size = New System.Drawing.Size(100, 22)
        Me.Text23.TabIndex = 42
        Me.Picture5.Location = New System.Drawing.Point(0, 0)
        Me.Picture5.Visible = False
        Me.Picture5.Name = "Picture5"
        Me.Picture5.Size = New System.Drawing.Size(100, 22)
        Me.Picture5.TabIndex = 43
        Me.Picture7.Location = New System.Drawing.Point(0, 0)
        Me.Picture7.Name = "Picture7"
        Me.Picture7.Size = New System.Drawing.Size(570, 230)
        Me.Picture7.TabIndex = 44
        Me.Picture6.Location = New System.Drawing.Point(8, 72)
        Me.Picture6.Name = "Picture6"
        Me.Picture6.Size = New System.Drawing.Size(570, 230)
        Me.Picture6.TabIndex = 45
        Me.Text7.Location = New System.Drawing.Point(0, 0)
        Me.Text7.Visible = False
        Me.Text7.Name = "Text7"
        Me.Text7.Size = New System.Drawing.Size(230, 22)
        Me.Text7.TabIndex = 46
        Me.Check1.Location = New System.Drawing.Point(0, 0)
        Me.Check1.Visible = False
        Me.Check1.Name = "Check1"
        Me.Check1.Size = New System.Drawing.Size(230, 22)
        Me.Check1.TabIndex = 47
        Me.Check1.Text = "Check1"
        Me._Combo1_0.Location = New System.Drawing.Point(0, 0)
        Me._Combo1_0.Visible = False
        Me._Combo1_0.Name = "_Combo1_0"
        Me._Combo1_0.Size = New System.Drawing.Size(230, 22)
        Me._Combo1_0.TabIndex = 48
        Me.Combo1.SetIndex(Me._Combo1_0, CType(0, Short))
        Me._Text5_0.Location = New System.Drawing.Point(0, 0)
        Me._Text5_0.Visible = False
        Me._Text5_0.Name = "_Text5_0"
        Me._Text5_0.Size = New System.Drawing.Size(230, 22)
        Me._Text5_0.TabIndex = 49
        Me.Text5.SetIndex(Me._Text5_0, CType(0, Short))
        Me._MaskEdBox1_0.Location = New System.Drawing.Point(0, 0)
        Me._MaskEdBox1_0.Visible = False
        Me._MaskEdBox1_0.Name = "_MaskEdBox1_0"
        Me._MaskEdBox1_0.Size = New System.Drawing.Size(230, 22)
        Me._MaskEdBox1_0.TabIndex = 50
        Me.MaskEdBox1.SetIndex(Me._MaskEdBox1_0, CType(0, Short))
        Me._Label5_0.Location = New System.Drawing.Point(0, 0)
        Me._Label5_0.Visible = False
        Me._Label5_0.Name = "_Label5_0"
        Me._Label5_0.Size = New System.Drawing.Size(230, 22)
        Me._Label5_0.TabIndex = 51
        Me.Label5.SetIndex(Me._Label5_0, CType(0, Short))
        Me.Frame2.Location = New System.Drawing.Point(0, 0)
        Me.Frame2.Visible = False
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(230, 24)
        Me.Frame2.TabIndex = 52
        Me.Frame2.Text = "Frame2"
        Me.Text13.Location = New System.Drawing.Point(0, 0)
        Me.Text13.Visible = False
        Me.Text13.Name = "Text13"
        Me.Text13.Size = New System.Drawing.Size(230, 22)
        Me.Text13.TabIndex = 53
        Me.Label11.Location = New System.Drawing.Point(8, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(430, 18)
        Me.Label11.TabIndex = 54
        Me.Frame4.Location = New System.Drawing.Point(0, 0)
        Me.Frame4.Visible = False
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Size = New System.Drawing.Size(230, 24)
        Me.Frame4.TabIndex = 55
        Me.Frame4.Text = "Frame4"
        Me.Text6.Location = New System.Drawing.Point(0, 0)
        Me.Text6.Visible = False
        Me.Text6.Name = "Text6"
        Me.Text6.Size = New System.Drawing.Size(230, 22)
        Me.Text6.TabIndex = 56
        Me.Frame3.Location = New System.Drawing.Point(0, 0)
        Me.Frame3.Visible = False
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(230, 24)
        Me.Frame3.TabIndex = 57
        Me.Frame3.Text = "Frame3"
        Me.Combo3.Location = New System.Drawing.Point(44, 0)
        Me.Combo3.Name = "Combo3"
        Me.Combo3.Size = New System.Drawing.Size(138, 21)
        Me.Combo3.TabIndex = 58
        Me.Combo4.Location = New System.Drawing.Point(44, 20)
        Me.Combo4.Name = "Combo4"
        Me.Combo4.Size = New System.Drawing.Size(138, 21)
        Me.Combo4.TabIndex = 59
        Me.Combo5.Location = New System.Drawing.Point(44, 40)
        Me.Combo5.Name = "Combo5"
        Me.Combo5.Size = New System.Drawing.Size(138, 21)
        Me.Combo5.TabIndex = 60
        Me.Label14.Location = New System.Drawing.Point(2, 4)
        Me.Label14.Text = "Table"
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(40, 18)
        Me.Label14.TabIndex = 61
        Me.Label15.Location = New System.Drawing.Point(2, 24)
        Me.Label15.Text = "Field"
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 18)
        Me.Label15.TabIndex = 62
        Me.Label16.Location = New System.Drawing.Point(2, 44)
        Me.Label16.Text = "Field"
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(40, 18)
        Me.Label16.TabIndex = 63
        Me.Text19.Location = New System.Drawing.Point(0, 0)
        Me.Text19.Visible = False
        Me.Text19.Name = "Text19"
        Me.Text19.Size = New System.Drawing.Size(230, 22)
        Me.Text19.TabIndex = 64
        Me.Label19.Location = New System.Drawing.Point(2, 6)
        Me.Label19.Text = "Rows"
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(36, 18)
        Me.Label19.TabIndex = 65
        Me.Label20.Location = New System.Drawing.Point(93, 6)
        Me.Label20.Text = "Cols"
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(36, 18)
        Me.Label20.TabIndex = 66
        Me.Label21.Location = New System.Drawing.Point(2, 28)
        Me.Label21.Text = "Fixed Rows"
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(36, 32)
        Me.Label21.TabIndex = 67
        Me.Label22.Location = New System.Drawing.Point(93, 28)
        Me.Label22.Text = "Fixed Cols"
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(36, 32)
        Me.Label22.TabIndex = 68
        Me.Label23.Location = New System.Drawing.Point(0, 0)
        Me.Label23.Visible = False
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(230, 22)
        Me.Label23.TabIndex = 69
        Me.Label7.Location = New System.Drawing.Point(2, 52)
        Me.Label7.Text = "Left"
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 18)
        Me.Label7.TabIndex = 70
        Me.Label8.Location = New System.Drawing.Point(93, 52)
        Me.Label8.Text = "Top"
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(36, 18)
        Me.Label8.TabIndex = 71
        Me.Label9.Location = New System.Drawing.Point(2, 76)
        Me.Label9.Text = "Height"
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(38, 18)
        Me.Label9.TabIndex = 72
        Me.Label10.Location = New System.Drawing.Point(93, 76)
        Me.Label10.Text = "Width"
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(36, 18)
        Me.Label10.TabIndex = 73
        Me.Picture2.Location = New System.Drawing.Point(600, 112)
        Me.Picture2.Visible = False
        Me.Picture2.Name = "Picture2"
        Me.Picture2.Size = New System.Drawing.Size(185, 149)
        Me.Picture2.TabIndex = 74
        Me.List10.Location = New System.Drawing.Point(0, 0)
        Me.List10.Visible = False
        Me.List10.Name = "List10"
        Me.List10.Size = New System.Drawing.Size(230, 24)
        Me.List10.TabIndex = 75
        Me.List11.Location = New System.Drawing.Point(0, 0)
        Me.List11.Visible = False
        Me.List11.Name = "List11"
        Me.List11.Size = New System.Drawing.Size(230, 24)
        Me.List11.TabIndex = 76
        Me.Frame8.Location = New System.Drawing.Point(0, 0)
        Me.Frame8.Visible = False
        Me.Frame8.Name = "Frame8"
        Me.Frame8.Size = New System.Drawing.Size(230, 24)
        Me.Frame8.TabIndex = 77
        Me.Frame8.Text = "Frame8"
        Me.List9.Location = New System.Drawing.Point(0, 0)
        Me.List9.Visible = False
        Me.List9.Name = "List9"
        Me.List9.Size = New System.Drawing.Size(230, 24)
        Me.List9.TabIndex = 78
        Me.List8.Location = New System.Drawing.Point(0, 0)
        Me.List8.Visible = False
        Me.List8.Name = "List8"
        Me.List8.Size = New System.Drawing.Size(230, 24)
        Me.List8.TabIndex = 79
        Me.List7.Location = New System.Drawing.Point(0, 0)
        Me.List7.Visible = False
        Me.List7.Name = "List7"
        Me.List7.Size = New System.Drawing.Size(230, 24)
        Me.List7.TabIndex = 80
        Me.Frame7.Location = New System.Drawing.Point(0, 0)
        Me.Frame7.Visible = False
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Size = New System.Drawing.Size(230, 24)
        Me.Frame7.TabIndex = 81
        Me.Frame7.Text = "Frame7"
        Me.List17.Location = New System.Drawing.Point(0, 0)
        Me.List17.Visible = False
        Me.List17.Name = "List17"
        Me.List17.Size = New System.Drawing.Size(230, 24)
        Me.List17.TabIndex = 82
        Me.List16.Location = New System.Drawing.Point(0, 0)
        Me.List16.Visible = False
        Me.List16.Name = "List16"
        Me.List16.Size = New System.Drawing.Size(230, 24)
        Me.List16.TabIndex = 83
        Me.List6.Location = New System.Drawing.Point(0, 0)
        Me.List6.Visible = False
        Me.List6.Name = "List6"
        Me.List6.Size = New System.Drawing.Size(230, 24)
        Me.List6.TabIndex = 84
        Me.List5.Location = New System.Drawing.Point(0, 0)
        Me.List5.Visible = False
        Me.List5.Name = "List5"
        Me.List5.Size = New System.Drawing.Size(230, 24)
        Me.List5.TabIndex = 85
        Me.List4.Location = New System.Drawing.Point(0, 0)
        Me.List4.Visible = False
        Me.List4.Name = "List4"
        Me.List4.Size = New System.Drawing.Size(230, 24)
        Me.List4.TabIndex = 86
        Me.List3.Location = New System.Drawing.Point(0, 0)
        Me.List3.Visible = False
        Me.List3.Name = "List3"
        Me.List3.Size = New System.Drawing.Size(230, 24)
        Me.List3.TabIndex = 87
        Me.List2.Location = New System.Drawing.Point(0, 0)
        Me.List2.Visible = False
        Me.List2.Name = "List2"
        Me.List2.Size = New System.Drawing.Size(230, 24)
        Me.List2.TabIndex = 88
        Me.List1.Location = New System.Drawing.Point(0, 0)
        Me.List1.Visible = False
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(230, 24)
        Me.List1.TabIndex = 89
        Me.Frame5.Location = New System.Drawing.Point(0, 0)
        Me.Frame5.Visible = False
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Size = New System.Drawing.Size(230, 24)
        Me.Frame5.TabIndex = 90
        Me.Frame5.Text = "Frame5"
        Me.Label12.Location = New System.Drawing.Point(0, 0)
        Me.Label12.Visible = False
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(230, 22)
        Me.Label12.TabIndex = 91
        Me.Text25.Location = New System.Drawing.Point(0, 0)
        Me.Text25.Visible = False
        Me.Text25.Name = "Text25"
        Me.Text25.Size = New System.Drawing.Size(230, 22)
        Me.Text25.TabIndex = 92
        Me.MSHFlexGrid2.Location = New System.Drawing.Point(8, 38)
        Me.MSHFlexGrid2.Name = "MSHFlexGrid2"
        Me.MSHFlexGrid2.Size = New System.Drawing.Size(434, 204)
        Me.MSHFlexGrid2.TabIndex = 93
        Me._MSHFlexGrid1_0.Location = New System.Drawing.Point(0, 0)
        Me._MSHFlexGrid1_0.Visible = False
        Me._MSHFlexGrid1_0.Name = "_MSHFlexGrid1_0"
        Me._MSHFlexGrid1_0.Size = New System.Drawing.Size(300, 150)
        Me._MSHFlexGrid1_0.TabIndex = 94
        Me.MSHFlexGrid1.SetIndex(Me._MSHFlexGrid1_0, CType(0, Short))
        Me.Command14.Location = New System.Drawing.Point(762, 7)
        Me.Command14.Name = "Command14"
        Me.Command14.Size = New System.Drawing.Size(30, 24)
        Me.Command14.TabIndex = 95
        Me.Command14.Text = "..."
        Me.Command14.UseVisualStyleBackColor = True
        Me.Command13.Location = New System.Drawing.Point(600, 326)
        Me.Command13.Name = "Command13"
        Me.Command13.Size = New System.Drawing.Size(170, 26)
        Me.Command13.TabIndex = 96
        Me.Command13.Text = "Show Properties Window"
        Me.Command13.UseVisualStyleBackColor = True
        Me.Command12.Location = New System.Drawing.Point(724, 38)
        Me.Command12.Name = "Command12"
        Me.Command12.Size = New System.Drawing.Size(60, 26)
        Me.Command12.TabIndex = 97
        Me.Command12.Text = "Clear"
        Me.Command12.UseVisualStyleBackColor = True
        Me.Command4.Location = New System.Drawing.Point(650, 38)
        Me.Command4.Name = "Command4"
        Me.Command4.Size = New System.Drawing.Size(70, 26)
        Me.Command4.TabIndex = 98
        Me.Command4.Text = "Remove"
        Me.Command4.UseVisualStyleBackColor = True
        Me.Command16.Location = New System.Drawing.Point(235, 38)
        Me.Command16.Name = "Command16"
        Me.Command16.Size = New System.Drawing.Size(105, 26)
        Me.Command16.TabIndex = 99
        Me.Command16.Text = "Multi-line Text"
        Me.Command16.UseVisualStyleBackColor = True
        Me.Command15.Location = New System.Drawing.Point(423, 38)
        Me.Command15.Name = "Command15"
        Me.Command15.Size = New System.Drawing.Size(75, 26)
        Me.Command15.TabIndex = 100
        Me.Command15.Text = "Time Box"
        Me.Command15.UseVisualStyleBackColor = True
        Me.Command11.Location = New System.Drawing.Point(586, 38)
        Me.Command11.Name = "Command11"
        Me.Command11.Size = New System.Drawing.Size(60, 26)
        Me.Command11.TabIndex = 101
        Me.Command11.Text = "Grid"
        Me.Command11.UseVisualStyleBackColor = True
        Me.Command10.Location = New System.Drawing.Point(502, 38)
        Me.Command10.Name = "Command10"
        Me.Command10.Size = New System.Drawing.Size(80, 26)
        Me.Command10.TabIndex = 102
        Me.Command10.Text = "Combo Box"
        Me.Command10.UseVisualStyleBackColor = True
        Me.Command9.Location = New System.Drawing.Point(344, 38)
        Me.Command9.Name = "Command9"
        Me.Command9.Size = New System.Drawing.Size(75, 26)
        Me.Command9.TabIndex = 103
        Me.Command9.Text = "Date Box"
        Me.Command9.UseVisualStyleBackColor = True
        Me.Command8.Location = New System.Drawing.Point(156, 38)
        Me.Command8.Name = "Command8"
        Me.Command8.Size = New System.Drawing.Size(75, 26)
        Me.Command8.TabIndex = 104
        Me.Command8.Text = "Text Box"
        Me.Command8.UseVisualStyleBackColor = True
        Me.Command7.Location = New System.Drawing.Point(82, 38)
        Me.Command7.Name = "Command7"
        Me.Command7.Size = New System.Drawing.Size(70, 26)
        Me.Command7.TabIndex = 105
        Me.Command7.Text = "Label"
        Me.Command7.UseVisualStyleBackColor = True
        Me.Command6.Location = New System.Drawing.Point(8, 38)
        Me.Command6.Name = "Command6"
        Me.Command6.Size = New System.Drawing.Size(70, 26)
        Me.Command6.TabIndex = 106
        Me.Command6.Text = "Button"
        Me.Command6.UseVisualStyleBackColor = True
        Me._Command5_0.Location = New System.Drawing.Point(0, 0)
        Me._Command5_0.Visible = False
        Me._Command5_0.Name = "_Command5_0"
        Me._Command5_0.Size = New System.Drawing.Size(92, 28)
        Me._Command5_0.TabIndex = 107
        Me._Command5_0.Text = "_Command5_0"
        Me._Command5_0.UseVisualStyleBackColor = True
        Me.Command5.SetIndex(Me._Command5_0, CType(0, Short))
        Me.Command3.Location = New System.Drawing.Point(196, 326)
        Me.Command3.Name = "Command3"
        Me.Command3.Size = New System.Drawing.Size(90, 28)
        Me.Command3.TabIndex = 108
        Me.Command3.Text = "&Close"
        Me.Command3.UseVisualStyleBackColor = True
        Me.Command1.Location = New System.Drawing.Point(102, 326)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(90, 28)
        Me.Command1.TabIndex = 109
        Me.Command1.Text = "&Delete"
        Me.Command1.UseVisualStyleBackColor = True
        Me.Command2.Location = New System.Drawing.Point(8, 326)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(90, 28)
        Me.Command2.TabIndex = 110
        Me.Command2.Text = "&Accept"
        Me.Command2.UseVisualStyleBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(800, 356)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me._Command5_0)
        Me.Controls.Add(Me.Command6)
        Me.Controls.Add(Me.Command7)
        Me.Controls.Add(Me.Command8)
        Me.Controls.Add(Me.Command9)
        Me.Controls.Add(Me.Command10)
        Me.Controls.Add(Me.Command11)
        Me.Controls.Add(Me.Command15)
        Me.Controls.Add(Me.Command16)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Command12)
        Me.Controls.Add(Me.Command13)
        Me.Controls.Add(Me.Command14)
        Me.Controls.Add(Me._MSHFlexGrid1_0)
        Me.Frame6.Controls.Add(Me.MSHFlexGrid2)
        Me.Controls.Add(Me.Text25)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.List2)
        Me.Controls.Add(Me.List3)
        Me.Controls.Add(Me.List4)
        Me.Controls.Add(Me.List5)
        Me.Controls.Add(Me.List6)
        Me.Controls.Add(Me.List16)
        Me.Controls.Add(Me.List17)
        Me.Controls.Add(Me.Frame7)
        Me.Controls.Add(Me.List7)
        Me.Controls.Add(Me.List8)
        Me.Controls.Add(Me.List9)
        Me.Controls.Add(Me.Frame8)
        Me.Controls.Add(Me.List11)
        Me.Controls.Add(Me.List10)
        Me.Controls.Add(Me.Picture2)
        Me.Picture2.Controls.Add(Me.Label10)
        Me.Picture2.Controls.Add(Me.Label9)
        Me.Picture2.Controls.Add(Me.Label8)
        Me.Picture2.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label23)
        Me.Picture4.Controls.Add(Me.Label22)
        Me.Picture4.Controls.Add(Me.Label21)
        Me.Picture4.Controls.Add(Me.Label20)
        Me.Picture4.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Text19)
        Me.Picture3.Controls.Add(Me.Label16)
        Me.Picture3.Controls.Add(Me.Label15)
        Me.Picture3.Controls.Add(Me.Label14)
        Me.Picture3.Controls.Add(Me.Combo5)
        Me.Picture3.Controls.Add(Me.Combo4)
        Me.Picture3.Controls.Add(Me.Combo3)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Text6)
        Me.Controls.Add(Me.Frame4)
        Me.Frame6.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Text13)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me._Label5_0)
        Me.Controls.Add(Me._MaskEdBox1_0)
        Me.Controls.Add(Me._Text5_0)
        Me.Controls.Add(Me._Combo1_0)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me.Text7)
        Me.Controls.Add(Me.Picture6)
        Me.Picture6.Controls.Add(Me.Picture7)
        Me.Picture7.Controls.Add(Me.Picture5)
        Me.Picture5.Controls.Add(Me.Text23)
        Me.Controls.Add(Me._Text24_0)
        Me.Controls.Add(Me.Frame9)
        Me.Controls.Add(Me.List12)
        Me.Controls.Add(Me.List13)
        Me.Controls.Add(Me.List14)
        Me.Controls.Add(Me.List15)
        Me.Controls.Add(Me.List18)
        Me.Controls.Add(Me.HScroll1)
        Me.Controls.Add(Me.VScroll1)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Text2)
        Me.Controls.Add(Me.Text3)
        Me.Controls.Add(Me.Text4)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.Text22)
        Me.Controls.Add(Me.Check2)
        Me.Controls.Add(Me.Frame6)
        Me.Picture2.Controls.Add(Me.Label18)
        Me.Picture2.Controls.Add(Me.Label6)
        Me.Picture2.Controls.Add(Me.Label17)
        Me.Picture2.Controls.Add(Me.Label13)
        Me.Picture2.Controls.Add(Me.Combo2)
        Me.Picture2.Controls.Add(Me.Text8)
        Me.Picture2.Controls.Add(Me.Text9)
        Me.Picture2.Controls.Add(Me.Text10)
        Me.Picture2.Controls.Add(Me.Text11)
        Me.Picture2.Controls.Add(Me.Text12)
        Me.Picture2.Controls.Add(Me.Text14)
        Me.Picture2.Controls.Add(Me.Text20)
        Me.Picture2.Controls.Add(Me.Text21)
        Me.Controls.Add(Me.Picture4)
        Me.Picture4.Controls.Add(Me.Text15)
        Me.Picture4.Controls.Add(Me.Text16)
        Me.Picture4.Controls.Add(Me.Text17)
        Me.Picture4.Controls.Add(Me.Text18)
        Me.Controls.Add(Me.Picture3)
        Me.KeyPreview = True
        Me.Name = "Sk_FrmPartyQCmaster"
        Me.Text = "Custom Form Master"
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._MSHFlexGrid1_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Combo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Command5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MaskEdBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Text24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Text5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
