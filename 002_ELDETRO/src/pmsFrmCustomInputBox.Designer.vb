<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pmsFrmCustomInputBox
    Inherits System.Windows.Forms.Form
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
        txtInputBox1.Text = LastInput1
        txtInputBox2.Text = LastInput2
    End Sub
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Friend WithEvents lbMsgHeader As System.Windows.Forms.Label
    Friend WithEvents lblInfo1 As System.Windows.Forms.Label
    Friend WithEvents lblInfo2 As System.Windows.Forms.Label
    Friend WithEvents pnlInput1 As System.Windows.Forms.Panel
    Friend WithEvents lblInputBoxHeader1 As System.Windows.Forms.Label
    Friend WithEvents txtInputBox1 As System.Windows.Forms.TextBox
    Friend WithEvents pnlInput2 As System.Windows.Forms.Panel
    Friend WithEvents lblInputBoxHeader2 As System.Windows.Forms.Label
    Friend WithEvents txtInputBox2 As System.Windows.Forms.TextBox
    Friend WithEvents lblFocus As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lbMsgHeader = New System.Windows.Forms.Label()
        Me.lblInfo1 = New System.Windows.Forms.Label()
        Me.lblInfo2 = New System.Windows.Forms.Label()
        Me.pnlInput1 = New System.Windows.Forms.Panel()
        Me.lblInputBoxHeader1 = New System.Windows.Forms.Label()
        Me.txtInputBox1 = New System.Windows.Forms.TextBox()
        Me.pnlInput2 = New System.Windows.Forms.Panel()
        Me.lblInputBoxHeader2 = New System.Windows.Forms.Label()
        Me.txtInputBox2 = New System.Windows.Forms.TextBox()
        Me.lblFocus = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.pnlInput1.SuspendLayout()
        Me.pnlInput2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbMsgHeader
        '
        Me.lbMsgHeader.BackColor = System.Drawing.Color.SteelBlue
        Me.lbMsgHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbMsgHeader.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold)
        Me.lbMsgHeader.ForeColor = System.Drawing.Color.White
        Me.lbMsgHeader.Name = "lbMsgHeader"
        Me.lbMsgHeader.Size = New System.Drawing.Size(360, 28)
        Me.lbMsgHeader.Text = "PMS Input Box"
        Me.lbMsgHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInfo1
        '
        Me.lblInfo1.Location = New System.Drawing.Point(10, 34)
        Me.lblInfo1.Name = "lblInfo1"
        Me.lblInfo1.Size = New System.Drawing.Size(340, 20)
        Me.lblInfo1.Visible = False
        '
        'lblInfo2
        '
        Me.lblInfo2.Location = New System.Drawing.Point(10, 56)
        Me.lblInfo2.Name = "lblInfo2"
        Me.lblInfo2.Size = New System.Drawing.Size(340, 32)
        Me.lblInfo2.Visible = False
        '
        'pnlInput1
        '
        Me.pnlInput1.Controls.Add(Me.lblInputBoxHeader1)
        Me.pnlInput1.Controls.Add(Me.txtInputBox1)
        Me.pnlInput1.Location = New System.Drawing.Point(10, 92)
        Me.pnlInput1.Name = "pnlInput1"
        Me.pnlInput1.Size = New System.Drawing.Size(340, 26)
        Me.pnlInput1.Visible = False
        '
        'lblInputBoxHeader1
        '
        Me.lblInputBoxHeader1.Location = New System.Drawing.Point(0, 5)
        Me.lblInputBoxHeader1.Name = "lblInputBoxHeader1"
        Me.lblInputBoxHeader1.Size = New System.Drawing.Size(150, 16)
        '
        'txtInputBox1
        '
        Me.txtInputBox1.Location = New System.Drawing.Point(155, 2)
        Me.txtInputBox1.Name = "txtInputBox1"
        Me.txtInputBox1.Size = New System.Drawing.Size(180, 20)
        '
        'pnlInput2
        '
        Me.pnlInput2.Controls.Add(Me.lblInputBoxHeader2)
        Me.pnlInput2.Controls.Add(Me.txtInputBox2)
        Me.pnlInput2.Location = New System.Drawing.Point(10, 122)
        Me.pnlInput2.Name = "pnlInput2"
        Me.pnlInput2.Size = New System.Drawing.Size(340, 26)
        Me.pnlInput2.Visible = False
        '
        'lblInputBoxHeader2
        '
        Me.lblInputBoxHeader2.Location = New System.Drawing.Point(0, 5)
        Me.lblInputBoxHeader2.Name = "lblInputBoxHeader2"
        Me.lblInputBoxHeader2.Size = New System.Drawing.Size(150, 16)
        '
        'txtInputBox2
        '
        Me.txtInputBox2.Location = New System.Drawing.Point(155, 2)
        Me.txtInputBox2.Name = "txtInputBox2"
        Me.txtInputBox2.Size = New System.Drawing.Size(180, 20)
        '
        'lblFocus
        '
        Me.lblFocus.Location = New System.Drawing.Point(10, 160)
        Me.lblFocus.Name = "lblFocus"
        Me.lblFocus.Size = New System.Drawing.Size(20, 16)
        Me.lblFocus.Visible = False
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(270, 156)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(80, 25)
        Me.btnOk.Text = "OK"
        '
        'pmsFrmCustomInputBox
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(360, 190)
        Me.Controls.Add(Me.lbMsgHeader)
        Me.Controls.Add(Me.lblInfo1)
        Me.Controls.Add(Me.lblInfo2)
        Me.Controls.Add(Me.pnlInput1)
        Me.Controls.Add(Me.pnlInput2)
        Me.Controls.Add(Me.lblFocus)
        Me.Controls.Add(Me.btnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "pmsFrmCustomInputBox"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.pnlInput1.ResumeLayout(False)
        Me.pnlInput1.PerformLayout()
        Me.pnlInput2.ResumeLayout(False)
        Me.pnlInput2.PerformLayout()
        Me.ResumeLayout(False)
    End Sub
End Class
