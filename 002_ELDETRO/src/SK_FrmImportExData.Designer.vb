<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SK_FrmImportExData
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
        Me.lblText1 = New System.Windows.Forms.Label()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.lblText11 = New System.Windows.Forms.Label()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.lblText22 = New System.Windows.Forms.Label()
        Me.Text22 = New System.Windows.Forms.TextBox()
        Me.lblText10 = New System.Windows.Forms.Label()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.lblText2 = New System.Windows.Forms.Label()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.lblText5 = New System.Windows.Forms.Label()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.lblText6 = New System.Windows.Forms.Label()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.lblText12 = New System.Windows.Forms.Label()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.lblText13 = New System.Windows.Forms.Label()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.lblText14 = New System.Windows.Forms.Label()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.lblText3 = New System.Windows.Forms.Label()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.lblText4 = New System.Windows.Forms.Label()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.lblText7 = New System.Windows.Forms.Label()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.lblText8 = New System.Windows.Forms.Label()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.lblText9 = New System.Windows.Forms.Label()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Check3 = New System.Windows.Forms.CheckBox()
        Me.lblText19 = New System.Windows.Forms.Label()
        Me.Text19 = New System.Windows.Forms.TextBox()
        Me.lblText20 = New System.Windows.Forms.Label()
        Me.Text20 = New System.Windows.Forms.TextBox()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdImport = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblText1
        '
        Me.lblText1.Location = New System.Drawing.Point(8, 11)
        Me.lblText1.Name = "lblText1"
        Me.lblText1.Size = New System.Drawing.Size(40, 20)
        Me.lblText1.Text = "Sno"
        '
        'Text1
        '
        Me.Text1.Location = New System.Drawing.Point(48, 8)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(60, 20)
        Me.Text1.Text = ""
        '
        'lblText11
        '
        Me.lblText11.Location = New System.Drawing.Point(120, 11)
        Me.lblText11.Name = "lblText11"
        Me.lblText11.Size = New System.Drawing.Size(70, 20)
        Me.lblText11.Text = "Plan Name"
        '
        'Text11
        '
        Me.Text11.Location = New System.Drawing.Point(190, 8)
        Me.Text11.Name = "Text11"
        Me.Text11.Size = New System.Drawing.Size(220, 20)
        Me.Text11.Text = ""
        '
        'lblText22
        '
        Me.lblText22.Location = New System.Drawing.Point(420, 11)
        Me.lblText22.Name = "lblText22"
        Me.lblText22.Size = New System.Drawing.Size(60, 20)
        Me.lblText22.Text = "Plan No"
        '
        'Text22
        '
        Me.Text22.Location = New System.Drawing.Point(480, 8)
        Me.Text22.Name = "Text22"
        Me.Text22.Size = New System.Drawing.Size(60, 20)
        Me.Text22.Text = ""
        '
        'lblText10
        '
        Me.lblText10.Location = New System.Drawing.Point(8, 39)
        Me.lblText10.Name = "lblText10"
        Me.lblText10.Size = New System.Drawing.Size(90, 20)
        Me.lblText10.Text = "Ex. Data Type"
        '
        'Text10
        '
        Me.Text10.Location = New System.Drawing.Point(98, 36)
        Me.Text10.Name = "Text10"
        Me.Text10.Size = New System.Drawing.Size(110, 20)
        Me.Text10.Text = ""
        '
        'lblText2
        '
        Me.lblText2.Location = New System.Drawing.Point(220, 39)
        Me.lblText2.Name = "lblText2"
        Me.lblText2.Size = New System.Drawing.Size(80, 20)
        Me.lblText2.Text = "Import From"
        '
        'Text2
        '
        Me.Text2.Location = New System.Drawing.Point(300, 36)
        Me.Text2.Name = "Text2"
        Me.Text2.Size = New System.Drawing.Size(300, 20)
        Me.Text2.Text = ""
        '
        'lblText5
        '
        Me.lblText5.Location = New System.Drawing.Point(610, 39)
        Me.lblText5.Name = "lblText5"
        Me.lblText5.Size = New System.Drawing.Size(70, 20)
        Me.lblText5.Text = "Ext Table"
        '
        'Text5
        '
        Me.Text5.Location = New System.Drawing.Point(680, 36)
        Me.Text5.Name = "Text5"
        Me.Text5.Size = New System.Drawing.Size(150, 20)
        Me.Text5.Text = ""
        '
        'lblText6
        '
        Me.lblText6.Location = New System.Drawing.Point(8, 67)
        Me.lblText6.Name = "lblText6"
        Me.lblText6.Size = New System.Drawing.Size(90, 20)
        Me.lblText6.Text = "Import To"
        '
        'Text6
        '
        Me.Text6.Location = New System.Drawing.Point(98, 64)
        Me.Text6.Name = "Text6"
        Me.Text6.Size = New System.Drawing.Size(110, 20)
        Me.Text6.Text = ""
        '
        'lblText12
        '
        Me.lblText12.Location = New System.Drawing.Point(220, 67)
        Me.lblText12.Name = "lblText12"
        Me.lblText12.Size = New System.Drawing.Size(80, 20)
        Me.lblText12.Text = "Source Table"
        '
        'Text12
        '
        Me.Text12.Location = New System.Drawing.Point(300, 64)
        Me.Text12.Name = "Text12"
        Me.Text12.Size = New System.Drawing.Size(150, 20)
        Me.Text12.Text = ""
        '
        'Check1
        '
        Me.Check1.Location = New System.Drawing.Point(460, 64)
        Me.Check1.Name = "Check1"
        Me.Check1.Size = New System.Drawing.Size(100, 20)
        Me.Check1.Text = "Auto Start No"
        '
        'lblText13
        '
        Me.lblText13.Location = New System.Drawing.Point(570, 67)
        Me.lblText13.Name = "lblText13"
        Me.lblText13.Size = New System.Drawing.Size(60, 20)
        Me.lblText13.Text = "Start No"
        '
        'Text13
        '
        Me.Text13.Location = New System.Drawing.Point(630, 64)
        Me.Text13.Name = "Text13"
        Me.Text13.Size = New System.Drawing.Size(80, 20)
        Me.Text13.Text = ""
        '
        'lblText14
        '
        Me.lblText14.Location = New System.Drawing.Point(8, 95)
        Me.lblText14.Name = "lblText14"
        Me.lblText14.Size = New System.Drawing.Size(90, 20)
        Me.lblText14.Text = "Tables / Fields"
        '
        'Text14
        '
        Me.Text14.Location = New System.Drawing.Point(98, 92)
        Me.Text14.Name = "Text14"
        Me.Text14.Size = New System.Drawing.Size(790, 44)
        Me.Text14.Text = ""
        Me.Text14.Multiline = True
        Me.Text14.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'lblText3
        '
        Me.lblText3.Location = New System.Drawing.Point(8, 149)
        Me.lblText3.Name = "lblText3"
        Me.lblText3.Size = New System.Drawing.Size(70, 20)
        Me.lblText3.Text = "Target Col"
        '
        'Text3
        '
        Me.Text3.Location = New System.Drawing.Point(78, 146)
        Me.Text3.Name = "Text3"
        Me.Text3.Size = New System.Drawing.Size(100, 20)
        Me.Text3.Text = ""
        '
        'lblText4
        '
        Me.lblText4.Location = New System.Drawing.Point(190, 149)
        Me.lblText4.Name = "lblText4"
        Me.lblText4.Size = New System.Drawing.Size(60, 20)
        Me.lblText4.Text = "Imp Type"
        '
        'Text4
        '
        Me.Text4.Location = New System.Drawing.Point(250, 146)
        Me.Text4.Name = "Text4"
        Me.Text4.Size = New System.Drawing.Size(80, 20)
        Me.Text4.Text = ""
        '
        'lblText7
        '
        Me.lblText7.Location = New System.Drawing.Point(332, 149)
        Me.lblText7.Name = "lblText7"
        Me.lblText7.Size = New System.Drawing.Size(70, 20)
        Me.lblText7.Text = "Source Col"
        '
        'Text7
        '
        Me.Text7.Location = New System.Drawing.Point(402, 146)
        Me.Text7.Name = "Text7"
        Me.Text7.Size = New System.Drawing.Size(100, 20)
        Me.Text7.Text = ""
        '
        'lblText8
        '
        Me.lblText8.Location = New System.Drawing.Point(514, 149)
        Me.lblText8.Name = "lblText8"
        Me.lblText8.Size = New System.Drawing.Size(70, 20)
        Me.lblText8.Text = "Other Table"
        '
        'Text8
        '
        Me.Text8.Location = New System.Drawing.Point(584, 146)
        Me.Text8.Name = "Text8"
        Me.Text8.Size = New System.Drawing.Size(100, 20)
        Me.Text8.Text = ""
        '
        'lblText9
        '
        Me.lblText9.Location = New System.Drawing.Point(8, 177)
        Me.lblText9.Name = "lblText9"
        Me.lblText9.Size = New System.Drawing.Size(90, 20)
        Me.lblText9.Text = "Relation(S=T)"
        '
        'Text9
        '
        Me.Text9.Location = New System.Drawing.Point(98, 174)
        Me.Text9.Name = "Text9"
        Me.Text9.Size = New System.Drawing.Size(140, 20)
        Me.Text9.Text = ""
        '
        'Check3
        '
        Me.Check3.Location = New System.Drawing.Point(250, 174)
        Me.Check3.Name = "Check3"
        Me.Check3.Size = New System.Drawing.Size(70, 20)
        Me.Check3.Text = "No Dupl"
        '
        'lblText19
        '
        Me.lblText19.Location = New System.Drawing.Point(330, 177)
        Me.lblText19.Name = "lblText19"
        Me.lblText19.Size = New System.Drawing.Size(40, 20)
        Me.lblText19.Text = "Add1"
        '
        'Text19
        '
        Me.Text19.Location = New System.Drawing.Point(370, 174)
        Me.Text19.Name = "Text19"
        Me.Text19.Size = New System.Drawing.Size(100, 20)
        Me.Text19.Text = ""
        '
        'lblText20
        '
        Me.lblText20.Location = New System.Drawing.Point(480, 177)
        Me.lblText20.Name = "lblText20"
        Me.lblText20.Size = New System.Drawing.Size(40, 20)
        Me.lblText20.Text = "Add2"
        '
        'Text20
        '
        Me.Text20.Location = New System.Drawing.Point(520, 174)
        Me.Text20.Name = "Text20"
        Me.Text20.Size = New System.Drawing.Size(100, 20)
        Me.Text20.Text = ""
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(640, 172)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(70, 24)
        Me.cmdAdd.Text = "A&dd"
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(8, 204)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(884, 310)
        '
        'Command5
        '
        Me.Command5.Location = New System.Drawing.Point(548, 524)
        Me.Command5.Name = "Command5"
        Me.Command5.Size = New System.Drawing.Size(80, 26)
        Me.Command5.Text = "&Accept"
        Me.Command5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(636, 524)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(80, 26)
        Me.cmdDelete.Text = "&Delete"
        Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'cmdImport
        '
        Me.cmdImport.Location = New System.Drawing.Point(724, 524)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(80, 26)
        Me.cmdImport.Text = "&Import"
        Me.cmdImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(812, 524)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(80, 26)
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'OpenFileDialog1
        '
        '
        'SK_FrmImportExData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 560)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdImport)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.MSHFlexGrid1)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.Text20)
        Me.Controls.Add(Me.lblText20)
        Me.Controls.Add(Me.Text19)
        Me.Controls.Add(Me.lblText19)
        Me.Controls.Add(Me.Check3)
        Me.Controls.Add(Me.Text9)
        Me.Controls.Add(Me.lblText9)
        Me.Controls.Add(Me.Text8)
        Me.Controls.Add(Me.lblText8)
        Me.Controls.Add(Me.Text7)
        Me.Controls.Add(Me.lblText7)
        Me.Controls.Add(Me.Text4)
        Me.Controls.Add(Me.lblText4)
        Me.Controls.Add(Me.Text3)
        Me.Controls.Add(Me.lblText3)
        Me.Controls.Add(Me.Text14)
        Me.Controls.Add(Me.lblText14)
        Me.Controls.Add(Me.Text13)
        Me.Controls.Add(Me.lblText13)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me.Text12)
        Me.Controls.Add(Me.lblText12)
        Me.Controls.Add(Me.Text6)
        Me.Controls.Add(Me.lblText6)
        Me.Controls.Add(Me.Text5)
        Me.Controls.Add(Me.lblText5)
        Me.Controls.Add(Me.Text2)
        Me.Controls.Add(Me.lblText2)
        Me.Controls.Add(Me.Text10)
        Me.Controls.Add(Me.lblText10)
        Me.Controls.Add(Me.Text22)
        Me.Controls.Add(Me.lblText22)
        Me.Controls.Add(Me.Text11)
        Me.Controls.Add(Me.lblText11)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.lblText1)
        Me.KeyPreview = True
        Me.Name = "SK_FrmImportExData"
        Me.Text = "Import External Data"
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblText1 As System.Windows.Forms.Label
    Friend WithEvents Text1 As System.Windows.Forms.TextBox
    Friend WithEvents lblText11 As System.Windows.Forms.Label
    Friend WithEvents Text11 As System.Windows.Forms.TextBox
    Friend WithEvents lblText22 As System.Windows.Forms.Label
    Friend WithEvents Text22 As System.Windows.Forms.TextBox
    Friend WithEvents lblText10 As System.Windows.Forms.Label
    Friend WithEvents Text10 As System.Windows.Forms.TextBox
    Friend WithEvents lblText2 As System.Windows.Forms.Label
    Friend WithEvents Text2 As System.Windows.Forms.TextBox
    Friend WithEvents lblText5 As System.Windows.Forms.Label
    Friend WithEvents Text5 As System.Windows.Forms.TextBox
    Friend WithEvents lblText6 As System.Windows.Forms.Label
    Friend WithEvents Text6 As System.Windows.Forms.TextBox
    Friend WithEvents lblText12 As System.Windows.Forms.Label
    Friend WithEvents Text12 As System.Windows.Forms.TextBox
    Friend WithEvents Check1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblText13 As System.Windows.Forms.Label
    Friend WithEvents Text13 As System.Windows.Forms.TextBox
    Friend WithEvents lblText14 As System.Windows.Forms.Label
    Friend WithEvents Text14 As System.Windows.Forms.TextBox
    Friend WithEvents lblText3 As System.Windows.Forms.Label
    Friend WithEvents Text3 As System.Windows.Forms.TextBox
    Friend WithEvents lblText4 As System.Windows.Forms.Label
    Friend WithEvents Text4 As System.Windows.Forms.TextBox
    Friend WithEvents lblText7 As System.Windows.Forms.Label
    Friend WithEvents Text7 As System.Windows.Forms.TextBox
    Friend WithEvents lblText8 As System.Windows.Forms.Label
    Friend WithEvents Text8 As System.Windows.Forms.TextBox
    Friend WithEvents lblText9 As System.Windows.Forms.Label
    Friend WithEvents Text9 As System.Windows.Forms.TextBox
    Friend WithEvents Check3 As System.Windows.Forms.CheckBox
    Friend WithEvents lblText19 As System.Windows.Forms.Label
    Friend WithEvents Text19 As System.Windows.Forms.TextBox
    Friend WithEvents lblText20 As System.Windows.Forms.Label
    Friend WithEvents Text20 As System.Windows.Forms.TextBox
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Friend WithEvents Command5 As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdImport As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
