Partial Class asFrmCPanelSetting
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(asFrmCPanelSetting))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command8 = New System.Windows.Forms.Button()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.txtMenuName = New System.Windows.Forms.TextBox()
        Me.txtItemName = New System.Windows.Forms.TextBox()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.Command9 = New System.Windows.Forms.Button()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.frmImage = New System.Windows.Forms.Panel()
        Me._Image1_2 = New System.Windows.Forms.PictureBox()
        Me._Image1_143 = New System.Windows.Forms.PictureBox()
        Me._Image1_142 = New System.Windows.Forms.PictureBox()
        Me._Image1_141 = New System.Windows.Forms.PictureBox()
        Me._Image1_140 = New System.Windows.Forms.PictureBox()
        Me._Image1_139 = New System.Windows.Forms.PictureBox()
        Me._Image1_138 = New System.Windows.Forms.PictureBox()
        Me._Image1_137 = New System.Windows.Forms.PictureBox()
        Me._Image1_136 = New System.Windows.Forms.PictureBox()
        Me._Image1_135 = New System.Windows.Forms.PictureBox()
        Me._Image1_134 = New System.Windows.Forms.PictureBox()
        Me._Image1_133 = New System.Windows.Forms.PictureBox()
        Me._Image1_132 = New System.Windows.Forms.PictureBox()
        Me._Image1_131 = New System.Windows.Forms.PictureBox()
        Me._Image1_130 = New System.Windows.Forms.PictureBox()
        Me._Image1_129 = New System.Windows.Forms.PictureBox()
        Me._Image1_128 = New System.Windows.Forms.PictureBox()
        Me._Image1_127 = New System.Windows.Forms.PictureBox()
        Me._Image1_126 = New System.Windows.Forms.PictureBox()
        Me._Image1_125 = New System.Windows.Forms.PictureBox()
        Me._Image1_124 = New System.Windows.Forms.PictureBox()
        Me._Image1_123 = New System.Windows.Forms.PictureBox()
        Me._Image1_122 = New System.Windows.Forms.PictureBox()
        Me._Image1_121 = New System.Windows.Forms.PictureBox()
        Me._Image1_120 = New System.Windows.Forms.PictureBox()
        Me._Image1_119 = New System.Windows.Forms.PictureBox()
        Me._Image1_118 = New System.Windows.Forms.PictureBox()
        Me._Image1_117 = New System.Windows.Forms.PictureBox()
        Me._Image1_116 = New System.Windows.Forms.PictureBox()
        Me._Image1_115 = New System.Windows.Forms.PictureBox()
        Me._Image1_114 = New System.Windows.Forms.PictureBox()
        Me._Image1_113 = New System.Windows.Forms.PictureBox()
        Me._Image1_112 = New System.Windows.Forms.PictureBox()
        Me._Image1_111 = New System.Windows.Forms.PictureBox()
        Me._Image1_110 = New System.Windows.Forms.PictureBox()
        Me._Image1_109 = New System.Windows.Forms.PictureBox()
        Me._Image1_108 = New System.Windows.Forms.PictureBox()
        Me._Image1_107 = New System.Windows.Forms.PictureBox()
        Me._Image1_106 = New System.Windows.Forms.PictureBox()
        Me._Image1_105 = New System.Windows.Forms.PictureBox()
        Me._Image1_104 = New System.Windows.Forms.PictureBox()
        Me._Image1_103 = New System.Windows.Forms.PictureBox()
        Me._Image1_102 = New System.Windows.Forms.PictureBox()
        Me._Image1_101 = New System.Windows.Forms.PictureBox()
        Me._Image1_100 = New System.Windows.Forms.PictureBox()
        Me._Image1_99 = New System.Windows.Forms.PictureBox()
        Me._Image1_98 = New System.Windows.Forms.PictureBox()
        Me._Image1_97 = New System.Windows.Forms.PictureBox()
        Me._Image1_96 = New System.Windows.Forms.PictureBox()
        Me._Image1_95 = New System.Windows.Forms.PictureBox()
        Me._Image1_94 = New System.Windows.Forms.PictureBox()
        Me._Image1_93 = New System.Windows.Forms.PictureBox()
        Me._Image1_92 = New System.Windows.Forms.PictureBox()
        Me._Image1_91 = New System.Windows.Forms.PictureBox()
        Me._Image1_90 = New System.Windows.Forms.PictureBox()
        Me._Image1_89 = New System.Windows.Forms.PictureBox()
        Me._Image1_88 = New System.Windows.Forms.PictureBox()
        Me._Image1_87 = New System.Windows.Forms.PictureBox()
        Me._Image1_86 = New System.Windows.Forms.PictureBox()
        Me._Image1_85 = New System.Windows.Forms.PictureBox()
        Me._Image1_84 = New System.Windows.Forms.PictureBox()
        Me._Image1_83 = New System.Windows.Forms.PictureBox()
        Me._Image1_82 = New System.Windows.Forms.PictureBox()
        Me._Image1_81 = New System.Windows.Forms.PictureBox()
        Me._Image1_80 = New System.Windows.Forms.PictureBox()
        Me._Image1_79 = New System.Windows.Forms.PictureBox()
        Me._Image1_78 = New System.Windows.Forms.PictureBox()
        Me._Image1_77 = New System.Windows.Forms.PictureBox()
        Me._Image1_76 = New System.Windows.Forms.PictureBox()
        Me._Image1_75 = New System.Windows.Forms.PictureBox()
        Me._Image1_74 = New System.Windows.Forms.PictureBox()
        Me._Image1_73 = New System.Windows.Forms.PictureBox()
        Me._Image1_72 = New System.Windows.Forms.PictureBox()
        Me._Image1_71 = New System.Windows.Forms.PictureBox()
        Me._Image1_70 = New System.Windows.Forms.PictureBox()
        Me._Image1_69 = New System.Windows.Forms.PictureBox()
        Me._Image1_68 = New System.Windows.Forms.PictureBox()
        Me._Image1_67 = New System.Windows.Forms.PictureBox()
        Me._Image1_66 = New System.Windows.Forms.PictureBox()
        Me._Image1_65 = New System.Windows.Forms.PictureBox()
        Me._Image1_64 = New System.Windows.Forms.PictureBox()
        Me._Image1_63 = New System.Windows.Forms.PictureBox()
        Me._Image1_62 = New System.Windows.Forms.PictureBox()
        Me._Image1_61 = New System.Windows.Forms.PictureBox()
        Me._Image1_60 = New System.Windows.Forms.PictureBox()
        Me._Image1_59 = New System.Windows.Forms.PictureBox()
        Me._Image1_58 = New System.Windows.Forms.PictureBox()
        Me._Image1_57 = New System.Windows.Forms.PictureBox()
        Me._Image1_56 = New System.Windows.Forms.PictureBox()
        Me._Image1_55 = New System.Windows.Forms.PictureBox()
        Me._Image1_54 = New System.Windows.Forms.PictureBox()
        Me._Image1_53 = New System.Windows.Forms.PictureBox()
        Me._Image1_52 = New System.Windows.Forms.PictureBox()
        Me._Image1_51 = New System.Windows.Forms.PictureBox()
        Me._Image1_50 = New System.Windows.Forms.PictureBox()
        Me._Image1_49 = New System.Windows.Forms.PictureBox()
        Me._Image1_48 = New System.Windows.Forms.PictureBox()
        Me._Image1_47 = New System.Windows.Forms.PictureBox()
        Me._Image1_46 = New System.Windows.Forms.PictureBox()
        Me._Image1_45 = New System.Windows.Forms.PictureBox()
        Me._Image1_44 = New System.Windows.Forms.PictureBox()
        Me._Image1_43 = New System.Windows.Forms.PictureBox()
        Me._Image1_42 = New System.Windows.Forms.PictureBox()
        Me._Image1_41 = New System.Windows.Forms.PictureBox()
        Me._Image1_40 = New System.Windows.Forms.PictureBox()
        Me._Image1_39 = New System.Windows.Forms.PictureBox()
        Me._Image1_38 = New System.Windows.Forms.PictureBox()
        Me._Image1_37 = New System.Windows.Forms.PictureBox()
        Me._Image1_1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me._Image1_36 = New System.Windows.Forms.PictureBox()
        Me._Image1_35 = New System.Windows.Forms.PictureBox()
        Me._Image1_34 = New System.Windows.Forms.PictureBox()
        Me._Image1_33 = New System.Windows.Forms.PictureBox()
        Me._Image1_32 = New System.Windows.Forms.PictureBox()
        Me._Image1_31 = New System.Windows.Forms.PictureBox()
        Me._Image1_30 = New System.Windows.Forms.PictureBox()
        Me._Image1_29 = New System.Windows.Forms.PictureBox()
        Me._Image1_28 = New System.Windows.Forms.PictureBox()
        Me._Image1_27 = New System.Windows.Forms.PictureBox()
        Me._Image1_26 = New System.Windows.Forms.PictureBox()
        Me._Image1_25 = New System.Windows.Forms.PictureBox()
        Me._Image1_24 = New System.Windows.Forms.PictureBox()
        Me._Image1_23 = New System.Windows.Forms.PictureBox()
        Me._Image1_22 = New System.Windows.Forms.PictureBox()
        Me._Image1_21 = New System.Windows.Forms.PictureBox()
        Me._Image1_20 = New System.Windows.Forms.PictureBox()
        Me._Image1_19 = New System.Windows.Forms.PictureBox()
        Me._Image1_18 = New System.Windows.Forms.PictureBox()
        Me._Image1_17 = New System.Windows.Forms.PictureBox()
        Me._Image1_16 = New System.Windows.Forms.PictureBox()
        Me._Image1_15 = New System.Windows.Forms.PictureBox()
        Me._Image1_14 = New System.Windows.Forms.PictureBox()
        Me._Image1_13 = New System.Windows.Forms.PictureBox()
        Me._Image1_12 = New System.Windows.Forms.PictureBox()
        Me._Image1_11 = New System.Windows.Forms.PictureBox()
        Me._Image1_10 = New System.Windows.Forms.PictureBox()
        Me._Image1_9 = New System.Windows.Forms.PictureBox()
        Me._Image1_8 = New System.Windows.Forms.PictureBox()
        Me._Image1_7 = New System.Windows.Forms.PictureBox()
        Me._Image1_6 = New System.Windows.Forms.PictureBox()
        Me._Image1_5 = New System.Windows.Forms.PictureBox()
        Me._Image1_4 = New System.Windows.Forms.PictureBox()
        Me._Image1_3 = New System.Windows.Forms.PictureBox()
        Me.lblCol = New System.Windows.Forms.Label()
        Me.lblRow = New System.Windows.Forms.Label()
        Me.lblImageCaption = New System.Windows.Forms.Label()
        Me.Shape5 = New System.Windows.Forms.Label()
        Me.Shape4 = New System.Windows.Forms.Label()
        Me.imgList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Frame1 = New System.Windows.Forms.Panel()
        Me.asFrmAddMenu = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Shape8 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Shape6 = New System.Windows.Forms.Label()
        Me.txtMover = New System.Windows.Forms.TextBox()
        Me.dg = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Shape2 = New System.Windows.Forms.Label()
        Me.Shape7 = New System.Windows.Forms.Label()
        Me._Image1_0 = New System.Windows.Forms.PictureBox()
        Me.Image37 = New System.Windows.Forms.PictureBox()
        Me.Shape3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Shape1 = New System.Windows.Forms.Label()
        Me.Image1 = New Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray(Me.components)
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmImage.SuspendLayout()
        CType(Me._Image1_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_143, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_142, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_141, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_140, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_139, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_138, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_137, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_136, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_135, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_134, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_133, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_132, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_131, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_130, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_129, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_128, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_127, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_126, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_125, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_124, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_123, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_122, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_121, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_120, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_119, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_118, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_117, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_116, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_115, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_114, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_113, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_112, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_111, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_110, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_109, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_108, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_107, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_106, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_105, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_104, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_103, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_102, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_101, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_100, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_99, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_98, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_97, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_96, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_95, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_94, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_93, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_92, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_91, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_90, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_89, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_88, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_87, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_86, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_85, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_84, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_83, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_82, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_81, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_80, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_79, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_78, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_77, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_76, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_75, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_74, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_73, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_72, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_71, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_70, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_69, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_68, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_67, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_66, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_65, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_64, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_63, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_62, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_61, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_60, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_59, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_58, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_57, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_56, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_55, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_54, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_53, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_52, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_51, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_50, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_49, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_48, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_47, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_46, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_45, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_44, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_43, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_42, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_41, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_40, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_39, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_38, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_37, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_36, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.asFrmAddMenu.SuspendLayout()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image1_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image37, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Control Panel Setting"
        '
        'Command8
        '
        Me.Command8.BackColor = System.Drawing.Color.Lime
        Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command8.Font = New System.Drawing.Font("Wingdings 3", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command8.Location = New System.Drawing.Point(102, 474)
        Me.Command8.Name = "Command8"
        Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command8.Size = New System.Drawing.Size(38, 34)
        Me.Command8.TabIndex = 15
        Me.Command8.TabStop = False
        Me.Command8.Text = "Q"
        Me.ToolTip1.SetToolTip(Me.Command8, "Start Menu design again.")
        Me.Command8.UseVisualStyleBackColor = False
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.Color.Lime
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command5.Font = New System.Drawing.Font("Wingdings 2", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(714, 474)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(35, 33)
        Me.Command5.TabIndex = 4
        Me.Command5.Text = "Ì"
        Me.ToolTip1.SetToolTip(Me.Command5, "Click here to add new Menu.")
        Me.Command5.UseVisualStyleBackColor = False
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.Color.Lime
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command4.Font = New System.Drawing.Font("Wingdings 3", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(51, 474)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(38, 34)
        Me.Command4.TabIndex = 14
        Me.Command4.TabStop = False
        Me.Command4.Text = "¸"
        Me.ToolTip1.SetToolTip(Me.Command4, "Move item down.")
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.Color.Lime
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command3.Font = New System.Drawing.Font("Wingdings 3", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(12, 474)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(38, 34)
        Me.Command3.TabIndex = 13
        Me.Command3.TabStop = False
        Me.Command3.Text = "·"
        Me.ToolTip1.SetToolTip(Me.Command3, "Move item up.")
        Me.Command3.UseVisualStyleBackColor = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.Color.Lime
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(381, 474)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(129, 25)
        Me.Command2.TabIndex = 3
        Me.Command2.Text = "&Reject"
        Me.ToolTip1.SetToolTip(Me.Command2, "Click here to reject current form.")
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.Color.Lime
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(246, 474)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(129, 25)
        Me.Command1.TabIndex = 2
        Me.Command1.Text = "&Accept"
        Me.ToolTip1.SetToolTip(Me.Command1, "Click here to save setting.")
        Me.Command1.UseVisualStyleBackColor = False
        '
        'txtMenuName
        '
        Me.txtMenuName.AcceptsReturn = True
        Me.txtMenuName.BackColor = System.Drawing.SystemColors.Window
        Me.txtMenuName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMenuName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMenuName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMenuName.Location = New System.Drawing.Point(111, 72)
        Me.txtMenuName.MaxLength = 0
        Me.txtMenuName.Name = "txtMenuName"
        Me.txtMenuName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMenuName.Size = New System.Drawing.Size(313, 22)
        Me.txtMenuName.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.txtMenuName, "Change the text if need to be shown on C Panel.")
        '
        'txtItemName
        '
        Me.txtItemName.AcceptsReturn = True
        Me.txtItemName.BackColor = System.Drawing.SystemColors.Window
        Me.txtItemName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtItemName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtItemName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtItemName.Location = New System.Drawing.Point(111, 39)
        Me.txtItemName.MaxLength = 0
        Me.txtItemName.Name = "txtItemName"
        Me.txtItemName.ReadOnly = True
        Me.txtItemName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtItemName.Size = New System.Drawing.Size(313, 22)
        Me.txtItemName.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.txtItemName, "Double Click or Press Enter to load Quick Men List")
        '
        'Command7
        '
        Me.Command7.BackColor = System.Drawing.Color.Lime
        Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command7.Location = New System.Drawing.Point(252, 108)
        Me.Command7.Name = "Command7"
        Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command7.Size = New System.Drawing.Size(129, 25)
        Me.Command7.TabIndex = 22
        Me.Command7.Text = "&Hide"
        Me.ToolTip1.SetToolTip(Me.Command7, "Press Enter / Click  / Alt+ H" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To Hide Acces" &
        "s Item Entry.")
        Me.Command7.UseVisualStyleBackColor = False
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.Color.Lime
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.Location = New System.Drawing.Point(111, 108)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(129, 25)
        Me.Command6.TabIndex = 21
        Me.Command6.Text = "&OK"
        Me.ToolTip1.SetToolTip(Me.Command6, "Press Enter / Click  / Alt+ O" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To Add.")
        Me.Command6.UseVisualStyleBackColor = False
        '
        'Command9
        '
        Me.Command9.BackColor = System.Drawing.SystemColors.Control
        Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command9.Location = New System.Drawing.Point(775, 479)
        Me.Command9.Name = "Command9"
        Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command9.Size = New System.Drawing.Size(106, 31)
        Me.Command9.TabIndex = 27
        Me.Command9.Text = "Command9"
        Me.Command9.UseVisualStyleBackColor = False
        '
        'TreeView1
        '
        Me.TreeView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeView1.LabelEdit = True
        Me.TreeView1.Location = New System.Drawing.Point(855, 204)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.PathSeparator = ""
        Me.TreeView1.Size = New System.Drawing.Size(157, 136)
        Me.TreeView1.TabIndex = 26
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Location = New System.Drawing.Point(801, 111)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(31, 40)
        Me.Picture1.TabIndex = 11
        Me.Picture1.TabStop = False
        '
        'frmImage
        '
        Me.frmImage.BackColor = System.Drawing.SystemColors.Window
        Me.frmImage.Controls.Add(Me._Image1_2)
        Me.frmImage.Controls.Add(Me._Image1_143)
        Me.frmImage.Controls.Add(Me._Image1_142)
        Me.frmImage.Controls.Add(Me._Image1_141)
        Me.frmImage.Controls.Add(Me._Image1_140)
        Me.frmImage.Controls.Add(Me._Image1_139)
        Me.frmImage.Controls.Add(Me._Image1_138)
        Me.frmImage.Controls.Add(Me._Image1_137)
        Me.frmImage.Controls.Add(Me._Image1_136)
        Me.frmImage.Controls.Add(Me._Image1_135)
        Me.frmImage.Controls.Add(Me._Image1_134)
        Me.frmImage.Controls.Add(Me._Image1_133)
        Me.frmImage.Controls.Add(Me._Image1_132)
        Me.frmImage.Controls.Add(Me._Image1_131)
        Me.frmImage.Controls.Add(Me._Image1_130)
        Me.frmImage.Controls.Add(Me._Image1_129)
        Me.frmImage.Controls.Add(Me._Image1_128)
        Me.frmImage.Controls.Add(Me._Image1_127)
        Me.frmImage.Controls.Add(Me._Image1_126)
        Me.frmImage.Controls.Add(Me._Image1_125)
        Me.frmImage.Controls.Add(Me._Image1_124)
        Me.frmImage.Controls.Add(Me._Image1_123)
        Me.frmImage.Controls.Add(Me._Image1_122)
        Me.frmImage.Controls.Add(Me._Image1_121)
        Me.frmImage.Controls.Add(Me._Image1_120)
        Me.frmImage.Controls.Add(Me._Image1_119)
        Me.frmImage.Controls.Add(Me._Image1_118)
        Me.frmImage.Controls.Add(Me._Image1_117)
        Me.frmImage.Controls.Add(Me._Image1_116)
        Me.frmImage.Controls.Add(Me._Image1_115)
        Me.frmImage.Controls.Add(Me._Image1_114)
        Me.frmImage.Controls.Add(Me._Image1_113)
        Me.frmImage.Controls.Add(Me._Image1_112)
        Me.frmImage.Controls.Add(Me._Image1_111)
        Me.frmImage.Controls.Add(Me._Image1_110)
        Me.frmImage.Controls.Add(Me._Image1_109)
        Me.frmImage.Controls.Add(Me._Image1_108)
        Me.frmImage.Controls.Add(Me._Image1_107)
        Me.frmImage.Controls.Add(Me._Image1_106)
        Me.frmImage.Controls.Add(Me._Image1_105)
        Me.frmImage.Controls.Add(Me._Image1_104)
        Me.frmImage.Controls.Add(Me._Image1_103)
        Me.frmImage.Controls.Add(Me._Image1_102)
        Me.frmImage.Controls.Add(Me._Image1_101)
        Me.frmImage.Controls.Add(Me._Image1_100)
        Me.frmImage.Controls.Add(Me._Image1_99)
        Me.frmImage.Controls.Add(Me._Image1_98)
        Me.frmImage.Controls.Add(Me._Image1_97)
        Me.frmImage.Controls.Add(Me._Image1_96)
        Me.frmImage.Controls.Add(Me._Image1_95)
        Me.frmImage.Controls.Add(Me._Image1_94)
        Me.frmImage.Controls.Add(Me._Image1_93)
        Me.frmImage.Controls.Add(Me._Image1_92)
        Me.frmImage.Controls.Add(Me._Image1_91)
        Me.frmImage.Controls.Add(Me._Image1_90)
        Me.frmImage.Controls.Add(Me._Image1_89)
        Me.frmImage.Controls.Add(Me._Image1_88)
        Me.frmImage.Controls.Add(Me._Image1_87)
        Me.frmImage.Controls.Add(Me._Image1_86)
        Me.frmImage.Controls.Add(Me._Image1_85)
        Me.frmImage.Controls.Add(Me._Image1_84)
        Me.frmImage.Controls.Add(Me._Image1_83)
        Me.frmImage.Controls.Add(Me._Image1_82)
        Me.frmImage.Controls.Add(Me._Image1_81)
        Me.frmImage.Controls.Add(Me._Image1_80)
        Me.frmImage.Controls.Add(Me._Image1_79)
        Me.frmImage.Controls.Add(Me._Image1_78)
        Me.frmImage.Controls.Add(Me._Image1_77)
        Me.frmImage.Controls.Add(Me._Image1_76)
        Me.frmImage.Controls.Add(Me._Image1_75)
        Me.frmImage.Controls.Add(Me._Image1_74)
        Me.frmImage.Controls.Add(Me._Image1_73)
        Me.frmImage.Controls.Add(Me._Image1_72)
        Me.frmImage.Controls.Add(Me._Image1_71)
        Me.frmImage.Controls.Add(Me._Image1_70)
        Me.frmImage.Controls.Add(Me._Image1_69)
        Me.frmImage.Controls.Add(Me._Image1_68)
        Me.frmImage.Controls.Add(Me._Image1_67)
        Me.frmImage.Controls.Add(Me._Image1_66)
        Me.frmImage.Controls.Add(Me._Image1_65)
        Me.frmImage.Controls.Add(Me._Image1_64)
        Me.frmImage.Controls.Add(Me._Image1_63)
        Me.frmImage.Controls.Add(Me._Image1_62)
        Me.frmImage.Controls.Add(Me._Image1_61)
        Me.frmImage.Controls.Add(Me._Image1_60)
        Me.frmImage.Controls.Add(Me._Image1_59)
        Me.frmImage.Controls.Add(Me._Image1_58)
        Me.frmImage.Controls.Add(Me._Image1_57)
        Me.frmImage.Controls.Add(Me._Image1_56)
        Me.frmImage.Controls.Add(Me._Image1_55)
        Me.frmImage.Controls.Add(Me._Image1_54)
        Me.frmImage.Controls.Add(Me._Image1_53)
        Me.frmImage.Controls.Add(Me._Image1_52)
        Me.frmImage.Controls.Add(Me._Image1_51)
        Me.frmImage.Controls.Add(Me._Image1_50)
        Me.frmImage.Controls.Add(Me._Image1_49)
        Me.frmImage.Controls.Add(Me._Image1_48)
        Me.frmImage.Controls.Add(Me._Image1_47)
        Me.frmImage.Controls.Add(Me._Image1_46)
        Me.frmImage.Controls.Add(Me._Image1_45)
        Me.frmImage.Controls.Add(Me._Image1_44)
        Me.frmImage.Controls.Add(Me._Image1_43)
        Me.frmImage.Controls.Add(Me._Image1_42)
        Me.frmImage.Controls.Add(Me._Image1_41)
        Me.frmImage.Controls.Add(Me._Image1_40)
        Me.frmImage.Controls.Add(Me._Image1_39)
        Me.frmImage.Controls.Add(Me._Image1_38)
        Me.frmImage.Controls.Add(Me._Image1_37)
        Me.frmImage.Controls.Add(Me._Image1_1)
        Me.frmImage.Controls.Add(Me.Label1)
        Me.frmImage.Controls.Add(Me._Image1_36)
        Me.frmImage.Controls.Add(Me._Image1_35)
        Me.frmImage.Controls.Add(Me._Image1_34)
        Me.frmImage.Controls.Add(Me._Image1_33)
        Me.frmImage.Controls.Add(Me._Image1_32)
        Me.frmImage.Controls.Add(Me._Image1_31)
        Me.frmImage.Controls.Add(Me._Image1_30)
        Me.frmImage.Controls.Add(Me._Image1_29)
        Me.frmImage.Controls.Add(Me._Image1_28)
        Me.frmImage.Controls.Add(Me._Image1_27)
        Me.frmImage.Controls.Add(Me._Image1_26)
        Me.frmImage.Controls.Add(Me._Image1_25)
        Me.frmImage.Controls.Add(Me._Image1_24)
        Me.frmImage.Controls.Add(Me._Image1_23)
        Me.frmImage.Controls.Add(Me._Image1_22)
        Me.frmImage.Controls.Add(Me._Image1_21)
        Me.frmImage.Controls.Add(Me._Image1_20)
        Me.frmImage.Controls.Add(Me._Image1_19)
        Me.frmImage.Controls.Add(Me._Image1_18)
        Me.frmImage.Controls.Add(Me._Image1_17)
        Me.frmImage.Controls.Add(Me._Image1_16)
        Me.frmImage.Controls.Add(Me._Image1_15)
        Me.frmImage.Controls.Add(Me._Image1_14)
        Me.frmImage.Controls.Add(Me._Image1_13)
        Me.frmImage.Controls.Add(Me._Image1_12)
        Me.frmImage.Controls.Add(Me._Image1_11)
        Me.frmImage.Controls.Add(Me._Image1_10)
        Me.frmImage.Controls.Add(Me._Image1_9)
        Me.frmImage.Controls.Add(Me._Image1_8)
        Me.frmImage.Controls.Add(Me._Image1_7)
        Me.frmImage.Controls.Add(Me._Image1_6)
        Me.frmImage.Controls.Add(Me._Image1_5)
        Me.frmImage.Controls.Add(Me._Image1_4)
        Me.frmImage.Controls.Add(Me._Image1_3)
        Me.frmImage.Controls.Add(Me.lblCol)
        Me.frmImage.Controls.Add(Me.lblRow)
        Me.frmImage.Controls.Add(Me.lblImageCaption)
        Me.frmImage.Controls.Add(Me.Shape5)
        Me.frmImage.Controls.Add(Me.Shape4)
        Me.frmImage.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmImage.Location = New System.Drawing.Point(15, 54)
        Me.frmImage.Name = "frmImage"
        Me.frmImage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmImage.Size = New System.Drawing.Size(436, 403)
        Me.frmImage.TabIndex = 6
        Me.frmImage.Text = "Frame2"
        Me.frmImage.Visible = False
        '
        '_Image1_2
        '
        Me._Image1_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_2.Image = CType(resources.GetObject("_Image1_2.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_2, CType(2, Short))
        Me._Image1_2.Location = New System.Drawing.Point(36, 21)
        Me._Image1_2.Name = "_Image1_2"
        Me._Image1_2.Size = New System.Drawing.Size(32, 32)
        Me._Image1_2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_2.TabIndex = 0
        Me._Image1_2.TabStop = False
        '
        '_Image1_143
        '
        Me._Image1_143.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_143.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_143.Image = CType(resources.GetObject("_Image1_143.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_143, CType(143, Short))
        Me._Image1_143.Location = New System.Drawing.Point(399, 351)
        Me._Image1_143.Name = "_Image1_143"
        Me._Image1_143.Size = New System.Drawing.Size(32, 32)
        Me._Image1_143.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_143.TabIndex = 1
        Me._Image1_143.TabStop = False
        Me._Image1_143.Tag = "1"
        '
        '_Image1_142
        '
        Me._Image1_142.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_142.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_142.Image = CType(resources.GetObject("_Image1_142.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_142, CType(142, Short))
        Me._Image1_142.Location = New System.Drawing.Point(366, 351)
        Me._Image1_142.Name = "_Image1_142"
        Me._Image1_142.Size = New System.Drawing.Size(32, 32)
        Me._Image1_142.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_142.TabIndex = 2
        Me._Image1_142.TabStop = False
        Me._Image1_142.Tag = "1"
        '
        '_Image1_141
        '
        Me._Image1_141.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_141.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_141.Image = CType(resources.GetObject("_Image1_141.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_141, CType(141, Short))
        Me._Image1_141.Location = New System.Drawing.Point(333, 351)
        Me._Image1_141.Name = "_Image1_141"
        Me._Image1_141.Size = New System.Drawing.Size(32, 32)
        Me._Image1_141.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_141.TabIndex = 3
        Me._Image1_141.TabStop = False
        Me._Image1_141.Tag = "1"
        '
        '_Image1_140
        '
        Me._Image1_140.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_140.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_140.Image = CType(resources.GetObject("_Image1_140.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_140, CType(140, Short))
        Me._Image1_140.Location = New System.Drawing.Point(300, 351)
        Me._Image1_140.Name = "_Image1_140"
        Me._Image1_140.Size = New System.Drawing.Size(32, 32)
        Me._Image1_140.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_140.TabIndex = 4
        Me._Image1_140.TabStop = False
        Me._Image1_140.Tag = "1"
        '
        '_Image1_139
        '
        Me._Image1_139.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_139.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_139.Image = CType(resources.GetObject("_Image1_139.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_139, CType(139, Short))
        Me._Image1_139.Location = New System.Drawing.Point(267, 351)
        Me._Image1_139.Name = "_Image1_139"
        Me._Image1_139.Size = New System.Drawing.Size(32, 32)
        Me._Image1_139.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_139.TabIndex = 5
        Me._Image1_139.TabStop = False
        Me._Image1_139.Tag = "1"
        '
        '_Image1_138
        '
        Me._Image1_138.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_138.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_138.Image = CType(resources.GetObject("_Image1_138.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_138, CType(138, Short))
        Me._Image1_138.Location = New System.Drawing.Point(234, 351)
        Me._Image1_138.Name = "_Image1_138"
        Me._Image1_138.Size = New System.Drawing.Size(32, 32)
        Me._Image1_138.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_138.TabIndex = 6
        Me._Image1_138.TabStop = False
        Me._Image1_138.Tag = "1"
        '
        '_Image1_137
        '
        Me._Image1_137.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_137.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_137.Image = CType(resources.GetObject("_Image1_137.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_137, CType(137, Short))
        Me._Image1_137.Location = New System.Drawing.Point(201, 351)
        Me._Image1_137.Name = "_Image1_137"
        Me._Image1_137.Size = New System.Drawing.Size(32, 32)
        Me._Image1_137.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_137.TabIndex = 7
        Me._Image1_137.TabStop = False
        Me._Image1_137.Tag = "1"
        '
        '_Image1_136
        '
        Me._Image1_136.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_136.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_136.Image = CType(resources.GetObject("_Image1_136.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_136, CType(136, Short))
        Me._Image1_136.Location = New System.Drawing.Point(168, 351)
        Me._Image1_136.Name = "_Image1_136"
        Me._Image1_136.Size = New System.Drawing.Size(32, 32)
        Me._Image1_136.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_136.TabIndex = 8
        Me._Image1_136.TabStop = False
        Me._Image1_136.Tag = "1"
        '
        '_Image1_135
        '
        Me._Image1_135.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_135.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_135.Image = CType(resources.GetObject("_Image1_135.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_135, CType(135, Short))
        Me._Image1_135.Location = New System.Drawing.Point(135, 351)
        Me._Image1_135.Name = "_Image1_135"
        Me._Image1_135.Size = New System.Drawing.Size(32, 32)
        Me._Image1_135.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_135.TabIndex = 9
        Me._Image1_135.TabStop = False
        Me._Image1_135.Tag = "1"
        '
        '_Image1_134
        '
        Me._Image1_134.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_134.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_134.Image = CType(resources.GetObject("_Image1_134.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_134, CType(134, Short))
        Me._Image1_134.Location = New System.Drawing.Point(102, 351)
        Me._Image1_134.Name = "_Image1_134"
        Me._Image1_134.Size = New System.Drawing.Size(32, 32)
        Me._Image1_134.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_134.TabIndex = 10
        Me._Image1_134.TabStop = False
        Me._Image1_134.Tag = "1"
        '
        '_Image1_133
        '
        Me._Image1_133.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_133.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_133.Image = CType(resources.GetObject("_Image1_133.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_133, CType(133, Short))
        Me._Image1_133.Location = New System.Drawing.Point(69, 351)
        Me._Image1_133.Name = "_Image1_133"
        Me._Image1_133.Size = New System.Drawing.Size(32, 32)
        Me._Image1_133.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_133.TabIndex = 11
        Me._Image1_133.TabStop = False
        Me._Image1_133.Tag = "1"
        '
        '_Image1_132
        '
        Me._Image1_132.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_132.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_132.Image = CType(resources.GetObject("_Image1_132.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_132, CType(132, Short))
        Me._Image1_132.Location = New System.Drawing.Point(36, 351)
        Me._Image1_132.Name = "_Image1_132"
        Me._Image1_132.Size = New System.Drawing.Size(32, 32)
        Me._Image1_132.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_132.TabIndex = 12
        Me._Image1_132.TabStop = False
        Me._Image1_132.Tag = "1"
        '
        '_Image1_131
        '
        Me._Image1_131.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_131.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_131.Image = CType(resources.GetObject("_Image1_131.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_131, CType(131, Short))
        Me._Image1_131.Location = New System.Drawing.Point(3, 351)
        Me._Image1_131.Name = "_Image1_131"
        Me._Image1_131.Size = New System.Drawing.Size(32, 32)
        Me._Image1_131.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_131.TabIndex = 13
        Me._Image1_131.TabStop = False
        Me._Image1_131.Tag = "1"
        '
        '_Image1_130
        '
        Me._Image1_130.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_130.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_130.Image = CType(resources.GetObject("_Image1_130.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_130, CType(130, Short))
        Me._Image1_130.Location = New System.Drawing.Point(399, 318)
        Me._Image1_130.Name = "_Image1_130"
        Me._Image1_130.Size = New System.Drawing.Size(32, 32)
        Me._Image1_130.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_130.TabIndex = 14
        Me._Image1_130.TabStop = False
        Me._Image1_130.Tag = "1"
        '
        '_Image1_129
        '
        Me._Image1_129.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_129.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_129.Image = CType(resources.GetObject("_Image1_129.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_129, CType(129, Short))
        Me._Image1_129.Location = New System.Drawing.Point(366, 318)
        Me._Image1_129.Name = "_Image1_129"
        Me._Image1_129.Size = New System.Drawing.Size(32, 32)
        Me._Image1_129.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_129.TabIndex = 15
        Me._Image1_129.TabStop = False
        Me._Image1_129.Tag = "1"
        '
        '_Image1_128
        '
        Me._Image1_128.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_128.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_128.Image = CType(resources.GetObject("_Image1_128.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_128, CType(128, Short))
        Me._Image1_128.Location = New System.Drawing.Point(333, 318)
        Me._Image1_128.Name = "_Image1_128"
        Me._Image1_128.Size = New System.Drawing.Size(32, 32)
        Me._Image1_128.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_128.TabIndex = 16
        Me._Image1_128.TabStop = False
        Me._Image1_128.Tag = "1"
        '
        '_Image1_127
        '
        Me._Image1_127.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_127.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_127.Image = CType(resources.GetObject("_Image1_127.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_127, CType(127, Short))
        Me._Image1_127.Location = New System.Drawing.Point(300, 318)
        Me._Image1_127.Name = "_Image1_127"
        Me._Image1_127.Size = New System.Drawing.Size(32, 32)
        Me._Image1_127.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_127.TabIndex = 17
        Me._Image1_127.TabStop = False
        Me._Image1_127.Tag = "1"
        '
        '_Image1_126
        '
        Me._Image1_126.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_126.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_126.Image = CType(resources.GetObject("_Image1_126.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_126, CType(126, Short))
        Me._Image1_126.Location = New System.Drawing.Point(267, 318)
        Me._Image1_126.Name = "_Image1_126"
        Me._Image1_126.Size = New System.Drawing.Size(32, 32)
        Me._Image1_126.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_126.TabIndex = 18
        Me._Image1_126.TabStop = False
        Me._Image1_126.Tag = "1"
        '
        '_Image1_125
        '
        Me._Image1_125.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_125.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_125.Image = CType(resources.GetObject("_Image1_125.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_125, CType(125, Short))
        Me._Image1_125.Location = New System.Drawing.Point(234, 318)
        Me._Image1_125.Name = "_Image1_125"
        Me._Image1_125.Size = New System.Drawing.Size(32, 32)
        Me._Image1_125.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_125.TabIndex = 19
        Me._Image1_125.TabStop = False
        Me._Image1_125.Tag = "1"
        '
        '_Image1_124
        '
        Me._Image1_124.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_124.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_124.Image = CType(resources.GetObject("_Image1_124.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_124, CType(124, Short))
        Me._Image1_124.Location = New System.Drawing.Point(201, 318)
        Me._Image1_124.Name = "_Image1_124"
        Me._Image1_124.Size = New System.Drawing.Size(32, 32)
        Me._Image1_124.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_124.TabIndex = 20
        Me._Image1_124.TabStop = False
        Me._Image1_124.Tag = "1"
        '
        '_Image1_123
        '
        Me._Image1_123.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_123.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_123.Image = CType(resources.GetObject("_Image1_123.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_123, CType(123, Short))
        Me._Image1_123.Location = New System.Drawing.Point(168, 318)
        Me._Image1_123.Name = "_Image1_123"
        Me._Image1_123.Size = New System.Drawing.Size(32, 32)
        Me._Image1_123.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_123.TabIndex = 21
        Me._Image1_123.TabStop = False
        Me._Image1_123.Tag = "1"
        '
        '_Image1_122
        '
        Me._Image1_122.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_122.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_122.Image = CType(resources.GetObject("_Image1_122.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_122, CType(122, Short))
        Me._Image1_122.Location = New System.Drawing.Point(135, 318)
        Me._Image1_122.Name = "_Image1_122"
        Me._Image1_122.Size = New System.Drawing.Size(32, 32)
        Me._Image1_122.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_122.TabIndex = 22
        Me._Image1_122.TabStop = False
        Me._Image1_122.Tag = "1"
        '
        '_Image1_121
        '
        Me._Image1_121.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_121.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_121.Image = CType(resources.GetObject("_Image1_121.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_121, CType(121, Short))
        Me._Image1_121.Location = New System.Drawing.Point(102, 318)
        Me._Image1_121.Name = "_Image1_121"
        Me._Image1_121.Size = New System.Drawing.Size(32, 32)
        Me._Image1_121.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_121.TabIndex = 23
        Me._Image1_121.TabStop = False
        Me._Image1_121.Tag = "1"
        '
        '_Image1_120
        '
        Me._Image1_120.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_120.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_120.Image = CType(resources.GetObject("_Image1_120.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_120, CType(120, Short))
        Me._Image1_120.Location = New System.Drawing.Point(69, 318)
        Me._Image1_120.Name = "_Image1_120"
        Me._Image1_120.Size = New System.Drawing.Size(32, 32)
        Me._Image1_120.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_120.TabIndex = 24
        Me._Image1_120.TabStop = False
        Me._Image1_120.Tag = "1"
        '
        '_Image1_119
        '
        Me._Image1_119.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_119.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_119.Image = CType(resources.GetObject("_Image1_119.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_119, CType(119, Short))
        Me._Image1_119.Location = New System.Drawing.Point(36, 318)
        Me._Image1_119.Name = "_Image1_119"
        Me._Image1_119.Size = New System.Drawing.Size(32, 32)
        Me._Image1_119.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_119.TabIndex = 25
        Me._Image1_119.TabStop = False
        Me._Image1_119.Tag = "1"
        '
        '_Image1_118
        '
        Me._Image1_118.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_118.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_118.Image = CType(resources.GetObject("_Image1_118.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_118, CType(118, Short))
        Me._Image1_118.Location = New System.Drawing.Point(3, 318)
        Me._Image1_118.Name = "_Image1_118"
        Me._Image1_118.Size = New System.Drawing.Size(32, 32)
        Me._Image1_118.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_118.TabIndex = 26
        Me._Image1_118.TabStop = False
        Me._Image1_118.Tag = "1"
        '
        '_Image1_117
        '
        Me._Image1_117.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_117.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_117.Image = CType(resources.GetObject("_Image1_117.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_117, CType(117, Short))
        Me._Image1_117.Location = New System.Drawing.Point(399, 285)
        Me._Image1_117.Name = "_Image1_117"
        Me._Image1_117.Size = New System.Drawing.Size(32, 32)
        Me._Image1_117.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_117.TabIndex = 27
        Me._Image1_117.TabStop = False
        Me._Image1_117.Tag = "1"
        '
        '_Image1_116
        '
        Me._Image1_116.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_116.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_116.Image = CType(resources.GetObject("_Image1_116.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_116, CType(116, Short))
        Me._Image1_116.Location = New System.Drawing.Point(366, 285)
        Me._Image1_116.Name = "_Image1_116"
        Me._Image1_116.Size = New System.Drawing.Size(32, 32)
        Me._Image1_116.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_116.TabIndex = 28
        Me._Image1_116.TabStop = False
        Me._Image1_116.Tag = "1"
        '
        '_Image1_115
        '
        Me._Image1_115.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_115.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_115.Image = CType(resources.GetObject("_Image1_115.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_115, CType(115, Short))
        Me._Image1_115.Location = New System.Drawing.Point(333, 285)
        Me._Image1_115.Name = "_Image1_115"
        Me._Image1_115.Size = New System.Drawing.Size(32, 32)
        Me._Image1_115.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_115.TabIndex = 29
        Me._Image1_115.TabStop = False
        Me._Image1_115.Tag = "1"
        '
        '_Image1_114
        '
        Me._Image1_114.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_114.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_114.Image = CType(resources.GetObject("_Image1_114.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_114, CType(114, Short))
        Me._Image1_114.Location = New System.Drawing.Point(300, 285)
        Me._Image1_114.Name = "_Image1_114"
        Me._Image1_114.Size = New System.Drawing.Size(32, 32)
        Me._Image1_114.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_114.TabIndex = 30
        Me._Image1_114.TabStop = False
        Me._Image1_114.Tag = "1"
        '
        '_Image1_113
        '
        Me._Image1_113.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_113.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_113.Image = CType(resources.GetObject("_Image1_113.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_113, CType(113, Short))
        Me._Image1_113.Location = New System.Drawing.Point(267, 285)
        Me._Image1_113.Name = "_Image1_113"
        Me._Image1_113.Size = New System.Drawing.Size(32, 32)
        Me._Image1_113.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_113.TabIndex = 31
        Me._Image1_113.TabStop = False
        Me._Image1_113.Tag = "1"
        '
        '_Image1_112
        '
        Me._Image1_112.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_112.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_112.Image = CType(resources.GetObject("_Image1_112.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_112, CType(112, Short))
        Me._Image1_112.Location = New System.Drawing.Point(234, 285)
        Me._Image1_112.Name = "_Image1_112"
        Me._Image1_112.Size = New System.Drawing.Size(32, 32)
        Me._Image1_112.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_112.TabIndex = 32
        Me._Image1_112.TabStop = False
        Me._Image1_112.Tag = "1"
        '
        '_Image1_111
        '
        Me._Image1_111.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_111.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_111.Image = CType(resources.GetObject("_Image1_111.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_111, CType(111, Short))
        Me._Image1_111.Location = New System.Drawing.Point(201, 285)
        Me._Image1_111.Name = "_Image1_111"
        Me._Image1_111.Size = New System.Drawing.Size(32, 32)
        Me._Image1_111.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_111.TabIndex = 33
        Me._Image1_111.TabStop = False
        Me._Image1_111.Tag = "1"
        '
        '_Image1_110
        '
        Me._Image1_110.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_110.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_110.Image = CType(resources.GetObject("_Image1_110.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_110, CType(110, Short))
        Me._Image1_110.Location = New System.Drawing.Point(168, 285)
        Me._Image1_110.Name = "_Image1_110"
        Me._Image1_110.Size = New System.Drawing.Size(32, 32)
        Me._Image1_110.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_110.TabIndex = 34
        Me._Image1_110.TabStop = False
        Me._Image1_110.Tag = "1"
        '
        '_Image1_109
        '
        Me._Image1_109.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_109.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_109.Image = CType(resources.GetObject("_Image1_109.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_109, CType(109, Short))
        Me._Image1_109.Location = New System.Drawing.Point(135, 285)
        Me._Image1_109.Name = "_Image1_109"
        Me._Image1_109.Size = New System.Drawing.Size(32, 32)
        Me._Image1_109.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_109.TabIndex = 35
        Me._Image1_109.TabStop = False
        Me._Image1_109.Tag = "1"
        '
        '_Image1_108
        '
        Me._Image1_108.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_108.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_108.Image = CType(resources.GetObject("_Image1_108.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_108, CType(108, Short))
        Me._Image1_108.Location = New System.Drawing.Point(102, 285)
        Me._Image1_108.Name = "_Image1_108"
        Me._Image1_108.Size = New System.Drawing.Size(32, 32)
        Me._Image1_108.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_108.TabIndex = 36
        Me._Image1_108.TabStop = False
        Me._Image1_108.Tag = "1"
        '
        '_Image1_107
        '
        Me._Image1_107.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_107.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_107.Image = CType(resources.GetObject("_Image1_107.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_107, CType(107, Short))
        Me._Image1_107.Location = New System.Drawing.Point(69, 285)
        Me._Image1_107.Name = "_Image1_107"
        Me._Image1_107.Size = New System.Drawing.Size(32, 32)
        Me._Image1_107.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_107.TabIndex = 37
        Me._Image1_107.TabStop = False
        Me._Image1_107.Tag = "1"
        '
        '_Image1_106
        '
        Me._Image1_106.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_106.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_106.Image = CType(resources.GetObject("_Image1_106.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_106, CType(106, Short))
        Me._Image1_106.Location = New System.Drawing.Point(36, 285)
        Me._Image1_106.Name = "_Image1_106"
        Me._Image1_106.Size = New System.Drawing.Size(32, 32)
        Me._Image1_106.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_106.TabIndex = 38
        Me._Image1_106.TabStop = False
        Me._Image1_106.Tag = "1"
        '
        '_Image1_105
        '
        Me._Image1_105.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_105.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_105.Image = CType(resources.GetObject("_Image1_105.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_105, CType(105, Short))
        Me._Image1_105.Location = New System.Drawing.Point(3, 285)
        Me._Image1_105.Name = "_Image1_105"
        Me._Image1_105.Size = New System.Drawing.Size(32, 32)
        Me._Image1_105.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_105.TabIndex = 39
        Me._Image1_105.TabStop = False
        Me._Image1_105.Tag = "1"
        '
        '_Image1_104
        '
        Me._Image1_104.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_104.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_104.Image = CType(resources.GetObject("_Image1_104.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_104, CType(104, Short))
        Me._Image1_104.Location = New System.Drawing.Point(399, 252)
        Me._Image1_104.Name = "_Image1_104"
        Me._Image1_104.Size = New System.Drawing.Size(32, 32)
        Me._Image1_104.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_104.TabIndex = 40
        Me._Image1_104.TabStop = False
        Me._Image1_104.Tag = "1"
        '
        '_Image1_103
        '
        Me._Image1_103.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_103.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_103.Image = CType(resources.GetObject("_Image1_103.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_103, CType(103, Short))
        Me._Image1_103.Location = New System.Drawing.Point(366, 252)
        Me._Image1_103.Name = "_Image1_103"
        Me._Image1_103.Size = New System.Drawing.Size(32, 32)
        Me._Image1_103.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_103.TabIndex = 41
        Me._Image1_103.TabStop = False
        Me._Image1_103.Tag = "1"
        '
        '_Image1_102
        '
        Me._Image1_102.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_102.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_102.Image = CType(resources.GetObject("_Image1_102.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_102, CType(102, Short))
        Me._Image1_102.Location = New System.Drawing.Point(333, 252)
        Me._Image1_102.Name = "_Image1_102"
        Me._Image1_102.Size = New System.Drawing.Size(32, 32)
        Me._Image1_102.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_102.TabIndex = 42
        Me._Image1_102.TabStop = False
        Me._Image1_102.Tag = "1"
        '
        '_Image1_101
        '
        Me._Image1_101.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_101.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_101.Image = CType(resources.GetObject("_Image1_101.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_101, CType(101, Short))
        Me._Image1_101.Location = New System.Drawing.Point(300, 252)
        Me._Image1_101.Name = "_Image1_101"
        Me._Image1_101.Size = New System.Drawing.Size(32, 32)
        Me._Image1_101.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_101.TabIndex = 43
        Me._Image1_101.TabStop = False
        Me._Image1_101.Tag = "1"
        '
        '_Image1_100
        '
        Me._Image1_100.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_100.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_100.Image = CType(resources.GetObject("_Image1_100.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_100, CType(100, Short))
        Me._Image1_100.Location = New System.Drawing.Point(267, 252)
        Me._Image1_100.Name = "_Image1_100"
        Me._Image1_100.Size = New System.Drawing.Size(32, 32)
        Me._Image1_100.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_100.TabIndex = 44
        Me._Image1_100.TabStop = False
        Me._Image1_100.Tag = "1"
        '
        '_Image1_99
        '
        Me._Image1_99.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_99.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_99.Image = CType(resources.GetObject("_Image1_99.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_99, CType(99, Short))
        Me._Image1_99.Location = New System.Drawing.Point(234, 252)
        Me._Image1_99.Name = "_Image1_99"
        Me._Image1_99.Size = New System.Drawing.Size(32, 32)
        Me._Image1_99.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_99.TabIndex = 45
        Me._Image1_99.TabStop = False
        Me._Image1_99.Tag = "1"
        '
        '_Image1_98
        '
        Me._Image1_98.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_98.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_98.Image = CType(resources.GetObject("_Image1_98.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_98, CType(98, Short))
        Me._Image1_98.Location = New System.Drawing.Point(201, 252)
        Me._Image1_98.Name = "_Image1_98"
        Me._Image1_98.Size = New System.Drawing.Size(32, 32)
        Me._Image1_98.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_98.TabIndex = 46
        Me._Image1_98.TabStop = False
        Me._Image1_98.Tag = "1"
        '
        '_Image1_97
        '
        Me._Image1_97.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_97.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_97.Image = CType(resources.GetObject("_Image1_97.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_97, CType(97, Short))
        Me._Image1_97.Location = New System.Drawing.Point(168, 252)
        Me._Image1_97.Name = "_Image1_97"
        Me._Image1_97.Size = New System.Drawing.Size(32, 32)
        Me._Image1_97.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_97.TabIndex = 47
        Me._Image1_97.TabStop = False
        Me._Image1_97.Tag = "1"
        '
        '_Image1_96
        '
        Me._Image1_96.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_96.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_96.Image = CType(resources.GetObject("_Image1_96.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_96, CType(96, Short))
        Me._Image1_96.Location = New System.Drawing.Point(135, 252)
        Me._Image1_96.Name = "_Image1_96"
        Me._Image1_96.Size = New System.Drawing.Size(32, 32)
        Me._Image1_96.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_96.TabIndex = 48
        Me._Image1_96.TabStop = False
        Me._Image1_96.Tag = "1"
        '
        '_Image1_95
        '
        Me._Image1_95.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_95.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_95.Image = CType(resources.GetObject("_Image1_95.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_95, CType(95, Short))
        Me._Image1_95.Location = New System.Drawing.Point(102, 252)
        Me._Image1_95.Name = "_Image1_95"
        Me._Image1_95.Size = New System.Drawing.Size(32, 32)
        Me._Image1_95.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_95.TabIndex = 49
        Me._Image1_95.TabStop = False
        Me._Image1_95.Tag = "1"
        '
        '_Image1_94
        '
        Me._Image1_94.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_94.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_94.Image = CType(resources.GetObject("_Image1_94.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_94, CType(94, Short))
        Me._Image1_94.Location = New System.Drawing.Point(69, 252)
        Me._Image1_94.Name = "_Image1_94"
        Me._Image1_94.Size = New System.Drawing.Size(32, 32)
        Me._Image1_94.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_94.TabIndex = 50
        Me._Image1_94.TabStop = False
        Me._Image1_94.Tag = "1"
        '
        '_Image1_93
        '
        Me._Image1_93.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_93.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_93.Image = CType(resources.GetObject("_Image1_93.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_93, CType(93, Short))
        Me._Image1_93.Location = New System.Drawing.Point(36, 252)
        Me._Image1_93.Name = "_Image1_93"
        Me._Image1_93.Size = New System.Drawing.Size(32, 32)
        Me._Image1_93.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_93.TabIndex = 51
        Me._Image1_93.TabStop = False
        Me._Image1_93.Tag = "1"
        '
        '_Image1_92
        '
        Me._Image1_92.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_92.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_92.Image = CType(resources.GetObject("_Image1_92.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_92, CType(92, Short))
        Me._Image1_92.Location = New System.Drawing.Point(3, 252)
        Me._Image1_92.Name = "_Image1_92"
        Me._Image1_92.Size = New System.Drawing.Size(32, 32)
        Me._Image1_92.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_92.TabIndex = 52
        Me._Image1_92.TabStop = False
        Me._Image1_92.Tag = "1"
        '
        '_Image1_91
        '
        Me._Image1_91.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_91.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_91.Image = CType(resources.GetObject("_Image1_91.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_91, CType(91, Short))
        Me._Image1_91.Location = New System.Drawing.Point(399, 219)
        Me._Image1_91.Name = "_Image1_91"
        Me._Image1_91.Size = New System.Drawing.Size(32, 32)
        Me._Image1_91.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_91.TabIndex = 53
        Me._Image1_91.TabStop = False
        Me._Image1_91.Tag = "1"
        '
        '_Image1_90
        '
        Me._Image1_90.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_90.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_90.Image = CType(resources.GetObject("_Image1_90.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_90, CType(90, Short))
        Me._Image1_90.Location = New System.Drawing.Point(366, 219)
        Me._Image1_90.Name = "_Image1_90"
        Me._Image1_90.Size = New System.Drawing.Size(32, 32)
        Me._Image1_90.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_90.TabIndex = 54
        Me._Image1_90.TabStop = False
        Me._Image1_90.Tag = "1"
        '
        '_Image1_89
        '
        Me._Image1_89.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_89.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_89.Image = CType(resources.GetObject("_Image1_89.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_89, CType(89, Short))
        Me._Image1_89.Location = New System.Drawing.Point(333, 219)
        Me._Image1_89.Name = "_Image1_89"
        Me._Image1_89.Size = New System.Drawing.Size(32, 32)
        Me._Image1_89.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_89.TabIndex = 55
        Me._Image1_89.TabStop = False
        Me._Image1_89.Tag = "1"
        '
        '_Image1_88
        '
        Me._Image1_88.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_88.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_88.Image = CType(resources.GetObject("_Image1_88.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_88, CType(88, Short))
        Me._Image1_88.Location = New System.Drawing.Point(300, 219)
        Me._Image1_88.Name = "_Image1_88"
        Me._Image1_88.Size = New System.Drawing.Size(32, 32)
        Me._Image1_88.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_88.TabIndex = 56
        Me._Image1_88.TabStop = False
        Me._Image1_88.Tag = "1"
        '
        '_Image1_87
        '
        Me._Image1_87.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_87.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_87.Image = CType(resources.GetObject("_Image1_87.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_87, CType(87, Short))
        Me._Image1_87.Location = New System.Drawing.Point(267, 219)
        Me._Image1_87.Name = "_Image1_87"
        Me._Image1_87.Size = New System.Drawing.Size(32, 32)
        Me._Image1_87.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_87.TabIndex = 57
        Me._Image1_87.TabStop = False
        Me._Image1_87.Tag = "1"
        '
        '_Image1_86
        '
        Me._Image1_86.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_86.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_86.Image = CType(resources.GetObject("_Image1_86.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_86, CType(86, Short))
        Me._Image1_86.Location = New System.Drawing.Point(234, 219)
        Me._Image1_86.Name = "_Image1_86"
        Me._Image1_86.Size = New System.Drawing.Size(32, 32)
        Me._Image1_86.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_86.TabIndex = 58
        Me._Image1_86.TabStop = False
        Me._Image1_86.Tag = "1"
        '
        '_Image1_85
        '
        Me._Image1_85.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_85.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_85.Image = CType(resources.GetObject("_Image1_85.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_85, CType(85, Short))
        Me._Image1_85.Location = New System.Drawing.Point(201, 219)
        Me._Image1_85.Name = "_Image1_85"
        Me._Image1_85.Size = New System.Drawing.Size(32, 32)
        Me._Image1_85.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_85.TabIndex = 59
        Me._Image1_85.TabStop = False
        Me._Image1_85.Tag = "1"
        '
        '_Image1_84
        '
        Me._Image1_84.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_84.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_84.Image = CType(resources.GetObject("_Image1_84.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_84, CType(84, Short))
        Me._Image1_84.Location = New System.Drawing.Point(168, 219)
        Me._Image1_84.Name = "_Image1_84"
        Me._Image1_84.Size = New System.Drawing.Size(32, 32)
        Me._Image1_84.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_84.TabIndex = 60
        Me._Image1_84.TabStop = False
        Me._Image1_84.Tag = "1"
        '
        '_Image1_83
        '
        Me._Image1_83.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_83.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_83.Image = CType(resources.GetObject("_Image1_83.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_83, CType(83, Short))
        Me._Image1_83.Location = New System.Drawing.Point(135, 219)
        Me._Image1_83.Name = "_Image1_83"
        Me._Image1_83.Size = New System.Drawing.Size(32, 32)
        Me._Image1_83.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_83.TabIndex = 61
        Me._Image1_83.TabStop = False
        Me._Image1_83.Tag = "1"
        '
        '_Image1_82
        '
        Me._Image1_82.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_82.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_82.Image = CType(resources.GetObject("_Image1_82.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_82, CType(82, Short))
        Me._Image1_82.Location = New System.Drawing.Point(102, 219)
        Me._Image1_82.Name = "_Image1_82"
        Me._Image1_82.Size = New System.Drawing.Size(32, 32)
        Me._Image1_82.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_82.TabIndex = 62
        Me._Image1_82.TabStop = False
        Me._Image1_82.Tag = "1"
        '
        '_Image1_81
        '
        Me._Image1_81.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_81.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_81.Image = CType(resources.GetObject("_Image1_81.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_81, CType(81, Short))
        Me._Image1_81.Location = New System.Drawing.Point(69, 219)
        Me._Image1_81.Name = "_Image1_81"
        Me._Image1_81.Size = New System.Drawing.Size(32, 32)
        Me._Image1_81.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_81.TabIndex = 63
        Me._Image1_81.TabStop = False
        Me._Image1_81.Tag = "1"
        '
        '_Image1_80
        '
        Me._Image1_80.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_80.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_80.Image = CType(resources.GetObject("_Image1_80.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_80, CType(80, Short))
        Me._Image1_80.Location = New System.Drawing.Point(36, 219)
        Me._Image1_80.Name = "_Image1_80"
        Me._Image1_80.Size = New System.Drawing.Size(32, 32)
        Me._Image1_80.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_80.TabIndex = 64
        Me._Image1_80.TabStop = False
        Me._Image1_80.Tag = "1"
        '
        '_Image1_79
        '
        Me._Image1_79.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_79.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_79.Image = CType(resources.GetObject("_Image1_79.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_79, CType(79, Short))
        Me._Image1_79.Location = New System.Drawing.Point(3, 219)
        Me._Image1_79.Name = "_Image1_79"
        Me._Image1_79.Size = New System.Drawing.Size(32, 32)
        Me._Image1_79.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_79.TabIndex = 65
        Me._Image1_79.TabStop = False
        Me._Image1_79.Tag = "1"
        '
        '_Image1_78
        '
        Me._Image1_78.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_78.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_78.Image = CType(resources.GetObject("_Image1_78.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_78, CType(78, Short))
        Me._Image1_78.Location = New System.Drawing.Point(399, 186)
        Me._Image1_78.Name = "_Image1_78"
        Me._Image1_78.Size = New System.Drawing.Size(32, 32)
        Me._Image1_78.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_78.TabIndex = 66
        Me._Image1_78.TabStop = False
        Me._Image1_78.Tag = "1"
        '
        '_Image1_77
        '
        Me._Image1_77.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_77.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_77.Image = CType(resources.GetObject("_Image1_77.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_77, CType(77, Short))
        Me._Image1_77.Location = New System.Drawing.Point(366, 186)
        Me._Image1_77.Name = "_Image1_77"
        Me._Image1_77.Size = New System.Drawing.Size(32, 32)
        Me._Image1_77.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_77.TabIndex = 67
        Me._Image1_77.TabStop = False
        Me._Image1_77.Tag = "1"
        '
        '_Image1_76
        '
        Me._Image1_76.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_76.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_76.Image = CType(resources.GetObject("_Image1_76.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_76, CType(76, Short))
        Me._Image1_76.Location = New System.Drawing.Point(333, 186)
        Me._Image1_76.Name = "_Image1_76"
        Me._Image1_76.Size = New System.Drawing.Size(32, 32)
        Me._Image1_76.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_76.TabIndex = 68
        Me._Image1_76.TabStop = False
        Me._Image1_76.Tag = "1"
        '
        '_Image1_75
        '
        Me._Image1_75.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_75.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_75.Image = CType(resources.GetObject("_Image1_75.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_75, CType(75, Short))
        Me._Image1_75.Location = New System.Drawing.Point(300, 186)
        Me._Image1_75.Name = "_Image1_75"
        Me._Image1_75.Size = New System.Drawing.Size(32, 32)
        Me._Image1_75.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_75.TabIndex = 69
        Me._Image1_75.TabStop = False
        Me._Image1_75.Tag = "1"
        '
        '_Image1_74
        '
        Me._Image1_74.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_74.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_74.Image = CType(resources.GetObject("_Image1_74.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_74, CType(74, Short))
        Me._Image1_74.Location = New System.Drawing.Point(267, 186)
        Me._Image1_74.Name = "_Image1_74"
        Me._Image1_74.Size = New System.Drawing.Size(32, 32)
        Me._Image1_74.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_74.TabIndex = 70
        Me._Image1_74.TabStop = False
        Me._Image1_74.Tag = "1"
        '
        '_Image1_73
        '
        Me._Image1_73.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_73.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_73.Image = CType(resources.GetObject("_Image1_73.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_73, CType(73, Short))
        Me._Image1_73.Location = New System.Drawing.Point(234, 186)
        Me._Image1_73.Name = "_Image1_73"
        Me._Image1_73.Size = New System.Drawing.Size(32, 32)
        Me._Image1_73.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_73.TabIndex = 71
        Me._Image1_73.TabStop = False
        Me._Image1_73.Tag = "1"
        '
        '_Image1_72
        '
        Me._Image1_72.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_72.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_72.Image = CType(resources.GetObject("_Image1_72.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_72, CType(72, Short))
        Me._Image1_72.Location = New System.Drawing.Point(201, 186)
        Me._Image1_72.Name = "_Image1_72"
        Me._Image1_72.Size = New System.Drawing.Size(32, 32)
        Me._Image1_72.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_72.TabIndex = 72
        Me._Image1_72.TabStop = False
        Me._Image1_72.Tag = "1"
        '
        '_Image1_71
        '
        Me._Image1_71.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_71.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_71.Image = CType(resources.GetObject("_Image1_71.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_71, CType(71, Short))
        Me._Image1_71.Location = New System.Drawing.Point(168, 186)
        Me._Image1_71.Name = "_Image1_71"
        Me._Image1_71.Size = New System.Drawing.Size(32, 32)
        Me._Image1_71.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_71.TabIndex = 73
        Me._Image1_71.TabStop = False
        Me._Image1_71.Tag = "1"
        '
        '_Image1_70
        '
        Me._Image1_70.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_70.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_70.Image = CType(resources.GetObject("_Image1_70.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_70, CType(70, Short))
        Me._Image1_70.Location = New System.Drawing.Point(135, 186)
        Me._Image1_70.Name = "_Image1_70"
        Me._Image1_70.Size = New System.Drawing.Size(32, 32)
        Me._Image1_70.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_70.TabIndex = 74
        Me._Image1_70.TabStop = False
        Me._Image1_70.Tag = "1"
        '
        '_Image1_69
        '
        Me._Image1_69.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_69.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_69.Image = CType(resources.GetObject("_Image1_69.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_69, CType(69, Short))
        Me._Image1_69.Location = New System.Drawing.Point(102, 186)
        Me._Image1_69.Name = "_Image1_69"
        Me._Image1_69.Size = New System.Drawing.Size(32, 32)
        Me._Image1_69.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_69.TabIndex = 75
        Me._Image1_69.TabStop = False
        Me._Image1_69.Tag = "1"
        '
        '_Image1_68
        '
        Me._Image1_68.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_68.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_68.Image = CType(resources.GetObject("_Image1_68.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_68, CType(68, Short))
        Me._Image1_68.Location = New System.Drawing.Point(69, 186)
        Me._Image1_68.Name = "_Image1_68"
        Me._Image1_68.Size = New System.Drawing.Size(32, 32)
        Me._Image1_68.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_68.TabIndex = 76
        Me._Image1_68.TabStop = False
        Me._Image1_68.Tag = "1"
        '
        '_Image1_67
        '
        Me._Image1_67.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_67.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_67.Image = CType(resources.GetObject("_Image1_67.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_67, CType(67, Short))
        Me._Image1_67.Location = New System.Drawing.Point(36, 186)
        Me._Image1_67.Name = "_Image1_67"
        Me._Image1_67.Size = New System.Drawing.Size(32, 32)
        Me._Image1_67.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_67.TabIndex = 77
        Me._Image1_67.TabStop = False
        Me._Image1_67.Tag = "1"
        '
        '_Image1_66
        '
        Me._Image1_66.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_66.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_66.Image = CType(resources.GetObject("_Image1_66.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_66, CType(66, Short))
        Me._Image1_66.Location = New System.Drawing.Point(3, 186)
        Me._Image1_66.Name = "_Image1_66"
        Me._Image1_66.Size = New System.Drawing.Size(32, 32)
        Me._Image1_66.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_66.TabIndex = 78
        Me._Image1_66.TabStop = False
        Me._Image1_66.Tag = "1"
        '
        '_Image1_65
        '
        Me._Image1_65.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_65.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_65.Image = CType(resources.GetObject("_Image1_65.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_65, CType(65, Short))
        Me._Image1_65.Location = New System.Drawing.Point(399, 153)
        Me._Image1_65.Name = "_Image1_65"
        Me._Image1_65.Size = New System.Drawing.Size(32, 32)
        Me._Image1_65.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_65.TabIndex = 79
        Me._Image1_65.TabStop = False
        Me._Image1_65.Tag = "1"
        '
        '_Image1_64
        '
        Me._Image1_64.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_64.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_64.Image = CType(resources.GetObject("_Image1_64.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_64, CType(64, Short))
        Me._Image1_64.Location = New System.Drawing.Point(366, 153)
        Me._Image1_64.Name = "_Image1_64"
        Me._Image1_64.Size = New System.Drawing.Size(32, 32)
        Me._Image1_64.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_64.TabIndex = 80
        Me._Image1_64.TabStop = False
        Me._Image1_64.Tag = "1"
        '
        '_Image1_63
        '
        Me._Image1_63.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_63.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_63.Image = CType(resources.GetObject("_Image1_63.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_63, CType(63, Short))
        Me._Image1_63.Location = New System.Drawing.Point(333, 153)
        Me._Image1_63.Name = "_Image1_63"
        Me._Image1_63.Size = New System.Drawing.Size(32, 32)
        Me._Image1_63.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_63.TabIndex = 81
        Me._Image1_63.TabStop = False
        Me._Image1_63.Tag = "1"
        '
        '_Image1_62
        '
        Me._Image1_62.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_62.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_62.Image = CType(resources.GetObject("_Image1_62.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_62, CType(62, Short))
        Me._Image1_62.Location = New System.Drawing.Point(300, 153)
        Me._Image1_62.Name = "_Image1_62"
        Me._Image1_62.Size = New System.Drawing.Size(32, 32)
        Me._Image1_62.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_62.TabIndex = 82
        Me._Image1_62.TabStop = False
        Me._Image1_62.Tag = "1"
        '
        '_Image1_61
        '
        Me._Image1_61.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_61.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_61.Image = CType(resources.GetObject("_Image1_61.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_61, CType(61, Short))
        Me._Image1_61.Location = New System.Drawing.Point(267, 153)
        Me._Image1_61.Name = "_Image1_61"
        Me._Image1_61.Size = New System.Drawing.Size(32, 32)
        Me._Image1_61.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_61.TabIndex = 83
        Me._Image1_61.TabStop = False
        Me._Image1_61.Tag = "1"
        '
        '_Image1_60
        '
        Me._Image1_60.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_60.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_60.Image = CType(resources.GetObject("_Image1_60.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_60, CType(60, Short))
        Me._Image1_60.Location = New System.Drawing.Point(234, 153)
        Me._Image1_60.Name = "_Image1_60"
        Me._Image1_60.Size = New System.Drawing.Size(32, 32)
        Me._Image1_60.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_60.TabIndex = 84
        Me._Image1_60.TabStop = False
        Me._Image1_60.Tag = "1"
        '
        '_Image1_59
        '
        Me._Image1_59.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_59.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_59.Image = CType(resources.GetObject("_Image1_59.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_59, CType(59, Short))
        Me._Image1_59.Location = New System.Drawing.Point(201, 153)
        Me._Image1_59.Name = "_Image1_59"
        Me._Image1_59.Size = New System.Drawing.Size(32, 32)
        Me._Image1_59.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_59.TabIndex = 85
        Me._Image1_59.TabStop = False
        Me._Image1_59.Tag = "1"
        '
        '_Image1_58
        '
        Me._Image1_58.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_58.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_58.Image = CType(resources.GetObject("_Image1_58.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_58, CType(58, Short))
        Me._Image1_58.Location = New System.Drawing.Point(168, 153)
        Me._Image1_58.Name = "_Image1_58"
        Me._Image1_58.Size = New System.Drawing.Size(32, 32)
        Me._Image1_58.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_58.TabIndex = 86
        Me._Image1_58.TabStop = False
        Me._Image1_58.Tag = "1"
        '
        '_Image1_57
        '
        Me._Image1_57.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_57.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_57.Image = CType(resources.GetObject("_Image1_57.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_57, CType(57, Short))
        Me._Image1_57.Location = New System.Drawing.Point(135, 153)
        Me._Image1_57.Name = "_Image1_57"
        Me._Image1_57.Size = New System.Drawing.Size(32, 32)
        Me._Image1_57.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_57.TabIndex = 87
        Me._Image1_57.TabStop = False
        Me._Image1_57.Tag = "1"
        '
        '_Image1_56
        '
        Me._Image1_56.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_56.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_56.Image = CType(resources.GetObject("_Image1_56.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_56, CType(56, Short))
        Me._Image1_56.Location = New System.Drawing.Point(102, 153)
        Me._Image1_56.Name = "_Image1_56"
        Me._Image1_56.Size = New System.Drawing.Size(32, 32)
        Me._Image1_56.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_56.TabIndex = 88
        Me._Image1_56.TabStop = False
        Me._Image1_56.Tag = "1"
        '
        '_Image1_55
        '
        Me._Image1_55.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_55.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_55.Image = CType(resources.GetObject("_Image1_55.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_55, CType(55, Short))
        Me._Image1_55.Location = New System.Drawing.Point(69, 153)
        Me._Image1_55.Name = "_Image1_55"
        Me._Image1_55.Size = New System.Drawing.Size(32, 32)
        Me._Image1_55.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_55.TabIndex = 89
        Me._Image1_55.TabStop = False
        Me._Image1_55.Tag = "1"
        '
        '_Image1_54
        '
        Me._Image1_54.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_54.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_54.Image = CType(resources.GetObject("_Image1_54.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_54, CType(54, Short))
        Me._Image1_54.Location = New System.Drawing.Point(36, 153)
        Me._Image1_54.Name = "_Image1_54"
        Me._Image1_54.Size = New System.Drawing.Size(32, 32)
        Me._Image1_54.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_54.TabIndex = 90
        Me._Image1_54.TabStop = False
        Me._Image1_54.Tag = "1"
        '
        '_Image1_53
        '
        Me._Image1_53.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_53.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_53.Image = CType(resources.GetObject("_Image1_53.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_53, CType(53, Short))
        Me._Image1_53.Location = New System.Drawing.Point(3, 153)
        Me._Image1_53.Name = "_Image1_53"
        Me._Image1_53.Size = New System.Drawing.Size(32, 32)
        Me._Image1_53.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_53.TabIndex = 91
        Me._Image1_53.TabStop = False
        Me._Image1_53.Tag = "1"
        '
        '_Image1_52
        '
        Me._Image1_52.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_52.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_52.Image = CType(resources.GetObject("_Image1_52.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_52, CType(52, Short))
        Me._Image1_52.Location = New System.Drawing.Point(399, 120)
        Me._Image1_52.Name = "_Image1_52"
        Me._Image1_52.Size = New System.Drawing.Size(32, 32)
        Me._Image1_52.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_52.TabIndex = 92
        Me._Image1_52.TabStop = False
        Me._Image1_52.Tag = "1"
        '
        '_Image1_51
        '
        Me._Image1_51.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_51.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_51.Image = CType(resources.GetObject("_Image1_51.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_51, CType(51, Short))
        Me._Image1_51.Location = New System.Drawing.Point(366, 120)
        Me._Image1_51.Name = "_Image1_51"
        Me._Image1_51.Size = New System.Drawing.Size(32, 32)
        Me._Image1_51.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_51.TabIndex = 93
        Me._Image1_51.TabStop = False
        Me._Image1_51.Tag = "1"
        '
        '_Image1_50
        '
        Me._Image1_50.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_50.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_50.Image = CType(resources.GetObject("_Image1_50.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_50, CType(50, Short))
        Me._Image1_50.Location = New System.Drawing.Point(333, 120)
        Me._Image1_50.Name = "_Image1_50"
        Me._Image1_50.Size = New System.Drawing.Size(32, 32)
        Me._Image1_50.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_50.TabIndex = 94
        Me._Image1_50.TabStop = False
        Me._Image1_50.Tag = "1"
        '
        '_Image1_49
        '
        Me._Image1_49.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_49.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_49.Image = CType(resources.GetObject("_Image1_49.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_49, CType(49, Short))
        Me._Image1_49.Location = New System.Drawing.Point(300, 120)
        Me._Image1_49.Name = "_Image1_49"
        Me._Image1_49.Size = New System.Drawing.Size(32, 32)
        Me._Image1_49.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_49.TabIndex = 95
        Me._Image1_49.TabStop = False
        Me._Image1_49.Tag = "1"
        '
        '_Image1_48
        '
        Me._Image1_48.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_48.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_48.Image = CType(resources.GetObject("_Image1_48.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_48, CType(48, Short))
        Me._Image1_48.Location = New System.Drawing.Point(267, 120)
        Me._Image1_48.Name = "_Image1_48"
        Me._Image1_48.Size = New System.Drawing.Size(32, 32)
        Me._Image1_48.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_48.TabIndex = 96
        Me._Image1_48.TabStop = False
        Me._Image1_48.Tag = "1"
        '
        '_Image1_47
        '
        Me._Image1_47.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_47.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_47.Image = CType(resources.GetObject("_Image1_47.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_47, CType(47, Short))
        Me._Image1_47.Location = New System.Drawing.Point(234, 120)
        Me._Image1_47.Name = "_Image1_47"
        Me._Image1_47.Size = New System.Drawing.Size(32, 32)
        Me._Image1_47.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_47.TabIndex = 97
        Me._Image1_47.TabStop = False
        Me._Image1_47.Tag = "1"
        '
        '_Image1_46
        '
        Me._Image1_46.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_46.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_46.Image = CType(resources.GetObject("_Image1_46.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_46, CType(46, Short))
        Me._Image1_46.Location = New System.Drawing.Point(201, 120)
        Me._Image1_46.Name = "_Image1_46"
        Me._Image1_46.Size = New System.Drawing.Size(32, 32)
        Me._Image1_46.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_46.TabIndex = 98
        Me._Image1_46.TabStop = False
        Me._Image1_46.Tag = "1"
        '
        '_Image1_45
        '
        Me._Image1_45.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_45.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_45.Image = CType(resources.GetObject("_Image1_45.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_45, CType(45, Short))
        Me._Image1_45.Location = New System.Drawing.Point(168, 120)
        Me._Image1_45.Name = "_Image1_45"
        Me._Image1_45.Size = New System.Drawing.Size(32, 32)
        Me._Image1_45.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_45.TabIndex = 99
        Me._Image1_45.TabStop = False
        Me._Image1_45.Tag = "1"
        '
        '_Image1_44
        '
        Me._Image1_44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_44.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_44.Image = CType(resources.GetObject("_Image1_44.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_44, CType(44, Short))
        Me._Image1_44.Location = New System.Drawing.Point(135, 120)
        Me._Image1_44.Name = "_Image1_44"
        Me._Image1_44.Size = New System.Drawing.Size(32, 32)
        Me._Image1_44.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_44.TabIndex = 100
        Me._Image1_44.TabStop = False
        Me._Image1_44.Tag = "1"
        '
        '_Image1_43
        '
        Me._Image1_43.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_43.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_43.Image = CType(resources.GetObject("_Image1_43.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_43, CType(43, Short))
        Me._Image1_43.Location = New System.Drawing.Point(102, 120)
        Me._Image1_43.Name = "_Image1_43"
        Me._Image1_43.Size = New System.Drawing.Size(32, 32)
        Me._Image1_43.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_43.TabIndex = 101
        Me._Image1_43.TabStop = False
        Me._Image1_43.Tag = "1"
        '
        '_Image1_42
        '
        Me._Image1_42.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_42.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_42.Image = CType(resources.GetObject("_Image1_42.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_42, CType(42, Short))
        Me._Image1_42.Location = New System.Drawing.Point(69, 120)
        Me._Image1_42.Name = "_Image1_42"
        Me._Image1_42.Size = New System.Drawing.Size(32, 32)
        Me._Image1_42.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_42.TabIndex = 102
        Me._Image1_42.TabStop = False
        Me._Image1_42.Tag = "1"
        '
        '_Image1_41
        '
        Me._Image1_41.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_41.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_41.Image = CType(resources.GetObject("_Image1_41.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_41, CType(41, Short))
        Me._Image1_41.Location = New System.Drawing.Point(36, 120)
        Me._Image1_41.Name = "_Image1_41"
        Me._Image1_41.Size = New System.Drawing.Size(32, 32)
        Me._Image1_41.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_41.TabIndex = 103
        Me._Image1_41.TabStop = False
        Me._Image1_41.Tag = "1"
        '
        '_Image1_40
        '
        Me._Image1_40.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_40.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_40.Image = CType(resources.GetObject("_Image1_40.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_40, CType(40, Short))
        Me._Image1_40.Location = New System.Drawing.Point(3, 120)
        Me._Image1_40.Name = "_Image1_40"
        Me._Image1_40.Size = New System.Drawing.Size(32, 32)
        Me._Image1_40.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_40.TabIndex = 104
        Me._Image1_40.TabStop = False
        Me._Image1_40.Tag = "1"
        '
        '_Image1_39
        '
        Me._Image1_39.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_39.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_39.Image = CType(resources.GetObject("_Image1_39.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_39, CType(39, Short))
        Me._Image1_39.Location = New System.Drawing.Point(399, 87)
        Me._Image1_39.Name = "_Image1_39"
        Me._Image1_39.Size = New System.Drawing.Size(32, 32)
        Me._Image1_39.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_39.TabIndex = 105
        Me._Image1_39.TabStop = False
        Me._Image1_39.Tag = "1"
        '
        '_Image1_38
        '
        Me._Image1_38.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_38.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_38.Image = CType(resources.GetObject("_Image1_38.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_38, CType(38, Short))
        Me._Image1_38.Location = New System.Drawing.Point(366, 87)
        Me._Image1_38.Name = "_Image1_38"
        Me._Image1_38.Size = New System.Drawing.Size(32, 32)
        Me._Image1_38.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_38.TabIndex = 106
        Me._Image1_38.TabStop = False
        Me._Image1_38.Tag = "1"
        '
        '_Image1_37
        '
        Me._Image1_37.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_37.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_37.Image = CType(resources.GetObject("_Image1_37.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_37, CType(37, Short))
        Me._Image1_37.Location = New System.Drawing.Point(333, 87)
        Me._Image1_37.Name = "_Image1_37"
        Me._Image1_37.Size = New System.Drawing.Size(32, 32)
        Me._Image1_37.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_37.TabIndex = 107
        Me._Image1_37.TabStop = False
        Me._Image1_37.Tag = "1"
        '
        '_Image1_1
        '
        Me._Image1_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_1.Image = CType(resources.GetObject("_Image1_1.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_1, CType(1, Short))
        Me._Image1_1.Location = New System.Drawing.Point(3, 21)
        Me._Image1_1.Name = "_Image1_1"
        Me._Image1_1.Size = New System.Drawing.Size(32, 32)
        Me._Image1_1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_1.TabIndex = 108
        Me._Image1_1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label1.Location = New System.Drawing.Point(6, 383)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(346, 16)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Note: Click on any image to set the for your selected Item."
        '
        '_Image1_36
        '
        Me._Image1_36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_36.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_36.Image = CType(resources.GetObject("_Image1_36.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_36, CType(36, Short))
        Me._Image1_36.Location = New System.Drawing.Point(300, 87)
        Me._Image1_36.Name = "_Image1_36"
        Me._Image1_36.Size = New System.Drawing.Size(32, 32)
        Me._Image1_36.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_36.TabIndex = 109
        Me._Image1_36.TabStop = False
        Me._Image1_36.Tag = "1"
        '
        '_Image1_35
        '
        Me._Image1_35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_35.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_35.Image = CType(resources.GetObject("_Image1_35.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_35, CType(35, Short))
        Me._Image1_35.Location = New System.Drawing.Point(267, 87)
        Me._Image1_35.Name = "_Image1_35"
        Me._Image1_35.Size = New System.Drawing.Size(32, 32)
        Me._Image1_35.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_35.TabIndex = 110
        Me._Image1_35.TabStop = False
        Me._Image1_35.Tag = "1"
        '
        '_Image1_34
        '
        Me._Image1_34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_34.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_34.Image = CType(resources.GetObject("_Image1_34.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_34, CType(34, Short))
        Me._Image1_34.Location = New System.Drawing.Point(234, 87)
        Me._Image1_34.Name = "_Image1_34"
        Me._Image1_34.Size = New System.Drawing.Size(32, 32)
        Me._Image1_34.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_34.TabIndex = 111
        Me._Image1_34.TabStop = False
        Me._Image1_34.Tag = "1"
        '
        '_Image1_33
        '
        Me._Image1_33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_33.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_33.Image = CType(resources.GetObject("_Image1_33.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_33, CType(33, Short))
        Me._Image1_33.Location = New System.Drawing.Point(201, 87)
        Me._Image1_33.Name = "_Image1_33"
        Me._Image1_33.Size = New System.Drawing.Size(32, 32)
        Me._Image1_33.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_33.TabIndex = 112
        Me._Image1_33.TabStop = False
        Me._Image1_33.Tag = "1"
        '
        '_Image1_32
        '
        Me._Image1_32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_32.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_32.Image = CType(resources.GetObject("_Image1_32.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_32, CType(32, Short))
        Me._Image1_32.Location = New System.Drawing.Point(168, 87)
        Me._Image1_32.Name = "_Image1_32"
        Me._Image1_32.Size = New System.Drawing.Size(32, 32)
        Me._Image1_32.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_32.TabIndex = 113
        Me._Image1_32.TabStop = False
        Me._Image1_32.Tag = "1"
        '
        '_Image1_31
        '
        Me._Image1_31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_31.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_31.Image = CType(resources.GetObject("_Image1_31.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_31, CType(31, Short))
        Me._Image1_31.Location = New System.Drawing.Point(135, 87)
        Me._Image1_31.Name = "_Image1_31"
        Me._Image1_31.Size = New System.Drawing.Size(32, 32)
        Me._Image1_31.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_31.TabIndex = 114
        Me._Image1_31.TabStop = False
        Me._Image1_31.Tag = "1"
        '
        '_Image1_30
        '
        Me._Image1_30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_30.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_30.Image = CType(resources.GetObject("_Image1_30.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_30, CType(30, Short))
        Me._Image1_30.Location = New System.Drawing.Point(102, 87)
        Me._Image1_30.Name = "_Image1_30"
        Me._Image1_30.Size = New System.Drawing.Size(32, 32)
        Me._Image1_30.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_30.TabIndex = 115
        Me._Image1_30.TabStop = False
        Me._Image1_30.Tag = "1"
        '
        '_Image1_29
        '
        Me._Image1_29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_29.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_29.Image = CType(resources.GetObject("_Image1_29.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_29, CType(29, Short))
        Me._Image1_29.Location = New System.Drawing.Point(69, 87)
        Me._Image1_29.Name = "_Image1_29"
        Me._Image1_29.Size = New System.Drawing.Size(32, 32)
        Me._Image1_29.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_29.TabIndex = 116
        Me._Image1_29.TabStop = False
        Me._Image1_29.Tag = "1"
        '
        '_Image1_28
        '
        Me._Image1_28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_28.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_28.Image = CType(resources.GetObject("_Image1_28.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_28, CType(28, Short))
        Me._Image1_28.Location = New System.Drawing.Point(36, 87)
        Me._Image1_28.Name = "_Image1_28"
        Me._Image1_28.Size = New System.Drawing.Size(32, 32)
        Me._Image1_28.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_28.TabIndex = 117
        Me._Image1_28.TabStop = False
        Me._Image1_28.Tag = "1"
        '
        '_Image1_27
        '
        Me._Image1_27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_27.Image = CType(resources.GetObject("_Image1_27.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_27, CType(27, Short))
        Me._Image1_27.Location = New System.Drawing.Point(3, 87)
        Me._Image1_27.Name = "_Image1_27"
        Me._Image1_27.Size = New System.Drawing.Size(32, 32)
        Me._Image1_27.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_27.TabIndex = 118
        Me._Image1_27.TabStop = False
        Me._Image1_27.Tag = "1"
        '
        '_Image1_26
        '
        Me._Image1_26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_26.Image = CType(resources.GetObject("_Image1_26.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_26, CType(26, Short))
        Me._Image1_26.Location = New System.Drawing.Point(399, 54)
        Me._Image1_26.Name = "_Image1_26"
        Me._Image1_26.Size = New System.Drawing.Size(32, 32)
        Me._Image1_26.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_26.TabIndex = 119
        Me._Image1_26.TabStop = False
        Me._Image1_26.Tag = "1"
        '
        '_Image1_25
        '
        Me._Image1_25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_25.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_25.Image = CType(resources.GetObject("_Image1_25.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_25, CType(25, Short))
        Me._Image1_25.Location = New System.Drawing.Point(366, 54)
        Me._Image1_25.Name = "_Image1_25"
        Me._Image1_25.Size = New System.Drawing.Size(32, 32)
        Me._Image1_25.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_25.TabIndex = 120
        Me._Image1_25.TabStop = False
        Me._Image1_25.Tag = "1"
        '
        '_Image1_24
        '
        Me._Image1_24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_24.Image = CType(resources.GetObject("_Image1_24.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_24, CType(24, Short))
        Me._Image1_24.Location = New System.Drawing.Point(333, 54)
        Me._Image1_24.Name = "_Image1_24"
        Me._Image1_24.Size = New System.Drawing.Size(32, 32)
        Me._Image1_24.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_24.TabIndex = 121
        Me._Image1_24.TabStop = False
        Me._Image1_24.Tag = "1"
        '
        '_Image1_23
        '
        Me._Image1_23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_23.Image = CType(resources.GetObject("_Image1_23.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_23, CType(23, Short))
        Me._Image1_23.Location = New System.Drawing.Point(300, 54)
        Me._Image1_23.Name = "_Image1_23"
        Me._Image1_23.Size = New System.Drawing.Size(32, 32)
        Me._Image1_23.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_23.TabIndex = 122
        Me._Image1_23.TabStop = False
        Me._Image1_23.Tag = "1"
        '
        '_Image1_22
        '
        Me._Image1_22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_22.Image = CType(resources.GetObject("_Image1_22.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_22, CType(22, Short))
        Me._Image1_22.Location = New System.Drawing.Point(267, 54)
        Me._Image1_22.Name = "_Image1_22"
        Me._Image1_22.Size = New System.Drawing.Size(32, 32)
        Me._Image1_22.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_22.TabIndex = 123
        Me._Image1_22.TabStop = False
        Me._Image1_22.Tag = "1"
        '
        '_Image1_21
        '
        Me._Image1_21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_21.Image = CType(resources.GetObject("_Image1_21.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_21, CType(21, Short))
        Me._Image1_21.Location = New System.Drawing.Point(234, 54)
        Me._Image1_21.Name = "_Image1_21"
        Me._Image1_21.Size = New System.Drawing.Size(32, 32)
        Me._Image1_21.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_21.TabIndex = 124
        Me._Image1_21.TabStop = False
        Me._Image1_21.Tag = "1"
        '
        '_Image1_20
        '
        Me._Image1_20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_20.Image = CType(resources.GetObject("_Image1_20.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_20, CType(20, Short))
        Me._Image1_20.Location = New System.Drawing.Point(201, 54)
        Me._Image1_20.Name = "_Image1_20"
        Me._Image1_20.Size = New System.Drawing.Size(32, 32)
        Me._Image1_20.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_20.TabIndex = 125
        Me._Image1_20.TabStop = False
        Me._Image1_20.Tag = "1"
        '
        '_Image1_19
        '
        Me._Image1_19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_19.Image = CType(resources.GetObject("_Image1_19.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_19, CType(19, Short))
        Me._Image1_19.Location = New System.Drawing.Point(168, 54)
        Me._Image1_19.Name = "_Image1_19"
        Me._Image1_19.Size = New System.Drawing.Size(32, 32)
        Me._Image1_19.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_19.TabIndex = 126
        Me._Image1_19.TabStop = False
        Me._Image1_19.Tag = "1"
        '
        '_Image1_18
        '
        Me._Image1_18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_18.Image = CType(resources.GetObject("_Image1_18.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_18, CType(18, Short))
        Me._Image1_18.Location = New System.Drawing.Point(135, 54)
        Me._Image1_18.Name = "_Image1_18"
        Me._Image1_18.Size = New System.Drawing.Size(32, 32)
        Me._Image1_18.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_18.TabIndex = 127
        Me._Image1_18.TabStop = False
        Me._Image1_18.Tag = "1"
        '
        '_Image1_17
        '
        Me._Image1_17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_17.Image = CType(resources.GetObject("_Image1_17.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_17, CType(17, Short))
        Me._Image1_17.Location = New System.Drawing.Point(102, 54)
        Me._Image1_17.Name = "_Image1_17"
        Me._Image1_17.Size = New System.Drawing.Size(32, 32)
        Me._Image1_17.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_17.TabIndex = 128
        Me._Image1_17.TabStop = False
        Me._Image1_17.Tag = "1"
        '
        '_Image1_16
        '
        Me._Image1_16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_16.Image = CType(resources.GetObject("_Image1_16.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_16, CType(16, Short))
        Me._Image1_16.Location = New System.Drawing.Point(69, 54)
        Me._Image1_16.Name = "_Image1_16"
        Me._Image1_16.Size = New System.Drawing.Size(32, 32)
        Me._Image1_16.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_16.TabIndex = 129
        Me._Image1_16.TabStop = False
        Me._Image1_16.Tag = "1"
        '
        '_Image1_15
        '
        Me._Image1_15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_15.Image = CType(resources.GetObject("_Image1_15.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_15, CType(15, Short))
        Me._Image1_15.Location = New System.Drawing.Point(36, 54)
        Me._Image1_15.Name = "_Image1_15"
        Me._Image1_15.Size = New System.Drawing.Size(32, 32)
        Me._Image1_15.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_15.TabIndex = 130
        Me._Image1_15.TabStop = False
        Me._Image1_15.Tag = "1"
        '
        '_Image1_14
        '
        Me._Image1_14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_14.Image = CType(resources.GetObject("_Image1_14.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_14, CType(14, Short))
        Me._Image1_14.Location = New System.Drawing.Point(3, 54)
        Me._Image1_14.Name = "_Image1_14"
        Me._Image1_14.Size = New System.Drawing.Size(32, 32)
        Me._Image1_14.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_14.TabIndex = 131
        Me._Image1_14.TabStop = False
        Me._Image1_14.Tag = "1"
        '
        '_Image1_13
        '
        Me._Image1_13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_13.Image = CType(resources.GetObject("_Image1_13.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_13, CType(13, Short))
        Me._Image1_13.Location = New System.Drawing.Point(399, 21)
        Me._Image1_13.Name = "_Image1_13"
        Me._Image1_13.Size = New System.Drawing.Size(32, 32)
        Me._Image1_13.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_13.TabIndex = 132
        Me._Image1_13.TabStop = False
        Me._Image1_13.Tag = "1"
        '
        '_Image1_12
        '
        Me._Image1_12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_12.Image = CType(resources.GetObject("_Image1_12.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_12, CType(12, Short))
        Me._Image1_12.Location = New System.Drawing.Point(366, 21)
        Me._Image1_12.Name = "_Image1_12"
        Me._Image1_12.Size = New System.Drawing.Size(32, 32)
        Me._Image1_12.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_12.TabIndex = 133
        Me._Image1_12.TabStop = False
        Me._Image1_12.Tag = "1"
        '
        '_Image1_11
        '
        Me._Image1_11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_11.Image = CType(resources.GetObject("_Image1_11.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_11, CType(11, Short))
        Me._Image1_11.Location = New System.Drawing.Point(333, 21)
        Me._Image1_11.Name = "_Image1_11"
        Me._Image1_11.Size = New System.Drawing.Size(32, 32)
        Me._Image1_11.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_11.TabIndex = 134
        Me._Image1_11.TabStop = False
        Me._Image1_11.Tag = "1"
        '
        '_Image1_10
        '
        Me._Image1_10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_10.Image = CType(resources.GetObject("_Image1_10.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_10, CType(10, Short))
        Me._Image1_10.Location = New System.Drawing.Point(300, 21)
        Me._Image1_10.Name = "_Image1_10"
        Me._Image1_10.Size = New System.Drawing.Size(32, 32)
        Me._Image1_10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_10.TabIndex = 135
        Me._Image1_10.TabStop = False
        Me._Image1_10.Tag = "1"
        '
        '_Image1_9
        '
        Me._Image1_9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_9.Image = CType(resources.GetObject("_Image1_9.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_9, CType(9, Short))
        Me._Image1_9.Location = New System.Drawing.Point(267, 21)
        Me._Image1_9.Name = "_Image1_9"
        Me._Image1_9.Size = New System.Drawing.Size(32, 32)
        Me._Image1_9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_9.TabIndex = 136
        Me._Image1_9.TabStop = False
        Me._Image1_9.Tag = "1"
        '
        '_Image1_8
        '
        Me._Image1_8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_8.Image = CType(resources.GetObject("_Image1_8.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_8, CType(8, Short))
        Me._Image1_8.Location = New System.Drawing.Point(234, 21)
        Me._Image1_8.Name = "_Image1_8"
        Me._Image1_8.Size = New System.Drawing.Size(32, 32)
        Me._Image1_8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_8.TabIndex = 137
        Me._Image1_8.TabStop = False
        Me._Image1_8.Tag = "1"
        '
        '_Image1_7
        '
        Me._Image1_7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_7.Image = CType(resources.GetObject("_Image1_7.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_7, CType(7, Short))
        Me._Image1_7.Location = New System.Drawing.Point(201, 21)
        Me._Image1_7.Name = "_Image1_7"
        Me._Image1_7.Size = New System.Drawing.Size(32, 32)
        Me._Image1_7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_7.TabIndex = 138
        Me._Image1_7.TabStop = False
        Me._Image1_7.Tag = "1"
        '
        '_Image1_6
        '
        Me._Image1_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_6.Image = CType(resources.GetObject("_Image1_6.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_6, CType(6, Short))
        Me._Image1_6.Location = New System.Drawing.Point(168, 21)
        Me._Image1_6.Name = "_Image1_6"
        Me._Image1_6.Size = New System.Drawing.Size(32, 32)
        Me._Image1_6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_6.TabIndex = 139
        Me._Image1_6.TabStop = False
        Me._Image1_6.Tag = "1"
        '
        '_Image1_5
        '
        Me._Image1_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_5.Image = CType(resources.GetObject("_Image1_5.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_5, CType(5, Short))
        Me._Image1_5.Location = New System.Drawing.Point(135, 21)
        Me._Image1_5.Name = "_Image1_5"
        Me._Image1_5.Size = New System.Drawing.Size(32, 32)
        Me._Image1_5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_5.TabIndex = 140
        Me._Image1_5.TabStop = False
        Me._Image1_5.Tag = "1"
        '
        '_Image1_4
        '
        Me._Image1_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_4.Image = CType(resources.GetObject("_Image1_4.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_4, CType(4, Short))
        Me._Image1_4.Location = New System.Drawing.Point(102, 21)
        Me._Image1_4.Name = "_Image1_4"
        Me._Image1_4.Size = New System.Drawing.Size(32, 32)
        Me._Image1_4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_4.TabIndex = 141
        Me._Image1_4.TabStop = False
        Me._Image1_4.Tag = "1"
        '
        '_Image1_3
        '
        Me._Image1_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_3.Image = CType(resources.GetObject("_Image1_3.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_3, CType(3, Short))
        Me._Image1_3.Location = New System.Drawing.Point(69, 21)
        Me._Image1_3.Name = "_Image1_3"
        Me._Image1_3.Size = New System.Drawing.Size(32, 32)
        Me._Image1_3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_3.TabIndex = 142
        Me._Image1_3.TabStop = False
        Me._Image1_3.Tag = "1"
        '
        'lblCol
        '
        Me.lblCol.BackColor = System.Drawing.Color.Transparent
        Me.lblCol.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCol.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCol.Location = New System.Drawing.Point(102, 402)
        Me.lblCol.Name = "lblCol"
        Me.lblCol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCol.Size = New System.Drawing.Size(64, 16)
        Me.lblCol.TabIndex = 10
        Me.lblCol.Text = "Label1"
        '
        'lblRow
        '
        Me.lblRow.BackColor = System.Drawing.Color.Transparent
        Me.lblRow.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRow.Location = New System.Drawing.Point(27, 402)
        Me.lblRow.Name = "lblRow"
        Me.lblRow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRow.Size = New System.Drawing.Size(64, 16)
        Me.lblRow.TabIndex = 9
        Me.lblRow.Text = "Label1"
        '
        'lblImageCaption
        '
        Me.lblImageCaption.AutoSize = True
        Me.lblImageCaption.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblImageCaption.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblImageCaption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImageCaption.Location = New System.Drawing.Point(12, 0)
        Me.lblImageCaption.Name = "lblImageCaption"
        Me.lblImageCaption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblImageCaption.Size = New System.Drawing.Size(91, 16)
        Me.lblImageCaption.TabIndex = 7
        Me.lblImageCaption.Text = "Choose Image"
        '
        'Shape5
        '
        Me.Shape5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Shape5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape5.Location = New System.Drawing.Point(0, 0)
        Me.Shape5.Name = "Shape5"
        Me.Shape5.Size = New System.Drawing.Size(436, 19)
        Me.Shape5.TabIndex = 143
        '
        'Shape4
        '
        Me.Shape4.BackColor = System.Drawing.Color.White
        Me.Shape4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape4.Location = New System.Drawing.Point(0, 0)
        Me.Shape4.Name = "Shape4"
        Me.Shape4.Size = New System.Drawing.Size(436, 403)
        Me.Shape4.TabIndex = 144
        '
        'imgList1
        '
        Me.imgList1.ImageStream = CType(resources.GetObject("imgList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        ' The form's resources hold no images: one blank placeholder takes the key below.
        If Me.imgList1.Images.Count = 0 Then Me.imgList1.Images.AddStrip(New System.Drawing.Bitmap(16, 16))
        Me.imgList1.Images.SetKeyName(0, "")
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Window
        Me.Frame1.Controls.Add(Me.asFrmAddMenu)
        Me.Frame1.Controls.Add(Me.txtMover)
        Me.Frame1.Controls.Add(Me.dg)
        Me.Frame1.Controls.Add(Me.Shape2)
        Me.Frame1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame1.Location = New System.Drawing.Point(6, 48)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(766, 418)
        Me.Frame1.TabIndex = 0
        Me.Frame1.Text = "Frame1"
        '
        'asFrmAddMenu
        '
        Me.asFrmAddMenu.BackColor = System.Drawing.SystemColors.Window
        Me.asFrmAddMenu.Controls.Add(Me.Command7)
        Me.asFrmAddMenu.Controls.Add(Me.Command6)
        Me.asFrmAddMenu.Controls.Add(Me.txtMenuName)
        Me.asFrmAddMenu.Controls.Add(Me.txtItemName)
        Me.asFrmAddMenu.Controls.Add(Me.Label7)
        Me.asFrmAddMenu.Controls.Add(Me.Label4)
        Me.asFrmAddMenu.Controls.Add(Me.Shape8)
        Me.asFrmAddMenu.Controls.Add(Me.Label3)
        Me.asFrmAddMenu.Controls.Add(Me.Label2)
        Me.asFrmAddMenu.Controls.Add(Me.Shape6)
        Me.asFrmAddMenu.Cursor = System.Windows.Forms.Cursors.Default
        Me.asFrmAddMenu.ForeColor = System.Drawing.SystemColors.WindowText
        Me.asFrmAddMenu.Location = New System.Drawing.Point(327, 261)
        Me.asFrmAddMenu.Name = "asFrmAddMenu"
        Me.asFrmAddMenu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.asFrmAddMenu.Size = New System.Drawing.Size(433, 148)
        Me.asFrmAddMenu.TabIndex = 16
        Me.asFrmAddMenu.Text = "Frame2"
        Me.asFrmAddMenu.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Webdings", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Yellow
        Me.Label7.Location = New System.Drawing.Point(3, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(36, 26)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "2"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(45, -1)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(291, 29)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Quick Access Item Entry"
        '
        'Shape8
        '
        Me.Shape8.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Shape8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape8.Location = New System.Drawing.Point(-3, -3)
        Me.Shape8.Name = "Shape8"
        Me.Shape8.Size = New System.Drawing.Size(439, 34)
        Me.Shape8.TabIndex = 25
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(9, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(97, 18)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Item Caption"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(9, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(92, 18)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Access Item"
        '
        'Shape6
        '
        Me.Shape6.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.Shape6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape6.Location = New System.Drawing.Point(0, 0)
        Me.Shape6.Name = "Shape6"
        Me.Shape6.Size = New System.Drawing.Size(433, 148)
        Me.Shape6.TabIndex = 26
        '
        'txtMover
        '
        Me.txtMover.AcceptsReturn = True
        Me.txtMover.BackColor = System.Drawing.SystemColors.Window
        Me.txtMover.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMover.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMover.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMover.Location = New System.Drawing.Point(657, 384)
        Me.txtMover.MaxLength = 0
        Me.txtMover.Name = "txtMover"
        Me.txtMover.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMover.Size = New System.Drawing.Size(93, 15)
        Me.txtMover.TabIndex = 8
        Me.txtMover.Text = "txtMover"
        Me.txtMover.Visible = False
        '
        'dg
        '
        Me.dg.DataSource = Nothing
        Me.dg.Location = New System.Drawing.Point(3, 3)
        Me.dg.Name = "dg"
        Me.dg.OcxState = CType(resources.GetObject("dg.OcxState"), System.Windows.Forms.AxHost.State)
        Me.dg.Size = New System.Drawing.Size(760, 409)
        Me.dg.TabIndex = 1
        '
        'Shape2
        '
        Me.Shape2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Shape2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape2.Location = New System.Drawing.Point(0, 0)
        Me.Shape2.Name = "Shape2"
        Me.Shape2.Size = New System.Drawing.Size(766, 418)
        Me.Shape2.TabIndex = 17
        '
        'Shape7
        '
        Me.Shape7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Shape7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape7.Location = New System.Drawing.Point(6, 468)
        Me.Shape7.Name = "Shape7"
        Me.Shape7.Size = New System.Drawing.Size(229, 43)
        Me.Shape7.TabIndex = 28
        '
        '_Image1_0
        '
        Me._Image1_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Image1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_0.Image = CType(resources.GetObject("_Image1_0.Image"), System.Drawing.Image)
        Me.Image1.SetIndex(Me._Image1_0, CType(0, Short))
        Me._Image1_0.Location = New System.Drawing.Point(849, 18)
        Me._Image1_0.Name = "_Image1_0"
        Me._Image1_0.Size = New System.Drawing.Size(32, 32)
        Me._Image1_0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Image1_0.TabIndex = 29
        Me._Image1_0.TabStop = False
        Me._Image1_0.Tag = "1"
        '
        'Image37
        '
        Me.Image37.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Image37.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image37.Image = CType(resources.GetObject("Image37.Image"), System.Drawing.Image)
        Me.Image37.Location = New System.Drawing.Point(828, 72)
        Me.Image37.Name = "Image37"
        Me.Image37.Size = New System.Drawing.Size(32, 32)
        Me.Image37.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image37.TabIndex = 30
        Me.Image37.TabStop = False
        '
        'Shape3
        '
        Me.Shape3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Shape3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape3.Location = New System.Drawing.Point(237, 468)
        Me.Shape3.Name = "Shape3"
        Me.Shape3.Size = New System.Drawing.Size(535, 43)
        Me.Shape3.TabIndex = 31
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Webdings", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(12, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(40, 31)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "@"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label5.Location = New System.Drawing.Point(57, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(352, 31)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Control Panel Quick Access Setting"
        '
        'Shape1
        '
        Me.Shape1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Shape1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape1.Location = New System.Drawing.Point(6, 3)
        Me.Shape1.Name = "Shape1"
        Me.Shape1.Size = New System.Drawing.Size(766, 43)
        Me.Shape1.TabIndex = 32
        '
        'asFrmCPanelSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(776, 515)
        Me.Controls.Add(Me.Command9)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.Command8)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.frmImage)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Shape7)
        Me.Controls.Add(Me._Image1_0)
        Me.Controls.Add(Me.Image37)
        Me.Controls.Add(Me.Shape3)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Shape1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "asFrmCPanelSetting"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Control Panel Setting"
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmImage.ResumeLayout(False)
        Me.frmImage.PerformLayout()
        CType(Me._Image1_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_143, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_142, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_141, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_140, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_139, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_138, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_137, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_136, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_135, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_134, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_133, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_132, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_131, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_130, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_129, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_128, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_127, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_126, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_125, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_124, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_123, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_122, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_121, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_120, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_119, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_118, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_117, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_116, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_115, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_114, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_113, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_112, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_111, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_110, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_109, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_108, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_107, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_106, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_105, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_104, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_103, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_102, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_101, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_100, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_99, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_98, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_97, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_96, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_95, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_94, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_93, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_92, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_91, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_90, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_89, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_88, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_87, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_86, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_85, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_84, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_83, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_82, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_81, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_80, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_79, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_78, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_77, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_76, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_75, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_74, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_73, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_72, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_71, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_70, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_69, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_68, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_67, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_66, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_65, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_64, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_63, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_62, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_61, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_60, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_59, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_58, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_57, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_56, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_55, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_54, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_53, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_52, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_51, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_50, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_49, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_48, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_47, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_46, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_45, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_44, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_43, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_42, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_41, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_40, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_39, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_38, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_37, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_36, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.asFrmAddMenu.ResumeLayout(False)
        Me.asFrmAddMenu.PerformLayout()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image37, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
