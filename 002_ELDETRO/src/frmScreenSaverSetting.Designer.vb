<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmScreenSaverSetting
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

    Public WithEvents optON As System.Windows.Forms.RadioButton
    Public WithEvents optOFF As System.Windows.Forms.RadioButton
    Public WithEvents chkDateWise As System.Windows.Forms.CheckBox
    Public WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents MaskEdBox2 As System.Windows.Forms.MaskedTextBox
    Public WithEvents chkReligionWise As System.Windows.Forms.CheckBox
    Public WithEvents txtReligion As System.Windows.Forms.TextBox
    Public WithEvents chkStateWise As System.Windows.Forms.CheckBox
    Public WithEvents txtState As System.Windows.Forms.TextBox
    Public WithEvents chkPriority As System.Windows.Forms.CheckBox
    Public WithEvents txtPriorityAll As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtMin1 As System.Windows.Forms.NumericUpDown
    Public WithEvents UpDown1 As System.Windows.Forms.Label
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.optON = New System.Windows.Forms.RadioButton
        Me.optOFF = New System.Windows.Forms.RadioButton
        Me.chkDateWise = New System.Windows.Forms.CheckBox
        Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox
        Me.MaskEdBox2 = New System.Windows.Forms.MaskedTextBox
        Me.chkReligionWise = New System.Windows.Forms.CheckBox
        Me.txtReligion = New System.Windows.Forms.TextBox
        Me.chkStateWise = New System.Windows.Forms.CheckBox
        Me.txtState = New System.Windows.Forms.TextBox
        Me.chkPriority = New System.Windows.Forms.CheckBox
        Me.txtPriorityAll = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtMin1 = New System.Windows.Forms.NumericUpDown
        Me.UpDown1 = New System.Windows.Forms.Label
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        CType(Me.txtMin1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'On / off, the festival filters (dates, religion, state, priority) and the idle minutes
        '
        Me.optON.Text = "Screen Saver On"
        Me.optON.SetBounds(8, 8, 130, 20)
        Me.optOFF.Text = "Off"
        Me.optOFF.SetBounds(150, 8, 60, 20)
        Me.optOFF.Checked = True
        Me.chkDateWise.Text = "Date Wise"
        Me.chkDateWise.SetBounds(8, 38, 110, 20)
        Me.MaskEdBox1.Mask = "##/##/####"
        Me.MaskEdBox1.SetBounds(120, 36, 80, 20)
        Me.MaskEdBox2.Mask = "##/##/####"
        Me.MaskEdBox2.SetBounds(206, 36, 80, 20)
        Me.chkReligionWise.Text = "Religion Wise"
        Me.chkReligionWise.SetBounds(8, 64, 110, 20)
        Me.txtReligion.SetBounds(120, 62, 166, 20)
        Me.txtReligion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.chkStateWise.Text = "State Wise"
        Me.chkStateWise.SetBounds(8, 90, 110, 20)
        Me.txtState.SetBounds(120, 88, 166, 20)
        Me.txtState.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.chkPriority.Text = "Priority"
        Me.chkPriority.SetBounds(8, 116, 110, 20)
        Me.txtPriorityAll.SetBounds(120, 114, 60, 20)
        Me.Label1.Text = "Start After (Minutes)"
        Me.Label1.SetBounds(8, 144, 110, 18)
        Me.txtMin1.SetBounds(120, 142, 60, 20)
        Me.txtMin1.Minimum = 0
        Me.txtMin1.Maximum = 999
        Me.txtMin1.Value = 3
        Me.UpDown1.Visible = False
        Me.Command1.Text = "&Save"
        Me.Command1.SetBounds(120, 172, 80, 26)
        Me.Command2.Text = "E&xit"
        Me.Command2.SetBounds(206, 172, 80, 26)
        '
        'frmScreenSaverSetting
        '
        Me.ClientSize = New System.Drawing.Size(296, 206)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.optON, Me.optOFF, Me.chkDateWise, Me.MaskEdBox1, Me.MaskEdBox2, Me.chkReligionWise, Me.txtReligion, Me.chkStateWise, Me.txtState, Me.chkPriority, Me.txtPriorityAll, Me.Label1, Me.txtMin1, Me.UpDown1, Me.Command1, Me.Command2})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Text = "Screen Saver Setting"
        CType(Me.txtMin1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
