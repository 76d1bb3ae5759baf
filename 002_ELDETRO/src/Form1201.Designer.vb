<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form1201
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
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
    Public WithEvents cmdAddlInfo As System.Windows.Forms.Button
    Public WithEvents Combo8 As System.Windows.Forms.ComboBox
    Public WithEvents Combo11 As System.Windows.Forms.ComboBox
    Public WithEvents Combo13 As System.Windows.Forms.ComboBox
    Public WithEvents Combo15 As System.Windows.Forms.ComboBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents Grid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents LabelAdj As System.Windows.Forms.Label
    Public WithEvents lblPack As System.Windows.Forms.Label
    Public WithEvents lblQtyDesc As System.Windows.Forms.Label
    Public WithEvents lblUnitf5 As System.Windows.Forms.Label
    Public WithEvents lblUnitNo As System.Windows.Forms.Label
    Public WithEvents List26 As System.Windows.Forms.ListBox
    Public WithEvents List27 As System.Windows.Forms.ListBox
    Public WithEvents ListGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents MaskEdBox2 As System.Windows.Forms.MaskedTextBox
    Public WithEvents MSHFlexItemList As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Option1 As System.Windows.Forms.RadioButton
    Public WithEvents Option2 As System.Windows.Forms.RadioButton
    Public WithEvents PmsUCMultiUnit1 As pmsUCMultiUnit
    Public WithEvents PmsUCMultiUnit2 As pmsUCMultiUnit
    Public WithEvents Sk_AdjustGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents Text11 As System.Windows.Forms.TextBox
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
    Public WithEvents Text40 As System.Windows.Forms.TextBox
    Public WithEvents Text41 As System.Windows.Forms.TextBox
    Public WithEvents Text42 As System.Windows.Forms.TextBox
    Public WithEvents Text43 As System.Windows.Forms.TextBox
    Public WithEvents Text44 As System.Windows.Forms.TextBox
    Public WithEvents Text45 As System.Windows.Forms.TextBox
    Public WithEvents Text46 As System.Windows.Forms.TextBox
    Public WithEvents Text47 As System.Windows.Forms.TextBox
    Public WithEvents Text48 As System.Windows.Forms.TextBox
    Public WithEvents Text49 As System.Windows.Forms.TextBox
    Public WithEvents Text51 As System.Windows.Forms.TextBox
    Public WithEvents Text52 As System.Windows.Forms.TextBox
    Public WithEvents Text53 As System.Windows.Forms.TextBox
    Public WithEvents Text54 As System.Windows.Forms.TextBox
    Public WithEvents Text63 As System.Windows.Forms.TextBox
    Public WithEvents Text66 As System.Windows.Forms.TextBox
    Public WithEvents Text67 As System.Windows.Forms.TextBox
    Public WithEvents Text68 As System.Windows.Forms.TextBox
    Public WithEvents Text69 As System.Windows.Forms.TextBox
    Public WithEvents Text70 As System.Windows.Forms.TextBox
    Public WithEvents Text71 As System.Windows.Forms.TextBox
    Public WithEvents Text72 As System.Windows.Forms.TextBox
    Public WithEvents Text73 As System.Windows.Forms.TextBox
    Public WithEvents Text74 As System.Windows.Forms.TextBox
    Public WithEvents Text75 As System.Windows.Forms.TextBox
    Public WithEvents Text76 As System.Windows.Forms.TextBox
    Public WithEvents Text77 As System.Windows.Forms.TextBox
    Public WithEvents Text78 As System.Windows.Forms.TextBox
    Public WithEvents Text79 As System.Windows.Forms.TextBox
    Public WithEvents Text81 As System.Windows.Forms.TextBox
    Public WithEvents Text82 As System.Windows.Forms.TextBox
    Public WithEvents Text83 As System.Windows.Forms.TextBox
    Public WithEvents Text84 As System.Windows.Forms.TextBox
    Public WithEvents Text85 As System.Windows.Forms.TextBox
    Public WithEvents Text88 As System.Windows.Forms.TextBox
    Public WithEvents Text89 As System.Windows.Forms.TextBox
    Public WithEvents Text90 As System.Windows.Forms.TextBox
    Public WithEvents Text95 As System.Windows.Forms.TextBox
    Public WithEvents Text96 As System.Windows.Forms.TextBox
    Public WithEvents Text188 As System.Windows.Forms.TextBox
    Public WithEvents Text222 As System.Windows.Forms.TextBox
    Public WithEvents Text223 As System.Windows.Forms.TextBox
    Public WithEvents Text666 As System.Windows.Forms.TextBox
    Public WithEvents TextOrd As System.Windows.Forms.TextBox
    Public WithEvents TextPPlan As System.Windows.Forms.TextBox
    Public WithEvents TextPrd As System.Windows.Forms.TextBox
    Public WithEvents TextPType As System.Windows.Forms.TextBox
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents txtBatchTo As System.Windows.Forms.TextBox
    Public WithEvents txtCstSuff As System.Windows.Forms.TextBox
    Public WithEvents txtDisOn As System.Windows.Forms.TextBox
    Public WithEvents txtExcise As System.Windows.Forms.TextBox
    Public WithEvents txtExciseAmt As System.Windows.Forms.TextBox
    Public WithEvents txtFalseScheme As System.Windows.Forms.TextBox
    Public WithEvents txtKmas As System.Windows.Forms.TextBox
    Public WithEvents txtKOT As System.Windows.Forms.TextBox
    Public WithEvents txtKOTAmt As System.Windows.Forms.TextBox
    Public WithEvents txtlessExForDisc As System.Windows.Forms.TextBox
    Public WithEvents txtOrgMrp As System.Windows.Forms.TextBox
    Public WithEvents txtPrdDisc As System.Windows.Forms.TextBox
    Public WithEvents txtProdPack As System.Windows.Forms.TextBox
    Public WithEvents txtProdPos As System.Windows.Forms.TextBox
    Public WithEvents txtProdPosReturn As System.Windows.Forms.TextBox
    Public WithEvents txtStripBoxLocation As System.Windows.Forms.TextBox
    Public WithEvents txtTinCode As System.Windows.Forms.TextBox
    Public WithEvents _CmbTax_0 As System.Windows.Forms.ComboBox
    Public WithEvents _CmbTax_1 As System.Windows.Forms.ComboBox
    Public WithEvents _Frame1_3 As System.Windows.Forms.GroupBox
    Public WithEvents _Label23_16 As System.Windows.Forms.Label
    Public WithEvents _Label23_17 As System.Windows.Forms.Label
    Public WithEvents _LabelShow_39 As System.Windows.Forms.Label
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
    Public WithEvents LabelShow As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents txtDiscCommon As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.cmdAddlInfo = New System.Windows.Forms.Button()
        Me.Combo8 = New System.Windows.Forms.ComboBox()
        Me.Combo11 = New System.Windows.Forms.ComboBox()
        Me.Combo13 = New System.Windows.Forms.ComboBox()
        Me.Combo15 = New System.Windows.Forms.ComboBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Grid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.LabelAdj = New System.Windows.Forms.Label()
        Me.lblPack = New System.Windows.Forms.Label()
        Me.lblQtyDesc = New System.Windows.Forms.Label()
        Me.lblUnitf5 = New System.Windows.Forms.Label()
        Me.lblUnitNo = New System.Windows.Forms.Label()
        Me.List26 = New System.Windows.Forms.ListBox()
        Me.List27 = New System.Windows.Forms.ListBox()
        Me.ListGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskEdBox2 = New System.Windows.Forms.MaskedTextBox()
        Me.MSHFlexItemList = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Option1 = New System.Windows.Forms.RadioButton()
        Me.Option2 = New System.Windows.Forms.RadioButton()
        Me.PmsUCMultiUnit1 = New pmsUCMultiUnit()
        Me.PmsUCMultiUnit2 = New pmsUCMultiUnit()
        Me.Sk_AdjustGrid = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.MaskedTextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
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
        Me.Text40 = New System.Windows.Forms.TextBox()
        Me.Text41 = New System.Windows.Forms.TextBox()
        Me.Text42 = New System.Windows.Forms.TextBox()
        Me.Text43 = New System.Windows.Forms.TextBox()
        Me.Text44 = New System.Windows.Forms.TextBox()
        Me.Text45 = New System.Windows.Forms.TextBox()
        Me.Text46 = New System.Windows.Forms.TextBox()
        Me.Text47 = New System.Windows.Forms.TextBox()
        Me.Text48 = New System.Windows.Forms.TextBox()
        Me.Text49 = New System.Windows.Forms.TextBox()
        Me.Text51 = New System.Windows.Forms.TextBox()
        Me.Text52 = New System.Windows.Forms.TextBox()
        Me.Text53 = New System.Windows.Forms.TextBox()
        Me.Text54 = New System.Windows.Forms.TextBox()
        Me.Text63 = New System.Windows.Forms.TextBox()
        Me.Text66 = New System.Windows.Forms.TextBox()
        Me.Text67 = New System.Windows.Forms.TextBox()
        Me.Text68 = New System.Windows.Forms.TextBox()
        Me.Text69 = New System.Windows.Forms.TextBox()
        Me.Text70 = New System.Windows.Forms.TextBox()
        Me.Text71 = New System.Windows.Forms.TextBox()
        Me.Text72 = New System.Windows.Forms.TextBox()
        Me.Text73 = New System.Windows.Forms.TextBox()
        Me.Text74 = New System.Windows.Forms.TextBox()
        Me.Text75 = New System.Windows.Forms.TextBox()
        Me.Text76 = New System.Windows.Forms.TextBox()
        Me.Text77 = New System.Windows.Forms.TextBox()
        Me.Text78 = New System.Windows.Forms.TextBox()
        Me.Text79 = New System.Windows.Forms.TextBox()
        Me.Text81 = New System.Windows.Forms.TextBox()
        Me.Text82 = New System.Windows.Forms.TextBox()
        Me.Text83 = New System.Windows.Forms.TextBox()
        Me.Text84 = New System.Windows.Forms.TextBox()
        Me.Text85 = New System.Windows.Forms.TextBox()
        Me.Text88 = New System.Windows.Forms.TextBox()
        Me.Text89 = New System.Windows.Forms.TextBox()
        Me.Text90 = New System.Windows.Forms.TextBox()
        Me.Text95 = New System.Windows.Forms.TextBox()
        Me.Text96 = New System.Windows.Forms.TextBox()
        Me.Text188 = New System.Windows.Forms.TextBox()
        Me.Text222 = New System.Windows.Forms.TextBox()
        Me.Text223 = New System.Windows.Forms.TextBox()
        Me.Text666 = New System.Windows.Forms.TextBox()
        Me.TextOrd = New System.Windows.Forms.TextBox()
        Me.TextPPlan = New System.Windows.Forms.TextBox()
        Me.TextPrd = New System.Windows.Forms.TextBox()
        Me.TextPType = New System.Windows.Forms.TextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.txtBatchTo = New System.Windows.Forms.TextBox()
        Me.txtCstSuff = New System.Windows.Forms.TextBox()
        Me.txtDisOn = New System.Windows.Forms.TextBox()
        Me.txtExcise = New System.Windows.Forms.TextBox()
        Me.txtExciseAmt = New System.Windows.Forms.TextBox()
        Me.txtFalseScheme = New System.Windows.Forms.TextBox()
        Me.txtKmas = New System.Windows.Forms.TextBox()
        Me.txtKOT = New System.Windows.Forms.TextBox()
        Me.txtKOTAmt = New System.Windows.Forms.TextBox()
        Me.txtlessExForDisc = New System.Windows.Forms.TextBox()
        Me.txtOrgMrp = New System.Windows.Forms.TextBox()
        Me.txtPrdDisc = New System.Windows.Forms.TextBox()
        Me.txtProdPack = New System.Windows.Forms.TextBox()
        Me.txtProdPos = New System.Windows.Forms.TextBox()
        Me.txtProdPosReturn = New System.Windows.Forms.TextBox()
        Me.txtStripBoxLocation = New System.Windows.Forms.TextBox()
        Me.txtTinCode = New System.Windows.Forms.TextBox()
        Me._CmbTax_0 = New System.Windows.Forms.ComboBox()
        Me._CmbTax_1 = New System.Windows.Forms.ComboBox()
        Me._Frame1_3 = New System.Windows.Forms.GroupBox()
        Me._Label23_16 = New System.Windows.Forms.Label()
        Me._Label23_17 = New System.Windows.Forms.Label()
        Me._LabelShow_39 = New System.Windows.Forms.Label()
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
        Me.LabelShow = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.txtDiscCommon = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        CType(Me.Grid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ListGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexItemList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Sk_AdjustGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbTax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelShow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDiscCommon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.Check1.Name = "Check1"
        Me.Check2.Name = "Check2"
        Me.cmdAddlInfo.Name = "cmdAddlInfo"
        Me.Combo8.Name = "Combo8"
        Me.Combo11.Name = "Combo11"
        Me.Combo13.Name = "Combo13"
        Me.Combo15.Name = "Combo15"
        Me.Command1.Name = "Command1"
        Me.Command2.Name = "Command2"
        Me.Command4.Name = "Command4"
        Me.Command5.Name = "Command5"
        Me.Grid2.Name = "Grid2"
        Me.LabelAdj.Name = "LabelAdj"
        Me.lblPack.Name = "lblPack"
        Me.lblQtyDesc.Name = "lblQtyDesc"
        Me.lblUnitf5.Name = "lblUnitf5"
        Me.lblUnitNo.Name = "lblUnitNo"
        Me.List26.Name = "List26"
        Me.List27.Name = "List27"
        Me.ListGrid2.Name = "ListGrid2"
        Me.MaskEdBox1.Name = "MaskEdBox1"
        Me.MaskEdBox2.Name = "MaskEdBox2"
        Me.MSHFlexItemList.Name = "MSHFlexItemList"
        Me.Option1.Name = "Option1"
        Me.Option2.Name = "Option2"
        Me.PmsUCMultiUnit1.Name = "PmsUCMultiUnit1"
        Me.PmsUCMultiUnit2.Name = "PmsUCMultiUnit2"
        Me.Sk_AdjustGrid.Name = "Sk_AdjustGrid"
        Me.Text1.Name = "Text1"
        Me.Text2.Name = "Text2"
        Me.Text3.Name = "Text3"
        Me.Text4.Name = "Text4"
        Me.Text5.Name = "Text5"
        Me.Text6.Name = "Text6"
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
        Me.Text40.Name = "Text40"
        Me.Text41.Name = "Text41"
        Me.Text42.Name = "Text42"
        Me.Text43.Name = "Text43"
        Me.Text44.Name = "Text44"
        Me.Text45.Name = "Text45"
        Me.Text46.Name = "Text46"
        Me.Text47.Name = "Text47"
        Me.Text48.Name = "Text48"
        Me.Text49.Name = "Text49"
        Me.Text51.Name = "Text51"
        Me.Text52.Name = "Text52"
        Me.Text53.Name = "Text53"
        Me.Text54.Name = "Text54"
        Me.Text63.Name = "Text63"
        Me.Text66.Name = "Text66"
        Me.Text67.Name = "Text67"
        Me.Text68.Name = "Text68"
        Me.Text69.Name = "Text69"
        Me.Text70.Name = "Text70"
        Me.Text71.Name = "Text71"
        Me.Text72.Name = "Text72"
        Me.Text73.Name = "Text73"
        Me.Text74.Name = "Text74"
        Me.Text75.Name = "Text75"
        Me.Text76.Name = "Text76"
        Me.Text77.Name = "Text77"
        Me.Text78.Name = "Text78"
        Me.Text79.Name = "Text79"
        Me.Text81.Name = "Text81"
        Me.Text82.Name = "Text82"
        Me.Text83.Name = "Text83"
        Me.Text84.Name = "Text84"
        Me.Text85.Name = "Text85"
        Me.Text88.Name = "Text88"
        Me.Text89.Name = "Text89"
        Me.Text90.Name = "Text90"
        Me.Text95.Name = "Text95"
        Me.Text96.Name = "Text96"
        Me.Text188.Name = "Text188"
        Me.Text222.Name = "Text222"
        Me.Text223.Name = "Text223"
        Me.Text666.Name = "Text666"
        Me.TextOrd.Name = "TextOrd"
        Me.TextPPlan.Name = "TextPPlan"
        Me.TextPrd.Name = "TextPrd"
        Me.TextPType.Name = "TextPType"
        Me.txtBatchTo.Name = "txtBatchTo"
        Me.txtCstSuff.Name = "txtCstSuff"
        Me.txtDisOn.Name = "txtDisOn"
        Me.txtExcise.Name = "txtExcise"
        Me.txtExciseAmt.Name = "txtExciseAmt"
        Me.txtFalseScheme.Name = "txtFalseScheme"
        Me.txtKmas.Name = "txtKmas"
        Me.txtKOT.Name = "txtKOT"
        Me.txtKOTAmt.Name = "txtKOTAmt"
        Me.txtlessExForDisc.Name = "txtlessExForDisc"
        Me.txtOrgMrp.Name = "txtOrgMrp"
        Me.txtPrdDisc.Name = "txtPrdDisc"
        Me.txtProdPack.Name = "txtProdPack"
        Me.txtProdPos.Name = "txtProdPos"
        Me.txtProdPosReturn.Name = "txtProdPosReturn"
        Me.txtStripBoxLocation.Name = "txtStripBoxLocation"
        Me.txtTinCode.Name = "txtTinCode"
        Me._CmbTax_0.Name = "_CmbTax_0"
        Me._CmbTax_1.Name = "_CmbTax_1"
        Me._Frame1_3.Name = "_Frame1_3"
        Me._Label23_16.Name = "_Label23_16"
        Me._Label23_17.Name = "_Label23_17"
        Me._LabelShow_39.Name = "_LabelShow_39"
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
        Me.Check2.Text = "Check2"
        Me.cmdAddlInfo.Text = "cmdAddlInfo"
        Me.Command1.Text = "Command1"
        Me.Command2.Text = "Command2"
        Me.Command4.Text = "Command4"
        Me.Command5.Text = "Command5"
        Me.Option1.Text = "Option1"
        Me.Option2.Text = "Option2"
        Me.PmsUCMultiUnit1.Visible = False
        Me.PmsUCMultiUnit2.Visible = False
        Me._Frame1_3.Visible = False
        ' Plain usable layout: the boxes a user fills, each under the caption of what the module reads it as (header,
        ' the line over the item grid, the totals); the boxes only the code fills or reads are kept on the form hidden.
        Dim entry() As System.Windows.Forms.Control = {Me.Check1, Me.Check2, Me.cmdAddlInfo, Me.Combo8, Me.Combo11, Me.Combo13, Me.Combo15, Me.Command1, Me.Command2, Me.Command4, Me.Command5, Me.LabelAdj, Me.lblPack, Me.lblQtyDesc, Me.lblUnitf5, Me.lblUnitNo, Me.List26, Me.List27, Me.MaskEdBox1, Me.MaskEdBox2, Me.Option1, Me.Option2, Me.PmsUCMultiUnit1, Me.PmsUCMultiUnit2, Me.Text1, Me.Text2, Me.Text3, Me.Text4, Me.Text5, Me.Text6, Me.Text8, Me.Text9, Me.Text10, Me.Text11, Me.Text12, Me.Text13, Me.Text14, Me.Text15, Me.Text16, Me.Text18, Me.Text19, Me.Text20, Me.Text21, Me.Text22, Me.Text23, Me.Text24, Me.Text25, Me.Text26, Me.Text28, Me.Text29, Me.Text33, Me.Text35, Me.Text36, Me.Text37, Me.Text38, Me.Text39, Me.Text40, Me.Text41, Me.Text42, Me.Text43, Me.Text44, Me.Text45, Me.Text46, Me.Text47, Me.Text48, Me.Text49, Me.Text51, Me.Text52, Me.Text53, Me.Text54, Me.Text63, Me.Text66, Me.Text67, Me.Text68, Me.Text69, Me.Text70, Me.Text71, Me.Text72, Me.Text73, Me.Text74, Me.Text75, Me.Text76, Me.Text77, Me.Text78, Me.Text79, Me.Text81, Me.Text82, Me.Text83, Me.Text84, Me.Text85, Me.Text88, Me.Text89, Me.Text90, Me.Text95, Me.Text96, Me.Text188, Me.Text222, Me.Text223, Me.Text666, Me.TextOrd, Me.TextPPlan, Me.TextPrd, Me.TextPType, Me.txtBatchTo, Me.txtCstSuff, Me.txtDisOn, Me.txtExcise, Me.txtExciseAmt, Me.txtFalseScheme, Me.txtKmas, Me.txtKOT, Me.txtKOTAmt, Me.txtlessExForDisc, Me.txtOrgMrp, Me.txtPrdDisc, Me.txtProdPack, Me.txtProdPos, Me.txtProdPosReturn, Me.txtStripBoxLocation, Me.txtTinCode, Me._CmbTax_0, Me._CmbTax_1, Me._Label23_16, Me._Label23_17, Me._LabelShow_39, Me._txtDiscCommon_0, Me._txtDiscCommon_1, Me._txtDiscCommon_2, Me._txtDiscCommon_3, Me._txtDiscCommon_4, Me._txtDiscCommon_5, Me._txtDiscCommon_6, Me._txtDiscCommon_7, Me._txtDiscCommon_8, Me._txtDiscCommon_9, Me._txtDiscCommon_10, Me._txtDiscCommon_11, Me._txtDiscCommon_12, Me._txtDiscCommon_13, Me._txtDiscCommon_14, Me._txtDiscCommon_15}
        Dim shown() As System.Windows.Forms.Control = {Me.Text26, Me.Text6, Me.Text5, Me.Text29, Me.Text48, Me.Text45, Me.Text47, Me.TextPrd, Me.Text13, Me.MaskEdBox2, Me.Text3, Me.Text23, Me.Text8, Me.Text22, Me.Text21, Me.Text37, Me.Text9, Me.Command1, Me.Text20, Me.Text12, Me.Text43, Me.Text42, Me.Text14, Me.Command2}
        Dim captions() As String = {"Entry No.", "Date", "Invoice No.", "Invoice Date", "Cash/Credit", "Party", "Party Code", "Product", "Batch No.", "Mfg.", "Exp.", "MRP", "Pur.Rate", "Qty.", "Free", "Disc%", "Amount", "", "No. of Items", "Total", "Discount", "Tax", "Gross", ""}
        Dim lefts() As Integer = {8, 118, 228, 368, 478, 8, 318, 8, 258, 368, 448, 538, 618, 698, 768, 838, 908, 998, 8, 118, 228, 338, 448, 568}
        Dim widths() As Integer = {100, 100, 130, 100, 100, 300, 80, 240, 100, 70, 80, 70, 70, 60, 60, 60, 80, 70, 100, 100, 100, 100, 110, 90}
        Dim tops() As Integer = {24, 24, 24, 24, 24, 70, 70, 116, 116, 116, 116, 116, 116, 116, 116, 116, 116, 116, 520, 520, 520, 520, 520, 520}
        For i As Integer = 0 To entry.Length - 1
            entry(i).Visible = False
            entry(i).TabStop = False
        Next
        For i As Integer = 0 To shown.Length - 1
            shown(i).SetBounds(lefts(i), tops(i), widths(i), 22)
            shown(i).TabIndex = i
            shown(i).TabStop = True
            shown(i).Visible = True
            If captions(i) <> "" Then Me.Controls.Add(New System.Windows.Forms.Label With {.Text = captions(i), .AutoSize = False, .Left = lefts(i), .Top = tops(i) - 17, .Width = widths(i), .Height = 16})
        Next
        Me.Command1.Text = "&Add"
        Me.MSHFlexItemList.SetBounds(8, 146, 1060, 350)
        Me.MSHFlexItemList.TabIndex = shown.Length
        Me.MSHFlexItemList.TabStop = False
        For Each grid As System.Windows.Forms.Control In {Me.Grid2, Me.ListGrid2, Me.Sk_AdjustGrid}
            grid.SetBounds(8, 146, 1060, 350)
            grid.Visible = False
        Next
        Me.CmbTax.SetIndex(Me._CmbTax_0, CType(0, Short))
        Me.CmbTax.SetIndex(Me._CmbTax_1, CType(1, Short))
        Me.Frame1.SetIndex(Me._Frame1_3, CType(3, Short))
        Me.Label23.SetIndex(Me._Label23_16, CType(16, Short))
        Me.Label23.SetIndex(Me._Label23_17, CType(17, Short))
        Me.LabelShow.SetIndex(Me._LabelShow_39, CType(39, Short))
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
        Me.ClientSize = New System.Drawing.Size(1080, 560)
        Me.Controls.AddRange(entry)
        Me.Controls.Add(Me.Grid2)
        Me.Controls.Add(Me.ListGrid2)
        Me.Controls.Add(Me.MSHFlexItemList)
        Me.Controls.Add(Me.Sk_AdjustGrid)
        Me.Controls.Add(Me._Frame1_3)
        Me.KeyPreview = True
        Me.Name = "Form1201"
        Me.Text = "Transfer In"
        CType(Me.Grid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ListGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexItemList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Sk_AdjustGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbTax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelShow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDiscCommon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
