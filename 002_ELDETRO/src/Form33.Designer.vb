<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form33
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

    Public WithEvents cmdAddlInfo As System.Windows.Forms.Button
    Public WithEvents Combo5 As System.Windows.Forms.ComboBox
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label36 As System.Windows.Forms.Label
    Public WithEvents Label60 As System.Windows.Forms.Label
    Public WithEvents Label61 As System.Windows.Forms.Label
    Public WithEvents Label65 As System.Windows.Forms.Label
    Public WithEvents ListGrid3 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents ListGrid4 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents Text11 As System.Windows.Forms.TextBox
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    Public WithEvents Text18 As System.Windows.Forms.TextBox
    Public WithEvents Text20 As System.Windows.Forms.TextBox
    Public WithEvents Text23 As System.Windows.Forms.TextBox
    Public WithEvents Text27 As System.Windows.Forms.TextBox
    Public WithEvents Text28 As System.Windows.Forms.TextBox
    Public WithEvents Text31 As System.Windows.Forms.TextBox
    Public WithEvents Text32 As System.Windows.Forms.TextBox
    Public WithEvents Text34 As System.Windows.Forms.TextBox
    Public WithEvents Text36 As System.Windows.Forms.TextBox
    Public WithEvents Text37 As System.Windows.Forms.TextBox
    Public WithEvents Text38 As System.Windows.Forms.TextBox
    Public WithEvents Text39 As System.Windows.Forms.TextBox
    Public WithEvents Text40 As System.Windows.Forms.TextBox
    Public WithEvents Text41 As System.Windows.Forms.TextBox
    Public WithEvents Text43 As System.Windows.Forms.TextBox
    Public WithEvents Text44 As System.Windows.Forms.TextBox
    Public WithEvents Text46 As System.Windows.Forms.TextBox
    Public WithEvents Text47 As System.Windows.Forms.TextBox
    Public WithEvents Text52 As System.Windows.Forms.TextBox
    Public WithEvents Text53 As System.Windows.Forms.TextBox
    Public WithEvents Text56 As System.Windows.Forms.TextBox
    Public WithEvents Text57 As System.Windows.Forms.TextBox
    Public WithEvents Text63 As System.Windows.Forms.TextBox
    Public WithEvents Text64 As System.Windows.Forms.TextBox
    Public WithEvents Text65 As System.Windows.Forms.TextBox
    Public WithEvents Text66 As System.Windows.Forms.TextBox
    Public WithEvents Text67 As System.Windows.Forms.TextBox
    Public WithEvents Text70 As System.Windows.Forms.TextBox
    Public WithEvents Text83 As System.Windows.Forms.TextBox
    Public WithEvents TextOrd As System.Windows.Forms.TextBox
    Public WithEvents txtbilllingon As System.Windows.Forms.TextBox
    Public WithEvents txtExAdj As System.Windows.Forms.TextBox
    Public WithEvents txtSalePlan As System.Windows.Forms.TextBox
    Public WithEvents _Frame1_3 As System.Windows.Forms.GroupBox
    Public WithEvents _Label22_8 As System.Windows.Forms.Label
    Public WithEvents _LabelShow_36 As System.Windows.Forms.Label
    Public WithEvents _LabelShow_39 As System.Windows.Forms.Label
    Public WithEvents _txtCommon_5 As System.Windows.Forms.TextBox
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
    Public WithEvents Label22 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents LabelShow As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents txtCommon As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents txtDiscCommon As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cmdAddlInfo = New System.Windows.Forms.Button()
        Me.Combo5 = New System.Windows.Forms.ComboBox()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.ListGrid3 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.ListGrid4 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Text18 = New System.Windows.Forms.TextBox()
        Me.Text20 = New System.Windows.Forms.TextBox()
        Me.Text23 = New System.Windows.Forms.TextBox()
        Me.Text27 = New System.Windows.Forms.TextBox()
        Me.Text28 = New System.Windows.Forms.TextBox()
        Me.Text31 = New System.Windows.Forms.TextBox()
        Me.Text32 = New System.Windows.Forms.TextBox()
        Me.Text34 = New System.Windows.Forms.TextBox()
        Me.Text36 = New System.Windows.Forms.TextBox()
        Me.Text37 = New System.Windows.Forms.TextBox()
        Me.Text38 = New System.Windows.Forms.TextBox()
        Me.Text39 = New System.Windows.Forms.TextBox()
        Me.Text40 = New System.Windows.Forms.TextBox()
        Me.Text41 = New System.Windows.Forms.TextBox()
        Me.Text43 = New System.Windows.Forms.TextBox()
        Me.Text44 = New System.Windows.Forms.TextBox()
        Me.Text46 = New System.Windows.Forms.TextBox()
        Me.Text47 = New System.Windows.Forms.TextBox()
        Me.Text52 = New System.Windows.Forms.TextBox()
        Me.Text53 = New System.Windows.Forms.TextBox()
        Me.Text56 = New System.Windows.Forms.TextBox()
        Me.Text57 = New System.Windows.Forms.TextBox()
        Me.Text63 = New System.Windows.Forms.TextBox()
        Me.Text64 = New System.Windows.Forms.TextBox()
        Me.Text65 = New System.Windows.Forms.TextBox()
        Me.Text66 = New System.Windows.Forms.TextBox()
        Me.Text67 = New System.Windows.Forms.TextBox()
        Me.Text70 = New System.Windows.Forms.TextBox()
        Me.Text83 = New System.Windows.Forms.TextBox()
        Me.TextOrd = New System.Windows.Forms.TextBox()
        Me.txtbilllingon = New System.Windows.Forms.TextBox()
        Me.txtExAdj = New System.Windows.Forms.TextBox()
        Me.txtSalePlan = New System.Windows.Forms.TextBox()
        Me._Frame1_3 = New System.Windows.Forms.GroupBox()
        Me._Label22_8 = New System.Windows.Forms.Label()
        Me._LabelShow_36 = New System.Windows.Forms.Label()
        Me._LabelShow_39 = New System.Windows.Forms.Label()
        Me._txtCommon_5 = New System.Windows.Forms.TextBox()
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
        Me.Label22 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.LabelShow = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.txtCommon = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.txtDiscCommon = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        CType(Me.ListGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ListGrid4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelShow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCommon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDiscCommon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.cmdAddlInfo.Name = "cmdAddlInfo"
        Me.Combo5.Name = "Combo5"
        Me.Command2.Name = "Command2"
        Me.Command4.Name = "Command4"
        Me.Frame2.Name = "Frame2"
        Me.Label7.Name = "Label7"
        Me.Label13.Name = "Label13"
        Me.Label14.Name = "Label14"
        Me.Label15.Name = "Label15"
        Me.Label16.Name = "Label16"
        Me.Label17.Name = "Label17"
        Me.Label18.Name = "Label18"
        Me.Label20.Name = "Label20"
        Me.Label36.Name = "Label36"
        Me.Label60.Name = "Label60"
        Me.Label61.Name = "Label61"
        Me.Label65.Name = "Label65"
        Me.ListGrid3.Name = "ListGrid3"
        Me.ListGrid4.Name = "ListGrid4"
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.Text2.Name = "Text2"
        Me.Text3.Name = "Text3"
        Me.Text4.Name = "Text4"
        Me.Text5.Name = "Text5"
        Me.Text6.Name = "Text6"
        Me.Text8.Name = "Text8"
        Me.Text10.Name = "Text10"
        Me.Text11.Name = "Text11"
        Me.Text12.Name = "Text12"
        Me.Text13.Name = "Text13"
        Me.Text14.Name = "Text14"
        Me.Text18.Name = "Text18"
        Me.Text20.Name = "Text20"
        Me.Text23.Name = "Text23"
        Me.Text27.Name = "Text27"
        Me.Text28.Name = "Text28"
        Me.Text31.Name = "Text31"
        Me.Text32.Name = "Text32"
        Me.Text34.Name = "Text34"
        Me.Text36.Name = "Text36"
        Me.Text37.Name = "Text37"
        Me.Text38.Name = "Text38"
        Me.Text39.Name = "Text39"
        Me.Text40.Name = "Text40"
        Me.Text41.Name = "Text41"
        Me.Text43.Name = "Text43"
        Me.Text44.Name = "Text44"
        Me.Text46.Name = "Text46"
        Me.Text47.Name = "Text47"
        Me.Text52.Name = "Text52"
        Me.Text53.Name = "Text53"
        Me.Text56.Name = "Text56"
        Me.Text57.Name = "Text57"
        Me.Text63.Name = "Text63"
        Me.Text64.Name = "Text64"
        Me.Text65.Name = "Text65"
        Me.Text66.Name = "Text66"
        Me.Text67.Name = "Text67"
        Me.Text70.Name = "Text70"
        Me.Text83.Name = "Text83"
        Me.TextOrd.Name = "TextOrd"
        Me.txtbilllingon.Name = "txtbilllingon"
        Me.txtExAdj.Name = "txtExAdj"
        Me.txtSalePlan.Name = "txtSalePlan"
        Me._Frame1_3.Name = "_Frame1_3"
        Me._Label22_8.Name = "_Label22_8"
        Me._LabelShow_36.Name = "_LabelShow_36"
        Me._LabelShow_39.Name = "_LabelShow_39"
        Me._txtCommon_5.Name = "_txtCommon_5"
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
        Me.cmdAddlInfo.Text = "cmdAddlInfo"
        Me.Command2.Text = "Command2"
        Me.Command4.Text = "Command4"
        Me.Frame2.Visible = False
        Me._Frame1_3.Visible = False
        ' Plain layout: the entry controls six to a row, the grids full width below them.
        Dim entry() As System.Windows.Forms.Control = {Me.cmdAddlInfo, Me.Combo5, Me.Command2, Me.Command4, Me.Label7, Me.Label13, Me.Label14, Me.Label15, Me.Label16, Me.Label17, Me.Label18, Me.Label20, Me.Label36, Me.Label60, Me.Label61, Me.Label65, Me.Text2, Me.Text3, Me.Text4, Me.Text5, Me.Text6, Me.Text8, Me.Text10, Me.Text11, Me.Text12, Me.Text13, Me.Text14, Me.Text18, Me.Text20, Me.Text23, Me.Text27, Me.Text28, Me.Text31, Me.Text32, Me.Text34, Me.Text36, Me.Text37, Me.Text38, Me.Text39, Me.Text40, Me.Text41, Me.Text43, Me.Text44, Me.Text46, Me.Text47, Me.Text52, Me.Text53, Me.Text56, Me.Text57, Me.Text63, Me.Text64, Me.Text65, Me.Text66, Me.Text67, Me.Text70, Me.Text83, Me.TextOrd, Me.txtbilllingon, Me.txtExAdj, Me.txtSalePlan, Me._Label22_8, Me._LabelShow_36, Me._LabelShow_39, Me._txtCommon_5, Me._txtDiscCommon_0, Me._txtDiscCommon_1, Me._txtDiscCommon_2, Me._txtDiscCommon_3, Me._txtDiscCommon_4, Me._txtDiscCommon_5, Me._txtDiscCommon_6, Me._txtDiscCommon_7, Me._txtDiscCommon_8, Me._txtDiscCommon_9, Me._txtDiscCommon_10, Me._txtDiscCommon_11, Me._txtDiscCommon_12, Me._txtDiscCommon_13, Me._txtDiscCommon_14, Me._txtDiscCommon_15}
        For i As Integer = 0 To entry.Length - 1
            entry(i).SetBounds(8 + (i Mod 6) * 150, 8 + (i \ 6) * 26, 144, 22)
            entry(i).TabIndex = i
        Next
        Me.ListGrid3.SetBounds(8, 372, 890, 180)
        Me.ListGrid3.TabIndex = 80
        Me.ListGrid4.SetBounds(8, 558, 890, 180)
        Me.ListGrid4.TabIndex = 81
        Me.MSHFlexGrid1.SetBounds(8, 744, 890, 180)
        Me.MSHFlexGrid1.TabIndex = 82
        Me.Frame1.SetIndex(Me._Frame1_3, CType(3, Short))
        Me.Label22.SetIndex(Me._Label22_8, CType(8, Short))
        Me.LabelShow.SetIndex(Me._LabelShow_36, CType(36, Short))
        Me.LabelShow.SetIndex(Me._LabelShow_39, CType(39, Short))
        Me.txtCommon.SetIndex(Me._txtCommon_5, CType(5, Short))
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
        Me.ClientSize = New System.Drawing.Size(910, 940)
        Me.Controls.AddRange(entry)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.ListGrid3)
        Me.Controls.Add(Me.ListGrid4)
        Me.Controls.Add(Me.MSHFlexGrid1)
        Me.Controls.Add(Me._Frame1_3)
        Me.KeyPreview = True
        Me.Name = "Form33"
        Me.Text = "Quotation"
        CType(Me.ListGrid3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ListGrid4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelShow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCommon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDiscCommon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
