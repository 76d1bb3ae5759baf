<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmZalveviaPatch
    Inherits System.Windows.Forms.Form
    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblPath = New System.Windows.Forms.Label()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.lblEsch = New System.Windows.Forms.Label()
        Me.txtEsch = New System.Windows.Forms.TextBox()
        Me.lblAutoDate = New System.Windows.Forms.Label()
        Me.txtAutoDate = New System.Windows.Forms.TextBox()
        Me.lblAutoInterval = New System.Windows.Forms.Label()
        Me.txtAutoInterval = New System.Windows.Forms.TextBox()
        Me.chkDate = New System.Windows.Forms.CheckBox()
        Me.chkOpfo = New System.Windows.Forms.CheckBox()
        Me.chkStock = New System.Windows.Forms.CheckBox()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblPath
        '
        Me.lblPath.Location = New System.Drawing.Point(8, 15)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(100, 20)
        Me.lblPath.Text = "Data Path"
        '
        'txtPath
        '
        Me.txtPath.Location = New System.Drawing.Point(110, 12)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(300, 20)
        Me.txtPath.Text = ""
        '
        'cmdBrowse
        '
        Me.cmdBrowse.Location = New System.Drawing.Point(414, 10)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(30, 24)
        Me.cmdBrowse.Text = "..."
        '
        'lblEsch
        '
        Me.lblEsch.Location = New System.Drawing.Point(8, 45)
        Me.lblEsch.Name = "lblEsch"
        Me.lblEsch.Size = New System.Drawing.Size(100, 20)
        Me.lblEsch.Text = "ESCH"
        '
        'txtEsch
        '
        Me.txtEsch.Location = New System.Drawing.Point(110, 42)
        Me.txtEsch.Name = "txtEsch"
        Me.txtEsch.Size = New System.Drawing.Size(120, 20)
        Me.txtEsch.Text = ""
        '
        'lblAutoDate
        '
        Me.lblAutoDate.Location = New System.Drawing.Point(8, 75)
        Me.lblAutoDate.Name = "lblAutoDate"
        Me.lblAutoDate.Size = New System.Drawing.Size(100, 20)
        Me.lblAutoDate.Text = "Auto Date"
        '
        'txtAutoDate
        '
        Me.txtAutoDate.Location = New System.Drawing.Point(110, 72)
        Me.txtAutoDate.Name = "txtAutoDate"
        Me.txtAutoDate.Size = New System.Drawing.Size(120, 20)
        Me.txtAutoDate.Text = ""
        '
        'lblAutoInterval
        '
        Me.lblAutoInterval.Location = New System.Drawing.Point(8, 105)
        Me.lblAutoInterval.Name = "lblAutoInterval"
        Me.lblAutoInterval.Size = New System.Drawing.Size(100, 20)
        Me.lblAutoInterval.Text = "Auto Interval"
        '
        'txtAutoInterval
        '
        Me.txtAutoInterval.Location = New System.Drawing.Point(110, 102)
        Me.txtAutoInterval.Name = "txtAutoInterval"
        Me.txtAutoInterval.Size = New System.Drawing.Size(120, 20)
        Me.txtAutoInterval.Text = ""
        '
        'chkDate
        '
        Me.chkDate.Location = New System.Drawing.Point(110, 132)
        Me.chkDate.Name = "chkDate"
        Me.chkDate.Size = New System.Drawing.Size(100, 20)
        Me.chkDate.Text = "Date"
        '
        'chkOpfo
        '
        Me.chkOpfo.Location = New System.Drawing.Point(220, 132)
        Me.chkOpfo.Name = "chkOpfo"
        Me.chkOpfo.Size = New System.Drawing.Size(100, 20)
        Me.chkOpfo.Text = "OPFO"
        '
        'chkStock
        '
        Me.chkStock.Location = New System.Drawing.Point(330, 132)
        Me.chkStock.Name = "chkStock"
        Me.chkStock.Size = New System.Drawing.Size(100, 20)
        Me.chkStock.Text = "Stock"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(344, 266)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(80, 26)
        Me.cmdSave.Text = "&Save"
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(432, 266)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(80, 26)
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'frmZalveviaPatch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(520, 300)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.chkStock)
        Me.Controls.Add(Me.chkOpfo)
        Me.Controls.Add(Me.chkDate)
        Me.Controls.Add(Me.txtAutoInterval)
        Me.Controls.Add(Me.lblAutoInterval)
        Me.Controls.Add(Me.txtAutoDate)
        Me.Controls.Add(Me.lblAutoDate)
        Me.Controls.Add(Me.txtEsch)
        Me.Controls.Add(Me.lblEsch)
        Me.Controls.Add(Me.cmdBrowse)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.lblPath)
        Me.KeyPreview = True
        Me.Name = "frmZalveviaPatch"
        Me.Text = "Daily Transaction Patch"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents lblEsch As System.Windows.Forms.Label
    Friend WithEvents txtEsch As System.Windows.Forms.TextBox
    Friend WithEvents lblAutoDate As System.Windows.Forms.Label
    Friend WithEvents txtAutoDate As System.Windows.Forms.TextBox
    Friend WithEvents lblAutoInterval As System.Windows.Forms.Label
    Friend WithEvents txtAutoInterval As System.Windows.Forms.TextBox
    Friend WithEvents chkDate As System.Windows.Forms.CheckBox
    Friend WithEvents chkOpfo As System.Windows.Forms.CheckBox
    Friend WithEvents chkStock As System.Windows.Forms.CheckBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
