<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Sk_FrmCpanel
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents Picture1 As System.Windows.Forms.Panel
    Public WithEvents Picture2 As System.Windows.Forms.Panel
    Public WithEvents Image4 As System.Windows.Forms.PictureBox
    Public WithEvents Image5 As System.Windows.Forms.PictureBox
    Public WithEvents Image6 As System.Windows.Forms.PictureBox
    Public WithEvents Image7 As System.Windows.Forms.PictureBox
    Public WithEvents Image11 As System.Windows.Forms.PictureBox
    Public WithEvents ImageList5 As System.Windows.Forms.ImageList
    Public WithEvents ListView1 As System.Windows.Forms.ListView
    Public WithEvents wb2Bottom As System.Windows.Forms.Panel
    Public WithEvents mshRecent As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents Label30 As System.Windows.Forms.Label
    Public WithEvents lblLicNo As System.Windows.Forms.Label
    Public WithEvents lblRegister As System.Windows.Forms.Label
    Public WithEvents _lblRemainingDays_0 As System.Windows.Forms.Label
    Public WithEvents lblRemainingDays As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents _Shape2_0 As System.Windows.Forms.Label
    Public WithEvents _Shape2_1 As System.Windows.Forms.Label
    Public WithEvents Shape2 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Timer1 As System.Windows.Forms.Timer

    'Picture1 is the left column (company, date and time, session facts), Picture2 the right area
    '(licence strip on top, quick-access tiles, recent menus at the bottom).
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Picture1 = New System.Windows.Forms.Panel
        Me.Picture2 = New System.Windows.Forms.Panel
        Me.Image4 = New System.Windows.Forms.PictureBox
        Me.Image5 = New System.Windows.Forms.PictureBox
        Me.Image6 = New System.Windows.Forms.PictureBox
        Me.Image7 = New System.Windows.Forms.PictureBox
        Me.Image11 = New System.Windows.Forms.PictureBox
        Me.ImageList5 = New System.Windows.Forms.ImageList(Me.components)
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.wb2Bottom = New System.Windows.Forms.Panel
        Me.mshRecent = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.Combo1 = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.lblLicNo = New System.Windows.Forms.Label
        Me.lblRegister = New System.Windows.Forms.Label
        Me._lblRemainingDays_0 = New System.Windows.Forms.Label
        Me.lblRemainingDays = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me._Shape2_0 = New System.Windows.Forms.Label
        Me._Shape2_1 = New System.Windows.Forms.Label
        Me.Shape2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.mshRecent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRemainingDays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Shape2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.Color.FromArgb(32, 64, 96)
        Me.Picture1.ForeColor = System.Drawing.Color.White
        Me.Picture1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Picture1.Size = New System.Drawing.Size(286, 600)
        Me.Label22.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label22.SetBounds(10, 10, 266, 28)
        Me.Label23.SetBounds(10, 40, 266, 18)
        Me.Label19.Font = New System.Drawing.Font("Arial", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label19.SetBounds(10, 70, 266, 32)
        Me.Label20.SetBounds(10, 104, 266, 48)
        Me.Label2.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.Label2.SetBounds(10, 160, 266, 22)
        Me.Label4.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.Label4.SetBounds(10, 184, 266, 22)
        Me.Label24.SetBounds(10, 214, 266, 18)
        Me.Label25.SetBounds(10, 236, 266, 32)
        Me.Label26.SetBounds(10, 270, 266, 32)
        Me.Label27.SetBounds(10, 304, 266, 18)
        Me.Label30.SetBounds(10, 326, 266, 18)
        Me.lblLicNo.SetBounds(10, 350, 266, 18)
        Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo1.SetBounds(10, 376, 266, 21)
        Me.Image4.SetBounds(10, 410, 48, 48)
        Me.Image5.SetBounds(66, 410, 48, 48)
        Me.Image6.SetBounds(122, 410, 48, 48)
        Me.Image7.SetBounds(178, 410, 48, 48)
        Me.Image11.SetBounds(234, 410, 42, 48)
        Me.Image11.Visible = False
        Me.Picture1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label22, Me.Label23, Me.Label19, Me.Label20, Me.Label2, Me.Label4, Me.Label24, Me.Label25, Me.Label26, Me.Label27, Me.Label30, Me.lblLicNo, Me.Combo1, Me.Image4, Me.Image5, Me.Image6, Me.Image7, Me.Image11})
        '
        'Picture2 : licence strip (Shape2 frames, lblRemainingDays, lblRegister, Label18), tiles, recent menus
        '
        Me.Picture2.BackColor = System.Drawing.Color.White
        Me.Picture2.Size = New System.Drawing.Size(600, 600)
        Me.Picture2.Dock = System.Windows.Forms.DockStyle.Fill
        Me._Shape2_0.BackColor = System.Drawing.Color.Maroon
        Me._Shape2_0.SetBounds(6, 4, 440, 30)
        Me._Shape2_0.Visible = False
        Me._Shape2_1.BackColor = System.Drawing.Color.LightYellow
        Me._Shape2_1.SetBounds(9, 7, 434, 24)
        Me._Shape2_1.Visible = False
        Me._lblRemainingDays_0.BackColor = System.Drawing.Color.LightYellow
        Me._lblRemainingDays_0.ForeColor = System.Drawing.Color.Maroon
        Me._lblRemainingDays_0.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me._lblRemainingDays_0.SetBounds(12, 10, 300, 18)
        Me._lblRemainingDays_0.Visible = False
        Me.lblRegister.Text = "Register"
        Me.lblRegister.ForeColor = System.Drawing.Color.Blue
        Me.lblRegister.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Underline)
        Me.lblRegister.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblRegister.SetBounds(376, 10, 64, 18)
        Me.lblRegister.Visible = False
        Me.Label18.Text = "Grace"
        Me.Label18.Tag = ""
        Me.Label18.SetBounds(316, 10, 56, 18)
        Me.Label18.Visible = False
        Me.ImageList5.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList5.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ListView1.LargeImageList = Me.ImageList5
        Me.ListView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListView1.SetBounds(6, 40, 588, 380)
        Me.ListView1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.wb2Bottom.SetBounds(6, 424, 588, 170)
        Me.wb2Bottom.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.wb2Bottom.Visible = False
        Me.mshRecent.SetBounds(6, 424, 588, 170)
        Me.mshRecent.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.Picture2.Controls.AddRange(New System.Windows.Forms.Control() {Me._lblRemainingDays_0, Me.lblRegister, Me.Label18, Me._Shape2_1, Me._Shape2_0, Me.ListView1, Me.wb2Bottom, Me.mshRecent})
        Me.lblRemainingDays.SetIndex(Me._lblRemainingDays_0, CType(0, Short))
        Me.Shape2.SetIndex(Me._Shape2_0, CType(0, Short))
        Me.Shape2.SetIndex(Me._Shape2_1, CType(1, Short))
        '
        'Timer1 : the clock in Label4
        '
        Me.Timer1.Interval = 1000
        Me.Timer1.Enabled = True
        '
        'Sk_FrmCpanel
        '
        Me.ClientSize = New System.Drawing.Size(890, 600)
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Picture2, Me.Picture1})
        Me.Text = "Control Panel"
        CType(Me.mshRecent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRemainingDays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Shape2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
