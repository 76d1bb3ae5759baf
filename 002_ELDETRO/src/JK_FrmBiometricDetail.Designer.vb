<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JK_FrmBiometricDetail
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtpcode = New System.Windows.Forms.TextBox()
        Me.txtpname = New System.Windows.Forms.TextBox()
        Me.picFinger = New System.Windows.Forms.PictureBox()
        Me.dgvFinger = New System.Windows.Forms.DataGridView()
        Me.colFinger = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colData = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.btnCapture = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        CType(Me.picFinger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvFinger, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Party"
        '
        'txtpcode
        '
        Me.txtpcode.Location = New System.Drawing.Point(60, 12)
        Me.txtpcode.Name = "txtpcode"
        Me.txtpcode.ReadOnly = True
        Me.txtpcode.Size = New System.Drawing.Size(60, 20)
        Me.txtpcode.TabIndex = 1
        '
        'txtpname
        '
        Me.txtpname.Location = New System.Drawing.Point(126, 12)
        Me.txtpname.Name = "txtpname"
        Me.txtpname.ReadOnly = True
        Me.txtpname.Size = New System.Drawing.Size(300, 20)
        Me.txtpname.TabIndex = 2
        '
        'picFinger
        '
        Me.picFinger.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picFinger.Location = New System.Drawing.Point(12, 42)
        Me.picFinger.Name = "picFinger"
        Me.picFinger.Size = New System.Drawing.Size(180, 220)
        Me.picFinger.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picFinger.TabIndex = 3
        Me.picFinger.TabStop = False
        '
        'dgvFinger
        '
        Me.dgvFinger.AllowUserToDeleteRows = False
        Me.dgvFinger.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFinger.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFinger, Me.colData})
        Me.dgvFinger.Location = New System.Drawing.Point(200, 42)
        Me.dgvFinger.Name = "dgvFinger"
        Me.dgvFinger.ReadOnly = True
        Me.dgvFinger.RowHeadersVisible = False
        Me.dgvFinger.Size = New System.Drawing.Size(226, 220)
        Me.dgvFinger.TabIndex = 4
        '
        'colFinger
        '
        Me.colFinger.HeaderText = "Finger"
        Me.colFinger.Name = "colFinger"
        Me.colFinger.Width = 200
        '
        'colData
        '
        Me.colData.HeaderText = "Data"
        Me.colData.Name = "colData"
        Me.colData.Visible = False
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(12, 268)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(414, 30)
        Me.lblStatus.TabIndex = 5
        '
        'btnCapture
        '
        Me.btnCapture.Location = New System.Drawing.Point(164, 304)
        Me.btnCapture.Name = "btnCapture"
        Me.btnCapture.Size = New System.Drawing.Size(84, 25)
        Me.btnCapture.TabIndex = 6
        Me.btnCapture.Text = "C&apture"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(253, 304)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(84, 25)
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = "&Save"
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(342, 304)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(84, 25)
        Me.btnClose.TabIndex = 8
        Me.btnClose.Text = "&Close"
        '
        'JK_FrmBiometricDetail
        '
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(438, 338)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtpcode)
        Me.Controls.Add(Me.txtpname)
        Me.Controls.Add(Me.picFinger)
        Me.Controls.Add(Me.dgvFinger)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.btnCapture)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "JK_FrmBiometricDetail"
        Me.Text = "Party Fingerprint"
        CType(Me.picFinger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvFinger, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtpcode As System.Windows.Forms.TextBox
    Friend WithEvents txtpname As System.Windows.Forms.TextBox
    Friend WithEvents picFinger As System.Windows.Forms.PictureBox
    Friend WithEvents dgvFinger As System.Windows.Forms.DataGridView
    Friend WithEvents colFinger As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colData As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents btnCapture As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button

End Class
