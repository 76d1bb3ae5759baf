<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class JK_FrmCustomeMsgBox
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents AutoTimer As System.Windows.Forms.Timer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbMsgHeader As System.Windows.Forms.Label
    Friend WithEvents lbMsgText As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents lbMsgBottomText As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents btPnl1 As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btPnl2 As System.Windows.Forms.Panel
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents btPnl3 As System.Windows.Forms.Panel
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents btPnl4 As System.Windows.Forms.Panel
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents lblFocus As System.Windows.Forms.Label
    Friend WithEvents lblOpr As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.AutoTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbMsgHeader = New System.Windows.Forms.Label()
        Me.lbMsgText = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lbMsgBottomText = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.btPnl1 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btPnl2 = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btPnl3 = New System.Windows.Forms.Panel()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.btPnl4 = New System.Windows.Forms.Panel()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.lblFocus = New System.Windows.Forms.Label()
        Me.lblOpr = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.SuspendLayout()
        '
        'imgList
        '
        Me.imgList.ImageSize = New System.Drawing.Size(32, 32)
        Me.imgList.Images.Add(System.Drawing.SystemIcons.Application)
        Me.imgList.Images.Add(System.Drawing.SystemIcons.Question)
        Me.imgList.Images.Add(System.Drawing.SystemIcons.Information)
        Me.imgList.Images.Add(System.Drawing.SystemIcons.Question)
        Me.imgList.Images.Add(System.Drawing.SystemIcons.Shield)
        Me.imgList.Images.Add(System.Drawing.SystemIcons.Warning)
        Me.imgList.Images.Add(System.Drawing.SystemIcons.Error)
        '
        'AutoTimer
        '
        Me.AutoTimer.Interval = 1000
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lbMsgHeader)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(420, 40)
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 40)
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 40)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbMsgHeader
        '
        Me.lbMsgHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbMsgHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lbMsgHeader.ForeColor = System.Drawing.Color.White
        Me.lbMsgHeader.Name = "lbMsgHeader"
        Me.lbMsgHeader.Text = "PMS Information"
        Me.lbMsgHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbMsgText
        '
        Me.lbMsgText.BackColor = System.Drawing.Color.White
        Me.lbMsgText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbMsgText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.lbMsgText.Name = "lbMsgText"
        Me.lbMsgText.Padding = New System.Windows.Forms.Padding(8)
        Me.lbMsgText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.White
        Me.Panel4.Controls.Add(Me.lbMsgBottomText)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(420, 24)
        Me.Panel4.Visible = False
        '
        'lbMsgBottomText
        '
        Me.lbMsgBottomText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbMsgBottomText.Name = "lbMsgBottomText"
        Me.lbMsgBottomText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Panel10)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(420, 40)
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.btPnl1)
        Me.Panel10.Controls.Add(Me.btPnl2)
        Me.Panel10.Controls.Add(Me.btPnl3)
        Me.Panel10.Controls.Add(Me.btPnl4)
        Me.Panel10.Location = New System.Drawing.Point(0, 0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Padding = New System.Windows.Forms.Padding(40, 6, 0, 6)
        Me.Panel10.Size = New System.Drawing.Size(420, 40)
        '
        'btPnl1
        '
        Me.btPnl1.Controls.Add(Me.Button1)
        Me.btPnl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.btPnl1.Name = "btPnl1"
        Me.btPnl1.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.btPnl1.Size = New System.Drawing.Size(85, 28)
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button1.Name = "Button1"
        Me.Button1.TabIndex = 4
        '
        'btPnl2
        '
        Me.btPnl2.Controls.Add(Me.Button2)
        Me.btPnl2.Dock = System.Windows.Forms.DockStyle.Left
        Me.btPnl2.Name = "btPnl2"
        Me.btPnl2.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.btPnl2.Size = New System.Drawing.Size(85, 28)
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button2.Name = "Button2"
        Me.Button2.TabIndex = 3
        '
        'btPnl3
        '
        Me.btPnl3.Controls.Add(Me.Button3)
        Me.btPnl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.btPnl3.Name = "btPnl3"
        Me.btPnl3.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.btPnl3.Size = New System.Drawing.Size(85, 28)
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.SystemColors.Control
        Me.Button3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button3.Name = "Button3"
        Me.Button3.TabIndex = 2
        '
        'btPnl4
        '
        Me.btPnl4.Controls.Add(Me.Button4)
        Me.btPnl4.Dock = System.Windows.Forms.DockStyle.Left
        Me.btPnl4.Name = "btPnl4"
        Me.btPnl4.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.btPnl4.Size = New System.Drawing.Size(85, 28)
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.SystemColors.Control
        Me.Button4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button4.Name = "Button4"
        Me.Button4.TabIndex = 1
        '
        'lblFocus
        '
        Me.lblFocus.Name = "lblFocus"
        Me.lblFocus.Text = "1"
        Me.lblFocus.Visible = False
        '
        'lblOpr
        '
        Me.lblOpr.Name = "lblOpr"
        Me.lblOpr.Text = "0"
        Me.lblOpr.Visible = False
        '
        'JK_FrmCustomeMsgBox
        '
        Me.BackColor = System.Drawing.Color.FromArgb(18, 62, 122)
        Me.ClientSize = New System.Drawing.Size(420, 190)
        Me.Controls.Add(Me.lbMsgText)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblFocus)
        Me.Controls.Add(Me.lblOpr)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "JK_FrmCustomeMsgBox"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
End Class
