<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form21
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

    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents cmdAddlInfo As System.Windows.Forms.Button
    Public WithEvents cmdDelete As System.Windows.Forms.Button
    Public WithEvents Combo4 As System.Windows.Forms.ComboBox
    Public WithEvents Combo7 As System.Windows.Forms.ComboBox
    Public WithEvents Combo9 As System.Windows.Forms.ComboBox
    Public WithEvents Combo10 As System.Windows.Forms.ComboBox
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public dtMUnitPurchl As New DataTable
    Public WithEvents Label43 As System.Windows.Forms.Label
    Public WithEvents Label67 As System.Windows.Forms.Label
    Public WithEvents lblpack As System.Windows.Forms.Label
    Public WithEvents lblUnitNo As System.Windows.Forms.Label
    Public WithEvents ListGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents MaskEdBox2 As System.Windows.Forms.MaskedTextBox
    Public WithEvents MSHFlexGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Option1 As System.Windows.Forms.RadioButton
    Public WithEvents Option2 As System.Windows.Forms.RadioButton
    Public WithEvents PmsUCMultiUnit1 As pmsUCMultiUnit
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Text6 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text7 As System.Windows.Forms.TextBox
    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents Text11 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    Public WithEvents Text15 As System.Windows.Forms.TextBox
    Public WithEvents Text16 As System.Windows.Forms.TextBox
    Public WithEvents Text18 As System.Windows.Forms.TextBox
    Public WithEvents Text19 As System.Windows.Forms.TextBox
    Public WithEvents Text20 As System.Windows.Forms.TextBox
    Public WithEvents Text21 As System.Windows.Forms.TextBox
    Public WithEvents Text22 As System.Windows.Forms.TextBox
    Public WithEvents Text23 As System.Windows.Forms.TextBox
    Public WithEvents Text24 As System.Windows.Forms.TextBox
    Public WithEvents Text25 As System.Windows.Forms.TextBox
    Public WithEvents Text26 As System.Windows.Forms.TextBox
    Public WithEvents Text28 As System.Windows.Forms.TextBox
    Public WithEvents Text29 As System.Windows.Forms.TextBox
    Public WithEvents Text33 As System.Windows.Forms.TextBox
    Public WithEvents Text35 As System.Windows.Forms.TextBox
    Public WithEvents Text36 As System.Windows.Forms.TextBox
    Public WithEvents Text37 As System.Windows.Forms.TextBox
    Public WithEvents Text38 As System.Windows.Forms.TextBox
    Public WithEvents Text39 As System.Windows.Forms.TextBox
    Public WithEvents Text41 As System.Windows.Forms.TextBox
    Public WithEvents Text42 As System.Windows.Forms.TextBox
    Public WithEvents Text43 As System.Windows.Forms.TextBox
    Public WithEvents Text44 As System.Windows.Forms.TextBox
    Public WithEvents Text45 As System.Windows.Forms.TextBox
    Public WithEvents Text46 As System.Windows.Forms.TextBox
    Public WithEvents Text47 As System.Windows.Forms.TextBox
    Public WithEvents Text56 As System.Windows.Forms.TextBox
    Public WithEvents Text60 As System.Windows.Forms.TextBox
    Public WithEvents Text61 As System.Windows.Forms.TextBox
    Public WithEvents Text62 As System.Windows.Forms.TextBox
    Public WithEvents Text63 As System.Windows.Forms.TextBox
    Public WithEvents Text64 As System.Windows.Forms.TextBox
    Public WithEvents Text65 As System.Windows.Forms.TextBox
    Public WithEvents Text66 As System.Windows.Forms.TextBox
    Public WithEvents Text67 As System.Windows.Forms.TextBox
    Public WithEvents Text70 As System.Windows.Forms.TextBox
    Public WithEvents Text78 As System.Windows.Forms.TextBox
    Public WithEvents Text79 As System.Windows.Forms.TextBox
    Public WithEvents Text80 As System.Windows.Forms.TextBox
    Public WithEvents Text88 As System.Windows.Forms.TextBox
    Public WithEvents Text89 As System.Windows.Forms.TextBox
    Public WithEvents Text90 As System.Windows.Forms.TextBox
    Public WithEvents Text666 As System.Windows.Forms.TextBox
    Public WithEvents TextPPlan As System.Windows.Forms.TextBox
    Public WithEvents TextPrd As System.Windows.Forms.TextBox
    Public WithEvents txtBatchTo As System.Windows.Forms.TextBox
    Public WithEvents txtBatchTo2 As System.Windows.Forms.TextBox
    Public WithEvents txtMUnitShow As System.Windows.Forms.TextBox
    Public WithEvents txtPcode As System.Windows.Forms.TextBox
    Public WithEvents txtPname As System.Windows.Forms.TextBox
    Public WithEvents txtPrdDisc As System.Windows.Forms.TextBox
    Public WithEvents txtProdPos As System.Windows.Forms.TextBox
    Public WithEvents txtStripBoxLocation As System.Windows.Forms.TextBox
    Public WithEvents _CmbTax_0 As System.Windows.Forms.ComboBox
    Public WithEvents _CmbTax_1 As System.Windows.Forms.ComboBox
    Public WithEvents _Frame1_3 As System.Windows.Forms.GroupBox
    Public WithEvents _Label23_12 As System.Windows.Forms.Label
    Public WithEvents _Label23_14 As System.Windows.Forms.Label
    Public WithEvents _Label23_15 As System.Windows.Forms.Label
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
    Public WithEvents CmbTax As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
    Public WithEvents Frame1 As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
    Public WithEvents Label23 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents txtDiscCommon As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.cmdAddlInfo = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.Combo4 = New System.Windows.Forms.ComboBox()
        Me.Combo7 = New System.Windows.Forms.ComboBox()
        Me.Combo9 = New System.Windows.Forms.ComboBox()
        Me.Combo10 = New System.Windows.Forms.ComboBox()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.lblpack = New System.Windows.Forms.Label()
        Me.lblUnitNo = New System.Windows.Forms.Label()
        Me.ListGrid = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.MaskEdBox2 = New System.Windows.Forms.MaskedTextBox()
        Me.MSHFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Option1 = New System.Windows.Forms.RadioButton()
        Me.Option2 = New System.Windows.Forms.RadioButton()
        Me.PmsUCMultiUnit1 = New pmsUCMultiUnit()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.MaskedTextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text6 = New System.Windows.Forms.MaskedTextBox()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text11 = New System.Windows.Forms.MaskedTextBox()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Text15 = New System.Windows.Forms.TextBox()
        Me.Text16 = New System.Windows.Forms.TextBox()
        Me.Text18 = New System.Windows.Forms.TextBox()
        Me.Text19 = New System.Windows.Forms.TextBox()
        Me.Text20 = New System.Windows.Forms.TextBox()
        Me.Text21 = New System.Windows.Forms.TextBox()
        Me.Text22 = New System.Windows.Forms.TextBox()
        Me.Text23 = New System.Windows.Forms.TextBox()
        Me.Text24 = New System.Windows.Forms.TextBox()
        Me.Text25 = New System.Windows.Forms.TextBox()
        Me.Text26 = New System.Windows.Forms.TextBox()
        Me.Text28 = New System.Windows.Forms.TextBox()
        Me.Text29 = New System.Windows.Forms.TextBox()
        Me.Text33 = New System.Windows.Forms.TextBox()
        Me.Text35 = New System.Windows.Forms.TextBox()
        Me.Text36 = New System.Windows.Forms.TextBox()
        Me.Text37 = New System.Windows.Forms.TextBox()
        Me.Text38 = New System.Windows.Forms.TextBox()
        Me.Text39 = New System.Windows.Forms.TextBox()
        Me.Text41 = New System.Windows.Forms.TextBox()
        Me.Text42 = New System.Windows.Forms.TextBox()
        Me.Text43 = New System.Windows.Forms.TextBox()
        Me.Text44 = New System.Windows.Forms.TextBox()
        Me.Text45 = New System.Windows.Forms.TextBox()
        Me.Text46 = New System.Windows.Forms.TextBox()
        Me.Text47 = New System.Windows.Forms.TextBox()
        Me.Text56 = New System.Windows.Forms.TextBox()
        Me.Text60 = New System.Windows.Forms.TextBox()
        Me.Text61 = New System.Windows.Forms.TextBox()
        Me.Text62 = New System.Windows.Forms.TextBox()
        Me.Text63 = New System.Windows.Forms.TextBox()
        Me.Text64 = New System.Windows.Forms.TextBox()
        Me.Text65 = New System.Windows.Forms.TextBox()
        Me.Text66 = New System.Windows.Forms.TextBox()
        Me.Text67 = New System.Windows.Forms.TextBox()
        Me.Text70 = New System.Windows.Forms.TextBox()
        Me.Text78 = New System.Windows.Forms.TextBox()
        Me.Text79 = New System.Windows.Forms.TextBox()
        Me.Text80 = New System.Windows.Forms.TextBox()
        Me.Text88 = New System.Windows.Forms.TextBox()
        Me.Text89 = New System.Windows.Forms.TextBox()
        Me.Text90 = New System.Windows.Forms.TextBox()
        Me.Text666 = New System.Windows.Forms.TextBox()
        Me.TextPPlan = New System.Windows.Forms.TextBox()
        Me.TextPrd = New System.Windows.Forms.TextBox()
        Me.txtBatchTo = New System.Windows.Forms.TextBox()
        Me.txtBatchTo2 = New System.Windows.Forms.TextBox()
        Me.txtMUnitShow = New System.Windows.Forms.TextBox()
        Me.txtPcode = New System.Windows.Forms.TextBox()
        Me.txtPname = New System.Windows.Forms.TextBox()
        Me.txtPrdDisc = New System.Windows.Forms.TextBox()
        Me.txtProdPos = New System.Windows.Forms.TextBox()
        Me.txtStripBoxLocation = New System.Windows.Forms.TextBox()
        Me._CmbTax_0 = New System.Windows.Forms.ComboBox()
        Me._CmbTax_1 = New System.Windows.Forms.ComboBox()
        Me._Frame1_3 = New System.Windows.Forms.GroupBox()
        Me._Label23_12 = New System.Windows.Forms.Label()
        Me._Label23_14 = New System.Windows.Forms.Label()
        Me._Label23_15 = New System.Windows.Forms.Label()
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
        Me.CmbTax = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
        Me.Frame1 = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me.Label23 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.txtDiscCommon = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        CType(Me.ListGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbTax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDiscCommon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.Check1.Name = "Check1"
        Me.cmdAddlInfo.Name = "cmdAddlInfo"
        Me.cmdDelete.Name = "cmdDelete"
        Me.Combo4.Name = "Combo4"
        Me.Combo7.Name = "Combo7"
        Me.Combo9.Name = "Combo9"
        Me.Combo10.Name = "Combo10"
        Me.Command2.Name = "Command2"
        Me.Command4.Name = "Command4"
        Me.Label43.Name = "Label43"
        Me.Label67.Name = "Label67"
        Me.lblpack.Name = "lblpack"
        Me.lblUnitNo.Name = "lblUnitNo"
        Me.ListGrid.Name = "ListGrid"
        Me.MaskEdBox2.Name = "MaskEdBox2"
        Me.MSHFlexGrid2.Name = "MSHFlexGrid2"
        Me.Option1.Name = "Option1"
        Me.Option2.Name = "Option2"
        Me.PmsUCMultiUnit1.Name = "PmsUCMultiUnit1"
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
        Me.Text15.Name = "Text15"
        Me.Text16.Name = "Text16"
        Me.Text18.Name = "Text18"
        Me.Text19.Name = "Text19"
        Me.Text20.Name = "Text20"
        Me.Text21.Name = "Text21"
        Me.Text22.Name = "Text22"
        Me.Text23.Name = "Text23"
        Me.Text24.Name = "Text24"
        Me.Text25.Name = "Text25"
        Me.Text26.Name = "Text26"
        Me.Text28.Name = "Text28"
        Me.Text29.Name = "Text29"
        Me.Text33.Name = "Text33"
        Me.Text35.Name = "Text35"
        Me.Text36.Name = "Text36"
        Me.Text37.Name = "Text37"
        Me.Text38.Name = "Text38"
        Me.Text39.Name = "Text39"
        Me.Text41.Name = "Text41"
        Me.Text42.Name = "Text42"
        Me.Text43.Name = "Text43"
        Me.Text44.Name = "Text44"
        Me.Text45.Name = "Text45"
        Me.Text46.Name = "Text46"
        Me.Text47.Name = "Text47"
        Me.Text56.Name = "Text56"
        Me.Text60.Name = "Text60"
        Me.Text61.Name = "Text61"
        Me.Text62.Name = "Text62"
        Me.Text63.Name = "Text63"
        Me.Text64.Name = "Text64"
        Me.Text65.Name = "Text65"
        Me.Text66.Name = "Text66"
        Me.Text67.Name = "Text67"
        Me.Text70.Name = "Text70"
        Me.Text78.Name = "Text78"
        Me.Text79.Name = "Text79"
        Me.Text80.Name = "Text80"
        Me.Text88.Name = "Text88"
        Me.Text89.Name = "Text89"
        Me.Text90.Name = "Text90"
        Me.Text666.Name = "Text666"
        Me.TextPPlan.Name = "TextPPlan"
        Me.TextPrd.Name = "TextPrd"
        Me.txtBatchTo.Name = "txtBatchTo"
        Me.txtBatchTo2.Name = "txtBatchTo2"
        Me.txtMUnitShow.Name = "txtMUnitShow"
        Me.txtPcode.Name = "txtPcode"
        Me.txtPname.Name = "txtPname"
        Me.txtPrdDisc.Name = "txtPrdDisc"
        Me.txtProdPos.Name = "txtProdPos"
        Me.txtStripBoxLocation.Name = "txtStripBoxLocation"
        Me._CmbTax_0.Name = "_CmbTax_0"
        Me._CmbTax_1.Name = "_CmbTax_1"
        Me._Frame1_3.Name = "_Frame1_3"
        Me._Label23_12.Name = "_Label23_12"
        Me._Label23_14.Name = "_Label23_14"
        Me._Label23_15.Name = "_Label23_15"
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
        Me.Check1.Text = "Check1"
        Me.cmdAddlInfo.Text = "cmdAddlInfo"
        Me.cmdDelete.Text = "cmdDelete"
        Me.Command2.Text = "Command2"
        Me.Command4.Text = "Command4"
        Me.Option1.Text = "Option1"
        Me.Option2.Text = "Option2"
        Me.PmsUCMultiUnit1.Visible = False
        Me._Frame1_3.Visible = False
        ' Plain layout: the entry controls six to a row, the grids full width below them.
        Dim entry() As System.Windows.Forms.Control = {Me.Check1, Me.cmdAddlInfo, Me.cmdDelete, Me.Combo4, Me.Combo7, Me.Combo9, Me.Combo10, Me.Command2, Me.Command4, Me.Label43, Me.Label67, Me.lblpack, Me.lblUnitNo, Me.MaskEdBox2, Me.Option1, Me.Option2, Me.PmsUCMultiUnit1, Me.Text1, Me.Text2, Me.Text3, Me.Text4, Me.Text5, Me.Text6, Me.Text7, Me.Text8, Me.Text9, Me.Text10, Me.Text11, Me.Text12, Me.Text13, Me.Text14, Me.Text15, Me.Text16, Me.Text18, Me.Text19, Me.Text20, Me.Text21, Me.Text22, Me.Text23, Me.Text24, Me.Text25, Me.Text26, Me.Text28, Me.Text29, Me.Text33, Me.Text35, Me.Text36, Me.Text37, Me.Text38, Me.Text39, Me.Text41, Me.Text42, Me.Text43, Me.Text44, Me.Text45, Me.Text46, Me.Text47, Me.Text56, Me.Text60, Me.Text61, Me.Text62, Me.Text63, Me.Text64, Me.Text65, Me.Text66, Me.Text67, Me.Text70, Me.Text78, Me.Text79, Me.Text80, Me.Text88, Me.Text89, Me.Text90, Me.Text666, Me.TextPPlan, Me.TextPrd, Me.txtBatchTo, Me.txtBatchTo2, Me.txtMUnitShow, Me.txtPcode, Me.txtPname, Me.txtPrdDisc, Me.txtProdPos, Me.txtStripBoxLocation, Me._CmbTax_0, Me._CmbTax_1, Me._Label23_12, Me._Label23_14, Me._Label23_15, Me._txtDiscCommon_0, Me._txtDiscCommon_1, Me._txtDiscCommon_2, Me._txtDiscCommon_3, Me._txtDiscCommon_4, Me._txtDiscCommon_5, Me._txtDiscCommon_6, Me._txtDiscCommon_7, Me._txtDiscCommon_8, Me._txtDiscCommon_9, Me._txtDiscCommon_10, Me._txtDiscCommon_11, Me._txtDiscCommon_12, Me._txtDiscCommon_13, Me._txtDiscCommon_14, Me._txtDiscCommon_15}
        For i As Integer = 0 To entry.Length - 1
            entry(i).SetBounds(8 + (i Mod 6) * 150, 8 + (i \ 6) * 26, 144, 22)
            entry(i).TabIndex = i
        Next
        Me.ListGrid.SetBounds(8, 662, 890, 180)
        Me.ListGrid.TabIndex = 106
        Me.MSHFlexGrid2.SetBounds(8, 848, 890, 180)
        Me.MSHFlexGrid2.TabIndex = 107
        Me.CmbTax.SetIndex(Me._CmbTax_0, CType(0, Short))
        Me.CmbTax.SetIndex(Me._CmbTax_1, CType(1, Short))
        Me.Frame1.SetIndex(Me._Frame1_3, CType(3, Short))
        Me.Label23.SetIndex(Me._Label23_12, CType(12, Short))
        Me.Label23.SetIndex(Me._Label23_14, CType(14, Short))
        Me.Label23.SetIndex(Me._Label23_15, CType(15, Short))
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
        Me.ClientSize = New System.Drawing.Size(910, 1044)
        Me.Controls.AddRange(entry)
        Me.Controls.Add(Me.ListGrid)
        Me.Controls.Add(Me.MSHFlexGrid2)
        Me.Controls.Add(Me._Frame1_3)
        Me.KeyPreview = True
        Me.Name = "Form21"
        Me.Text = "Purchase Challan"
        CType(Me.ListGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbTax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDiscCommon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
