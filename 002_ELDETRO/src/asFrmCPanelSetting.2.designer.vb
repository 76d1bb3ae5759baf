Partial Friend Class asFrmCPanelSetting
	Inherits System.Windows.Forms.Form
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
	Public WithEvents Command9 As System.Windows.Forms.Button
    Public WithEvents TreeView1 As System.Windows.Forms.TreeView
    Public WithEvents Command8 As System.Windows.Forms.Button
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_2 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_143 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_142 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_141 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_140 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_139 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_138 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_137 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_136 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_135 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_134 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_133 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_132 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_131 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_130 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_129 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_128 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_127 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_126 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_125 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_124 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_123 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_122 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_121 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_120 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_119 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_118 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_117 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_116 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_115 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_114 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_113 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_112 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_111 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_110 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_109 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_108 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_107 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_106 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_105 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_104 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_103 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_102 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_101 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_100 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_99 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_98 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_97 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_96 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_95 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_94 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_93 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_92 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_91 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_90 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_89 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_88 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_87 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_86 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_85 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_84 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_83 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_82 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_81 As System.Windows.Forms.PictureBox
    Public WithEvents _Image1_80 As System.Windows.Forms.PictureBox
#End Region
End Class
