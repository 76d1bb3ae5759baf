<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form1300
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

    Public WithEvents btnAllSupp As System.Windows.Forms.Button
    Public WithEvents btnSelectSupp As System.Windows.Forms.Button
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents Check3 As System.Windows.Forms.CheckBox
    Public WithEvents cmdAddlInfo As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Label42 As System.Windows.Forms.Label
    Public WithEvents Label43 As System.Windows.Forms.Label
    Public WithEvents Label47 As System.Windows.Forms.Label
    Public WithEvents Label49 As System.Windows.Forms.Label
    Public WithEvents Label50 As System.Windows.Forms.Label
    Public WithEvents LabelAdj As System.Windows.Forms.Label
    Public WithEvents ListGrid3 As System.Windows.Forms.DataGridView
    Public WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents MSHFlexGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Sk_AdjustGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents Text7 As System.Windows.Forms.TextBox
    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents Text11 As System.Windows.Forms.TextBox
    Public WithEvents Text12 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    Public WithEvents Text16 As System.Windows.Forms.TextBox
    Public WithEvents Text17 As System.Windows.Forms.TextBox
    Public WithEvents Text18 As System.Windows.Forms.TextBox
    Public WithEvents Text19 As System.Windows.Forms.TextBox
    Public WithEvents Text20 As System.Windows.Forms.TextBox
    Public WithEvents Text21 As System.Windows.Forms.TextBox
    Public WithEvents Text22 As System.Windows.Forms.TextBox
    Public WithEvents Text23 As System.Windows.Forms.TextBox
    Public WithEvents Text24 As System.Windows.Forms.TextBox
    Public WithEvents Text25 As System.Windows.Forms.TextBox
    Public WithEvents Text26 As System.Windows.Forms.TextBox
    Public WithEvents Text29 As System.Windows.Forms.TextBox
    Public WithEvents Text30 As System.Windows.Forms.TextBox
    Public WithEvents Text31 As System.Windows.Forms.TextBox
    Public WithEvents Text32 As System.Windows.Forms.TextBox
    Public WithEvents Text33 As System.Windows.Forms.TextBox
    Public WithEvents Text35 As System.Windows.Forms.TextBox
    Public WithEvents Text36 As System.Windows.Forms.TextBox
    Public WithEvents Text37 As System.Windows.Forms.TextBox
    Public WithEvents Text38 As System.Windows.Forms.TextBox
    Public WithEvents Text39 As System.Windows.Forms.TextBox
    Public WithEvents Text40 As System.Windows.Forms.TextBox
    Public WithEvents Text43 As System.Windows.Forms.TextBox
    Public WithEvents Text48 As System.Windows.Forms.TextBox
    Public WithEvents Text49 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text50 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text55 As System.Windows.Forms.TextBox
    Public WithEvents Text78 As System.Windows.Forms.TextBox
    Public WithEvents txtNetrate As System.Windows.Forms.TextBox
    Public WithEvents txtPrdDisc As System.Windows.Forms.TextBox
    Public WithEvents txtProdpos As System.Windows.Forms.TextBox
    Public WithEvents txtreasonofreturn As System.Windows.Forms.TextBox
    Public WithEvents txtSalerate As System.Windows.Forms.TextBox
    Public WithEvents _Frame1_3 As System.Windows.Forms.GroupBox
    Public WithEvents _txtDiscCommon_0 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_1 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_2 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_3 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_4 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_5 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_6 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_7 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_8 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_9 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_10 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_11 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_12 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_13 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_14 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_15 As System.Windows.Forms.TextBox
    Public WithEvents Frame1 As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
    Public WithEvents txtDiscCommon As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnAllSupp = New System.Windows.Forms.Button()
        Me.btnSelectSupp = New System.Windows.Forms.Button()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Check3 = New System.Windows.Forms.CheckBox()
        Me.cmdAddlInfo = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.LabelAdj = New System.Windows.Forms.Label()
        Me.ListGrid3 = New System.Windows.Forms.DataGridView()
        Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox()
        Me.MSHFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Sk_AdjustGrid = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Text12 = New System.Windows.Forms.MaskedTextBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Text16 = New System.Windows.Forms.TextBox()
        Me.Text17 = New System.Windows.Forms.TextBox()
        Me.Text18 = New System.Windows.Forms.TextBox()
        Me.Text19 = New System.Windows.Forms.TextBox()
        Me.Text20 = New System.Windows.Forms.TextBox()
        Me.Text21 = New System.Windows.Forms.TextBox()
        Me.Text22 = New System.Windows.Forms.TextBox()
        Me.Text23 = New System.Windows.Forms.TextBox()
        Me.Text24 = New System.Windows.Forms.TextBox()
        Me.Text25 = New System.Windows.Forms.TextBox()
        Me.Text26 = New System.Windows.Forms.TextBox()
        Me.Text29 = New System.Windows.Forms.TextBox()
        Me.Text30 = New System.Windows.Forms.TextBox()
        Me.Text31 = New System.Windows.Forms.TextBox()
        Me.Text32 = New System.Windows.Forms.TextBox()
        Me.Text33 = New System.Windows.Forms.TextBox()
        Me.Text35 = New System.Windows.Forms.TextBox()
        Me.Text36 = New System.Windows.Forms.TextBox()
        Me.Text37 = New System.Windows.Forms.TextBox()
        Me.Text38 = New System.Windows.Forms.TextBox()
        Me.Text39 = New System.Windows.Forms.TextBox()
        Me.Text40 = New System.Windows.Forms.TextBox()
        Me.Text43 = New System.Windows.Forms.TextBox()
        Me.Text48 = New System.Windows.Forms.TextBox()
        Me.Text49 = New System.Windows.Forms.MaskedTextBox()
        Me.Text50 = New System.Windows.Forms.MaskedTextBox()
        Me.Text55 = New System.Windows.Forms.TextBox()
        Me.Text78 = New System.Windows.Forms.TextBox()
        Me.txtNetrate = New System.Windows.Forms.TextBox()
        Me.txtPrdDisc = New System.Windows.Forms.TextBox()
        Me.txtProdpos = New System.Windows.Forms.TextBox()
        Me.txtreasonofreturn = New System.Windows.Forms.TextBox()
        Me.txtSalerate = New System.Windows.Forms.TextBox()
        Me._Frame1_3 = New System.Windows.Forms.GroupBox()
        Me._txtDiscCommon_0 = New System.Windows.Forms.TextBox()
        Me._txtDiscCommon_1 = New System.Windows.Forms.TextBox()
        Me._txtDiscCommon_2 = New System.Windows.Forms.TextBox()
        Me._txtDiscCommon_3 = New System.Windows.Forms.TextBox()
        Me._txtDiscCommon_4 = New System.Windows.Forms.TextBox()
        Me._txtDiscCommon_5 = New System.Windows.Forms.TextBox()
        Me._txtDiscCommon_6 = New System.Windows.Forms.TextBox()
        Me._txtDiscCommon_7 = New System.Windows.Forms.TextBox()
        Me._txtDiscCommon_8 = New System.Windows.Forms.TextBox()
        Me._txtDiscCommon_9 = New System.Windows.Forms.TextBox()
        Me._txtDiscCommon_10 = New System.Windows.Forms.TextBox()
        Me._txtDiscCommon_11 = New System.Windows.Forms.TextBox()
        Me._txtDiscCommon_12 = New System.Windows.Forms.TextBox()
        Me._txtDiscCommon_13 = New System.Windows.Forms.TextBox()
        Me._txtDiscCommon_14 = New System.Windows.Forms.TextBox()
        Me._txtDiscCommon_15 = New System.Windows.Forms.TextBox()
        Me.Frame1 = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me.txtDiscCommon = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        CType(Me.ListGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Sk_AdjustGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDiscCommon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.btnAllSupp.Name = "btnAllSupp"
        Me.btnSelectSupp.Name = "btnSelectSupp"
        Me.Check1.Name = "Check1"
        Me.Check3.Name = "Check3"
        Me.cmdAddlInfo.Name = "cmdAddlInfo"
        Me.Command2.Name = "Command2"
        Me.Command4.Name = "Command4"
        Me.Label42.Name = "Label42"
        Me.Label43.Name = "Label43"
        Me.Label47.Name = "Label47"
        Me.Label49.Name = "Label49"
        Me.Label50.Name = "Label50"
        Me.LabelAdj.Name = "LabelAdj"
        Me.ListGrid3.Name = "ListGrid3"
        Me.MaskEdBox1.Name = "MaskEdBox1"
        Me.MSHFlexGrid2.Name = "MSHFlexGrid2"
        Me.Sk_AdjustGrid.Name = "Sk_AdjustGrid"
        Me.Text1.Name = "Text1"
        Me.Text2.Name = "Text2"
        Me.Text3.Name = "Text3"
        Me.Text4.Name = "Text4"
        Me.Text5.Name = "Text5"
        Me.Text6.Name = "Text6"
        Me.Text7.Name = "Text7"
        Me.Text8.Name = "Text8"
        Me.Text9.Name = "Text9"
        Me.Text10.Name = "Text10"
        Me.Text11.Name = "Text11"
        Me.Text12.Name = "Text12"
        Me.Text13.Name = "Text13"
        Me.Text14.Name = "Text14"
        Me.Text16.Name = "Text16"
        Me.Text17.Name = "Text17"
        Me.Text18.Name = "Text18"
        Me.Text19.Name = "Text19"
        Me.Text20.Name = "Text20"
        Me.Text21.Name = "Text21"
        Me.Text22.Name = "Text22"
        Me.Text23.Name = "Text23"
        Me.Text24.Name = "Text24"
        Me.Text25.Name = "Text25"
        Me.Text26.Name = "Text26"
        Me.Text29.Name = "Text29"
        Me.Text30.Name = "Text30"
        Me.Text31.Name = "Text31"
        Me.Text32.Name = "Text32"
        Me.Text33.Name = "Text33"
        Me.Text35.Name = "Text35"
        Me.Text36.Name = "Text36"
        Me.Text37.Name = "Text37"
        Me.Text38.Name = "Text38"
        Me.Text39.Name = "Text39"
        Me.Text40.Name = "Text40"
        Me.Text43.Name = "Text43"
        Me.Text48.Name = "Text48"
        Me.Text49.Name = "Text49"
        Me.Text50.Name = "Text50"
        Me.Text55.Name = "Text55"
        Me.Text78.Name = "Text78"
        Me.txtNetrate.Name = "txtNetrate"
        Me.txtPrdDisc.Name = "txtPrdDisc"
        Me.txtProdpos.Name = "txtProdpos"
        Me.txtreasonofreturn.Name = "txtreasonofreturn"
        Me.txtSalerate.Name = "txtSalerate"
        Me._Frame1_3.Name = "_Frame1_3"
        Me._txtDiscCommon_0.Name = "_txtDiscCommon_0"
        Me._txtDiscCommon_1.Name = "_txtDiscCommon_1"
        Me._txtDiscCommon_2.Name = "_txtDiscCommon_2"
        Me._txtDiscCommon_3.Name = "_txtDiscCommon_3"
        Me._txtDiscCommon_4.Name = "_txtDiscCommon_4"
        Me._txtDiscCommon_5.Name = "_txtDiscCommon_5"
        Me._txtDiscCommon_6.Name = "_txtDiscCommon_6"
        Me._txtDiscCommon_7.Name = "_txtDiscCommon_7"
        Me._txtDiscCommon_8.Name = "_txtDiscCommon_8"
        Me._txtDiscCommon_9.Name = "_txtDiscCommon_9"
        Me._txtDiscCommon_10.Name = "_txtDiscCommon_10"
        Me._txtDiscCommon_11.Name = "_txtDiscCommon_11"
        Me._txtDiscCommon_12.Name = "_txtDiscCommon_12"
        Me._txtDiscCommon_13.Name = "_txtDiscCommon_13"
        Me._txtDiscCommon_14.Name = "_txtDiscCommon_14"
        Me._txtDiscCommon_15.Name = "_txtDiscCommon_15"
        Me.btnAllSupp.Text = "btnAllSupp"
        Me.btnSelectSupp.Text = "btnSelectSupp"
        Me.Check1.Text = "Check1"
        Me.Check3.Text = "Check3"
        Me.cmdAddlInfo.Text = "cmdAddlInfo"
        Me.Command2.Text = "Command2"
        Me.Command4.Text = "Command4"
        Me._Frame1_3.Visible = False
        ' Plain layout: the entry controls six to a row, the grids full width below them.
        Dim entry() As System.Windows.Forms.Control = {Me.btnAllSupp, Me.btnSelectSupp, Me.Check1, Me.Check3, Me.cmdAddlInfo, Me.Command2, Me.Command4, Me.Label42, Me.Label43, Me.Label47, Me.Label49, Me.Label50, Me.LabelAdj, Me.MaskEdBox1, Me.Text1, Me.Text2, Me.Text3, Me.Text4, Me.Text5, Me.Text6, Me.Text7, Me.Text8, Me.Text9, Me.Text10, Me.Text11, Me.Text12, Me.Text13, Me.Text14, Me.Text16, Me.Text17, Me.Text18, Me.Text19, Me.Text20, Me.Text21, Me.Text22, Me.Text23, Me.Text24, Me.Text25, Me.Text26, Me.Text29, Me.Text30, Me.Text31, Me.Text32, Me.Text33, Me.Text35, Me.Text36, Me.Text37, Me.Text38, Me.Text39, Me.Text40, Me.Text43, Me.Text48, Me.Text49, Me.Text50, Me.Text55, Me.Text78, Me.txtNetrate, Me.txtPrdDisc, Me.txtProdpos, Me.txtreasonofreturn, Me.txtSalerate, Me._txtDiscCommon_0, Me._txtDiscCommon_1, Me._txtDiscCommon_2, Me._txtDiscCommon_3, Me._txtDiscCommon_4, Me._txtDiscCommon_5, Me._txtDiscCommon_6, Me._txtDiscCommon_7, Me._txtDiscCommon_8, Me._txtDiscCommon_9, Me._txtDiscCommon_10, Me._txtDiscCommon_11, Me._txtDiscCommon_12, Me._txtDiscCommon_13, Me._txtDiscCommon_14, Me._txtDiscCommon_15}
        For i As Integer = 0 To entry.Length - 1
            entry(i).SetBounds(8 + (i Mod 6) * 150, 8 + (i \ 6) * 26, 144, 22)
            entry(i).TabIndex = i
        Next
        Me.ListGrid3.SetBounds(8, 346, 890, 180)
        Me.ListGrid3.TabIndex = 77
        Me.ListGrid3.ColumnCount = 40
        ' The code adds the lines itself and fills the last row after each Rows.Add (DebitEditRead).
        Me.ListGrid3.AllowUserToAddRows = False
        Me.MSHFlexGrid2.SetBounds(8, 532, 890, 180)
        Me.MSHFlexGrid2.TabIndex = 78
        Me.Sk_AdjustGrid.SetBounds(8, 718, 890, 180)
        Me.Sk_AdjustGrid.TabIndex = 79
        Me.Frame1.SetIndex(Me._Frame1_3, CType(3, Short))
        Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_0, CType(0, Short))
        Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_1, CType(1, Short))
        Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_2, CType(2, Short))
        Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_3, CType(3, Short))
        Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_4, CType(4, Short))
        Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_5, CType(5, Short))
        Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_6, CType(6, Short))
        Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_7, CType(7, Short))
        Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_8, CType(8, Short))
        Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_9, CType(9, Short))
        Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_10, CType(10, Short))
        Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_11, CType(11, Short))
        Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_12, CType(12, Short))
        Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_13, CType(13, Short))
        Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_14, CType(14, Short))
        Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_15, CType(15, Short))
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(910, 914)
        Me.Controls.AddRange(entry)
        Me.Controls.Add(Me.ListGrid3)
        Me.Controls.Add(Me.MSHFlexGrid2)
        Me.Controls.Add(Me.Sk_AdjustGrid)
        Me.Controls.Add(Me._Frame1_3)
        Me.KeyPreview = True
        Me.Name = "Form1300"
        Me.Text = "Debit Note"
        CType(Me.ListGrid3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Sk_AdjustGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDiscCommon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
